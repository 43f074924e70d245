' Recomputes the derived columns of 様式24H rows for the current year and prefecture, either for one
' insurer or for every insurer flagged in 保険者マスタ. For each selected row it gathers base figures,
' amounts and category counts through Refer2, taken from 様式2H, 様式22H, 様式23H0 and 様式24H0, or from
' 様式24HF2 when 基様式選択表.Y025F is 1. It then derives a per-head figure for each of the four groups,
' multiplies it by counts and fixed rates, and sums the results into group and grand totals. Rows
' whose 入力フラグ is 1 keep their stored category results, but counts, rates and totals are still
' rewritten. Each row is updated by PKSEQ inside the read loop, and Option Strict Off lets the
' Object and String values produced along the way convert implicitly to Decimal.
Option Strict Off

Imports System.Data.OleDb

Partial Public Class ClsKousin

    '***********************************************************************************************
    '機能：24H更新クラス
    '
    '備考：25
    '***********************************************************************************************
    Public Function 基025更(ByVal gikbn1 As Integer) As Boolean

        ' Starts as Nothing so that the Finally block can tell whether ExecuteSql2 returned a
        ' reader before disposing it, including when the select itself throws.
        Dim OdbR As Odbc.OdbcDataReader = Nothing

        ' Set to True only after the whole loop finishes. Because the Catch rethrows every
        ' exception, the method in practice returns True or throws, and never returns False.
        Dim RTN As Boolean = False

        ' The select lists the columns that the UPDATE rewrites, plus the key columns. The loop
        ' reads back PKSEQ, the year, prefecture and insurer used in every Refer2 condition,
        ' 入力フラグ, and the category result columns it may preserve.
        Dim selectCmd = "select "
        ' PKSEQ is the value later used in the UPDATE's WHERE clause to target this row.
        selectCmd += " tb1.PKSEQ as tb1_PKSEQ"
        selectCmd += ",tb1.年度 as tb1_年度"
        selectCmd += ",tb1.都道府県番号 as tb1_都道府県番号"
        selectCmd += ",tb1.保険者番号 as tb1_保険者番号"
        ' 入力フラグ is checked per row: when it is 1, the stored category results are written back
        ' instead of being recomputed.
        selectCmd += ",tb1.入力フラグ as tb1_入力フラグ"

        ' Columns of the 様式2H-based group. H017, H018 and H019 hold its base, amount and per-head
        ' figure, and H014, H015 and H016 hold the first category's count, rate and result.
        selectCmd += ",tb1.H017 as tb1_H017"
        selectCmd += ",tb1.H018 as tb1_H018"
        selectCmd += ",tb1.H019 as tb1_H019"
        selectCmd += ",tb1.H014 as tb1_H014"
        selectCmd += ",tb1.H015 as tb1_H015"
        selectCmd += ",tb1.H016 as tb1_H016"

        ' Each following triple holds a count (ending in 4), a rate (ending in 5) and a result
        ' (ending in 6) for one more category. H024–H026 and H174–H176 complete the three results
        ' summed into H036, while H114–H186 hold the three whose results feed H172.
        selectCmd += ",tb1.H024 as tb1_H024"
        selectCmd += ",tb1.H025 as tb1_H025"
        selectCmd += ",tb1.H026 as tb1_H026"
        selectCmd += ",tb1.H174 as tb1_H174"
        selectCmd += ",tb1.H175 as tb1_H175"
        selectCmd += ",tb1.H176 as tb1_H176"
        selectCmd += ",tb1.H114 as tb1_H114"
        selectCmd += ",tb1.H115 as tb1_H115"
        selectCmd += ",tb1.H116 as tb1_H116"
        selectCmd += ",tb1.H124 as tb1_H124"
        selectCmd += ",tb1.H125 as tb1_H125"
        selectCmd += ",tb1.H126 as tb1_H126"
        selectCmd += ",tb1.H184 as tb1_H184"
        selectCmd += ",tb1.H185 as tb1_H185"
        selectCmd += ",tb1.H186 as tb1_H186"

        ' H034 receives the sum of the group's first three counts and H036 the sum of their
        ' results.
        selectCmd += ",tb1.H034 as tb1_H034"
        selectCmd += ",tb1.H036 as tb1_H036"

        ' The same layout for the 様式22H-based group: H087, H088 and H089 hold base, amount and
        ' per-head, then six count/rate/result triples follow, with H104 and H106 as its totals.
        selectCmd += ",tb1.H087 as tb1_H087"
        selectCmd += ",tb1.H088 as tb1_H088"
        selectCmd += ",tb1.H089 as tb1_H089"
        selectCmd += ",tb1.H084 as tb1_H084"
        selectCmd += ",tb1.H085 as tb1_H085"
        selectCmd += ",tb1.H086 as tb1_H086"
        selectCmd += ",tb1.H094 as tb1_H094"
        selectCmd += ",tb1.H095 as tb1_H095"
        selectCmd += ",tb1.H096 as tb1_H096"
        selectCmd += ",tb1.H194 as tb1_H194"
        selectCmd += ",tb1.H195 as tb1_H195"
        selectCmd += ",tb1.H196 as tb1_H196"
        selectCmd += ",tb1.H134 as tb1_H134"
        selectCmd += ",tb1.H135 as tb1_H135"
        selectCmd += ",tb1.H136 as tb1_H136"
        selectCmd += ",tb1.H144 as tb1_H144"
        selectCmd += ",tb1.H145 as tb1_H145"
        selectCmd += ",tb1.H146 as tb1_H146"
        selectCmd += ",tb1.H204 as tb1_H204"
        selectCmd += ",tb1.H205 as tb1_H205"
        selectCmd += ",tb1.H206 as tb1_H206"

        selectCmd += ",tb1.H104 as tb1_H104"
        selectCmd += ",tb1.H106 as tb1_H106"

        ' The same layout for the 様式23H0-based group, with H047, H048 and H049 first and H064 and
        ' H066 as its totals.
        selectCmd += ",tb1.H047 as tb1_H047"
        selectCmd += ",tb1.H048 as tb1_H048"
        selectCmd += ",tb1.H049 as tb1_H049"
        selectCmd += ",tb1.H044 as tb1_H044"
        selectCmd += ",tb1.H045 as tb1_H045"
        selectCmd += ",tb1.H046 as tb1_H046"
        selectCmd += ",tb1.H054 as tb1_H054"
        selectCmd += ",tb1.H055 as tb1_H055"
        selectCmd += ",tb1.H056 as tb1_H056"
        selectCmd += ",tb1.H214 as tb1_H214"
        selectCmd += ",tb1.H215 as tb1_H215"
        selectCmd += ",tb1.H216 as tb1_H216"
        selectCmd += ",tb1.H154 as tb1_H154"
        selectCmd += ",tb1.H155 as tb1_H155"
        selectCmd += ",tb1.H156 as tb1_H156"
        selectCmd += ",tb1.H164 as tb1_H164"
        selectCmd += ",tb1.H165 as tb1_H165"
        selectCmd += ",tb1.H166 as tb1_H166"
        selectCmd += ",tb1.H224 as tb1_H224"
        selectCmd += ",tb1.H225 as tb1_H225"
        selectCmd += ",tb1.H226 as tb1_H226"

        selectCmd += ",tb1.H064 as tb1_H064"
        selectCmd += ",tb1.H066 as tb1_H066"

        ' The same layout for the 様式24H0-based group, with H237, H238 and H239 first and H294 and
        ' H296 as its totals.
        selectCmd += ",tb1.H237 as tb1_H237"
        selectCmd += ",tb1.H238 as tb1_H238"
        selectCmd += ",tb1.H239 as tb1_H239"
        selectCmd += ",tb1.H234 as tb1_H234"
        selectCmd += ",tb1.H235 as tb1_H235"
        selectCmd += ",tb1.H236 as tb1_H236"
        selectCmd += ",tb1.H244 as tb1_H244"
        selectCmd += ",tb1.H245 as tb1_H245"
        selectCmd += ",tb1.H246 as tb1_H246"
        selectCmd += ",tb1.H254 as tb1_H254"
        selectCmd += ",tb1.H255 as tb1_H255"
        selectCmd += ",tb1.H256 as tb1_H256"
        selectCmd += ",tb1.H264 as tb1_H264"
        selectCmd += ",tb1.H265 as tb1_H265"
        selectCmd += ",tb1.H266 as tb1_H266"
        selectCmd += ",tb1.H274 as tb1_H274"
        selectCmd += ",tb1.H275 as tb1_H275"
        selectCmd += ",tb1.H276 as tb1_H276"
        selectCmd += ",tb1.H284 as tb1_H284"
        selectCmd += ",tb1.H285 as tb1_H285"
        selectCmd += ",tb1.H286 as tb1_H286"
        selectCmd += ",tb1.H294 as tb1_H294"
        selectCmd += ",tb1.H296 as tb1_H296"
        ' H071–H074 and H171–H173 are grand totals built from all four groups.
        selectCmd += ",tb1.H071 as tb1_H071"
        selectCmd += ",tb1.H072 as tb1_H072"
        selectCmd += ",tb1.H073 as tb1_H073"
        selectCmd += ",tb1.H074 as tb1_H074"
        selectCmd += ",tb1.H171 as tb1_H171"
        selectCmd += ",tb1.H172 as tb1_H172"
        selectCmd += ",tb1.H173 as tb1_H173"

        ' 省令8条 is rewritten as text looked up from 算定省令.
        selectCmd += ",tb1.省令8条 as tb1_省令8条"

        ' The alias tb1 is needed because the 保険者マスタ subquery in the WHERE clause correlates on
        ' tb1.都道府県番号 and tb1.保険者番号.
        selectCmd += " from 様式24H as tb1"

        ' The year is quoted as text, while the prefecture and insurer numbers are unquoted.
        ' gikbn1 is spliced in as a literal, so "0 = 0" selects only the insurer in gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ,
        ' and "1 = 1" selects every insurer of the prefecture whose 保険者マスタ row has SEL = 1. Any
        ' other gikbn1 makes both branches false, so no rows are read and the method still returns
        ' True.
        selectCmd += "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "' " & _
                     " and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() & " " & _
                     " and  (( " + gikbn1.ToString + " = 0  and  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString() & ")" & _
                     "  or  ( " + gikbn1.ToString + "= 1  and   (select SEL from 保険者マスタ where  TCD = tb1.都道府県番号 " & _
                     " and  HCD = tb1.保険者番号)  = 1)) "

        Try
            ' The reader stays open for the whole loop while each row's UPDATE is sent through
            ' db.ExecuteSql.
            OdbR = db.ExecuteSql2(selectCmd)

            ' With no matching rows the loop is skipped and nothing is written, but RTN still
            ' becomes True.
            If OdbR.HasRows = True Then
                ' Each iteration handles one 様式24H row independently; nothing computed for one row
                ' is carried into the next.
                While OdbR.Read()

                    ' htype1 switches the source of every figure below. When it equals 1, bases,
                    ' amounts, per-head values, counts and results are read from 様式24HF2 and every
                    ' rate is 0. Any other value takes the computed path from 様式2H, 様式22H, 様式23H0
                    ' and 様式24H0 with non-zero rates. The lookup keys are NENDO, TCD and HCD,
                    ' taken from the current row.
                    Dim htype1 As Decimal = Refer2("基様式選択表", "Y025F", "NENDO = '" & OdbR("tb1_年度") & "'" & " And " & "TCD" & " = " & OdbR("tb1_都道府県番号") & " And " & "HCD" & " = " & OdbR("tb1_保険者番号"), "")
                    ' kaminp0 is compared with 1 in every result expression. When it is 1, the
                    ' value already stored in the row is written back unchanged, ignoring both
                    ' htype1 paths.
                    Dim kaminp0 As Decimal = OdbR("tb1_入力フラグ")
                    '2018
                    Dim ks1 As Decimal = If(htype1 = 1, 0, 0.16)
                    ' When htype1 is not 1, each group uses the same rate pattern: counts taken
                    ' from H017 and H027 are multiplied by 0.16, those from H018 and H028 by 0.15,
                    ' and those from H019 and H029 by 0.14. When htype1 is 1 every rate is 0, and
                    ' 0 is written to each rate column.
                    Dim ks2 As Decimal = If(htype1 = 1, 0, 0.15)
                    Dim ks3 As Decimal = If(htype1 = 1, 0, 0.14)
                    '2018
                    Dim ksA As Decimal = If(htype1 = 1, 0, 0.16)
                    ' ksA through ksU carry the same three values as ks1–ks3. Each is a separate
                    ' variable because each is written to its own rate column in the UPDATE.
                    Dim ksB As Decimal = If(htype1 = 1, 0, 0.15)
                    Dim ksC As Decimal = If(htype1 = 1, 0, 0.14)
                    Dim ksD As Decimal = If(htype1 = 1, 0, 0.16)
                    Dim ksE As Decimal = If(htype1 = 1, 0, 0.15)
                    Dim ksF As Decimal = If(htype1 = 1, 0, 0.14)
                    Dim ksG As Decimal = If(htype1 = 1, 0, 0.16)
                    Dim ksH As Decimal = If(htype1 = 1, 0, 0.15)
                    Dim ksI As Decimal = If(htype1 = 1, 0, 0.14)
                    '2018
                    Dim ksJ As Decimal = If(htype1 = 1, 0, 0.16)
                    Dim ksK As Decimal = If(htype1 = 1, 0, 0.15)
                    Dim ksL As Decimal = If(htype1 = 1, 0, 0.14)
                    Dim ksM As Decimal = If(htype1 = 1, 0, 0.16)
                    Dim ksN As Decimal = If(htype1 = 1, 0, 0.15)
                    Dim ksO As Decimal = If(htype1 = 1, 0, 0.14)
                    Dim ksP As Decimal = If(htype1 = 1, 0, 0.16)
                    Dim ksQ As Decimal = If(htype1 = 1, 0, 0.15)
                    Dim ksR As Decimal = If(htype1 = 1, 0, 0.14)
                    Dim ksS As Decimal = If(htype1 = 1, 0, 0.16)
                    Dim ksT As Decimal = If(htype1 = 1, 0, 0.15)
                    Dim ksU As Decimal = If(htype1 = 1, 0, 0.14)

                    '後期高齢者負担率
                    Dim ik1 As Decimal = If(htype1 = 1, Refer2("様式24HF2", "A431", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), ""), Refer2("様式2H", "H012", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), ""))
                    ' ik1 is the group's base (様式2H.H012 or 様式24HF2.A431), and ik2 is its amount.
                    ' On the computed path Refer2 is given the expression
                    ' H056+H057+H058+H059-H060, so the subtraction happens in the lookup itself.
                    Dim ik2 As Decimal = If(htype1 = 1, Refer2("様式24HF2", "A432", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), ""), Refer2("様式2H", "H056+H057+H058+H059-H060", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), ""))
                    ' The per-head figure is the amount divided by the base, rounded with cm.Round
                    ' to 0 places and formatted with "{0:0}" before converting back to Decimal. A
                    ' zero base yields 0 instead of a division error. Example: ik2 = 1,000,000 and
                    ' ik1 = 200 give ik3 = 5000.
                    Dim ik3 As Decimal = If(htype1 = 1, Refer2("様式24HF2", "A433", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), ""), If(ik1 = 0, 0, String.Format("{0:0}", cm.Round(ik2 / ik1, 0, 0))))

                    '現役並み所得の世帯の加入者数に割合
                    Dim ik01 As Decimal = If(htype1 = 1, Refer2("様式24HF2", "A014+A034", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), ""), Refer2("様式2H", "H017", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), ""))
                    ' Every category result uses the same three-way choice: keep the stored column
                    ' when kaminp0 is 1, otherwise read 様式24HF2 when htype1 is 1, otherwise round
                    ' per-head × count × rate to a whole number. Example: ik3 = 5000, ik01 = 30
                    ' and rate 0.16 give 24000 for H016.
                    Dim ik0 As Decimal = If(kaminp0 = 1, OdbR("tb1_H016"), If(htype1 = 1, Refer2("様式24HF2", "A016+A036", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), ""), String.Format("{0:0}", cm.Round(ik3 * ik01 * ks1, 0, 0))))

                    '一般所得区分の被保険者数 
                    Dim ik02 As Decimal = If(htype1 = 1, Refer2("様式24HF2", "A024+A044", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), ""), Refer2("様式2H", "H018", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), ""))
                    ' The second category counts 様式2H.H018 (or A024+A044) and uses the 0.15 rate;
                    ' its result goes to H026.
                    Dim ik4 As Decimal = If(kaminp0 = 1, OdbR("tb1_H026"), If(htype1 = 1, Refer2("様式24HF2", "A026+A046", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), ""), String.Format("{0:0}", cm.Round(ik3 * ik02 * ks2, 0, 0))))

                    '低所得者の被保険者数に割合
                    Dim ik03 As Decimal = If(htype1 = 1, Refer2("様式24HF2", "A284", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), ""), Refer2("様式2H", "H019", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), ""))
                    ' The third category counts 様式2H.H019 (or A284) at 0.14. Its result goes to
                    ' H176 and completes the three results that make H36T.
                    Dim ik5 As Decimal = If(kaminp0 = 1, OdbR("tb1_H176"), If(htype1 = 1, Refer2("様式24HF2", "A286", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), ""), String.Format("{0:0}", cm.Round(ik3 * ik03 * ks3, 0, 0))))

                    '定率減算後の額
                    Dim ik04 As Decimal = If(htype1 = 1, Refer2("様式24HF2", "A164+A184", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), ""), Refer2("様式2H", "H027", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), ""))
                    ' The next three categories use 様式2H's H027, H028 and H029 counts. Their
                    ' results (H116, H126, H186) go into H34T rather than H36T.
                    Dim ik6 As Decimal = If(kaminp0 = 1, OdbR("tb1_H116"), If(htype1 = 1, Refer2("様式24HF2", "A166+A186", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), ""), String.Format("{0:0}", cm.Round(ik3 * ik04 * ksA, 0, 0))))

                    Dim ik05 As Decimal = If(htype1 = 1, Refer2("様式24HF2", "A174+A194", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), ""), Refer2("様式2H", "H028", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), ""))
                    Dim ik7 As Decimal = If(kaminp0 = 1, OdbR("tb1_H126"), If(htype1 = 1, Refer2("様式24HF2", "A176+A196", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), ""), String.Format("{0:0}", cm.Round(ik3 * ik05 * ksB, 0, 0))))

                    Dim ik06 As Decimal = If(htype1 = 1, Refer2("様式24HF2", "A294", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), ""), Refer2("様式2H", "H029", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), ""))
                    Dim ik8 As Decimal = If(kaminp0 = 1, OdbR("tb1_H186"), If(htype1 = 1, Refer2("様式24HF2", "A296", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), ""), String.Format("{0:0}", cm.Round(ik3 * ik06 * ksC, 0, 0))))


                    ' The 様式22H group repeats the same steps with its own base (H012 or A461) and
                    ' amount. Its per-head figure ij2 multiplies all six of its categories.
                    Dim ik9 As Decimal = If(htype1 = 1, Refer2("様式24HF2", "A461", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), ""), Refer2("様式22H", "H012", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), ""))
                    Dim ij1 As Decimal = If(htype1 = 1, Refer2("様式24HF2", "A462", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), ""), Refer2("様式22H", "H056+H057+H058+H059-H060", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), ""))
                    ' The same zero-base guard applies: a zero ik9 gives a per-head figure of 0,
                    ' so all six computed results of this group become 0.
                    Dim ij2 As Decimal = If(htype1 = 1, Refer2("様式24HF2", "A463", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), ""), If(ik9 = 0, 0, String.Format("{0:0}", cm.Round(ij1 / ik9, 0, 0))))

                    'H018-1
                    Dim ij3 As Decimal = If(htype1 = 1, Refer2("様式24HF2", "A114+A134", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), ""), Refer2("様式22H", "H017", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), ""))
                    ' Results H086, H096 and H196 form H56T. H136, H146 and H206 are added into
                    ' H34T.
                    Dim ij4 As Decimal = If(kaminp0 = 1, OdbR("tb1_H086"), If(htype1 = 1, Refer2("様式24HF2", "A116+A136", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), ""), String.Format("{0:0}", cm.Round(ij2 * ij3 * ksD, 0, 0))))

                    'H018-2
                    Dim ij5 As Decimal = If(htype1 = 1, Refer2("様式24HF2", "A124+A144", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), ""), Refer2("様式22H", "H018", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), ""))
                    Dim ij6 As Decimal = If(kaminp0 = 1, OdbR("tb1_H096"), If(htype1 = 1, Refer2("様式24HF2", "A126+A146", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), ""), String.Format("{0:0}", cm.Round(ij2 * ij5 * ksE, 0, 0))))

                    'H018-3
                    Dim ij7 As Decimal = If(htype1 = 1, Refer2("様式24HF2", "A304", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), ""), Refer2("様式22H", "H019", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), ""))
                    Dim ij8 As Decimal = If(kaminp0 = 1, OdbR("tb1_H196"), If(htype1 = 1, Refer2("様式24HF2", "A306", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), ""), String.Format("{0:0}", cm.Round(ij2 * ij7 * ksF, 0, 0))))

                    'H018-4
                    Dim ij9 As Decimal = If(htype1 = 1, Refer2("様式24HF2", "A204+A224", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), ""), Refer2("様式22H", "H027", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), ""))
                    Dim ik1_ As Decimal = If(kaminp0 = 1, OdbR("tb1_H136"), If(htype1 = 1, Refer2("様式24HF2", "A206+A226", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), ""), String.Format("{0:0}", cm.Round(ij2 * ij9 * ksG, 0, 0))))

                    'H018-5
                    Dim ik2_ As Decimal = If(htype1 = 1, Refer2("様式24HF2", "A214+A234", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), ""), Refer2("様式22H", "H028", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), ""))
                    Dim ik3_ As Decimal = If(kaminp0 = 1, OdbR("tb1_H146"), If(htype1 = 1, Refer2("様式24HF2", "A216+A236", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), ""), String.Format("{0:0}", cm.Round(ij2 * ik2_ * ksH, 0, 0))))

                    'H018-6
                    Dim ik4_ As Decimal = If(htype1 = 1, Refer2("様式24HF2", "A314", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), ""), Refer2("様式22H", "H029", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), ""))
                    Dim ik5_ As Decimal = If(kaminp0 = 1, OdbR("tb1_H206"), If(htype1 = 1, Refer2("様式24HF2", "A316", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), ""), String.Format("{0:0}", cm.Round(ij2 * ik4_ * ksI, 0, 0))))

                    'H22-1	
                    Dim ik00 As Decimal = If(htype1 = 1, Refer2("様式24HF2", "A491", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), ""), Refer2("様式23H0", "H012", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), ""))
                    ' The 様式23H0 group has its own base ik00 and amount ik7_. ik8_ is their
                    ' guarded, rounded quotient and multiplies all six of its categories.
                    Dim ik7_ As Decimal = If(htype1 = 1, Refer2("様式24HF2", "A492", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), ""), Refer2("様式23H0", "H056+H057+H058+H059-H060", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), ""))
                    Dim ik8_ As Decimal = If(htype1 = 1, Refer2("様式24HF2", "A493", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), ""), If(ik00 = 0, 0, String.Format("{0:0}", cm.Round(ik7_ / ik00, 0, 0))))

                    'H22-2-1
                    Dim ik9_ As Decimal = If(htype1 = 1, Refer2("様式24HF2", "A064+A084", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), ""), Refer2("様式23H0", "H017", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), ""))
                    ' Results H046, H056 and H216 form H46T. H156, H166 and H226 are added into
                    ' H34T.
                    Dim ik6_ As Decimal = If(kaminp0 = 1, OdbR("tb1_H046"), If(htype1 = 1, Refer2("様式24HF2", "A066+A086", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), ""), String.Format("{0:0}", cm.Round(ik8_ * ik9_ * ksJ, 0, 0))))

                    'H22-2-2
                    Dim il1 As Decimal = If(htype1 = 1, Refer2("様式24HF2", "A074+A094", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), ""), Refer2("様式23H0", "H018", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), ""))
                    Dim il2 As Decimal = If(kaminp0 = 1, OdbR("tb1_H056"), If(htype1 = 1, Refer2("様式24HF2", "A076+A096", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), ""), String.Format("{0:0}", cm.Round(ik8_ * il1 * ksK, 0, 0))))

                    'H22-2-3
                    Dim il3 As Decimal = If(htype1 = 1, Refer2("様式24HF2", "A324", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), ""), Refer2("様式23H0", "H019", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), ""))
                    Dim il4 As Decimal = If(kaminp0 = 1, OdbR("tb1_H216"), If(htype1 = 1, Refer2("様式24HF2", "A326", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), ""), String.Format("{0:0}", cm.Round(ik8_ * il3 * ksL, 0, 0))))

                    'H22-2-4
                    Dim il5 As Decimal = If(htype1 = 1, Refer2("様式24HF2", "A244+A264", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), ""), Refer2("様式23H0", "H027", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), ""))
                    Dim il6 As Decimal = If(kaminp0 = 1, OdbR("tb1_H156"), If(htype1 = 1, Refer2("様式24HF2", "A246+A266", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), ""), String.Format("{0:0}", cm.Round(ik8_ * il5 * ksM, 0, 0))))

                    'H22-2-5
                    Dim il7 As Decimal = If(htype1 = 1, Refer2("様式24HF2", "A254+A274", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), ""), Refer2("様式23H0", "H028", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), ""))
                    Dim il8 As Decimal = If(kaminp0 = 1, OdbR("tb1_H166"), If(htype1 = 1, Refer2("様式24HF2", "A256+A276", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), ""), String.Format("{0:0}", cm.Round(ik8_ * il7 * ksN, 0, 0))))


                    Dim il9 As Decimal = If(htype1 = 1, Refer2("様式24HF2", "A334", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), ""), Refer2("様式23H0", "H029", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), ""))
                    Dim ig1 As Decimal = If(kaminp0 = 1, OdbR("tb1_H226"), If(htype1 = 1, Refer2("様式24HF2", "A336", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), ""), String.Format("{0:0}", cm.Round(ik8_ * il9 * ksO, 0, 0))))

                    'H21-1
                    Dim ig2 As Decimal = If(htype1 = 1, Refer2("様式24HF2", "A521", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), ""), Refer2("様式24H0", "H012", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), ""))
                    ' The 様式24H0 group has its own base ig2 and amount ig3. ig4 is their guarded,
                    ' rounded quotient and multiplies all six of its categories.
                    Dim ig3 As Decimal = If(htype1 = 1, Refer2("様式24HF2", "A522", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), ""), Refer2("様式24H0", "H056+H057+H058+H059-H060", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), ""))
                    Dim ig4 As Decimal = If(htype1 = 1, Refer2("様式24HF2", "A523", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), ""), If(ig2 = 0, 0, String.Format("{0:0}", cm.Round(ig3 / ig2, 0, 0))))

                    'H21-2-1
                    Dim ig5 As Decimal = If(htype1 = 1, Refer2("様式24HF2", "A344+A404", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), ""), Refer2("様式24H0", "H017", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), ""))
                    ' Results H236, H246 and H256 form H66T. H266, H276 and H286 are added into
                    ' H34T.
                    Dim ig6 As Decimal = If(kaminp0 = 1, OdbR("tb1_H236"), If(htype1 = 1, Refer2("様式24HF2", "A346+A406", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), ""), String.Format("{0:0}", cm.Round(ig4 * ig5 * ksP, 0, 0))))

                    'H21-2-2
                    Dim ig7 As Decimal = If(htype1 = 1, Refer2("様式24HF2", "A354+A414", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), ""), Refer2("様式24H0", "H018", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), ""))
                    Dim ig8 As Decimal = If(kaminp0 = 1, OdbR("tb1_H246"), If(htype1 = 1, Refer2("様式24HF2", "A356+A416", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), ""), String.Format("{0:0}", cm.Round(ig4 * ig7 * ksQ, 0, 0))))

                    'H21-2-3
                    Dim ig9 As Decimal = If(htype1 = 1, Refer2("様式24HF2", "A364", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), ""), Refer2("様式24H0", "H019", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), ""))
                    Dim ih1 As Decimal = If(kaminp0 = 1, OdbR("tb1_H256"), If(htype1 = 1, Refer2("様式24HF2", "A366", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), ""), String.Format("{0:0}", cm.Round(ig4 * ig9 * ksR, 0, 0))))

                    'H21-2-4
                    Dim ih2 As Decimal = If(htype1 = 1, Refer2("様式24HF2", "A374+A424", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), ""), Refer2("様式24H0", "H027", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), ""))
                    Dim ih3 As Decimal = If(kaminp0 = 1, OdbR("tb1_H266"), If(htype1 = 1, Refer2("様式24HF2", "A376+A426", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), ""), String.Format("{0:0}", cm.Round(ig4 * ih2 * ksS, 0, 0))))

                    'H21-2-5
                    Dim ih4 As Decimal = If(htype1 = 1, Refer2("様式24HF2", "A384+A434", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), ""), Refer2("様式24H0", "H028", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), ""))
                    Dim ih5 As Decimal = If(kaminp0 = 1, OdbR("tb1_H276"), If(htype1 = 1, Refer2("様式24HF2", "A386+A436", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), ""), String.Format("{0:0}", cm.Round(ig4 * ih4 * ksT, 0, 0))))

                    'H21-2-6
                    Dim ih6 As Decimal = If(htype1 = 1, Refer2("様式24HF2", "A394", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), ""), Refer2("様式24H0", "H029", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), ""))
                    Dim ih7 As Decimal = If(kaminp0 = 1, OdbR("tb1_H286"), If(htype1 = 1, Refer2("様式24HF2", "A396", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), ""), String.Format("{0:0}", cm.Round(ig4 * ih6 * ksU, 0, 0))))

                    ' ii1 adds the H100 value from this insurer's row in each of the four source
                    ' forms. It ignores htype1 and kaminp0, is written to H071, and is added to
                    ' H74T for H073.
                    Dim ii1 As Decimal = Refer2("様式2H", "H100", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), "") + Refer2("様式22H", "H100", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), "") + Refer2("様式23H0", "H100", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), "") + Refer2("様式24H0", "H100", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), "")
                    ' ii2 adds A120 from the same four forms in the same way and feeds H171 and
                    ' H173.
                    Dim ii2 As Decimal = Refer2("様式2H", "A120", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), "") + Refer2("様式22H", "A120", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), "") + Refer2("様式23H0", "A120", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), "") + Refer2("様式24H0", "A120", "年度 = '" & OdbR("tb1_年度") & "' And 都道府県番号 = " & OdbR("tb1_都道府県番号") & " And 保険者番号 = " & OdbR("tb1_保険者番号"), "")

                    ' H36T, H56T, H46T and H66T each total the three results built on one group's
                    ' H017, H018 and H019 counts. They are written to H036, H106, H066 and H296.
                    Dim H36T As Decimal = ik0 + ik4 + ik5
                    Dim H56T As Decimal = ij4 + ij6 + ij8
                    Dim H46T As Decimal = ik6_ + il2 + il4
                    Dim H66T As Decimal = ig6 + ig8 + ih1
                    ' H74T is the sum of those four group totals. It is written to H072, added to
                    ' ii1 for H073, and halved for H074.
                    Dim H74T As Decimal = H36T + H46T + H56T + H66T
                    ' H34T sums the twelve results built on the H027, H028 and H029 counts of all
                    ' four groups and is written to H172.
                    Dim H34T As Decimal = ik6 + ik7 + ik1_ + ik3_ + il6 + il8 + ik8 + ik5_ + ig1 + ih3 + ih5 + ih7


                    ' Every value is concatenated directly into the SQL text. 入力フラグ is written
                    ' back exactly as it was read.
                    Dim updCmd = "UPDATE 様式24H SET "
                    updCmd += " 入力フラグ =  " & OdbR("tb1_入力フラグ")
                    updCmd += ",H017 =  " & ik1
                    updCmd += ",H018 =  " & ik2
                    updCmd += ",H019 =  " & ik3
                    updCmd += ",H014 =  " & ik01
                    ' Rate columns receive the rate in use, for example 0.16, or 0 when htype1 is
                    ' 1.
                    updCmd += ",H015 =  " & ks1
                    updCmd += ",H016 =  " & ik0
                    updCmd += ",H024 =  " & ik02
                    updCmd += ",H025 =  " & ks2
                    updCmd += ",H026 =  " & ik4
                    updCmd += ",H174 =  " & ik03
                    updCmd += ",H175 =  " & ks3
                    updCmd += ",H176 =  " & ik5
                    updCmd += ",H114 =  " & ik04
                    updCmd += ",H115 =  " & ksA
                    updCmd += ",H116 =  " & ik6
                    updCmd += ",H124 =  " & ik05
                    updCmd += ",H125 =  " & ksB
                    updCmd += ",H126 =  " & ik7
                    updCmd += ",H184 =  " & ik06
                    updCmd += ",H185 =  " & ksC
                    updCmd += ",H186 =  " & ik8
                    ' Because + binds tighter than &, the three counts are added before being
                    ' appended. For example, 30, 40 and 50 write 120, not "304050". The same holds
                    ' for every summed column below.
                    updCmd += ",H034 =  " & ik01 + ik02 + ik03
                    updCmd += ",H036 =  " & H36T
                    updCmd += ",H087 =  " & ik9
                    updCmd += ",H088 =  " & ij1
                    updCmd += ",H089 =  " & ij2
                    updCmd += ",H084 =  " & ij3
                    updCmd += ",H085 =  " & ksD
                    updCmd += ",H086 =  " & ij4
                    updCmd += ",H094 =  " & ij5
                    updCmd += ",H095 =  " & ksE
                    updCmd += ",H096 =  " & ij6
                    updCmd += ",H194 =  " & ij7
                    updCmd += ",H195 =  " & ksF
                    updCmd += ",H196 =  " & ij8
                    updCmd += ",H134 =  " & ij9
                    updCmd += ",H135 =  " & ksG
                    updCmd += ",H136 =  " & ik1_
                    updCmd += ",H144 =  " & ik2_
                    updCmd += ",H145 =  " & ksH
                    updCmd += ",H146 =  " & ik3_
                    updCmd += ",H204 =  " & ik4_
                    updCmd += ",H205 =  " & ksI
                    updCmd += ",H206 =  " & ik5_
                    ' The sum of this group's H017, H018 and H019 counts.
                    updCmd += ",H104 =  " & ij3 + ij5 + ij7
                    updCmd += ",H106 =  " & H56T
                    updCmd += ",H047 =  " & ik00
                    updCmd += ",H048 =  " & ik7_
                    updCmd += ",H049 =  " & ik8_
                    updCmd += ",H044 =  " & ik9_
                    updCmd += ",H045 =  " & ksJ
                    updCmd += ",H046 =  " & ik6_
                    updCmd += ",H054 =  " & il1
                    updCmd += ",H055 =  " & ksK
                    updCmd += ",H056 =  " & il2
                    updCmd += ",H214 =  " & il3
                    updCmd += ",H215 =  " & ksL
                    updCmd += ",H216 =  " & il4
                    updCmd += ",H154 =  " & il5
                    updCmd += ",H155 =  " & ksM
                    updCmd += ",H156 =  " & il6
                    updCmd += ",H164 =  " & il7
                    updCmd += ",H165 =  " & ksN
                    updCmd += ",H166 =  " & il8
                    updCmd += ",H224 =  " & il9
                    updCmd += ",H225 =  " & ksO
                    updCmd += ",H226 =  " & ig1
                    ' The sum of this group's H017, H018 and H019 counts.
                    updCmd += ",H064 =  " & ik9_ + il1 + il3
                    updCmd += ",H066 =  " & H46T
                    updCmd += ",H237 =  " & ig2
                    updCmd += ",H238 =  " & ig3
                    updCmd += ",H239 =  " & ig4
                    updCmd += ",H234 =  " & ig5
                    updCmd += ",H235 =  " & ksP
                    updCmd += ",H236 =  " & ig6
                    updCmd += ",H244 =  " & ig7
                    updCmd += ",H245 =  " & ksQ
                    updCmd += ",H246 =  " & ig8
                    updCmd += ",H254 =  " & ig9
                    updCmd += ",H255 =  " & ksR
                    updCmd += ",H256 =  " & ih1
                    updCmd += ",H264 =  " & ih2
                    updCmd += ",H265 =  " & ksS
                    updCmd += ",H266 =  " & ih3
                    updCmd += ",H274 =  " & ih4
                    updCmd += ",H275 =  " & ksT
                    updCmd += ",H276 =  " & ih5
                    updCmd += ",H284 =  " & ih6
                    updCmd += ",H285 =  " & ksU
                    updCmd += ",H286 =  " & ih7
                    ' The sum of this group's H017, H018 and H019 counts.
                    updCmd += ",H294 =  " & ig5 + ig7 + ig9
                    updCmd += ",H296 =  " & H66T
                    updCmd += ",H071 =  " & ii1
                    updCmd += ",H072 =  " & H74T
                    ' ii1 plus the grand total is evaluated first, then appended.
                    updCmd += ",H073 =  " & ii1 + H74T
                    ' Half of H74T is rounded through cm.Round with a third argument of 1, unlike
                    ' the 0 used by every other rounding call here. Example: H74T = 24000 gives
                    ' 12000.
                    updCmd += ",H074 =  " & String.Format("{0:0}", cm.Round(H74T * 1 / 2, 0, 1))
                    updCmd += ",H171 =  " & ii2
                    updCmd += ",H172 =  " & H34T
                    ' ii2 plus H34T is evaluated first, then appended.
                    updCmd += ",H173 =  " & ii2 + H34T
                    ' This column uses Refer rather than Refer2, reading 算定省令.基盤 with the same
                    ' NENDO, TCD and HCD keys as the 基様式選択表 lookup. The result is wrapped in
                    ' single quotes because the column takes text.
                    updCmd += ",省令8条 =  " + "'" & Refer("算定省令", "基盤", "NENDO = '" & OdbR("tb1_年度") & "'" & " And " & "TCD" & " = " & OdbR("tb1_都道府県番号") & " And " & "HCD" & " = " & OdbR("tb1_保険者番号"), "") & "'" '#149

                    ' The current row's PKSEQ limits the update to rows carrying that key.
                    updCmd += " where PKSEQ = " & OdbR("tb1_PKSEQ") & ";"

                    ' Each row is written before the next one is read from the still-open reader.
                    db.ExecuteSql(updCmd)

                End While
            End If

            ' Reached only when the select and every row's lookups and update completed without an
            ' exception.
            RTN = True

        Catch ex As Exception
            ' Any failure from the select, a lookup, a Decimal conversion or an update is rethrown
            ' with the method name as a prefix, keeping the original as the inner exception.
            Throw New Exception("基025更 " & ex.Message, ex)
        Finally
            ' Disposes the reader on both success and failure, after the loop or the exception has
            ' ended its use.
            If OdbR IsNot Nothing Then OdbR.Dispose()
        End Try

        ' Returns True after a completed run; any error has already been thrown.
        Return RTN

    End Function

End Class
