' Exports one year's rows of table 様式23HF02N to a CSV file at pPATH in code page 932, covering
' either one insurer or every insurer in the prefecture whose 保険者マスタ SEL is 1. The SQL is built
' first and the file opened, then a quoted header is written and each reader row is joined into a
' line that passes through CNM_CUT before writing. OUTCNT and CHKCNT are class-level counters
' shared with other code: OUTCNT is reset and counts this call's rows, then is added to CHKCNT, or
' the file is deleted if it is zero. Errors are rethrown with the function name prefixed.
Imports System.IO
Imports System.Web.UI
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Drawing.Printing
Imports Microsoft.Reporting.WebForms
Imports System.Data.OleDb
Imports System.Text
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Web
Imports System.Web.Security.AntiXss
Imports System.Web.SessionState
Imports System.Web.Script.Serialization
Imports System.Data.Odbc
Imports System.Security
Imports Microsoft.VisualBasic

Partial Public Class CSVCLASS
    '*--------------------------------------------------------------------------------------*
    '* ＣＳＶ出力 （様式23HF02 続）
    '*--------------------------------------------------------------------------------------*

    '様式23HF02 続ＣＳＶ
    Public Function 基23F2続CSV出力(g選択 As Integer, pPATH As String, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim EXEC_SQL1 As String = ""
        Dim WW_LINE As String = ""
        Dim reader As OdbcDataReader = Nothing
        ' Records whether SW still needs closing, so that Finally closes it only when the normal
        ' path did not.
        Dim Fileopen As Boolean = False

        EXEC_SQL1 = "select "
        EXEC_SQL1 &= " tb1.年度 As tb1_年度"
        EXEC_SQL1 &= ",tb1.都道府県番号 As tb1_都道府県番号"
        EXEC_SQL1 &= ",tb1.保険者番号 As tb1_保険者番号"

        EXEC_SQL1 &= ",tb1.H001 As tb1_H001"
        EXEC_SQL1 &= ",tb1.H01001 As tb1_H01001"
        EXEC_SQL1 &= ",tb1.H05601 As tb1_H05601"
        EXEC_SQL1 &= ",tb1.H05701 As tb1_H05701"
        EXEC_SQL1 &= ",tb1.H05801 As tb1_H05801"
        EXEC_SQL1 &= ",tb1.H05901 As tb1_H05901"
        EXEC_SQL1 &= ",tb1.H06001 As tb1_H06001"

        EXEC_SQL1 &= ",tb1.H01002 As tb1_H01002"
        EXEC_SQL1 &= ",tb1.H05602 As tb1_H05602"
        EXEC_SQL1 &= ",tb1.H05702 As tb1_H05702"
        EXEC_SQL1 &= ",tb1.H05802 As tb1_H05802"
        EXEC_SQL1 &= ",tb1.H05902 As tb1_H05902"
        EXEC_SQL1 &= ",tb1.H06002 As tb1_H06002"

        EXEC_SQL1 &= ",tb1.H01003 As tb1_H01003"
        EXEC_SQL1 &= ",tb1.H05603 As tb1_H05603"
        EXEC_SQL1 &= ",tb1.H05703 As tb1_H05703"
        EXEC_SQL1 &= ",tb1.H05803 As tb1_H05803"
        EXEC_SQL1 &= ",tb1.H05903 As tb1_H05903"
        EXEC_SQL1 &= ",tb1.H06003 As tb1_H06003"

        EXEC_SQL1 &= ",tb1.H01004 As tb1_H01004"
        EXEC_SQL1 &= ",tb1.H05604 As tb1_H05604"
        EXEC_SQL1 &= ",tb1.H05704 As tb1_H05704"
        EXEC_SQL1 &= ",tb1.H05804 As tb1_H05804"
        EXEC_SQL1 &= ",tb1.H05904 As tb1_H05904"
        EXEC_SQL1 &= ",tb1.H06004 As tb1_H06004"
        EXEC_SQL1 &= ",tb1.H056I As tb1_H056I"
        EXEC_SQL1 &= ",tb1.H057I As tb1_H057I"
        EXEC_SQL1 &= ",tb1.H058I As tb1_H058I"
        EXEC_SQL1 &= ",tb1.H059I As tb1_H059I"
        EXEC_SQL1 &= ",tb1.H060I As tb1_H060I"

        '様式23-H-F02-1-1
        EXEC_SQL1 &= " from 様式23HF02N As tb1 "
        ' 年度 is quoted with any single quote doubled, and the two numbers go through Val so only
        ' numeric text reaches the SQL (for example "12a" becomes 12). g選択 is inlined as a
        ' literal: 0 gives "(0=0 and 保険者番号=N) or (0=1 ...)", so only the single insurer matches. 1
        ' selects only insurers with SEL=1. Any other value matches no rows.
        EXEC_SQL1 &= " where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'  " _
                                & " and  " & " tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString() _
                                & "   and   (" _
                                & "(" & g選択 & "=0  " _
                                & " and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ).ToString() & ")" _
                                & "  or  (" & g選択 & "=1" _
                                & " and   (select SEL from 保険者マスタ where TCD=tb1.都道府県番号  " _
                                & " and   HCD=tb1.保険者番号)=1" _
                                & ")) "
        ' A fixed sort by year, prefecture and insurer keeps the output order stable between runs.
        EXEC_SQL1 &= " ORDER BY tb1.年度 ASC , tb1.都道府県番号 ASC , tb1.保険者番号 ASC "

        基23F2続CSV出力 = False
        Dim SW As StreamWriter
        Dim enc As Encoding = System.Text.Encoding.GetEncoding(932)
        ' Passing False overwrites any existing file. The file is opened before Try, so an open
        ' failure skips both the Finally cleanup and the name prefix on the error.
        SW = New StreamWriter(pPATH, False, enc)
        Fileopen = True

        Try
            'ヘッダー
            WW_LINE = ""
            ' Every header cell is quoted, giving 34 columns to match the 34 fields of each data
            ' row.
            WW_LINE &= """" & "年度" & """"
            WW_LINE &= "," & """" & "都道府県番号" & """"
            WW_LINE &= "," & """" & "市町村番号" & """"
            WW_LINE &= "," & """" & "市町村名" & """"

            WW_LINE &= "," & """" & "#001" & """"
            WW_LINE &= "," & """" & "#050" & """"
            WW_LINE &= "," & """" & "#056" & """"
            WW_LINE &= "," & """" & "#057" & """"
            WW_LINE &= "," & """" & "#058" & """"
            WW_LINE &= "," & """" & "#059" & """"
            WW_LINE &= "," & """" & "#060" & """"
            WW_LINE &= "," & """" & "#050A" & """"
            WW_LINE &= "," & """" & "#056A" & """"
            WW_LINE &= "," & """" & "#057A" & """"
            WW_LINE &= "," & """" & "#058A" & """"
            WW_LINE &= "," & """" & "#059A" & """"
            WW_LINE &= "," & """" & "#060A" & """"
            WW_LINE &= "," & """" & "#050B" & """"
            WW_LINE &= "," & """" & "#056B" & """"
            WW_LINE &= "," & """" & "#057B" & """"
            WW_LINE &= "," & """" & "#058B" & """"
            WW_LINE &= "," & """" & "#059B" & """"
            WW_LINE &= "," & """" & "#060B" & """"
            WW_LINE &= "," & """" & "#050C" & """"
            WW_LINE &= "," & """" & "#056C" & """"
            WW_LINE &= "," & """" & "#057C" & """"
            WW_LINE &= "," & """" & "#058C" & """"
            WW_LINE &= "," & """" & "#059C" & """"
            WW_LINE &= "," & """" & "#060C" & """"
            WW_LINE &= "," & """" & "#056I" & """"
            WW_LINE &= "," & """" & "#057I" & """"
            WW_LINE &= "," & """" & "#058I" & """"
            WW_LINE &= "," & """" & "#059I" & """"
            WW_LINE &= "," & """" & "#060I" & """"
            SW.WriteLine(WW_LINE)

            ' Reset per call because Finally uses this shared counter to decide between deleting
            ' the file and adding to CHKCNT.
            OUTCNT = 0
            'READＦＤＲセット
            reader = DBC.ExecuteSql2(EXEC_SQL1)

            ' With no rows only the header is written, OUTCNT stays 0, and Finally deletes the
            ' file.
            If reader.HasRows Then
                Do Until reader.Read = False

                    Dim m_年度 As Date = reader("tb1_年度")

                    'CSVワーク作成
                    WW_LINE = ""
                    ' The year is formatted by GetWareki2 with the pattern "ggJJ年度" and written as
                    ' a quoted text cell.
                    WW_LINE &= """" & GetWareki2(reader("tb1_年度"), "ggJJ年度") & """"
                    ' Codes are zero-padded and left unquoted: prefecture 1 becomes "01" and
                    ' insurer 5 becomes "005".
                    WW_LINE &= "," & Val(reader("tb1_都道府県番号")).ToString("00")
                    WW_LINE &= "," & Val(reader("tb1_保険者番号")).ToString("000")
                    ' The insurer name is looked up in 保険者マスタ by prefecture (TCD) and insurer
                    ' (HCD), then wrapped in quotes.
                    WW_LINE &= "," & """" & Refer("保険者マスタ", "HNM", "TCD=" & reader("tb1_都道府県番号") & " AND " & "HCD" & "=" & reader("tb1_保険者番号")) & """"

                    ' Numeric columns are appended as they come, without quotes.
                    WW_LINE &= "," & reader("tb1_H001")
                    ' A text column is quoted with inner quotes doubled only when it is non-null
                    ' and non-empty, so ab"c becomes "ab""c". A null or empty value leaves an
                    ' empty field.
                    WW_LINE &= "," & If(Not (IsDBNull(reader("tb1_H01001"))) AndAlso reader("tb1_H01001").Length > 0, """" & Replace(CStr(reader("tb1_H01001")), """", """""") & """", "")
                    WW_LINE &= "," & reader("tb1_H05601")
                    WW_LINE &= "," & reader("tb1_H05701")
                    WW_LINE &= "," & reader("tb1_H05801")
                    WW_LINE &= "," & reader("tb1_H05901")
                    WW_LINE &= "," & reader("tb1_H06001")
                    WW_LINE &= "," & If(Not (IsDBNull(reader("tb1_H01002"))) AndAlso reader("tb1_H01002").Length > 0, """" & Replace(CStr(reader("tb1_H01002")), """", """""") & """", "")
                    WW_LINE &= "," & reader("tb1_H05602")
                    WW_LINE &= "," & reader("tb1_H05702")
                    WW_LINE &= "," & reader("tb1_H05802")
                    WW_LINE &= "," & reader("tb1_H05902")
                    WW_LINE &= "," & reader("tb1_H06002")
                    WW_LINE &= "," & If(Not (IsDBNull(reader("tb1_H01003"))) AndAlso reader("tb1_H01003").Length > 0, """" & Replace(CStr(reader("tb1_H01003")), """", """""") & """", "")
                    WW_LINE &= "," & reader("tb1_H05603")
                    WW_LINE &= "," & reader("tb1_H05703")
                    WW_LINE &= "," & reader("tb1_H05803")
                    WW_LINE &= "," & reader("tb1_H05903")
                    WW_LINE &= "," & reader("tb1_H06003")
                    WW_LINE &= "," & If(Not (IsDBNull(reader("tb1_H01004"))) AndAlso reader("tb1_H01004").Length > 0, """" & Replace(CStr(reader("tb1_H01004")), """", """""") & """", "")
                    WW_LINE &= "," & reader("tb1_H05604")
                    WW_LINE &= "," & reader("tb1_H05704")
                    WW_LINE &= "," & reader("tb1_H05804")
                    WW_LINE &= "," & reader("tb1_H05904")
                    WW_LINE &= "," & reader("tb1_H06004")
                    WW_LINE &= "," & reader("tb1_H056I")
                    WW_LINE &= "," & reader("tb1_H057I")
                    WW_LINE &= "," & reader("tb1_H058I")
                    WW_LINE &= "," & reader("tb1_H059I")
                    WW_LINE &= "," & reader("tb1_H060I")
                    ' Each line passes through CNM_CUT before it is written. OUTCNT counts only
                    ' lines actually written.
                    SW.WriteLine(CNM_CUT(WW_LINE))
                    OUTCNT += 1
                Loop
            End If
            ' This closes the file on success and clears Fileopen so that Finally does not close
            ' it again.
            SW.Close()
            Fileopen = False

        Catch ex As Exception
            ' Zeroing the count makes Finally delete the partly written file.
            OUTCNT = 0
            ' The original exception is kept as the inner exception, and the message gains the
            ' function name.
            Throw New Exception("基23F2続CSV出力 " & ex.Message, ex)
        Finally
            If Fileopen = True Then SW.Close()
            ' The file is deleted on error or when no rows were written; otherwise this call's
            ' rows are added to the running CHKCNT.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            ' The reader is disposed last, whether or not the export succeeded.
            If reader IsNot Nothing Then reader.Dispose()
        End Try

        基23F2続CSV出力 = True
    End Function


End Class
