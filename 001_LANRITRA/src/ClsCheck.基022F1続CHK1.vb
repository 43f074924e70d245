' Reads rows of 様式22HF1N for the current year and prefecture, joined to 様式22HF12N on year,
' prefecture and insurer number, and turns each row into one new column of the shared CHERRW
' array. OUTCNT is the shared counter, and each row is appended after whatever it already counts.
' Each column gets the key fields, pattern number 8 and a form label. It then gets checks laid out
' in four parallel bands: an item code at index n, the formatted value at n+84, the allowed-range
' text at n+168 and a ○/× verdict at n+252.
Option Explicit On
Imports Microsoft.Reporting.WebForms
Imports System.Data.SqlClient

Partial Public Class ClsCheck

    Public Function 基022F1続CHK1(g選択 As Integer) As Boolean
        Dim cn As System.Data.Odbc.OdbcDataReader = Nothing

        Dim SQLtxt As String = ""
        SQLtxt = "SELECT "
        SQLtxt = SQLtxt & " tb1.年度 As tb1_年度"
        SQLtxt = SQLtxt & ", tb1.都道府県番号 As tb1_都道府県番号"
        SQLtxt = SQLtxt & ", tb1.保険者番号 As tb1_保険者番号"
        SQLtxt = SQLtxt & ", tb1.H01001 As tb1_H01001"
        SQLtxt = SQLtxt & ", tb1.H04101 As tb1_H04101"
        SQLtxt = SQLtxt & ", tb1.H01002 As tb1_H01002"
        SQLtxt = SQLtxt & ", tb1.H04102 As tb1_H04102"
        SQLtxt = SQLtxt & ", tb1.H01003 As tb1_H01003"
        SQLtxt = SQLtxt & ", tb1.H04103 As tb1_H04103"
        SQLtxt = SQLtxt & ", tb1.H01004 As tb1_H01004"
        SQLtxt = SQLtxt & ", tb1.H04104 As tb1_H04104"
        SQLtxt = SQLtxt & ", tb1.H02201 As tb1_H02201"
        SQLtxt = SQLtxt & ", tb1.H02202 As tb1_H02202"
        SQLtxt = SQLtxt & ", tb1.H02203 As tb1_H02203"
        SQLtxt = SQLtxt & ", tb1.H02204 As tb1_H02204"
        SQLtxt = SQLtxt & ", tb1.H022I As tb1_H022I"
        SQLtxt = SQLtxt & ", tb1.H01101 As tb1_H01101"
        SQLtxt = SQLtxt & ", tb1.H01102 As tb1_H01102"
        SQLtxt = SQLtxt & ", tb1.H01103 As tb1_H01103"
        SQLtxt = SQLtxt & ", tb1.H01104 As tb1_H01104"
        SQLtxt = SQLtxt & ", tb1.H01201 As tb1_H01201"
        SQLtxt = SQLtxt & ", tb1.H01202 As tb1_H01202"
        SQLtxt = SQLtxt & ", tb1.H01203 As tb1_H01203"
        SQLtxt = SQLtxt & ", tb1.H01204 As tb1_H01204"
        SQLtxt = SQLtxt & ", tb1.H01301 As tb1_H01301"
        SQLtxt = SQLtxt & ", tb1.H01302 As tb1_H01302"
        SQLtxt = SQLtxt & ", tb1.H01303 As tb1_H01303"
        SQLtxt = SQLtxt & ", tb1.H01304 As tb1_H01304"

        SQLtxt = SQLtxt & ", tb2.H02301 As tb2_H02301"
        SQLtxt = SQLtxt & ", tb2.H05301 As tb2_H05301"
        SQLtxt = SQLtxt & ", tb2.H06301 As tb2_H06301"

        SQLtxt = SQLtxt & ", tb2.H02302 As tb2_H02302"
        SQLtxt = SQLtxt & ", tb2.H05302 As tb2_H05302"
        SQLtxt = SQLtxt & ", tb2.H06302 As tb2_H06302"

        SQLtxt = SQLtxt & ", tb2.H02303 As tb2_H02303"
        SQLtxt = SQLtxt & ", tb2.H05303 As tb2_H05303"
        SQLtxt = SQLtxt & ", tb2.H06303 As tb2_H06303"

        SQLtxt = SQLtxt & ", tb2.H02304 As tb2_H02304"
        SQLtxt = SQLtxt & ", tb2.H05304 As tb2_H05304"
        SQLtxt = SQLtxt & ", tb2.H06304 As tb2_H06304"

        SQLtxt = SQLtxt & " FROM 様式22HF1N As tb1 "
        SQLtxt = SQLtxt & " INNER JOIN 様式22HF12N As tb2"
        SQLtxt = SQLtxt & " On tb1.年度 =  tb2.年度 AND tb1.都道府県番号 =  tb2.都道府県番号 AND tb1.保険者番号 =  tb2.保険者番号"

        ' g選択 is written into the SQL as a literal. With 0 the text reads "(0=0 AND tb1.保険者番号=…)
        ' OR (0=1 AND …)", so only the insurer in gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ matches. With 1 only the second
        ' branch can hold, so every insurer whose 保険者マスタ row has SEL=1 matches. Any other value
        ' matches no rows.
        SQLtxt += " where tb1.年度='" & gﾈﾝﾄﾞ & "' AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() & " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString() & ") OR (" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "

        基022F1続CHK1 = False
        Try
            cn = dbj.ExecuteSql2(SQLtxt)
            ' With an empty result nothing is appended and OUTCNT stays unchanged.
            If cn.HasRows Then
                Do While cn.Read
                    Dim wymd As Date = cn("tb1_年度")

                    OUTCNT += 1
                    ' ReDim Preserve may only resize the last dimension. The first dimension stays
                    ' 0–400, and each row adds one column at index OUTCNT.
                    ReDim Preserve CHERRW(400, OUTCNT)

                    CHERRW(dc.年度, OUTCNT) = cn("tb1_年度")
                    CHERRW(dc.都道府県番号, OUTCNT) = cn("tb1_都道府県番号")
                    CHERRW(dc.保険者番号, OUTCNT) = cn("tb1_保険者番号")
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = 8

                    CHERRW(dc.様式名, OUTCNT) = "様式2-2附表(その1)続"

                    ' The item code appears only when the matching H0100x field is non-empty, but
                    ' the value, range and verdict are written regardless. Val reads leading
                    ' numeric text, so "2" gives 2 and "○", "5" gives "×", and non-numeric text
                    ' gives 0 and "×". The "#,0" format shows 1234 as "1,234".
                    CHERRW(5, OUTCNT) = If(cn("tb1_H01001") <> "", "K1F1001", "")
                    CHERRW(89, OUTCNT) = Val(cn("tb1_H04101")).ToString("#,0")
                    CHERRW(173, OUTCNT) = "｢1｣･｢2｣･｢3｣"
                    CHERRW(257, OUTCNT) = If(Val(cn("tb1_H04101")) = 1 Or Val(cn("tb1_H04101")) = 2 Or Val(cn("tb1_H04101")) = 3, "○", "×")

                    CHERRW(6, OUTCNT) = If(cn("tb1_H01002") <> "", "K1F1002", "")
                    CHERRW(90, OUTCNT) = Val(cn("tb1_H04102")).ToString("#,0")
                    CHERRW(174, OUTCNT) = "｢1｣･｢2｣･｢3｣"
                    CHERRW(258, OUTCNT) = If(Val(cn("tb1_H04102")) = 1 Or Val(cn("tb1_H04102")) = 2 Or Val(cn("tb1_H04102")) = 3, "○", "×")

                    CHERRW(7, OUTCNT) = If(cn("tb1_H01003") <> "", "K1F1003", "")
                    CHERRW(91, OUTCNT) = Val(cn("tb1_H04103")).ToString("#,0")
                    CHERRW(175, OUTCNT) = "｢1｣･｢2｣･｢3｣"
                    CHERRW(259, OUTCNT) = If(Val(cn("tb1_H04103")) = 1 Or Val(cn("tb1_H04103")) = 2 Or Val(cn("tb1_H04103")) = 3, "○", "×")

                    CHERRW(8, OUTCNT) = If(cn("tb1_H01004") <> "", "K1F1004", "")
                    CHERRW(92, OUTCNT) = Val(cn("tb1_H04104")).ToString("#,0")
                    CHERRW(176, OUTCNT) = "｢1｣･｢2｣･｢3｣"
                    CHERRW(260, OUTCNT) = If(Val(cn("tb1_H04104")) = 1 Or Val(cn("tb1_H04104")) = 2 Or Val(cn("tb1_H04104")) = 3, "○", "×")

                    ' These codes reuse the same H0100x emptiness tests as columns 5–8. The range
                    ' is inclusive: 100 gives "○" and 101 gives "×". Non-numeric text becomes 0
                    ' and passes. The displayed value is rounded but the test is not, so 100.4
                    ' shows "100" yet gets "×".
                    CHERRW(12, OUTCNT) = If(cn("tb1_H01001") <> "", "K1F1008", "")
                    CHERRW(96, OUTCNT) = Val(cn("tb1_H02201")).ToString("#,0")
                    CHERRW(180, OUTCNT) = "０　～ １００"
                    CHERRW(264, OUTCNT) = If(Val(cn("tb1_H02201")) >= 0 And Val(cn("tb1_H02201")) <= 100, "○", "×")

                    CHERRW(13, OUTCNT) = If(cn("tb1_H01002") <> "", "K1F1009", "")
                    CHERRW(97, OUTCNT) = Val(cn("tb1_H02202")).ToString("#,0")
                    CHERRW(181, OUTCNT) = "０　～ １００"
                    CHERRW(265, OUTCNT) = If(Val(cn("tb1_H02202")) >= 0 And Val(cn("tb1_H02202")) <= 100, "○", "×")

                    CHERRW(14, OUTCNT) = If(cn("tb1_H01003") <> "", "K1F1010", "")
                    CHERRW(98, OUTCNT) = Val(cn("tb1_H02203")).ToString("#,0")
                    CHERRW(182, OUTCNT) = "０　～ １００"
                    CHERRW(266, OUTCNT) = If(Val(cn("tb1_H02203")) >= 0 And Val(cn("tb1_H02203")) <= 100, "○", "×")

                    CHERRW(15, OUTCNT) = If(cn("tb1_H01004") <> "", "K1F1011", "")
                    CHERRW(99, OUTCNT) = Val(cn("tb1_H02204")).ToString("#,0")
                    CHERRW(183, OUTCNT) = "０　～ １００"
                    CHERRW(267, OUTCNT) = If(Val(cn("tb1_H02204")) >= 0 And Val(cn("tb1_H02204")) <= 100, "○", "×")

                    ' The total code is shown if any of the four H0100x fields is non-empty, and
                    ' H022I gets the same 0–100 test.
                    CHERRW(19, OUTCNT) = If(cn("tb1_H01001") <> "" Or cn("tb1_H01002") <> "" Or cn("tb1_H01003") <> "" Or cn("tb1_H01004") <> "", "K1F1015", "")
                    CHERRW(103, OUTCNT) = Val(cn("tb1_H022I")).ToString("#,0")
                    CHERRW(187, OUTCNT) = "０　～ １００"
                    CHERRW(271, OUTCNT) = If(Val(cn("tb1_H022I")) >= 0 And Val(cn("tb1_H022I")) <= 100, "○", "×")

                Loop
            End If
            ' Clearing cn after disposing keeps the Finally block from disposing it a second time.
            ' If an exception is thrown before this point, cn is still set and Finally disposes
            ' it.
            cn.Dispose()
            cn = Nothing

        Catch ex As Exception
            ' The method name is prefixed to the message and the original exception is kept as the
            ' inner exception. Callers learn of a failure only through this exception.
            Throw New Exception("基022F1続CHK1 " & ex.Message, ex)
        Finally
            If Not cn Is Nothing Then
                cn.Dispose()
            End If
        End Try

        ' True is returned whenever the method finishes, including when no rows matched. The
        ' earlier False is only the value before Return.
        Return True
    End Function

End Class
