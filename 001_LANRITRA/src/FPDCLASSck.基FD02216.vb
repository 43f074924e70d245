' Exports rows of the FD022 form tables as CSV records, one method per record layout, each
' appending to the text file named by pPATH. Each method builds a SELECT filtered by year,
' prefecture number and insurer number, reads it through DBC.ExecuteSql2, and writes each row as
' one line passed through CNM_CUT, encoded with code page 932. The first field of every line is a
' quoted key made of a record code, the two-digit year, the two-digit prefecture number and a
' three-digit insurer code, which uses the OLDHCD value that Refer returns from 保険者マスタ when that
' value is present and not "0". The methods share the class counters OUTCNT, reset on each call,
' and CHKCNT, which adds up records across calls, so calling several of them with one path builds
' one combined file. A call returns True or throws an exception prefixed with its own name, and a
' file left empty by a call that wrote nothing is deleted.
Option Strict Off
Imports System
Imports System.Linq
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.HttpContext
Imports System.Data.Odbc
Imports System.Web.Configuration
Imports System.Drawing

Partial Public Class FPDCLASSck

    Public 保険者マスタ(,) As String

#Region "基本情報マスタチェック FD022"

    ''' <summary>
    ''' FD02216
    ''' 住民税の特別徴収書類_個人別
    ''' </summary>
    Function 基FD02216(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim DR As Odbc.OdbcDataReader = Nothing
        Dim WHERESTR As String = ""
        Dim stw As String = Chr(34)
        Dim BUF As String = ""
        Dim fileOpen = False

        WHERESTR = "select "
        WHERESTR &= " tb1.年度 As tb1_年度"
        WHERESTR &= ",tb1.都道府県番号 As tb1_都道府県番号"
        WHERESTR &= ",tb1.保険者番号 As tb1_保険者番号"
        WHERESTR &= ",tb1.入力フラグ As tb1_入力フラグ"
        WHERESTR &= ",tb1.入力フラグ２ As tb1_入力フラグ２"
        WHERESTR &= ",tb1.入力フラグ３ As tb1_入力フラグ３"
        WHERESTR &= " from 様式22H As tb1 "

        ' The year is text inside quotes, so its single quotes are doubled; the prefecture and
        ' insurer inputs go through Val and are written as bare numbers, e.g. "13abc" becomes 13
        ' and "abc" becomes 0, so only a number reaches the SQL.
        WHERESTR &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" & _
            "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & _
            "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)

        WHERESTR &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        Dim strFILENAME As String
        strFILENAME = pPATH
        基FD02216 = False
        Dim sw As System.IO.StreamWriter
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        ' Append mode creates the file if it is missing and otherwise adds to its end. The writer
        ' is opened before Try, so if opening fails the exception is not wrapped and the Finally
        ' block does not run.
        sw = New System.IO.StreamWriter(strFILENAME, True, enc)

        fileOpen = True

        Try
            ' Reset on each call so that the Finally block sees only what this call wrote; the
            ' empty-file check and the CHKCNT total both depend on it.
            OUTCNT = 0

            DR = DBC.ExecuteSql2(WHERESTR)
            ' With no rows nothing is written, OUTCNT stays 0, and Finally deletes the file if it is empty.
            If DR.HasRows Then

                While DR.Read

                    ' With Option Strict Off, the year column is converted to a date at run time;
                    ' a value that cannot convert throws, and the Catch wraps the error.
                    Dim p91 As DateTime = DR("tb1_年度")
                    Dim p92 As String = DR("tb1_年度")
                    Dim p93 As String = DR("tb1_都道府県番号")
                    ' The HCD filter is built from the row's insurer number, so the lookup runs
                    ' once per row. Whatever Refer returns, "0" and "" both mean the record's own
                    ' insurer number is used.
                    Dim p9保険者 = Refer("保険者マスタ", "OLDHCD", "HCD=" & DR("tb1_保険者番号"))
                    If p9保険者 = "0" Then p9保険者 = ""
                    ' Val turns the chosen code into a number and "000" pads it, e.g. 7 gives
                    ' "007". A value above 999 keeps all of its digits, which makes the key
                    ' longer.
                    Dim p90 = Val(If(p9保険者 = "", DR("tb1_保険者番号"), p9保険者)).ToString("000")

                    BUF = ""

                    ' Example: year 2023, prefecture 5 and insurer code 7 give the quoted key
                    ' "022162305007".
                    BUF &= stw & "02216" & p91.ToString("yyyy").Substring(2, 2) & Val(DR("tb1_都道府県番号")).ToString("00") & p90 & stw
                    ' Adding 0 sends the late-bound value through numeric addition, so a flag read
                    ' as the text "1" is written as the number 1.
                    BUF &= "," & DR("tb1_入力フラグ") + 0
                    BUF &= "," & DR("tb1_入力フラグ２") + 0
                    BUF &= "," & DR("tb1_入力フラグ３") + 0

                    sw.WriteLine(CNM_CUT(BUF))
                    OUTCNT += 1

                End While
            End If
            ' Closing here, and then clearing the flag, keeps the Finally block from closing the
            ' writer a second time. If a row fails partway through, the flag is still set and the
            ' Finally block closes the writer before it checks the file length.
            sw.Close()
            fileOpen = False

        Catch ex As Exception
            ' Callers get the method name in front of the message, with the original exception
            ' kept as the inner exception. The method therefore either returns True or throws, and
            ' never returns False.
            Throw New Exception("基FD02216 " & ex.Message, ex)
        Finally
            '=== 20170419 200行目以降の場合にファイルが閉じられなく上書き保存不許可になる対応 START ===
            If fileOpen Then
                '閉じられていないファイルのClose
                sw.Close()
            End If
            '=== 20170419 200行目以降の場合にファイルが閉じられなく上書き保存不許可になる対応 E N D ===

            If OUTCNT = 0 AndAlso System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                '削除処理
                System.IO.File.Delete(pPATH)
            Else
                ' The file is deleted only when this call wrote nothing and it is empty, so
                ' records appended to the same path by earlier calls are kept. CHKCNT grows only on
                ' the kept branch, or by zero when the file is already gone.
                CHKCNT += OUTCNT '件数Count
            End If
            ' Runs whether or not the query or the loop failed. DR stays Nothing if ExecuteSql2
            ' threw before returning a reader.
            If DR IsNot Nothing Then DR.Dispose()
        End Try
        基FD02216 = True

    End Function

    ''' <summary>
    ''' FD022F101
    ''' 住民税の特別徴収書類_医療保険及び後期高齢者医療
    ''' </summary>
    Function 基FD022F101(ByVal pPATH As String, ByVal pINDX As Integer, ByVal p行 As Integer, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim DR As Odbc.OdbcDataReader = Nothing
        Dim WHERESTR As String = ""
        Dim stw As String = Chr(34)
        Dim BUF As String = ""
        Dim fileOpen = False

        WHERESTR = "select "
        WHERESTR &= " tb1.年度 As tb1_年度"
        WHERESTR &= ",tb1.都道府県番号 As tb1_都道府県番号"
        WHERESTR &= ",tb1.保険者番号 As tb1_保険者番号"
        ' Each column name is a fixed prefix plus the two-digit pINDX, e.g. pINDX 3 selects
        ' H01003. The alias drops the suffix, so the row-reading code below does not depend on
        ' pINDX.
        WHERESTR &= ",tb1.H010" & pINDX.ToString("00") & " As tb1_H010"
        WHERESTR &= ",tb1.H011" & pINDX.ToString("00") & " As tb1_H011"
        WHERESTR &= ",tb1.H012" & pINDX.ToString("00") & " As tb1_H012"
        WHERESTR &= ",tb1.H013" & pINDX.ToString("00") & " As tb1_H013"
        WHERESTR &= ",tb1.H014" & pINDX.ToString("00") & " As tb1_H014"
        WHERESTR &= ",tb1.H015" & pINDX.ToString("00") & " As tb1_H015"
        WHERESTR &= ",tb1.H016" & pINDX.ToString("00") & " As tb1_H016"
        WHERESTR &= ",tb1.H017" & pINDX.ToString("00") & " As tb1_H017"
        WHERESTR &= ",tb1.H018" & pINDX.ToString("00") & " As tb1_H018"
        WHERESTR &= ",tb1.H019" & pINDX.ToString("00") & " As tb1_H019"
        WHERESTR &= ",tb1.H020" & pINDX.ToString("00") & " As tb1_H020"
        WHERESTR &= ",tb1.H022" & pINDX.ToString("00") & " As tb1_H022"
        WHERESTR &= " from 様式22HF1 As tb1 "

        WHERESTR &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" &
            "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) &
            "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)

        WHERESTR &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        Dim strFILENAME As String
        strFILENAME = pPATH
        基FD022F101 = False
        Dim sw As System.IO.StreamWriter
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        sw = New System.IO.StreamWriter(strFILENAME, True, enc)

        fileOpen = True

        Try
            OUTCNT = 0

            DR = DBC.ExecuteSql2(WHERESTR)
            ' The same empty-result handling applies as in 基FD02216: no rows means no lines,
            ' OUTCNT stays 0, and an empty file is removed.
            If DR.HasRows Then

                While DR.Read

                    Dim p91 As DateTime = DR("tb1_年度")
                    Dim p92 As String = DR("tb1_年度")
                    Dim p93 As String = DR("tb1_都道府県番号")
                    Dim p9保険者 = Refer("保険者マスタ", "OLDHCD", "HCD=" & DR("tb1_保険者番号"))
                    If p9保険者 = "0" Then p9保険者 = ""
                    Dim p90 = Val(If(p9保険者 = "", DR("tb1_保険者番号"), p9保険者)).ToString("000")
                    ' p行 is separate from pINDX: pINDX picks the columns, and p行 only goes into
                    ' the key. A value above 99 gives three digits and a longer key.
                    Dim p9INDX = p行.ToString("00")

                    BUF = ""
                    ' Example: p行 3, year 2023, prefecture 13 and insurer code 12 give
                    ' "2F1032313012".
                    BUF &= stw & "2F1" & p9INDX & p91.ToString("yyyy").Substring(2, 2) & Val(DR("tb1_都道府県番号")).ToString("00") & p90 & stw
                    ' Only H010 is quoted as text; the eleven fields after it are written exactly
                    ' as the reader returns them.
                    BUF &= "," & stw & DR("tb1_H010") & stw
                    BUF &= "," & DR("tb1_H011")
                    BUF &= "," & DR("tb1_H012")
                    BUF &= "," & DR("tb1_H013")
                    BUF &= "," & DR("tb1_H014")
                    BUF &= "," & DR("tb1_H015")
                    BUF &= "," & DR("tb1_H016")
                    BUF &= "," & DR("tb1_H017")
                    BUF &= "," & DR("tb1_H018")
                    BUF &= "," & DR("tb1_H019")
                    BUF &= "," & DR("tb1_H020")
                    BUF &= "," & DR("tb1_H022")

                    sw.WriteLine(CNM_CUT(BUF))
                    OUTCNT += 1

                End While
            End If
            ' Closing here and clearing the flag means the Finally block closes the writer only
            ' after a failure inside Try.
            sw.Close()
            fileOpen = False

        Catch ex As Exception
            Throw New Exception("基FD022F101 " & ex.Message, ex)
        Finally
            '=== 20170419 200行目以降の場合にファイルが閉じられなく上書き保存不許可になる対応 START ===
            If fileOpen Then
                '閉じられていないファイルのClose
                sw.Close()
            End If
            '=== 20170419 200行目以降の場合にファイルが閉じられなく上書き保存不許可になる対応 E N D ===

            If OUTCNT = 0 AndAlso System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                '削除処理
                System.IO.File.Delete(pPATH)
            Else
                ' Adds nothing when no rows were read and the file was not empty, for example a
                ' file holding lines written by an earlier call.
                CHKCNT += OUTCNT '件数Count
            End If
            ' Released last, after the file decisions, whether or not the read succeeded.
            If DR IsNot Nothing Then DR.Dispose()
        End Try
        基FD022F101 = True

    End Function

    ''' <summary>
    ''' FD022F102
    ''' 住民税の特別徴収書類_予定者数
    ''' </summary>
    Function 基FD022F102(ByVal pPATH As String, ByVal pINDX As Integer, ByVal p行 As Integer, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim DR As Odbc.OdbcDataReader = Nothing
        Dim WHERESTR As String = ""
        Dim stw As String = Chr(34)
        Dim BUF As String = ""
        Dim fileOpen = False

        WHERESTR = "select "
        WHERESTR &= " tb1.年度 As tb1_年度"
        WHERESTR &= ",tb1.都道府県番号 As tb1_都道府県番号"
        WHERESTR &= ",tb1.保険者番号 As tb1_保険者番号"
        ' The columns come from 様式22HF12 and use the same pINDX suffix scheme, e.g. pINDX 12 gives
        ' H02312.
        WHERESTR &= ",tb1.H023" & pINDX.ToString("00") & " As tb1_H023"
        WHERESTR &= ",tb1.H024" & pINDX.ToString("00") & " As tb1_H024"
        WHERESTR &= ",tb1.H025" & pINDX.ToString("00") & " As tb1_H025"
        WHERESTR &= ",tb1.H026" & pINDX.ToString("00") & " As tb1_H026"
        WHERESTR &= " from 様式22HF12 As tb1 "

        WHERESTR &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" &
            "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) &
            "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)

        WHERESTR &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        Dim strFILENAME As String
        strFILENAME = pPATH
        基FD022F102 = False
        Dim sw As System.IO.StreamWriter
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        sw = New System.IO.StreamWriter(strFILENAME, True, enc)

        fileOpen = True

        Try
            OUTCNT = 0

            DR = DBC.ExecuteSql2(WHERESTR)
            ' A year, prefecture and insurer with no row in 様式22HF12 writes nothing for this call.
            If DR.HasRows Then

                While DR.Read

                    Dim p91 As DateTime = DR("tb1_年度")
                    Dim p92 As String = DR("tb1_年度")
                    Dim p93 As String = DR("tb1_都道府県番号")
                    Dim p9保険者 = Refer("保険者マスタ", "OLDHCD", "HCD=" & DR("tb1_保険者番号"))
                    If p9保険者 = "0" Then p9保険者 = ""
                    Dim p90 = Val(If(p9保険者 = "", DR("tb1_保険者番号"), p9保険者)).ToString("000")
                    Dim p9INDX = p行.ToString("00")

                    BUF = ""
                    ' The record code is "2F1", the same as in 基FD022F101, so the records these
                    ' methods write into one file are told apart only by their field layout.
                    BUF &= stw & "2F1" & p9INDX & p91.ToString("yyyy").Substring(2, 2) & Val(DR("tb1_都道府県番号")).ToString("00") & p90 & stw
                    ' Three fixed zeros fill the first three data fields, so H023 to H026 become
                    ' fields five to eight.
                    BUF &= "," & 0
                    BUF &= "," & 0
                    BUF &= "," & 0
                    BUF &= "," & DR("tb1_H023")
                    BUF &= "," & DR("tb1_H024")
                    BUF &= "," & DR("tb1_H025")
                    BUF &= "," & DR("tb1_H026")

                    sw.WriteLine(CNM_CUT(BUF))
                    OUTCNT += 1

                End While
            End If
            ' After a normal close the flag is cleared, so the Finally block skips its own Close.
            sw.Close()
            fileOpen = False

        Catch ex As Exception
            Throw New Exception("基FD022F102 " & ex.Message, ex)
        Finally
            '=== 20170419 200行目以降の場合にファイルが閉じられなく上書き保存不許可になる対応 START ===
            If fileOpen Then
                '閉じられていないファイルのClose
                sw.Close()
            End If
            '=== 20170419 200行目以降の場合にファイルが閉じられなく上書き保存不許可になる対応 E N D ===

            If OUTCNT = 0 AndAlso System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                '削除処理
                System.IO.File.Delete(pPATH)
            Else
                ' CHKCNT runs across calls, so it reflects every record written to all paths since
                ' it was last reset.
                CHKCNT += OUTCNT '件数Count
            End If
            If DR IsNot Nothing Then DR.Dispose()
        End Try
        基FD022F102 = True

    End Function

    ''' <summary>
    ''' FD022F103
    ''' 住民税の特別徴収_納期免除
    ''' </summary>
    Function 基FD022F103(ByVal pPATH As String, ByVal pINDX As Integer, ByVal p行 As Integer, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim DR As Odbc.OdbcDataReader = Nothing
        Dim WHERESTR As String = ""
        Dim stw As String = Chr(34)
        Dim BUF As String = ""
        Dim fileOpen = False

        WHERESTR = "select "
        WHERESTR &= " tb1.年度 As tb1_年度"
        WHERESTR &= ",tb1.都道府県番号 As tb1_都道府県番号"
        WHERESTR &= ",tb1.保険者番号 As tb1_保険者番号"
        ' These columns come from 様式22HF13; the suffix scheme matches the other methods, e.g.
        ' pINDX 1 gives H09301.
        WHERESTR &= ",tb1.H093" & pINDX.ToString("00") & " As tb1_H093"
        WHERESTR &= ",tb1.H094" & pINDX.ToString("00") & " As tb1_H094"
        WHERESTR &= ",tb1.H095" & pINDX.ToString("00") & " As tb1_H095"
        WHERESTR &= ",tb1.H096" & pINDX.ToString("00") & " As tb1_H096"
        WHERESTR &= " from 様式22HF13 As tb1 "

        WHERESTR &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" &
            "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) &
            "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)

        WHERESTR &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        Dim strFILENAME As String
        strFILENAME = pPATH
        基FD022F103 = False
        Dim sw As System.IO.StreamWriter
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        sw = New System.IO.StreamWriter(strFILENAME, True, enc)

        fileOpen = True

        Try
            OUTCNT = 0

            DR = DBC.ExecuteSql2(WHERESTR)
            ' With no matching rows, OUTCNT stays 0 and the Finally block can delete the file if
            ' it is empty.
            If DR.HasRows Then

                While DR.Read

                    Dim p91 As DateTime = DR("tb1_年度")
                    Dim p92 As String = DR("tb1_年度")
                    Dim p93 As String = DR("tb1_都道府県番号")
                    Dim p9保険者 = Refer("保険者マスタ", "OLDHCD", "HCD=" & DR("tb1_保険者番号"))
                    If p9保険者 = "0" Then p9保険者 = ""
                    Dim p90 = Val(If(p9保険者 = "", DR("tb1_保険者番号"), p9保険者)).ToString("000")
                    Dim p9INDX = p行.ToString("00")

                    BUF = ""
                    ' The key is built the same way as in 基FD022F102, e.g. p行 1, year 2024,
                    ' prefecture 1 and insurer code 300 give "2F1012401300".
                    BUF &= stw & "2F1" & p9INDX & p91.ToString("yyyy").Substring(2, 2) & Val(DR("tb1_都道府県番号")).ToString("00") & p90 & stw
                    ' Three fixed zeros come before the four H093 to H096 values, matching the
                    ' field positions used in 基FD022F102.
                    BUF &= "," & 0
                    BUF &= "," & 0
                    BUF &= "," & 0
                    BUF &= "," & DR("tb1_H093")
                    BUF &= "," & DR("tb1_H094")
                    BUF &= "," & DR("tb1_H095")
                    BUF &= "," & DR("tb1_H096")

                    sw.WriteLine(CNM_CUT(BUF))
                    OUTCNT += 1

                End While
            End If
            sw.Close()
            fileOpen = False

        Catch ex As Exception
            ' The method name in the message tells which record layout failed, since every method
            ' here runs the same steps.
            Throw New Exception("基FD022F103 " & ex.Message, ex)
        Finally
            '=== 20170419 200行目以降の場合にファイルが閉じられなく上書き保存不許可になる対応 START ===
            If fileOpen Then
                '閉じられていないファイルのClose
                sw.Close()
            End If
            '=== 20170419 200行目以降の場合にファイルが閉じられなく上書き保存不許可になる対応 E N D ===

            If OUTCNT = 0 AndAlso System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                '削除処理
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT '件数Count
            End If
            ' The reader is disposed after the file handling, whether or not an exception was
            ' thrown.
            If DR IsNot Nothing Then DR.Dispose()
        End Try
        基FD022F103 = True

    End Function

    ''' <summary>
    ''' FD022F104
    ''' 住民税の特別徴収書類_様式２－２
    ''' </summary>
    Function 基FD022F104(ByVal pPATH As String, ByVal pINDX As Integer, ByVal p行 As Integer, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim DR As Odbc.OdbcDataReader = Nothing
        Dim WHERESTR As String = ""
        Dim stw As String = Chr(34)
        Dim BUF As String = ""
        Dim fileOpen = False

        WHERESTR = "select "
        WHERESTR &= " tb1.年度 As tb1_年度"
        WHERESTR &= ",tb1.都道府県番号 As tb1_都道府県番号"
        WHERESTR &= ",tb1.保険者番号 As tb1_保険者番号"
        ' H053 to H060 come from 様式22HF12, and H041 below comes from 様式22HF1, each with the same
        ' pINDX suffix.
        WHERESTR &= ",tb1.H053" & pINDX.ToString("00") & " As tb1_H053"
        WHERESTR &= ",tb1.H054" & pINDX.ToString("00") & " As tb1_H054"
        WHERESTR &= ",tb1.H055" & pINDX.ToString("00") & " As tb1_H055"
        WHERESTR &= ",tb1.H056" & pINDX.ToString("00") & " As tb1_H056"
        WHERESTR &= ",tb1.H057" & pINDX.ToString("00") & " As tb1_H057"
        WHERESTR &= ",tb1.H058" & pINDX.ToString("00") & " As tb1_H058"
        WHERESTR &= ",tb1.H059" & pINDX.ToString("00") & " As tb1_H059"
        WHERESTR &= ",tb1.H060" & pINDX.ToString("00") & " As tb1_H060"
        WHERESTR &= ",tb2.H041" & pINDX.ToString("00") & " As tb2_H041"
        WHERESTR &= " from 様式22HF12 As tb1 "
        ' With an inner join, a row is written only when both tables hold the same year,
        ' prefecture and insurer; if either table lacks the row, nothing is written for this call.
        WHERESTR &= " inner join 様式22HF1 As tb2 On tb1.年度 = tb2.年度 And tb1.都道府県番号 = tb2.都道府県番号 And tb1.保険者番号 = tb2.保険者番号"

        WHERESTR &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" &
            "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) &
            "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)

        ' The sort keys are qualified with tb1 because both joined tables have columns with these
        ' names, and unqualified names would be ambiguous.
        WHERESTR &= " ORDER BY tb1.年度 ASC , tb1.都道府県番号 ASC , tb1.保険者番号 ASC "

        Dim strFILENAME As String
        strFILENAME = pPATH
        基FD022F104 = False
        Dim sw As System.IO.StreamWriter
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        sw = New System.IO.StreamWriter(strFILENAME, True, enc)

        fileOpen = True

        Try
            OUTCNT = 0

            DR = DBC.ExecuteSql2(WHERESTR)
            If DR.HasRows Then

                While DR.Read

                    Dim p91 As DateTime = DR("tb1_年度")
                    Dim p92 As String = DR("tb1_年度")
                    Dim p93 As String = DR("tb1_都道府県番号")
                    Dim p9保険者 = Refer("保険者マスタ", "OLDHCD", "HCD=" & DR("tb1_保険者番号"))
                    If p9保険者 = "0" Then p9保険者 = ""
                    Dim p90 = Val(If(p9保険者 = "", DR("tb1_保険者番号"), p9保険者)).ToString("000")
                    Dim p9INDX = p行.ToString("00")

                    BUF = ""
                    ' The key uses the same "2F1" code and p行 position as the other F1 methods.
                    BUF &= stw & "2F1" & p9INDX & p91.ToString("yyyy").Substring(2, 2) & Val(DR("tb1_都道府県番号")).ToString("00") & p90 & stw
                    ' Three fixed zeros are followed by the eight tb1 values and then the joined
                    ' tb2_H041 as the last field, twelve data fields in all.
                    BUF &= "," & 0
                    BUF &= "," & 0
                    BUF &= "," & 0
                    BUF &= "," & DR("tb1_H053")
                    BUF &= "," & DR("tb1_H054")
                    BUF &= "," & DR("tb1_H055")
                    BUF &= "," & DR("tb1_H056")
                    BUF &= "," & DR("tb1_H057")
                    BUF &= "," & DR("tb1_H058")
                    BUF &= "," & DR("tb1_H059")
                    BUF &= "," & DR("tb1_H060")
                    BUF &= "," & DR("tb2_H041")
                    sw.WriteLine(CNM_CUT(BUF))
                    OUTCNT += 1

                End While
            End If
            ' The writer is closed and the flag cleared only after every joined row has been
            ' written.
            sw.Close()
            fileOpen = False

        Catch ex As Exception
            Throw New Exception("基FD022F104 " & ex.Message, ex)
        Finally
            '=== 20170419 200行目以降の場合にファイルが閉じられなく上書き保存不許可になる対応 START ===
            If fileOpen Then
                '閉じられていないファイルのClose
                sw.Close()
            End If
            '=== 20170419 200行目以降の場合にファイルが閉じられなく上書き保存不許可になる対応 E N D ===

            If OUTCNT = 0 AndAlso System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                '削除処理
                System.IO.File.Delete(pPATH)
            Else
                ' CHKCNT counts only rows that passed the join, since those are the only ones
                ' written.
                CHKCNT += OUTCNT '件数Count
            End If
            ' DR is disposed after the file is closed and either kept or deleted, on both the
            ' success and failure paths.
            If DR IsNot Nothing Then DR.Dispose()
        End Try
        基FD022F104 = True

    End Function

#End Region


End Class
