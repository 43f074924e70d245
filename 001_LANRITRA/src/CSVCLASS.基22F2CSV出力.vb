' Exports rows of table 様式22HF2 for one year and prefecture to a Shift_JIS (code page 932) CSV
' file at pPATH. The rows come from one insurer, or from every insurer whose master row has SEL=1.
' A quoted header is written first, then one line per row from the query, in the same column
' order. Each line adds the insurer name found in 保険者マスタ. The shared counter OUTCNT decides at the
' end whether the file is kept and added to CHKCNT or deleted. Errors are rethrown with the method
' name in front.
Option Strict Off
Imports Microsoft.VisualBasic
Imports System
Imports System.IO
Imports System.Text
Imports System.Data.Odbc
Partial Public Class CSVCLASS

    '------------------------------------------------------------------------------------------------
    '   CSV出力
    '------------------------------------------------------------------------------------------------

    Public Function 基22F2CSV出力(ByVal g選択 As Integer, ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim SelSQL As String

        ' Stays Nothing if an exception happens before the query runs, so Finally checks it before
        ' disposing.
        Dim DBDR As OdbcDataReader

        Dim w As String = ""
        ' True while the writer is open and not yet closed, so Finally closes it only once.
        Dim F As Boolean = False
        SelSQL = ""

        SelSQL = "select "
        SelSQL += " tb1.年度 As tb1_年度"
        SelSQL += ",tb1.都道府県番号 As tb1_都道府県番号"
        SelSQL += ",tb1.保険者番号 As tb1_保険者番号"
        SelSQL += ",tb1.H001 As tb1_H001"
        SelSQL += ",tb1.H01001 As tb1_H01001"
        SelSQL += ",tb1.H05601 As tb1_H05601"
        SelSQL += ",tb1.H05701 As tb1_H05701"
        SelSQL += ",tb1.H05801 As tb1_H05801"
        SelSQL += ",tb1.H05901 As tb1_H05901"
        SelSQL += ",tb1.H06001 As tb1_H06001"
        SelSQL += ",tb1.H01002 As tb1_H01002"
        SelSQL += ",tb1.H05602 As tb1_H05602"
        SelSQL += ",tb1.H05702 As tb1_H05702"
        SelSQL += ",tb1.H05802 As tb1_H05802"
        SelSQL += ",tb1.H05902 As tb1_H05902"
        SelSQL += ",tb1.H06002 As tb1_H06002"
        SelSQL += ",tb1.H01003 As tb1_H01003"
        SelSQL += ",tb1.H05603 As tb1_H05603"
        SelSQL += ",tb1.H05703 As tb1_H05703"
        SelSQL += ",tb1.H05803 As tb1_H05803"
        SelSQL += ",tb1.H05903 As tb1_H05903"
        SelSQL += ",tb1.H06003 As tb1_H06003"
        SelSQL += ",tb1.H01004 As tb1_H01004"
        SelSQL += ",tb1.H05604 As tb1_H05604"
        SelSQL += ",tb1.H05704 As tb1_H05704"
        SelSQL += ",tb1.H05804 As tb1_H05804"
        SelSQL += ",tb1.H05904 As tb1_H05904"
        SelSQL += ",tb1.H06004 As tb1_H06004"
        SelSQL += ",tb1.H056I As tb1_H056I"
        SelSQL += ",tb1.H057I As tb1_H057I"
        SelSQL += ",tb1.H058I As tb1_H058I"
        SelSQL += ",tb1.H059I As tb1_H059I"
        SelSQL += ",tb1.H060I As tb1_H060I"

        SelSQL += " from 様式22HF2 As tb1 "


        ' g選択 chooses the filter. With 0, only the row whose 保険者番号 equals Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        ' matches. With 1, every insurer whose 保険者マスタ SEL is 1 matches. Any other value matches
        ' nothing. The year is quoted with its single quotes doubled. The numbers pass through
        ' Val, so "13" becomes 13 and text that is not a number becomes 0.
        SelSQL += " where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" &
                  "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "" &
                  "   and   ((" & g選択 & "=0   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ) & ")" &
                  "  or  (" & g選択 & "=1 and   " &
                  "(select SEL from 保険者マスタ where TCD=tb1.都道府県番号   and   HCD=tb1.保険者番号)=1)) "

        ' Rows come out in the same key order as the first three CSV columns.
        SelSQL += " ORDER BY tb1.年度 ASC , tb1.都道府県番号 ASC , tb1.保険者番号 ASC "


        基22F2CSV出力 = False

        ' False overwrites any existing file instead of appending to it.
        Dim SR As New StreamWriter(pPATH, False, System.Text.Encoding.GetEncoding(932))

        F = True
        Try

            Const クォーテーション = """"

            w = ""

            w = ""
            w = w & クォーテーション & "年度" & クォーテーション
            w = w & "," & クォーテーション & "都道府県番号" & クォーテーション
            w = w & "," & クォーテーション & "市町村番号" & クォーテーション
            w = w & "," & クォーテーション & "市町村名" & クォーテーション
            ' The header has 34 columns. #050, #050A, #050B and #050C take the text fields H01001
            ' to H01004, and the next five columns of each group take H056xx to H060xx.
            w = w & "," & クォーテーション & "#001" & クォーテーション

            w = w & "," & クォーテーション & "#050" & クォーテーション
            w = w & "," & クォーテーション & "#056" & クォーテーション
            w = w & "," & クォーテーション & "#057" & クォーテーション
            w = w & "," & クォーテーション & "#058" & クォーテーション
            w = w & "," & クォーテーション & "#059" & クォーテーション
            w = w & "," & クォーテーション & "#060" & クォーテーション
            w = w & "," & クォーテーション & "#050A" & クォーテーション
            w = w & "," & クォーテーション & "#056A" & クォーテーション
            w = w & "," & クォーテーション & "#057A" & クォーテーション
            w = w & "," & クォーテーション & "#058A" & クォーテーション
            w = w & "," & クォーテーション & "#059A" & クォーテーション
            w = w & "," & クォーテーション & "#060A" & クォーテーション
            w = w & "," & クォーテーション & "#050B" & クォーテーション
            w = w & "," & クォーテーション & "#056B" & クォーテーション
            w = w & "," & クォーテーション & "#057B" & クォーテーション
            w = w & "," & クォーテーション & "#058B" & クォーテーション
            w = w & "," & クォーテーション & "#059B" & クォーテーション
            w = w & "," & クォーテーション & "#060B" & クォーテーション
            w = w & "," & クォーテーション & "#050C" & クォーテーション
            w = w & "," & クォーテーション & "#056C" & クォーテーション
            w = w & "," & クォーテーション & "#057C" & クォーテーション
            w = w & "," & クォーテーション & "#058C" & クォーテーション
            w = w & "," & クォーテーション & "#059C" & クォーテーション
            w = w & "," & クォーテーション & "#060C" & クォーテーション
            w = w & "," & クォーテーション & "#056I" & クォーテーション
            w = w & "," & クォーテーション & "#057I" & クォーテーション
            w = w & "," & クォーテーション & "#058I" & クォーテーション
            w = w & "," & クォーテーション & "#059I" & クォーテーション
            w = w & "," & クォーテーション & "#060I" & クォーテーション


            SR.WriteLine(w)

            OUTCNT = 0

            ' The query runs only after the header is written. If it fails, the file holds just
            ' the header, and Finally deletes it because OUTCNT is 0.
            DBDR = DBC.ExecuteSql2(SelSQL)

            If DBDR.HasRows Then

                While DBDR.Read

                    Dim アクセス年月 As Date

                    アクセス年月 = DBDR("tb1_年度")

                    w = ""

                    ' The year is passed to GetWareki2 with the format "ggJJ年度" and wrapped in
                    ' quotes.
                    w = w & クォーテーション & GetWareki2(CStr(DBDR("tb1_年度")), "ggJJ年度") & クォーテーション
                    ' Codes are zero-padded. A prefecture 1 becomes "01", and insurer 7 becomes
                    ' "007".
                    w = w & "," & Val(DBDR("tb1_都道府県番号")).ToString("00")
                    w = w & "," & Val(DBDR("tb1_保険者番号")).ToString("000")
                    ' The insurer name is fetched with one Refer call per row, using the row's own
                    ' TCD and HCD values.
                    w = w & "," & クォーテーション & Refer("保険者マスタ", "HNM", "TCD=" & DBDR("tb1_都道府県番号") & " AND " & "HCD" & "=" & DBDR("tb1_保険者番号")) & クォーテーション

                    ' Numeric columns are added unquoted and unformatted.
                    w += "," & DBDR("tb1_H001")
                    ' A text field that is not null and not empty is quoted with any inner quotes
                    ' doubled, so a"b becomes "a""b". A null or empty value gives an empty field.
                    ' Calling .Length on the late-bound value depends on Option Strict Off.
                    w += "," & IIf((Not IsDBNull(DBDR("tb1_H01001"))) AndAlso DBDR("tb1_H01001").Length > 0, クォーテーション & Replace(Convert.ToString(DBDR("tb1_H01001")), """", """""") & クォーテーション, "")

                    w += "," & DBDR("tb1_H05601")
                    w += "," & DBDR("tb1_H05701")
                    w += "," & DBDR("tb1_H05801")
                    w += "," & DBDR("tb1_H05901")
                    w += "," & DBDR("tb1_H06001")

                    w += "," & IIf((Not IsDBNull(DBDR("tb1_H01002"))) AndAlso DBDR("tb1_H01002").Length > 0, クォーテーション & Replace(Convert.ToString(DBDR("tb1_H01002")), """", """""") & クォーテーション, "")

                    w += "," & DBDR("tb1_H05602")
                    w += "," & DBDR("tb1_H05702")
                    w += "," & DBDR("tb1_H05802")
                    w += "," & DBDR("tb1_H05902")
                    w += "," & DBDR("tb1_H06002")

                    w += "," & IIf((Not IsDBNull(DBDR("tb1_H01003"))) AndAlso DBDR("tb1_H01003").Length > 0, クォーテーション & Replace(Convert.ToString(DBDR("tb1_H01003")), """", """""") & クォーテーション, "")

                    w += "," & DBDR("tb1_H05603")
                    w += "," & DBDR("tb1_H05703")
                    w += "," & DBDR("tb1_H05803")
                    w += "," & DBDR("tb1_H05903")
                    w += "," & DBDR("tb1_H06003")

                    w += "," & IIf((Not IsDBNull(DBDR("tb1_H01004"))) AndAlso DBDR("tb1_H01004").Length > 0, クォーテーション & Replace(Convert.ToString(DBDR("tb1_H01004")), """", """""") & クォーテーション, "")

                    w += "," & DBDR("tb1_H05604")
                    w += "," & DBDR("tb1_H05704")
                    w += "," & DBDR("tb1_H05804")
                    w += "," & DBDR("tb1_H05904")
                    w += "," & DBDR("tb1_H06004")


                    w += "," & DBDR("tb1_H056I")
                    w += "," & DBDR("tb1_H057I")
                    w += "," & DBDR("tb1_H058I")
                    w += "," & DBDR("tb1_H059I")
                    w += "," & DBDR("tb1_H060I")


                    ' CNM_CUT is applied only to data lines, not to the header line.
                    SR.WriteLine(CNM_CUT(w))

                    ' Only data lines are counted. This count decides in Finally whether the file
                    ' is kept.
                    OUTCNT += 1

                End While


            End If

            SR.Close()
            ' Clearing F after a successful close stops Finally from closing the writer again.
            F = False

        Catch ex As Exception
            OUTCNT = 0
            ' The original exception is kept as InnerException, and its message gets the method
            ' name in front.
            Throw New Exception("基22F2CSV出力 " & ex.Message, ex)
        Finally
            If F = True Then

                SR.Close()

            End If

            ' This also runs after an exception. A file with only the header is deleted, and no
            ' rows are added to CHKCNT. A failure sets OUTCNT to 0 in Catch, so a partly written
            ' file is deleted too and its rows are not counted.
            If OUTCNT = 0 And File.Exists(pPATH) = True Then
                File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If

            ' The reader is disposed on both success and failure.
            If DBDR IsNot Nothing Then
                DBDR.Dispose()
            End If
        End Try

        ' Success always returns True, and a failure throws instead, so False set earlier is never
        ' returned to the caller.
        Return True
    End Function

End Class
