' Checks that certain reported counts on form 2-4 (the continued sheet) do not exceed their
' totals. The method reads three tables joined on year, prefecture number and insurer number,
' limited to the current year and prefecture in the shared globals. Each result row adds one
' column to the shared array CHERRW and raises the shared counter OUTCNT. Rows from other checks
' stack up in the same array. Each check stores four cells: an item code at slot n, the left value
' at n+84, the right value at n+168 and a ○/× mark at n+252.
Imports System.Data.Odbc

Partial Public Class ClsCheck


    ' ****************************************************************
    ' * 所要時間　：　時間未定                                       *
    ' *　引数　：　g選択(0:選択された１行のみ、1:該当する都道府県内の全て） *
    ' *　戻値　：　True:正常終了、False:異常終了                    *
    ' *　機能　：　項目位置チェック                                  *
    ' ****************************************************************
    Public Function 基024F1続CHK4(ByVal g選択 As Integer) As Boolean
        ' The reader is declared before the Try so that the Finally block can dispose it if an
        ' exception leaves it open.
        Dim DRa As OdbcDataReader = Nothing
        Dim sSQL As String = ""

        ' The select list gives every column a table prefix, such as tb1_H01101, so that the
        ' reader below can fetch fields by alias without clashes between the three tables.
        sSQL = "SELECT "
        sSQL = sSQL & " tb1.年度 As tb1_年度"
        sSQL = sSQL & ", tb1.都道府県番号 As tb1_都道府県番号"
        sSQL = sSQL & ", tb1.保険者番号 As tb1_保険者番号"
        sSQL = sSQL & ", tb1.H01101 As tb1_H01101"
        sSQL = sSQL & ", tb1.H01201 As tb1_H01201"
        sSQL = sSQL & ", tb1.H01102 As tb1_H01102"
        sSQL = sSQL & ", tb1.H01202 As tb1_H01202"
        sSQL = sSQL & ", tb1.H01103 As tb1_H01103"
        sSQL = sSQL & ", tb1.H01203 As tb1_H01203"
        sSQL = sSQL & ", tb1.H01104 As tb1_H01104"
        sSQL = sSQL & ", tb1.H01204 As tb1_H01204"
        sSQL = sSQL & ", tb1.H01301 As tb1_H01301"
        sSQL = sSQL & ", tb1.H01701 As tb1_H01701"
        sSQL = sSQL & ", tb1.H01302 As tb1_H01302"
        sSQL = sSQL & ", tb1.H01702 As tb1_H01702"
        sSQL = sSQL & ", tb1.H01303 As tb1_H01303"
        sSQL = sSQL & ", tb1.H01703 As tb1_H01703"
        sSQL = sSQL & ", tb1.H01304 As tb1_H01304"
        sSQL = sSQL & ", tb1.H01704 As tb1_H01704"
        sSQL = sSQL & ", tb1.H01401 As tb1_H01401"
        sSQL = sSQL & ", tb1.H01801 As tb1_H01801"
        sSQL = sSQL & ", tb2.H02301 As tb2_H02301"
        sSQL = sSQL & ", tb2.H05301 As tb2_H05301"
        sSQL = sSQL & ", tb2.H06301 As tb2_H06301"
        sSQL = sSQL & ", tb2.H05701 As tb2_H05701"
        sSQL = sSQL & ", tb2.H02302 As tb2_H02302"
        sSQL = sSQL & ", tb2.H05302 As tb2_H05302"
        sSQL = sSQL & ", tb2.H06302 As tb2_H06302"
        sSQL = sSQL & ", tb2.H05702 As tb2_H05702"
        sSQL = sSQL & ", tb2.H02303 As tb2_H02303"
        sSQL = sSQL & ", tb2.H05303 As tb2_H05303"
        sSQL = sSQL & ", tb2.H06303 As tb2_H06303"
        sSQL = sSQL & ", tb2.H05703 As tb2_H05703"
        sSQL = sSQL & ", tb2.H02304 As tb2_H02304"
        sSQL = sSQL & ", tb2.H05304 As tb2_H05304"
        sSQL = sSQL & ", tb2.H06304 As tb2_H06304"
        sSQL = sSQL & ", tb2.H05704 As tb2_H05704"
        sSQL = sSQL & ", tb2.H02401 As tb2_H02401"
        sSQL = sSQL & ", tb2.H05401 As tb2_H05401"
        sSQL = sSQL & ", tb2.H06401 As tb2_H06401"
        sSQL = sSQL & ", tb2.H05801 As tb2_H05801"
        sSQL = sSQL & ", tb3.H09301 As tb3_H09301"
        sSQL = sSQL & ", tb3.H11301 As tb3_H11301"
        sSQL = sSQL & ", tb3.H09302 As tb3_H09302"
        sSQL = sSQL & ", tb3.H11302 As tb3_H11302"
        sSQL = sSQL & ", tb3.H09303 As tb3_H09303"
        sSQL = sSQL & ", tb3.H11303 As tb3_H11303"
        sSQL = sSQL & ", tb3.H09304 As tb3_H09304"
        sSQL = sSQL & ", tb3.H11304 As tb3_H11304"
        sSQL = sSQL & ", tb3.H09401 As tb3_H09401"
        sSQL = sSQL & ", tb3.H11401 As tb3_H11401"
        ' The inner joins return an insurer only when all three tables hold a row with the same
        ' year, prefecture number and insurer number. An insurer missing from any table produces
        ' no output.
        sSQL = sSQL & " FROM 様式24HF01N As tb1 "
        sSQL = sSQL & " INNER JOIN 様式24HF012N As tb2 On tb1.年度 =  tb2.年度 AND tb1.都道府県番号 =  tb2.都道府県番号 AND tb1.保険者番号 =  tb2.保険者番号"
        sSQL = sSQL & " INNER JOIN 様式24HF013N As tb3 On tb1.年度 =  tb3.年度 AND tb1.都道府県番号 =  tb3.都道府県番号 AND tb1.保険者番号 =  tb3.保険者番号"
        ' g選択 is written into the SQL as a literal, so the database picks the branch. With 0, the
        ' clause reads "0=0 AND 保険者番号=gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ", which keeps one insurer. With 1, the first
        ' branch is false and the clause keeps every insurer whose SEL in 保険者マスタ is 1. Any other
        ' value matches no rows. The year is quoted as text; the prefecture and insurer numbers
        ' are not quoted.
        sSQL = sSQL _
            & " where " _
            & "tb1.年度='" & gﾈﾝﾄﾞ & "' AND " _
            & "tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " AND " _
            & "((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") OR " _
            & "(" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "

        基024F1続CHK4 = False
        Try

            ' dbj.ExecuteSql2 runs the query and returns an open reader, which this method must
            ' dispose.
            DRa = dbj.ExecuteSql2(sSQL)
            If DRa.HasRows Then
                Do Until Not DRa.Read
                    Dim hdate As Date = DRa("tb1_年度")

                    ' OUTCNT is raised before the resize, so this row's column index is the new
                    ' count. For example, 5 becomes 6, and the array grows to hold column 6.
                    OUTCNT += 1
                    ' ReDim Preserve can only grow the last dimension, so each output row is a
                    ' column. The first dimension stays fixed at slots 0 to 400, and earlier
                    ' columns are kept.
                    ReDim Preserve CHERRW(400, OUTCNT)

                    ' The key fields sit at the slots named by dc. Other code can then tell which
                    ' year, prefecture and insurer a column belongs to.
                    CHERRW(dc.年度, OUTCNT) = DRa("tb1_年度")
                    CHERRW(dc.都道府県番号, OUTCNT) = DRa("tb1_都道府県番号")
                    CHERRW(dc.保険者番号, OUTCNT) = DRa("tb1_保険者番号")
                    ' The pattern number and form name mark which check produced this column.
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = idCHKKBN.基024F1続
                    CHERRW(dc.様式名, OUTCNT) = "様式2-4附表(その1)続"

                    ' Slot layout for each check: the code goes at 10, its left value at 10+84=94,
                    ' its right value at 10+168=178, and the mark at 10+252=262.
                    CHERRW(10, OUTCNT) = "K1F1156"
                    ' Val turns the field into a Double, and "#,0" formats it with thousands
                    ' separators and no decimals. For example, 12345 becomes "12,345".
                    CHERRW(94, OUTCNT) = Val(DRa("tb1_H01101")).ToString("#,0")
                    CHERRW(178, OUTCNT) = Val(DRa("tb1_H01201")).ToString("#,0")
                    ' The mark compares the raw reader values, not the formatted text. It is ○
                    ' when the left value is less than or equal to the right value, and ×
                    ' otherwise.
                    CHERRW(262, OUTCNT) = If(DRa("tb1_H01101") <= DRa("tb1_H01201"), "○", "×")
                    CHERRW(12, OUTCNT) = "K1F1158"
                    CHERRW(96, OUTCNT) = Val(DRa("tb1_H01102")).ToString("#,0")
                    CHERRW(180, OUTCNT) = Val(DRa("tb1_H01202")).ToString("#,0")
                    CHERRW(264, OUTCNT) = If(DRa("tb1_H01102") <= DRa("tb1_H01202"), "○", "×")
                    CHERRW(14, OUTCNT) = "K1F1160"
                    CHERRW(98, OUTCNT) = Val(DRa("tb1_H01103")).ToString("#,0")
                    CHERRW(182, OUTCNT) = Val(DRa("tb1_H01203")).ToString("#,0")
                    CHERRW(266, OUTCNT) = If(DRa("tb1_H01103") <= DRa("tb1_H01203"), "○", "×")
                    CHERRW(16, OUTCNT) = "K1F1162"
                    CHERRW(100, OUTCNT) = Val(DRa("tb1_H01104")).ToString("#,0")
                    CHERRW(184, OUTCNT) = Val(DRa("tb1_H01204")).ToString("#,0")
                    CHERRW(268, OUTCNT) = If(DRa("tb1_H01104") <= DRa("tb1_H01204"), "○", "×")

                    ' From here on, the left side is a sum of three fields across the tables,
                    ' compared with one total field. The pairs alternate: tb1+tb2+tb3 fields
                    ' against a tb1 total, then two tb2 fields plus a tb3 field against a tb2
                    ' total. For example, 3+4+5=12 against a total of 12 gives ○, and against 11
                    ' gives ×.
                    CHERRW(24, OUTCNT) = "K1F1170"
                    ' The three reader values are added first, and Val is applied to the sum.
                    CHERRW(108, OUTCNT) = Val(DRa("tb1_H01301") + DRa("tb2_H02301") + DRa("tb3_H09301")).ToString("#,0")
                    CHERRW(192, OUTCNT) = Val(DRa("tb1_H01701")).ToString("#,0")
                    CHERRW(276, OUTCNT) = If(DRa("tb1_H01301") + DRa("tb2_H02301") + DRa("tb3_H09301") <= DRa("tb1_H01701"), "○", "×")
                    CHERRW(26, OUTCNT) = "K1F1172"
                    CHERRW(110, OUTCNT) = Val(DRa("tb2_H05301") + DRa("tb2_H06301") + DRa("tb3_H11301")).ToString("#,0")
                    CHERRW(194, OUTCNT) = Val(DRa("tb2_H05701")).ToString("#,0")
                    CHERRW(278, OUTCNT) = If(DRa("tb2_H05301") + DRa("tb2_H06301") + DRa("tb3_H11301") <= DRa("tb2_H05701"), "○", "×")
                    CHERRW(28, OUTCNT) = "K1F1174"
                    CHERRW(112, OUTCNT) = Val(DRa("tb1_H01302") + DRa("tb2_H02302") + DRa("tb3_H09302")).ToString("#,0")
                    CHERRW(196, OUTCNT) = Val(DRa("tb1_H01702")).ToString("#,0")
                    CHERRW(280, OUTCNT) = If(DRa("tb1_H01302") + DRa("tb2_H02302") + DRa("tb3_H09302") <= DRa("tb1_H01702"), "○", "×")
                    CHERRW(30, OUTCNT) = "K1F1176"
                    CHERRW(114, OUTCNT) = Val(DRa("tb2_H05302") + DRa("tb2_H06302") + DRa("tb3_H11302")).ToString("#,0")
                    CHERRW(198, OUTCNT) = Val(DRa("tb2_H05702")).ToString("#,0")
                    CHERRW(282, OUTCNT) = If(DRa("tb2_H05302") + DRa("tb2_H06302") + DRa("tb3_H11302") <= DRa("tb2_H05702"), "○", "×")
                    CHERRW(32, OUTCNT) = "K1F1178"
                    CHERRW(116, OUTCNT) = Val(DRa("tb1_H01303") + DRa("tb2_H02303") + DRa("tb3_H09303")).ToString("#,0")
                    CHERRW(200, OUTCNT) = Val(DRa("tb1_H01703")).ToString("#,0")
                    CHERRW(284, OUTCNT) = If(DRa("tb1_H01303") + DRa("tb2_H02303") + DRa("tb3_H09303") <= DRa("tb1_H01703"), "○", "×")
                    CHERRW(34, OUTCNT) = "K1F1180"
                    CHERRW(118, OUTCNT) = Val(DRa("tb2_H05303") + DRa("tb2_H06303") + DRa("tb3_H11303")).ToString("#,0")
                    CHERRW(202, OUTCNT) = Val(DRa("tb2_H05703")).ToString("#,0")
                    CHERRW(286, OUTCNT) = If(DRa("tb2_H05303") + DRa("tb2_H06303") + DRa("tb3_H11303") <= DRa("tb2_H05703"), "○", "×")
                    CHERRW(36, OUTCNT) = "K1F1182"
                    CHERRW(120, OUTCNT) = Val(DRa("tb1_H01304") + DRa("tb2_H02304") + DRa("tb3_H09304")).ToString("#,0")
                    CHERRW(204, OUTCNT) = Val(DRa("tb1_H01704")).ToString("#,0")
                    CHERRW(288, OUTCNT) = If(DRa("tb1_H01304") + DRa("tb2_H02304") + DRa("tb3_H09304") <= DRa("tb1_H01704"), "○", "×")
                    CHERRW(38, OUTCNT) = "K1F1184"
                    CHERRW(122, OUTCNT) = Val(DRa("tb2_H05304") + DRa("tb2_H06304") + DRa("tb3_H11304")).ToString("#,0")
                    CHERRW(206, OUTCNT) = Val(DRa("tb2_H05704")).ToString("#,0")
                    CHERRW(290, OUTCNT) = If(DRa("tb2_H05304") + DRa("tb2_H06304") + DRa("tb3_H11304") <= DRa("tb2_H05704"), "○", "×")

                    ' Slots 40 to 50 and their offset slots are not written by this method; the
                    ' last pair uses 52 and 54.
                    CHERRW(52, OUTCNT) = "K1F1198"
                    CHERRW(136, OUTCNT) = Val(DRa("tb1_H01401") + DRa("tb2_H02401") + DRa("tb3_H09401")).ToString("#,0")
                    CHERRW(220, OUTCNT) = Val(DRa("tb1_H01801")).ToString("#,0")
                    CHERRW(304, OUTCNT) = If(DRa("tb1_H01401") + DRa("tb2_H02401") + DRa("tb3_H09401") <= DRa("tb1_H01801"), "○", "×")
                    CHERRW(54, OUTCNT) = "K1F1200"
                    CHERRW(138, OUTCNT) = Val(DRa("tb2_H05401") + DRa("tb2_H06401") + DRa("tb3_H11401")).ToString("#,0")
                    CHERRW(222, OUTCNT) = Val(DRa("tb2_H05801")).ToString("#,0")
                    CHERRW(306, OUTCNT) = If(DRa("tb2_H05401") + DRa("tb2_H06401") + DRa("tb3_H11401") <= DRa("tb2_H05801"), "○", "×")

                Loop
            End If
            ' The reader is disposed on the normal path and set to Nothing, so the Finally block
            ' does not dispose it a second time.
            DRa.Dispose()
            DRa = Nothing

        Catch ex As Exception
            ' The exception is rethrown with the method name in front of its message, and the
            ' original is kept as the inner exception. A failure therefore ends the call instead
            ' of returning.
            Throw New Exception("基024F1続CHK4 " & ex.Message, ex)
        Finally
            ' This runs only when an exception skipped the normal dispose, so the reader is still
            ' open here.
            If DRa IsNot Nothing Then
                DRa.Dispose()
            End If
        End Try

        '正常終了
        基024F1続CHK4 = True

    End Function

End Class
