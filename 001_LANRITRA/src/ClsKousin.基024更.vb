' Recalculates the 様式24H0 rows for the current year and prefecture, limited either to one insurer
' or to the insurers flagged in 保険者マスタ, and writes the results back. Each row is read through an
' ODBC reader. The selector H011 is looked up first in 基様式選択表. Each figure is then taken from
' paired Refer2 lookups on a 様式24HF table and its N-suffixed counterpart, kept from the row under
' an input flag, or computed as rate times count from the row's own values. Subtotals and totals
' are built from those figures, and one UPDATE keyed by PKSEQ writes them back before the next row
' is read.
Option Explicit On
Imports System.Data.Odbc

Partial Public Class ClsKousin
    ''' <summary>
    ''' gikbn1 sets the row scope in the WHERE clause. With 0 only the insurer in gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ is
    ''' processed, and with 1 every insurer whose 保険者マスタ row has SEL = 1. Any other value makes both
    ''' OR branches false, so no row is read and the method still returns True. The method returns
    ''' True whenever it returns at all, because every failure is rethrown as an exception rather
    ''' than reported through the Boolean.
    ''' </summary>
    Public Function 基024更(ByVal gikbn1 As Integer) As Boolean
        ' Declared outside the Try so the Finally block can dispose it even when ExecuteSql2 or a
        ' later step throws.
        Dim dr As OdbcDataReader = Nothing
        ' Set to True only once the loop has finished. Since the Catch always rethrows, a caller
        ' never receives False.
        Dim rtn As Boolean = False
        ' Every selected column carries a tb1_ alias, and the loop reads values only through those
        ' aliases. Renaming or dropping a column here means changing each matching dr("tb1_...")
        ' access as well.
        Dim sql As String = "select "
        sql &= " tb1.PKSEQ as tb1_PKSEQ"
        sql &= ",tb1.年度 as tb1_年度"
        sql &= ",tb1.都道府県番号 as tb1_都道府県番号"
        sql &= ",tb1.保険者番号 as tb1_保険者番号"
        ' H011 and H012 are read only as fallbacks for the first two columns written by the
        ' UPDATE, on the path where the selector is not 1.
        sql &= ",tb1.H011 as tb1_H011"
        sql &= ",tb1.H012 as tb1_H012"
        sql &= ",tb1.H013 as tb1_H013"
        sql &= ",tb1.H014 as tb1_H014"
        sql &= ",tb1.H015 as tb1_H015"
        sql &= ",tb1.H016 as tb1_H016"
        sql &= ",tb1.H013A as tb1_H013A"
        sql &= ",tb1.H014A as tb1_H014A"
        sql &= ",tb1.H015A as tb1_H015A"
        sql &= ",tb1.H016A as tb1_H016A"
        sql &= ",tb1.H013B as tb1_H013B"
        sql &= ",tb1.H014B as tb1_H014B"
        sql &= ",tb1.H015B as tb1_H015B"
        sql &= ",tb1.H016B as tb1_H016B"
        sql &= ",tb1.H017 as tb1_H017"
        sql &= ",tb1.H018 as tb1_H018"
        sql &= ",tb1.H019 as tb1_H019"
        sql &= ",tb1.H020 as tb1_H020"
        sql &= ",tb1.H037 as tb1_H037"
        sql &= ",tb1.H038 as tb1_H038"
        sql &= ",tb1.H039 as tb1_H039"
        sql &= ",tb1.H040 as tb1_H040"
        sql &= ",tb1.H022 as tb1_H022"
        sql &= ",tb1.H041 as tb1_H041"
        ' 入力フラグ２ decides whether the stored H041 is kept; see where H041値 is computed.
        sql &= ",tb1.入力フラグ２ as tb1_入力フラグ２"
        sql &= ",tb1.H023 as tb1_H023"
        sql &= ",tb1.H024 as tb1_H024"
        sql &= ",tb1.H025 as tb1_H025"
        sql &= ",tb1.H026 as tb1_H026"
        sql &= ",tb1.H023A as tb1_H023A"
        sql &= ",tb1.H024A as tb1_H024A"
        sql &= ",tb1.H025A as tb1_H025A"
        sql &= ",tb1.H026A as tb1_H026A"
        sql &= ",tb1.H023B as tb1_H023B"
        sql &= ",tb1.H024B as tb1_H024B"
        sql &= ",tb1.H025B as tb1_H025B"
        sql &= ",tb1.H026B as tb1_H026B"
        sql &= ",tb1.H027 as tb1_H027"
        sql &= ",tb1.H028 as tb1_H028"
        sql &= ",tb1.H029 as tb1_H029"
        sql &= ",tb1.H030 as tb1_H030"
        sql &= ",tb1.H047 as tb1_H047"
        sql &= ",tb1.H048 as tb1_H048"
        sql &= ",tb1.H049 as tb1_H049"
        sql &= ",tb1.H050 as tb1_H050"
        sql &= ",tb1.H056 as tb1_H056"
        sql &= ",tb1.H056A as tb1_H056A"
        sql &= ",tb1.H057 as tb1_H057"
        sql &= ",tb1.H058 as tb1_H058"
        sql &= ",tb1.H059 as tb1_H059"
        sql &= ",tb1.H060 as tb1_H060"
        ' 入力フラグ３ guards the three rate columns of every group (plain, A and B). When it is 1 the
        ' stored rates are kept instead of being recomputed from H041値, unless the selector is 1,
        ' in which case they are zeroed anyway.
        sql &= ",tb1.入力フラグ３ as tb1_入力フラグ３"
        sql &= ",tb1.H071 as tb1_H071"
        sql &= ",tb1.H078 as tb1_H078"
        sql &= ",tb1.H079 as tb1_H079"
        sql &= ",tb1.H080 as tb1_H080"
        sql &= ",tb1.H071A as tb1_H071A"
        sql &= ",tb1.H078A as tb1_H078A"
        sql &= ",tb1.H079A as tb1_H079A"
        sql &= ",tb1.H080A as tb1_H080A"
        sql &= ",tb1.H081 as tb1_H081"
        sql &= ",tb1.H088 as tb1_H088"
        sql &= ",tb1.H089 as tb1_H089"
        sql &= ",tb1.H090 as tb1_H090"
        sql &= ",tb1.H081A as tb1_H081A"
        sql &= ",tb1.H088A as tb1_H088A"
        sql &= ",tb1.H089A as tb1_H089A"
        sql &= ",tb1.H090A as tb1_H090A"
        sql &= ",tb1.H081B as tb1_H081B"
        sql &= ",tb1.H088B as tb1_H088B"
        sql &= ",tb1.H089B as tb1_H089B"
        sql &= ",tb1.H090B as tb1_H090B"
        ' 入力フラグ guards every amount column from H091 through A118B. When it is 1, each amount
        ' keeps its stored value and neither the lookups nor the products are used.
        sql &= ",tb1.入力フラグ as tb1_入力フラグ"
        sql &= ",tb1.H091 as tb1_H091"
        sql &= ",tb1.H091A as tb1_H091A"
        sql &= ",tb1.H092 as tb1_H092"
        sql &= ",tb1.H092A as tb1_H092A"
        sql &= ",tb1.H092B as tb1_H092B"
        sql &= ",tb1.H093 as tb1_H093"
        sql &= ",tb1.H094 as tb1_H094"
        sql &= ",tb1.H094A as tb1_H094A"
        sql &= ",tb1.H095 as tb1_H095"
        sql &= ",tb1.H095A as tb1_H095A"
        sql &= ",tb1.H095B as tb1_H095B"
        sql &= ",tb1.H096 as tb1_H096"
        sql &= ",tb1.H097 as tb1_H097"
        sql &= ",tb1.H097A as tb1_H097A"
        sql &= ",tb1.H098 as tb1_H098"
        sql &= ",tb1.H098A as tb1_H098A"
        sql &= ",tb1.H098B as tb1_H098B"
        sql &= ",tb1.H099 as tb1_H099"
        sql &= ",tb1.H100 as tb1_H100"
        sql &= ",tb1.A111 as tb1_A111"
        sql &= ",tb1.A111A as tb1_A111A"
        sql &= ",tb1.A112 as tb1_A112"
        sql &= ",tb1.A112A as tb1_A112A"
        sql &= ",tb1.A112B as tb1_A112B"
        sql &= ",tb1.A113 as tb1_A113"
        sql &= ",tb1.A114 as tb1_A114"
        sql &= ",tb1.A114A as tb1_A114A"
        sql &= ",tb1.A115 as tb1_A115"
        sql &= ",tb1.A115A as tb1_A115A"
        sql &= ",tb1.A115B as tb1_A115B"
        sql &= ",tb1.A116 as tb1_A116"
        sql &= ",tb1.A117 as tb1_A117"
        sql &= ",tb1.A117A as tb1_A117A"
        sql &= ",tb1.A118 as tb1_A118"
        sql &= ",tb1.A118A as tb1_A118A"
        sql &= ",tb1.A118B as tb1_A118B"
        sql &= ",tb1.A119 as tb1_A119"
        sql &= ",tb1.A120 as tb1_A120"
        ' Selected with the rest, but the UPDATE always overwrites 省令8条 from 算定省令 instead of
        ' reusing this value.
        sql &= ",tb1.省令8条 as tb1_省令8条"
        ' The table read here is the same one the loop updates, and each UPDATE targets the
        ' current row through its PKSEQ.
        sql &= " from 様式24H0 as tb1"
        ' 年度 is compared as a quoted literal, while 都道府県番号 and 保険者番号 are compared unquoted, as
        ' numbers. gikbn1 is inlined as a literal in both OR branches, so the database evaluates
        ' tests such as 1 = 0 itself. With gikbn1 = 1, for example, the first branch is false and
        ' only the 保険者マスタ subquery, correlated on TCD and HCD with the row's own prefecture and
        ' insurer, can admit rows.
        sql &= "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "' " & " and " &
                        " tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & "  and " &
                        " (( " & gikbn1.ToString & " = 0 " & " and " &
                        " tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ")" & "  or " &
                        " ( " & gikbn1.ToString & "= 1 " & " and " &
                        "  (select SEL from 保険者マスタ where " &
                                    " TCD = tb1.都道府県番号 " & " and " &
                                    " HCD = tb1.保険者番号) " &
                                    " = 1)) "

        Try
            ' Rows are read forward through dr. For each one an UPDATE is sent through
            ' db.ExecuteSql while this reader is still open.
            dr = db.ExecuteSql2(sql)

            ' With no matching rows the loop is skipped entirely and rtn still becomes True.
            If dr.HasRows Then
                ' Each iteration handles one row end to end: resolve the selector and flags,
                ' derive the figures, build the UPDATE and execute it.
                While dr.Read

                    ' Typed copies of the row's keys. They appear only in the 省令8条 condition and
                    ' in one half of the H095 lookup; every other condition concatenates the raw
                    ' dr values.
                    Dim ヘッダーR1_年度 As Date = dr("tb1_年度")
                    Dim ヘッダーR1_都道府県番号 As Decimal = dr("tb1_都道府県番号")
                    Dim ヘッダーR1_保険者番号 As Decimal = dr("tb1_保険者番号")
                    ' H011 is the selector that nearly every later step branches on. When the
                    ' Y024F value in 基様式選択表 for this year, prefecture and insurer equals 1,
                    ' figures come from the 様式24HF lookup tables; otherwise they are kept from the
                    ' row or computed from it. The local H011 is not the column H011, which is
                    ' written separately at the start of the UPDATE.
                    Dim H011 As Decimal = Refer2("基様式選択表", "Y024F",
                        "NENDO = '" & dr("tb1_年度") & "'" & " And " & "TCD" & " = " & dr("tb1_都道府県番号") & " And " & "HCD" & " = " & dr("tb1_保険者番号"), "")
                    ' Pattern repeated by the figures below. When H011 = 1, the value is the
                    ' I-suffixed column from 様式24HF01 combined with + with the same column from
                    ' 様式24HF01N, both filtered to this row's year, prefecture and insurer.
                    ' Otherwise the row's current column value is kept unchanged.
                    Dim H013 As Decimal = If(H011 = 1, Refer2("様式24HF01", "H013I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), "") + Refer2("様式24HF01N", "H013I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), ""), dr("tb1_H013"))
                    Dim H014 As Decimal = If(H011 = 1, Refer2("様式24HF01", "H014I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), "") + Refer2("様式24HF01N", "H014I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), ""), dr("tb1_H014"))
                    Dim H015 As Decimal = If(H011 = 1, Refer2("様式24HF01", "H015I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), "") + Refer2("様式24HF01N", "H015I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), ""), dr("tb1_H015"))
                    ' Local names do not match column names here. H023, H024 and H025 come from
                    ' 様式24HF012 and fall back to the row's H013A, H014A and H015A. They are
                    ' written back to those A columns, not to columns H023 to H025.
                    Dim H023 As Decimal = If(H011 = 1, Refer2("様式24HF012", "H023I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), "") + Refer2("様式24HF012N", "H023I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), ""), dr("tb1_H013A"))
                    Dim H024 As Decimal = If(H011 = 1, Refer2("様式24HF012", "H024I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), "") + Refer2("様式24HF012N", "H024I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), ""), dr("tb1_H014A"))
                    Dim H025 As Decimal = If(H011 = 1, Refer2("様式24HF012", "H025I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), "") + Refer2("様式24HF012N", "H025I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), ""), dr("tb1_H015A"))

                    ' In the same way, H093 to H095 draw on 様式24HF013 and stand for columns H013B
                    ' to H015B. They are unrelated to columns H093 and H095, which receive
                    ' subtotals and amounts further down.
                    Dim H093 As Decimal = If(H011 = 1, Refer2("様式24HF013", "H093I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), "") + Refer2("様式24HF013N", "H093I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), ""), dr("tb1_H013B"))
                    Dim H094 As Decimal = If(H011 = 1, Refer2("様式24HF013", "H094I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), "") + Refer2("様式24HF013N", "H094I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), ""), dr("tb1_H014B"))
                    Dim H095 As Decimal = If(H011 = 1, Refer2("様式24HF013", "H095I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), "") + Refer2("様式24HF013N", "H095I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), ""), dr("tb1_H015B"))

                    ' H017 to H019 multiply the plain first-base rates for H091, H094_2 and H097.
                    ' Those products are only used when H011 is not 1, and on that path these
                    ' locals equal the stored columns.
                    Dim H017 As Decimal = If(H011 = 1, Refer2("様式24HF01", "H017I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), "") + Refer2("様式24HF01N", "H017I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), ""), dr("tb1_H017"))
                    Dim H018 As Decimal = If(H011 = 1, Refer2("様式24HF01", "H018I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), "") + Refer2("様式24HF01N", "H018I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), ""), dr("tb1_H018"))
                    Dim H019 As Decimal = If(H011 = 1, Refer2("様式24HF01", "H019I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), "") + Refer2("様式24HF01N", "H019I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), ""), dr("tb1_H019"))
                    ' H037 to H039 stand for columns H037 to H039 of 様式24HF013. They are the
                    ' multipliers for the A-variant amounts H091A, H094A and H097A.
                    Dim H037 As Decimal = If(H011 = 1, Refer2("様式24HF013", "H037I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), "") + Refer2("様式24HF013N", "H037I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), ""), dr("tb1_H037"))
                    Dim H038 As Decimal = If(H011 = 1, Refer2("様式24HF013", "H038I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), "") + Refer2("様式24HF013N", "H038I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), ""), dr("tb1_H038"))
                    Dim H039 As Decimal = If(H011 = 1, Refer2("様式24HF013", "H039I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), "") + Refer2("様式24HF013N", "H039I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), ""), dr("tb1_H039"))
                    ' H041値 resolves the ratio category in three steps. With 入力フラグ２ = 1 the stored
                    ' H041 wins. Otherwise, when H011 = 1, it comes from H041 called with "Y2-4"
                    ' and the insurer number; in any other case the stored H041 is kept. It must
                    ' be resolved before the rate blocks below, which branch on it being 1, 2 or
                    ' anything else.
                    Dim H041値 As Decimal = If(dr("tb1_入力フラグ２") = 1, dr("tb1_H041"), If(H011 = 1, H041("Y2-4", dr("tb1_保険者番号")), dr("tb1_H041")))
                    ' H053 to H055 come from 様式24HF012 and fall back to columns H023 to H025. They
                    ' multiply the plain second-base rates H088_5, H089_7 and H090 to give H132,
                    ' H135 and H138.
                    Dim H053 As Decimal = If(H011 = 1, Refer2("様式24HF012", "H053I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), "") + Refer2("様式24HF012N", "H053I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), ""), dr("tb1_H023"))
                    Dim H054 As Decimal = If(H011 = 1, Refer2("様式24HF012", "H054I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), "") + Refer2("様式24HF012N", "H054I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), ""), dr("tb1_H024"))
                    Dim H055 As Decimal = If(H011 = 1, Refer2("様式24HF012", "H055I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), "") + Refer2("様式24HF012N", "H055I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), ""), dr("tb1_H025"))

                    ' H063 to H065 stand for columns H023A to H025A. They feed the A-variant
                    ' products H152, H155 and H158.
                    Dim H063 As Decimal = If(H011 = 1, Refer2("様式24HF012", "H063I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), "") + Refer2("様式24HF012N", "H063I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), ""), dr("tb1_H023A"))
                    Dim H064 As Decimal = If(H011 = 1, Refer2("様式24HF012", "H064I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), "") + Refer2("様式24HF012N", "H064I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), ""), dr("tb1_H024A"))
                    Dim H065 As Decimal = If(H011 = 1, Refer2("様式24HF012", "H065I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), "") + Refer2("様式24HF012N", "H065I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), ""), dr("tb1_H025A"))

                    ' H113 to H115 stand for columns H023B to H025B. They feed the B-variant
                    ' products H192, H195 and H198.
                    Dim H113 As Decimal = If(H011 = 1, Refer2("様式24HF013", "H113I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), "") + Refer2("様式24HF013N", "H113I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), ""), dr("tb1_H023B"))
                    Dim H114 As Decimal = If(H011 = 1, Refer2("様式24HF013", "H114I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), "") + Refer2("様式24HF013N", "H114I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), ""), dr("tb1_H024B"))
                    Dim H115 As Decimal = If(H011 = 1, Refer2("様式24HF013", "H115I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), "") + Refer2("様式24HF013N", "H115I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), ""), dr("tb1_H025B"))


                    ' These locals read from 様式24HF012 and stand for columns H027 to H029. The _2
                    ' locals further down read the same I-column names from 様式24HF02 and stand for
                    ' columns H057 to H059, so the two sets must not be swapped.
                    Dim H057 As Decimal = If(H011 = 1, Refer2("様式24HF012", "H057I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), "") + Refer2("様式24HF012N", "H057I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), ""), dr("tb1_H027"))
                    Dim H058 As Decimal = If(H011 = 1, Refer2("様式24HF012", "H058I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), "") + Refer2("様式24HF012N", "H058I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), ""), dr("tb1_H028"))
                    Dim H059 As Decimal = If(H011 = 1, Refer2("様式24HF012", "H059I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), "") + Refer2("様式24HF012N", "H059I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), ""), dr("tb1_H029"))

                    ' H077 to H079 stand for columns H047 to H049. They are the multipliers for
                    ' A111A, A114A and A117A, i.e. H221, H222 and H223.
                    Dim H077 As Decimal = If(H011 = 1, Refer2("様式24HF013", "H077I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), "") + Refer2("様式24HF013N", "H077I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), ""), dr("tb1_H047"))
                    Dim H078 As Decimal = If(H011 = 1, Refer2("様式24HF013", "H078I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), "") + Refer2("様式24HF013N", "H078I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), ""), dr("tb1_H048"))
                    Dim H079 As Decimal = If(H011 = 1, Refer2("様式24HF013", "H079I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), "") + Refer2("様式24HF013N", "H079I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), ""), dr("tb1_H049"))
                    ' H056, H066, H057_2, H058_2, H059_2 and H060 are the six inputs to the H022
                    ' percentage built in the UPDATE. They are also written back to columns H056,
                    ' H056A and H057 to H060.
                    Dim H056 As Decimal = If(H011 = 1, Refer2("様式24HF02", "H056I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), "") + Refer2("様式24HF02N", "H056I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), ""), dr("tb1_H056"))
                    Dim H066 As Decimal = If(H011 = 1, Refer2("様式24HF02", "H066I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), "") + Refer2("様式24HF02N", "H066I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), ""), dr("tb1_H056A"))
                    Dim H057_2 As Decimal = If(H011 = 1, Refer2("様式24HF02", "H057I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), "") + Refer2("様式24HF02N", "H057I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), ""), dr("tb1_H057"))
                    Dim H058_2 As Decimal = If(H011 = 1, Refer2("様式24HF02", "H058I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), "") + Refer2("様式24HF02N", "H058I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), ""), dr("tb1_H058"))
                    Dim H059_2 As Decimal = If(H011 = 1, Refer2("様式24HF02", "H059I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), "") + Refer2("様式24HF02N", "H059I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), ""), dr("tb1_H059"))
                    Dim H060 As Decimal = If(H011 = 1, Refer2("様式24HF02", "H060I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), "") + Refer2("様式24HF02N", "H060I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), ""), dr("tb1_H060"))

                    ' Each rate block starts from a base (H071, H071A, H081, H081A, H081B). The
                    ' base is forced to 0 when H011 = 1 and otherwise taken from the row. The
                    ' three rates derived from it are also 0 when H011 = 1, and are kept from the
                    ' row when 入力フラグ３ = 1.
                    Dim H071 As Decimal = If(H011 = 1, 0, dr("tb1_H071"))
                    ' Without the flag, the rate depends on H041値: base*7/10 when it is 1,
                    ' base*6/10 when it is 2, and base*5/10 for any other value. The result passes
                    ' through cm.Round, is formatted with "{0:0}", and the text is converted back
                    ' to Decimal on assignment. For a base of 100 the three cases give 70, 60 and
                    ' 50.
                    Dim H078_5 As Decimal = If(H011 = 1, 0, If(dr("tb1_入力フラグ３") = 1, dr("tb1_H078"),
                    If(H041値 = 1, String.Format("{0:0}", cm.Round(H071 * 7 / 10, 0, 2)), If(H041値 = 2, String.Format("{0:0}", cm.Round(H071 * 6 / 10, 0, 2)), String.Format("{0:0}", cm.Round(H071 * 5 / 10, 0, 2))))))
                    ' Same scheme with the fractions 5/10, 4/10 and 3/10, so a base of 100 gives
                    ' 50, 40 and 30.
                    Dim H079_7 As Decimal = If(H011 = 1, 0, If(dr("tb1_入力フラグ３") = 1, dr("tb1_H079"),
                    If(H041値 = 1, String.Format("{0:0}", cm.Round(H071 * 5 / 10, 0, 2)), If(H041値 = 2, String.Format("{0:0}", cm.Round(H071 * 4 / 10, 0, 2)), String.Format("{0:0}", cm.Round(H071 * 3 / 10, 0, 2))))))
                    ' Unlike the other two rates, this one is nonzero only when H041値 = 1, where
                    ' it is base*2/10, giving 20 for a base of 100. For category 2 and every other
                    ' value it is 0, which also makes H097 and H137, the products built on it,
                    ' zero.
                    Dim H080 As Decimal = If(H011 = 1, 0, If(dr("tb1_入力フラグ３") = 1, dr("tb1_H080"), If(H041値 = 1, String.Format("{0:0}", cm.Round(H071 * 2 / 10, 0, 2)), 0)))

                    ' The A block repeats the scheme on H071A. Its three rates feed H091A, H094A,
                    ' H097A, H221, H222 and H223.
                    Dim H071A As Decimal = If(H011 = 1, 0, dr("tb1_H071A"))
                    Dim H078A_5 As Decimal = If(H011 = 1, 0, If(dr("tb1_入力フラグ３") = 1, dr("tb1_H078A"),
                    If(H041値 = 1, String.Format("{0:0}", cm.Round(H071A * 7 / 10, 0, 2)), If(H041値 = 2, String.Format("{0:0}", cm.Round(H071A * 6 / 10, 0, 2)), String.Format("{0:0}", cm.Round(H071A * 5 / 10, 0, 2))))))
                    Dim H079A_7 As Decimal = If(H011 = 1, 0, If(dr("tb1_入力フラグ３") = 1, dr("tb1_H079A"),
                    If(H041値 = 1, String.Format("{0:0}", cm.Round(H071A * 5 / 10, 0, 2)), If(H041値 = 2, String.Format("{0:0}", cm.Round(H071A * 4 / 10, 0, 2)), String.Format("{0:0}", cm.Round(H071A * 3 / 10, 0, 2))))))
                    Dim H080A As Decimal = If(H011 = 1, 0, If(dr("tb1_入力フラグ３") = 1, dr("tb1_H080A"), If(H041値 = 1, String.Format("{0:0}", cm.Round(H071A * 2 / 10, 0, 2)), 0)))

                    ' H081 is a second base using the same fractions. Its rates feed H092, H095_2,
                    ' H098, H132, H135 and H138.
                    Dim H081 As Decimal = If(H011 = 1, 0, dr("tb1_H081"))
                    Dim H088_5 As Decimal = If(H011 = 1, 0, If(dr("tb1_入力フラグ３") = 1, dr("tb1_H088"),
                    If(H041値 = 1, String.Format("{0:0}", cm.Round(H081 * 7 / 10, 0, 2)), If(H041値 = 2, String.Format("{0:0}", cm.Round(H081 * 6 / 10, 0, 2)), String.Format("{0:0}", cm.Round(H081 * 5 / 10, 0, 2))))))
                    Dim H089_7 As Decimal = If(H011 = 1, 0, If(dr("tb1_入力フラグ３") = 1, dr("tb1_H089"),
                    If(H041値 = 1, String.Format("{0:0}", cm.Round(H081 * 5 / 10, 0, 2)), If(H041値 = 2, String.Format("{0:0}", cm.Round(H081 * 4 / 10, 0, 2)), String.Format("{0:0}", cm.Round(H081 * 3 / 10, 0, 2))))))
                    Dim H090 As Decimal = If(H011 = 1, 0, If(dr("tb1_入力フラグ３") = 1, dr("tb1_H090"), If(H041値 = 1, String.Format("{0:0}", cm.Round(H081 * 2 / 10, 0, 2)), 0)))

                    ' H081A's rates feed H092A, H095A, H098A, H152, H155 and H158.
                    Dim H081A As Decimal = If(H011 = 1, 0, dr("tb1_H081A"))
                    Dim H088A_5 As Decimal = If(H011 = 1, 0, If(dr("tb1_入力フラグ３") = 1, dr("tb1_H088A"),
                    If(H041値 = 1, String.Format("{0:0}", cm.Round(H081A * 7 / 10, 0, 2)), If(H041値 = 2, String.Format("{0:0}", cm.Round(H081A * 6 / 10, 0, 2)), String.Format("{0:0}", cm.Round(H081A * 5 / 10, 0, 2))))))
                    Dim H089A_7 As Decimal = If(H011 = 1, 0, If(dr("tb1_入力フラグ３") = 1, dr("tb1_H089A"),
                    If(H041値 = 1, String.Format("{0:0}", cm.Round(H081A * 5 / 10, 0, 2)), If(H041値 = 2, String.Format("{0:0}", cm.Round(H081A * 4 / 10, 0, 2)), String.Format("{0:0}", cm.Round(H081A * 3 / 10, 0, 2))))))
                    Dim H090A As Decimal = If(H011 = 1, 0, If(dr("tb1_入力フラグ３") = 1, dr("tb1_H090A"), If(H041値 = 1, String.Format("{0:0}", cm.Round(H081A * 2 / 10, 0, 2)), 0)))

                    ' H081B's rates feed H092B, H095B, H098B, H192, H195 and H198.
                    Dim H081B As Decimal = If(H011 = 1, 0, dr("tb1_H081B"))
                    Dim H088B_5 As Decimal = If(H011 = 1, 0, If(dr("tb1_入力フラグ３") = 1, dr("tb1_H088B"),
                    If(H041値 = 1, String.Format("{0:0}", cm.Round(H081B * 7 / 10, 0, 2)), If(H041値 = 2, String.Format("{0:0}", cm.Round(H081B * 6 / 10, 0, 2)), String.Format("{0:0}", cm.Round(H081B * 5 / 10, 0, 2))))))
                    Dim H089B_7 As Decimal = If(H011 = 1, 0, If(dr("tb1_入力フラグ３") = 1, dr("tb1_H089B"),
                    If(H041値 = 1, String.Format("{0:0}", cm.Round(H081B * 5 / 10, 0, 2)), If(H041値 = 2, String.Format("{0:0}", cm.Round(H081B * 4 / 10, 0, 2)), String.Format("{0:0}", cm.Round(H081B * 3 / 10, 0, 2))))))
                    Dim H090B As Decimal = If(H011 = 1, 0, If(dr("tb1_入力フラグ３") = 1, dr("tb1_H090B"), If(H041値 = 1, String.Format("{0:0}", cm.Round(H081B * 2 / 10, 0, 2)), 0)))


                    ' Each amount from here down is chosen in order. With 入力フラグ = 1 the stored
                    ' column is kept. Otherwise, with H011 = 1, it is the + of lookups on a
                    ' 様式24HF04-family table and its N counterpart. Otherwise it is rate times
                    ' multiplier, passed through cm.Round with 0 as the last argument and
                    ' formatted without decimals. For example, H078_5 = 70 and H017 = 3 give 210
                    ' for H091.
                    Dim H091 As Decimal = If(dr("tb1_入力フラグ") = 1, dr("tb1_H091"), If(H011 = 1, Refer2("様式24HF04", "H091I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), "") + Refer2("様式24HF04N", "H091I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), ""), String.Format("{0:0}", cm.Round(H078_5 * H017, 0, 0))))
                    ' The I-column names in these lookups do not follow the local names. H091A
                    ' reads H211I, H094A reads H212I and H097A reads H213I, all from 様式24HF04.
                    Dim H091A As Decimal = If(dr("tb1_入力フラグ") = 1, dr("tb1_H091A"), If(H011 = 1, Refer2("様式24HF04", "H211I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), "") + Refer2("様式24HF04N", "H211I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), ""), String.Format("{0:0}", cm.Round(H078A_5 * H037, 0, 0))))
                    Dim H092 As Decimal = If(dr("tb1_入力フラグ") = 1, dr("tb1_H092"), If(H011 = 1, Refer2("様式24HF04", "H092I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), "") + Refer2("様式24HF04N", "H092I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), ""), String.Format("{0:0}", cm.Round(H088_5 * H013, 0, 0))))
                    ' In this block the A amounts H092A, H095A and H098A read from 様式24HF042
                    ' (H112I, H115I, H118I). The B amounts read from 様式24HF043 (H172I, H175I,
                    ' H178I).
                    Dim H092A As Decimal = If(dr("tb1_入力フラグ") = 1, dr("tb1_H092A"), If(H011 = 1, Refer2("様式24HF042", "H112I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), "") + Refer2("様式24HF042N", "H112I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), ""), String.Format("{0:0}", cm.Round(H088A_5 * H023, 0, 0))))
                    Dim H092B As Decimal = If(dr("tb1_入力フラグ") = 1, dr("tb1_H092B"), If(H011 = 1, Refer2("様式24HF043", "H172I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), "") + Refer2("様式24HF043N", "H172I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), ""), String.Format("{0:0}", cm.Round(H088B_5 * H093, 0, 0))))
                    Dim H094_2 As Decimal = If(dr("tb1_入力フラグ") = 1, dr("tb1_H094"), If(H011 = 1, Refer2("様式24HF04", "H094I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), "") + Refer2("様式24HF04N", "H094I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), ""), String.Format("{0:0}", cm.Round(H079_7 * H018, 0, 0))))


                    Dim H094A As Decimal = If(dr("tb1_入力フラグ") = 1, dr("tb1_H094A"), If(H011 = 1, Refer2("様式24HF04", "H212I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), "") + Refer2("様式24HF04N", "H212I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), ""), String.Format("{0:0}", cm.Round(H079A_7 * H038, 0, 0))))

                    ' The 様式24HF04N half of this lookup takes year, prefecture and insurer from
                    ' the ヘッダーR1 locals declared at the top of the loop; the 様式24HF04 half uses dr
                    ' as elsewhere.
                    Dim H095_2 As Decimal = If(dr("tb1_入力フラグ") = 1, dr("tb1_H095"), If(H011 = 1, Refer2("様式24HF04", "H095I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), "") + Refer2("様式24HF04N", "H095I", "年度 = '" & ヘッダーR1_年度 & "' And 都道府県番号 = " & ヘッダーR1_都道府県番号 & " And 保険者番号 = " & ヘッダーR1_保険者番号, ""), String.Format("{0:0}", cm.Round(H089_7 * H014, 0, 0))))

                    Dim H095A As Decimal = If(dr("tb1_入力フラグ") = 1, dr("tb1_H095A"), If(H011 = 1, Refer2("様式24HF042", "H115I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), "") + Refer2("様式24HF042N", "H115I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), ""), String.Format("{0:0}", cm.Round(H089A_7 * H024, 0, 0))))
                    ' H095B multiplies by H094, the B-variant figure standing for column H014B,
                    ' not by H094_2.
                    Dim H095B As Decimal = If(dr("tb1_入力フラグ") = 1, dr("tb1_H095B"), If(H011 = 1, Refer2("様式24HF043", "H175I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), "") + Refer2("様式24HF043N", "H175I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), ""), String.Format("{0:0}", cm.Round(H089B_7 * H094, 0, 0))))
                    Dim H097 As Decimal = If(dr("tb1_入力フラグ") = 1, dr("tb1_H097"), If(H011 = 1, Refer2("様式24HF04", "H097I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), "") + Refer2("様式24HF04N", "H097I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), ""), String.Format("{0:0}", cm.Round(H080 * H019, 0, 0))))
                    Dim H097A As Decimal = If(dr("tb1_入力フラグ") = 1, dr("tb1_H097A"), If(H011 = 1, Refer2("様式24HF04", "H213I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), "") + Refer2("様式24HF04N", "H213I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), ""), String.Format("{0:0}", cm.Round(H080A * H039, 0, 0))))
                    Dim H098 As Decimal = If(dr("tb1_入力フラグ") = 1, dr("tb1_H098"), If(H011 = 1, Refer2("様式24HF04", "H098I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), "") + Refer2("様式24HF04N", "H098I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), ""), String.Format("{0:0}", cm.Round(H090 * H015, 0, 0))))
                    Dim H098A As Decimal = If(dr("tb1_入力フラグ") = 1, dr("tb1_H098A"), If(H011 = 1, Refer2("様式24HF042", "H118I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), "") + Refer2("様式24HF042N", "H118I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), ""), String.Format("{0:0}", cm.Round(H090A * H025, 0, 0))))
                    Dim H098B As Decimal = If(dr("tb1_入力フラグ") = 1, dr("tb1_H098B"), If(H011 = 1, Refer2("様式24HF043", "H178I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), "") + Refer2("様式24HF043N", "H178I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), ""), String.Format("{0:0}", cm.Round(H090B * H095, 0, 0))))

                    ' The A-column amounts A111 to A118B use the same three-way choice. Their
                    ' stored values come from the A columns and their lookups from 様式24HF042 or
                    ' 様式24HF043. On the product path the same rates are paired with other
                    ' multipliers; for example H131 = H078_5 * H057, where H057 is the local
                    ' standing for column H027.
                    Dim H131 As Decimal = If(dr("tb1_入力フラグ") = 1, dr("tb1_A111"), If(H011 = 1, Refer2("様式24HF042", "H131I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), "") + Refer2("様式24HF042N", "H131I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), ""), String.Format("{0:0}", cm.Round(H078_5 * H057, 0, 0))))
                    Dim H221 As Decimal = If(dr("tb1_入力フラグ") = 1, dr("tb1_A111A"), If(H011 = 1, Refer2("様式24HF042", "H221I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), "") + Refer2("様式24HF042N", "H221I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), ""), String.Format("{0:0}", cm.Round(H078A_5 * H077, 0, 0))))
                    Dim H132 As Decimal = If(dr("tb1_入力フラグ") = 1, dr("tb1_A112"), If(H011 = 1, Refer2("様式24HF042", "H132I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), "") + Refer2("様式24HF042N", "H132I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), ""), String.Format("{0:0}", cm.Round(H088_5 * H053, 0, 0))))
                    Dim H152 As Decimal = If(dr("tb1_入力フラグ") = 1, dr("tb1_A112A"), If(H011 = 1, Refer2("様式24HF042", "H152I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), "") + Refer2("様式24HF042N", "H152I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), ""), String.Format("{0:0}", cm.Round(H088A_5 * H063, 0, 0))))
                    Dim H192 As Decimal = If(dr("tb1_入力フラグ") = 1, dr("tb1_A112B"), If(H011 = 1, Refer2("様式24HF043", "H192I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), "") + Refer2("様式24HF043N", "H192I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), ""), String.Format("{0:0}", cm.Round(H088B_5 * H113, 0, 0))))
                    Dim H134 As Decimal = If(dr("tb1_入力フラグ") = 1, dr("tb1_A114"), If(H011 = 1, Refer2("様式24HF042", "H134I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), "") + Refer2("様式24HF042N", "H134I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), ""), String.Format("{0:0}", cm.Round(H079_7 * H058, 0, 0))))
                    Dim H222 As Decimal = If(dr("tb1_入力フラグ") = 1, dr("tb1_A114A"), If(H011 = 1, Refer2("様式24HF042", "H222I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), "") + Refer2("様式24HF042N", "H222I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), ""), String.Format("{0:0}", cm.Round(H079A_7 * H078, 0, 0))))
                    Dim H135 As Decimal = If(dr("tb1_入力フラグ") = 1, dr("tb1_A115"), If(H011 = 1, Refer2("様式24HF042", "H135I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), "") + Refer2("様式24HF042N", "H135I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), ""), String.Format("{0:0}", cm.Round(H089_7 * H054, 0, 0))))
                    Dim H155 As Decimal = If(dr("tb1_入力フラグ") = 1, dr("tb1_A115A"), If(H011 = 1, Refer2("様式24HF042", "H155I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), "") + Refer2("様式24HF042N", "H155I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), ""), String.Format("{0:0}", cm.Round(H089A_7 * H064, 0, 0))))
                    Dim H195 As Decimal = If(dr("tb1_入力フラグ") = 1, dr("tb1_A115B"), If(H011 = 1, Refer2("様式24HF043", "H195I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), "") + Refer2("様式24HF043N", "H195I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), ""), String.Format("{0:0}", cm.Round(H089B_7 * H114, 0, 0))))
                    Dim H137 As Decimal = If(dr("tb1_入力フラグ") = 1, dr("tb1_A117"), If(H011 = 1, Refer2("様式24HF042", "H137I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), "") + Refer2("様式24HF042N", "H137I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), ""), String.Format("{0:0}", cm.Round(H080 * H059, 0, 0))))
                    Dim H223 As Decimal = If(dr("tb1_入力フラグ") = 1, dr("tb1_A117A"), If(H011 = 1, Refer2("様式24HF042", "H223I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), "") + Refer2("様式24HF042N", "H223I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), ""), String.Format("{0:0}", cm.Round(H080A * H079, 0, 0))))
                    Dim H138 As Decimal = If(dr("tb1_入力フラグ") = 1, dr("tb1_A118"), If(H011 = 1, Refer2("様式24HF042", "H138I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), "") + Refer2("様式24HF042N", "H138I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), ""), String.Format("{0:0}", cm.Round(H090 * H055, 0, 0))))
                    Dim H158 As Decimal = If(dr("tb1_入力フラグ") = 1, dr("tb1_A118A"), If(H011 = 1, Refer2("様式24HF042", "H158I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), "") + Refer2("様式24HF042N", "H158I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), ""), String.Format("{0:0}", cm.Round(H090A * H065, 0, 0))))
                    Dim H198 As Decimal = If(dr("tb1_入力フラグ") = 1, dr("tb1_A118B"), If(H011 = 1, Refer2("様式24HF043", "H198I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), "") + Refer2("様式24HF043N", "H198I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), ""), String.Format("{0:0}", cm.Round(H090B * H115, 0, 0))))

                    ' K093 sums the five amounts built on the first rate of each group, K094 those
                    ' on the second, and K095 those on the third. They are written to columns
                    ' H093, H096 and H099, and their sum goes to H100. For instance, amounts 210,
                    ' 0, 0, 0 and 0 give K093 = 210.
                    Dim K093 As Decimal = H091 + H091A + H092 + H092A + H092B
                    Dim K094 As Decimal = H094_2 + H094A + H095_2 + H095A + H095B
                    Dim K095 As Decimal = H097 + H097A + H098 + H098A + H098B

                    ' The same subtotalling for the A columns: K113, K114 and K115 go to A113,
                    ' A116 and A119, and their sum goes to A120.
                    Dim K113 As Decimal = H131 + H221 + H132 + H152 + H192
                    Dim K114 As Decimal = H134 + H222 + H135 + H155 + H195
                    Dim K115 As Decimal = H137 + H223 + H138 + H158 + H198

                    ' sql is reused for the per-row UPDATE, since the SELECT text is no longer
                    ' needed once dr is open. Every value is concatenated into the statement in
                    ' its string form.
                    sql = "UPDATE 様式24H0 SET "
                    ' Column H011 is written from the 様式24HF01 H011I lookups when the selector is
                    ' 1, and otherwise keeps its stored value. The selector itself, read from
                    ' 基様式選択表, is never written to this table.
                    sql &= " H011 =  " & If(H011 = 1, Refer2("様式24HF01", "H011I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), "") + Refer2("様式24HF01N", "H011I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), ""), dr("tb1_H011"))
                    sql &= ",H012 =  " & If(H011 = 1, Refer2("様式24HF01", "H012I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), "") + Refer2("様式24HF01N", "H012I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), ""), dr("tb1_H012"))
                    sql &= ",H013 =  " & H013
                    sql &= ",H014 =  " & H014
                    sql &= ",H015 =  " & H015
                    ' The total columns H016, H016A, H016B, H020, H040, H026, H026A, H026B, H030
                    ' and H050 take their own lookup when H011 = 1. Otherwise each is the sum of
                    ' the three figures written just before it; for example, H013 = 5, H014 = 3
                    ' and H015 = 2 give H016 = 10.
                    sql &= ",H016 =  " & If(H011 = 1, Refer2("様式24HF01", "H016I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), "") + Refer2("様式24HF01N", "H016I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), ""), H013 + H014 + H015)
                    sql &= ",H013A =  " & H023
                    sql &= ",H014A =  " & H024
                    sql &= ",H015A =  " & H025
                    sql &= ",H016A =  " & If(H011 = 1, Refer2("様式24HF012", "H026I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), "") + Refer2("様式24HF012N", "H026I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), ""), H023 + H024 + H025)

                    sql &= ",H013B =  " & H093
                    sql &= ",H014B =  " & H094
                    sql &= ",H015B =  " & H095
                    sql &= ",H016B =  " & If(H011 = 1, Refer2("様式24HF013", "H096I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), "") + Refer2("様式24HF013N", "H096I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), ""), H093 + H094 + H095)

                    sql &= ",H017 =  " & H017
                    sql &= ",H018 =  " & H018
                    sql &= ",H019 =  " & H019
                    sql &= ",H020 =  " & If(H011 = 1, Refer2("様式24HF01", "H020I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), "") + Refer2("様式24HF01N", "H020I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), ""), H017 + H018 + H019)
                    sql &= ",H037 =  " & H037
                    sql &= ",H038 =  " & H038
                    sql &= ",H039 =  " & H039
                    sql &= ",H040 =  " & If(H011 = 1, Refer2("様式24HF013", "H040I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), "") + Refer2("様式24HF013N", "H040I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), ""), H037 + H038 + H039)
                    ' H022 is a percentage. With H011 = 1 it is only the 様式24HF01 H022I lookup,
                    ' with no N table. Otherwise it is (H056 + H066 + H057_2) divided by (H056 +
                    ' H066 + H057_2 + H058_2 + H059_2 − H060), times 100, through cm.Round and
                    ' "{0:0}". A zero denominator is checked first and gives 0, avoiding a Decimal
                    ' division by zero. Example: 30, 10, 20, 25, 15 and H060 = 0 give 60 / 100 *
                    ' 100 = 60.
                    sql &= ",H022 =  " & If(H011 = 1, Refer2("様式24HF01", "H022I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), ""),
                    If((H056 + H066 + H057_2 + H058_2 + H059_2) - H060 = 0, 0,
                    String.Format("{0:0}", cm.Round((H056 + H066 + H057_2) / (H056 + H066 + H057_2 + H058_2 + H059_2 - H060) * 100, 0, 1))))
                    ' The resolved category is written back to column H041, so a value obtained
                    ' from the H041 lookup replaces the stored one.
                    sql &= ",H041 =  " & H041値

                    sql &= ",H023 =  " & H053
                    sql &= ",H024 =  " & H054
                    sql &= ",H025 =  " & H055
                    sql &= ",H026 =  " & If(H011 = 1, Refer2("様式24HF012", "H056I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), "") + Refer2("様式24HF012N", "H056I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), ""), H053 + H054 + H055)

                    sql &= ",H023A =  " & H063
                    sql &= ",H024A =  " & H064
                    sql &= ",H025A =  " & H065
                    sql &= ",H026A =  " & If(H011 = 1, Refer2("様式24HF012", "H066I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), "") + Refer2("様式24HF012N", "H066I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), ""), H063 + H064 + H065)

                    sql &= ",H023B =  " & H113
                    sql &= ",H024B =  " & H114
                    sql &= ",H025B =  " & H115
                    sql &= ",H026B =  " & If(H011 = 1, Refer2("様式24HF013", "H116I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), "") + Refer2("様式24HF013N", "H116I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), ""), H113 + H114 + H115)


                    sql &= ",H027 =  " & H057
                    sql &= ",H028 =  " & H058
                    sql &= ",H029 =  " & H059
                    sql &= ",H030 =  " & If(H011 = 1, Refer2("様式24HF012", "H060I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), "") + Refer2("様式24HF012N", "H060I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), ""), H057 + H058 + H059)

                    sql &= ",H047 =  " & H077
                    ' Column H048 receives local H078, the 様式24HF013 figure. The rate local H078_5
                    ' goes to column H078 further down, and the suffixed names keep the two apart.
                    sql &= ",H048 =  " & H078
                    sql &= ",H049 =  " & H079
                    sql &= ",H050 =  " & If(H011 = 1, Refer2("様式24HF013", "H080I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), "") + Refer2("様式24HF013N", "H080I", "年度 = '" & dr("tb1_年度") & "' And 都道府県番号 = " & dr("tb1_都道府県番号") & " And 保険者番号 = " & dr("tb1_保険者番号"), ""), H077 + H078 + H079)
                    sql &= ",H056 =  " & H056
                    sql &= ",H056A =  " & H066
                    sql &= ",H057 =  " & H057_2
                    sql &= ",H058 =  " & H058_2
                    sql &= ",H059 =  " & H059_2
                    sql &= ",H060 =  " & H060

                    ' The rate blocks are written in the order they were computed: base first,
                    ' then its three rates.
                    sql &= ",H071 =  " & H071
                    sql &= ",H078 =  " & H078_5
                    sql &= ",H079 =  " & H079_7
                    sql &= ",H080 =  " & H080

                    sql &= ",H071A =  " & H071A
                    sql &= ",H078A =  " & H078A_5
                    sql &= ",H079A =  " & H079A_7
                    sql &= ",H080A =  " & H080A

                    sql &= ",H081 =  " & H081
                    sql &= ",H088 =  " & H088_5
                    sql &= ",H089 =  " & H089_7
                    sql &= ",H090 =  " & H090

                    sql &= ",H081A =  " & H081A
                    sql &= ",H088A =  " & H088A_5
                    sql &= ",H089A =  " & H089A_7
                    sql &= ",H090A =  " & H090A

                    sql &= ",H081B =  " & H081B
                    sql &= ",H088B =  " & H088B_5
                    sql &= ",H089B =  " & H089B_7
                    sql &= ",H090B =  " & H090B

                    sql &= ",H091 =  " & H091
                    sql &= ",H091A =  " & H091A
                    sql &= ",H092 =  " & H092
                    sql &= ",H092A =  " & H092A
                    sql &= ",H092B =  " & H092B

                    ' Column H093 receives the subtotal K093, not the local H093, which went to
                    ' H013B. Columns H096 and H099 likewise receive K094 and K095.
                    sql &= ",H093 =  " & K093
                    sql &= ",H094 =  " & H094_2
                    sql &= ",H094A =  " & H094A
                    sql &= ",H095 =  " & H095_2
                    sql &= ",H095A =  " & H095A
                    sql &= ",H095B =  " & H095B

                    sql &= ",H096 =  " & K094
                    sql &= ",H097 =  " & H097
                    sql &= ",H097A =  " & H097A
                    sql &= ",H098 =  " & H098
                    sql &= ",H098A =  " & H098A
                    sql &= ",H098B =  " & H098B

                    sql &= ",H099 =  " & K095
                    ' Grand total of the three subtotals; with K093 = 210, K094 = 100 and K095 = 0
                    ' it becomes 310.
                    sql &= ",H100 =  " & K093 + K094 + K095


                    sql &= ",A111 =  " & H131
                    sql &= ",A111A =  " & H221
                    sql &= ",A112 =  " & H132
                    sql &= ",A112A =  " & H152
                    sql &= ",A112B =  " & H192
                    sql &= ",A113 =  " & K113
                    sql &= ",A114 =  " & H134
                    sql &= ",A114A =  " & H222
                    sql &= ",A115 =  " & H135
                    sql &= ",A115A =  " & H155
                    sql &= ",A115B =  " & H195
                    sql &= ",A116 =  " & K114
                    sql &= ",A117 =  " & H137
                    sql &= ",A117A =  " & H223
                    sql &= ",A118 =  " & H138
                    sql &= ",A118A =  " & H158
                    sql &= ",A118B =  " & H198
                    sql &= ",A119 =  " & K115
                    sql &= ",A120 =  " & K113 + K114 + K115
                    ' 省令8条 is written as a quoted string from the 基盤 column of 算定省令 for this year,
                    ' prefecture and insurer. The condition uses the typed ヘッダーR1 locals.
                    sql &= ",省令8条 =  '" & Refer("算定省令", "基盤", "NENDO = '" & ヘッダーR1_年度 & "' And TCD = " & ヘッダーR1_都道府県番号 & " And HCD = " & ヘッダーR1_保険者番号, "") & "'"

                    ' The WHERE uses PKSEQ alone, so the change targets the row carrying the PKSEQ
                    ' just read. The trailing semicolon ends the statement text.
                    sql &= " where PKSEQ = " & dr("tb1_PKSEQ") & ";"
                    ' Each row's UPDATE is sent before the next row is read, so later rows are
                    ' computed after earlier ones have already been written.
                    Call db.ExecuteSql(sql)

                End While
            End If

            ' Reached only after every selected row has been processed without an exception.
            rtn = True
        Catch ex As Exception
            ' Any failure is rethrown with the method name prefixed to the message and the
            ' original kept as InnerException. This covers the SELECT, a lookup, converting a null
            ' or non-numeric column to Decimal or Date, and an UPDATE.
            Throw New Exception("基024更 " & ex.Message, ex)
        Finally
            ' Runs on both success and failure, so the reader is disposed even while the exception
            ' above propagates.
            If dr IsNot Nothing Then dr.Dispose()
        End Try

        ' Always True at this point; failures leave through the Throw instead.
        Return rtn

    End Function


End Class
