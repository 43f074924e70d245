' Converts dates between Western-year and era-year forms by looking them up in the GENGO and
' GENGO2 tables over ODBC. It also appends timestamped log lines, passes results through shift_jis
' text files, and signs and checks a parameter string with HMAC-SHA256. Each lookup opens its own
' connection to the data source in gDsn, runs one query, reads only the first matching row and
' disconnects in Finally. Logging is best-effort: LogWrite opens a daily file through
' LogFileOpen's retry loop and reports True whatever happens. A file written by TaskWrite is read
' once and then deleted by TaskRead, and TaskWrite's own failures go to the log.
Imports System.Data.Odbc
Imports System.IO
Imports System.Threading

Public Class ClsCommon2
    ''' <summary>
    ''' ODBC data source name passed to every DB.Connect call, so it must be set before any era
    ''' lookup runs.
    ''' </summary>
    Public gDsn As String = ""

    Public Structure Param_Struct
        Public guserid As String
        Public gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer
        Public gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer
        Public gﾈﾝｹﾞﾂ As Date
        Public gﾈﾝﾄﾞ As Date
        Public gdiv As Integer
        Public gklpara As String
        Public gmenu As String
        Public gmenu1 As String
        Public gmenu2 As String
        Public gmenu3 As String
        Public gken As String
        Public ggap As String
        Public gopt1 As String
        Public gikbn1 As Integer
        Public gikbn2 As Integer
        Public gikbn3 As Integer
        Public gskbn1 As String
        Public gskbn2 As String
        Public gskbn3 As String
        Public gCd1 As Integer
        Public gCd2 As Integer
        Public gCd3 As Integer
        Public gCd4 As Integer
        Public gCd5 As Integer
    End Structure


    Function GetWareki(ByVal pDate As String) As String
        Dim retSeireki As String = ""

        Dim Gengou As String
        Dim Seireki As String
        Dim DR As OdbcDataReader = Nothing
        Dim DB As OdbcDbIf2 = New OdbcDbIf2()
        Dim SQL As String = ""

        ' Single quotes are doubled before pDate is placed in the literal. A row matches when
        ' pDate lies between SDATE and EDATE by the database's comparison, so pDate must be
        ' written in the same form as those columns.
        SQL = "SELECT * FROM GENGO Where SDATE <= '" + pDate.Replace("'", "''") + "' AND EDATE >= '" + pDate.Replace("'", "''") + "';"
        Try
            DB.Connect(gDsn, "kokuho", "YOUR_DB_PASSWORD", -1)
            DR = DB.ExecuteSql2(SQL, -1)
            If DR.HasRows = True Then
                DR.Read()
                Gengou = DR.Item("GENGO")
                Seireki = DR.Item("SDATE")
                Seireki = Seireki.Substring(0, 4)
                ' Era year is the input year minus the era's start year plus one. For pDate
                ' "20210315" and SDATE "20190501" that is 2021 - 2019 + 1 = 3, giving the GENGO
                ' value followed by " 3". Non-digit leading characters make Integer.Parse throw,
                ' and the Catch below wraps that error.
                Seireki = (Integer.Parse(pDate.Substring(0, 4)) - Integer.Parse(Seireki) + 1).ToString
                retSeireki = Gengou + " " + Seireki
            End If
        Catch ex As Exception
            ' The exception is rethrown with the method name in front of its message and the
            ' original kept as the inner exception. With no matching row, nothing is thrown and ""
            ' is returned.
            Throw New Exception("GetWareki " + ex.Message, ex)
        Finally
            ' Finally runs on the success, no-row and error paths alike, so the reader and
            ' connection are released on all of them.
            If DR IsNot Nothing Then DR.Dispose()
            DB.Disconnect()
        End Try

        Return retSeireki
    End Function

    Function GetWarekiR(ByVal pDate As String) As String
        Dim retSeireki As String = ""

        Dim Gengou As String
        Dim Seireki As String
        Dim DR As OdbcDataReader = Nothing
        Dim DB As OdbcDbIf2 = New OdbcDbIf2()
        Dim SQL As String = ""

        ' Slashes and hyphens are removed first, so both the fixed-date check and the query see a
        ' bare digit string.
        pDate=pDate.Replace("/","").Replace("-","")
        ' Because the check runs after the separators are stripped, "2019/01/01" and "2019-01-01"
        ' also match here. This case returns without touching the database.
        If pDate="20190101" Then 'ここは強制
            retSeireki="令和 1"
            Return retSeireki
        End If

        SQL = "SELECT * FROM GENGO Where SDATE <= '" + pDate.Replace("'", "''") + "' AND EDATE >= '" + pDate.Replace("'", "''") + "';"
        Try
            DB.Connect(gDsn, "kokuho", "YOUR_DB_PASSWORD", -1)
            DR = DB.ExecuteSql2(SQL, -1)
            If DR.HasRows = True Then
                DR.Read()
                Gengou = DR.Item("GENGO")
                Seireki = DR.Item("SDATE")
                Seireki = Seireki.Substring(0, 4)
                Seireki = (Integer.Parse(pDate.Substring(0, 4)) - Integer.Parse(Seireki) + 1).ToString
                retSeireki = Gengou + " " + Seireki
            End If
        Catch ex As Exception
            Throw New Exception("GetWareki " + ex.Message, ex)
        Finally
            If DR IsNot Nothing Then DR.Dispose()
            DB.Disconnect()
        End Try

        Return retSeireki
    End Function

    Function GetSeireki(ByVal pDate As String) As String
        Dim retSeireki As String = ""

        Dim Gengou As String
        Dim Seireki As String
        Dim DR As OdbcDataReader = Nothing
        Dim DB As OdbcDbIf2 = New OdbcDbIf2()
        Dim SQL As String = ""

        SQL = "SELECT * FROM GENGO2 Where SDATE <= '" + pDate.Replace("'", "''") + "' AND EDATE >= '" + pDate.Replace("'", "''") + "';"
        Try
            DB.Connect(gDsn, "kokuho", "YOUR_DB_PASSWORD", -1)
            DR = DB.ExecuteSql2(SQL, -1)
            If DR.HasRows = True Then
                DR.Read()

                Seireki = DR.Item("ADDNEN")
                ' The first two characters are an era year, and ADDNEN is added to it. For pDate
                ' "030401" and ADDNEN 2018 this gives 3 + 2018 = 2021, and the result is
                ' "20210401".
                Seireki = (Integer.Parse(pDate.Substring(0, 2)) + Integer.Parse(Seireki)).ToString
                retSeireki = Seireki + pDate.Substring(2)
            End If
        Catch ex As Exception
            Throw New Exception("GetSeireki " + ex.Message, ex)
        Finally
            If DR IsNot Nothing Then DR.Dispose()
            DB.Disconnect()
        End Try

        Return retSeireki
    End Function

    Function GetGengou(ByVal pDate As String) As String
        Dim Gengou As String = ""
        Dim DR As OdbcDataReader = Nothing
        Dim DB As OdbcDbIf2 = New OdbcDbIf2()
        Dim SQL As String = ""

        SQL = "SELECT * FROM GENGO Where SDATE <= '" + pDate.Replace("'", "''") + "' AND EDATE >= '" + pDate.Replace("'", "''") + "';"
        Try
            DB.Connect(gDsn, "kokuho", "YOUR_DB_PASSWORD", -1)
            DR = DB.ExecuteSql2(SQL, -1)
            If DR.HasRows = True Then
                DR.Read()
                ' Only the era name is returned, or "" when no period contains pDate.
                Gengou = DR.Item("GENGO")
            End If
        Catch ex As Exception
            Throw New Exception("GetGengou " + ex.Message, ex)
        Finally
            If DR IsNot Nothing Then DR.Dispose()
            DB.Disconnect()
        End Try

        Return Gengou
    End Function


    '******************************************************************************
    '****                ログファイルを更新モードでオープンする                **** 
    '******************************************************************************
    Function LogFileOpen(ByVal FilePath As String, ByRef StrWrt As System.IO.StreamWriter) As Boolean

        Dim i As Integer

        i = 0
        ' The open is tried up to 10 times with a 100 ms pause after each failure, which lets
        ' another writer release the file.
        Do While i < 10

            Try
                StrWrt = New System.IO.StreamWriter(FilePath, True, System.Text.Encoding.Default)
                LogFileOpen = True       ' 正常終了
            Catch ex As Exception
                ' 例外が発生した時の処理
                Thread.Sleep(100)
                i = i + 1
                Continue Do
            End Try
            ' Reached only after a successful open, leaving the True result and the opened writer
            ' in StrWrt.
            Exit Function
        Loop
        ' After ten failures StrWrt is not assigned by this method, and False is returned.
        LogFileOpen = False          ' 異常終了

    End Function
    Function LogWrite(ByVal pMess As String) As Boolean
        Dim logDir As String

        logDir = System.Configuration.ConfigurationManager.AppSettings("LogPath")
        ' In VB a Nothing string equals "", so a missing LogPath setting also turns logging off.
        If logDir = "" Then
            Return True
        End If
        logDir = logDir + "/"

        Dim dt As DateTime = Date.Now
        ' The date in the name makes each day's lines go to a separate file. Opening in append
        ' mode adds to a file that already exists.
        Dim FileName As String = "\KL-" + dt.ToString("yyyyMMdd") + ".log"
        Dim wbuf As String = ""
        Dim sw As StreamWriter = Nothing

        wbuf = dt.ToString("yyyy/MM/dd HH:mm:ss") + " " + pMess

        ' A file that stays locked drops the message but still reports success.
        If Not LogFileOpen(logDir + FileName, sw) Then
            Return True
        End If

        ' Errors from writing are swallowed, and Finally closes the writer in every case.
        Try
            sw.WriteLine(wbuf)
        Catch ex As Exception
        Finally
            sw.Close()
        End Try
        Return True
    End Function
    Function TaskWrite(ByVal pResult As String, pFile As String) As Boolean
        Dim sw As StreamWriter = Nothing
        TaskWrite = False
        Try
            ' The file is overwritten, not appended, and uses shift_jis, the same encoding
            ' TaskRead expects.
            sw = New StreamWriter(pFile, False, System.Text.Encoding.GetEncoding("shift_jis"))
            sw.Write(pResult)
            TaskWrite = True
        Catch ex As Exception
            ' Failures are logged, and the False set above is returned.
            Me.LogWrite("TaskWrite " + pFile + ":" + ex.Message)
        Finally
            If sw IsNot Nothing Then
                sw.Close()
            End If
        End Try
    End Function

    Function TaskRead(ByVal pFile As String) As String
        Dim ret As String = ""
        Dim bRead As Boolean = False
        Dim sr As StreamReader = Nothing
        Try
            sr = New StreamReader(pFile, System.Text.Encoding.GetEncoding("shift_jis"))
            bRead = True
            ' Only the first line is read. On an empty file ReadLine returns Nothing.
            ret = sr.ReadLine
            sr.Close()
            bRead = False
            ' Deleting the file after reading means each result is consumed once, and a second
            ' read finds no file and returns "".
            IO.File.Delete(pFile)
        Catch ex As IO.FileNotFoundException
            ret = ""
        Catch ex As Exception
            ' Any other error, including a failed delete after a successful read, replaces the
            ' result with "9," and the error message.
            ret = "9," + ex.Message
        Finally
            ' bRead is True only while the reader is open and not yet closed, so a reader left
            ' open by an error inside the Try is closed here without being closed twice.
            If (bRead) Then
                sr.Close()
            End If
        End Try
        Return ret
    End Function

    '******************************************************************************
    '****   klparam クッキーの署名（鍵は起動スクリプトが環境変数 KLPARAM_KEY に置く）  ****
    '******************************************************************************
    Shared Function 引数署名(ByVal pParam As String) As String
        Using hmac As New System.Security.Cryptography.HMACSHA256(Encoding.UTF8.GetBytes(Environment.GetEnvironmentVariable("KLPARAM_KEY")))
            ' The hash is printed as hex by BitConverter with its dashes removed, giving 64
            ' uppercase characters after the comma.
            Return pParam + "," + BitConverter.ToString(hmac.ComputeHash(Encoding.UTF8.GetBytes(pParam))).Replace("-", "")
        End Using
    End Function

    ' 署名の合うクッキー値はそのまま返し、書き換えられたものは空を返す
    Shared Function 引数確認(ByVal pCookie As String) As String
        ' The split uses the last comma, so the signed part may itself contain commas. The check
        ' signs that part again and compares the whole string, and input without a comma is
        ' rejected.
        Dim i As Integer = pCookie.LastIndexOf(",")
        If i < 0 OrElse 引数署名(pCookie.Substring(0, i)) <> pCookie Then
            Return ""
        End If
        Return pCookie
    End Function

End Class
