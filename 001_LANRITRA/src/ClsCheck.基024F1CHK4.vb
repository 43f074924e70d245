Partial Public Class ClsCheck

    '様式2-4附表(その1)：基023F1CHK4 と同じ 14 の比較を 様式24HF01・様式24HF012 で行う（コード K1F1156～K1F1200）
    Public Function 基024F1CHK4(g選択 As Integer) As Boolean

        Const APN As String = "基024F1CHK4"

        ' Adds one row per matched insurer holding 14 checks. A check passes when its first figure
        ' is not greater than its second. It returns True whenever it finishes, so a failure shows
        ' only as an exception.
        Dim adr As OdbcDataReader = Nothing
        Dim SQL As String = ""
        SQL = "SELECT "
        SQL += " tb1.年度 As tb1_年度"
        SQL += ", tb1.都道府県番号 As tb1_都道府県番号"
        SQL += ", tb1.保険者番号 As tb1_保険者番号"
        SQL += ", tb1.H01101 As tb1_H01101"
        SQL += ", tb1.H01201 As tb1_H01201"
        SQL += ", tb1.H01102 As tb1_H01102"
        SQL += ", tb1.H01202 As tb1_H01202"
        SQL += ", tb1.H01103 As tb1_H01103"
        SQL += ", tb1.H01203 As tb1_H01203"
        SQL += ", tb1.H01104 As tb1_H01104"
        SQL += ", tb1.H01204 As tb1_H01204"
        SQL += ", tb1.H01301 As tb1_H01301"
        SQL += ", tb1.H01701 As tb1_H01701"
        SQL += ", tb1.H01302 As tb1_H01302"
        SQL += ", tb1.H01702 As tb1_H01702"
        SQL += ", tb1.H01303 As tb1_H01303"
        SQL += ", tb1.H01703 As tb1_H01703"
        SQL += ", tb1.H01304 As tb1_H01304"
        SQL += ", tb1.H01704 As tb1_H01704"
        SQL += ", tb1.H01401 As tb1_H01401"
        SQL += ", tb1.H01801 As tb1_H01801"
        SQL += ", tb2.H05301 As tb2_H05301"
        SQL += ", tb2.H05701 As tb2_H05701"
        SQL += ", tb2.H05302 As tb2_H05302"
        SQL += ", tb2.H05702 As tb2_H05702"
        SQL += ", tb2.H05303 As tb2_H05303"
        SQL += ", tb2.H05703 As tb2_H05703"
        SQL += ", tb2.H05304 As tb2_H05304"
        SQL += ", tb2.H05704 As tb2_H05704"
        SQL += ", tb2.H05401 As tb2_H05401"
        SQL += ", tb2.H05801 As tb2_H05801"
        SQL += " FROM 様式24HF01 As tb1 "
        ' Inner join: an insurer present in only one of the two tables gets no row and is not
        ' checked.
        SQL += " INNER JOIN 様式24HF012 As tb2 On tb1.年度 =  tb2.年度 AND tb1.都道府県番号 =  tb2.都道府県番号 AND tb1.保険者番号 =  tb2.保険者番号"
        ' With g選択 0 only gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ is checked. With 1, every insurer of the prefecture whose
        ' master entry has SEL=1 is checked, and an insurer without a master entry is skipped. Any
        ' other value matches nothing and adds no rows. gﾈﾝﾄﾞ is turned into text with the current
        ' culture's date format before being quoted.
        SQL &= " where " &
            "tb1.年度='" & gﾈﾝﾄﾞ & "'" &
            " AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString &
            " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") OR (" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "
        Try
            adr = dbj.ExecuteSql2(SQL)
            If adr.HasRows Then
                Do Until adr.Read = False
                    Dim 年度 As Date = adr("tb1_年度")
                    ' Incremented before the ReDim, so the first row written is the old count plus
                    ' one and row 0 is never filled here.
                    OUTCNT += 1
                    ' Each row copies the whole grid into a new one of 401 slots by OUTCNT+1 rows.
                    ReDim Preserve CHERRW(400, OUTCNT)
                    CHERRW(dc.年度, OUTCNT) = adr("tb1_年度")
                    CHERRW(dc.都道府県番号, OUTCNT) = adr("tb1_都道府県番号")
                    CHERRW(dc.保険者番号, OUTCNT) = adr("tb1_保険者番号")
                    ' Slots 3 and 4 hold the same fixed values for every row written by both
                    ' methods.
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = 19
                    CHERRW(dc.様式名, OUTCNT) = "様式2-4附表(その1)"
                    ' First check: label in slot 10, figures in 94 and 178 (10+84, 10+168), mark
                    ' in 262 (10+252).
                    CHERRW(10, OUTCNT) = "K1F1156"
                    ' "#,0" groups thousands and shows no decimals, rounding the Double from Val,
                    ' so 1234567.6 is shown as "1,234,568".
                    CHERRW(94, OUTCNT) = Val(adr("tb1_H01101")).ToString("#,0")
                    CHERRW(178, OUTCNT) = Val(adr("tb1_H01201")).ToString("#,0")
                    ' The mark compares the raw column values, not the Val results. Equal figures
                    ' pass, so 500 against 500 gives ○.
                    CHERRW(262, OUTCNT) = If(adr("tb1_H01101") <= adr("tb1_H01201"), "○", "×")
                    CHERRW(12, OUTCNT) = "K1F1158"
                    CHERRW(96, OUTCNT) = Val(adr("tb1_H01102")).ToString("#,0")
                    CHERRW(180, OUTCNT) = Val(adr("tb1_H01202")).ToString("#,0")
                    CHERRW(264, OUTCNT) = If(adr("tb1_H01102") <= adr("tb1_H01202"), "○", "×")
                    CHERRW(14, OUTCNT) = "K1F1160"
                    CHERRW(98, OUTCNT) = Val(adr("tb1_H01103")).ToString("#,0")
                    CHERRW(182, OUTCNT) = Val(adr("tb1_H01203")).ToString("#,0")
                    CHERRW(266, OUTCNT) = If(adr("tb1_H01103") <= adr("tb1_H01203"), "○", "×")
                    CHERRW(16, OUTCNT) = "K1F1162"
                    CHERRW(100, OUTCNT) = Val(adr("tb1_H01104")).ToString("#,0")
                    CHERRW(184, OUTCNT) = Val(adr("tb1_H01204")).ToString("#,0")
                    CHERRW(268, OUTCNT) = If(adr("tb1_H01104") <= adr("tb1_H01204"), "○", "×")
                    CHERRW(24, OUTCNT) = "K1F1170"
                    CHERRW(108, OUTCNT) = Val(adr("tb1_H01301")).ToString("#,0")
                    CHERRW(192, OUTCNT) = Val(adr("tb1_H01701")).ToString("#,0")
                    CHERRW(276, OUTCNT) = If(adr("tb1_H01301") <= adr("tb1_H01701"), "○", "×")
                    CHERRW(26, OUTCNT) = "K1F1172"
                    ' Checks alternate between the two joined tables. Slots step by 2, so a row
                    ' keeps room between checks.
                    CHERRW(110, OUTCNT) = Val(adr("tb2_H05301")).ToString("#,0")
                    CHERRW(194, OUTCNT) = Val(adr("tb2_H05701")).ToString("#,0")
                    CHERRW(278, OUTCNT) = If(adr("tb2_H05301") <= adr("tb2_H05701"), "○", "×")
                    CHERRW(28, OUTCNT) = "K1F1174"
                    CHERRW(112, OUTCNT) = Val(adr("tb1_H01302")).ToString("#,0")
                    CHERRW(196, OUTCNT) = Val(adr("tb1_H01702")).ToString("#,0")
                    CHERRW(280, OUTCNT) = If(adr("tb1_H01302") <= adr("tb1_H01702"), "○", "×")
                    CHERRW(30, OUTCNT) = "K1F1176"
                    CHERRW(114, OUTCNT) = Val(adr("tb2_H05302")).ToString("#,0")
                    CHERRW(198, OUTCNT) = Val(adr("tb2_H05702")).ToString("#,0")
                    CHERRW(282, OUTCNT) = If(adr("tb2_H05302") <= adr("tb2_H05702"), "○", "×")
                    CHERRW(32, OUTCNT) = "K1F1178"
                    CHERRW(116, OUTCNT) = Val(adr("tb1_H01303")).ToString("#,0")
                    CHERRW(200, OUTCNT) = Val(adr("tb1_H01703")).ToString("#,0")
                    CHERRW(284, OUTCNT) = If(adr("tb1_H01303") <= adr("tb1_H01703"), "○", "×")
                    CHERRW(34, OUTCNT) = "K1F1180"
                    CHERRW(118, OUTCNT) = Val(adr("tb2_H05303")).ToString("#,0")
                    CHERRW(202, OUTCNT) = Val(adr("tb2_H05703")).ToString("#,0")
                    CHERRW(286, OUTCNT) = If(adr("tb2_H05303") <= adr("tb2_H05703"), "○", "×")
                    CHERRW(36, OUTCNT) = "K1F1182"
                    CHERRW(120, OUTCNT) = Val(adr("tb1_H01304")).ToString("#,0")
                    CHERRW(204, OUTCNT) = Val(adr("tb1_H01704")).ToString("#,0")
                    CHERRW(288, OUTCNT) = If(adr("tb1_H01304") <= adr("tb1_H01704"), "○", "×")
                    CHERRW(38, OUTCNT) = "K1F1184"
                    CHERRW(122, OUTCNT) = Val(adr("tb2_H05304")).ToString("#,0")
                    CHERRW(206, OUTCNT) = Val(adr("tb2_H05704")).ToString("#,0")
                    CHERRW(290, OUTCNT) = If(adr("tb2_H05304") <= adr("tb2_H05704"), "○", "×")
                    CHERRW(52, OUTCNT) = "K1F1198"
                    CHERRW(136, OUTCNT) = Val(adr("tb1_H01401")).ToString("#,0")
                    CHERRW(220, OUTCNT) = Val(adr("tb1_H01801")).ToString("#,0")
                    CHERRW(304, OUTCNT) = If(adr("tb1_H01401") <= adr("tb1_H01801"), "○", "×")
                    CHERRW(54, OUTCNT) = "K1F1200"
                    CHERRW(138, OUTCNT) = Val(adr("tb2_H05401")).ToString("#,0")
                    CHERRW(222, OUTCNT) = Val(adr("tb2_H05801")).ToString("#,0")
                    CHERRW(306, OUTCNT) = If(adr("tb2_H05401") <= adr("tb2_H05801"), "○", "×")
                Loop
            End If
            ' Disposed and cleared here so Finally does not dispose it a second time. Finally
            ' covers the exception path.
            adr.Dispose()
            adr = Nothing

        Catch ex As Exception
            ' Prefixes the method name and keeps the original as the inner exception so the caller
            ' can see which check failed.
            Throw New Exception(APN & " " & ex.Message, ex) 'データチェック処理でエラーが発生しました。
        Finally
            If Not adr Is Nothing Then
                adr.Dispose()
                adr = Nothing
            End If
        End Try

        ' Reached with no rows too. OUTCNT and CHERRW are then left unchanged.
        Return True

    End Function

End Class
