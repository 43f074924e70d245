' Exports rows from the tables 様式22HF3N and 様式22HF32N to a CSV file, with one function per group
' of columns, all filtered by the same year, prefecture number and insurer number. Each function
' builds its own SELECT and opens pPATH for append in code page 932. It then writes one line per
' row, made of a quoted key followed by value fields. In its Finally block it either deletes a
' file that is still empty or adds its row count to the class-level CHKCNT. OUTCNT is zeroed at
' the start of every call, so it counts only that call, while CHKCNT keeps summing across calls on
' the same path.
Option Explicit On
Imports System.Data.Odbc
Imports Microsoft.VisualBasic.FileIO.FileSystem

Partial Public Class FPDCLASSck
    ''' <summary>
    ''' Writes the H010 text and four truncated figures from 様式22HF3N for the column set pINDX,
    ''' tagged with row code p行. Any failure is rethrown with the method name in front, so the
    ''' caller gets True or an exception, never False.
    ''' </summary>
    Public Function 基FD022F3続01(ByVal pPATH As String, ByVal pINDX As Integer, ByVal p行 As Integer, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim RtnSQLReader As OdbcDataReader = Nothing
        Dim SQL As String = ""
        Dim STR1 As String = ""
        Dim Flg_FileOpen As Boolean = False
        SQL = "select "
        SQL = SQL & " tb1.年度 As tb1_年度"
        SQL = SQL & ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL = SQL & ",tb1.保険者番号 As tb1_保険者番号"
        ' Each column name is a base code plus pINDX padded to two digits, so pINDX = 3 selects
        ' H01003. The alias drops that suffix, so the read loop can use one fixed name whatever
        ' pINDX is.
        SQL = SQL & ",tb1.H010" & pINDX.ToString("00") & " As tb1_H010"
        SQL = SQL & ",tb1.H071" & pINDX.ToString("00") & " As tb1_H071"
        SQL = SQL & ",tb1.H078" & pINDX.ToString("00") & " As tb1_H078"
        SQL = SQL & ",tb1.H079" & pINDX.ToString("00") & " As tb1_H079"
        SQL = SQL & ",tb1.H080" & pINDX.ToString("00") & " As tb1_H080"
        SQL = SQL & " from 様式22HF3N As tb1 "
        ' The year is quoted with embedded single quotes doubled. Both numbers pass through Val,
        ' which keeps only a leading number: "13" gives 13, "13a" gives 13, and "abc" gives 0.
        SQL = SQL & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        SQL = SQL & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD022F3続01 = False
        ' クラスオブジェクトの生成
        Dim EncordOBJ As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        ' 書き込むファイルが既に存在している場合は、追記する
        Dim FileOBJ As New System.IO.StreamWriter(pPATH, True, EncordOBJ)
        'ＯＰＥＮＦＩＬＥの代用
        Flg_FileOpen = True
        ' The writer is created before Try. If pPATH cannot be opened, the error escapes
        ' unwrapped, and neither the delete check nor the CHKCNT update runs.
        Try
            ' The Finally block reads this value to choose between deleting the file and counting
            ' rows, so it must be reset before anything can fail.
            OUTCNT = 0
            RtnSQLReader = DBC.ExecuteSql2(SQL)
            If RtnSQLReader.HasRows = True Then
                Do Until RtnSQLReader.Read() = False
                    ' The year column is converted to Date only so its last two digits can be
                    ' formatted for the key. A value that cannot become a Date throws here and is
                    ' rethrown wrapped.
                    Dim pYY As Date = RtnSQLReader("tb1_年度")
                    Dim STR_YY As String = RtnSQLReader("tb1_年度")
                    Dim STR_TTFKN As String = RtnSQLReader("tb1_都道府県番号")

                    '旧コードへの変換

                    Dim STR_HCD_W As String
                    ' Looks up OLDHCD in 保険者マスタ for this row's insurer number. A result of "0" is
                    ' turned into an empty string, so "0" and "" both mean that no old code is
                    ' used.
                    STR_HCD_W = Refer("保険者マスタ", "OLDHCD", "HCD=" & RtnSQLReader("tb1_保険者番号"))
                    If STR_HCD_W = "0" Then
                        STR_HCD_W = ""
                    End If

                    Dim STR_HCD As String
                    ' Falls back to the row's own insurer number when there is no old code, then
                    ' pads it to three digits. For example, 7 becomes "007", while a number above
                    ' 999 keeps all its digits and widens the key.
                    STR_HCD = Val(CStr(If(STR_HCD_W = "", RtnSQLReader("tb1_保険者番号"), STR_HCD_W))).ToString("000")

                    '変数初期化
                    Dim STR_GYO As String = p行.ToString("00")

                    'CSVデーター作成
                    STR1 = ""
                    ' The key is "2F7", the two-digit p行, the year's last two digits, the
                    ' two-digit prefecture and the three-digit insurer. With p行 = 5, year 2021,
                    ' prefecture 13 and insurer 7, it is "2F7052113007" inside double quotes.
                    STR1 = STR1 & """" & "2F7" & STR_GYO & pYY.ToString("yyyy").Substring(2, 2) & Val(RtnSQLReader("tb1_都道府県番号")).ToString("00") & STR_HCD & """"
                    ' H010 is the only text field. Embedded double quotes are doubled so the
                    ' quoted CSV field stays intact: a"b is written as "a""b".
                    STR1 = STR1 & ",""" & RtnSQLReader("tb1_H010").ToString().Replace("""", """""") & """"
                    ' Fix truncates toward zero, so 12.9 is written as 12 and -12.9 as -12.
                    STR1 = STR1 & "," & Fix(RtnSQLReader("tb1_H071"))
                    STR1 = STR1 & "," & Fix(RtnSQLReader("tb1_H078"))
                    STR1 = STR1 & "," & Fix(RtnSQLReader("tb1_H079"))
                    STR1 = STR1 & "," & Fix(RtnSQLReader("tb1_H080"))
                    'CSVデーター出力
                    FileOBJ.WriteLine(CNM_CUT(STR1))

                    ' A row is counted only after its line was written, so a row that fails during
                    ' formatting is neither written nor counted.
                    OUTCNT += 1
                Loop
            End If
            'ＣＬＯＳＥＦＩＬＥの代用
            FileOBJ.Close()
            ' Cleared after the normal close so the Finally block does not close the writer again.
            ' If an exception occurs, the flag stays True and Finally closes the writer.
            Flg_FileOpen = False

        Catch ex As Exception
            ' Keeps the original error as InnerException. The Finally block still runs before the
            ' new exception reaches the caller.
            Throw New Exception("基FD022F3続01 " & ex.Message, ex)
        Finally
            'ファイルオープンされていたらクローズ
            If Flg_FileOpen = True Then
                FileOBJ.Close()
            End If
            ' When this call wrote no row, the file at pPATH is deleted only while it is empty,
            ' keeping any lines earlier calls had appended to it; this runs even when the loop failed. Otherwise the
            ' rows are added to CHKCNT.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            ' The reader is disposed last, after the file decision. It is still Nothing if
            ' ExecuteSql2 itself threw.
            If RtnSQLReader IsNot Nothing Then
                RtnSQLReader.Dispose()
            End If
        End Try
        基FD022F3続01 = True
    End Function
    ''' <summary>
    ''' Follows the same flow as 基FD022F3続01 for the H081 and H088–H090 columns of 様式22HF3N. A
    ''' literal 0 takes the place of the text field.
    ''' </summary>
    Public Function 基FD022F3続02(ByVal pPATH As String, ByVal pINDX As Integer, ByVal p行 As Integer, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim RtnSQLReader As OdbcDataReader = Nothing
        Dim SQL As String = ""
        Dim STR1 As String = ""
        Dim Flg_FileOpen As Boolean = False
        SQL = "select "
        SQL = SQL & " tb1.年度 As tb1_年度"
        SQL = SQL & ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL = SQL & ",tb1.保険者番号 As tb1_保険者番号"
        ' With pINDX = 12, this selects H08112, H08812, H08912 and H09012.
        SQL = SQL & ",tb1.H081" & pINDX.ToString("00") & " As tb1_H081"
        SQL = SQL & ",tb1.H088" & pINDX.ToString("00") & " As tb1_H088"
        SQL = SQL & ",tb1.H089" & pINDX.ToString("00") & " As tb1_H089"
        SQL = SQL & ",tb1.H090" & pINDX.ToString("00") & " As tb1_H090"
        SQL = SQL & " from 様式22HF3N As tb1 "
        SQL = SQL & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        SQL = SQL & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD022F3続02 = False
        ' クラスオブジェクトの生成
        Dim EncordOBJ As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        ' 書き込むファイルが既に存在している場合は、追記する
        Dim FileOBJ As New System.IO.StreamWriter(pPATH, True, EncordOBJ)
        'ＯＰＥＮＦＩＬＥの代用
        Flg_FileOpen = True
        Try
            OUTCNT = 0
            RtnSQLReader = DBC.ExecuteSql2(SQL)
            If RtnSQLReader.HasRows = True Then
                Do Until RtnSQLReader.Read() = False
                    Dim pYY As Date = RtnSQLReader("tb1_年度")
                    Dim STR_YY As String = RtnSQLReader("tb1_年度")
                    Dim STR_TTFKN As String = RtnSQLReader("tb1_都道府県番号")

                    '旧コードへの変換

                    Dim STR_HCD_W As String
                    ' Uses the same old-code lookup as the first function, so a given insurer gets
                    ' the same three-digit part in every function.
                    STR_HCD_W = Refer("保険者マスタ", "OLDHCD", "HCD=" & RtnSQLReader("tb1_保険者番号"))
                    If STR_HCD_W = "0" Then
                        STR_HCD_W = ""
                    End If

                    Dim STR_HCD As String
                    STR_HCD = Val(CStr(If(STR_HCD_W = "", RtnSQLReader("tb1_保険者番号"), STR_HCD_W))).ToString("000")

                    '変数初期化
                    Dim STR_GYO As String = p行.ToString("00")

                    'CSVデーター作成
                    STR1 = ""
                    ' Uses the same key layout as 基FD022F3続01. Lines written by different
                    ' functions with the same p行 and row therefore carry equal keys and differ
                    ' only in their value fields.
                    STR1 = STR1 & """" & "2F7" & STR_GYO & pYY.ToString("yyyy").Substring(2, 2) & Val(RtnSQLReader("tb1_都道府県番号")).ToString("00") & STR_HCD & """"
                    ' The second field is always the number 0, in the position where the first
                    ' function writes H010. Lines from the four indexed functions therefore all
                    ' have six fields.
                    STR1 = STR1 & "," & 0
                    ' Truncated toward zero with Fix, as in the first function.
                    STR1 = STR1 & "," & Fix(RtnSQLReader("tb1_H081"))
                    STR1 = STR1 & "," & Fix(RtnSQLReader("tb1_H088"))
                    STR1 = STR1 & "," & Fix(RtnSQLReader("tb1_H089"))
                    STR1 = STR1 & "," & Fix(RtnSQLReader("tb1_H090"))
                    'CSVデーター出力
                    FileOBJ.WriteLine(CNM_CUT(STR1))

                    ' OUTCNT counts only this call, because it was zeroed before the query.
                    OUTCNT += 1
                Loop
            End If
            'ＣＬＯＳＥＦＩＬＥの代用
            FileOBJ.Close()
            Flg_FileOpen = False

        Catch ex As Exception
            Throw New Exception("基FD022F3続02 " & ex.Message, ex)
        Finally
            'ファイルオープンされていたらクローズ
            If Flg_FileOpen = True Then
                FileOBJ.Close()
            End If
            ' OUTCNT is zeroed before the query, so an exception before the first row also leaves
            ' it at 0 when this check runs.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            If RtnSQLReader IsNot Nothing Then
                RtnSQLReader.Dispose()
            End If
        End Try
        基FD022F3続02 = True
    End Function
    ''' <summary>
    ''' Reads the H091 and H098–H100 columns from 様式22HF32N instead of 様式22HF3N. Otherwise it
    ''' mirrors 基FD022F3続02, except that the figures are written as the reader returns them.
    ''' </summary>
    Public Function 基FD022F3続03(ByVal pPATH As String, ByVal pINDX As Integer, ByVal p行 As Integer, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim RtnSQLReader As OdbcDataReader = Nothing
        Dim SQL As String = ""
        Dim STR1 As String = ""
        Dim Flg_FileOpen As Boolean = False
        SQL = "select "
        SQL = SQL & " tb1.年度 As tb1_年度"
        SQL = SQL & ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL = SQL & ",tb1.保険者番号 As tb1_保険者番号"
        ' With pINDX = 1, this selects H09101, H09801, H09901 and H10001.
        SQL = SQL & ",tb1.H091" & pINDX.ToString("00") & " As tb1_H091"
        SQL = SQL & ",tb1.H098" & pINDX.ToString("00") & " As tb1_H098"
        SQL = SQL & ",tb1.H099" & pINDX.ToString("00") & " As tb1_H099"
        SQL = SQL & ",tb1.H100" & pINDX.ToString("00") & " As tb1_H100"
        SQL = SQL & " from 様式22HF32N As tb1 "
        SQL = SQL & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        SQL = SQL & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD022F3続03 = False
        ' クラスオブジェクトの生成
        Dim EncordOBJ As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        ' 書き込むファイルが既に存在している場合は、追記する
        Dim FileOBJ As New System.IO.StreamWriter(pPATH, True, EncordOBJ)
        'ＯＰＥＮＦＩＬＥの代用
        Flg_FileOpen = True
        Try
            OUTCNT = 0
            RtnSQLReader = DBC.ExecuteSql2(SQL)
            If RtnSQLReader.HasRows = True Then
                Do Until RtnSQLReader.Read() = False
                    Dim pYY As Date = RtnSQLReader("tb1_年度")
                    Dim STR_YY As String = RtnSQLReader("tb1_年度")
                    Dim STR_TTFKN As String = RtnSQLReader("tb1_都道府県番号")

                    '旧コードへの変換

                    Dim STR_HCD_W As String
                    STR_HCD_W = Refer("保険者マスタ", "OLDHCD", "HCD=" & RtnSQLReader("tb1_保険者番号"))
                    If STR_HCD_W = "0" Then
                        STR_HCD_W = ""
                    End If

                    Dim STR_HCD As String
                    ' Converts the insurer number the same way as the other functions: an old
                    ' code, when found, replaces the current number in the key.
                    STR_HCD = Val(CStr(If(STR_HCD_W = "", RtnSQLReader("tb1_保険者番号"), STR_HCD_W))).ToString("000")

                    '変数初期化
                    Dim STR_GYO As String = p行.ToString("00")

                    'CSVデーター作成
                    STR1 = ""
                    ' Same key layout as the other indexed functions.
                    STR1 = STR1 & """" & "2F7" & STR_GYO & pYY.ToString("yyyy").Substring(2, 2) & Val(RtnSQLReader("tb1_都道府県番号")).ToString("00") & STR_HCD & """"
                    ' The fixed 0 keeps this line's field count equal to the lines from the first
                    ' two functions.
                    STR1 = STR1 & "," & 0
                    ' No Fix is applied here, so a fractional value such as 12.5 is written as
                    ' 12.5 rather than 12.
                    STR1 = STR1 & "," & RtnSQLReader("tb1_H091")
                    STR1 = STR1 & "," & RtnSQLReader("tb1_H098")
                    STR1 = STR1 & "," & RtnSQLReader("tb1_H099")
                    STR1 = STR1 & "," & RtnSQLReader("tb1_H100")
                    'CSVデーター出力
                    FileOBJ.WriteLine(CNM_CUT(STR1))

                    ' Incremented only after WriteLine succeeds.
                    OUTCNT += 1
                Loop
            End If
            'ＣＬＯＳＥＦＩＬＥの代用
            FileOBJ.Close()
            Flg_FileOpen = False

        Catch ex As Exception
            Throw New Exception("基FD022F3続03 " & ex.Message, ex)
        Finally
            'ファイルオープンされていたらクローズ
            If Flg_FileOpen = True Then
                FileOBJ.Close()
            End If
            ' Runs after the writer is closed, so FileInfo sees the final length, including any
            ' lines appended earlier.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            If RtnSQLReader IsNot Nothing Then
                RtnSQLReader.Dispose()
            End If
        End Try
        基FD022F3続03 = True
    End Function
    ''' <summary>
    ''' Same as 基FD022F3続03, but for the H101 and H108–H110 columns of 様式22HF32N.
    ''' </summary>
    Public Function 基FD022F3続04(ByVal pPATH As String, ByVal pINDX As Integer, ByVal p行 As Integer, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim RtnSQLReader As OdbcDataReader = Nothing
        Dim SQL As String = ""
        Dim STR1 As String = ""
        Dim Flg_FileOpen As Boolean = False
        SQL = "select "
        SQL = SQL & " tb1.年度 As tb1_年度"
        SQL = SQL & ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL = SQL & ",tb1.保険者番号 As tb1_保険者番号"
        ' With pINDX = 7, this selects H10107, H10807, H10907 and H11007.
        SQL = SQL & ",tb1.H101" & pINDX.ToString("00") & " As tb1_H101"
        SQL = SQL & ",tb1.H108" & pINDX.ToString("00") & " As tb1_H108"
        SQL = SQL & ",tb1.H109" & pINDX.ToString("00") & " As tb1_H109"
        SQL = SQL & ",tb1.H110" & pINDX.ToString("00") & " As tb1_H110"
        SQL = SQL & " from 様式22HF32N As tb1 "
        SQL = SQL & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        SQL = SQL & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD022F3続04 = False
        ' クラスオブジェクトの生成
        Dim EncordOBJ As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        ' 書き込むファイルが既に存在している場合は、追記する
        Dim FileOBJ As New System.IO.StreamWriter(pPATH, True, EncordOBJ)
        'ＯＰＥＮＦＩＬＥの代用
        Flg_FileOpen = True
        Try
            OUTCNT = 0
            RtnSQLReader = DBC.ExecuteSql2(SQL)
            If RtnSQLReader.HasRows = True Then
                Do Until RtnSQLReader.Read() = False
                    Dim pYY As Date = RtnSQLReader("tb1_年度")
                    Dim STR_YY As String = RtnSQLReader("tb1_年度")
                    Dim STR_TTFKN As String = RtnSQLReader("tb1_都道府県番号")

                    '旧コードへの変換

                    Dim STR_HCD_W As String
                    STR_HCD_W = Refer("保険者マスタ", "OLDHCD", "HCD=" & RtnSQLReader("tb1_保険者番号"))
                    If STR_HCD_W = "0" Then
                        STR_HCD_W = ""
                    End If

                    Dim STR_HCD As String
                    ' Padded to three digits as in the other functions.
                    STR_HCD = Val(CStr(If(STR_HCD_W = "", RtnSQLReader("tb1_保険者番号"), STR_HCD_W))).ToString("000")

                    '変数初期化
                    Dim STR_GYO As String = p行.ToString("00")

                    'CSVデーター作成
                    STR1 = ""
                    ' The key is built the same way as in the other indexed functions. Only
                    ' 基FD022F3続05 fixes the row part instead of taking it from p行.
                    STR1 = STR1 & """" & "2F7" & STR_GYO & pYY.ToString("yyyy").Substring(2, 2) & Val(RtnSQLReader("tb1_都道府県番号")).ToString("00") & STR_HCD & """"
                    STR1 = STR1 & "," & 0
                    ' Written untruncated, as in 基FD022F3続03.
                    STR1 = STR1 & "," & RtnSQLReader("tb1_H101")
                    STR1 = STR1 & "," & RtnSQLReader("tb1_H108")
                    STR1 = STR1 & "," & RtnSQLReader("tb1_H109")
                    STR1 = STR1 & "," & RtnSQLReader("tb1_H110")
                    'CSVデーター出力
                    FileOBJ.WriteLine(CNM_CUT(STR1))

                    ' Adds to OUTCNT, which becomes part of CHKCNT in Finally.
                    OUTCNT += 1
                Loop
            End If
            'ＣＬＯＳＥＦＩＬＥの代用
            FileOBJ.Close()
            Flg_FileOpen = False

        Catch ex As Exception
            Throw New Exception("基FD022F3続04 " & ex.Message, ex)
        Finally
            'ファイルオープンされていたらクローズ
            If Flg_FileOpen = True Then
                FileOBJ.Close()
            End If
            ' An empty file is removed only when this call wrote nothing. Lines left by earlier
            ' calls keep the file, and in that case this call's count, possibly 0, is added to
            ' CHKCNT.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            If RtnSQLReader IsNot Nothing Then
                RtnSQLReader.Dispose()
            End If
        End Try
        基FD022F3続04 = True
    End Function
    ''' <summary>
    ''' Writes the 入力フラグ value from 様式22HF32N, one line per row. It takes no column index or row
    ''' number because neither the selected column nor the key depends on them.
    ''' </summary>
    Public Function 基FD022F3続05(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim RtnSQLReader As OdbcDataReader = Nothing
        Dim SQL As String = ""
        Dim STR1 As String = ""
        Dim Flg_FileOpen As Boolean = False
        SQL = "select "
        SQL = SQL & " tb1.年度 As tb1_年度"
        SQL = SQL & ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL = SQL & ",tb1.保険者番号 As tb1_保険者番号"
        ' Only the flag is selected besides the key columns, so no pINDX suffix is needed.
        SQL = SQL & ",tb1.入力フラグ As tb1_入力フラグ"
        SQL = SQL & " from 様式22HF32N As tb1 "
        SQL = SQL & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        SQL = SQL & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD022F3続05 = False
        ' クラスオブジェクトの生成
        Dim EncordOBJ As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        ' 書き込むファイルが既に存在している場合は、追記する
        Dim FileOBJ As New System.IO.StreamWriter(pPATH, True, EncordOBJ)
        'ＯＰＥＮＦＩＬＥの代用
        Flg_FileOpen = True
        Try
            OUTCNT = 0
            RtnSQLReader = DBC.ExecuteSql2(SQL)
            If RtnSQLReader.HasRows = True Then
                Do Until RtnSQLReader.Read() = False
                    Dim pYY As Date = RtnSQLReader("tb1_年度")
                    Dim STR_YY As String = RtnSQLReader("tb1_年度")
                    Dim STR_TTFKN As String = RtnSQLReader("tb1_都道府県番号")

                    '旧コードへの変換

                    Dim STR_HCD_W As String
                    STR_HCD_W = Refer("保険者マスタ", "OLDHCD", "HCD=" & RtnSQLReader("tb1_保険者番号"))
                    If STR_HCD_W = "0" Then
                        STR_HCD_W = ""
                    End If

                    Dim STR_HCD As String
                    ' Same fallback and three-digit padding as the other functions.
                    STR_HCD = Val(CStr(If(STR_HCD_W = "", RtnSQLReader("tb1_保険者番号"), STR_HCD_W))).ToString("000")

                    'CSVデーター作成
                    STR1 = ""
                    ' The row part of the key is fixed at 17. With year 2021, prefecture 13 and
                    ' insurer 7, the key is "2F7172113007".
                    STR1 = STR1 & """" & "2F717" & pYY.ToString("yyyy").Substring(2, 2) & Val(RtnSQLReader("tb1_都道府県番号")).ToString("00") & STR_HCD & """"
                    ' These lines have two fields, the key and the flag, unlike the six fields
                    ' written by the other functions.
                    STR1 = STR1 & "," & RtnSQLReader("tb1_入力フラグ")
                    'CSVデーター出力
                    FileOBJ.WriteLine(CNM_CUT(STR1))

                    OUTCNT += 1
                Loop
            End If
            'ＣＬＯＳＥＦＩＬＥの代用
            FileOBJ.Close()
            ' Prevents a second Close in Finally after a normal finish.
            Flg_FileOpen = False

        Catch ex As Exception
            ' Prefixes the message with this function's name, so the caller can tell which export
            ' failed.
            Throw New Exception("基FD022F3続05 " & ex.Message, ex)
        Finally
            'ファイルオープンされていたらクローズ
            If Flg_FileOpen = True Then
                FileOBJ.Close()
            End If
            ' Runs even when the query or a row failed. A zero-row call on a file that already
            ' holds lines adds 0 to CHKCNT.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            ' The reader is disposed only when the query returned one.
            If RtnSQLReader IsNot Nothing Then
                RtnSQLReader.Dispose()
            End If
        End Try
        基FD022F3続05 = True
    End Function
End Class
