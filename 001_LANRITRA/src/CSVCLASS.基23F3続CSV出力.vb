' Exports one year and prefecture of 様式23HF03N to a CSV file at pPATH, encoded with code page 932
' and overwriting any existing file. With g選択 = 0 it exports one insurer; with g選択 = 1 it exports
' every insurer whose SEL in 保険者マスタ is 1. It writes a 40-column quoted header, then one line per
' row: the era-formatted year, zero-padded codes, the insurer name from Refer, and four groups of
' nine values. Rows written are counted in the shared OUTCNT, which the Finally block uses to
' delete an empty file or add to CHKCNT. It returns True on success and rethrows write failures
' with the function name prefixed.
Imports System.Web
Imports System.Data.Odbc
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html
Imports System.IO

Partial Public Class CSVCLASS

    '基23F3続CSV出力
    Function 基23F3続CSV出力(ByVal g選択 As Integer, ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        ' Filled by DBC.ExecuteSql2 and stays Nothing if the query is never reached, which is why
        ' the Finally block checks it before disposing.
        Dim dr_H23 As OdbcDataReader = Nothing
        Dim SQLstr As String = ""
        Dim 比較年度 As Date
        ' Despite its name, this builds one complete CSV data line per row.
        Dim strSORT As String = ""
        Dim 印刷ﾃﾞｰﾀ As String = ""
        ' Tracks whether the writer is still open, so that it is closed exactly once: either on
        ' the normal path or in Finally.
        Dim bln出力中 As Boolean = False


        ' The query selects the four suffix groups 01 to 04, each in the same nine-column order
        ' used below. The year is compared as a quoted string with single quotes doubled. The
        ' prefecture and insurer numbers go through Val, so non-numeric input becomes 0. A g選択
        ' other than 0 or 1 satisfies neither branch and returns no rows.
        SQLstr = "select "
        SQLstr = SQLstr & " tb1.年度 As tb1_年度"
        SQLstr = SQLstr & ",tb1.都道府県番号 As tb1_都道府県番号"
        SQLstr = SQLstr & ",tb1.保険者番号 As tb1_保険者番号"
        SQLstr = SQLstr & ",tb1.H01001 As tb1_H01001"
        SQLstr = SQLstr & ",tb1.H07101 As tb1_H07101"
        SQLstr = SQLstr & ",tb1.H07801 As tb1_H07801"
        SQLstr = SQLstr & ",tb1.H07901 As tb1_H07901"
        SQLstr = SQLstr & ",tb1.H08001 As tb1_H08001"
        SQLstr = SQLstr & ",tb1.H08101 As tb1_H08101"
        SQLstr = SQLstr & ",tb1.H08801 As tb1_H08801"
        SQLstr = SQLstr & ",tb1.H08901 As tb1_H08901"
        SQLstr = SQLstr & ",tb1.H09001 As tb1_H09001"
        SQLstr = SQLstr & ",tb1.H01002 As tb1_H01002"
        SQLstr = SQLstr & ",tb1.H07102 As tb1_H07102"
        SQLstr = SQLstr & ",tb1.H07802 As tb1_H07802"
        SQLstr = SQLstr & ",tb1.H07902 As tb1_H07902"
        SQLstr = SQLstr & ",tb1.H08002 As tb1_H08002"
        SQLstr = SQLstr & ",tb1.H08102 As tb1_H08102"
        SQLstr = SQLstr & ",tb1.H08802 As tb1_H08802"
        SQLstr = SQLstr & ",tb1.H08902 As tb1_H08902"
        SQLstr = SQLstr & ",tb1.H09002 As tb1_H09002"
        SQLstr = SQLstr & ",tb1.H01003 As tb1_H01003"
        SQLstr = SQLstr & ",tb1.H07103 As tb1_H07103"
        SQLstr = SQLstr & ",tb1.H07803 As tb1_H07803"
        SQLstr = SQLstr & ",tb1.H07903 As tb1_H07903"
        SQLstr = SQLstr & ",tb1.H08003 As tb1_H08003"
        SQLstr = SQLstr & ",tb1.H08103 As tb1_H08103"
        SQLstr = SQLstr & ",tb1.H08803 As tb1_H08803"
        SQLstr = SQLstr & ",tb1.H08903 As tb1_H08903"
        SQLstr = SQLstr & ",tb1.H09003 As tb1_H09003"
        SQLstr = SQLstr & ",tb1.H01004 As tb1_H01004"
        SQLstr = SQLstr & ",tb1.H07104 As tb1_H07104"
        SQLstr = SQLstr & ",tb1.H07804 As tb1_H07804"
        SQLstr = SQLstr & ",tb1.H07904 As tb1_H07904"
        SQLstr = SQLstr & ",tb1.H08004 As tb1_H08004"
        SQLstr = SQLstr & ",tb1.H08104 As tb1_H08104"
        SQLstr = SQLstr & ",tb1.H08804 As tb1_H08804"
        SQLstr = SQLstr & ",tb1.H08904 As tb1_H08904"
        SQLstr = SQLstr & ",tb1.H09004 As tb1_H09004"

        '-------------------------------------------------------------------
        SQLstr = SQLstr & " from 様式23HF03N As tb1 "
        '-------------------------------------------------------------------
        SQLstr = SQLstr & " where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" & "  " & " and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   ((" & g選択 & "=0   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ) & ")" & "  " & "or" & " " & " (" & g選択 & "=1 " & "and" & "   " & "(select SEL from 保険者マスタ where TCD=tb1.都道府県番号 " & "  " & "and" & "   " & "HCD=tb1.保険者番号)=1)) "


        ' Rows come out sorted by year, prefecture and insurer, and the lines are written in that
        ' order.
        SQLstr = SQLstr & " ORDER BY tb1.年度 ASC , tb1.都道府県番号 ASC , tb1.保険者番号 ASC "


        基23F3続CSV出力 = False
        '-----------------------------------------------------------------------

        Dim stCSVOpen As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        ' The writer is opened before Try, so a bad path throws without the function-name prefix
        ' and without the Finally cleanup.
        Dim sw As New StreamWriter(pPATH, False, stCSVOpen)

        bln出力中 = True

        Try

            '-----------------------------------------------------------------------
