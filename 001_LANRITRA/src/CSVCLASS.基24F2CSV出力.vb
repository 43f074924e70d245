' Exports rows of 様式24HF02 for one year and prefecture to a CSV file, covering either a single
' insurer or every insurer whose 保険者マスタ row has SEL=1. The method builds the query, opens the
' target file as Shift_JIS, writes a fixed header and then formats each reader row into a record
' whose fields line up with that header. It shares class state with other members. OUTCNT counts
' the data rows this call writes, and when it is positive it is added to CHKCNT. A file left with
' no data rows is deleted.
Imports System.Math
Imports System.IO
Imports System.Text
Imports System.Data.Odbc
Imports CHKIB.C_COMMON
Imports CHKIB.ClassCsvTool
Imports CHKIB.COSTCOM
Imports CHKIB.ClassMaster

Partial Public Class CSVCLASS

    ''' <summary>
    ''' g選択 chooses the filter: 0 selects the insurer in pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, and 1 selects every insurer
    ''' flagged in the master. pPATH is overwritten if it already exists.
    ''' </summary>
    Public Function 基24F2CSV出力(ByVal g選択 As Integer, ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim DR As OdbcDataReader = Nothing
        Dim wSQL As String = ""
        Dim pOUTREC As String = ""
        ' Marks that the writer still needs closing, so the Finally block closes it only once.
        Dim FileOpenFlg As Boolean = False

        '①sql
        wSQL = "select "

        ' The tb1_ aliases are the names the reader loop looks columns up by, so an alias renamed
        ' here must also be renamed below.
        wSQL = wSQL & " tb1.年度 As tb1_年度"
        wSQL = wSQL & ",tb1.都道府県番号 As tb1_都道府県番号"
        wSQL = wSQL & ",tb1.保険者番号 As tb1_保険者番号"

        wSQL = wSQL & ",tb1.H001 As tb1_H001"
        wSQL = wSQL & ",tb1.H01001 As tb1_H01001"
        wSQL = wSQL & ",tb1.H05601 As tb1_H05601"
        wSQL = wSQL & ",tb1.H06601 As tb1_H06601"
        wSQL = wSQL & ",tb1.H05701 As tb1_H05701"
        wSQL = wSQL & ",tb1.H05801 As tb1_H05801"
        wSQL = wSQL & ",tb1.H05901 As tb1_H05901"
        wSQL = wSQL & ",tb1.H06001 As tb1_H06001"
        wSQL = wSQL & ",tb1.H01002 As tb1_H01002"
        wSQL = wSQL & ",tb1.H05602 As tb1_H05602"
        wSQL = wSQL & ",tb1.H06602 As tb1_H06602"
        wSQL = wSQL & ",tb1.H05702 As tb1_H05702"
        wSQL = wSQL & ",tb1.H05802 As tb1_H05802"
        wSQL = wSQL & ",tb1.H05902 As tb1_H05902"
        wSQL = wSQL & ",tb1.H06002 As tb1_H06002"
        wSQL = wSQL & ",tb1.H01003 As tb1_H01003"
        wSQL = wSQL & ",tb1.H05603 As tb1_H05603"
        wSQL = wSQL & ",tb1.H06603 As tb1_H06603"
        wSQL = wSQL & ",tb1.H05703 As tb1_H05703"
        wSQL = wSQL & ",tb1.H05803 As tb1_H05803"
        wSQL = wSQL & ",tb1.H05903 As tb1_H05903"
        wSQL = wSQL & ",tb1.H06003 As tb1_H06003"
        wSQL = wSQL & ",tb1.H01004 As tb1_H01004"
        wSQL = wSQL & ",tb1.H05604 As tb1_H05604"
        wSQL = wSQL & ",tb1.H06604 As tb1_H06604"
        wSQL = wSQL & ",tb1.H05704 As tb1_H05704"
        wSQL = wSQL & ",tb1.H05804 As tb1_H05804"
        wSQL = wSQL & ",tb1.H05904 As tb1_H05904"
        wSQL = wSQL & ",tb1.H06004 As tb1_H06004"
        wSQL = wSQL & ",tb1.H056I As tb1_H056I"
        wSQL = wSQL & ",tb1.H066I As tb1_H066I"
        wSQL = wSQL & ",tb1.H057I As tb1_H057I"
        wSQL = wSQL & ",tb1.H058I As tb1_H058I"
        wSQL = wSQL & ",tb1.H059I As tb1_H059I"
        wSQL = wSQL & ",tb1.H060I As tb1_H060I"

        wSQL = wSQL & " from 様式24HF02 As tb1 "

        ' Doubling single quotes keeps a quote inside the year text from ending the SQL literal.
        wSQL = wSQL & " where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        ' Val turns the text into a number, so "13" becomes 13 and text that is not numeric
        ' becomes 0.
        wSQL = wSQL & "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)
        wSQL = wSQL & "   and   ("
        ' g選択 is written into the SQL as a literal, so the database picks the branch. With g選択=1
        ' this becomes (1=0 and ...), which is false, and only the SEL test below can match. Any
        ' value other than 0 or 1 matches no rows.
        wSQL = wSQL & "(" & g選択 & "=0   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ) & ")"
        wSQL = wSQL & "  or  "
        ' The scalar subquery expects at most one master row per TCD/HCD pair.
        wSQL = wSQL & "(" & g選択 & "=1 and   (select SEL from 保険者マスタ where TCD=tb1.都道府県番号   and   HCD=tb1.保険者番号)=1)"
        wSQL = wSQL & ") "
        ' Records come out sorted by year, then prefecture, then insurer.
        wSQL = wSQL & " ORDER BY tb1.年度 ASC , tb1.都道府県番号 ASC , tb1.保険者番号 ASC "

        基24F2CSV出力 = False
        Dim objEncode As Encoding = System.Text.Encoding.GetEncoding(932)
        Dim objStreamWriter As System.IO.StreamWriter
        ' The file is created before the Try, so a failure here propagates unwrapped and the
        ' cleanup in Finally does not run.
        objStreamWriter = New StreamWriter(pPATH, False, objEncode)
        FileOpenFlg = True
        Try

            '②見出し書込み
            Dim stw As String = ""
            stw = stw & """年度"""
            stw = stw & ",""都道府県番号"""
            stw = stw & ",""市町村番号"""
            stw = stw & ",""市町村名"""
            stw = stw & ",""#001"""
            stw = stw & ",""#050"""
            stw = stw & ",""#056"""
            stw = stw & ",""#066"""
            stw = stw & ",""#057"""
            stw = stw & ",""#058"""
            stw = stw & ",""#059"""
            stw = stw & ",""#060"""
            stw = stw & ",""#050A"""
            stw = stw & ",""#056A"""
            stw = stw & ",""#066A"""
            stw = stw & ",""#057A"""
            stw = stw & ",""#058A"""
            stw = stw & ",""#059A"""
            stw = stw & ",""#060A"""
            stw = stw & ",""#050B"""
            stw = stw & ",""#056B"""
            stw = stw & ",""#066B"""
            stw = stw & ",""#057B"""
            stw = stw & ",""#058B"""
            stw = stw & ",""#059B"""
            stw = stw & ",""#060B"""
            stw = stw & ",""#050C"""
            stw = stw & ",""#056C"""
            stw = stw & ",""#066C"""
            stw = stw & ",""#057C"""
            stw = stw & ",""#058C"""
            stw = stw & ",""#059C"""
            stw = stw & ",""#060C"""
            stw = stw & ",""#056I"""
            stw = stw & ",""#066I"""
            stw = stw & ",""#057I"""
            stw = stw & ",""#058I"""
            stw = stw & ",""#059I"""
            stw = stw & ",""#060I"""
            objStreamWriter.WriteLine(stw)

            ' OUTCNT is reset for each call because Finally uses it to decide between deleting the
            ' file and adding to CHKCNT.
            OUTCNT = 0
            DR = DBC.ExecuteSql2(wSQL)
            ' With no matching rows only the header is written, and Finally then deletes the file.
            If DR.HasRows Then
                While DR.Read
                    Dim w納品月 As Date = CDate(DR("tb1_年度"))
                    pOUTREC = ""
                    pOUTREC = pOUTREC & """" & GetWareki2(DR("tb1_年度"), "ggJJ年度") & """"
                    ' The prefecture number is padded to two digits, so 1 becomes "01".
                    pOUTREC = pOUTREC & "," & Val(DR("tb1_都道府県番号")).ToString("00")
                    ' The insurer number is padded to three digits, so 7 becomes "007".
                    pOUTREC = pOUTREC & "," & Val(DR("tb1_保険者番号")).ToString("000")
                    ' The insurer name is fetched from 保険者マスタ by prefecture and insurer number and
                    ' is wrapped in quotes.
                    pOUTREC = pOUTREC & ",""" & Refer("保険者マスタ", "HNM", "TCD=" & DR("tb1_都道府県番号") & " AND " & "HCD" & "=" & DR("tb1_保険者番号")) & """"
                    pOUTREC = pOUTREC & "," & DR("tb1_H001")

                    ' Text fields are quoted with any inner double quotes doubled, so ab"c becomes
                    ' "ab""c". A null or zero-length value leaves an empty field between the
                    ' commas.
                    pOUTREC = pOUTREC & "," & If(Not IsDBNull(DR("tb1_H01001")) _
                                                        AndAlso DR("tb1_H01001").Length > 0, """" & Replace(CStr(DR("tb1_H01001")), """", """""") & """", "")
                    pOUTREC = pOUTREC & "," & DR("tb1_H05601")
                    pOUTREC = pOUTREC & "," & DR("tb1_H06601")
                    pOUTREC = pOUTREC & "," & DR("tb1_H05701")
                    pOUTREC = pOUTREC & "," & DR("tb1_H05801")
                    pOUTREC = pOUTREC & "," & DR("tb1_H05901")
                    pOUTREC = pOUTREC & "," & DR("tb1_H06001")
                    pOUTREC = pOUTREC & "," & If(Not IsDBNull(DR("tb1_H01002")) _
                                                        AndAlso DR("tb1_H01002").Length > 0, """" & Replace(CStr(DR("tb1_H01002")), """", """""") & """", "")
                    pOUTREC = pOUTREC & "," & DR("tb1_H05602")
                    pOUTREC = pOUTREC & "," & DR("tb1_H06602")
                    pOUTREC = pOUTREC & "," & DR("tb1_H05702")
                    pOUTREC = pOUTREC & "," & DR("tb1_H05802")
                    pOUTREC = pOUTREC & "," & DR("tb1_H05902")
                    pOUTREC = pOUTREC & "," & DR("tb1_H06002")
                    pOUTREC = pOUTREC & "," & If(Not IsDBNull(DR("tb1_H01003")) _
                                                        AndAlso DR("tb1_H01003").Length > 0, """" & Replace(CStr(DR("tb1_H01003")), """", """""") & """", "")
                    pOUTREC = pOUTREC & "," & DR("tb1_H05603")
                    pOUTREC = pOUTREC & "," & DR("tb1_H06603")
                    pOUTREC = pOUTREC & "," & DR("tb1_H05703")
                    pOUTREC = pOUTREC & "," & DR("tb1_H05803")
                    pOUTREC = pOUTREC & "," & DR("tb1_H05903")
                    pOUTREC = pOUTREC & "," & DR("tb1_H06003")
                    pOUTREC = pOUTREC & "," & If(Not IsDBNull(DR("tb1_H01004")) _
                                                        AndAlso DR("tb1_H01004").Length > 0, """" & Replace(CStr(DR("tb1_H01004")), """", """""") & """", "")
                    pOUTREC = pOUTREC & "," & DR("tb1_H05604")
                    pOUTREC = pOUTREC & "," & DR("tb1_H06604")
                    pOUTREC = pOUTREC & "," & DR("tb1_H05704")
                    pOUTREC = pOUTREC & "," & DR("tb1_H05804")
                    pOUTREC = pOUTREC & "," & DR("tb1_H05904")
                    pOUTREC = pOUTREC & "," & DR("tb1_H06004")
                    pOUTREC = pOUTREC & "," & DR("tb1_H056I")
                    pOUTREC = pOUTREC & "," & DR("tb1_H066I")
                    pOUTREC = pOUTREC & "," & DR("tb1_H057I")
                    pOUTREC = pOUTREC & "," & DR("tb1_H058I")
                    pOUTREC = pOUTREC & "," & DR("tb1_H059I")
                    pOUTREC = pOUTREC & "," & DR("tb1_H060I")
                    ' The whole record passes through CNM_CUT before it is written.
                    objStreamWriter.WriteLine(CNM_CUT(pOUTREC))
                    OUTCNT = OUTCNT + 1

                End While

            End If
            ' On success the writer is closed here and the flag is cleared so that Finally does
            ' not close it again.
            objStreamWriter.Close()
            FileOpenFlg = False

        Catch ex As Exception
            ' Zeroing the count makes Finally delete the partly written file.
            OUTCNT = 0
            ' The error is rethrown with the method name as a prefix and the original exception
            ' kept as the inner exception.
            Throw New Exception("基24F2CSV出力 " & ex.Message, ex)
        Finally
            If FileOpenFlg = True Then
                objStreamWriter.Close()
            End If
            ' The file is removed when no data row was written, whether because nothing matched or
            ' because an error occurred. Otherwise this call's rows are added to the running
            ' CHKCNT total.
            If OUTCNT = 0 And File.Exists(pPATH) = True Then File.Delete(pPATH) Else CHKCNT = CHKCNT + OUTCNT
            If DR IsNot Nothing Then DR.Dispose()
        End Try
        ' Every normal completion returns True, and failures reach the caller only as exceptions.
        Return True
    End Function

End Class
