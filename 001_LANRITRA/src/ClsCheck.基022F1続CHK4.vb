' Checks insurer figures from three joined tables and appends one result row per insurer to the
' CHERRW array, which lives outside this method, for the year and prefecture also held there.
' 基022F1続CHK4 builds a single query and runs it through dbj.ExecuteSql2. For each record it
' increments OUTCNT, widens CHERRW and writes the record's keys, a pattern number, a sheet name
' and fourteen comparisons. Each comparison fills four slots 84 apart: an item code, a left
' amount, a right amount and a ○ or × verdict. New rows go after those already counted by OUTCNT.
Option Explicit On

Imports System.Data.OleDb
Imports System.Data.Odbc

Partial Public Class ClsCheck

    ''' <summary>
    ''' g選択 chooses the scope: 0 checks only the insurer in gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, and 1 checks every insurer
    ''' in the prefecture whose 保険者マスタ row has SEL=1. The function returns True once all rows are
    ''' written. A failure is rethrown as an exception rather than returned as False.
    ''' </summary>
    Public Function 基022F1続CHK4(ByVal g選択 As Integer) As Boolean
        Dim dr As OdbcDataReader = Nothing
        Dim SQLSTR As String = ""

        ' The tb1_, tb2_ and tb3_ aliases give each column a unique, prefixed name, so the reader
        ' can fetch every value by name below.
        SQLSTR = "SELECT "
        SQLSTR &= " tb1.年度 As tb1_年度"
        SQLSTR &= ", tb1.都道府県番号 As tb1_都道府県番号"
        SQLSTR &= ", tb1.保険者番号 As tb1_保険者番号"

        SQLSTR &= ", tb1.H01101 As tb1_H01101"
        SQLSTR &= ", tb1.H01201 As tb1_H01201"
        SQLSTR &= ", tb1.H01102 As tb1_H01102"
        SQLSTR &= ", tb1.H01202 As tb1_H01202"
        SQLSTR &= ", tb1.H01103 As tb1_H01103"
        SQLSTR &= ", tb1.H01203 As tb1_H01203"
        SQLSTR &= ", tb1.H01104 As tb1_H01104"
        SQLSTR &= ", tb1.H01204 As tb1_H01204"
        SQLSTR &= ", tb1.H01301 As tb1_H01301"
        SQLSTR &= ", tb1.H01701 As tb1_H01701"
        SQLSTR &= ", tb1.H01302 As tb1_H01302"
        SQLSTR &= ", tb1.H01702 As tb1_H01702"
        SQLSTR &= ", tb1.H01303 As tb1_H01303"
        SQLSTR &= ", tb1.H01703 As tb1_H01703"
        SQLSTR &= ", tb1.H01304 As tb1_H01304"
        SQLSTR &= ", tb1.H01704 As tb1_H01704"
        SQLSTR &= ", tb1.H01401 As tb1_H01401"
        SQLSTR &= ", tb1.H01801 As tb1_H01801"

        SQLSTR &= ", tb2.H02301 As tb2_H02301"
        SQLSTR &= ", tb2.H05301 As tb2_H05301"
        SQLSTR &= ", tb2.H06301 As tb2_H06301"
        SQLSTR &= ", tb2.H05701 As tb2_H05701"
        SQLSTR &= ", tb2.H02302 As tb2_H02302"
        SQLSTR &= ", tb2.H05302 As tb2_H05302"
        SQLSTR &= ", tb2.H06302 As tb2_H06302"
        SQLSTR &= ", tb2.H05702 As tb2_H05702"
        SQLSTR &= ", tb2.H02303 As tb2_H02303"
        SQLSTR &= ", tb2.H05303 As tb2_H05303"
        SQLSTR &= ", tb2.H06303 As tb2_H06303"
        SQLSTR &= ", tb2.H05703 As tb2_H05703"
        SQLSTR &= ", tb2.H02304 As tb2_H02304"
        SQLSTR &= ", tb2.H05304 As tb2_H05304"
        SQLSTR &= ", tb2.H06304 As tb2_H06304"
        SQLSTR &= ", tb2.H05704 As tb2_H05704"
        SQLSTR &= ", tb2.H02401 As tb2_H02401"
        SQLSTR &= ", tb2.H05401 As tb2_H05401"
        SQLSTR &= ", tb2.H06401 As tb2_H06401"
        SQLSTR &= ", tb2.H05801 As tb2_H05801"

        SQLSTR &= ", tb3.H09301 As tb3_H09301"
        SQLSTR &= ", tb3.H11301 As tb3_H11301"
        SQLSTR &= ", tb3.H09302 As tb3_H09302"
        SQLSTR &= ", tb3.H11302 As tb3_H11302"
        SQLSTR &= ", tb3.H09303 As tb3_H09303"
        SQLSTR &= ", tb3.H11303 As tb3_H11303"
        SQLSTR &= ", tb3.H09304 As tb3_H09304"
        SQLSTR &= ", tb3.H11304 As tb3_H11304"
        SQLSTR &= ", tb3.H09401 As tb3_H09401"
        SQLSTR &= ", tb3.H11401 As tb3_H11401"

        SQLSTR &= " FROM 様式22HF1N As tb1 "
        ' Because both joins are INNER joins on year, prefecture and insurer number, an insurer
        ' missing from any one of the three tables produces no record and so no check row.
        SQLSTR &= " INNER JOIN 様式22HF12N As tb2 On tb1.年度 =  tb2.年度 AND tb1.都道府県番号 =  tb2.都道府県番号 AND tb1.保険者番号 =  tb2.保険者番号"
        SQLSTR &= " INNER JOIN 様式22HF13N As tb3 On tb1.年度 =  tb3.年度 AND tb1.都道府県番号 =  tb3.都道府県番号 AND tb1.保険者番号 =  tb3.保険者番号"
        ' g選択 is written into the SQL as a literal, so the database settles which branch applies.
        ' For example, with g選択=0 the text reads "(0=0 AND tb1.保険者番号=N) OR (0=1 AND ...)", and
        ' only the first branch can match. The year is quoted as text, while the prefecture and
        ' insurer numbers are not.
        SQLSTR &= " where tb1.年度='" & gﾈﾝﾄﾞ & "' AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() &
                                                  " AND (" &
                                                        "(" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString() & ")" &
                                                        " OR " &
                                                        "(" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)" &
                                                        ") "

        基022F1続CHK4 = False
        Try
            dr = dbj.ExecuteSql2(SQLSTR)

            ' When no record matches, nothing is appended, OUTCNT is unchanged and the function
            ' still returns True.
            If dr.HasRows Then
                While dr.Read

                    Dim 年月日 As Date = dr("tb1_年度")

                    OUTCNT += 1
                    ' Preserve can only grow the last dimension, so the first stays fixed at
                    ' 0..400. Each record adds one column at index OUTCNT and keeps the rows
                    ' written by earlier calls.
                    ReDim Preserve CHERRW(400, OUTCNT)

                    CHERRW(dc.年度, OUTCNT) = dr("tb1_年度")                          '年度
                    CHERRW(dc.都道府県番号, OUTCNT) = dr("tb1_都道府県番号")                  '都道府県番号
                    CHERRW(dc.保険者番号, OUTCNT) = dr("tb1_保険者番号")                    '保険者番号
                    ' Pattern number 8 and the sheet name on the next line tag the row with the
                    ' check and form it came from, for whoever reads CHERRW later.
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = 8           '１種目　選択ページ　
                    CHERRW(dc.様式名, OUTCNT) = "様式2-2附表(その1)続"             'シート
                    ' Every check uses the same layout: the code goes in slot c, the left amount
                    ' in c+84, the right amount in c+168 and the verdict in c+252. For c=10 that
                    ' gives 94, 178 and 262.
                    CHERRW(10, OUTCNT) = "K1F1156"
                    ' Val followed by ToString("#,0") renders the amount with thousands separators
                    ' and no decimals, so 1234567 becomes "1,234,567".
                    CHERRW(94, OUTCNT) = Val(dr("tb1_H01101")).ToString("#,0")
                    CHERRW(178, OUTCNT) = Val(dr("tb1_H01201")).ToString("#,0")
                    ' The verdict compares the raw field values, not the formatted strings. ○
                    ' means the left value is less than or equal to the right value, and × means
                    ' it is larger.
                    CHERRW(262, OUTCNT) = If(dr("tb1_H01101") <= dr("tb1_H01201"), "○", "×")
                    CHERRW(12, OUTCNT) = "K1F1158"
                    CHERRW(96, OUTCNT) = Val(dr("tb1_H01102")).ToString("#,0")
                    CHERRW(180, OUTCNT) = Val(dr("tb1_H01202")).ToString("#,0")
                    CHERRW(264, OUTCNT) = If(dr("tb1_H01102") <= dr("tb1_H01202"), "○", "×")
                    CHERRW(14, OUTCNT) = "K1F1160"
                    CHERRW(98, OUTCNT) = Val(dr("tb1_H01103")).ToString("#,0")
                    CHERRW(182, OUTCNT) = Val(dr("tb1_H01203")).ToString("#,0")
                    CHERRW(266, OUTCNT) = If(dr("tb1_H01103") <= dr("tb1_H01203"), "○", "×")
                    CHERRW(16, OUTCNT) = "K1F1162"
                    CHERRW(100, OUTCNT) = Val(dr("tb1_H01104")).ToString("#,0")
                    CHERRW(184, OUTCNT) = Val(dr("tb1_H01204")).ToString("#,0")
                    CHERRW(268, OUTCNT) = If(dr("tb1_H01104") <= dr("tb1_H01204"), "○", "×")
                    CHERRW(24, OUTCNT) = "K1F1170"
                    ' From here, the left side is the sum of matching columns from all three
                    ' tables, and it is checked against a tb1 or tb2 total. For example,
                    ' 10+20+5=35 against a total of 40 gives ○, while a total of 30 gives ×.
                    CHERRW(108, OUTCNT) = Val(dr("tb1_H01301") + dr("tb2_H02301") + dr("tb3_H09301")).ToString("#,0")
                    CHERRW(192, OUTCNT) = Val(dr("tb1_H01701")).ToString("#,0")
                    CHERRW(276, OUTCNT) = If(dr("tb1_H01301") + dr("tb2_H02301") + dr("tb3_H09301") <= dr("tb1_H01701"), "○", "×")
                    CHERRW(26, OUTCNT) = "K1F1172"
                    CHERRW(110, OUTCNT) = Val(dr("tb2_H05301") + dr("tb2_H06301") + dr("tb3_H11301")).ToString("#,0")
                    CHERRW(194, OUTCNT) = Val(dr("tb2_H05701")).ToString("#,0")
                    CHERRW(278, OUTCNT) = If(dr("tb2_H05301") + dr("tb2_H06301") + dr("tb3_H11301") <= dr("tb2_H05701"), "○", "×")
                    CHERRW(28, OUTCNT) = "K1F1174"
                    CHERRW(112, OUTCNT) = Val(dr("tb1_H01302") + dr("tb2_H02302") + dr("tb3_H09302")).ToString("#,0")
                    CHERRW(196, OUTCNT) = Val(dr("tb1_H01702")).ToString("#,0")
                    CHERRW(280, OUTCNT) = If(dr("tb1_H01302") + dr("tb2_H02302") + dr("tb3_H09302") <= dr("tb1_H01702"), "○", "×")
                    CHERRW(30, OUTCNT) = "K1F1176"
                    CHERRW(114, OUTCNT) = Val(dr("tb2_H05302") + dr("tb2_H06302") + dr("tb3_H11302")).ToString("#,0")
                    CHERRW(198, OUTCNT) = Val(dr("tb2_H05702")).ToString("#,0")
                    CHERRW(282, OUTCNT) = If(dr("tb2_H05302") + dr("tb2_H06302") + dr("tb3_H11302") <= dr("tb2_H05702"), "○", "×")
                    CHERRW(32, OUTCNT) = "K1F1178"
                    CHERRW(116, OUTCNT) = Val(dr("tb1_H01303") + dr("tb2_H02303") + dr("tb3_H09303")).ToString("#,0")
                    CHERRW(200, OUTCNT) = Val(dr("tb1_H01703")).ToString("#,0")
                    CHERRW(284, OUTCNT) = If(dr("tb1_H01303") + dr("tb2_H02303") + dr("tb3_H09303") <= dr("tb1_H01703"), "○", "×")
                    CHERRW(34, OUTCNT) = "K1F1180"
                    CHERRW(118, OUTCNT) = Val(dr("tb2_H05303") + dr("tb2_H06303") + dr("tb3_H11303")).ToString("#,0")
                    CHERRW(202, OUTCNT) = Val(dr("tb2_H05703")).ToString("#,0")
                    CHERRW(286, OUTCNT) = If(dr("tb2_H05303") + dr("tb2_H06303") + dr("tb3_H11303") <= dr("tb2_H05703"), "○", "×")
                    CHERRW(36, OUTCNT) = "K1F1182"
                    CHERRW(120, OUTCNT) = Val(dr("tb1_H01304") + dr("tb2_H02304") + dr("tb3_H09304")).ToString("#,0")
                    CHERRW(204, OUTCNT) = Val(dr("tb1_H01704")).ToString("#,0")
                    CHERRW(288, OUTCNT) = If(dr("tb1_H01304") + dr("tb2_H02304") + dr("tb3_H09304") <= dr("tb1_H01704"), "○", "×")
                    CHERRW(38, OUTCNT) = "K1F1184"
                    CHERRW(122, OUTCNT) = Val(dr("tb2_H05304") + dr("tb2_H06304") + dr("tb3_H11304")).ToString("#,0")
                    CHERRW(206, OUTCNT) = Val(dr("tb2_H05704")).ToString("#,0")
                    CHERRW(290, OUTCNT) = If(dr("tb2_H05304") + dr("tb2_H06304") + dr("tb3_H11304") <= dr("tb2_H05704"), "○", "×")
                    ' The item codes jump from K1F1184 to K1F1198 and the slots from 38 to 52, so
                    ' slots 40 to 50 and their +84 partners are left untouched by this check.
                    CHERRW(52, OUTCNT) = "K1F1198"
                    CHERRW(136, OUTCNT) = Val(dr("tb1_H01401") + dr("tb2_H02401") + dr("tb3_H09401")).ToString("#,0")
                    CHERRW(220, OUTCNT) = Val(dr("tb1_H01801")).ToString("#,0")
                    CHERRW(304, OUTCNT) = If(dr("tb1_H01401") + dr("tb2_H02401") + dr("tb3_H09401") <= dr("tb1_H01801"), "○", "×")
                    CHERRW(54, OUTCNT) = "K1F1200"
                    CHERRW(138, OUTCNT) = Val(dr("tb2_H05401") + dr("tb2_H06401") + dr("tb3_H11401")).ToString("#,0")
                    CHERRW(222, OUTCNT) = Val(dr("tb2_H05801")).ToString("#,0")
                    CHERRW(306, OUTCNT) = If(dr("tb2_H05401") + dr("tb2_H06401") + dr("tb3_H11401") <= dr("tb2_H05801"), "○", "×")
                End While
            End If

            ' Setting dr to Nothing after disposing it stops the Finally block from disposing the
            ' same reader a second time on the normal path.
            dr.Dispose()
            dr = Nothing

        Catch ex As Exception
            ' The method name is added to the front of the message and the original exception is
            ' kept as InnerException, so callers can tell which check failed.
            Throw New Exception("基022F1続CHK4 " & ex.Message, ex)
        Finally
            ' The reader is still open here only when an exception skipped the normal disposal
            ' above.
            If dr IsNot Nothing Then
                dr.Dispose()
            End If
        End Try

        基022F1続CHK4 = True
    End Function

End Class
