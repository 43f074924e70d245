' Exports one year's joined rows from 様式24HF03N and 様式24HF032N for one prefecture to a
' comma-separated text file in code page 932, one line per insurer. Rows are kept only for
' insurers listed in 県集計保険者 with DIV 'K' and 集計SEL01 set to 1. Each line starts with a two-digit
' year, the prefecture number and an insurer code; the code is swapped for the master table's
' OLDHCD when one is found. Four repeated groups of fields follow, each a quoted text column and
' then numeric columns, and the line ends with the input flag. The class-level counters OUTCNT and
' CHKCNT carry the row count out, and a file that gets no rows is deleted.
Option Strict Off
Imports Microsoft.VisualBasic
Imports System
Imports System.Data.Odbc
Imports System.Data.SqlClient
Imports System.Linq
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Text
Imports System.Math
Imports System.IO
Imports System.IO.Directory
Imports LANRITRA.ComFunc
Imports LANRITRA.ColList
Imports LANRITRA.ExpList
Imports LANRITRA.CSVOutM

Partial Public Class FPDCLASSck
#Region "24HF03N続国"
    ''' <summary>
    ''' pPATH is overwritten. pﾈﾝﾄﾞ is used twice: as a string literal in the WHERE clause, and
    ''' through CDate for the year field. It must therefore both match the stored 年度 value and parse
    ''' as a date. The function only returns normally with True, because every failure inside the
    ''' Try is rethrown.
    ''' </summary>
    Public Function 基FD024F3続国(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim RS As OdbcDataReader = Nothing
        Dim SQLSTR As String = ""
        ' Stays True while the writer is open and not yet closed by the normal path, so the
        ' Finally block knows it still has to close it.
        Dim SAKUKBN As Boolean = False
        Dim STRLIN As String = ""
        Dim NENDO As Date
        Dim OLDCD As String = ""
        Dim HCD As String = ""

        SQLSTR = "select "
        SQLSTR &= " tb1.年度 As tb1_年度"
        SQLSTR &= ",tb1.都道府県番号 As tb1_都道府県番号"
        SQLSTR &= ",tb1.保険者番号 As tb1_保険者番号"
        SQLSTR &= ",tb1.H01001 As tb1_H01001"
        SQLSTR &= ",tb1.H07101 As tb1_H07101"
        SQLSTR &= ",tb1.H07801 As tb1_H07801"
        SQLSTR &= ",tb1.H07901 As tb1_H07901"
        SQLSTR &= ",tb1.H08001 As tb1_H08001"
        SQLSTR &= ",tb2.H11101 As tb2_H11101"
        SQLSTR &= ",tb2.H11801 As tb2_H11801"
        SQLSTR &= ",tb2.H11901 As tb2_H11901"
        SQLSTR &= ",tb2.H12001 As tb2_H12001"
        SQLSTR &= ",tb1.H08101 As tb1_H08101"
        SQLSTR &= ",tb1.H08801 As tb1_H08801"
        SQLSTR &= ",tb1.H08901 As tb1_H08901"
        SQLSTR &= ",tb1.H09001 As tb1_H09001"
        SQLSTR &= ",tb2.H09101 As tb2_H09101"
        SQLSTR &= ",tb2.H09801 As tb2_H09801"
        SQLSTR &= ",tb2.H09901 As tb2_H09901"
        SQLSTR &= ",tb2.H10001 As tb2_H10001"
        SQLSTR &= ",tb2.H10101 As tb2_H10101"
        SQLSTR &= ",tb2.H10801 As tb2_H10801"
        SQLSTR &= ",tb2.H10901 As tb2_H10901"
        SQLSTR &= ",tb2.H11001 As tb2_H11001"
        SQLSTR &= ",tb1.H01002 As tb1_H01002"
        SQLSTR &= ",tb1.H07102 As tb1_H07102"
        SQLSTR &= ",tb1.H07802 As tb1_H07802"
        SQLSTR &= ",tb1.H07902 As tb1_H07902"
        SQLSTR &= ",tb2.H11102 As tb2_H11102"
        SQLSTR &= ",tb2.H11802 As tb2_H11802"
        SQLSTR &= ",tb2.H11902 As tb2_H11902"
        SQLSTR &= ",tb2.H12002 As tb2_H12002"
        SQLSTR &= ",tb1.H08002 As tb1_H08002"
        SQLSTR &= ",tb1.H08102 As tb1_H08102"
        SQLSTR &= ",tb1.H08802 As tb1_H08802"
        SQLSTR &= ",tb1.H08902 As tb1_H08902"
        SQLSTR &= ",tb1.H09002 As tb1_H09002"
        SQLSTR &= ",tb2.H09102 As tb2_H09102"
        SQLSTR &= ",tb2.H09802 As tb2_H09802"
        SQLSTR &= ",tb2.H09902 As tb2_H09902"
        SQLSTR &= ",tb2.H10002 As tb2_H10002"
        SQLSTR &= ",tb2.H10102 As tb2_H10102"
        SQLSTR &= ",tb2.H10802 As tb2_H10802"
        SQLSTR &= ",tb2.H10902 As tb2_H10902"
        SQLSTR &= ",tb2.H11002 As tb2_H11002"
        SQLSTR &= ",tb1.H01003 As tb1_H01003"
        SQLSTR &= ",tb1.H07103 As tb1_H07103"
        SQLSTR &= ",tb1.H07803 As tb1_H07803"
        SQLSTR &= ",tb1.H07903 As tb1_H07903"
        SQLSTR &= ",tb2.H11103 As tb2_H11103"
        SQLSTR &= ",tb2.H11803 As tb2_H11803"
        SQLSTR &= ",tb2.H11903 As tb2_H11903"
        SQLSTR &= ",tb2.H12003 As tb2_H12003"
        SQLSTR &= ",tb1.H08003 As tb1_H08003"
        SQLSTR &= ",tb1.H08103 As tb1_H08103"
        SQLSTR &= ",tb1.H08803 As tb1_H08803"
        SQLSTR &= ",tb1.H08903 As tb1_H08903"
        SQLSTR &= ",tb1.H09003 As tb1_H09003"
        SQLSTR &= ",tb2.H09103 As tb2_H09103"
        SQLSTR &= ",tb2.H09803 As tb2_H09803"
        SQLSTR &= ",tb2.H09903 As tb2_H09903"
        SQLSTR &= ",tb2.H10003 As tb2_H10003"
        SQLSTR &= ",tb2.H10103 As tb2_H10103"
        SQLSTR &= ",tb2.H10803 As tb2_H10803"
        SQLSTR &= ",tb2.H10903 As tb2_H10903"
        SQLSTR &= ",tb2.H11003 As tb2_H11003"
        SQLSTR &= ",tb1.H01004 As tb1_H01004"
        SQLSTR &= ",tb1.H07104 As tb1_H07104"
        SQLSTR &= ",tb1.H07804 As tb1_H07804"
        SQLSTR &= ",tb1.H07904 As tb1_H07904"
        SQLSTR &= ",tb1.H08004 As tb1_H08004"
        SQLSTR &= ",tb2.H11104 As tb2_H11104"
        SQLSTR &= ",tb2.H11804 As tb2_H11804"
        SQLSTR &= ",tb2.H11904 As tb2_H11904"
        SQLSTR &= ",tb2.H12004 As tb2_H12004"
        SQLSTR &= ",tb1.H08104 As tb1_H08104"
        SQLSTR &= ",tb1.H08804 As tb1_H08804"
        SQLSTR &= ",tb1.H08904 As tb1_H08904"
        SQLSTR &= ",tb1.H09004 As tb1_H09004"
        SQLSTR &= ",tb2.H09104 As tb2_H09104"
        SQLSTR &= ",tb2.H09804 As tb2_H09804"
        SQLSTR &= ",tb2.H09904 As tb2_H09904"
        SQLSTR &= ",tb2.H10004 As tb2_H10004"
        SQLSTR &= ",tb2.H10104 As tb2_H10104"
        SQLSTR &= ",tb2.H10804 As tb2_H10804"
        SQLSTR &= ",tb2.H10904 As tb2_H10904"
        SQLSTR &= ",tb2.H11004 As tb2_H11004"
        SQLSTR &= ",tb2.入力フラグ As tb2_入力フラグ"
        SQLSTR &= " from 様式24HF03N As tb1 "
        SQLSTR &= " inner join 様式24HF032N As tb2 On tb1.年度 = tb2.年度 And tb1.都道府県番号 = tb2.都道府県番号 And tb1.保険者番号 = tb2.保険者番号"
        SQLSTR &= " inner join 県集計保険者 As tb3 On tb1.年度 = tb3.NENDO And tb1.保険者番号 = tb3.HCD"
        ' Quotes in the year are doubled so they stay inside the literal. The prefecture goes
        ' through Val, so "07" becomes 7 and text with no leading digits becomes 0. Rows with
        ' insurer number 0 are excluded.
        SQLSTR &= "  where  tb3.DIV='K'   and   tb3.集計SEL01=1   and   tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   tb1.保険者番号<>0 "
        ' The sort by year, prefecture and insurer number fixes the order of lines in the file.
        SQLSTR &= " ORDER BY tb1.年度 ASC , tb1.都道府県番号 ASC , tb1.保険者番号 ASC "

        'Select文の実行

        Dim RET As Boolean = False

        ' Code page 932 is Shift_JIS. The False argument truncates any existing file. The writer
        ' is created before the Try, so a failure to open it propagates without running the
        ' Finally block and leaves the counters untouched.
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim sw As New System.IO.StreamWriter(pPATH, False, enc)

        SAKUKBN = True

        Try

            ' OUTCNT is shared with the rest of the class and is read again in Finally to decide
            ' whether to delete the file or add to CHKCNT.
            OUTCNT = 0

            RS = DBC.ExecuteSql2(SQLSTR)

            If RS.HasRows Then

                While RS.Read() = True

                    NENDO = CDate(pﾈﾝﾄﾞ)

                    ' Looks up OLDHCD in 保険者マスタ by the row's insurer number. A "0" result is
                    ' treated like no result.
                    HCD = Refer("保険者マスタ", "OLDHCD", "HCD=" & RS("tb1_保険者番号"))
                    If HCD = "0" Then HCD = ""
                    ' If the lookup gives "123", the line carries 123. If it gives "" or "0", the
                    ' row's own insurer number is used instead.
                    OLDCD = If(HCD <> "", HCD, RS("tb1_保険者番号"))

                    STRLIN = ""


                    ' Val turns "24" into 24, and the "00" format keeps two digits, so a year like
                    ' "05" stays "05".
                    STRLIN &= Val(NENDO.ToString("yy")).ToString("00")

                    STRLIN &= "," & Val(RS("tb1_都道府県番号")).ToString("00")

                    ' Padded to three digits, so 5 becomes "005". Longer codes are written in
                    ' full.
                    STRLIN &= "," & Val(OLDCD).ToString("000")

                    ' The text column of each group is wrapped in double quotes only when it is
                    ' non-empty. ABC becomes "ABC", and an empty value leaves nothing between the
                    ' commas.
                    STRLIN &= "," & If(RS("tb1_H01001").ToString() <> "", """" & RS("tb1_H01001") & """", "")

                    ' Numeric fields go through Val, which reads the leading number and yields 0
                    ' when the text has no leading digits.
                    STRLIN &= "," & Val(RS("tb1_H07101"))

                    STRLIN &= "," & Val(RS("tb1_H07801"))

                    STRLIN &= "," & Val(RS("tb1_H07901"))

                    STRLIN &= "," & Val(RS("tb1_H08001"))

                    STRLIN &= "," & Val(RS("tb2_H11101"))

                    STRLIN &= "," & Val(RS("tb2_H11801"))

                    STRLIN &= "," & Val(RS("tb2_H11901"))

                    STRLIN &= "," & Val(RS("tb2_H12001"))

                    STRLIN &= "," & Val(RS("tb1_H08101"))

                    STRLIN &= "," & Val(RS("tb1_H08801"))

                    STRLIN &= "," & Val(RS("tb1_H08901"))

                    STRLIN &= "," & Val(RS("tb1_H09001"))

                    STRLIN &= "," & Val(RS("tb2_H09101"))

                    STRLIN &= "," & Val(RS("tb2_H09801"))

                    STRLIN &= "," & Val(RS("tb2_H09901"))

                    STRLIN &= "," & Val(RS("tb2_H10001"))

                    STRLIN &= "," & Val(RS("tb2_H10101"))

                    STRLIN &= "," & Val(RS("tb2_H10801"))

                    STRLIN &= "," & Val(RS("tb2_H10901"))

                    STRLIN &= "," & Val(RS("tb2_H11001"))

                    ' The second group writes its fields in the same sequence as the first.
                    ' Columns are read by alias, so the order here, not the SELECT order, decides
                    ' the file layout: H08002 is selected after the tb2 columns but written before
                    ' them.
                    STRLIN &= "," & If(RS("tb1_H01002").ToString() <> "", """" & RS("tb1_H01002") & """", "")

                    STRLIN &= "," & Val(RS("tb1_H07102"))

                    STRLIN &= "," & Val(RS("tb1_H07802"))

                    STRLIN &= "," & Val(RS("tb1_H07902"))

                    STRLIN &= "," & Val(RS("tb1_H08002"))

                    STRLIN &= "," & Val(RS("tb2_H11102"))

                    STRLIN &= "," & Val(RS("tb2_H11802"))

                    STRLIN &= "," & Val(RS("tb2_H11902"))

                    STRLIN &= "," & Val(RS("tb2_H12002"))

                    STRLIN &= "," & Val(RS("tb1_H08102"))

                    STRLIN &= "," & Val(RS("tb1_H08802"))

                    STRLIN &= "," & Val(RS("tb1_H08902"))

                    STRLIN &= "," & Val(RS("tb1_H09002"))

                    STRLIN &= "," & Val(RS("tb2_H09102"))

                    STRLIN &= "," & Val(RS("tb2_H09802"))

                    STRLIN &= "," & Val(RS("tb2_H09902"))

                    STRLIN &= "," & Val(RS("tb2_H10002"))

                    STRLIN &= "," & Val(RS("tb2_H10102"))

                    STRLIN &= "," & Val(RS("tb2_H10802"))

                    STRLIN &= "," & Val(RS("tb2_H10902"))

                    STRLIN &= "," & Val(RS("tb2_H11002"))

                    STRLIN &= "," & If(RS("tb1_H01003").ToString() <> "", """" & RS("tb1_H01003") & """", "")

                    STRLIN &= "," & Val(RS("tb1_H07103"))

                    STRLIN &= "," & Val(RS("tb1_H07803"))

                    STRLIN &= "," & Val(RS("tb1_H07903"))

                    STRLIN &= "," & Val(RS("tb1_H08003"))

                    STRLIN &= "," & Val(RS("tb2_H11103"))

                    STRLIN &= "," & Val(RS("tb2_H11803"))

                    STRLIN &= "," & Val(RS("tb2_H11903"))

                    STRLIN &= "," & Val(RS("tb2_H12003"))

                    STRLIN &= "," & Val(RS("tb1_H08103"))

                    STRLIN &= "," & Val(RS("tb1_H08803"))

                    STRLIN &= "," & Val(RS("tb1_H08903"))

                    STRLIN &= "," & Val(RS("tb1_H09003"))

                    STRLIN &= "," & Val(RS("tb2_H09103"))

                    STRLIN &= "," & Val(RS("tb2_H09803"))

                    STRLIN &= "," & Val(RS("tb2_H09903"))

                    STRLIN &= "," & Val(RS("tb2_H10003"))

                    STRLIN &= "," & Val(RS("tb2_H10103"))

                    STRLIN &= "," & Val(RS("tb2_H10803"))

                    STRLIN &= "," & Val(RS("tb2_H10903"))

                    STRLIN &= "," & Val(RS("tb2_H11003"))

                    ' The fourth group follows the same layout, giving 1 text field and 23 numeric
                    ' fields per group.
                    STRLIN &= "," & If(RS("tb1_H01004").ToString() <> "", """" & RS("tb1_H01004") & """", "")

                    STRLIN &= "," & Val(RS("tb1_H07104"))

                    STRLIN &= "," & Val(RS("tb1_H07804"))

                    STRLIN &= "," & Val(RS("tb1_H07904"))

                    STRLIN &= "," & Val(RS("tb1_H08004"))

                    STRLIN &= "," & Val(RS("tb2_H11104"))

                    STRLIN &= "," & Val(RS("tb2_H11804"))

                    STRLIN &= "," & Val(RS("tb2_H11904"))

                    STRLIN &= "," & Val(RS("tb2_H12004"))

                    STRLIN &= "," & Val(RS("tb1_H08104"))

                    STRLIN &= "," & Val(RS("tb1_H08804"))

                    STRLIN &= "," & Val(RS("tb1_H08904"))

                    STRLIN &= "," & Val(RS("tb1_H09004"))

                    STRLIN &= "," & Val(RS("tb2_H09104"))

                    STRLIN &= "," & Val(RS("tb2_H09804"))

                    STRLIN &= "," & Val(RS("tb2_H09904"))

                    STRLIN &= "," & Val(RS("tb2_H10004"))

                    STRLIN &= "," & Val(RS("tb2_H10104"))

                    STRLIN &= "," & Val(RS("tb2_H10804"))

                    STRLIN &= "," & Val(RS("tb2_H10904"))

                    STRLIN &= "," & Val(RS("tb2_H11004"))

                    ' The input flag from 様式24HF032N is the last field on every line.
                    STRLIN &= "," & Val(RS("tb2_入力フラグ"))

                    ' CNM_CUT is applied to the whole assembled line just before it is written.
                    sw.WriteLine(CNM_CUT(STRLIN))

                    OUTCNT += 1
                End While
            End If
            sw.Close()
            ' Clearing the flag after the normal close keeps Finally from closing the writer a
            ' second time.
            SAKUKBN = False

            RET = True
            Exit Try

        Catch Ex As Exception

            ' The message is prefixed with the function name, and the original exception is kept
            ' as InnerException.
            Throw New Exception("基FD024F3続国 " & Ex.Message, Ex)

        Finally

            ' Reached with the flag still set only when an exception interrupted the loop. Closing
            ' here flushes the lines already written.
            If SAKUKBN = True Then
                sw.Close()
            End If

            'ファイル作成行が0行ならばファイルを削除
            If OUTCNT = 0 And File.Exists(pPATH) Then
                ' A run with no rows, including one that failed before the first row, leaves no
                ' file behind.
                File.Delete(pPATH)
            Else
                ' Otherwise this run's count is added to the class-wide total. After a mid-loop
                ' exception, that count covers only the rows written before the failure, and the
                ' partial file stays on disk.
                CHKCNT = CHKCNT + OUTCNT
            End If
            ' The reader is disposed last, after the file has been closed and counted.
            If RS IsNot Nothing Then RS.Dispose()
        End Try
        Return RET
    End Function
#End Region


End Class
