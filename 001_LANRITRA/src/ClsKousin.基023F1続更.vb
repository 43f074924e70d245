' Recalculates the derived columns of two paired forms for the chosen insurers and writes them
' back. One query joins 様式23HF01N and 様式23HF012N row by row on year, prefecture and insurer. For
' each joined pair, the loop reads the entered figures and rebuilds the group subtotals, row
' totals and percentage ratios. It also pulls further figures from 様式23HF02N, 様式23HF02 and 算定省令
' through Refer and Refer2, then issues one UPDATE per table keyed by PKSEQ. The filter uses the
' shared fields gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ and gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, which must be set before the call.
Imports System.Data.Odbc

Partial Public Class ClsKousin

    '様式23-1-2-1
    Public Function 基023F1続更(gikbn1 As Integer) As Boolean
        ' Declared outside the Try so that the Finally block can dispose it, even when the query
        ' itself fails.
        Dim r As OdbcDataReader = Nothing
        ' Stays False until the whole loop has finished without an exception.
        Dim ret As Boolean = False
        ' Each column is aliased with its table prefix, tb1_ or tb2_, because both tables share
        ' the key and PKSEQ column names. The reader is indexed by these aliases below.
        Dim sql As String = "select "
        sql &= " tb1.PKSEQ as tb1_PKSEQ"
        sql &= ",tb2.PKSEQ as tb2_PKSEQ"
        sql &= ",tb1.年度 as tb1_年度"
        sql &= ",tb1.都道府県番号 as tb1_都道府県番号"
        sql &= ",tb1.保険者番号 as tb1_保険者番号"
        sql &= ",tb1.H01001 as tb1_H01001"
        sql &= ",tb1.H01002 as tb1_H01002"
        sql &= ",tb1.H01003 as tb1_H01003"
        sql &= ",tb1.H01004 as tb1_H01004"
        sql &= ",tb1.H01101 as tb1_H01101"
        sql &= ",tb1.H01102 as tb1_H01102"
        sql &= ",tb1.H01103 as tb1_H01103"
        sql &= ",tb1.H01104 as tb1_H01104"
        sql &= ",tb1.H01201 as tb1_H01201"
        sql &= ",tb1.H01202 as tb1_H01202"
        sql &= ",tb1.H01203 as tb1_H01203"
        sql &= ",tb1.H01204 as tb1_H01204"
        sql &= ",tb1.H01301 as tb1_H01301"
        sql &= ",tb1.H01302 as tb1_H01302"
        sql &= ",tb1.H01303 as tb1_H01303"
        sql &= ",tb1.H01304 as tb1_H01304"
        sql &= ",tb1.H01401 as tb1_H01401"
        sql &= ",tb1.H01402 as tb1_H01402"
        sql &= ",tb1.H01403 as tb1_H01403"
        sql &= ",tb1.H01404 as tb1_H01404"
        sql &= ",tb1.H01501 as tb1_H01501"
        sql &= ",tb1.H01502 as tb1_H01502"
        sql &= ",tb1.H01503 as tb1_H01503"
        sql &= ",tb1.H01504 as tb1_H01504"
        sql &= ",tb1.H01601 as tb1_H01601"
        sql &= ",tb1.H01602 as tb1_H01602"
        sql &= ",tb1.H01603 as tb1_H01603"
        sql &= ",tb1.H01604 as tb1_H01604"
        sql &= ",tb1.H01701 as tb1_H01701"
        sql &= ",tb1.H01702 as tb1_H01702"
        sql &= ",tb1.H01703 as tb1_H01703"
        sql &= ",tb1.H01704 as tb1_H01704"
        sql &= ",tb1.H01801 as tb1_H01801"
        sql &= ",tb1.H01802 as tb1_H01802"
        sql &= ",tb1.H01803 as tb1_H01803"
        sql &= ",tb1.H01804 as tb1_H01804"
        sql &= ",tb1.H01901 as tb1_H01901"
        sql &= ",tb1.H01902 as tb1_H01902"
        sql &= ",tb1.H01903 as tb1_H01903"
        sql &= ",tb1.H01904 as tb1_H01904"
        sql &= ",tb1.H02001 as tb1_H02001"
        sql &= ",tb1.H02002 as tb1_H02002"
        sql &= ",tb1.H02003 as tb1_H02003"
        sql &= ",tb1.H02004 as tb1_H02004"
        sql &= ",tb1.H02201 as tb1_H02201"
        sql &= ",tb1.H02202 as tb1_H02202"
        sql &= ",tb1.H02203 as tb1_H02203"
        sql &= ",tb1.H02204 as tb1_H02204"
        sql &= ",tb1.H04101 as tb1_H04101"
        sql &= ",tb1.H04102 as tb1_H04102"
        sql &= ",tb1.H04103 as tb1_H04103"
        sql &= ",tb1.H04104 as tb1_H04104"
        sql &= ",tb1.H011I as tb1_H011I"
        sql &= ",tb1.H012I as tb1_H012I"
        sql &= ",tb1.H013I as tb1_H013I"
        sql &= ",tb1.H014I as tb1_H014I"
        sql &= ",tb1.H015I as tb1_H015I"
        sql &= ",tb1.H016I as tb1_H016I"
        sql &= ",tb1.H017I as tb1_H017I"
        sql &= ",tb1.H018I as tb1_H018I"
        sql &= ",tb1.H019I as tb1_H019I"
        sql &= ",tb1.H020I as tb1_H020I"
        sql &= ",tb1.H022I as tb1_H022I"
        sql &= ",tb1.省令8条 as tb1_省令8条"
        sql &= ",tb2.H05301 as tb2_H05301"
        sql &= ",tb2.H05302 as tb2_H05302"
        sql &= ",tb2.H05303 as tb2_H05303"
        sql &= ",tb2.H05304 as tb2_H05304"
        sql &= ",tb2.H05401 as tb2_H05401"
        sql &= ",tb2.H05402 as tb2_H05402"
        sql &= ",tb2.H05403 as tb2_H05403"
        sql &= ",tb2.H05404 as tb2_H05404"
        sql &= ",tb2.H05501 as tb2_H05501"
        sql &= ",tb2.H05502 as tb2_H05502"
        sql &= ",tb2.H05503 as tb2_H05503"
        sql &= ",tb2.H05504 as tb2_H05504"
        sql &= ",tb2.H05601 as tb2_H05601"
        sql &= ",tb2.H05602 as tb2_H05602"
        sql &= ",tb2.H05603 as tb2_H05603"
        sql &= ",tb2.H05604 as tb2_H05604"
        sql &= ",tb2.H05701 as tb2_H05701"
        sql &= ",tb2.H05702 as tb2_H05702"
        sql &= ",tb2.H05703 as tb2_H05703"
        sql &= ",tb2.H05704 as tb2_H05704"
        sql &= ",tb2.H05801 as tb2_H05801"
        sql &= ",tb2.H05802 as tb2_H05802"
        sql &= ",tb2.H05803 as tb2_H05803"
        sql &= ",tb2.H05804 as tb2_H05804"
        sql &= ",tb2.H05901 as tb2_H05901"
        sql &= ",tb2.H05902 as tb2_H05902"
        sql &= ",tb2.H05903 as tb2_H05903"
        sql &= ",tb2.H05904 as tb2_H05904"
        sql &= ",tb2.H06001 as tb2_H06001"
        sql &= ",tb2.H06002 as tb2_H06002"
        sql &= ",tb2.H06003 as tb2_H06003"
        sql &= ",tb2.H06004 as tb2_H06004"
        sql &= ",tb2.H053I as tb2_H053I"
        sql &= ",tb2.H054I as tb2_H054I"
        sql &= ",tb2.H055I as tb2_H055I"
        sql &= ",tb2.H056I as tb2_H056I"
        sql &= ",tb2.H057I as tb2_H057I"
        sql &= ",tb2.H058I as tb2_H058I"
        sql &= ",tb2.H059I as tb2_H059I"
        sql &= ",tb2.H060I as tb2_H060I"

        ' Because this is an inner join, an insurer present in only one of the two tables is
        ' skipped entirely, and neither of its rows is updated.
        sql &= " from 様式23HF01N as tb1"
        ' The join uses the same three keys that later form the condition of every Refer and
        ' Refer2 call.
        sql &= " inner join 様式23HF012N as tb2 on tb1.年度 =  tb2.年度"
        sql &= " and tb1.都道府県番号 =  tb2.都道府県番号"
        sql &= " and tb1.保険者番号 =  tb2.保険者番号"

        ' The year is compared as quoted text, while the prefecture and insurer numbers are
        ' inserted as bare numbers.
        sql &= "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "' "
        sql &= " and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " "
        ' gikbn1 chooses the scope. A value of 0 limits the rows to the single insurer in
        ' gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, and 1 takes every insurer of the prefecture whose 保険者マスタ row has SEL = 1.
        ' Any other value satisfies neither branch, so no rows come back and the function returns
        ' True without updating anything.
        sql &= " and  (( " & gikbn1.ToString & " = 0  and  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ")"
        sql &= "  or  ( " & gikbn1.ToString & "= 1  and  "
        ' The subquery is evaluated per row, using that row's own prefecture and insurer as TCD
        ' and HCD.
        sql &= " (select SEL from 保険者マスタ where TCD =  tb1.都道府県番号  and  HCD = tb1.保険者番号)  = 1)) "

        Try
            ' The reader stays open for the whole loop, so the two UPDATEs for each row run
            ' through db while it is still being read.
            r = db.ExecuteSql2(sql)
            If r.HasRows Then
                '該当データあり
                Do While r.Read
                    '管理項目
                    Dim wk年度 As Date
                    Dim wk都道府県番号 As Decimal
                    Dim wk保険者番号 As Decimal

                    ' Each assignment converts the column value to the declared type. A NULL in
                    ' any column read here makes the conversion throw, which ends the loop through
                    ' the Catch below.
                    wk年度 = r("tb1_年度")
                    wk都道府県番号 = r("tb1_都道府県番号")
                    wk保険者番号 = r("tb1_保険者番号")

                    '様式23-1-2-1
                    Dim wkH01101 As Decimal = r("tb1_H01101")
                    Dim wkH01102 As Decimal = r("tb1_H01102")
                    Dim wkH01103 As Decimal = r("tb1_H01103")
                    Dim wkH01104 As Decimal = r("tb1_H01104")
                    Dim wkH01201 As Decimal = r("tb1_H01201")
                    Dim wkH01202 As Decimal = r("tb1_H01202")
                    Dim wkH01203 As Decimal = r("tb1_H01203")
                    Dim wkH01204 As Decimal = r("tb1_H01204")
                    Dim wkH01301 As Decimal = r("tb1_H01301")
                    Dim wkH01302 As Decimal = r("tb1_H01302")
                    Dim wkH01303 As Decimal = r("tb1_H01303")
                    Dim wkH01304 As Decimal = r("tb1_H01304")
                    Dim wkH01401 As Decimal = r("tb1_H01401")
                    Dim wkH01402 As Decimal = r("tb1_H01402")
                    Dim wkH01403 As Decimal = r("tb1_H01403")
                    Dim wkH01404 As Decimal = r("tb1_H01404")
                    Dim wkH01501 As Decimal = r("tb1_H01501")
                    Dim wkH01502 As Decimal = r("tb1_H01502")
                    Dim wkH01503 As Decimal = r("tb1_H01503")
                    Dim wkH01504 As Decimal = r("tb1_H01504")
                    ' Group 016 is not read from the table but rebuilt as the sum of groups 013,
                    ' 014 and 015 at the same position. For example, 10 + 5 + 2 gives H01601 = 17.
                    Dim wkH01601 As Decimal = wkH01301 + wkH01401 + wkH01501
                    Dim wkH01602 As Decimal = wkH01302 + wkH01402 + wkH01502
                    Dim wkH01603 As Decimal = wkH01303 + wkH01403 + wkH01503
                    Dim wkH01604 As Decimal = wkH01304 + wkH01404 + wkH01504
                    Dim wkH01701 As Decimal = r("tb1_H01701")
                    Dim wkH01702 As Decimal = r("tb1_H01702")
                    Dim wkH01703 As Decimal = r("tb1_H01703")
                    Dim wkH01704 As Decimal = r("tb1_H01704")
                    Dim wkH01801 As Decimal = r("tb1_H01801")
                    Dim wkH01802 As Decimal = r("tb1_H01802")
                    Dim wkH01803 As Decimal = r("tb1_H01803")
                    Dim wkH01804 As Decimal = r("tb1_H01804")
                    Dim wkH01901 As Decimal = r("tb1_H01901")
                    Dim wkH01902 As Decimal = r("tb1_H01902")
                    Dim wkH01903 As Decimal = r("tb1_H01903")
                    Dim wkH01904 As Decimal = r("tb1_H01904")
                    ' Group 020 is rebuilt in the same way, as the sum of groups 017, 018 and 019
                    ' at each position.
                    Dim wkH02001 As Decimal = wkH01701 + wkH01801 + wkH01901
                    Dim wkH02002 As Decimal = wkH01702 + wkH01802 + wkH01902
                    Dim wkH02003 As Decimal = wkH01703 + wkH01803 + wkH01903
                    Dim wkH02004 As Decimal = wkH01704 + wkH01804 + wkH01904
                    ' These four numerators come from 様式23HF02N, a table separate from the ones
                    ' being updated. Each is the sum of its stored H056 and H057 columns at the
                    ' same position.
                    Dim wkH02201 As Decimal = Refer2("様式23HF02N", "H05601+H05701", "年度 = '" & wk年度 & "' And 都道府県番号 = " & wk都道府県番号 & " And 保険者番号 = " & wk保険者番号, "")
                    Dim wkH02202 As Decimal = Refer2("様式23HF02N", "H05602+H05702", "年度 = '" & wk年度 & "' And 都道府県番号 = " & wk都道府県番号 & " And 保険者番号 = " & wk保険者番号, "")
                    Dim wkH02203 As Decimal = Refer2("様式23HF02N", "H05603+H05703", "年度 = '" & wk年度 & "' And 都道府県番号 = " & wk都道府県番号 & " And 保険者番号 = " & wk保険者番号, "")
                    Dim wkH02204 As Decimal = Refer2("様式23HF02N", "H05604+H05704", "年度 = '" & wk年度 & "' And 都道府県番号 = " & wk都道府県番号 & " And 保険者番号 = " & wk保険者番号, "")
                    ' These are the ratio denominators: in 様式23HF02N, groups 056 through 059
                    ' summed, minus group 060, at each position.
                    Dim wkC As Decimal = Refer2("様式23HF02N", "H05601+H05701+H05801+H05901-H06001", "年度 = '" & wk年度 & "' And 都道府県番号 = " & wk都道府県番号 & " And 保険者番号 = " & wk保険者番号, "")
                    Dim wkD As Decimal = Refer2("様式23HF02N", "H05602+H05702+H05802+H05902-H06002", "年度 = '" & wk年度 & "' And 都道府県番号 = " & wk都道府県番号 & " And 保険者番号 = " & wk保険者番号, "")
                    Dim wkE As Decimal = Refer2("様式23HF02N", "H05603+H05703+H05803+H05903-H06003", "年度 = '" & wk年度 & "' And 都道府県番号 = " & wk都道府県番号 & " And 保険者番号 = " & wk保険者番号, "")
                    Dim wkF As Decimal = Refer2("様式23HF02N", "H05604+H05704+H05804+H05904-H06004", "年度 = '" & wk年度 & "' And 都道府県番号 = " & wk都道府県番号 & " And 保険者番号 = " & wk保険者番号, "")
                    ' Each is a percentage of numerator over denominator, rounded to zero decimal
                    ' places by cm.Round with mode 1, and a zero denominator yields 0 instead of a
                    ' division. With wkH02201 = 30 and wkC = 120, the result is 30 / 120 * 100 =
                    ' 25, which is stored in H02201.
                    Dim wkH02201B As Decimal = If(wkC = 0, 0, cm.Round(wkH02201 / wkC * 100, 0, 1))
                    Dim wkH02202B As Decimal = If(wkD = 0, 0, cm.Round(wkH02202 / wkD * 100, 0, 1))
                    Dim wkH02203B As Decimal = If(wkE = 0, 0, cm.Round(wkH02203 / wkE * 100, 0, 1))
                    Dim wkH02204B As Decimal = If(wkF = 0, 0, cm.Round(wkH02204 / wkF * 100, 0, 1))
                    '様式23-1-2-2
                    Dim wkH05301 As Decimal = r("tb2_H05301")
                    Dim wkH05302 As Decimal = r("tb2_H05302")
                    Dim wkH05303 As Decimal = r("tb2_H05303")
                    Dim wkH05304 As Decimal = r("tb2_H05304")
                    Dim wkH05401 As Decimal = r("tb2_H05401")
                    Dim wkH05402 As Decimal = r("tb2_H05402")
                    Dim wkH05403 As Decimal = r("tb2_H05403")
                    Dim wkH05404 As Decimal = r("tb2_H05404")
                    Dim wkH05501 As Decimal = r("tb2_H05501")
                    Dim wkH05502 As Decimal = r("tb2_H05502")
                    Dim wkH05503 As Decimal = r("tb2_H05503")
                    Dim wkH05504 As Decimal = r("tb2_H05504")
                    ' Group 056 is rebuilt as the sum of groups 053, 054 and 055 at each position,
                    ' matching how 016 is built on the first form.
                    Dim wkH05601 As Decimal = wkH05301 + wkH05401 + wkH05501
                    Dim wkH05602 As Decimal = wkH05302 + wkH05402 + wkH05502
                    Dim wkH05603 As Decimal = wkH05303 + wkH05403 + wkH05503
                    Dim wkH05604 As Decimal = wkH05304 + wkH05404 + wkH05504
                    Dim wkH05701 As Decimal = r("tb2_H05701")
                    Dim wkH05702 As Decimal = r("tb2_H05702")
                    Dim wkH05703 As Decimal = r("tb2_H05703")
                    Dim wkH05704 As Decimal = r("tb2_H05704")
                    Dim wkH05801 As Decimal = r("tb2_H05801")
                    Dim wkH05802 As Decimal = r("tb2_H05802")
                    Dim wkH05803 As Decimal = r("tb2_H05803")
                    Dim wkH05804 As Decimal = r("tb2_H05804")
                    Dim wkH05901 As Decimal = r("tb2_H05901")
                    Dim wkH05902 As Decimal = r("tb2_H05902")
                    Dim wkH05903 As Decimal = r("tb2_H05903")
                    Dim wkH05904 As Decimal = r("tb2_H05904")
                    ' Group 060 is the sum of groups 057, 058 and 059 at each position.
                    Dim wkH06001 As Decimal = wkH05701 + wkH05801 + wkH05901
                    Dim wkH06002 As Decimal = wkH05702 + wkH05802 + wkH05902
                    Dim wkH06003 As Decimal = wkH05703 + wkH05803 + wkH05903
                    Dim wkH06004 As Decimal = wkH05704 + wkH05804 + wkH05904
                    ' This numerator adds the H056I+H057I expression from both 様式23HF02 and
                    ' 様式23HF02N for the same keys.
                    Dim wkH056I As Decimal = Refer2("様式23HF02", "H056I+H057I", "年度 = '" & wk年度 & "' And 都道府県番号 = " & wk都道府県番号 & " And 保険者番号 = " & wk保険者番号, "") + Refer2("様式23HF02N", "H056I+H057I", "年度 = '" & wk年度 & "' And 都道府県番号 = " & wk都道府県番号 & " And 保険者番号 = " & wk保険者番号, "")
                    ' The denominator likewise combines both tables. Its result is stored below as
                    ' H022I.
                    Dim wkH060I As Decimal = Refer2("様式23HF02", "H056I+H057I+H058I+H059I-H060I", "年度 = '" & wk年度 & "' And 都道府県番号 = " & wk都道府県番号 & " And 保険者番号 = " & wk保険者番号, "") + Refer2("様式23HF02N", "H056I+H057I+H058I+H059I-H060I", "年度 = '" & wk年度 & "' And 都道府県番号 = " & wk都道府県番号 & " And 保険者番号 = " & wk保険者番号, "")
                    ' This ratio is rounded the same way as the others and is 0 when the
                    ' denominator is 0.
                    Dim wkC090 As Decimal = If(wkH060I = 0, 0, cm.Round(wkH056I / wkH060I * 100, 0, 1))
                    '様式23-1-2-1
                    sql = "UPDATE 様式23HF01N SET "
                    ' Columns H01001 to H01004 are copied from 様式23HF02N. The value Refer returns
                    ' is placed inside quotes, so it is written as text.
                    sql &= " H01001 =  " & "'" & Refer("様式23HF02N", "H01001", "年度 = '" & wk年度 & "' And 都道府県番号 = " & wk都道府県番号 & " And 保険者番号 = " & wk保険者番号, "") & "'"
                    sql &= ",H01002 =  " & "'" & Refer("様式23HF02N", "H01002", "年度 = '" & wk年度 & "' And 都道府県番号 = " & wk都道府県番号 & " And 保険者番号 = " & wk保険者番号, "") & "'"
                    sql &= ",H01003 =  " & "'" & Refer("様式23HF02N", "H01003", "年度 = '" & wk年度 & "' And 都道府県番号 = " & wk都道府県番号 & " And 保険者番号 = " & wk保険者番号, "") & "'"
                    sql &= ",H01004 =  " & "'" & Refer("様式23HF02N", "H01004", "年度 = '" & wk年度 & "' And 都道府県番号 = " & wk都道府県番号 & " And 保険者番号 = " & wk保険者番号, "") & "'"
                    ' The derived Decimal values are appended unquoted, as numeric literals.
                    sql &= ",H01601 =  " & wkH01601
                    sql &= ",H01602 =  " & wkH01602
                    sql &= ",H01603 =  " & wkH01603
                    sql &= ",H01604 =  " & wkH01604
                    sql &= ",H02001 =  " & wkH02001
                    sql &= ",H02002 =  " & wkH02002
                    sql &= ",H02003 =  " & wkH02003
                    sql &= ",H02004 =  " & wkH02004
                    ' The B variables hold the percentages, not the raw sums that Refer2 returned.
                    sql &= ",H02201 =  " & wkH02201B
                    sql &= ",H02202 =  " & wkH02202B
                    sql &= ",H02203 =  " & wkH02203B
                    sql &= ",H02204 =  " & wkH02204B
                    ' The + operator binds tighter than &, so the four positions are summed before
                    ' the result is appended. For values 1, 2, 3 and 4, this writes H011I = 10.
                    sql &= ",H011I =  " & wkH01101 + wkH01102 + wkH01103 + wkH01104
                    sql &= ",H012I =  " & wkH01201 + wkH01202 + wkH01203 + wkH01204
                    sql &= ",H013I =  " & wkH01301 + wkH01302 + wkH01303 + wkH01304
                    sql &= ",H014I =  " & wkH01401 + wkH01402 + wkH01403 + wkH01404
                    sql &= ",H015I =  " & wkH01501 + wkH01502 + wkH01503 + wkH01504
                    ' H016I and H020I total the freshly derived group values, so they agree with
                    ' H01601–H01604 and H02001–H02004 written in this same statement.
                    sql &= ",H016I =  " & wkH01601 + wkH01602 + wkH01603 + wkH01604
                    sql &= ",H017I =  " & wkH01701 + wkH01702 + wkH01703 + wkH01704
                    sql &= ",H018I =  " & wkH01801 + wkH01802 + wkH01803 + wkH01804
                    sql &= ",H019I =  " & wkH01901 + wkH01902 + wkH01903 + wkH01904
                    sql &= ",H020I =  " & wkH02001 + wkH02002 + wkH02003 + wkH02004
                    sql &= ",H022I =  " & wkC090
                    ' 省令8条 takes the 基盤 column of 算定省令, matched on NENDO, TCD and HCD, and is
                    ' written as quoted text.
                    sql &= ",省令8条 =  " & "'" & Refer("算定省令", "基盤", "NENDO = '" & wk年度 & "' And TCD = " & wk都道府県番号 & " And HCD = " & wk保険者番号, "") & "'"
                    ' The update targets exactly the tb1 row that was read, through its PKSEQ from
                    ' the reader.
                    sql += " where PKSEQ = " & r("tb1_PKSEQ") & ";"
                    db.ExecuteSql(sql)
                    '様式23-1-2-2
                    sql = "UPDATE 様式23HF012N SET "
                    ' On the second form, only the derived groups and totals are written. The
                    ' entered groups 053–055 and 057–059 are left as they were read.
                    sql &= " H05601 =  " & wkH05601
                    sql &= ",H05602 =  " & wkH05602
                    sql &= ",H05603 =  " & wkH05603
                    sql &= ",H05604 =  " & wkH05604
                    sql &= ",H06001 =  " & wkH06001
                    sql &= ",H06002 =  " & wkH06002
                    sql &= ",H06003 =  " & wkH06003
                    sql &= ",H06004 =  " & wkH06004
                    ' Row totals are computed as on the first form; for example, H053I is the sum
                    ' of H05301 to H05304.
                    sql &= ",H053I =  " & wkH05301 + wkH05302 + wkH05303 + wkH05304
                    sql &= ",H054I =  " & wkH05401 + wkH05402 + wkH05403 + wkH05404
                    sql &= ",H055I =  " & wkH05501 + wkH05502 + wkH05503 + wkH05504
                    sql &= ",H056I =  " & wkH05601 + wkH05602 + wkH05603 + wkH05604
                    sql &= ",H057I =  " & wkH05701 + wkH05702 + wkH05703 + wkH05704
                    sql &= ",H058I =  " & wkH05801 + wkH05802 + wkH05803 + wkH05804
                    sql &= ",H059I =  " & wkH05901 + wkH05902 + wkH05903 + wkH05904
                    sql &= ",H060I =  " & wkH06001 + wkH06002 + wkH06003 + wkH06004
                    ' Keying this update on tb2's PKSEQ means each joined pair updates exactly one
                    ' row in each table.
                    sql += " where PKSEQ = " & r("tb2_PKSEQ") & ";"
                    db.ExecuteSql(sql)

                Loop
            Else
                '該当データなし
            End If

            ' This line is also reached when no rows matched. Because the Catch always rethrows,
            ' the function either returns True or raises an exception, and never returns False.
            ret = True
        Catch ex As Exception
            ' The method name is prefixed to the message, and the original exception is kept as
            ' the InnerException. Rows already updated in earlier iterations are not undone here.
            Throw New Exception("基023F1続更 " & ex.Message, ex)
        Finally
            ' Runs on both success and failure, releasing the reader opened by ExecuteSql2.
            If r IsNot Nothing Then r.Dispose()
        End Try

        Return ret
    End Function

End Class
