' Cross-checks figures across three joined form tables and appends one result entry per matching
' record to the CHERRW grid. The query joins the tables on year, prefecture number and insurer
' number, and filters by the globals gﾈﾝﾄﾞ and gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ. Each record read raises OUTCNT and
' fills a new column of CHERRW with key fields, a fixed pattern number, the form name and twelve
' checks. Each check writes a code, a left-side figure, a right-side figure and a ○/× mark into
' four cells spaced 84 apart. OUTCNT and CHERRW are held outside this method, so successive calls
' add to earlier results rather than replacing them.
Imports System.Data.Odbc

Partial Public Class ClsCheck

    ''' <summary>
    ''' g選択 sets the scope: 0 checks only the insurer in gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, and 1 checks every insurer
    ''' whose 保険者マスタ entry has SEL = 1. Any other value matches no rows. Normal completion returns
    ''' True, and failures are raised as exceptions.
    ''' </summary>
    Public Function 基021F1CHK4(ByVal g選択 As Integer) As Boolean
        Dim drj As OdbcDataReader = Nothing
        Dim strSQL As String = ""

        strSQL = "SELECT "
        ' Each column gets an alias prefixed with its table tag so the reads below can fetch
        ' fields from all three tables by name without ambiguity.
        strSQL = strSQL & " tb1.年度 As tb1_年度"
        strSQL = strSQL & ", tb1.都道府県番号 As tb1_都道府県番号"
        strSQL = strSQL & ", tb1.保険者番号 As tb1_保険者番号"
        strSQL = strSQL & ", tb1.H01101 As tb1_H01101"
        strSQL = strSQL & ", tb1.H01201 As tb1_H01201"
        strSQL = strSQL & ", tb1.H01102 As tb1_H01102"
        strSQL = strSQL & ", tb1.H01202 As tb1_H01202"
        strSQL = strSQL & ", tb1.H01103 As tb1_H01103"
        strSQL = strSQL & ", tb1.H01203 As tb1_H01203"
        strSQL = strSQL & ", tb1.H01104 As tb1_H01104"
        strSQL = strSQL & ", tb1.H01204 As tb1_H01204"
        strSQL = strSQL & ", tb1.H01301 As tb1_H01301"
        strSQL = strSQL & ", tb1.H01701 As tb1_H01701"
        strSQL = strSQL & ", tb1.H01302 As tb1_H01302"
        strSQL = strSQL & ", tb1.H01702 As tb1_H01702"
        strSQL = strSQL & ", tb1.H01303 As tb1_H01303"
        strSQL = strSQL & ", tb1.H01703 As tb1_H01703"
        strSQL = strSQL & ", tb1.H01304 As tb1_H01304"
        strSQL = strSQL & ", tb1.H01704 As tb1_H01704"
        strSQL = strSQL & ", tb1.H01401 As tb1_H01401"
        strSQL = strSQL & ", tb1.H01801 As tb1_H01801"
        strSQL = strSQL & ", tb2.H02301 As tb2_H02301"
        strSQL = strSQL & ", tb2.H05301 As tb2_H05301"
        strSQL = strSQL & ", tb2.H06301 As tb2_H06301"
        strSQL = strSQL & ", tb2.H05701 As tb2_H05701"
        strSQL = strSQL & ", tb2.H02302 As tb2_H02302"
        strSQL = strSQL & ", tb2.H05302 As tb2_H05302"
        strSQL = strSQL & ", tb2.H06302 As tb2_H06302"
        strSQL = strSQL & ", tb2.H05702 As tb2_H05702"
        strSQL = strSQL & ", tb2.H02303 As tb2_H02303"
        strSQL = strSQL & ", tb2.H05303 As tb2_H05303"
        strSQL = strSQL & ", tb2.H06303 As tb2_H06303"
        strSQL = strSQL & ", tb2.H05703 As tb2_H05703"
        strSQL = strSQL & ", tb2.H02304 As tb2_H02304"
        strSQL = strSQL & ", tb2.H05304 As tb2_H05304"
        strSQL = strSQL & ", tb2.H06304 As tb2_H06304"
        strSQL = strSQL & ", tb2.H05704 As tb2_H05704"
        strSQL = strSQL & ", tb2.H02401 As tb2_H02401"
        strSQL = strSQL & ", tb2.H05401 As tb2_H05401"
        strSQL = strSQL & ", tb2.H06401 As tb2_H06401"
        strSQL = strSQL & ", tb2.H05801 As tb2_H05801"
        strSQL = strSQL & ", tb3.H09301 As tb3_H09301"
        strSQL = strSQL & ", tb3.H11301 As tb3_H11301"
        strSQL = strSQL & ", tb3.H09302 As tb3_H09302"
        strSQL = strSQL & ", tb3.H11302 As tb3_H11302"
        strSQL = strSQL & ", tb3.H09303 As tb3_H09303"
        strSQL = strSQL & ", tb3.H11303 As tb3_H11303"
        strSQL = strSQL & ", tb3.H09304 As tb3_H09304"
        strSQL = strSQL & ", tb3.H11304 As tb3_H11304"
        strSQL = strSQL & ", tb3.H09401 As tb3_H09401"
        strSQL = strSQL & ", tb3.H11401 As tb3_H11401"
        strSQL = strSQL & " FROM 様式21HF1 As tb1 "
        ' Because these are INNER JOINs, a record is checked only when all three tables have a row
        ' with the same year, prefecture and insurer. If any of the three is missing, the record
        ' is dropped from the results.
        strSQL = strSQL & " INNER JOIN 様式21HF12 As tb2 On tb1.年度 =  tb2.年度 AND tb1.都道府県番号 =  tb2.都道府県番号 AND tb1.保険者番号 =  tb2.保険者番号"
        strSQL = strSQL & " INNER JOIN 様式21HF13 As tb3 On tb1.年度 =  tb3.年度 AND tb1.都道府県番号 =  tb3.都道府県番号 AND tb1.保険者番号 =  tb3.保険者番号"
        ' g選択 is inserted as a literal, so the database evaluates text such as "(1=0 AND ...) OR
        ' (1=1 AND ...)" and only the master-lookup branch can match. The year is quoted as text,
        ' while the prefecture and insurer numbers are inserted unquoted.
        strSQL = strSQL & " where tb1.年度='" & gﾈﾝﾄﾞ & "' AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") OR (" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "

        基021F1CHK4 = False

        Try
            drj = dbj.ExecuteSql2(strSQL)
            ' An empty result writes nothing to CHERRW, and the method still returns True.
            If drj.HasRows = True Then
                Do While drj.Read() = True
                    Dim wdate_nendo As Date = drj.Item("tb1_年度")
                    ' OUTCNT is raised before writing, so each record gets a new column after the
                    ' last one used, whether by this call or an earlier one.
                    OUTCNT += 1
                    ' ReDim Preserve can only grow the last dimension, which is why records are
                    ' stored as columns indexed by OUTCNT while the first dimension stays at 0 to
                    ' 400. Preserve keeps the columns already filled.
                    ReDim Preserve CHERRW(400, OUTCNT)
                    CHERRW(dc.年度, OUTCNT) = drj.Item("tb1_年度")
                    CHERRW(dc.都道府県番号, OUTCNT) = drj.Item("tb1_都道府県番号")
                    CHERRW(dc.保険者番号, OUTCNT) = drj.Item("tb1_保険者番号")
                    ' Pattern 1 and this form name label every entry this method writes.
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = 1
                    CHERRW(dc.様式名, OUTCNT) = "様式2-1附表(その1)"

                    ' Layout for each check: code at index c, left figure at c+84, right figure at
                    ' c+168 and mark at c+252. Here c = 10 gives 94, 178 and 262. The codes use 10
                    ' to 16, 24 to 38 and 52 to 54, and the indexes between them are not written
                    ' here.
                    CHERRW(10, OUTCNT) = "K1F1156"
                    ' Val followed by the "#,0" format gives a rounded whole number with group
                    ' separators, so 1234567 displays as "1,234,567".
                    CHERRW(94, OUTCNT) = Val(drj.Item("tb1_H01101")).ToString("#,0")
                    CHERRW(178, OUTCNT) = Val(drj.Item("tb1_H01201")).ToString("#,0")
                    ' The comparison uses the raw field values, not the formatted text. It gives ○
                    ' when left ≤ right, so equal values pass.
                    CHERRW(262, OUTCNT) = If(drj.Item("tb1_H01101") <= drj.Item("tb1_H01201"), "○", "×")
                    CHERRW(12, OUTCNT) = "K1F1158"
                    CHERRW(96, OUTCNT) = Val(drj.Item("tb1_H01102")).ToString("#,0")
                    CHERRW(180, OUTCNT) = Val(drj.Item("tb1_H01202")).ToString("#,0")
                    CHERRW(264, OUTCNT) = If(drj.Item("tb1_H01102") <= drj.Item("tb1_H01202"), "○", "×")
                    CHERRW(14, OUTCNT) = "K1F1160"
                    CHERRW(98, OUTCNT) = Val(drj.Item("tb1_H01103")).ToString("#,0")
                    CHERRW(182, OUTCNT) = Val(drj.Item("tb1_H01203")).ToString("#,0")
                    CHERRW(266, OUTCNT) = If(drj.Item("tb1_H01103") <= drj.Item("tb1_H01203"), "○", "×")
                    CHERRW(16, OUTCNT) = "K1F1162"
                    CHERRW(100, OUTCNT) = Val(drj.Item("tb1_H01104")).ToString("#,0")
                    CHERRW(184, OUTCNT) = Val(drj.Item("tb1_H01204")).ToString("#,0")
                    CHERRW(268, OUTCNT) = If(drj.Item("tb1_H01104") <= drj.Item("tb1_H01204"), "○", "×")

                    ' From here on, the left side is the sum of matching fields from all three
                    ' tables, checked against a single total field. For example, 3 + 2 + 1 = 6
                    ' against 6 gives ○, and against 5 gives ×.
                    CHERRW(24, OUTCNT) = "K1F1170"
                    ' The odd-numbered checks add tb1 H013xx, tb2 H023xx and tb3 H093xx and
                    ' compare the sum with tb1 H017xx. The following check adds tb2 H053xx, tb2
                    ' H063xx and tb3 H113xx and compares the sum with tb2 H057xx.
                    CHERRW(108, OUTCNT) = Val(drj.Item("tb1_H01301") + drj.Item("tb2_H02301") + drj.Item("tb3_H09301")).ToString("#,0")
                    CHERRW(192, OUTCNT) = Val(drj.Item("tb1_H01701")).ToString("#,0")
                    CHERRW(276, OUTCNT) = If(drj.Item("tb1_H01301") + drj.Item("tb2_H02301") + drj.Item("tb3_H09301") <= drj.Item("tb1_H01701"), "○", "×")
                    CHERRW(26, OUTCNT) = "K1F1172"
                    CHERRW(110, OUTCNT) = Val(drj.Item("tb2_H05301") + drj.Item("tb2_H06301") + drj.Item("tb3_H11301")).ToString("#,0")
                    CHERRW(194, OUTCNT) = Val(drj.Item("tb2_H05701")).ToString("#,0")
                    CHERRW(278, OUTCNT) = If(drj.Item("tb2_H05301") + drj.Item("tb2_H06301") + drj.Item("tb3_H11301") <= drj.Item("tb2_H05701"), "○", "×")
                    CHERRW(28, OUTCNT) = "K1F1174"
                    CHERRW(112, OUTCNT) = Val(drj.Item("tb1_H01302") + drj.Item("tb2_H02302") + drj.Item("tb3_H09302")).ToString("#,0")
                    CHERRW(196, OUTCNT) = Val(drj.Item("tb1_H01702")).ToString("#,0")
                    CHERRW(280, OUTCNT) = If(drj.Item("tb1_H01302") + drj.Item("tb2_H02302") + drj.Item("tb3_H09302") <= drj.Item("tb1_H01702"), "○", "×")
                    CHERRW(30, OUTCNT) = "K1F1176"
                    CHERRW(114, OUTCNT) = Val(drj.Item("tb2_H05302") + drj.Item("tb2_H06302") + drj.Item("tb3_H11302")).ToString("#,0")
                    CHERRW(198, OUTCNT) = Val(drj.Item("tb2_H05702")).ToString("#,0")
                    CHERRW(282, OUTCNT) = If(drj.Item("tb2_H05302") + drj.Item("tb2_H06302") + drj.Item("tb3_H11302") <= drj.Item("tb2_H05702"), "○", "×")
                    CHERRW(32, OUTCNT) = "K1F1178"
                    CHERRW(116, OUTCNT) = Val(drj.Item("tb1_H01303") + drj.Item("tb2_H02303") + drj.Item("tb3_H09303")).ToString("#,0")
                    CHERRW(200, OUTCNT) = Val(drj.Item("tb1_H01703")).ToString("#,0")
                    CHERRW(284, OUTCNT) = If(drj.Item("tb1_H01303") + drj.Item("tb2_H02303") + drj.Item("tb3_H09303") <= drj.Item("tb1_H01703"), "○", "×")
                    CHERRW(34, OUTCNT) = "K1F1180"
                    CHERRW(118, OUTCNT) = Val(drj.Item("tb2_H05303") + drj.Item("tb2_H06303") + drj.Item("tb3_H11303")).ToString("#,0")
                    CHERRW(202, OUTCNT) = Val(drj.Item("tb2_H05703")).ToString("#,0")
                    CHERRW(286, OUTCNT) = If(drj.Item("tb2_H05303") + drj.Item("tb2_H06303") + drj.Item("tb3_H11303") <= drj.Item("tb2_H05703"), "○", "×")
                    CHERRW(36, OUTCNT) = "K1F1182"
                    CHERRW(120, OUTCNT) = Val(drj.Item("tb1_H01304") + drj.Item("tb2_H02304") + drj.Item("tb3_H09304")).ToString("#,0")
                    CHERRW(204, OUTCNT) = Val(drj.Item("tb1_H01704")).ToString("#,0")
                    CHERRW(288, OUTCNT) = If(drj.Item("tb1_H01304") + drj.Item("tb2_H02304") + drj.Item("tb3_H09304") <= drj.Item("tb1_H01704"), "○", "×")
                    CHERRW(38, OUTCNT) = "K1F1184"
                    CHERRW(122, OUTCNT) = Val(drj.Item("tb2_H05304") + drj.Item("tb2_H06304") + drj.Item("tb3_H11304")).ToString("#,0")
                    CHERRW(206, OUTCNT) = Val(drj.Item("tb2_H05704")).ToString("#,0")
                    CHERRW(290, OUTCNT) = If(drj.Item("tb2_H05304") + drj.Item("tb2_H06304") + drj.Item("tb3_H11304") <= drj.Item("tb2_H05704"), "○", "×")

                    ' The last pair follows the same pattern with the 401 fields against the 801
                    ' totals, written at indexes 52 and 54.
                    CHERRW(52, OUTCNT) = "K1F1198"
                    CHERRW(136, OUTCNT) = Val(drj.Item("tb1_H01401") + drj.Item("tb2_H02401") + drj.Item("tb3_H09401")).ToString("#,0")
                    CHERRW(220, OUTCNT) = Val(drj.Item("tb1_H01801")).ToString("#,0")
                    CHERRW(304, OUTCNT) = If(drj.Item("tb1_H01401") + drj.Item("tb2_H02401") + drj.Item("tb3_H09401") <= drj.Item("tb1_H01801"), "○", "×")
                    CHERRW(54, OUTCNT) = "K1F1200"
                    CHERRW(138, OUTCNT) = Val(drj.Item("tb2_H05401") + drj.Item("tb2_H06401") + drj.Item("tb3_H11401")).ToString("#,0")
                    CHERRW(222, OUTCNT) = Val(drj.Item("tb2_H05801")).ToString("#,0")
                    CHERRW(306, OUTCNT) = If(drj.Item("tb2_H05401") + drj.Item("tb2_H06401") + drj.Item("tb3_H11401") <= drj.Item("tb2_H05801"), "○", "×")

                Loop
            End If
            ' On the normal path drj is disposed and cleared here, so the Finally block skips a
            ' second Dispose. When an exception occurs, drj is still set and Finally closes it.
            drj.Dispose()
            drj = Nothing
        Catch ex As Exception
            ' The method name is prefixed to the message, and the original exception is kept as
            ' the inner exception. Entries already appended to CHERRW, and the increments of
            ' OUTCNT, remain in place.
            Throw New Exception("基021F1CHK4 " & ex.Message, ex)
        Finally
            If Not drj Is Nothing Then
                drj.Dispose()
            End If
        End Try

        基021F1CHK4 = True
    End Function
End Class
