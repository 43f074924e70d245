' Exports one year and prefecture of table 様式21HF2 to a CSV file in code page 932. A filtered,
' ordered query is built, a quoted header row is written, and then one line is written per row,
' with the insurer name looked up from 保険者マスタ. OUTCNT counts the data lines. When no data lines
' remain, either because nothing matched or because an exception occurred, the file is deleted.
' Otherwise the count is added to CHKCNT. Errors are rethrown with the function name prefixed.
Imports System.Data.Odbc
Imports System.IO
Imports System.Text

Partial Public Class CSVCLASS

    '------------------------------------------------
    '基21F2様式CSV出力
    '------------------------------------------------
    Function 基21F2CSV出力(ByVal g選択 As Integer, ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean


        ' RS is declared outside the Try so that the Finally block can dispose it whether the
        ' query and loop succeed or fail.
        Dim RS As OdbcDataReader = Nothing
        Dim SQL1 As String = ""
        Dim MyRec As String = ""
        ' Set to True as soon as the writer exists and reset after the normal Close, so the
        ' Finally block closes the writer only on the exception path.
        Dim flgOpen As Boolean = False

        SQL1 = "select "


        ' Every column is aliased with a tb1_ prefix and the loop reads them by these aliases, so
        ' renaming a column here needs the same change below.
        SQL1 = SQL1 & " tb1.年度 As tb1_年度"
        SQL1 = SQL1 & ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL1 = SQL1 & ",tb1.保険者番号 As tb1_保険者番号"
        SQL1 = SQL1 & ",tb1.H001 As tb1_H001"
        ' There are four groups, with suffixes 01 to 04, of an H010 field followed by H056 to
        ' H060. By position they fill the header columns #050 to #060 and then their A, B and C
        ' variants.
        SQL1 = SQL1 & ",tb1.H01001 As tb1_H01001"
        SQL1 = SQL1 & ",tb1.H05601 As tb1_H05601"
        SQL1 = SQL1 & ",tb1.H05701 As tb1_H05701"
        SQL1 = SQL1 & ",tb1.H05801 As tb1_H05801"
        SQL1 = SQL1 & ",tb1.H05901 As tb1_H05901"
        SQL1 = SQL1 & ",tb1.H06001 As tb1_H06001"
        SQL1 = SQL1 & ",tb1.H01002 As tb1_H01002"
        SQL1 = SQL1 & ",tb1.H05602 As tb1_H05602"
        SQL1 = SQL1 & ",tb1.H05702 As tb1_H05702"
        SQL1 = SQL1 & ",tb1.H05802 As tb1_H05802"
        SQL1 = SQL1 & ",tb1.H05902 As tb1_H05902"
        SQL1 = SQL1 & ",tb1.H06002 As tb1_H06002"
        SQL1 = SQL1 & ",tb1.H01003 As tb1_H01003"
        SQL1 = SQL1 & ",tb1.H05603 As tb1_H05603"
        SQL1 = SQL1 & ",tb1.H05703 As tb1_H05703"
        SQL1 = SQL1 & ",tb1.H05803 As tb1_H05803"
        SQL1 = SQL1 & ",tb1.H05903 As tb1_H05903"
        SQL1 = SQL1 & ",tb1.H06003 As tb1_H06003"
        SQL1 = SQL1 & ",tb1.H01004 As tb1_H01004"
        SQL1 = SQL1 & ",tb1.H05604 As tb1_H05604"
        SQL1 = SQL1 & ",tb1.H05704 As tb1_H05704"
        SQL1 = SQL1 & ",tb1.H05804 As tb1_H05804"
        SQL1 = SQL1 & ",tb1.H05904 As tb1_H05904"
        SQL1 = SQL1 & ",tb1.H06004 As tb1_H06004"
        SQL1 = SQL1 & ",tb1.H056I As tb1_H056I"
        SQL1 = SQL1 & ",tb1.H057I As tb1_H057I"
        SQL1 = SQL1 & ",tb1.H058I As tb1_H058I"
        SQL1 = SQL1 & ",tb1.H059I As tb1_H059I"
        SQL1 = SQL1 & ",tb1.H060I As tb1_H060I"


        SQL1 = SQL1 & " from 様式21HF2 As tb1 "

        ' The year is quoted with single quotes doubled. Prefecture and insurer numbers go through
        ' Val, so "13" becomes 13 and non-numeric text becomes 0. With g選択=0, only insurer
        ' pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ matches. With g選択=1, every insurer of the prefecture whose master SEL is 1
        ' matches and pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ is ignored. Any other value matches no rows.
        SQL1 = SQL1 & " where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'   and   tb1.都道府県番号=" & CStr(Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)) & "   and   ((" & CStr(g選択) & "=0   and   tb1.保険者番号=" & CStr(Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)) & ")  or  (" & CStr(g選択) & "=1 and   (select SEL from 保険者マスタ where TCD=tb1.都道府県番号   and   HCD=tb1.保険者番号)=1)) "

        SQL1 = SQL1 & " ORDER BY tb1.年度 ASC , tb1.都道府県番号 ASC , tb1.保険者番号 ASC "


        基21F2CSV出力 = False

        ' Code page 932 is the Japanese Shift-JIS encoding.
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim FILENAME As String = pPATH
        ' The writer is created before the Try with append set to False, so an existing file is
        ' overwritten, and a failure to open the file propagates without the Finally cleanup.
        Dim objSW As New StreamWriter(FILENAME, False, enc)
        flgOpen = True
        Try


            'ヘッダ
            MyRec = ""
            ' The header has 34 quoted names, one for each field written per data row below, in
            ' the same order.
            MyRec = MyRec & """" & "年度" & """"
            MyRec = MyRec & "," & """" & "都道府県番号" & """"
            MyRec = MyRec & "," & """" & "市町村番号" & """"
            MyRec = MyRec & "," & """" & "市町村名" & """"

            MyRec = MyRec & "," & """" & "#001" & """"

            MyRec = MyRec & "," & """" & "#050" & """"
            MyRec = MyRec & "," & """" & "#056" & """"
            MyRec = MyRec & "," & """" & "#057" & """"
            MyRec = MyRec & "," & """" & "#058" & """"
            MyRec = MyRec & "," & """" & "#059" & """"
            MyRec = MyRec & "," & """" & "#060" & """"

            MyRec = MyRec & "," & """" & "#050A" & """"
            MyRec = MyRec & "," & """" & "#056A" & """"
            MyRec = MyRec & "," & """" & "#057A" & """"
            MyRec = MyRec & "," & """" & "#058A" & """"
            MyRec = MyRec & "," & """" & "#059A" & """"
            MyRec = MyRec & "," & """" & "#060A" & """"

            MyRec = MyRec & "," & """" & "#050B" & """"
            MyRec = MyRec & "," & """" & "#056B" & """"
            MyRec = MyRec & "," & """" & "#057B" & """"
            MyRec = MyRec & "," & """" & "#058B" & """"
            MyRec = MyRec & "," & """" & "#059B" & """"
            MyRec = MyRec & "," & """" & "#060B" & """"

            MyRec = MyRec & "," & """" & "#050C" & """"
            MyRec = MyRec & "," & """" & "#056C" & """"
            MyRec = MyRec & "," & """" & "#057C" & """"
            MyRec = MyRec & "," & """" & "#058C" & """"
            MyRec = MyRec & "," & """" & "#059C" & """"
            MyRec = MyRec & "," & """" & "#060C" & """"

            MyRec = MyRec & "," & """" & "#056I" & """"
            MyRec = MyRec & "," & """" & "#057I" & """"
            MyRec = MyRec & "," & """" & "#058I" & """"
            MyRec = MyRec & "," & """" & "#059I" & """"
            MyRec = MyRec & "," & """" & "#060I" & """"


            ' The header is written before the query runs, so if the query fails, the header-only
            ' file is deleted because OUTCNT is 0.
            objSW.WriteLine(MyRec)

            ' OUTCNT and CHKCNT are class members rather than locals; OUTCNT restarts at zero for
            ' each export.
            OUTCNT = 0

            RS = DBC.ExecuteSql2(SQL1)
            If RS.HasRows Then
                Do Until Not RS.Read
                    Dim wﾈﾝﾄﾞ As Date = RS("tb1_年度")

                    MyRec = ""
                    ' The year is formatted by GetWareki2 with the pattern ggJJ年度 and then quoted.
                    MyRec = MyRec & """" & GetWareki2(RS("tb1_年度"), "ggJJ年度") & """"
                    ' Zero padding through the format strings: prefecture 1 becomes "01", and
                    ' insurer 7 becomes "007".
                    MyRec = MyRec & "," & Val(RS("tb1_都道府県番号")).ToString("00")
                    MyRec = MyRec & "," & Val(RS("tb1_保険者番号")).ToString("000")

                    ' Each output row performs one extra Refer lookup, keyed by the row's
                    ' prefecture and insurer numbers.
                    MyRec = MyRec & "," & """" & Refer("保険者マスタ", "HNM", "TCD=" & RS("tb1_都道府県番号") & " AND " & "HCD" & "=" & RS("tb1_保険者番号")) & """"

                    ' Numeric fields are appended unquoted; a null value concatenates as an empty
                    ' field.
                    MyRec = MyRec & "," & RS("tb1_H001")

                    ' Text fields are quoted with embedded double quotes doubled, so ab"c becomes
                    ' "ab""c". A null or empty value gives an empty unquoted field.
                    MyRec = MyRec & "," & If(Not IsDBNull(RS("tb1_H01001")) AndAlso RS("tb1_H01001").Length > 0, """" & Replace(CStr(RS("tb1_H01001")), """", """""") & """", "")
                    MyRec = MyRec & "," & RS("tb1_H05601")
                    MyRec = MyRec & "," & RS("tb1_H05701")
                    MyRec = MyRec & "," & RS("tb1_H05801")
                    MyRec = MyRec & "," & RS("tb1_H05901")
                    MyRec = MyRec & "," & RS("tb1_H06001")

                    MyRec = MyRec & "," & If(Not IsDBNull(RS("tb1_H01002")) AndAlso RS("tb1_H01002").Length > 0, """" & Replace(CStr(RS("tb1_H01002")), """", """""") & """", "")
                    MyRec = MyRec & "," & RS("tb1_H05602")
                    MyRec = MyRec & "," & RS("tb1_H05702")
                    MyRec = MyRec & "," & RS("tb1_H05802")
                    MyRec = MyRec & "," & RS("tb1_H05902")
                    MyRec = MyRec & "," & RS("tb1_H06002")

                    MyRec = MyRec & "," & If(Not IsDBNull(RS("tb1_H01003")) AndAlso RS("tb1_H01003").Length > 0, """" & Replace(CStr(RS("tb1_H01003")), """", """""") & """", "")
                    MyRec = MyRec & "," & RS("tb1_H05603")
                    MyRec = MyRec & "," & RS("tb1_H05703")
                    MyRec = MyRec & "," & RS("tb1_H05803")
                    MyRec = MyRec & "," & RS("tb1_H05903")
                    MyRec = MyRec & "," & RS("tb1_H06003")

                    MyRec = MyRec & "," & If(Not IsDBNull(RS("tb1_H01004")) AndAlso RS("tb1_H01004").Length > 0, """" & Replace(CStr(RS("tb1_H01004")), """", """""") & """", "")
                    MyRec = MyRec & "," & RS("tb1_H05604")
                    MyRec = MyRec & "," & RS("tb1_H05704")
                    MyRec = MyRec & "," & RS("tb1_H05804")
                    MyRec = MyRec & "," & RS("tb1_H05904")
                    MyRec = MyRec & "," & RS("tb1_H06004")

                    MyRec = MyRec & "," & RS("tb1_H056I")
                    MyRec = MyRec & "," & RS("tb1_H057I")
                    MyRec = MyRec & "," & RS("tb1_H058I")
                    MyRec = MyRec & "," & RS("tb1_H059I")
                    MyRec = MyRec & "," & RS("tb1_H060I")


                    ' Only data lines pass through CNM_CUT, not the header. OUTCNT rises only
                    ' after a line is written.
                    objSW.WriteLine(CNM_CUT(MyRec))
                    OUTCNT = OUTCNT + 1

                Loop
            End If
            ' flgOpen is cleared after this Close so that the Finally block does not close the
            ' writer a second time.
            objSW.Close()
            flgOpen = False
        Catch ex As Exception
            ' Zeroing the count makes the Finally block delete the partial file. The original
            ' exception is kept as the inner exception.
            OUTCNT = 0
            Throw New Exception("基21F2CSV出力 " + ex.Message, ex)
        Finally
            If flgOpen Then
                objSW.Close()
            End If

            ' If no rows were written, the file is removed and CHKCNT is left unchanged. Otherwise
            ' CHKCNT accumulates counts across successive export calls.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If

            ' The reader is disposed here so that it is released on both the success and failure
            ' paths.
            If RS IsNot Nothing Then RS.Dispose()
        End Try

        基21F2CSV出力 = True
    End Function


End Class
