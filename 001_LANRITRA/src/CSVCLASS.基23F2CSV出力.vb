' Exports one year's rows of 様式23HF02 for one prefecture to a CSV file in code page 932 (Japanese
' Shift-JIS). The method builds a SELECT, writes a quoted header, then reads the rows from
' DBC.ExecuteSql2 and writes one formatted, CNM_CUT-processed line per row. It relies on the
' class-level counters OUTCNT and CHKCNT. OUTCNT counts the rows written by this call, and CHKCNT
' accumulates row counts across calls. When no row is written, the output file is removed.
Imports System.Web.UI
Imports CHKIB.Common
Imports CHKIB.ClsComVer
Imports System.Text
Imports System.Web
Imports System.Data.Odbc
Imports CHKIB.Consts

Partial Public Class CSVCLASS

    ''' <summary>
    ''' g選択 selects the insurer filter: 0 exports only the insurer given in pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, and 1
    ''' exports every insurer whose 保険者マスタ row has SEL=1. The result is True whenever no exception
    ''' escapes, because failures are rethrown rather than returned as False.
    ''' </summary>
    Public Function 基23F2CSV出力(g選択 As Integer, pPATH As String, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim READER As System.Data.Odbc.OdbcDataReader = Nothing
        Dim SQLSTR As String = ""
        Dim OUTSTR As String = ""
        Dim fileopen As Boolean = False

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
        SQLSTR += " from 様式23HF02 As tb1 "
        ' 年度 is quoted with its single quotes doubled, while both numbers pass through Val, so
        ' "13" becomes 13 and non-numeric text becomes 0. g選択 is embedded as a literal, so with 1
        ' the SQL reads "(1=0 and …) or (1=1 and subquery=1)" and only the 保険者マスタ subquery
        ' decides. Any g選択 other than 0 or 1 matches no rows.
        SQLSTR += " where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) &
                  "   and   ((" & g選択 & "=0   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ) & ")  or  (" & g選択 &
                  "=1 and   (select SEL from 保険者マスタ where TCD=tb1.都道府県番号   and   HCD=tb1.保険者番号)=1)) "
        ' This ordering is the row order of the CSV.
        SQLSTR += " ORDER BY tb1.年度 ASC , tb1.都道府県番号 ASC , tb1.保険者番号 ASC "

        Dim retValue As Boolean = False

        Dim enc As Encoding = Encoding.GetEncoding(932)

        ' False overwrites any existing file. The writer is opened before the Try, so a failure to
        ' open it propagates unwrapped and skips the cleanup below.
        Dim objWriter As New System.IO.StreamWriter(pPATH, False, enc)

        'ヘッダー出力
        fileopen = True

        Try
            OUTSTR = ""
            ' The header has 34 columns, matched by position with each data line. #050, #050A,
            ' #050B and #050C take H01001 to H01004, and each is followed by that group's
            ' H056–H060 values.
            OUTSTR += """" & "年度" & """"
            OUTSTR += "," & """" & "都道府県番号" & """"
            OUTSTR += "," & """" & "市町村番号" & """"
            OUTSTR += "," & """" & "市町村名" & """"
            OUTSTR += "," & """" & "#001" & """"
            OUTSTR += "," & """" & "#050" & """"
            OUTSTR += "," & """" & "#056" & """"
            OUTSTR += "," & """" & "#057" & """"
            OUTSTR += "," & """" & "#058" & """"
            OUTSTR += "," & """" & "#059" & """"
            OUTSTR += "," & """" & "#060" & """"
            OUTSTR += "," & """" & "#050A" & """"
            OUTSTR += "," & """" & "#056A" & """"
            OUTSTR += "," & """" & "#057A" & """"
            OUTSTR += "," & """" & "#058A" & """"
            OUTSTR += "," & """" & "#059A" & """"
            OUTSTR += "," & """" & "#060A" & """"
            OUTSTR += "," & """" & "#050B" & """"
            OUTSTR += "," & """" & "#056B" & """"
            OUTSTR += "," & """" & "#057B" & """"
            OUTSTR += "," & """" & "#058B" & """"
            OUTSTR += "," & """" & "#059B" & """"
            OUTSTR += "," & """" & "#060B" & """"
            OUTSTR += "," & """" & "#050C" & """"
            OUTSTR += "," & """" & "#056C" & """"
            OUTSTR += "," & """" & "#057C" & """"
            OUTSTR += "," & """" & "#058C" & """"
            OUTSTR += "," & """" & "#059C" & """"
            OUTSTR += "," & """" & "#060C" & """"
            OUTSTR += "," & """" & "#056I" & """"
            OUTSTR += "," & """" & "#057I" & """"
            OUTSTR += "," & """" & "#058I" & """"
            OUTSTR += "," & """" & "#059I" & """"
            OUTSTR += "," & """" & "#060I" & """"
            objWriter.WriteLine(OUTSTR)

            ' The row counter is reset per call because the Finally block decides deletion from
            ' it.
            OUTCNT = 0

            READER = DBC.ExecuteSql2(SQLSTR)
            If READER.HasRows = True Then
                Do While READER.Read()
                    ' CDate throws for a 年度 value it cannot convert, which sends the whole export
                    ' to the Catch block.
                    Dim 年度 As Date = CDate(READER("tb1_年度"))

                    OUTSTR = ""
                    OUTSTR += """" & GetWareki2(READER("tb1_年度"), "ggJJ年度") & """"
                    ' Codes are zero-padded after Val, so prefecture 7 is written as "07" and
                    ' insurer 3 as "003". These fields are not quoted.
                    OUTSTR += "," & Val(READER("tb1_都道府県番号")).ToString("00")
                    OUTSTR += "," & Val(READER("tb1_保険者番号")).ToString("000")
                    ' The insurer name is looked up per row from 保険者マスタ by TCD and HCD and wrapped
                    ' in quotes.
                    OUTSTR += "," & """" & Refer("保険者マスタ", "HNM", "TCD=" & READER("tb1_都道府県番号") & " AND " & "HCD" & "=" & READER("tb1_保険者番号")) & """"

                    OUTSTR += "," & READER("tb1_H001")
                    ' Text columns are quoted with embedded quotes doubled, so ab"c is written as
                    ' "ab""c". A null or zero-length value leaves the field empty.
                    OUTSTR += "," & If(Not IsDBNull(READER("tb1_H01001")) AndAlso READER("tb1_H01001").Length > 0, """" & Replace(CStr(READER("tb1_H01001")), """", """""") & """", "")
                    OUTSTR += "," & READER("tb1_H05601")
                    OUTSTR += "," & READER("tb1_H05701")
                    OUTSTR += "," & READER("tb1_H05801")
                    OUTSTR += "," & READER("tb1_H05901")
                    OUTSTR += "," & READER("tb1_H06001")
                    OUTSTR += "," & If(Not IsDBNull(READER("tb1_H01002")) AndAlso READER("tb1_H01002").Length > 0, """" & Replace(CStr(READER("tb1_H01002")), """", """""") & """", "")
                    OUTSTR += "," & READER("tb1_H05602")
                    OUTSTR += "," & READER("tb1_H05702")
                    OUTSTR += "," & READER("tb1_H05802")
                    OUTSTR += "," & READER("tb1_H05902")
                    OUTSTR += "," & READER("tb1_H06002")
                    OUTSTR += "," & If(Not IsDBNull(READER("tb1_H01003")) AndAlso READER("tb1_H01003").Length > 0, """" & Replace(CStr(READER("tb1_H01003")), """", """""") & """", "")
                    OUTSTR += "," & READER("tb1_H05603")
                    OUTSTR += "," & READER("tb1_H05703")
                    OUTSTR += "," & READER("tb1_H05803")
                    OUTSTR += "," & READER("tb1_H05903")
                    OUTSTR += "," & READER("tb1_H06003")
                    OUTSTR += "," & If(Not IsDBNull(READER("tb1_H01004")) AndAlso READER("tb1_H01004").Length > 0, """" & Replace(CStr(READER("tb1_H01004")), """", """""") & """", "")
                    OUTSTR += "," & READER("tb1_H05604")
                    OUTSTR += "," & READER("tb1_H05704")
                    OUTSTR += "," & READER("tb1_H05804")
                    OUTSTR += "," & READER("tb1_H05904")
                    OUTSTR += "," & READER("tb1_H06004")

                    OUTSTR += "," & READER("tb1_H056I")
                    OUTSTR += "," & READER("tb1_H057I")
                    OUTSTR += "," & READER("tb1_H058I")
                    OUTSTR += "," & READER("tb1_H059I")
                    OUTSTR += "," & READER("tb1_H060I")

                    objWriter.WriteLine(CNM_CUT(OUTSTR))

                    OUTCNT += 1
                Loop
            End If

            ' The writer is closed here and fileopen is cleared so the Finally block does not
            ' close it a second time.
            objWriter.Close()
            fileopen = False

            ' Exit Try leaves the block normally, so only the Finally cleanup runs next.
            Exit Try

        Catch ex As Exception
            OUTCNT = 0
            ' The message is prefixed with the method name, and the original exception is kept as
            ' InnerException for callers.
            Throw New Exception("基23F2CSV出力 " & ex.Message, ex)
        Finally
            If fileopen Then
                objWriter.Close()
            End If

            ' This also runs after a failure, which sets OUTCNT to 0. With no data rows, or after a
            ' failure, the file is deleted, even though the header was written; otherwise this
            ' call's row count is added to the running CHKCNT.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If

            ' The reader is disposed in Finally so it is released on both the success path and the
            ' failure path.
            If READER IsNot Nothing Then
                READER.Dispose()
            End If
        End Try

        ' Execution reaches this point only when no exception was thrown, so the function returns
        ' True even when zero rows were written and the file was deleted.
        retValue = True
        基23F2CSV出力 = retValue
    End Function


End Class
