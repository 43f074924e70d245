' Writes one fiscal year's rows from 様式21HF2N for one prefecture to a CSV file in code page 932.
' With g選択=0 it exports one insurer; with g選択=1 it exports every insurer whose 保険者マスタ row has
' SEL=1. The function builds the SQL and writes a fixed header. It then streams the reader,
' formats each row in header order, and passes the row through CNM_CUT before writing it. OUTCNT
' counts the lines this call writes, and CHKCNT adds them up across calls; when OUTCNT ends at 0,
' the file is deleted.
Imports System.Text
Imports System.Text.Encoding
Imports System.IO
Imports System.Data.Odbc
Imports System.Web.UI
Imports System.Web.UI.WebControls


Partial Public Class CSVCLASS

    ''' <summary>
    ''' Callers get True when the export finishes; any failure reaches them as a rethrown exception,
    ''' and the function never returns False.
    ''' </summary>
    Public Function 基21F2続CSV出力(ByVal g選択 As Integer, ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        'CSV出力

        Dim RS As OdbcDataReader = Nothing
        Dim SQL As String = ""
        Dim T_W As String = ""
        Dim TORIDAFG As Boolean = False

        SQL = "select "

        SQL += " tb1.年度 As tb1_年度"
        SQL += ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL += ",tb1.保険者番号 As tb1_保険者番号"

        SQL += ",tb1.H001 As tb1_H001"

        SQL += ",tb1.H01001 As tb1_H01001"
        SQL += ",tb1.H05601 As tb1_H05601"
        SQL += ",tb1.H05701 As tb1_H05701"
        SQL += ",tb1.H05801 As tb1_H05801"
        SQL += ",tb1.H05901 As tb1_H05901"
        SQL += ",tb1.H06001 As tb1_H06001"

        SQL += ",tb1.H01002 As tb1_H01002"
        SQL += ",tb1.H05602 As tb1_H05602"
        SQL += ",tb1.H05702 As tb1_H05702"
        SQL += ",tb1.H05802 As tb1_H05802"
        SQL += ",tb1.H05902 As tb1_H05902"
        SQL += ",tb1.H06002 As tb1_H06002"

        SQL += ",tb1.H01003 As tb1_H01003"
        SQL += ",tb1.H05603 As tb1_H05603"
        SQL += ",tb1.H05703 As tb1_H05703"
        SQL += ",tb1.H05803 As tb1_H05803"
        SQL += ",tb1.H05903 As tb1_H05903"
        SQL += ",tb1.H06003 As tb1_H06003"

        SQL += ",tb1.H01004 As tb1_H01004"
        SQL += ",tb1.H05604 As tb1_H05604"
        SQL += ",tb1.H05704 As tb1_H05704"
        SQL += ",tb1.H05804 As tb1_H05804"
        SQL += ",tb1.H05904 As tb1_H05904"
        SQL += ",tb1.H06004 As tb1_H06004"

        SQL += ",tb1.H056I As tb1_H056I"
        SQL += ",tb1.H057I As tb1_H057I"
        SQL += ",tb1.H058I As tb1_H058I"
        SQL += ",tb1.H059I As tb1_H059I"
        SQL += ",tb1.H060I As tb1_H060I"
        SQL += " from 様式21HF2N As tb1 "

        ' The year is quoted with single quotes doubled, while both numbers go through Val, so
        ' non-numeric text becomes 0. For example, g選択=0 and insurer "12" give "(0=0 and
        ' tb1.保険者番号=12) or (0=1 and …)", and only the first branch can match; a g選択 value other
        ' than 0 or 1 matches no row.
        SQL = SQL & " where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " &
                        "  and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and " &
                        "  ((" & g選択 & "=0   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ) & ")  or " &
                        " (" & g選択 & "=1 and  " &
                        " (select SEL from 保険者マスタ where TCD=tb1.都道府県番号   and   HCD=tb1.保険者番号)=1)) "


        ' The sort by year, prefecture and insurer fixes the line order of the file.
        SQL = SQL & " ORDER BY tb1.年度 ASC , tb1.都道府県番号 ASC , tb1.保険者番号 ASC "


        Dim sw As StreamWriter   'テキストファイルライタオブジェクト

        基21F2続CSV出力 = False

        Dim enc As Encoding = Encoding.GetEncoding(932)
        ' Passing False as the append argument overwrites any existing file. The file exists
        ' before the query runs, so a failed query leaves a file that the Finally block then
        ' removes.
        sw = New StreamWriter(pPATH, False, enc)

        ' TORIDAFG stays True until the normal Close, so the Finally block closes the writer only
        ' when an error skipped that Close.
        TORIDAFG = True
        Try
            Dim W As String = ""

            ' There are 34 header columns, and their order must match the order in which T_W is
            ' built below. The 市町村名 column comes from a per-row master lookup, not from the
            ' SELECT.
            W += """年度"""
            W += ",""都道府県番号"""
            W += ",""市町村番号"""
            W += ",""市町村名"""

            W += ",""#001"""

            W += ",""#050"""
            W += ",""#056"""
            W += ",""#057"""
            W += ",""#058"""
            W += ",""#059"""
            W += ",""#060"""

            W += ",""#050A"""
            W += ",""#056A"""
            W += ",""#057A"""
            W += ",""#058A"""
            W += ",""#059A"""
            W += ",""#060A"""

            W += ",""#050B"""
            W += ",""#056B"""
            W += ",""#057B"""
            W += ",""#058B"""
            W += ",""#059B"""
            W += ",""#060B"""

            W += ",""#050C"""
            W += ",""#056C"""
            W += ",""#057C"""
            W += ",""#058C"""
            W += ",""#059C"""
            W += ",""#060C"""

            W += ",""#056I"""
            W += ",""#057I"""
            W += ",""#058I"""
            W += ",""#059I"""
            W += ",""#060I"""

            sw.WriteLine(W)

            ' The counter is reset here because Finally decides whether to delete the file from
            ' this call's count alone.
            OUTCNT = 0

            RS = DBC.ExecuteSql2(SQL)

            If RS.HasRows = True Then

                Do While RS.Read

                    Dim 年度 As Date = RS("tb1_年度")

                    T_W = ""

                    ' The year is rendered with GetWareki2 using the pattern "ggJJ年度" and is
                    ' wrapped in double quotes.
                    T_W = T_W & """" & GetWareki2(RS("tb1_年度"), "ggJJ年度") & """"

                    ' Both codes are zero-padded: prefecture 7 becomes "07" and insurer 12 becomes
                    ' "012".
                    T_W = T_W & "," & Val(RS("tb1_都道府県番号")).ToString("00")
                    T_W = T_W & "," & Val(RS("tb1_保険者番号")).ToString("000")
                    ' The insurer name is fetched by one Refer call per row, keyed on the row's
                    ' TCD and HCD values.
                    T_W = T_W & "," & """" & Refer("保険者マスタ", "HNM", "TCD=" & RS("tb1_都道府県番号") & " AND " & "HCD" & "=" & RS("tb1_保険者番号")) & """"

                    T_W = T_W & "," & RS("tb1_H001")

                    ' Text columns H010xx become an empty field when they are null or empty.
                    ' Otherwise they are quoted, with embedded quotes doubled, so ab"c becomes
                    ' "ab""c".
                    T_W = T_W & "," & If(Not IsDBNull(RS("tb1_H01001")) AndAlso RS("tb1_H01001").Length > 0, """" & Replace(CStr(RS("tb1_H01001")), """", """""") & """", "")
                    T_W = T_W & "," & RS("tb1_H05601")
                    T_W = T_W & "," & RS("tb1_H05701")
                    T_W = T_W & "," & RS("tb1_H05801")
                    T_W = T_W & "," & RS("tb1_H05901")
                    T_W = T_W & "," & RS("tb1_H06001")

                    T_W = T_W & "," & If(Not IsDBNull(RS("tb1_H01002")) AndAlso RS("tb1_H01002").Length > 0, """" & Replace(CStr(RS("tb1_H01002")), """", """""") & """", "")
                    T_W = T_W & "," & RS("tb1_H05602")
                    T_W = T_W & "," & RS("tb1_H05702")
                    T_W = T_W & "," & RS("tb1_H05802")
                    T_W = T_W & "," & RS("tb1_H05902")
                    T_W = T_W & "," & RS("tb1_H06002")

                    T_W = T_W & "," & If(Not IsDBNull(RS("tb1_H01003")) AndAlso RS("tb1_H01003").Length > 0, """" & Replace(CStr(RS("tb1_H01003")), """", """""") & """", "")
                    T_W = T_W & "," & RS("tb1_H05603")
                    T_W = T_W & "," & RS("tb1_H05703")
                    T_W = T_W & "," & RS("tb1_H05803")
                    T_W = T_W & "," & RS("tb1_H05903")
                    T_W = T_W & "," & RS("tb1_H06003")

                    T_W = T_W & "," & If(Not IsDBNull(RS("tb1_H01004")) AndAlso RS("tb1_H01004").Length > 0, """" & Replace(CStr(RS("tb1_H01004")), """", """""") & """", "")
                    T_W = T_W & "," & RS("tb1_H05604")
                    T_W = T_W & "," & RS("tb1_H05704")
                    T_W = T_W & "," & RS("tb1_H05804")
                    T_W = T_W & "," & RS("tb1_H05904")
                    T_W = T_W & "," & RS("tb1_H06004")

                    T_W = T_W & "," & RS("tb1_H056I")
                    T_W = T_W & "," & RS("tb1_H057I")
                    T_W = T_W & "," & RS("tb1_H058I")
                    T_W = T_W & "," & RS("tb1_H059I")
                    T_W = T_W & "," & RS("tb1_H060I")


                    ' Every line, data rows only, goes through CNM_CUT before writing, and each
                    ' written row adds one to OUTCNT.
                    sw.WriteLine(CNM_CUT(T_W))
                    OUTCNT = OUTCNT + 1

                Loop

            End If

            sw.Close()

            TORIDAFG = False

        Catch ex As Exception

            ' Zeroing OUTCNT makes Finally delete the partly written file. The new exception keeps
            ' the original as its inner exception and prefixes the method name to the message.
            OUTCNT = 0
            Throw New Exception("基21F2続CSV出力 " + ex.Message, ex)
        Finally

            If TORIDAFG = True Then sw.Close()

            '出力なしの場合
            If (OUTCNT = 0 And System.IO.File.Exists(pPATH)) Then
                ' A file holding only the header, or left by a failure, is removed here, so a run
                ' without rows leaves no file.
                System.IO.File.Delete(pPATH)
            Else

                ' CHKCNT grows only when rows were written, which gives a running total across
                ' export calls.
                CHKCNT = CHKCNT + OUTCNT
            End If

            'リソースの解放
            If RS IsNot Nothing Then RS.Dispose()

        End Try

        基21F2続CSV出力 = True

    End Function

End Class