RTN:        '-----------------------------------------------------------------------
            印刷ﾃﾞｰﾀ = ""
            印刷ﾃﾞｰﾀ = 印刷ﾃﾞｰﾀ & """" & "年度" & """"
            印刷ﾃﾞｰﾀ = 印刷ﾃﾞｰﾀ & "," & """" & "都道府県番号" & """"
            印刷ﾃﾞｰﾀ = 印刷ﾃﾞｰﾀ & "," & """" & "市町村番号" & """"
            印刷ﾃﾞｰﾀ = 印刷ﾃﾞｰﾀ & "," & """" & "市町村名" & """"
            印刷ﾃﾞｰﾀ = 印刷ﾃﾞｰﾀ & "," & """" & "#070" & """"
            印刷ﾃﾞｰﾀ = 印刷ﾃﾞｰﾀ & "," & """" & "#071" & """"
            印刷ﾃﾞｰﾀ = 印刷ﾃﾞｰﾀ & "," & """" & "#078" & """"
            印刷ﾃﾞｰﾀ = 印刷ﾃﾞｰﾀ & "," & """" & "#079" & """"
            印刷ﾃﾞｰﾀ = 印刷ﾃﾞｰﾀ & "," & """" & "#080" & """"
            印刷ﾃﾞｰﾀ = 印刷ﾃﾞｰﾀ & "," & """" & "#081" & """"
            印刷ﾃﾞｰﾀ = 印刷ﾃﾞｰﾀ & "," & """" & "#088" & """"
            印刷ﾃﾞｰﾀ = 印刷ﾃﾞｰﾀ & "," & """" & "#089" & """"
            印刷ﾃﾞｰﾀ = 印刷ﾃﾞｰﾀ & "," & """" & "#090" & """"
            印刷ﾃﾞｰﾀ = 印刷ﾃﾞｰﾀ & "," & """" & "#070A" & """"
            印刷ﾃﾞｰﾀ = 印刷ﾃﾞｰﾀ & "," & """" & "#071A" & """"
            印刷ﾃﾞｰﾀ = 印刷ﾃﾞｰﾀ & "," & """" & "#078A" & """"
            印刷ﾃﾞｰﾀ = 印刷ﾃﾞｰﾀ & "," & """" & "#079A" & """"
            印刷ﾃﾞｰﾀ = 印刷ﾃﾞｰﾀ & "," & """" & "#080A" & """"
            印刷ﾃﾞｰﾀ = 印刷ﾃﾞｰﾀ & "," & """" & "#081A" & """"
            印刷ﾃﾞｰﾀ = 印刷ﾃﾞｰﾀ & "," & """" & "#088A" & """"
            印刷ﾃﾞｰﾀ = 印刷ﾃﾞｰﾀ & "," & """" & "#089A" & """"
            印刷ﾃﾞｰﾀ = 印刷ﾃﾞｰﾀ & "," & """" & "#090A" & """"
            印刷ﾃﾞｰﾀ = 印刷ﾃﾞｰﾀ & "," & """" & "#070B" & """"
            印刷ﾃﾞｰﾀ = 印刷ﾃﾞｰﾀ & "," & """" & "#071B" & """"
            印刷ﾃﾞｰﾀ = 印刷ﾃﾞｰﾀ & "," & """" & "#078B" & """"
            印刷ﾃﾞｰﾀ = 印刷ﾃﾞｰﾀ & "," & """" & "#079B" & """"
            印刷ﾃﾞｰﾀ = 印刷ﾃﾞｰﾀ & "," & """" & "#080B" & """"
            印刷ﾃﾞｰﾀ = 印刷ﾃﾞｰﾀ & "," & """" & "#081B" & """"
            印刷ﾃﾞｰﾀ = 印刷ﾃﾞｰﾀ & "," & """" & "#088B" & """"
            印刷ﾃﾞｰﾀ = 印刷ﾃﾞｰﾀ & "," & """" & "#089B" & """"
            印刷ﾃﾞｰﾀ = 印刷ﾃﾞｰﾀ & "," & """" & "#090B" & """"
            印刷ﾃﾞｰﾀ = 印刷ﾃﾞｰﾀ & "," & """" & "#070C" & """"
            印刷ﾃﾞｰﾀ = 印刷ﾃﾞｰﾀ & "," & """" & "#071C" & """"
            印刷ﾃﾞｰﾀ = 印刷ﾃﾞｰﾀ & "," & """" & "#078C" & """"
            印刷ﾃﾞｰﾀ = 印刷ﾃﾞｰﾀ & "," & """" & "#079C" & """"
            印刷ﾃﾞｰﾀ = 印刷ﾃﾞｰﾀ & "," & """" & "#080C" & """"
            印刷ﾃﾞｰﾀ = 印刷ﾃﾞｰﾀ & "," & """" & "#081C" & """"
            印刷ﾃﾞｰﾀ = 印刷ﾃﾞｰﾀ & "," & """" & "#088C" & """"
            印刷ﾃﾞｰﾀ = 印刷ﾃﾞｰﾀ & "," & """" & "#089C" & """"
            印刷ﾃﾞｰﾀ = 印刷ﾃﾞｰﾀ & "," & """" & "#090C" & """"

            ' The header is written even when no rows follow; in that case Finally deletes the
            ' file.
            sw.WriteLine(印刷ﾃﾞｰﾀ)


            '-----------------------------------------------------------------------
            OUTCNT = 0
            ' OUTCNT is reset just above, so it counts only the rows from this call.
            dr_H23 = DBC.ExecuteSql2(SQLstr)
            ' With no rows the loop is skipped and OUTCNT stays 0.
            If dr_H23.HasRows Then
                While dr_H23.Read = True
                    比較年度 = dr_H23("tb1_年度")
                    strSORT = ""
                    ' Only a year value equal to 2019/01/01 is shifted. Adding five months gives
                    ' 2019/06/01, and that date is what GetWareki2 formats with "ggJJ年度". Every
                    ' other year is formatted as stored.
                    If dr_H23("tb1_年度") = "2019/01/01" Then
                        strSORT = strSORT & """" & GetWareki2(DateAdd("M", 5, dr_H23("tb1_年度")), "ggJJ年度") & """"
                    Else
                        strSORT = strSORT & """" & GetWareki2(dr_H23("tb1_年度"), "ggJJ年度") & """"
                    End If

                    ' Val keeps the numeric value, and the format strings pad it: prefecture 7
                    ' becomes "07", and insurer 12 becomes "012".
                    strSORT = strSORT & "," & Val(dr_H23("tb1_都道府県番号")).ToString("00")
                    strSORT = strSORT & "," & Val(dr_H23("tb1_保険者番号")).ToString("000")

                    ' The name is HNM from 保険者マスタ for this row's TCD and HCD. It is wrapped in
                    ' quotes, but quotes inside it are not doubled.
                    strSORT = strSORT & "," & """" & Refer("保険者マスタ", "HNM", "TCD=" & dr_H23("tb1_都道府県番号") & " AND " & "HCD" & "=" & dr_H23("tb1_保険者番号")) & """"
                    ' A text value is quoted with embedded quotes doubled, so a"b is written as
                    ' "a""b". A null or empty value gives an empty, unquoted field.
                    strSORT = strSORT & "," & If(IsDBNull(dr_H23("tb1_H01001")) = False AndAlso dr_H23("tb1_H01001").Length > 0, """" & Replace(CStr(dr_H23("tb1_H01001")), """", """""") & """", "")

                    ' The H071 and H081 values are written as returned. The others pass through
                    ' Int, which rounds toward negative infinity: 3.9 becomes 3 and -0.5 becomes
                    ' -1.
                    strSORT = strSORT & "," & dr_H23("tb1_H07101")
                    strSORT = strSORT & "," & Int(dr_H23("tb1_H07801"))
                    strSORT = strSORT & "," & Int(dr_H23("tb1_H07901"))
                    strSORT = strSORT & "," & Int(dr_H23("tb1_H08001"))
                    strSORT = strSORT & "," & dr_H23("tb1_H08101")
                    strSORT = strSORT & "," & Int(dr_H23("tb1_H08801"))
                    strSORT = strSORT & "," & Int(dr_H23("tb1_H08901"))
                    strSORT = strSORT & "," & Int(dr_H23("tb1_H09001"))


                    ' This second group fills the header columns ending in A, with the same
                    ' quoting and Int rules as the first group.
                    strSORT = strSORT & "," & If(IsDBNull(dr_H23("tb1_H01002")) = False AndAlso dr_H23("tb1_H01002").Length > 0, """" & Replace(CStr(dr_H23("tb1_H01002")), """", """""") & """", "")
                    strSORT = strSORT & "," & dr_H23("tb1_H07102")
                    strSORT = strSORT & "," & Int(dr_H23("tb1_H07802"))
                    strSORT = strSORT & "," & Int(dr_H23("tb1_H07902"))
                    strSORT = strSORT & "," & Int(dr_H23("tb1_H08002"))
                    strSORT = strSORT & "," & dr_H23("tb1_H08102")
                    strSORT = strSORT & "," & Int(dr_H23("tb1_H08802"))
                    strSORT = strSORT & "," & Int(dr_H23("tb1_H08902"))
                    strSORT = strSORT & "," & Int(dr_H23("tb1_H09002"))


                    ' This third group fills the header columns ending in B.
                    strSORT = strSORT & "," & If(IsDBNull(dr_H23("tb1_H01003")) = False AndAlso dr_H23("tb1_H01003").Length > 0, """" & Replace(CStr(dr_H23("tb1_H01003")), """", """""") & """", "")
                    strSORT = strSORT & "," & dr_H23("tb1_H07103")
                    strSORT = strSORT & "," & Int(dr_H23("tb1_H07803"))
                    strSORT = strSORT & "," & Int(dr_H23("tb1_H07903"))
                    strSORT = strSORT & "," & Int(dr_H23("tb1_H08003"))
                    strSORT = strSORT & "," & dr_H23("tb1_H08103")
                    strSORT = strSORT & "," & Int(dr_H23("tb1_H08803"))
                    strSORT = strSORT & "," & Int(dr_H23("tb1_H08903"))
                    strSORT = strSORT & "," & Int(dr_H23("tb1_H09003"))


                    ' This fourth group fills the header columns ending in C, completing 4 + 36 =
                    ' 40 fields to match the header.
                    strSORT = strSORT & "," & If(IsDBNull(dr_H23("tb1_H01004")) = False AndAlso dr_H23("tb1_H01004").Length > 0, """" & Replace(CStr(dr_H23("tb1_H01004")), """", """""") & """", "")
                    strSORT = strSORT & "," & dr_H23("tb1_H07104")
                    strSORT = strSORT & "," & Int(dr_H23("tb1_H07804"))
                    strSORT = strSORT & "," & Int(dr_H23("tb1_H07904"))
                    strSORT = strSORT & "," & Int(dr_H23("tb1_H08004"))
                    strSORT = strSORT & "," & dr_H23("tb1_H08104")
                    strSORT = strSORT & "," & Int(dr_H23("tb1_H08804"))
                    strSORT = strSORT & "," & Int(dr_H23("tb1_H08904"))
                    strSORT = strSORT & "," & Int(dr_H23("tb1_H09004"))

                    ' Each line passes through CNM_CUT before it is written, and OUTCNT counts
                    ' only lines actually written.
                    sw.WriteLine(CNM_CUT(strSORT))

                    OUTCNT = OUTCNT + 1
                End While
            End If




            '-----------------------------------------------------------------------

            sw.Close()

            ' Clearing the flag after Close stops Finally from closing the writer a second time.
            bln出力中 = False
            ' The jump leaves Try, but Finally still runs before execution reaches RTN1.
            GoTo RTN1
            '-----------------------------------------------------------------------
        Catch ex As Exception
            ' Zeroing the count makes Finally delete the partial file and add nothing to CHKCNT.
            OUTCNT = 0
            ' The original exception is kept as InnerException, and its message is prefixed with
            ' the function name.
            Throw New Exception("基23F3続CSV出力 " & ex.Message, ex)

        Finally
            ' This is true only when an exception interrupted writing before the normal Close.
            If bln出力中 = True Then
                sw.Close()
            End If

            ' This runs in Finally, so it also runs after an exception, which sets OUTCNT to 0.
            ' With no data rows, or after a failure, the file is deleted; otherwise this call's
            ' row count is added to CHKCNT,
            ' which is never reset here, so it totals across calls.
            If OUTCNT = 0 And File.Exists(pPATH) = True Then File.Delete(pPATH) Else CHKCNT = CHKCNT + OUTCNT

            ' The reader is disposed after the file is handled, on both success and failure.
            If dr_H23 IsNot Nothing Then dr_H23.Dispose()

        End Try

' Only the normal path reaches this label, since exceptions propagate, so the function never
' actually returns False.
RTN1:

        基23F3続CSV出力 = True

    End Function
End Class
