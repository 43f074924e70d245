' Exports rows of table 様式22HF2N for one year and one prefecture to a CSV file in code page 932.
' The rows are either for a single insurer or for every insurer whose 保険者マスタ row has SEL=1. The
' function builds the SQL and writes a fixed quoted header line. It then reads rows through
' DBC.ExecuteSql2 and writes one CNM_CUT-processed line per row, filling the insurer name from
' Refer. It shares OUTCNT and CHKCNT with the class: OUTCNT counts the data lines written by this
' call, and CHKCNT accumulates those counts. A run that writes no data lines deletes the file.
Imports System.IO
Imports System.Text

Partial Public Class CSVCLASS

    ''' <summary>
    ''' g選択=0 filters on pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, and g選択=1 takes all insurers flagged SEL=1; any other value
    ''' makes both SQL branches false, so no rows match. Failures surface as exceptions, not as a
    ''' False result.
    ''' </summary>
    Public Function 基22F2続CSV出力(ByVal g選択 As Integer, ByVal pPATH As String,
                        ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim DR As Odbc.OdbcDataReader = Nothing

        Dim SQLSTR As String = ""

        Dim sGYO As String = ""
        ' True only while the writer is open and the Try body has not closed it yet, so Finally
        ' knows whether it must close the file.
        Dim bSTOFLG As Boolean = False

        SQLSTR = "select "

        SQLSTR += " tb1.年度 As tb1_年度"
        SQLSTR += ",tb1.都道府県番号 As tb1_都道府県番号"
        SQLSTR += ",tb1.保険者番号 As tb1_保険者番号"
        SQLSTR += ",tb1.H001 As tb1_H001"
        SQLSTR += ",tb1.H01001 As tb1_H01001"
        SQLSTR += ",tb1.H05601 As tb1_H05601"
        SQLSTR += ",tb1.H05701 As tb1_H05701"
        SQLSTR += ",tb1.H05801 As tb1_H05801"
        SQLSTR += ",tb1.H05901 As tb1_H05901"
        SQLSTR += ",tb1.H06001 As tb1_H06001"
        SQLSTR += ",tb1.H01002 As tb1_H01002"
        SQLSTR += ",tb1.H05602 As tb1_H05602"
        SQLSTR += ",tb1.H05702 As tb1_H05702"
        SQLSTR += ",tb1.H05802 As tb1_H05802"
        SQLSTR += ",tb1.H05902 As tb1_H05902"
        SQLSTR += ",tb1.H06002 As tb1_H06002"
        SQLSTR += ",tb1.H01003 As tb1_H01003"
        SQLSTR += ",tb1.H05603 As tb1_H05603"
        SQLSTR += ",tb1.H05703 As tb1_H05703"
        SQLSTR += ",tb1.H05803 As tb1_H05803"
        SQLSTR += ",tb1.H05903 As tb1_H05903"
        SQLSTR += ",tb1.H06003 As tb1_H06003"
        SQLSTR += ",tb1.H01004 As tb1_H01004"
        SQLSTR += ",tb1.H05604 As tb1_H05604"
        SQLSTR += ",tb1.H05704 As tb1_H05704"
        SQLSTR += ",tb1.H05804 As tb1_H05804"
        SQLSTR += ",tb1.H05904 As tb1_H05904"
        SQLSTR += ",tb1.H06004 As tb1_H06004"
        SQLSTR += ",tb1.H056I As tb1_H056I"
        SQLSTR += ",tb1.H057I As tb1_H057I"
        SQLSTR += ",tb1.H058I As tb1_H058I"
        SQLSTR += ",tb1.H059I As tb1_H059I"
        SQLSTR += ",tb1.H060I As tb1_H060I"

        SQLSTR += " from 様式22HF2N As tb1 "

        ' Single quotes in the year are doubled. The prefecture and insurer numbers go through
        ' Val, so text becomes its leading number, for example "13A" gives 13, or 0 if it has
        ' none. g選択 is inlined as a literal, so the SQL itself picks the branch.
        SQLSTR += " where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " &
                  "  and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & " " &
                  "  and   ((" & g選択 & "=0 " &
                  "  and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ) & ")" &
                  "  or  (" & g選択 & "=1 and   " &
                  "(select SEL from 保険者マスタ where TCD=tb1.都道府県番号 " &
                  "  and   HCD=tb1.保険者番号)=1)) "

        ' Sorting by year, then prefecture, then insurer fixes the order of the output lines.
        SQLSTR += " ORDER BY tb1.年度 ASC , tb1.都道府県番号 ASC , tb1.保険者番号 ASC "

        基22F2続CSV出力 = False

        Dim enc As Encoding = System.Text.Encoding.GetEncoding(932)
        ' False means an existing file is overwritten. The writer is opened before Try, so a
        ' failure here skips the Catch and Finally cleanup below.
        Dim objfile As New StreamWriter(pPATH, False, enc)

        bSTOFLG = True

        Try

            Dim OutSTR As String = ""

            'ファイルタイトル
            OutSTR += """" & "年度" & """"
            OutSTR += "," & """" & "都道府県番号" & """"
            OutSTR += "," & """" & "市町村番号" & """"
            OutSTR += "," & """" & "市町村名" & """"

            OutSTR += "," & """" & "#001" & """"
            OutSTR += "," & """" & "#050" & """"
            OutSTR += "," & """" & "#056" & """"
            OutSTR += "," & """" & "#057" & """"
            OutSTR += "," & """" & "#058" & """"
            OutSTR += "," & """" & "#059" & """"
            OutSTR += "," & """" & "#060" & """"

            OutSTR += "," & """" & "#050A" & """"
            OutSTR += "," & """" & "#056A" & """"
            OutSTR += "," & """" & "#057A" & """"
            OutSTR += "," & """" & "#058A" & """"
            OutSTR += "," & """" & "#059A" & """"
            OutSTR += "," & """" & "#060A" & """"

            OutSTR += "," & """" & "#050B" & """"
            OutSTR += "," & """" & "#056B" & """"
            OutSTR += "," & """" & "#057B" & """"
            OutSTR += "," & """" & "#058B" & """"
            OutSTR += "," & """" & "#059B" & """"
            OutSTR += "," & """" & "#060B" & """"

            OutSTR += "," & """" & "#050C" & """"
            OutSTR += "," & """" & "#056C" & """"
            OutSTR += "," & """" & "#057C" & """"
            OutSTR += "," & """" & "#058C" & """"
            OutSTR += "," & """" & "#059C" & """"
            OutSTR += "," & """" & "#060C" & """"

            OutSTR += "," & """" & "#056I" & """"
            OutSTR += "," & """" & "#057I" & """"
            OutSTR += "," & """" & "#058I" & """"
            OutSTR += "," & """" & "#059I" & """"
            OutSTR += "," & """" & "#060I" & """"

            objfile.WriteLine(OutSTR)

            ' Starting from zero lets Finally tell whether any data line was written by this call.
            OUTCNT = 0

            DR = DBC.ExecuteSql2(SQLSTR)

            If DR.HasRows = True Then

                While DR.Read

                    Dim NEND As Date = DR("tb1_年度")

                    sGYO = ""
                    ' The year column is rendered as a quoted era-style string by GetWareki2.
                    sGYO += """" & GetWareki2(DR("tb1_年度"), "ggJJ年度") & """"
                    ' Codes are zero-padded: prefecture 7 becomes "07", and insurer 12 becomes
                    ' "012".
                    sGYO += "," & Val(DR("tb1_都道府県番号")).ToString("00")
                    sGYO += "," & Val(DR("tb1_保険者番号")).ToString("000")
                    ' The name is looked up in 保険者マスタ by the row's TCD/HCD pair and wrapped in
                    ' double quotes.
                    sGYO += "," & """" & Refer("保険者マスタ", "HNM", "TCD=" & DR("tb1_都道府県番号") & " AND " & "HCD" & "=" & DR("tb1_保険者番号")) & """"

                    ' Numeric columns are appended unquoted, in the same order as the header
                    ' labels.
                    sGYO += "," & DR("tb1_H001")
                    ' The text column behind header #050 is null-checked and length-checked. It is
                    ' empty when missing, otherwise quoted with inner quotes doubled, so ab"c
                    ' becomes "ab""c". The same rule is repeated for H01002 to H01004, which fill
                    ' #050A to #050C.
                    sGYO += "," & (If(Not IsDBNull(DR("tb1_H01001")) AndAlso DR("tb1_H01001").Length > 0, """" & Replace(CStr(DR("tb1_H01001")), """", """""") & """", ""))

                    sGYO += "," & DR("tb1_H05601")
                    sGYO += "," & DR("tb1_H05701")
                    sGYO += "," & DR("tb1_H05801")
                    sGYO += "," & DR("tb1_H05901")
                    sGYO += "," & DR("tb1_H06001")

                    sGYO += "," & (If(Not IsDBNull(DR("tb1_H01002")) AndAlso DR("tb1_H01002").Length > 0, """" & Replace(CStr(DR("tb1_H01002")), """", """""") & """", ""))

                    sGYO += "," & DR("tb1_H05602")
                    sGYO += "," & DR("tb1_H05702")
                    sGYO += "," & DR("tb1_H05802")
                    sGYO += "," & DR("tb1_H05902")
                    sGYO += "," & DR("tb1_H06002")

                    sGYO += "," & (If(Not IsDBNull(DR("tb1_H01003")) AndAlso DR("tb1_H01003").Length > 0, """" & Replace(CStr(DR("tb1_H01003")), """", """""") & """", ""))

                    sGYO += "," & DR("tb1_H05603")
                    sGYO += "," & DR("tb1_H05703")
                    sGYO += "," & DR("tb1_H05803")
                    sGYO += "," & DR("tb1_H05903")
                    sGYO += "," & DR("tb1_H06003")

                    sGYO += "," & (If(Not IsDBNull(DR("tb1_H01004")) AndAlso DR("tb1_H01004").Length > 0, """" & Replace(CStr(DR("tb1_H01004")), """", """""") & """", ""))

                    sGYO += "," & DR("tb1_H05604")
                    sGYO += "," & DR("tb1_H05704")
                    sGYO += "," & DR("tb1_H05804")
                    sGYO += "," & DR("tb1_H05904")
                    sGYO += "," & DR("tb1_H06004")

                    ' The I-suffixed columns fill the final #056I to #060I header fields.
                    sGYO += "," & DR("tb1_H056I")
                    sGYO += "," & DR("tb1_H057I")
                    sGYO += "," & DR("tb1_H058I")
                    sGYO += "," & DR("tb1_H059I")
                    sGYO += "," & DR("tb1_H060I")

                    ' The whole line passes through CNM_CUT before writing. The header line is not
                    ' counted in OUTCNT.
                    objfile.WriteLine(CNM_CUT(sGYO))
                    OUTCNT += 1

                End While

            End If

            ' Closing inside Try and clearing the flag stops Finally from closing the writer a
            ' second time.
            objfile.Close()
            bSTOFLG = False

        Catch ex As Exception

            ' Zeroing the count makes Finally delete the partial file. The error is rethrown with
            ' the method name prefixed and the original kept as the inner exception.
            OUTCNT = 0
            Throw New Exception("基22F2続CSV出力 " & ex.Message, ex)

        Finally

            If bSTOFLG = True Then
                objfile.Close()
            End If
            ' With no data lines, the file holding only the header is removed, yet the function
            ' still returns True. Otherwise this call's count is added to CHKCNT.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) = True Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If

            ' The reader is disposed on both the success and failure paths, after the file
            ' handling above.
            If DR IsNot Nothing Then
                DR.Dispose()
            End If

        End Try

        基22F2続CSV出力 = True

    End Function

End Class
