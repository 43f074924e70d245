' Exports one year and one prefecture of the 様式24HF02N table to a CSV file in code page 932. It
' covers either a single insurer or every insurer whose 保険者マスタ SEL value is 1. The function builds
' the SELECT text, writes a fixed header line, then reads each row and turns it into one line.
' Each line gets the insurer name through Refer and passes through CNM_CUT before it is written.
' OUTCNT, shared with the class, counts written rows, and the Finally block uses it to either
' delete the file or add the count to CHKCNT.
Imports System.Data.SqlClient
Imports System.IO

Partial Public Class CSVCLASS

    ''' <summary>
    ''' g選択 picks the scope: 0 matches only pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, and 1 uses the master's SEL flag. Any
    ''' other value makes both OR branches false, so only the header is written and the file is then
    ''' deleted. A failure throws a wrapped exception instead of returning False.
    ''' </summary>
    Function 基24F2続CSV出力(ByVal g選択 As Integer, ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String,
                            ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim RS1 As Odbc.OdbcDataReader = Nothing
        Dim SELSQL As String = ""
        Dim rln As String = ""
        ' Set once the writer opens and cleared after the normal Close, so Finally closes the
        ' writer only when the Try body did not reach that Close.
        Dim fileOpened As Boolean = False

        'SELECT文の編集
        SELSQL = "select "
        SELSQL += " tb1.年度 As tb1_年度"
        SELSQL += ",tb1.都道府県番号 As tb1_都道府県番号"
        SELSQL += ",tb1.保険者番号 As tb1_保険者番号"
        SELSQL += ",tb1.H001 As tb1_H001"
        SELSQL += ",tb1.H01001 As tb1_H01001"
        SELSQL += ",tb1.H05601 As tb1_H05601"
        SELSQL += ",tb1.H06601 As tb1_H06601"
        SELSQL += ",tb1.H05701 As tb1_H05701"
        SELSQL += ",tb1.H05801 As tb1_H05801"
        SELSQL += ",tb1.H05901 As tb1_H05901"
        SELSQL += ",tb1.H06001 As tb1_H06001"
        SELSQL += ",tb1.H01002 As tb1_H01002"
        SELSQL += ",tb1.H05602 As tb1_H05602"
        SELSQL += ",tb1.H06602 As tb1_H06602"
        SELSQL += ",tb1.H05702 As tb1_H05702"
        SELSQL += ",tb1.H05802 As tb1_H05802"
        SELSQL += ",tb1.H05902 As tb1_H05902"
        SELSQL += ",tb1.H06002 As tb1_H06002"
        SELSQL += ",tb1.H01003 As tb1_H01003"
        SELSQL += ",tb1.H05603 As tb1_H05603"
        SELSQL += ",tb1.H06603 As tb1_H06603"
        SELSQL += ",tb1.H05703 As tb1_H05703"
        SELSQL += ",tb1.H05803 As tb1_H05803"
        SELSQL += ",tb1.H05903 As tb1_H05903"
        SELSQL += ",tb1.H06003 As tb1_H06003"
        SELSQL += ",tb1.H01004 As tb1_H01004"
        SELSQL += ",tb1.H05604 As tb1_H05604"
        SELSQL += ",tb1.H06604 As tb1_H06604"
        SELSQL += ",tb1.H05704 As tb1_H05704"
        SELSQL += ",tb1.H05804 As tb1_H05804"
        SELSQL += ",tb1.H05904 As tb1_H05904"
        SELSQL += ",tb1.H06004 As tb1_H06004"
        SELSQL += ",tb1.H056I As tb1_H056I"
        SELSQL += ",tb1.H066I As tb1_H066I"
        SELSQL += ",tb1.H057I As tb1_H057I"
        SELSQL += ",tb1.H058I As tb1_H058I"
        SELSQL += ",tb1.H059I As tb1_H059I"
        SELSQL += ",tb1.H060I As tb1_H060I"


        SELSQL += " from 様式24HF02N As tb1 "
        ' The year is quoted with single quotes doubled. Both numbers go through Val, so
        ' non-numeric text becomes 0. g選択 is inlined, so with 1 the clause reads (1=0 and ...) or
        ' (1=1 and (select SEL ...)=1).
        SELSQL += " where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   ((" & g選択 & "=0   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ) & ")  or  (" & g選択 & "=1 and   (select SEL from 保険者マスタ where TCD=tb1.都道府県番号   and   HCD=tb1.保険者番号)=1)) "
        SELSQL += " ORDER BY tb1.年度 ASC , tb1.都道府県番号 ASC , tb1.保険者番号 ASC "

        基24F2続CSV出力 = False
        ' Passing False to the writer overwrites any existing file instead of appending.
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)

        ' The file opens before Try, so an error here escapes unwrapped and the Finally cleanup
        ' never runs.
        Dim sw As New StreamWriter(pPATH, False, enc)
        fileOpened = True

        Try
            ''
            ''CSVへのヘッダー書き込み(TITLE)
            ''
            rln = ""
            ' The header has four key columns, then 35 data columns in the same order as the
            ' SELECT. Adding a column means changing the SELECT, this header and the row loop
            ' together.
            rln += """年度"""
            rln += ",""都道府県番号"""
            rln += ",""市町村番号"""
            rln += ",""市町村名"""

            rln += ",""#001"""
            rln += ",""#050"""
            rln += ",""#056"""
            rln += ",""#066"""
            rln += ",""#057"""
            rln += ",""#058"""
            rln += ",""#059"""
            rln += ",""#060"""
            rln += ",""#050A"""
            rln += ",""#056A"""
            rln += ",""#066A"""
            rln += ",""#057A"""
            rln += ",""#058A"""
            rln += ",""#059A"""
            rln += ",""#060A"""
            rln += ",""#050B"""
            rln += ",""#056B"""
            rln += ",""#066B"""
            rln += ",""#057B"""
            rln += ",""#058B"""
            rln += ",""#059B"""
            rln += ",""#060B"""
            rln += ",""#050C"""
            rln += ",""#056C"""
            rln += ",""#066C"""
            rln += ",""#057C"""
            rln += ",""#058C"""
            rln += ",""#059C"""
            rln += ",""#060C"""
            rln += ",""#056I"""
            rln += ",""#066I"""
            rln += ",""#057I"""
            rln += ",""#058I"""
            rln += ",""#059I"""
            rln += ",""#060I"""

            sw.WriteLine(rln)

            ' Resets the shared counter so the delete-or-add decision in Finally reflects only
            ' this file.
            OUTCNT = 0
            'SELECTの実行
            RS1 = DBC.ExecuteSql2(SELSQL)

            'CSVファイルへの書き込み
            If RS1.HasRows Then

                Do Until RS1.Read = False

                    ' CDate needs 年度 to convert to a date; a value that does not convert aborts
                    ' the whole export through the Catch.
                    Dim c年度 As Date = CDate(RS1("tb1_年度"))

                    rln = ""
                    rln += """" & GetWareki2(RS1("tb1_年度"), "ggJJ年度") & """"

                    ' Val then a format pads the numbers, so prefecture 7 becomes 07 and insurer
                    ' 12 becomes 012.
                    rln += "," & Val(RS1("tb1_都道府県番号")).ToString("00")
                    rln += "," & Val(RS1("tb1_保険者番号")).ToString("000")
                    ' Runs one extra master lookup per row to get the insurer name, keyed on the
                    ' raw prefecture and insurer numbers.
                    rln += ",""" & Refer("保険者マスタ", "HNM", "TCD=" & RS1("tb1_都道府県番号") & " AND " & "HCD" & "=" & RS1("tb1_保険者番号")) & """"
                    rln += "," & RS1("tb1_H001")
                    ' A text column is quoted with inner quotes doubled, so ab"c becomes "ab""c".
                    ' A null or empty value leaves the field empty.
                    rln += "," & If(Not IsDBNull(RS1("tb1_H01001")) AndAlso RS1("tb1_H01001").Length > 0, """" & Replace(CStr(RS1("tb1_H01001")), """", """""") & """", "")
                    rln += "," & RS1("tb1_H05601")
                    rln += "," & RS1("tb1_H06601")
                    rln += "," & RS1("tb1_H05701")
                    rln += "," & RS1("tb1_H05801")
                    rln += "," & RS1("tb1_H05901")
                    rln += "," & RS1("tb1_H06001")
                    rln += "," & If(Not IsDBNull(RS1("tb1_H01002")) AndAlso RS1("tb1_H01002").Length > 0, """" & Replace(CStr(RS1("tb1_H01002")), """", """""") & """", "")
                    rln += "," & RS1("tb1_H05602")
                    rln += "," & RS1("tb1_H06602")
                    rln += "," & RS1("tb1_H05702")
                    rln += "," & RS1("tb1_H05802")
                    rln += "," & RS1("tb1_H05902")
                    rln += "," & RS1("tb1_H06002")
                    rln += "," & If(Not IsDBNull(RS1("tb1_H01003")) AndAlso RS1("tb1_H01003").Length > 0, """" & Replace(CStr(RS1("tb1_H01003")), """", """""") & """", "")
                    rln += "," & RS1("tb1_H05603")
                    rln += "," & RS1("tb1_H06603")
                    rln += "," & RS1("tb1_H05703")
                    rln += "," & RS1("tb1_H05803")
                    rln += "," & RS1("tb1_H05903")
                    rln += "," & RS1("tb1_H06003")
                    rln += "," & If(Not IsDBNull(RS1("tb1_H01004")) AndAlso RS1("tb1_H01004").Length > 0, """" & Replace(CStr(RS1("tb1_H01004")), """", """""") & """", "")
                    rln += "," & RS1("tb1_H05604")
                    rln += "," & RS1("tb1_H06604")
                    rln += "," & RS1("tb1_H05704")
                    rln += "," & RS1("tb1_H05804")
                    rln += "," & RS1("tb1_H05904")
                    rln += "," & RS1("tb1_H06004")
                    rln += "," & RS1("tb1_H056I")
                    rln += "," & RS1("tb1_H066I")
                    rln += "," & RS1("tb1_H057I")
                    rln += "," & RS1("tb1_H058I")
                    rln += "," & RS1("tb1_H059I")
                    rln += "," & RS1("tb1_H060I")

                    sw.WriteLine(CNM_CUT(rln))
                    OUTCNT += 1

                Loop

            End If

            ' The normal Close flushes the buffered lines before Finally checks the file.
            sw.Close()
            fileOpened = False

        Catch ex As Exception
            OUTCNT = 0
            ' Zeroing OUTCNT makes Finally delete the partial file, and the inner exception keeps
            ' the original error.
            Throw New Exception("基24F2続CSV出力 " & ex.Message, ex)

        Finally
            If fileOpened Then
                sw.Close()
            End If
            ' Also runs after an error, which sets OUTCNT to 0. A header-only or partly written
            ' file is deleted; otherwise the written rows, e.g. 3, are added to CHKCNT.
            If OUTCNT = 0 And File.Exists(pPATH) Then
                File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            ' The reader is disposed last, after the file decision, and only when ExecuteSql2
            ' actually returned one.
            If RS1 IsNot Nothing Then
                RS1.Dispose()
            End If
        End Try

        基24F2続CSV出力 = True
    End Function





End Class
