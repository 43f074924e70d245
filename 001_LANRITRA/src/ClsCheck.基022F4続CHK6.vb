' Checks two insurer report tables for one fiscal year and prefecture, and turns each matching
' record into one result row of the shared array CHERRW, with the shared counter OUTCNT as the row
' index. Both functions build a SQL string from the globals gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ and gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
' plus the g選択 argument, and run it through dbj.ExecuteSql2. Each check fills four column slots
' spaced 84 apart: a code label, a first value, a second value or expected range, and a ○/× mark.
' Rows are appended and never cleared here, so successive calls stack their rows in call order.
Imports System.Data.Odbc
Imports System.Web.HttpContext

Partial Public Class ClsCheck

    ''' <summary>
    ''' Compares each H17 field of 様式22HF43N with its H19 counterpart for ten field groups, passing
    ''' a group when the H17 value is greater than or equal to the H19 value.
    ''' </summary>
    Public Function 基022F4続CHK6(ByVal g選択 As Integer) As Boolean
        Dim drj As OdbcDataReader = Nothing

        Dim SQLSTR As String = ""

        SQLSTR = "SELECT "
        SQLSTR &= " tb1.年度 As tb1_年度"
        SQLSTR &= ", tb1.都道府県番号 As tb1_都道府県番号"
        SQLSTR &= ", tb1.保険者番号 As tb1_保険者番号"
        ' Fields are selected in H17/H19 pairs with the same suffix, and each pair becomes one
        ' check below.
        SQLSTR &= ", tb2.H17201 As tb2_H17201"
        SQLSTR &= ", tb2.H19201 As tb2_H19201"
        SQLSTR &= ", tb2.H17202 As tb2_H17202"
        SQLSTR &= ", tb2.H19202 As tb2_H19202"
        SQLSTR &= ", tb2.H17203 As tb2_H17203"
        SQLSTR &= ", tb2.H19203 As tb2_H19203"
        SQLSTR &= ", tb2.H17204 As tb2_H17204"
        SQLSTR &= ", tb2.H19204 As tb2_H19204"
        SQLSTR &= ", tb2.H17501 As tb2_H17501"
        SQLSTR &= ", tb2.H19501 As tb2_H19501"
        SQLSTR &= ", tb2.H17502 As tb2_H17502"
        SQLSTR &= ", tb2.H19502 As tb2_H19502"
        SQLSTR &= ", tb2.H17503 As tb2_H17503"
        SQLSTR &= ", tb2.H19503 As tb2_H19503"
        SQLSTR &= ", tb2.H17504 As tb2_H17504"
        SQLSTR &= ", tb2.H19504 As tb2_H19504"
        SQLSTR &= ", tb2.H17801 As tb2_H17801"
        SQLSTR &= ", tb2.H19801 As tb2_H19801"
        SQLSTR &= ", tb2.H17802 As tb2_H17802"
        SQLSTR &= ", tb2.H19802 As tb2_H19802"
        SQLSTR &= ", tb2.H17803 As tb2_H17803"
        SQLSTR &= ", tb2.H19803 As tb2_H19803"
        SQLSTR &= ", tb2.H17804 As tb2_H17804"
        SQLSTR &= ", tb2.H19804 As tb2_H19804"

        SQLSTR &= " FROM 様式22HF4N As tb1 "

        ' The inner join on all three keys means only insurers present in both tables produce
        ' result rows.
        SQLSTR &= " INNER JOIN 様式22HF43N As tb2 On tb1.年度 =  tb2.年度 AND tb1.都道府県番号 =  tb2.都道府県番号 AND tb1.保険者番号 =  tb2.保険者番号"


        ' With g選択=0 only the insurer gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ matches, and with g選択=1 every insurer of the
        ' prefecture whose 保険者マスタ row has SEL=1 matches. For example, g選択=1 renders as "(1=0 AND
        ' ...) OR (1=1 AND (select SEL ...)=1)". Any other value matches no rows. Only the year is
        ' quoted in the SQL.
        SQLSTR &= " where tb1.年度='" & gﾈﾝﾄﾞ & "' AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") OR (" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "

        基022F4続CHK6 = False

        Try
            ' When the reader has no rows, OUTCNT and CHERRW stay as they were.
            drj = dbj.ExecuteSql2(SQLSTR)
            If drj.HasRows Then
                While drj.Read

                    Dim w年度 As Date = drj("tb1_年度")

                    OUTCNT = OUTCNT + 1
                    ' ReDim Preserve can only resize the last dimension, so records run along the
                    ' second index while the first index holds the fixed column slots 0 to 400.
                    ' Slots this method does not write stay at their default value.
                    ReDim Preserve CHERRW(400, OUTCNT)

                    ' The key columns and the pattern and form labels use the dc indexes. The
                    ' check slots use literal numbers.
                    CHERRW(dc.年度, OUTCNT) = drj("tb1_年度")
                    CHERRW(dc.都道府県番号, OUTCNT) = drj("tb1_都道府県番号")
                    CHERRW(dc.保険者番号, OUTCNT) = drj("tb1_保険者番号")
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = 12
                    CHERRW(dc.様式名, OUTCNT) = "様式2-2附表(その4)続"

                    ' The slot layout is label at n, first value at n+84, second value at n+168
                    ' and mark at n+252. For example, 29 gives 113, 197 and 281.
                    CHERRW(29, OUTCNT) = "K1F4277"
                    ' Val takes the numeric reading of the field, and "#,0" adds thousands
                    ' separators with no decimals, so 1234 is shown as "1,234".
                    CHERRW(113, OUTCNT) = (Val(drj("tb2_H17201"))).ToString("#,0")
                    CHERRW(197, OUTCNT) = (Val(drj("tb2_H19201"))).ToString("#,0")
                    ' The comparison uses the raw reader values rather than the Val results.
                    CHERRW(281, OUTCNT) = If(drj("tb2_H17201") >= drj("tb2_H19201"), "○", "×")

                    CHERRW(31, OUTCNT) = "K1F4279"
                    CHERRW(115, OUTCNT) = (Val(drj("tb2_H17202"))).ToString("#,0")
                    CHERRW(199, OUTCNT) = (Val(drj("tb2_H19202"))).ToString("#,0")
                    CHERRW(283, OUTCNT) = If(drj("tb2_H17202") >= drj("tb2_H19202"), "○", "×")

                    CHERRW(33, OUTCNT) = "K1F4281"
                    CHERRW(117, OUTCNT) = (Val(drj("tb2_H17203"))).ToString("#,0")
                    CHERRW(201, OUTCNT) = (Val(drj("tb2_H19203"))).ToString("#,0")
                    CHERRW(285, OUTCNT) = If(drj("tb2_H17203") >= drj("tb2_H19203"), "○", "×")

                    CHERRW(35, OUTCNT) = "K1F4283"
                    CHERRW(119, OUTCNT) = (Val(drj("tb2_H17204"))).ToString("#,0")
                    CHERRW(203, OUTCNT) = (Val(drj("tb2_H19204"))).ToString("#,0")
                    CHERRW(287, OUTCNT) = If(drj("tb2_H17204") >= drj("tb2_H19204"), "○", "×")

                    CHERRW(37, OUTCNT) = "K1F4285"
                    CHERRW(121, OUTCNT) = (Val(drj("tb2_H17501"))).ToString("#,0")
                    CHERRW(205, OUTCNT) = (Val(drj("tb2_H19501"))).ToString("#,0")
                    CHERRW(289, OUTCNT) = If(drj("tb2_H17501") >= drj("tb2_H19501"), "○", "×")

                    CHERRW(39, OUTCNT) = "K1F4287"
                    CHERRW(123, OUTCNT) = (Val(drj("tb2_H17502"))).ToString("#,0")
                    CHERRW(207, OUTCNT) = (Val(drj("tb2_H19502"))).ToString("#,0")
                    CHERRW(291, OUTCNT) = If(drj("tb2_H17502") >= drj("tb2_H19502"), "○", "×")

                    CHERRW(41, OUTCNT) = "K1F4289"
                    CHERRW(125, OUTCNT) = (Val(drj("tb2_H17503"))).ToString("#,0")
                    CHERRW(209, OUTCNT) = (Val(drj("tb2_H19503"))).ToString("#,0")
                    CHERRW(293, OUTCNT) = If(drj("tb2_H17503") >= drj("tb2_H19503"), "○", "×")

                    CHERRW(43, OUTCNT) = "K1F4291"
                    CHERRW(127, OUTCNT) = (Val(drj("tb2_H17504"))).ToString("#,0")
                    CHERRW(211, OUTCNT) = (Val(drj("tb2_H19504"))).ToString("#,0")
                    CHERRW(295, OUTCNT) = If(drj("tb2_H17504") >= drj("tb2_H19504"), "○", "×")

                    CHERRW(45, OUTCNT) = "K1F4293"
                    CHERRW(129, OUTCNT) = (Val(drj("tb2_H17801"))).ToString("#,0")
                    CHERRW(213, OUTCNT) = (Val(drj("tb2_H19801"))).ToString("#,0")
                    CHERRW(297, OUTCNT) = If(drj("tb2_H17801") >= drj("tb2_H19801"), "○", "×")

                    CHERRW(47, OUTCNT) = "K1F4295"
                    CHERRW(131, OUTCNT) = (Val(drj("tb2_H17802"))).ToString("#,0")
                    CHERRW(215, OUTCNT) = (Val(drj("tb2_H19802"))).ToString("#,0")
                    CHERRW(299, OUTCNT) = If(drj("tb2_H17802") >= drj("tb2_H19802"), "○", "×")

                    CHERRW(49, OUTCNT) = "K1F4297"
                    CHERRW(133, OUTCNT) = (Val(drj("tb2_H17803"))).ToString("#,0")
                    CHERRW(217, OUTCNT) = (Val(drj("tb2_H19803"))).ToString("#,0")
                    CHERRW(301, OUTCNT) = If(drj("tb2_H17803") >= drj("tb2_H19803"), "○", "×")

                    CHERRW(51, OUTCNT) = "K1F4299"
                    CHERRW(135, OUTCNT) = (Val(drj("tb2_H17804"))).ToString("#,0")
                    CHERRW(219, OUTCNT) = (Val(drj("tb2_H19804"))).ToString("#,0")
                    CHERRW(303, OUTCNT) = If(drj("tb2_H17804") >= drj("tb2_H19804"), "○", "×")

                End While
            End If

            ' Setting the reader to Nothing after disposing it stops the Finally block from
            ' disposing it again. On the exception path, Finally does the disposal instead.
            drj.Dispose()
            drj = Nothing

        Catch ex As Exception
            ' The method name is prefixed to the message, and the original exception is kept as
            ' InnerException so the failing check can be traced.
            Throw New Exception("基022F4続CHK6 " & ex.Message, ex)
        Finally
            ' Runs on both paths, but only finds a live reader when an exception occurred before
            ' the explicit Dispose.
            If Not drj Is Nothing Then drj.Dispose()
        End Try


        ' Reaching this line means the query and every row were processed. Failures leave by the
        ' rethrow instead, so callers get True or an exception.
        Return True
    End Function

    ''' <summary>
    ''' Checks 様式23H0 records. It includes two allowed-value checks on single fields and several
    ''' pairwise ordering checks between H01x and H02x fields.
    ''' </summary>
    Public Function 基023CHK1(ByVal g選択 As Integer) As Boolean
        Dim drj As OdbcDataReader = Nothing

        Dim SQLSTR As String = ""

        SQLSTR = "SELECT "
        SQLSTR &= " tb1.年度 As tb1_年度"
        SQLSTR &= ", tb1.都道府県番号 As tb1_都道府県番号"
        SQLSTR &= ", tb1.保険者番号 As tb1_保険者番号"
        SQLSTR &= ", tb1.H041 As tb1_H041"
        SQLSTR &= ", tb1.H022 As tb1_H022"
        SQLSTR &= ", tb1.H011 As tb1_H011"
        SQLSTR &= ", tb1.H012 As tb1_H012"
        SQLSTR &= ", tb1.H013 As tb1_H013"
        SQLSTR &= ", tb1.H023 As tb1_H023"
        SQLSTR &= ", tb1.H014 As tb1_H014"
        SQLSTR &= ", tb1.H024 As tb1_H024"
        SQLSTR &= ", tb1.H015 As tb1_H015"
        SQLSTR &= ", tb1.H025 As tb1_H025"
        SQLSTR &= ", tb1.H017 As tb1_H017"
        SQLSTR &= ", tb1.H027 As tb1_H027"
        SQLSTR &= ", tb1.H018 As tb1_H018"
        SQLSTR &= ", tb1.H028 As tb1_H028"
        SQLSTR &= ", tb1.H019 As tb1_H019"
        SQLSTR &= ", tb1.H029 As tb1_H029"

        SQLSTR &= " FROM 様式23H0 As tb1 "


        ' Uses the same year, prefecture and g選択 filter as the function above, with no join, so
        ' every matching 様式23H0 record yields a row.
        SQLSTR &= " where tb1.年度='" & gﾈﾝﾄﾞ & "' AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") OR (" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "

        基023CHK1 = False

        Try
            drj = dbj.ExecuteSql2(SQLSTR)
            If drj.HasRows Then
                While drj.Read

                    Dim w年度 As Date = drj("tb1_年度")

                    OUTCNT = OUTCNT + 1
                    ' Grows the row dimension in the same way as the function above, so rows from
                    ' both functions share the one array.
                    ReDim Preserve CHERRW(400, OUTCNT)

                    CHERRW(dc.年度, OUTCNT) = drj("tb1_年度")
                    CHERRW(dc.都道府県番号, OUTCNT) = drj("tb1_都道府県番号")
                    CHERRW(dc.保険者番号, OUTCNT) = drj("tb1_保険者番号")
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = 27
                    CHERRW(dc.様式名, OUTCNT) = "様式第２－３号"

                    CHERRW(5, OUTCNT) = "K023001"
                    CHERRW(89, OUTCNT) = (Val(drj("tb1_H041"))).ToString("#,0")
                    ' For range checks, the expected range text goes into the second-value slot in
                    ' place of a second field.
                    CHERRW(173, OUTCNT) = "｢1｣･｢2｣･｢3｣"
                    ' Passes only for the values 1, 2 or 3. For example, 4 or 0 gives ×. VB's Or
                    ' evaluates all three comparisons.
                    CHERRW(257, OUTCNT) = If(drj("tb1_H041") = 1 Or drj("tb1_H041") = 2 Or drj("tb1_H041") = 3, "○", "×")

                    CHERRW(6, OUTCNT) = "K023002"
                    CHERRW(90, OUTCNT) = (Val(drj("tb1_H022"))).ToString("#,0")
                    CHERRW(174, OUTCNT) = "０　～ １００"
                    ' The range is inclusive at both ends, so 0 and 100 give ○ while 101 or -1
                    ' gives ×.
                    CHERRW(258, OUTCNT) = If(drj("tb1_H022") >= 0 And drj("tb1_H022") <= 100, "○", "×")

                    CHERRW(27, OUTCNT) = "K023017"
                    CHERRW(111, OUTCNT) = (Val(drj("tb1_H011"))).ToString("#,0")
                    CHERRW(195, OUTCNT) = (Val(drj("tb1_H012"))).ToString("#,0")
                    ' These ordering checks require the first field to be no greater than the
                    ' second. For example, H011=5 and H012=7 gives ○, and H011=8 gives ×.
                    CHERRW(279, OUTCNT) = If(drj("tb1_H011") <= drj("tb1_H012"), "○", "×")

                    CHERRW(29, OUTCNT) = "K023019"
                    CHERRW(113, OUTCNT) = (Val(drj("tb1_H013"))).ToString("#,0")
                    CHERRW(197, OUTCNT) = (Val(drj("tb1_H017"))).ToString("#,0")
                    CHERRW(281, OUTCNT) = If(drj("tb1_H013") <= drj("tb1_H017"), "○", "×")

                    CHERRW(31, OUTCNT) = "K023021"
                    CHERRW(115, OUTCNT) = (Val(drj("tb1_H023"))).ToString("#,0")
                    CHERRW(199, OUTCNT) = (Val(drj("tb1_H027"))).ToString("#,0")
                    CHERRW(283, OUTCNT) = If(drj("tb1_H023") <= drj("tb1_H027"), "○", "×")

                    CHERRW(33, OUTCNT) = "K023023"
                    CHERRW(117, OUTCNT) = (Val(drj("tb1_H014"))).ToString("#,0")
                    CHERRW(201, OUTCNT) = (Val(drj("tb1_H018"))).ToString("#,0")
                    CHERRW(285, OUTCNT) = If(drj("tb1_H014") <= drj("tb1_H018"), "○", "×")

                    CHERRW(35, OUTCNT) = "K023025"
                    CHERRW(119, OUTCNT) = (Val(drj("tb1_H024"))).ToString("#,0")
                    CHERRW(203, OUTCNT) = (Val(drj("tb1_H028"))).ToString("#,0")
                    CHERRW(287, OUTCNT) = If(drj("tb1_H024") <= drj("tb1_H028"), "○", "×")

                    CHERRW(37, OUTCNT) = "K023027"
                    CHERRW(121, OUTCNT) = (Val(drj("tb1_H015"))).ToString("#,0")
                    CHERRW(205, OUTCNT) = (Val(drj("tb1_H019"))).ToString("#,0")
                    CHERRW(289, OUTCNT) = If(drj("tb1_H015") <= drj("tb1_H019"), "○", "×")

                    CHERRW(39, OUTCNT) = "K023029"
                    CHERRW(123, OUTCNT) = (Val(drj("tb1_H025"))).ToString("#,0")
                    CHERRW(207, OUTCNT) = (Val(drj("tb1_H029"))).ToString("#,0")
                    CHERRW(291, OUTCNT) = If(drj("tb1_H025") <= drj("tb1_H029"), "○", "×")

                    CHERRW(41, OUTCNT) = "K023031"
                    ' From here the direction reverses: each H01x field must be at least its H02x
                    ' counterpart. For example, H013=10 and H023=10 gives ○.
                    CHERRW(125, OUTCNT) = (Val(drj("tb1_H013"))).ToString("#,0")
                    CHERRW(209, OUTCNT) = (Val(drj("tb1_H023"))).ToString("#,0")
                    CHERRW(293, OUTCNT) = If(drj("tb1_H013") >= drj("tb1_H023"), "○", "×")

                    ' Labels jump by four slots from here (41, 45, 49, 53), so slots 43, 47 and 51
                    ' and their offset partners are not written by this function.
                    CHERRW(45, OUTCNT) = "K023033"
                    CHERRW(129, OUTCNT) = (Val(drj("tb1_H014"))).ToString("#,0")
                    CHERRW(213, OUTCNT) = (Val(drj("tb1_H024"))).ToString("#,0")
                    CHERRW(297, OUTCNT) = If(drj("tb1_H014") >= drj("tb1_H024"), "○", "×")

                    CHERRW(49, OUTCNT) = "K023035"
                    CHERRW(133, OUTCNT) = (Val(drj("tb1_H015"))).ToString("#,0")
                    CHERRW(217, OUTCNT) = (Val(drj("tb1_H025"))).ToString("#,0")
                    CHERRW(301, OUTCNT) = If(drj("tb1_H015") >= drj("tb1_H025"), "○", "×")

                    CHERRW(53, OUTCNT) = "K023037"
                    CHERRW(137, OUTCNT) = (Val(drj("tb1_H017"))).ToString("#,0")
                    CHERRW(221, OUTCNT) = (Val(drj("tb1_H027"))).ToString("#,0")
                    CHERRW(305, OUTCNT) = If(drj("tb1_H017") >= drj("tb1_H027"), "○", "×")

                End While
            End If

            drj.Dispose()
            drj = Nothing

        Catch ex As Exception
            ' Uses the same wrapping as the function above, so errors from the two checks can be
            ' told apart by their prefix.
            Throw New Exception("基023CHK1 " & ex.Message, ex)
        Finally
            If Not drj Is Nothing Then drj.Dispose()
        End Try


        ' As above, True is returned whenever no exception occurred. The ○/× results are passed
        ' back only through CHERRW.
        Return True
    End Function

End Class
