' Recomputes and writes back 様式2H rows for the year in gﾈﾝﾄﾞ and the prefecture in gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ,
' either for the single insurer in gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ or for each insurer selected in 保険者マスタ. For each
' row the Y021F flag from 基様式選択表 picks the source. When it is 1, most figures become sums from
' pairs of 様式21HF… tables and their N-suffixed twins, read through Refer2. Otherwise stored
' figures are kept and derived ones are recomputed from them. Three per-row input flags let
' entered values override a group. Values are built in dependency order (counts, rates, products,
' totals), then one UPDATE per PKSEQ is sent through db.ExecuteSql while the reader from
' db.ExecuteSql2 stays open.
Option Explicit On
Imports System.Data.Odbc
Imports Microsoft.VisualBasic
Imports System
Imports System.Linq
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports CHKIB.clsCom
Partial Public Class ClsKousin

    '保険者情報更新
    Function 基021更(ByVal gikbn1 As Integer) As Boolean
        ' Declared before the Try so the Finally block can dispose the reader whether the select,
        ' a lookup or an update fails.
        Dim frs As OdbcDataReader = Nothing
        ' Holds the UPDATE text; it is reassigned from scratch at the start of each row, so
        ' nothing from one row's statement carries into the next.
        Dim ss As String = Nothing
        ' Result flag that becomes True only after the loop over all selected rows finishes;
        ' because the Catch always rethrows, the method either returns True or throws, and False
        ' is never returned.
        Dim flg1 As Boolean = False

        Dim sSql2 As String
        ' Every column is aliased with a tb1_ prefix, and all later reads use those aliases, so a
        ' column added to this list must be read back as tb1_ followed by its name.
        sSql2 = "select "
        ' PKSEQ is read only to target the UPDATE; 年度, 都道府県番号 and 保険者番号 are the keys passed to
        ' every per-row lookup.
        sSql2 &= " tb1.PKSEQ as tb1_PKSEQ"
        sSql2 &= ",tb1.年度 as tb1_年度"
        sSql2 &= ",tb1.都道府県番号 as tb1_都道府県番号"
        sSql2 &= ",tb1.保険者番号 as tb1_保険者番号"
        sSql2 &= ",tb1.H011 as tb1_H011"
        sSql2 &= ",tb1.H012 as tb1_H012"
        sSql2 &= ",tb1.H013 as tb1_H013"
        sSql2 &= ",tb1.H014 as tb1_H014"
        sSql2 &= ",tb1.H015 as tb1_H015"
        sSql2 &= ",tb1.H016 as tb1_H016"
        sSql2 &= ",tb1.H013A as tb1_H013A"
        sSql2 &= ",tb1.H014A as tb1_H014A"
        sSql2 &= ",tb1.H015A as tb1_H015A"
        sSql2 &= ",tb1.H016A as tb1_H016A"
        sSql2 &= ",tb1.H013B as tb1_H013B"
        sSql2 &= ",tb1.H014B as tb1_H014B"
        sSql2 &= ",tb1.H015B as tb1_H015B"
        sSql2 &= ",tb1.H016B as tb1_H016B"
        sSql2 &= ",tb1.H017 as tb1_H017"
        sSql2 &= ",tb1.H018 as tb1_H018"
        sSql2 &= ",tb1.H019 as tb1_H019"
        sSql2 &= ",tb1.H020 as tb1_H020"
        sSql2 &= ",tb1.H022 as tb1_H022"
        sSql2 &= ",tb1.H041 as tb1_H041"
        ' 入力フラグ２ decides whether the stored H041 is kept as entered (value 1) instead of being
        ' refreshed when F2 is 1.
        sSql2 &= ",tb1.入力フラグ２ as tb1_入力フラグ２"
        sSql2 &= ",tb1.H023 as tb1_H023"
        sSql2 &= ",tb1.H024 as tb1_H024"
        sSql2 &= ",tb1.H025 as tb1_H025"
        sSql2 &= ",tb1.H026 as tb1_H026"
        sSql2 &= ",tb1.H023A as tb1_H023A"
        sSql2 &= ",tb1.H024A as tb1_H024A"
        sSql2 &= ",tb1.H025A as tb1_H025A"
        sSql2 &= ",tb1.H026A as tb1_H026A"
        sSql2 &= ",tb1.H023B as tb1_H023B"
        sSql2 &= ",tb1.H024B as tb1_H024B"
        sSql2 &= ",tb1.H025B as tb1_H025B"
        sSql2 &= ",tb1.H026B as tb1_H026B"
        sSql2 &= ",tb1.H027 as tb1_H027"
        sSql2 &= ",tb1.H028 as tb1_H028"
        sSql2 &= ",tb1.H029 as tb1_H029"
        sSql2 &= ",tb1.H030 as tb1_H030"
        sSql2 &= ",tb1.H056 as tb1_H056"
        sSql2 &= ",tb1.H057 as tb1_H057"
        sSql2 &= ",tb1.H058 as tb1_H058"
        sSql2 &= ",tb1.H059 as tb1_H059"
        sSql2 &= ",tb1.H060 as tb1_H060"
        sSql2 &= ",tb1.H071 as tb1_H071"
        sSql2 &= ",tb1.H078 as tb1_H078"
        ' 入力フラグ３ guards the rate columns H078 through H090B: when it is 1 and F2 is not 1, the
        ' stored rates are kept instead of being recomputed from H071 and the H081 family.
        sSql2 &= ",tb1.入力フラグ３ as tb1_入力フラグ３"
        sSql2 &= ",tb1.H079 as tb1_H079"
        sSql2 &= ",tb1.H080 as tb1_H080"
        sSql2 &= ",tb1.H081 as tb1_H081"
        sSql2 &= ",tb1.H088 as tb1_H088"
        sSql2 &= ",tb1.H089 as tb1_H089"
        sSql2 &= ",tb1.H090 as tb1_H090"
        sSql2 &= ",tb1.H081A as tb1_H081A"
        sSql2 &= ",tb1.H088A as tb1_H088A"
        sSql2 &= ",tb1.H089A as tb1_H089A"
        sSql2 &= ",tb1.H090A as tb1_H090A"
        sSql2 &= ",tb1.H081B as tb1_H081B"
        sSql2 &= ",tb1.H088B as tb1_H088B"
        sSql2 &= ",tb1.H089B as tb1_H089B"
        sSql2 &= ",tb1.H090B as tb1_H090B"
        sSql2 &= ",tb1.H091 as tb1_H091"
        ' 入力フラグ guards the product columns H091 through A118B: when it is 1 the stored values win
        ' over both the table sums and the computed products, whatever F2 is.
        sSql2 &= ",tb1.入力フラグ as tb1_入力フラグ"
        sSql2 &= ",tb1.H092 as tb1_H092"
        sSql2 &= ",tb1.H092A as tb1_H092A"
        sSql2 &= ",tb1.H092B as tb1_H092B"
        sSql2 &= ",tb1.H093 as tb1_H093"
        sSql2 &= ",tb1.H094 as tb1_H094"
        sSql2 &= ",tb1.H095 as tb1_H095"
        sSql2 &= ",tb1.H095A as tb1_H095A"
        sSql2 &= ",tb1.H095B as tb1_H095B"
        sSql2 &= ",tb1.H096 as tb1_H096"
        sSql2 &= ",tb1.H097 as tb1_H097"
        sSql2 &= ",tb1.H098 as tb1_H098"
        sSql2 &= ",tb1.H098A as tb1_H098A"
        sSql2 &= ",tb1.H098B as tb1_H098B"
        sSql2 &= ",tb1.H099 as tb1_H099"
        sSql2 &= ",tb1.H100 as tb1_H100"
        sSql2 &= ",tb1.A111 as tb1_A111"
        sSql2 &= ",tb1.A112 as tb1_A112"
        sSql2 &= ",tb1.A112A as tb1_A112A"
        sSql2 &= ",tb1.A112B as tb1_A112B"
        sSql2 &= ",tb1.A113 as tb1_A113"
        sSql2 &= ",tb1.A114 as tb1_A114"
        sSql2 &= ",tb1.A115 as tb1_A115"
        sSql2 &= ",tb1.A115A as tb1_A115A"
        sSql2 &= ",tb1.A115B as tb1_A115B"
        sSql2 &= ",tb1.A116 as tb1_A116"
        sSql2 &= ",tb1.A117 as tb1_A117"
        sSql2 &= ",tb1.A118 as tb1_A118"
        sSql2 &= ",tb1.A118A as tb1_A118A"
        sSql2 &= ",tb1.A118B as tb1_A118B"
        sSql2 &= ",tb1.A119 as tb1_A119"
        sSql2 &= ",tb1.A120 as tb1_A120"
        ' 省令8条 is selected but never read in the loop; the UPDATE replaces it with a fresh lookup
        ' from 算定省令.
        sSql2 &= ",tb1.省令8条 as tb1_省令8条"
        ' Only 様式2H is scanned here; the other tables are reached one value at a time through
        ' Refer2 and Refer inside the loop.
        sSql2 &= " from 様式2H as tb1"
        ' gikbn1 is spliced into the SQL as a literal, so the OR works as a branch switch: with 0
        ' only the row for the insurer in gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ matches; with 1 each insurer of the
        ' prefecture whose 保険者マスタ row (matched on TCD and HCD) has SEL = 1 matches; any other
        ' value matches nothing and the method returns True without updating. The year is quoted
        ' as text, the prefecture and insurer numbers go in unquoted.
        sSql2 &= "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "' " & " and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & "  and  (( " & gikbn1.ToString & " = 0 " & " and  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ")" & "  or " & " ( " & gikbn1.ToString & "= 1 " & " and  " & " (select SEL from 保険者マスタ where  TCD = tb1.都道府県番号" & "  and  HCD = tb1.保険者番号)" & "  = 1)) "
        ' The Try spans the select, every lookup and every update, so the first failure stops all
        ' remaining rows.
        Try
            '更新
            frs = db.ExecuteSql2(sSql2)
            ' With no matching rows the loop is skipped and the method still returns True.
            If (frs.HasRows()) Then
                ' Each row is fully recomputed and its UPDATE executed before the next row is
                ' read, so the select's reader remains open throughout.
                While (frs.Read())

                    '更新
                    Dim H年度 As Date = frs.Item("tb1_年度")
                    ' Typed copies of the key; they feed only the H095 lookup in 様式21HF4N and the
                    ' 省令8条 lookup, while the other lookups concatenate the raw reader values.
                    Dim H都道府県番号 As Decimal = frs.Item("tb1_都道府県番号")
                    Dim H保険者番号 As Decimal = frs.Item("tb1_保険者番号")

                    '更新
                    Dim F2 As Decimal
                    ' F2 chooses the source for the whole row: 1 means take figures from the
                    ' 様式21HF… tables, any other value means keep or recompute from the 様式2H row
                    ' itself. This condition uses the key names NENDO, TCD and HCD rather than the
                    ' 様式2H column names.
                    F2 = Refer2("基様式選択表", "Y021F", "NENDO = '" & frs.Item("tb1_年度") & "'" & " And " & "TCD" & " = " & frs.Item("tb1_都道府県番号") & " And " & "HCD" & " = " & frs.Item("tb1_保険者番号"), "")
                    ' Pattern used by the lines that follow: when F2 is 1 the value is the sum of
                    ' the same column looked up in a table and in its N-suffixed twin, both keyed
                    ' by year, prefecture and insurer; otherwise the stored tb1_ value is kept.
                    ' For example 120 from 様式21HF1 and 30 from 様式21HF1N give H013 = 150.
                    Dim H013 As Decimal = If(F2 = 1, (Refer2("様式21HF1", "H013I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")) + (Refer2("様式21HF1N", "H013I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")), frs.Item("tb1_H013"))
                    Dim H014 As Decimal = If(F2 = 1, (Refer2("様式21HF1", "H014I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")) + (Refer2("様式21HF1N", "H014I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")), frs.Item("tb1_H014"))
                    Dim H015 As Decimal = If(F2 = 1, (Refer2("様式21HF1", "H015I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")) + (Refer2("様式21HF1N", "H015I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")), frs.Item("tb1_H015"))
                    ' Source columns do not share the target's name: H013A to H015A come from
                    ' H023I to H025I of the 様式21HF12 pair, and H013B to H015B from H093I to H095I
                    ' of the 様式21HF13 pair, so check the mapping line by line when editing.
                    Dim H013A As Decimal = If(F2 = 1, (Refer2("様式21HF12", "H023I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")) + (Refer2("様式21HF12N", "H023I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")), frs.Item("tb1_H013A"))
                    Dim H014A As Decimal = If(F2 = 1, (Refer2("様式21HF12", "H024I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")) + (Refer2("様式21HF12N", "H024I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")), frs.Item("tb1_H014A"))
                    Dim H015A As Decimal = If(F2 = 1, (Refer2("様式21HF12", "H025I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")) + (Refer2("様式21HF12N", "H025I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")), frs.Item("tb1_H015A"))
                    Dim H013B As Decimal = If(F2 = 1, (Refer2("様式21HF13", "H093I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")) + (Refer2("様式21HF13N", "H093I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")), frs.Item("tb1_H013B"))
                    Dim H014B As Decimal = If(F2 = 1, (Refer2("様式21HF13", "H094I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")) + (Refer2("様式21HF13N", "H094I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")), frs.Item("tb1_H014B"))
                    Dim H015B As Decimal = If(F2 = 1, (Refer2("様式21HF13", "H095I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")) + (Refer2("様式21HF13N", "H095I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")), frs.Item("tb1_H015B"))
                    ' H017 to H019 are settled before the products because H091, H094 and H097
                    ' multiply by them.
                    Dim H017 As Decimal = If(F2 = 1, (Refer2("様式21HF1", "H017I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")) + (Refer2("様式21HF1N", "H017I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")), frs.Item("tb1_H017"))
                    Dim H018 As Decimal = If(F2 = 1, (Refer2("様式21HF1", "H018I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")) + (Refer2("様式21HF1N", "H018I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")), frs.Item("tb1_H018"))
                    Dim H019 As Decimal = If(F2 = 1, (Refer2("様式21HF1", "H019I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")) + (Refer2("様式21HF1N", "H019I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")), frs.Item("tb1_H019"))
                    ' 入力フラグ２ is checked before F2: a value of 1 keeps the stored H041 even when F2
                    ' is 1; otherwise F2 = 1 takes the result of H041 called with "Y2-1" and this
                    ' insurer number, and any other F2 keeps the stored value. wH041 then selects
                    ' the rate tiers below.
                    Dim wH041 As Decimal = If(frs.Item("tb1_入力フラグ２") = 1, frs.Item("tb1_H041"), If(F2 = 1, H041("Y2-1", frs.Item("tb1_保険者番号")), frs.Item("tb1_H041")))
                    ' H023 to H025 come from H053I to H055I of the 様式21HF12 pair, and H023A to
                    ' H025A from H063I to H065I of the same pair.
                    Dim H023 As Decimal = If(F2 = 1, (Refer2("様式21HF12", "H053I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")) + (Refer2("様式21HF12N", "H053I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")), frs.Item("tb1_H023"))
                    Dim H024 As Decimal = If(F2 = 1, (Refer2("様式21HF12", "H054I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")) + (Refer2("様式21HF12N", "H054I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")), frs.Item("tb1_H024"))
                    Dim H025 As Decimal = If(F2 = 1, (Refer2("様式21HF12", "H055I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")) + (Refer2("様式21HF12N", "H055I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")), frs.Item("tb1_H025"))
                    Dim H023A As Decimal = If(F2 = 1, (Refer2("様式21HF12", "H063I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")) + (Refer2("様式21HF12N", "H063I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")), frs.Item("tb1_H023A"))
                    Dim H024A As Decimal = If(F2 = 1, (Refer2("様式21HF12", "H064I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")) + (Refer2("様式21HF12N", "H064I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")), frs.Item("tb1_H024A"))
                    Dim H025A As Decimal = If(F2 = 1, (Refer2("様式21HF12", "H065I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")) + (Refer2("様式21HF12N", "H065I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")), frs.Item("tb1_H025A"))
                    ' H023B to H025B are read from H113I to H115I of the 様式21HF13 pair.
                    Dim H023B As Decimal = If(F2 = 1, (Refer2("様式21HF13", "H113I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")) + (Refer2("様式21HF13N", "H113I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")), frs.Item("tb1_H023B"))
                    Dim H024B As Decimal = If(F2 = 1, (Refer2("様式21HF13", "H114I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")) + (Refer2("様式21HF13N", "H114I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")), frs.Item("tb1_H024B"))
                    Dim H025B As Decimal = If(F2 = 1, (Refer2("様式21HF13", "H115I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")) + (Refer2("様式21HF13N", "H115I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")), frs.Item("tb1_H025B"))
                    ' H027 to H029 come from H057I to H059I of 様式21HF12 and are needed before
                    ' A111, A114 and A117, which multiply by them.
                    Dim H027 As Decimal = If(F2 = 1, (Refer2("様式21HF12", "H057I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")) + (Refer2("様式21HF12N", "H057I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")), frs.Item("tb1_H027"))
                    Dim H028 As Decimal = If(F2 = 1, (Refer2("様式21HF12", "H058I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")) + (Refer2("様式21HF12N", "H058I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")), frs.Item("tb1_H028"))
                    Dim H029 As Decimal = If(F2 = 1, (Refer2("様式21HF12", "H059I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")) + (Refer2("様式21HF12N", "H059I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")), frs.Item("tb1_H029"))
                    ' H056 to H060 must be known before the UPDATE because H022 is derived from
                    ' them whenever F2 is not 1.
                    Dim H056 As Decimal = If(F2 = 1, (Refer2("様式21HF2", "H056I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")) + (Refer2("様式21HF2N", "H056I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")), frs.Item("tb1_H056"))
                    Dim H057 As Decimal = If(F2 = 1, (Refer2("様式21HF2", "H057I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")) + (Refer2("様式21HF2N", "H057I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")), frs.Item("tb1_H057"))
                    Dim H058 As Decimal = If(F2 = 1, (Refer2("様式21HF2", "H058I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")) + (Refer2("様式21HF2N", "H058I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")), frs.Item("tb1_H058"))
                    Dim H059 As Decimal = If(F2 = 1, (Refer2("様式21HF2", "H059I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")) + (Refer2("様式21HF2N", "H059I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")), frs.Item("tb1_H059"))
                    Dim H060 As Decimal = If(F2 = 1, (Refer2("様式21HF2", "H060I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")) + (Refer2("様式21HF2N", "H060I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")), frs.Item("tb1_H060"))
                    ' With F2 = 1 the base counts H071, H081, H081A and H081B are zeroed, and so
                    ' is every rate derived from them, regardless of 入力フラグ３.
                    Dim H071 As Decimal = If(F2 = 1, 0, frs.Item("tb1_H071"))
                    ' Unless F2 is 1 or 入力フラグ３ keeps the stored value, the first-tier rate is a
                    ' fraction of H071 chosen by wH041: 7/10 for 1, 6/10 for 2, 5/10 otherwise,
                    ' passed through cm.Round with zero decimals and formatted with "{0:0}", the
                    ' text being converted back to Decimal on assignment. For H071 = 1000 and
                    ' wH041 = 2 this gives 600.
                    Dim H078 As Decimal = If(F2 = 1, 0, If(frs.Item("tb1_入力フラグ３") = 1, frs.Item("tb1_H078"), If(wH041 = 1, String.Format("{0:0}", cm.Round(H071 * 7 / 10, 0, 2)), If(wH041 = 2, String.Format("{0:0}", cm.Round(H071 * 6 / 10, 0, 2)), String.Format("{0:0}", cm.Round(H071 * 5 / 10, 0, 2))))))
                    ' Second tier uses 5/10, 4/10 or 3/10 for wH041 of 1, 2 or anything else; with
                    ' H071 = 1000 and wH041 = 1 it is 500.
                    Dim H079 As Decimal = If(F2 = 1, 0, If(frs.Item("tb1_入力フラグ３") = 1, frs.Item("tb1_H079"), If(wH041 = 1, String.Format("{0:0}", cm.Round(H071 * 5 / 10, 0, 2)), If(wH041 = 2, String.Format("{0:0}", cm.Round(H071 * 4 / 10, 0, 2)), String.Format("{0:0}", cm.Round(H071 * 3 / 10, 0, 2))))))
                    ' Third tier exists only for wH041 = 1, at 2/10 (200 for H071 = 1000); for any
                    ' other wH041 it is 0, so the tiers for 1 are 7/10, 5/10 and 2/10.
                    Dim H080 As Decimal = If(F2 = 1, 0, If(frs.Item("tb1_入力フラグ３") = 1, frs.Item("tb1_H080"), If(wH041 = 1, String.Format("{0:0}", cm.Round(H071 * 2 / 10, 0, 2)), 0)))
                    ' H081, H081A and H081B go through the same three-tier rule as H071, producing
                    ' H088 to H090, H088A to H090A and H088B to H090B.
                    Dim H081 As Decimal = If(F2 = 1, 0, frs.Item("tb1_H081"))
                    Dim H088 As Decimal = If(F2 = 1, 0, If(frs.Item("tb1_入力フラグ３") = 1, frs.Item("tb1_H088"), If(wH041 = 1, String.Format("{0:0}", cm.Round(H081 * 7 / 10, 0, 2)), If(wH041 = 2, String.Format("{0:0}", cm.Round(H081 * 6 / 10, 0, 2)), String.Format("{0:0}", cm.Round(H081 * 5 / 10, 0, 2))))))
                    Dim H089 As Decimal = If(F2 = 1, 0, If(frs.Item("tb1_入力フラグ３") = 1, frs.Item("tb1_H089"), If(wH041 = 1, String.Format("{0:0}", cm.Round(H081 * 5 / 10, 0, 2)), If(wH041 = 2, String.Format("{0:0}", cm.Round(H081 * 4 / 10, 0, 2)), String.Format("{0:0}", cm.Round(H081 * 3 / 10, 0, 2))))))
                    ' When wH041 is not 1, H090 is 0, so H098 and A118 computed from it are 0 as
                    ' well.
                    Dim H090 As Decimal = If(F2 = 1, 0, If(frs.Item("tb1_入力フラグ３") = 1, frs.Item("tb1_H090"), If(wH041 = 1, String.Format("{0:0}", cm.Round(H081 * 2 / 10, 0, 2)), 0)))
                    Dim H081A As Decimal = If(F2 = 1, 0, frs.Item("tb1_H081A"))
                    Dim H088A As Decimal = If(F2 = 1, 0, If(frs.Item("tb1_入力フラグ３") = 1, frs.Item("tb1_H088A"), If(wH041 = 1, String.Format("{0:0}", cm.Round(H081A * 7 / 10, 0, 2)), If(wH041 = 2, String.Format("{0:0}", cm.Round(H081A * 6 / 10, 0, 2)), String.Format("{0:0}", cm.Round(H081A * 5 / 10, 0, 2))))))
                    Dim H089A As Decimal = If(F2 = 1, 0, If(frs.Item("tb1_入力フラグ３") = 1, frs.Item("tb1_H089A"), If(wH041 = 1, String.Format("{0:0}", cm.Round(H081A * 5 / 10, 0, 2)), If(wH041 = 2, String.Format("{0:0}", cm.Round(H081A * 4 / 10, 0, 2)), String.Format("{0:0}", cm.Round(H081A * 3 / 10, 0, 2))))))
                    Dim H090A As Decimal = If(F2 = 1, 0, If(frs.Item("tb1_入力フラグ３") = 1, frs.Item("tb1_H090A"), If(wH041 = 1, String.Format("{0:0}", cm.Round(H081A * 2 / 10, 0, 2)), 0)))
                    Dim H081B As Decimal = If(F2 = 1, 0, frs.Item("tb1_H081B"))
                    ' Example for the B base: H081B = 50 with wH041 = 3 gives H088B = 25, H089B =
                    ' 15 and H090B = 0.
                    Dim H088B As Decimal = If(F2 = 1, 0, If(frs.Item("tb1_入力フラグ３") = 1, frs.Item("tb1_H088B"), If(wH041 = 1, String.Format("{0:0}", cm.Round(H081B * 7 / 10, 0, 2)), If(wH041 = 2, String.Format("{0:0}", cm.Round(H081B * 6 / 10, 0, 2)), String.Format("{0:0}", cm.Round(H081B * 5 / 10, 0, 2))))))
                    Dim H089B As Decimal = If(F2 = 1, 0, If(frs.Item("tb1_入力フラグ３") = 1, frs.Item("tb1_H089B"), If(wH041 = 1, String.Format("{0:0}", cm.Round(H081B * 5 / 10, 0, 2)), If(wH041 = 2, String.Format("{0:0}", cm.Round(H081B * 4 / 10, 0, 2)), String.Format("{0:0}", cm.Round(H081B * 3 / 10, 0, 2))))))
                    Dim H090B As Decimal = If(F2 = 1, 0, If(frs.Item("tb1_入力フラグ３") = 1, frs.Item("tb1_H090B"), If(wH041 = 1, String.Format("{0:0}", cm.Round(H081B * 2 / 10, 0, 2)), 0)))
                    ' 入力フラグ = 1 keeps the stored H091; otherwise F2 = 1 sums H091I from the
                    ' 様式21HF4 pair; otherwise H091 = H078 × H017 through cm.Round with zero
                    ' decimals, e.g. 700 × 3 = 2100. Because the F2 branch is taken whenever F2 is
                    ' 1, the zeroed rates above never feed a product.
                    Dim H091 As Decimal = If(frs.Item("tb1_入力フラグ") = 1, frs.Item("tb1_H091"), If(F2 = 1, (Refer2("様式21HF4", "H091I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")) + (Refer2("様式21HF4N", "H091I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")), String.Format("{0:0}", cm.Round(H078 * H017, 0, 0))))
                    ' The remaining H products follow the same rule, each pairing a rate tier with
                    ' a count: H078 to H080 with H017 to H019, H088 to H090 with H013 to H015, and
                    ' the A and B tiers with the A and B counts; the table sums come from the
                    ' 様式21HF4 pair for plain columns, 様式21HF42 for A and 様式21HF43 for B.
                    Dim H092 As Decimal = If(frs.Item("tb1_入力フラグ") = 1, frs.Item("tb1_H092"), If(F2 = 1, (Refer2("様式21HF4", "H092I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")) + (Refer2("様式21HF4N", "H092I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")), String.Format("{0:0}", cm.Round(H088 * H013, 0, 0))))
                    Dim H092A As Decimal = If(frs.Item("tb1_入力フラグ") = 1, frs.Item("tb1_H092A"), If(F2 = 1, (Refer2("様式21HF42", "H112I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")) + (Refer2("様式21HF42N", "H112I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")), String.Format("{0:0}", cm.Round(H088A * H013A, 0, 0))))
                    Dim H092B As Decimal = If(frs.Item("tb1_入力フラグ") = 1, frs.Item("tb1_H092B"), If(F2 = 1, (Refer2("様式21HF43", "H172I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")) + (Refer2("様式21HF43N", "H172I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")), String.Format("{0:0}", cm.Round(H088B * H013B, 0, 0))))
                    Dim H094 As Decimal = If(frs.Item("tb1_入力フラグ") = 1, frs.Item("tb1_H094"), If(F2 = 1, (Refer2("様式21HF4", "H094I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")) + (Refer2("様式21HF4N", "H094I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")), String.Format("{0:0}", cm.Round(H079 * H018, 0, 0))))
                    ' Unlike its neighbours, the N-table lookup here builds its condition from the
                    ' typed copies H年度, H都道府県番号 and H保険者番号 rather than from the reader values.
                    Dim H095 As Decimal = If(frs.Item("tb1_入力フラグ") = 1, frs.Item("tb1_H095"), If(F2 = 1, (Refer2("様式21HF4", "H095I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")) + (Refer2("様式21HF4N", "H095I", "年度 = '" & H年度 & "' And 都道府県番号 = " & H都道府県番号 & " And 保険者番号 = " & H保険者番号, "")), String.Format("{0:0}", cm.Round(H089 * H014, 0, 0))))
                    Dim H095A As Decimal = If(frs.Item("tb1_入力フラグ") = 1, frs.Item("tb1_H095A"), If(F2 = 1, (Refer2("様式21HF42", "H115I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")) + (Refer2("様式21HF42N", "H115I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")), String.Format("{0:0}", cm.Round(H089A * H014A, 0, 0))))
                    Dim H095B As Decimal = If(frs.Item("tb1_入力フラグ") = 1, frs.Item("tb1_H095B"), If(F2 = 1, (Refer2("様式21HF43", "H175I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")) + (Refer2("様式21HF43N", "H175I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")), String.Format("{0:0}", cm.Round(H089B * H014B, 0, 0))))
                    Dim H097 As Decimal = If(frs.Item("tb1_入力フラグ") = 1, frs.Item("tb1_H097"), If(F2 = 1, (Refer2("様式21HF4", "H097I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")) + (Refer2("様式21HF4N", "H097I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")), String.Format("{0:0}", cm.Round(H080 * H019, 0, 0))))
                    ' With F2 not 1 and 入力フラグ not 1, H098 = H090 × H015; for H090 = 200 and H015 =
                    ' 10 that is 2000.
                    Dim H098 As Decimal = If(frs.Item("tb1_入力フラグ") = 1, frs.Item("tb1_H098"), If(F2 = 1, (Refer2("様式21HF4", "H098I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")) + (Refer2("様式21HF4N", "H098I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")), String.Format("{0:0}", cm.Round(H090 * H015, 0, 0))))
                    Dim H098A As Decimal = If(frs.Item("tb1_入力フラグ") = 1, frs.Item("tb1_H098A"), If(F2 = 1, (Refer2("様式21HF42", "H118I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")) + (Refer2("様式21HF42N", "H118I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")), String.Format("{0:0}", cm.Round(H090A * H015A, 0, 0))))
                    Dim H098B As Decimal = If(frs.Item("tb1_入力フラグ") = 1, frs.Item("tb1_H098B"), If(F2 = 1, (Refer2("様式21HF43", "H178I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")) + (Refer2("様式21HF43N", "H178I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")), String.Format("{0:0}", cm.Round(H090B * H015B, 0, 0))))
                    ' A111 to A118B repeat the pattern with the second set of counts: H078 to H080
                    ' times H027 to H029, H088 to H090 times H023 to H025, and the A and B tiers
                    ' times H023A to H025A and H023B to H025B; with F2 = 1 the values come from
                    ' H131I onward in the 様式21HF42 pair and H192I onward in the 様式21HF43 pair.
                    Dim A111 As Decimal = If(frs.Item("tb1_入力フラグ") = 1, frs.Item("tb1_A111"), If(F2 = 1, (Refer2("様式21HF42", "H131I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")) + (Refer2("様式21HF42N", "H131I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")), String.Format("{0:0}", cm.Round(H078 * H027, 0, 0))))
                    Dim A112 As Decimal = If(frs.Item("tb1_入力フラグ") = 1, frs.Item("tb1_A112"), If(F2 = 1, (Refer2("様式21HF42", "H132I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")) + (Refer2("様式21HF42N", "H132I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")), String.Format("{0:0}", cm.Round(H088 * H023, 0, 0))))
                    Dim A112A As Decimal = If(frs.Item("tb1_入力フラグ") = 1, frs.Item("tb1_A112A"), If(F2 = 1, (Refer2("様式21HF42", "H152I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")) + (Refer2("様式21HF42N", "H152I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")), String.Format("{0:0}", cm.Round(H088A * H023A, 0, 0))))
                    Dim A112B As Decimal = If(frs.Item("tb1_入力フラグ") = 1, frs.Item("tb1_A112B"), If(F2 = 1, (Refer2("様式21HF43", "H192I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")) + (Refer2("様式21HF43N", "H192I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")), String.Format("{0:0}", cm.Round(H088B * H023B, 0, 0))))
                    Dim A114 As Decimal = If(frs.Item("tb1_入力フラグ") = 1, frs.Item("tb1_A114"), If(F2 = 1, (Refer2("様式21HF42", "H134I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")) + (Refer2("様式21HF42N", "H134I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")), String.Format("{0:0}", cm.Round(H079 * H028, 0, 0))))
                    Dim A115 As Decimal = If(frs.Item("tb1_入力フラグ") = 1, frs.Item("tb1_A115"), If(F2 = 1, (Refer2("様式21HF42", "H135I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")) + (Refer2("様式21HF42N", "H135I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")), String.Format("{0:0}", cm.Round(H089 * H024, 0, 0))))
                    Dim A115A As Decimal = If(frs.Item("tb1_入力フラグ") = 1, frs.Item("tb1_A115A"), If(F2 = 1, (Refer2("様式21HF42", "H155I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")) + (Refer2("様式21HF42N", "H155I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")), String.Format("{0:0}", cm.Round(H089A * H024A, 0, 0))))
                    Dim A115B As Decimal = If(frs.Item("tb1_入力フラグ") = 1, frs.Item("tb1_A115B"), If(F2 = 1, (Refer2("様式21HF43", "H195I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")) + (Refer2("様式21HF43N", "H195I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")), String.Format("{0:0}", cm.Round(H089B * H024B, 0, 0))))
                    Dim A117 As Decimal = If(frs.Item("tb1_入力フラグ") = 1, frs.Item("tb1_A117"), If(F2 = 1, (Refer2("様式21HF42", "H137I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")) + (Refer2("様式21HF42N", "H137I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")), String.Format("{0:0}", cm.Round(H080 * H029, 0, 0))))
                    Dim A118 As Decimal = If(frs.Item("tb1_入力フラグ") = 1, frs.Item("tb1_A118"), If(F2 = 1, (Refer2("様式21HF42", "H138I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")) + (Refer2("様式21HF42N", "H138I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")), String.Format("{0:0}", cm.Round(H090 * H025, 0, 0))))
                    Dim A118A As Decimal = If(frs.Item("tb1_入力フラグ") = 1, frs.Item("tb1_A118A"), If(F2 = 1, (Refer2("様式21HF42", "H158I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")) + (Refer2("様式21HF42N", "H158I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")), String.Format("{0:0}", cm.Round(H090A * H025A, 0, 0))))
                    ' With F2 not 1 and 入力フラグ not 1, A118B = H090B × H025B, which is 0 whenever
                    ' wH041 is not 1.
                    Dim A118B As Decimal = If(frs.Item("tb1_入力フラグ") = 1, frs.Item("tb1_A118B"), If(F2 = 1, (Refer2("様式21HF43", "H198I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")) + (Refer2("様式21HF43N", "H198I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")), String.Format("{0:0}", cm.Round(H090B * H025B, 0, 0))))
                    ' Group totals are always summed here from their four parts, whichever branch
                    ' produced the parts, and are never read from a source table, so they stay
                    ' consistent with the parts written alongside them; e.g. 2100 + 900 + 0 + 0 =
                    ' 3000.
                    Dim H093 As Decimal = H091 + H092 + H092A + H092B
                    Dim H096 As Decimal = H094 + H095 + H095A + H095B
                    Dim H099 As Decimal = H097 + H098 + H098A + H098B
                    ' The A totals add the plain, A and B parts of each tier in the same way.
                    Dim A113 As Decimal = A111 + A112 + A112A + A112B
                    Dim A116 As Decimal = A114 + A115 + A115A + A115B
                    ' A113, A116 and A119 also feed A120 in the UPDATE below.
                    Dim A119 As Decimal = A117 + A118 + A118A + A118B
                    '更新
                    ss = "UPDATE 様式2H SET "
                    ' H011 and H012 are written straight from the lookups or the stored values;
                    ' nothing else in this method uses them.
                    ss += " H011 =  " & If(F2 = 1, (Refer2("様式21HF1", "H011I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")) + (Refer2("様式21HF1N", "H011I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")), frs.Item("tb1_H011"))
                    ss += ",H012 =  " & If(F2 = 1, (Refer2("様式21HF1", "H012I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")) + (Refer2("様式21HF1N", "H012I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")), frs.Item("tb1_H012"))
                    ' H013 to H015 are written from the variables computed above, so the stored
                    ' counts match the ones used in the products.
                    ss += ",H013 =  " & H013
                    ss += ",H014 =  " & H014
                    ss += ",H015 =  " & H015
                    ' Subtotal columns differ by branch: with F2 = 1 the total is read from the
                    ' source tables (H016I here) instead of being added, otherwise it is H013 +
                    ' H014 + H015, e.g. 150 + 40 + 10 = 200. The same holds for H016A, H016B,
                    ' H020, H026, H026A, H026B and H030.
                    ss += ",H016 =  " & If(F2 = 1, (Refer2("様式21HF1", "H016I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")) + (Refer2("様式21HF1N", "H016I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")), H013 + H014 + H015)
                    ss += ",H013A =  " & H013A
                    ss += ",H014A =  " & H014A
                    ss += ",H015A =  " & H015A
                    ss += ",H016A =  " & If(F2 = 1, (Refer2("様式21HF12", "H026I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")) + (Refer2("様式21HF12N", "H026I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")), H013A + H014A + H015A)
                    ss += ",H013B =  " & H013B
                    ss += ",H014B =  " & H014B
                    ss += ",H015B =  " & H015B
                    ss += ",H016B =  " & If(F2 = 1, (Refer2("様式21HF13", "H096I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")) + (Refer2("様式21HF13N", "H096I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")), H013B + H014B + H015B)
                    ss += ",H017 =  " & H017
                    ss += ",H018 =  " & H018
                    ss += ",H019 =  " & H019
                    ss += ",H020 =  " & If(F2 = 1, (Refer2("様式21HF1", "H020I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")) + (Refer2("様式21HF1N", "H020I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")), H017 + H018 + H019)
                    ' H022 is a percentage: with F2 = 1 it is H022I from 様式21HF1 alone, with no N
                    ' table added; otherwise (H056 + H057) divided by (H056 + H057 + H058 + H059 −
                    ' H060), times 100, through cm.Round with zero decimals. For 30, 20, 40, 10
                    ' and 0 that is 50 / 100 × 100 = 50. A zero denominator writes 0 instead of
                    ' dividing.
                    ss += ",H022 =  " & If(F2 = 1, Refer2("様式21HF1", "H022I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), ""), If((H056 + H057 + H058 + H059) - H060 = 0, 0, String.Format("{0:0}", cm.Round((H056 + H057) / ((H056 + H057 + H058 + H059) - H060) * 100, 0, 1))))
                    ' wH041 is written back, so the stored H041 is the one whose tiers were used
                    ' for this row's rates.
                    ss += ",H041 =  " & wH041
                    ss += ",H023 =  " & H023
                    ss += ",H024 =  " & H024
                    ss += ",H025 =  " & H025
                    ss += ",H026 =  " & If(F2 = 1, (Refer2("様式21HF12", "H056I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")) + (Refer2("様式21HF12N", "H056I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")), H023 + H024 + H025)
                    ss += ",H023A =  " & H023A
                    ss += ",H024A =  " & H024A
                    ss += ",H025A =  " & H025A
                    ss += ",H026A =  " & If(F2 = 1, (Refer2("様式21HF12", "H066I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")) + (Refer2("様式21HF12N", "H066I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")), H023A + H024A + H025A)
                    ss += ",H023B =  " & H023B
                    ss += ",H024B =  " & H024B
                    ss += ",H025B =  " & H025B
                    ss += ",H026B =  " & If(F2 = 1, (Refer2("様式21HF13", "H116I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")) + (Refer2("様式21HF13N", "H116I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")), H023B + H024B + H025B)
                    ss += ",H027 =  " & H027
                    ss += ",H028 =  " & H028
                    ss += ",H029 =  " & H029
                    ss += ",H030 =  " & If(F2 = 1, (Refer2("様式21HF12", "H060I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")) + (Refer2("様式21HF12N", "H060I", "年度 = '" & frs.Item("tb1_年度") & "' And 都道府県番号 = " & frs.Item("tb1_都道府県番号") & " And 保険者番号 = " & frs.Item("tb1_保険者番号"), "")), H027 + H028 + H029)
                    ss += ",H056 =  " & H056
                    ss += ",H057 =  " & H057
                    ss += ",H058 =  " & H058
                    ss += ",H059 =  " & H059
                    ss += ",H060 =  " & H060
                    ' H071 and the H081 family are written as used, which means 0 whenever F2 is
                    ' 1.
                    ss += ",H071 =  " & H071
                    ' Recomputed rates reach the SQL as whole numbers because they were formatted
                    ' with no decimals before conversion; stored rates kept through 入力フラグ３ are
                    ' written as read.
                    ss += ",H078 =  " & H078
                    ss += ",H079 =  " & H079
                    ss += ",H080 =  " & H080
                    ss += ",H081 =  " & H081
                    ss += ",H088 =  " & H088
                    ss += ",H089 =  " & H089
                    ss += ",H090 =  " & H090
                    ss += ",H081A =  " & H081A
                    ss += ",H088A =  " & H088A
                    ss += ",H089A =  " & H089A
                    ss += ",H090A =  " & H090A
                    ss += ",H081B =  " & H081B
                    ss += ",H088B =  " & H088B
                    ss += ",H089B =  " & H089B
                    ss += ",H090B =  " & H090B
                    ss += ",H091 =  " & H091
                    ss += ",H092 =  " & H092
                    ss += ",H092A =  " & H092A
                    ss += ",H092B =  " & H092B
                    ' H093, H096 and H099 are written from the sums above, never from a source
                    ' table.
                    ss += ",H093 =  " & H093
                    ss += ",H094 =  " & H094
                    ss += ",H095 =  " & H095
                    ss += ",H095A =  " & H095A
                    ss += ",H095B =  " & H095B
                    ss += ",H096 =  " & H096
                    ss += ",H097 =  " & H097
                    ss += ",H098 =  " & H098
                    ss += ",H098A =  " & H098A
                    ss += ",H098B =  " & H098B
                    ss += ",H099 =  " & H099
                    ' In Visual Basic & binds more loosely than +, so the three totals are added
                    ' numerically before being appended; with 3000, 1200 and 400 the statement
                    ' gets H100 = 4600.
                    ss += ",H100 =  " & H093 + H096 + H099
                    ss += ",A111 =  " & A111
                    ss += ",A112 =  " & A112
                    ss += ",A112A =  " & A112A
                    ss += ",A112B =  " & A112B
                    ss += ",A113 =  " & A113
                    ss += ",A114 =  " & A114
                    ss += ",A115 =  " & A115
                    ss += ",A115A =  " & A115A
                    ss += ",A115B =  " & A115B
                    ss += ",A116 =  " & A116
                    ss += ",A117 =  " & A117
                    ss += ",A118 =  " & A118
                    ss += ",A118A =  " & A118A
                    ss += ",A118B =  " & A118B
                    ss += ",A119 =  " & A119
                    ' The same precedence applies: A120 is the numeric sum of A113, A116 and A119.
                    ss += ",A120 =  " & A113 + A116 + A119
                    ' The only text column in the SET list, so the Refer result is wrapped in
                    ' single quotes; it comes from column 基盤 of 算定省令, keyed by NENDO, TCD and HCD.
                    ss += ",省令8条 =  " & "'" & Refer("算定省令", "基盤", "NENDO = '" & H年度 & "' And TCD = " & H都道府県番号 & " And HCD = " & H保険者番号, "") & "'"
                    ' Each UPDATE targets exactly the row just read, by its PKSEQ; frs(...)
                    ' reaches the reader's default Item property.
                    ss += " where PKSEQ = " & frs("tb1_PKSEQ") & ";"

                    ' Statements run one row at a time; an exception here jumps to the Catch, so
                    ' later rows are not processed.
                    db.ExecuteSql(ss)

                End While
            End If
            '更新終了

            flg1 = True
        Catch ex As Exception
            ' The method name is prefixed to the message and the original exception kept as the
            ' inner exception, so callers can tell which update step failed.
            Throw New Exception("基021更 " & ex.Message, ex)

        Finally
            ' Runs on success and failure alike, releasing the reader that stayed open across all
            ' the updates.
            If frs IsNot Nothing Then frs.Dispose()
        End Try

        '終了
        Return flg1

    End Function

End Class
