' Recalculates the stored figures of each 様式23H0 row for the current year and prefecture and
' writes them back with one UPDATE per row. 基023更 selects the rows and reads a per-row switch from
' 基様式選択表.Y023F. When the switch is 1, most items are pulled from the 様式23HF* tables and their N
' counterparts; otherwise the stored figures are kept, and shares, products and totals are derived
' from them. The flags 入力フラグ, 入力フラグ２ and 入力フラグ３ keep stored values for the items they guard. The
' derived locals feed one another in order: H041_2 before the shares, the shares before the
' products, and the products before the totals.
Imports System.Data.Odbc
Partial Public Class ClsKousin

    ''' <summary>
    ''' gikbn1 chooses the scope. With 0, only the insurer in gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ is updated; with 1, every
    ''' insurer whose 保険者マスタ row has SEL = 1 is updated. Any other value matches no row, so nothing
    ''' is written and True is returned. The globals gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ and gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ must be
    ''' set before the call.
    ''' </summary>
    Public Function 基023更(ByVal gikbn1 As Integer) As Boolean
        ' Holds the text of the UPDATE statement for the current row, not a file name; it is
        ' reassigned from scratch on each pass of the loop.
        Dim excelFileName2 As String

        Dim dr2 As OdbcDataReader = Nothing
        ' Set to True only after the loop finishes. Because the Catch block rethrows, the method
        ' either returns True or throws.
        Dim f As Boolean = False
        ' The select list must contain every tb1_ alias read inside the loop, because the reader's
        ' indexer throws for a column name it does not have.
        Dim strSQL As String = "select "
        strSQL += " tb1.PKSEQ as tb1_PKSEQ"
        strSQL += ",tb1.年度 as tb1_年度"
        strSQL += ",tb1.都道府県番号 as tb1_都道府県番号"
        strSQL += ",tb1.保険者番号 as tb1_保険者番号"
        strSQL += ",tb1.H011 as tb1_H011"
        strSQL += ",tb1.H012 as tb1_H012"
        strSQL += ",tb1.H013 as tb1_H013"
        strSQL += ",tb1.H014 as tb1_H014"
        strSQL += ",tb1.H015 as tb1_H015"
        strSQL += ",tb1.H016 as tb1_H016"
        strSQL += ",tb1.H017 as tb1_H017"
        strSQL += ",tb1.H018 as tb1_H018"
        strSQL += ",tb1.H019 as tb1_H019"
        strSQL += ",tb1.H020 as tb1_H020"
        strSQL += ",tb1.H022 as tb1_H022"
        strSQL += ",tb1.H041 as tb1_H041"
        ' 入力フラグ２ = 1 keeps the stored H041 instead of recomputing it.
        strSQL += ",tb1.入力フラグ２ as tb1_入力フラグ２"
        strSQL += ",tb1.H023 as tb1_H023"
        strSQL += ",tb1.H024 as tb1_H024"
        strSQL += ",tb1.H025 as tb1_H025"
        strSQL += ",tb1.H026 as tb1_H026"
        strSQL += ",tb1.H027 as tb1_H027"
        strSQL += ",tb1.H028 as tb1_H028"
        strSQL += ",tb1.H029 as tb1_H029"
        strSQL += ",tb1.H030 as tb1_H030"
        strSQL += ",tb1.H056 as tb1_H056"
        strSQL += ",tb1.H057 as tb1_H057"
        strSQL += ",tb1.H058 as tb1_H058"
        strSQL += ",tb1.H059 as tb1_H059"
        strSQL += ",tb1.H060 as tb1_H060"
        strSQL += ",tb1.H071 as tb1_H071"
        strSQL += ",tb1.H078 as tb1_H078"
        ' 入力フラグ３ = 1 keeps the stored shares H078–H080 and H088–H090 unless the row's switch is 1.
        strSQL += ",tb1.入力フラグ３ as tb1_入力フラグ３"
        strSQL += ",tb1.H079 as tb1_H079"
        strSQL += ",tb1.H080 as tb1_H080"
        strSQL += ",tb1.H081 as tb1_H081"
        strSQL += ",tb1.H088 as tb1_H088"
        strSQL += ",tb1.H089 as tb1_H089"
        strSQL += ",tb1.H090 as tb1_H090"
        strSQL += ",tb1.H091 as tb1_H091"
        ' 入力フラグ = 1 keeps the stored products H091–H098 and A111–A118 ahead of every other source.
        strSQL += ",tb1.入力フラグ as tb1_入力フラグ"
        strSQL += ",tb1.H092 as tb1_H092"
        strSQL += ",tb1.H093 as tb1_H093"
        strSQL += ",tb1.H094 as tb1_H094"
        strSQL += ",tb1.H095 as tb1_H095"
        strSQL += ",tb1.H096 as tb1_H096"
        strSQL += ",tb1.H097 as tb1_H097"
        strSQL += ",tb1.H098 as tb1_H098"
        strSQL += ",tb1.H099 as tb1_H099"
        strSQL += ",tb1.H100 as tb1_H100"
        strSQL += ",tb1.A111 as tb1_A111"
        strSQL += ",tb1.A112 as tb1_A112"
        strSQL += ",tb1.A113 as tb1_A113"
        strSQL += ",tb1.A114 as tb1_A114"
        strSQL += ",tb1.A115 as tb1_A115"
        strSQL += ",tb1.A116 as tb1_A116"
        strSQL += ",tb1.A117 as tb1_A117"
        strSQL += ",tb1.A118 as tb1_A118"
        strSQL += ",tb1.A119 as tb1_A119"
        strSQL += ",tb1.A120 as tb1_A120"
        strSQL += ",tb1.省令8条 as tb1_省令8条"
        strSQL += " from 様式23H0 as tb1"
        ' The year is compared as a quoted string, while the prefecture and insurer numbers are
        ' inserted unquoted, so they must render as plain numbers.
        strSQL += "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "' "
        strSQL += " and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString
        ' gikbn1 is written into the SQL as a literal, so both scopes live in one statement and
        ' the server picks the branch by evaluating, for example, 0 = 0 or 1 = 0.
        strSQL += "  and  (( " & gikbn1.ToString & " = 0 "
        strSQL += " and  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ")"
        strSQL += " or  ( " & gikbn1.ToString & "= 1 "
        ' This is a scalar subquery. If 保険者マスタ has no row for the prefecture and insurer, it
        ' yields NULL, the comparison is not true, and the row is left out.
        strSQL += " and   (select SEL from 保険者マスタ where "
        strSQL += " TCD = tb1.都道府県番号 "
        strSQL += " and  HCD = tb1.保険者番号)  = 1)) "

        Try
            ' The reader stays open for the whole loop, while Refer2, Refer and ExecuteSql run
            ' further statements for each row.
            dr2 = db.ExecuteSql2(strSQL)
            If dr2.HasRows = True Then

                Do Until dr2.Read = False
                    ' These typed copies are used only in the 省令8条 lookup; every other condition
                    ' concatenates the raw reader values instead.
                    Dim 年度 As Date = dr2("tb1_年度")
                    Dim 都道府県番号 As Decimal = dr2("tb1_都道府県番号")
                    Dim 保険者番号 As Decimal = dr2("tb1_保険者番号")

                    ' This is the per-row switch. When ikbn is 1, items come from the 様式23HF*
                    ' lookups and the H071/H081 shares are forced to 0. For any other value,
                    ' stored columns and derived figures are used.
                    Dim ikbn As Decimal = (Refer2("基様式選択表", "Y023F", "NENDO = '" & dr2("tb1_年度") & "'" & " And " & "TCD" & " = " & dr2("tb1_都道府県番号") & " And " & "HCD" & " = " & dr2("tb1_保険者番号"), ""))

                    ' Each item follows this pattern. When ikbn is 1, the value is the Refer2
                    ' result for column H013I in 様式23HF01, combined with + with the same column
                    ' from 様式23HF01N, both filtered by the current row's year, prefecture and
                    ' insurer. Otherwise the row's stored H013 is kept. H014–H019 repeat the
                    ' pattern.
                    Dim H013_2 As Decimal = If(ikbn = 1, Refer2("様式23HF01", "H013I", "年度 = '" & dr2("tb1_年度") & "' And 都道府県番号 = " & dr2("tb1_都道府県番号") & " And 保険者番号 = " & dr2("tb1_保険者番号"), "") + Refer2("様式23HF01N", "H013I", "年度 = '" & dr2("tb1_年度") & "' And 都道府県番号 = " & dr2("tb1_都道府県番号") & " And 保険者番号 = " & dr2("tb1_保険者番号"), ""), dr2("tb1_H013"))
                    Dim H014_2 As Decimal = If(ikbn = 1, Refer2("様式23HF01", "H014I", "年度 = '" & dr2("tb1_年度") & "' And 都道府県番号 = " & dr2("tb1_都道府県番号") & " And 保険者番号 = " & dr2("tb1_保険者番号"), "") + Refer2("様式23HF01N", "H014I", "年度 = '" & dr2("tb1_年度") & "' And 都道府県番号 = " & dr2("tb1_都道府県番号") & " And 保険者番号 = " & dr2("tb1_保険者番号"), ""), dr2("tb1_H014"))
                    Dim H015_2 As Decimal = If(ikbn = 1, Refer2("様式23HF01", "H015I", "年度 = '" & dr2("tb1_年度") & "' And 都道府県番号 = " & dr2("tb1_都道府県番号") & " And 保険者番号 = " & dr2("tb1_保険者番号"), "") + Refer2("様式23HF01N", "H015I", "年度 = '" & dr2("tb1_年度") & "' And 都道府県番号 = " & dr2("tb1_都道府県番号") & " And 保険者番号 = " & dr2("tb1_保険者番号"), ""), dr2("tb1_H015"))
                    Dim H017_2 As Decimal = If(ikbn = 1, Refer2("様式23HF01", "H017I", "年度 = '" & dr2("tb1_年度") & "' And 都道府県番号 = " & dr2("tb1_都道府県番号") & " And 保険者番号 = " & dr2("tb1_保険者番号"), "") + Refer2("様式23HF01N", "H017I", "年度 = '" & dr2("tb1_年度") & "' And 都道府県番号 = " & dr2("tb1_都道府県番号") & " And 保険者番号 = " & dr2("tb1_保険者番号"), ""), dr2("tb1_H017"))
                    Dim H018_2 As Decimal = If(ikbn = 1, Refer2("様式23HF01", "H018I", "年度 = '" & dr2("tb1_年度") & "' And 都道府県番号 = " & dr2("tb1_都道府県番号") & " And 保険者番号 = " & dr2("tb1_保険者番号"), "") + Refer2("様式23HF01N", "H018I", "年度 = '" & dr2("tb1_年度") & "' And 都道府県番号 = " & dr2("tb1_都道府県番号") & " And 保険者番号 = " & dr2("tb1_保険者番号"), ""), dr2("tb1_H018"))
                    Dim H019_2 As Decimal = If(ikbn = 1, Refer2("様式23HF01", "H019I", "年度 = '" & dr2("tb1_年度") & "' And 都道府県番号 = " & dr2("tb1_都道府県番号") & " And 保険者番号 = " & dr2("tb1_保険者番号"), "") + Refer2("様式23HF01N", "H019I", "年度 = '" & dr2("tb1_年度") & "' And 都道府県番号 = " & dr2("tb1_都道府県番号") & " And 保険者番号 = " & dr2("tb1_保険者番号"), ""), dr2("tb1_H019"))
                    ' H041_2 selects the share ratios below. A stored value with 入力フラグ２ = 1 wins
                    ' over everything. Otherwise, a switch of 1 asks the H041 function with a
                    ' fixed literal and the insurer number, and any other switch keeps the stored
                    ' H041.
                    Dim H041_2 As Decimal = If(dr2("tb1_入力フラグ２") = 1, dr2("tb1_H041"), If(ikbn = 1, H041("Y2-3", dr2("tb1_保険者番号")), dr2("tb1_H041")))

                    ' These lookups read columns H053I–H059I of 様式23HF012, but they fall back to
                    ' the stored H023–H029 and are written back to H023–H029. The source column is
                    ' named 30 higher than the target column.
                    Dim H053_2 As Decimal = If(ikbn = 1, Refer2("様式23HF012", "H053I", "年度 = '" & dr2("tb1_年度") & "' And 都道府県番号 = " & dr2("tb1_都道府県番号") & " And 保険者番号 = " & dr2("tb1_保険者番号"), "") + Refer2("様式23HF012N", "H053I", "年度 = '" & dr2("tb1_年度") & "' And 都道府県番号 = " & dr2("tb1_都道府県番号") & " And 保険者番号 = " & dr2("tb1_保険者番号"), ""), dr2("tb1_H023"))
                    Dim H054_2 As Decimal = If(ikbn = 1, Refer2("様式23HF012", "H054I", "年度 = '" & dr2("tb1_年度") & "' And 都道府県番号 = " & dr2("tb1_都道府県番号") & " And 保険者番号 = " & dr2("tb1_保険者番号"), "") + Refer2("様式23HF012N", "H054I", "年度 = '" & dr2("tb1_年度") & "' And 都道府県番号 = " & dr2("tb1_都道府県番号") & " And 保険者番号 = " & dr2("tb1_保険者番号"), ""), dr2("tb1_H024"))
                    Dim H055_2 As Decimal = If(ikbn = 1, Refer2("様式23HF012", "H055I", "年度 = '" & dr2("tb1_年度") & "' And 都道府県番号 = " & dr2("tb1_都道府県番号") & " And 保険者番号 = " & dr2("tb1_保険者番号"), "") + Refer2("様式23HF012N", "H055I", "年度 = '" & dr2("tb1_年度") & "' And 都道府県番号 = " & dr2("tb1_都道府県番号") & " And 保険者番号 = " & dr2("tb1_保険者番号"), ""), dr2("tb1_H025"))
                    ' H057_2 comes from 様式23HF012 and goes to column H027. H057_3 comes from
                    ' 様式23HF02 and goes to column H057. The same pairing holds for H058 and H059,
                    ' so do not swap the two sets.
                    Dim H057_2 As Decimal = If(ikbn = 1, Refer2("様式23HF012", "H057I", "年度 = '" & dr2("tb1_年度") & "' And 都道府県番号 = " & dr2("tb1_都道府県番号") & " And 保険者番号 = " & dr2("tb1_保険者番号"), "") + Refer2("様式23HF012N", "H057I", "年度 = '" & dr2("tb1_年度") & "' And 都道府県番号 = " & dr2("tb1_都道府県番号") & " And 保険者番号 = " & dr2("tb1_保険者番号"), ""), dr2("tb1_H027"))
                    Dim H058_2 As Decimal = If(ikbn = 1, Refer2("様式23HF012", "H058I", "年度 = '" & dr2("tb1_年度") & "' And 都道府県番号 = " & dr2("tb1_都道府県番号") & " And 保険者番号 = " & dr2("tb1_保険者番号"), "") + Refer2("様式23HF012N", "H058I", "年度 = '" & dr2("tb1_年度") & "' And 都道府県番号 = " & dr2("tb1_都道府県番号") & " And 保険者番号 = " & dr2("tb1_保険者番号"), ""), dr2("tb1_H028"))
                    Dim H059_2 As Decimal = If(ikbn = 1, Refer2("様式23HF012", "H059I", "年度 = '" & dr2("tb1_年度") & "' And 都道府県番号 = " & dr2("tb1_都道府県番号") & " And 保険者番号 = " & dr2("tb1_保険者番号"), "") + Refer2("様式23HF012N", "H059I", "年度 = '" & dr2("tb1_年度") & "' And 都道府県番号 = " & dr2("tb1_都道府県番号") & " And 保険者番号 = " & dr2("tb1_保険者番号"), ""), dr2("tb1_H029"))

                    ' The 様式23HF02 group supplies columns H056–H060 and also feeds the H022
                    ' percentage.
                    Dim H056_2 As Decimal = If(ikbn = 1, Refer2("様式23HF02", "H056I", "年度 = '" & dr2("tb1_年度") & "' And 都道府県番号 = " & dr2("tb1_都道府県番号") & " And 保険者番号 = " & dr2("tb1_保険者番号"), "") + Refer2("様式23HF02N", "H056I", "年度 = '" & dr2("tb1_年度") & "' And 都道府県番号 = " & dr2("tb1_都道府県番号") & " And 保険者番号 = " & dr2("tb1_保険者番号"), ""), dr2("tb1_H056"))
                    Dim H057_3 As Decimal = If(ikbn = 1, Refer2("様式23HF02", "H057I", "年度 = '" & dr2("tb1_年度") & "' And 都道府県番号 = " & dr2("tb1_都道府県番号") & " And 保険者番号 = " & dr2("tb1_保険者番号"), "") + Refer2("様式23HF02N", "H057I", "年度 = '" & dr2("tb1_年度") & "' And 都道府県番号 = " & dr2("tb1_都道府県番号") & " And 保険者番号 = " & dr2("tb1_保険者番号"), ""), dr2("tb1_H057"))
                    Dim H058_3 As Decimal = If(ikbn = 1, Refer2("様式23HF02", "H058I", "年度 = '" & dr2("tb1_年度") & "' And 都道府県番号 = " & dr2("tb1_都道府県番号") & " And 保険者番号 = " & dr2("tb1_保険者番号"), "") + Refer2("様式23HF02N", "H058I", "年度 = '" & dr2("tb1_年度") & "' And 都道府県番号 = " & dr2("tb1_都道府県番号") & " And 保険者番号 = " & dr2("tb1_保険者番号"), ""), dr2("tb1_H058"))
                    Dim H059_3 As Decimal = If(ikbn = 1, Refer2("様式23HF02", "H059I", "年度 = '" & dr2("tb1_年度") & "' And 都道府県番号 = " & dr2("tb1_都道府県番号") & " And 保険者番号 = " & dr2("tb1_保険者番号"), "") + Refer2("様式23HF02N", "H059I", "年度 = '" & dr2("tb1_年度") & "' And 都道府県番号 = " & dr2("tb1_都道府県番号") & " And 保険者番号 = " & dr2("tb1_保険者番号"), ""), dr2("tb1_H059"))
                    Dim H060_2 As Decimal = If(ikbn = 1, Refer2("様式23HF02", "H060I", "年度 = '" & dr2("tb1_年度") & "' And 都道府県番号 = " & dr2("tb1_都道府県番号") & " And 保険者番号 = " & dr2("tb1_保険者番号"), "") + Refer2("様式23HF02N", "H060I", "年度 = '" & dr2("tb1_年度") & "' And 都道府県番号 = " & dr2("tb1_都道府県番号") & " And 保険者番号 = " & dr2("tb1_保険者番号"), ""), dr2("tb1_H060"))
                    ' With the switch at 1, H071_2 and H081_2 are 0, and so is every share derived
                    ' from them.
                    Dim H071_2 As Decimal = If(ikbn = 1, 0, dr2("tb1_H071"))
                    ' H078_2 is untyped because it may hold 0, the stored column or a formatted
                    ' string; the next line converts it with CDec. The ratio depends on H041_2: 1
                    ' gives 7/10, 2 gives 6/10, and anything else gives 5/10. For example, with
                    ' H071_2 = 1234 and H041_2 = 2, the value 740.4 is passed to CM.Round and then
                    ' formatted with no decimals.
                    Dim H078_2 = If(ikbn = 1, 0, If(dr2("tb1_入力フラグ３") = 1, dr2("tb1_H078"), If(H041_2 = 1, CStr(String.Format("{0:0}", CM.Round(H071_2 * 7 / 10, 0, 2))), If(H041_2 = 2, CStr(String.Format("{0:0}", CM.Round(H071_2 * 6 / 10, 0, 2))), CStr(String.Format("{0:0}", CM.Round(H071_2 * 5 / 10, 0, 2)))))))
                    Dim H078_3 As Decimal = CDec(H078_2)
                    ' H079 uses the smaller ratios 5/10, 4/10 or 3/10, chosen by H041_2 in the
                    ' same way.
                    Dim H079_2 = If(ikbn = 1, 0, If(dr2("tb1_入力フラグ３") = 1, dr2("tb1_H079"), If(H041_2 = 1, CStr(String.Format("{0:0}", CM.Round(H071_2 * 5 / 10, 0, 2))), If(H041_2 = 2, CStr(String.Format("{0:0}", CM.Round(H071_2 * 4 / 10, 0, 2))), CStr(String.Format("{0:0}", CM.Round(H071_2 * 3 / 10, 0, 2)))))))
                    Dim H079_3 As Decimal = CDec(H079_2)
                    ' H080 gets 2/10 of H071_2 only when H041_2 is 1. Otherwise it is 0, unless
                    ' 入力フラグ３ keeps the stored value.
                    Dim H080_2 As Decimal = If(ikbn = 1, 0, If(dr2("tb1_入力フラグ３") = 1, dr2("tb1_H080"), If(H041_2 = 1, CStr(String.Format("{0:0}", CM.Round(H071_2 * 2 / 10, 0, 2))), 0)))
                    Dim H081_2 As Decimal = If(ikbn = 1, 0, dr2("tb1_H081"))

                    ' H088–H090 repeat the H078–H080 rules on H081_2 instead of H071_2, with the
                    ' same ratios and flags.
                    Dim H088_2 = If(ikbn = 1, 0, If(dr2("tb1_入力フラグ３") = 1, dr2("tb1_H088"), If(H041_2 = 1, CStr(String.Format("{0:0}", CM.Round(H081_2 * 7 / 10, 0, 2))), If(H041_2 = 2, CStr(String.Format("{0:0}", CM.Round(H081_2 * 6 / 10, 0, 2))), CStr(String.Format("{0:0}", CM.Round(H081_2 * 5 / 10, 0, 2)))))))
                    Dim H088_3 As Decimal = CDec(H088_2)
                    Dim H089_2 = If(ikbn = 1, 0, If(dr2("tb1_入力フラグ３") = 1, dr2("tb1_H089"), If(H041_2 = 1, CStr(String.Format("{0:0}", CM.Round(H081_2 * 5 / 10, 0, 2))), If(H041_2 = 2, CStr(String.Format("{0:0}", CM.Round(H081_2 * 4 / 10, 0, 2))), CStr(String.Format("{0:0}", CM.Round(H081_2 * 3 / 10, 0, 2)))))))
                    Dim H089_3 As Decimal = CDec(H089_2)
                    Dim H090_2 As Decimal = If(ikbn = 1, 0, If(dr2("tb1_入力フラグ３") = 1, dr2("tb1_H090"), If(H041_2 = 1, CStr(String.Format("{0:0}", CM.Round(H081_2 * 2 / 10, 0, 2))), 0)))
                    ' Each product is taken from the stored column when 入力フラグ = 1, from 様式23HF04
                    ' plus 様式23HF04N when the switch is 1, and otherwise from a rounded share
                    ' times a count. The pairs are H091 = H078×H017, H092 = H088×H013, H094 =
                    ' H079×H018, H095 = H089×H014, H097 = H080×H019 and H098 = H090×H015.
                    Dim H091_2 As Decimal = If(dr2("tb1_入力フラグ") = 1, dr2("tb1_H091"), If(ikbn = 1, Refer2("様式23HF04", "H091I", "年度 = '" & dr2("tb1_年度") & "' And 都道府県番号 = " & dr2("tb1_都道府県番号") & " And 保険者番号 = " & dr2("tb1_保険者番号"), "") + Refer2("様式23HF04N", "H091I", "年度 = '" & dr2("tb1_年度") & "' And 都道府県番号 = " & dr2("tb1_都道府県番号") & " And 保険者番号 = " & dr2("tb1_保険者番号"), ""), CStr(String.Format("{0:0}", CM.Round(H078_3 * H017_2, 0, 0)))))
                    Dim H092_2 As Decimal = If(dr2("tb1_入力フラグ") = 1, dr2("tb1_H092"), If(ikbn = 1, Refer2("様式23HF04", "H092I", "年度 = '" & dr2("tb1_年度") & "' And 都道府県番号 = " & dr2("tb1_都道府県番号") & " And 保険者番号 = " & dr2("tb1_保険者番号"), "") + Refer2("様式23HF04N", "H092I", "年度 = '" & dr2("tb1_年度") & "' And 都道府県番号 = " & dr2("tb1_都道府県番号") & " And 保険者番号 = " & dr2("tb1_保険者番号"), ""), CStr(String.Format("{0:0}", CM.Round(H088_3 * H013_2, 0, 0)))))
                    Dim H094_2 As Decimal = If(dr2("tb1_入力フラグ") = 1, dr2("tb1_H094"), If(ikbn = 1, Refer2("様式23HF04", "H094I", "年度 = '" & dr2("tb1_年度") & "' And 都道府県番号 = " & dr2("tb1_都道府県番号") & " And 保険者番号 = " & dr2("tb1_保険者番号"), "") + Refer2("様式23HF04N", "H094I", "年度 = '" & dr2("tb1_年度") & "' And 都道府県番号 = " & dr2("tb1_都道府県番号") & " And 保険者番号 = " & dr2("tb1_保険者番号"), ""), CStr(String.Format("{0:0}", CM.Round(H079_3 * H018_2, 0, 0)))))
                    Dim H095_2 As Decimal = If(dr2("tb1_入力フラグ") = 1, dr2("tb1_H095"), If(ikbn = 1, Refer2("様式23HF04", "H095I", "年度 = '" & dr2("tb1_年度") & "' And 都道府県番号 = " & dr2("tb1_都道府県番号") & " And 保険者番号 = " & dr2("tb1_保険者番号"), "") + Refer2("様式23HF04N", "H095I", "年度 = '" & dr2("tb1_年度") & "' And 都道府県番号 = " & dr2("tb1_都道府県番号") & " And 保険者番号 = " & dr2("tb1_保険者番号"), ""), CStr(String.Format("{0:0}", CM.Round(H089_3 * H014_2, 0, 0)))))
                    Dim H097_2 As Decimal = If(dr2("tb1_入力フラグ") = 1, dr2("tb1_H097"), If(ikbn = 1, Refer2("様式23HF04", "H097I", "年度 = '" & dr2("tb1_年度") & "' And 都道府県番号 = " & dr2("tb1_都道府県番号") & " And 保険者番号 = " & dr2("tb1_保険者番号"), "") + Refer2("様式23HF04N", "H097I", "年度 = '" & dr2("tb1_年度") & "' And 都道府県番号 = " & dr2("tb1_都道府県番号") & " And 保険者番号 = " & dr2("tb1_保険者番号"), ""), CStr(String.Format("{0:0}", CM.Round(H080_2 * H019_2, 0, 0)))))
                    Dim H098_2 As Decimal = If(dr2("tb1_入力フラグ") = 1, dr2("tb1_H098"), If(ikbn = 1, Refer2("様式23HF04", "H098I", "年度 = '" & dr2("tb1_年度") & "' And 都道府県番号 = " & dr2("tb1_都道府県番号") & " And 保険者番号 = " & dr2("tb1_保険者番号"), "") + Refer2("様式23HF04N", "H098I", "年度 = '" & dr2("tb1_年度") & "' And 都道府県番号 = " & dr2("tb1_都道府県番号") & " And 保険者番号 = " & dr2("tb1_保険者番号"), ""), CStr(String.Format("{0:0}", CM.Round(H090_2 * H015_2, 0, 0)))))

                    ' The A items follow the same three-way rule. Their lookups are columns
                    ' H131I–H138I of 様式23HF042 and its N table, and their fallback multiplies the
                    ' shares by the H053–H059 group: A111 = H078×H057_2, A112 = H088×H053_2, A114
                    ' = H079×H058_2, and so on.
                    Dim A111_2 As Decimal = If(dr2("tb1_入力フラグ") = 1, dr2("tb1_A111"), If(ikbn = 1, Refer2("様式23HF042", "H131I", "年度 = '" & dr2("tb1_年度") & "' And 都道府県番号 = " & dr2("tb1_都道府県番号") & " And 保険者番号 = " & dr2("tb1_保険者番号"), "") + Refer2("様式23HF042N", "H131I", "年度 = '" & dr2("tb1_年度") & "' And 都道府県番号 = " & dr2("tb1_都道府県番号") & " And 保険者番号 = " & dr2("tb1_保険者番号"), ""), CStr(String.Format("{0:0}", CM.Round(H078_3 * H057_2, 0, 0)))))
                    Dim A112_2 As Decimal = If(dr2("tb1_入力フラグ") = 1, dr2("tb1_A112"), If(ikbn = 1, Refer2("様式23HF042", "H132I", "年度 = '" & dr2("tb1_年度") & "' And 都道府県番号 = " & dr2("tb1_都道府県番号") & " And 保険者番号 = " & dr2("tb1_保険者番号"), "") + Refer2("様式23HF042N", "H132I", "年度 = '" & dr2("tb1_年度") & "' And 都道府県番号 = " & dr2("tb1_都道府県番号") & " And 保険者番号 = " & dr2("tb1_保険者番号"), ""), CStr(String.Format("{0:0}", CM.Round(H088_3 * H053_2, 0, 0)))))

                    Dim A114_2 As Decimal = If(dr2("tb1_入力フラグ") = 1, dr2("tb1_A114"), If(ikbn = 1, Refer2("様式23HF042", "H134I", "年度 = '" & dr2("tb1_年度") & "' And 都道府県番号 = " & dr2("tb1_都道府県番号") & " And 保険者番号 = " & dr2("tb1_保険者番号"), "") + Refer2("様式23HF042N", "H134I", "年度 = '" & dr2("tb1_年度") & "' And 都道府県番号 = " & dr2("tb1_都道府県番号") & " And 保険者番号 = " & dr2("tb1_保険者番号"), ""), CStr(String.Format("{0:0}", CM.Round(H079_3 * H058_2, 0, 0)))))
                    Dim A115_2 As Decimal = If(dr2("tb1_入力フラグ") = 1, dr2("tb1_A115"), If(ikbn = 1, Refer2("様式23HF042", "H135I", "年度 = '" & dr2("tb1_年度") & "' And 都道府県番号 = " & dr2("tb1_都道府県番号") & " And 保険者番号 = " & dr2("tb1_保険者番号"), "") + Refer2("様式23HF042N", "H135I", "年度 = '" & dr2("tb1_年度") & "' And 都道府県番号 = " & dr2("tb1_都道府県番号") & " And 保険者番号 = " & dr2("tb1_保険者番号"), ""), CStr(String.Format("{0:0}", CM.Round(H089_3 * H054_2, 0, 0)))))
                    Dim A117_2 As Decimal = If(dr2("tb1_入力フラグ") = 1, dr2("tb1_A117"), If(ikbn = 1, Refer2("様式23HF042", "H137I", "年度 = '" & dr2("tb1_年度") & "' And 都道府県番号 = " & dr2("tb1_都道府県番号") & " And 保険者番号 = " & dr2("tb1_保険者番号"), "") + Refer2("様式23HF042N", "H137I", "年度 = '" & dr2("tb1_年度") & "' And 都道府県番号 = " & dr2("tb1_都道府県番号") & " And 保険者番号 = " & dr2("tb1_保険者番号"), ""), CStr(String.Format("{0:0}", CM.Round(H080_2 * H059_2, 0, 0)))))
                    Dim A118_2 As Decimal = If(dr2("tb1_入力フラグ") = 1, dr2("tb1_A118"), If(ikbn = 1, Refer2("様式23HF042", "H138I", "年度 = '" & dr2("tb1_年度") & "' And 都道府県番号 = " & dr2("tb1_都道府県番号") & " And 保険者番号 = " & dr2("tb1_保険者番号"), "") + Refer2("様式23HF042N", "H138I", "年度 = '" & dr2("tb1_年度") & "' And 都道府県番号 = " & dr2("tb1_都道府県番号") & " And 保険者番号 = " & dr2("tb1_保険者番号"), ""), CStr(String.Format("{0:0}", CM.Round(H090_2 * H055_2, 0, 0)))))
                    ' Subtotals are always recomputed from the locals, even when 入力フラグ keeps the
                    ' stored products; stored H093, H096, H099, A113, A116 and A119 are never
                    ' read. For example, H091 = 100 and H092 = 50 give H093 = 150.
                    Dim H093_2 As Decimal = H091_2 + H092_2
                    Dim H096_2 As Decimal = H094_2 + H095_2
                    Dim H099_2 As Decimal = H097_2 + H098_2
                    Dim A113_2 As Decimal = A111_2 + A112_2
                    Dim A116_2 As Decimal = A114_2 + A115_2
                    Dim A119_2 As Decimal = A117_2 + A118_2

                    '更新対象項目
                    excelFileName2 = "UPDATE 様式23H0 SET "
                    ' Each SET item is appended as literal SQL text. H011 and H012 follow the
                    ' lookup-or-stored pattern but have no local because nothing else uses them.
                    excelFileName2 += " H011 =  " & If(ikbn = 1, Refer2("様式23HF01", "H011I", "年度 = '" & dr2("tb1_年度") & "' And 都道府県番号 = " & dr2("tb1_都道府県番号") & " And 保険者番号 = " & dr2("tb1_保険者番号"), "") + Refer2("様式23HF01N", "H011I", "年度 = '" & dr2("tb1_年度") & "' And 都道府県番号 = " & dr2("tb1_都道府県番号") & " And 保険者番号 = " & dr2("tb1_保険者番号"), ""), dr2("tb1_H011"))
                    excelFileName2 += ",H012 =  " & If(ikbn = 1, Refer2("様式23HF01", "H012I", "年度 = '" & dr2("tb1_年度") & "' And 都道府県番号 = " & dr2("tb1_都道府県番号") & " And 保険者番号 = " & dr2("tb1_保険者番号"), "") + Refer2("様式23HF01N", "H012I", "年度 = '" & dr2("tb1_年度") & "' And 都道府県番号 = " & dr2("tb1_都道府県番号") & " And 保険者番号 = " & dr2("tb1_保険者番号"), ""), dr2("tb1_H012"))

                    excelFileName2 += ",H013 =  " & H013_2
                    excelFileName2 += ",H014 =  " & H014_2
                    excelFileName2 += ",H015 =  " & H015_2
                    ' With the switch at 1, H016 comes from the H016I lookups. Otherwise it is
                    ' recomputed as H013_2 + H014_2 + H015_2 rather than kept from the stored
                    ' column. H020 repeats this with H017–H019.
                    excelFileName2 += ",H016 =  " & If(ikbn = 1, Refer2("様式23HF01", "H016I", "年度 = '" & dr2("tb1_年度") & "' And 都道府県番号 = " & dr2("tb1_都道府県番号") & " And 保険者番号 = " & dr2("tb1_保険者番号"), "") + Refer2("様式23HF01N", "H016I", "年度 = '" & dr2("tb1_年度") & "' And 都道府県番号 = " & dr2("tb1_都道府県番号") & " And 保険者番号 = " & dr2("tb1_保険者番号"), ""), H013_2 + H014_2 + H015_2)

                    excelFileName2 += ",H017 =  " & H017_2
                    excelFileName2 += ",H018 =  " & H018_2
                    excelFileName2 += ",H019 =  " & H019_2
                    excelFileName2 += ",H020 =  " & If(ikbn = 1, Refer2("様式23HF01", "H020I", "年度 = '" & dr2("tb1_年度") & "' And 都道府県番号 = " & dr2("tb1_都道府県番号") & " And 保険者番号 = " & dr2("tb1_保険者番号"), "") + Refer2("様式23HF01N", "H020I", "年度 = '" & dr2("tb1_年度") & "' And 都道府県番号 = " & dr2("tb1_都道府県番号") & " And 保険者番号 = " & dr2("tb1_保険者番号"), ""), H017_2 + H018_2 + H019_2)

                    ' With the switch at 1, H022 reads only 様式23HF01.H022I, with no N table.
                    ' Otherwise it is (H056 + H057) / (H056 + H057 + H058 + H059 − H060) × 100,
                    ' rounded by CM.Round. A zero denominator gives 0 instead of a Decimal
                    ' division by zero. For example, 30, 20, 40, 10 and 0 give 50 / 100 × 100 =
                    ' 50.
                    excelFileName2 += ",H022 =  " & If(ikbn = 1, Refer2("様式23HF01", "H022I", "年度 = '" & dr2("tb1_年度") & "' And 都道府県番号 = " & dr2("tb1_都道府県番号") & " And 保険者番号 = " & dr2("tb1_保険者番号"), ""), If(H056_2 + H057_3 + H058_3 + H059_3 - H060_2 = 0, 0, CStr(String.Format("{0:0}", CM.Round(((H056_2 + H057_3) / (H056_2 + H057_3 + H058_3 + H059_3 - H060_2)) * 100, 0, 1)))))

                    ' The ratio selector actually used for the shares is stored, so the row
                    ' reflects the H041 value its shares were based on.
                    excelFileName2 += ",H041 =  " & H041_2

                    excelFileName2 += ",H023 =  " & H053_2
                    excelFileName2 += ",H024 =  " & H054_2
                    excelFileName2 += ",H025 =  " & H055_2

                    ' H026 and H030 follow the H016 rule, taking H056I and H060I from 様式23HF012 or
                    ' summing the three items before them.
                    excelFileName2 += ",H026 =  " & If(ikbn = 1, Refer2("様式23HF012", "H056I", "年度 = '" & dr2("tb1_年度") & "' And 都道府県番号 = " & dr2("tb1_都道府県番号") & " And 保険者番号 = " & dr2("tb1_保険者番号"), "") + Refer2("様式23HF012N", "H056I", "年度 = '" & dr2("tb1_年度") & "' And 都道府県番号 = " & dr2("tb1_都道府県番号") & " And 保険者番号 = " & dr2("tb1_保険者番号"), ""), H053_2 + H054_2 + H055_2)
                    excelFileName2 += ",H027 =  " & H057_2
                    excelFileName2 += ",H028 =  " & H058_2
                    excelFileName2 += ",H029 =  " & H059_2
                    excelFileName2 += ",H030 =  " & If(ikbn = 1, Refer2("様式23HF012", "H060I", "年度 = '" & dr2("tb1_年度") & "' And 都道府県番号 = " & dr2("tb1_都道府県番号") & " And 保険者番号 = " & dr2("tb1_保険者番号"), "") + Refer2("様式23HF012N", "H060I", "年度 = '" & dr2("tb1_年度") & "' And 都道府県番号 = " & dr2("tb1_都道府県番号") & " And 保険者番号 = " & dr2("tb1_保険者番号"), ""), H057_2 + H058_2 + H059_2)

                    excelFileName2 += ",H056 =  " & H056_2
                    excelFileName2 += ",H057 =  " & H057_3
                    excelFileName2 += ",H058 =  " & H058_3
                    excelFileName2 += ",H059 =  " & H059_3
                    excelFileName2 += ",H060 =  " & H060_2
                    ' With the switch at 1, H071 and H081 are overwritten with 0 in the table, not
                    ' just in memory.
                    excelFileName2 += ",H071 =  " & H071_2

                    excelFileName2 += ",H078 =  " & H078_3
                    excelFileName2 += ",H079 =  " & H079_3
                    excelFileName2 += ",H080 =  " & H080_2
                    excelFileName2 += ",H081 =  " & H081_2
                    excelFileName2 += ",H088 =  " & H088_3
                    excelFileName2 += ",H089 =  " & H089_3
                    excelFileName2 += ",H090 =  " & H090_2

                    excelFileName2 += ",H091 =  " & H091_2
                    excelFileName2 += ",H092 =  " & H092_2
                    excelFileName2 += ",H093 =  " & H093_2
                    excelFileName2 += ",H094 =  " & H094_2
                    excelFileName2 += ",H095 =  " & H095_2
                    excelFileName2 += ",H096 =  " & H096_2
                    excelFileName2 += ",H097 =  " & H097_2
                    excelFileName2 += ",H098 =  " & H098_2
                    excelFileName2 += ",H099 =  " & H099_2
                    ' In VB, + binds tighter than &, so the three subtotals are summed before
                    ' being appended. For example, 150, 80 and 20 append 250.
                    excelFileName2 += ",H100 =  " & H093_2 + H096_2 + H099_2

                    excelFileName2 += ",A111 =  " & A111_2
                    excelFileName2 += ",A112 =  " & A112_2
                    excelFileName2 += ",A113 =  " & A113_2
                    excelFileName2 += ",A114 =  " & A114_2
                    excelFileName2 += ",A115 =  " & A115_2
                    excelFileName2 += ",A116 =  " & A116_2
                    excelFileName2 += ",A117 =  " & A117_2
                    excelFileName2 += ",A118 =  " & A118_2
                    excelFileName2 += ",A119 =  " & A119_2
                    excelFileName2 += ",A120 =  " & A113_2 + A116_2 + A119_2
                    ' 省令8条 is written as a quoted string taken from 算定省令.基盤. Its condition uses
                    ' the typed locals, so the Date 年度 is converted to text by VB's default date
                    ' conversion.
                    excelFileName2 += ",省令8条 =  '" & Refer("算定省令", "基盤", "NENDO = '" & 年度 & "' And TCD = " & 都道府県番号 & " And HCD = " & 保険者番号, "") & "'"
                    ' PKSEQ identifies the row read by the reader, so each statement changes only
                    ' that row.
                    excelFileName2 += " where PKSEQ = " & dr2("tb1_PKSEQ") & ";"
                    ' The UPDATE runs before the next Read. Nothing in this method opens or rolls
                    ' back a transaction, so rows updated before a failure stay written.
                    db.ExecuteSql(excelFileName2)

                Loop

            End If
            ' Also reached when the query returns no rows.
            f = True
        Catch ex As Exception
            ' Every failure is rethrown with the method name prefixed and the original exception
            ' kept as the inner exception.
            Throw New Exception("基023更 " + ex.Message, ex)
        Finally
            ' Disposes the reader on every path, including the rethrow.
            If dr2 IsNot Nothing Then dr2.Dispose()
        End Try

        ' Because the Catch block rethrows, this point is reached only with f set to True.
        Return f
    End Function


End Class
