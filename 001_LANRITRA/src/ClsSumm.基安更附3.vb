' Recomputes derived columns of 基盤安定表 for the current year and prefecture, limited to insurers
' whose 基様式選択表 row has Y023F = 1. For each selected row, the row's year, prefecture and insurer go
' into Refer2 lookups against the 様式23 and 様式24 sources, which return per-quarter flags and
' amounts. Each quarter's amount is assigned to one column or another according to its flag, and
' the results are totalled. One UPDATE per row, keyed by PKSEQ, then writes X0203 through X0906
' and X10. The reader stays open while these updates run and is disposed in Finally; any failure
' is rethrown with the function name prefixed.
Imports System.Data.Odbc
Imports System.Math

Partial Public Class ClsSumm

    ''' <summary>
    ''' 基安更附3 基盤安定表
    ''' </summary>
    ''' <returns></returns>
    Function 基安更附3() As Boolean

        ' Declared outside Try so that Finally can dispose the reader when the query or any row
        ' update fails.
        Dim drSM As OdbcDataReader = Nothing

        ' Set to True only after every row is updated; because failures are rethrown, the function
        ' returns True whenever it returns at all.
        Dim rtn As Boolean = False

        '更附3
        Dim sql As String = "select "
        ' PKSEQ keys the later UPDATE, and the three key columns feed every Refer2 condition; of
        ' the X columns only X0904, X0905 and X09_8 are read back, for X10.
        sql = sql & " tb1.PKSEQ as tb1_PKSEQ"
        sql = sql & ",tb1.年度 as tb1_年度"
        sql = sql & ",tb1.都道府県番号 as tb1_都道府県番号"
        sql = sql & ",tb1.保険者番号 as tb1_保険者番号"

        sql = sql & ",tb1.X0203 as tb1_X0203"

        sql = sql & ",tb1.X0303 as tb1_X0303"

        sql = sql & ",tb1.X0403 as tb1_X0403"
        sql = sql & ",tb1.X0406 as tb1_X0406"
        sql = sql & ",tb1.X0503 as tb1_X0503"
        sql = sql & ",tb1.X0506 as tb1_X0506"
        sql = sql & ",tb1.X0603 as tb1_X0603"
        sql = sql & ",tb1.X0606 as tb1_X0606"
        sql = sql & ",tb1.X0703 as tb1_X0703"
        sql = sql & ",tb1.X0706 as tb1_X0706"
        sql = sql & ",tb1.X0803 as tb1_X0803"
        sql = sql & ",tb1.X0806 as tb1_X0806"
        sql = sql & ",tb1.X0903 as tb1_X0903"
        sql = sql & ",tb1.X0906 as tb1_X0906"

        sql = sql & ",tb1.X10 as tb1_X10"
        sql = sql & ",tb1.X0904 as tb1_X0904"
        sql = sql & ",tb1.X0905 as tb1_X0905"
        sql = sql & ",tb1.X09_8 as tb1_X09_8"

        sql = sql & " from 基盤安定表 as tb1"

        ' Year is compared as quoted text from gﾈﾝﾄﾞ and prefecture as a bare number. The scalar
        ' subquery keeps only insurers whose 基様式選択表 row for the same year, prefecture and insurer
        ' has Y023F = 1. When no such row exists it yields NULL, the comparison is not true, and
        ' the insurer is skipped.
        sql = sql & " " _
              & " where tb1.年度 = " _
              & " " & "'" & gﾈﾝﾄﾞ & "' " _
              & " and  tb1.都道府県番号 = " _
              & " " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString _
              & " and  " _
              & " (select Y023F from 基様式選択表 where  NENDO = tb1.年度 " _
              & " and  TCD = tb1.都道府県番号 " _
              & " and  HCD = tb1.保険者番号) " _
              & " = 1" _
              & " "
        Try
            drSM = db.ExecuteSql2(sql)

            ' When no rows match, nothing is updated, yet rtn still becomes True.
            If drSM.HasRows = True Then
                While drSM.Read

                    ' Fyy is a Date, and concatenating it into the Refer2 conditions below
                    ' converts it with VB's default Date-to-String conversion, so the condition
                    ' text follows that conversion rather than the raw column text.
                    Dim Fyy As Date = drSM.Item("tb1_年度")
                    Dim Ftd As Decimal = drSM.Item("tb1_都道府県番号")
                    Dim Fhn As Decimal = drSM.Item("tb1_保険者番号")

                    ' Per-quarter flags for quarters 1 to 4 from 様式23HF01 and 様式23HF01N; every
                    ' quarter amount below is routed by whether its flag equals exactly 1.
                    Dim 同共R1 As Decimal = Refer2("様式23HF01", "H04101", "年度 = '" & Fyy & "' And 都道府県番号 = " & Ftd & " And 保険者番号 = " & Fhn, "")
                    Dim 同共R2 As Decimal = Refer2("様式23HF01", "H04102", "年度 = '" & Fyy & "' And 都道府県番号 = " & Ftd & " And 保険者番号 = " & Fhn, "")
                    Dim 同共R3 As Decimal = Refer2("様式23HF01", "H04103", "年度 = '" & Fyy & "' And 都道府県番号 = " & Ftd & " And 保険者番号 = " & Fhn, "")
                    Dim 同共R4 As Decimal = Refer2("様式23HF01", "H04104", "年度 = '" & Fyy & "' And 都道府県番号 = " & Ftd & " And 保険者番号 = " & Fhn, "")
                    Dim 同非R1 As Decimal = Refer2("様式23HF01N", "H04101", "年度 = '" & Fyy & "' And 都道府県番号 = " & Ftd & " And 保険者番号 = " & Fhn, "")
                    Dim 同非R2 As Decimal = Refer2("様式23HF01N", "H04102", "年度 = '" & Fyy & "' And 都道府県番号 = " & Ftd & " And 保険者番号 = " & Fhn, "")
                    Dim 同非R3 As Decimal = Refer2("様式23HF01N", "H04103", "年度 = '" & Fyy & "' And 都道府県番号 = " & Ftd & " And 保険者番号 = " & Fhn, "")
                    Dim 同非R4 As Decimal = Refer2("様式23HF01N", "H04104", "年度 = '" & Fyy & "' And 都道府県番号 = " & Ftd & " And 保険者番号 = " & Fhn, "")

                    ' IIf is an ordinary function, so both branches are evaluated. Refer2
                    ' therefore runs for every quarter even when the flag discards its result, and
                    ' any error it raises aborts the whole run.
                    Dim 受同四半R1 As Decimal = IIf(同共R1 = 1, Refer2("様式23HF04", "H09301", "年度 = '" & Fyy & "' And 都道府県番号 = " & Ftd & " And 保険者番号 = " & Fhn, ""), 0)
                    Dim 受同四半R2 As Decimal = IIf(同共R2 = 1, Refer2("様式23HF04", "H09302", "年度 = '" & Fyy & "' And 都道府県番号 = " & Ftd & " And 保険者番号 = " & Fhn, ""), 0)
                    Dim 受同四半R3 As Decimal = IIf(同共R3 = 1, Refer2("様式23HF04", "H09303", "年度 = '" & Fyy & "' And 都道府県番号 = " & Ftd & " And 保険者番号 = " & Fhn, ""), 0)
                    Dim 受同四半R4 As Decimal = IIf(同共R4 = 1, Refer2("様式23HF04", "H09304", "年度 = '" & Fyy & "' And 都道府県番号 = " & Ftd & " And 保険者番号 = " & Fhn, ""), 0)

                    Dim 受非四半R1 As Decimal = IIf(同非R1 = 1, Refer2("様式23HF04N", "H09301", "年度 = '" & Fyy & "' And 都道府県番号 = " & Ftd & " And 保険者番号 = " & Fhn, ""), 0)
                    Dim 受非四半R2 As Decimal = IIf(同非R2 = 1, Refer2("様式23HF04N", "H09302", "年度 = '" & Fyy & "' And 都道府県番号 = " & Ftd & " And 保険者番号 = " & Fhn, ""), 0)
                    Dim 受非四半R3 As Decimal = IIf(同非R3 = 1, Refer2("様式23HF04N", "H09303", "年度 = '" & Fyy & "' And 都道府県番号 = " & Ftd & " And 保険者番号 = " & Fhn, ""), 0)
                    Dim 受非四半R4 As Decimal = IIf(同非R4 = 1, Refer2("様式23HF04N", "H09304", "年度 = '" & Fyy & "' And 都道府県番号 = " & Ftd & " And 保険者番号 = " & Fhn, ""), 0)

                    ' Example: with flags 1,0,1,0 in both sources and H0930n of 10,20,30,40 in
                    ' each, 受四半計 = (10+30)*2 = 80.
                    Dim 受四半計 As Decimal = 受同四半R1 + 受同四半R2 + 受同四半R3 + 受同四半R4 + 受非四半R1 + 受非四半R2 + 受非四半R3 + 受非四半R4

                    Dim 同現基金 As Decimal = Refer2("様式24HF2", "A066", "年度 = '" & Fyy & "' And 都道府県番号 = " & Ftd & " And 保険者番号 = " & Fhn, "")

                    ' Mirror of the block above: here H0930n counts only when the flag is not 1,
                    ' so each quarter's H0930n lands in exactly one of X0403 or X0503. Continuing
                    ' the example, 同受四半計 = (20+40)*2 = 120.
                    Dim 同受同四半 As Decimal = IIf(同共R1 = 1, 0, Refer2("様式23HF04", "H09301", "年度 = '" & Fyy & "' And 都道府県番号 = " & Ftd & " And 保険者番号 = " & Fhn, ""))
                    Dim 同受同四半2 As Decimal = IIf(同共R2 = 1, 0, Refer2("様式23HF04", "H09302", "年度 = '" & Fyy & "' And 都道府県番号 = " & Ftd & " And 保険者番号 = " & Fhn, ""))
                    Dim 同受同四半3 As Decimal = IIf(同共R3 = 1, 0, Refer2("様式23HF04", "H09303", "年度 = '" & Fyy & "' And 都道府県番号 = " & Ftd & " And 保険者番号 = " & Fhn, ""))
                    Dim 同受同四半4 As Decimal = IIf(同共R4 = 1, 0, Refer2("様式23HF04", "H09304", "年度 = '" & Fyy & "' And 都道府県番号 = " & Ftd & " And 保険者番号 = " & Fhn, ""))

                    Dim 同受非四半 As Decimal = IIf(同非R1 = 1, 0, Refer2("様式23HF04N", "H09301", "年度 = '" & Fyy & "' And 都道府県番号 = " & Ftd & " And 保険者番号 = " & Fhn, ""))
                    Dim 同受非四半2 As Decimal = IIf(同非R2 = 1, 0, Refer2("様式23HF04N", "H09302", "年度 = '" & Fyy & "' And 都道府県番号 = " & Ftd & " And 保険者番号 = " & Fhn, ""))
                    Dim 同受非四半3 As Decimal = IIf(同非R3 = 1, 0, Refer2("様式23HF04N", "H09303", "年度 = '" & Fyy & "' And 都道府県番号 = " & Ftd & " And 保険者番号 = " & Fhn, ""))
                    Dim 同受非四半4 As Decimal = IIf(同非R4 = 1, 0, Refer2("様式23HF04N", "H09304", "年度 = '" & Fyy & "' And 都道府県番号 = " & Ftd & " And 保険者番号 = " & Fhn, ""))

                    Dim 同受四半計 As Decimal = 同受同四半 + 同受同四半2 + 同受同四半3 + 同受同四半4 + 同受非四半 + 同受非四半2 + 同受非四半3 + 同受非四半4

                    Dim Btwｎ同現基金 As Decimal = Refer2("様式24HF2", "A086", "年度 = '" & Fyy & "' And 都道府県番号 = " & Ftd & " And 保険者番号 = " & Fhn, "")

                    ' Same flag split for H0960n: flag 1 feeds X0603 through wｎ同一, and any other
                    ' flag feeds X0703 through sz同一.
                    Dim wｎ同受同四半 As Decimal = IIf(同共R1 = 1, Refer2("様式23HF04", "H09601", "年度 = '" & Fyy & "' And 都道府県番号 = " & Ftd & " And 保険者番号 = " & Fhn, ""), 0)
                    Dim wｎ同受同四半2 As Decimal = IIf(同共R2 = 1, Refer2("様式23HF04", "H09602", "年度 = '" & Fyy & "' And 都道府県番号 = " & Ftd & " And 保険者番号 = " & Fhn, ""), 0)
                    Dim wｎ同受同四半3 As Decimal = IIf(同共R3 = 1, Refer2("様式23HF04", "H09603", "年度 = '" & Fyy & "' And 都道府県番号 = " & Ftd & " And 保険者番号 = " & Fhn, ""), 0)
                    Dim wｎ同受同四半4 As Decimal = IIf(同共R4 = 1, Refer2("様式23HF04", "H09604", "年度 = '" & Fyy & "' And 都道府県番号 = " & Ftd & " And 保険者番号 = " & Fhn, ""), 0)

                    Dim wｎ同受非四半 As Decimal = IIf(同非R1 = 1, Refer2("様式23HF04N", "H09601", "年度 = '" & Fyy & "' And 都道府県番号 = " & Ftd & " And 保険者番号 = " & Fhn, ""), 0)
                    Dim wｎ同受非四半2 As Decimal = IIf(同非R2 = 1, Refer2("様式23HF04N", "H09602", "年度 = '" & Fyy & "' And 都道府県番号 = " & Ftd & " And 保険者番号 = " & Fhn, ""), 0)
                    Dim wｎ同受非四半3 As Decimal = IIf(同非R3 = 1, Refer2("様式23HF04N", "H09603", "年度 = '" & Fyy & "' And 都道府県番号 = " & Ftd & " And 保険者番号 = " & Fhn, ""), 0)
                    Dim wｎ同受非四半4 As Decimal = IIf(同非R4 = 1, Refer2("様式23HF04N", "H09604", "年度 = '" & Fyy & "' And 都道府県番号 = " & Ftd & " And 保険者番号 = " & Fhn, ""), 0)

                    Dim wｎ同一 As Decimal = wｎ同受同四半 + wｎ同受同四半2 + wｎ同受同四半3 + wｎ同受同四半4 + wｎ同受非四半 + wｎ同受非四半2 + wｎ同受非四半3 + wｎ同受非四半4

                    Dim 同現支同一 As Decimal = Refer2("様式24HF2", "A076", "年度 = '" & Fyy & "' And 都道府県番号 = " & Ftd & " And 保険者番号 = " & Fhn, "")

                    Dim 同受同四半５ As Decimal = IIf(同共R1 = 1, 0, Refer2("様式23HF04", "H09601", "年度 = '" & Fyy & "' And 都道府県番号 = " & Ftd & " And 保険者番号 = " & Fhn, ""))
                    Dim 同受同四半５2 As Decimal = IIf(同共R2 = 1, 0, Refer2("様式23HF04", "H09602", "年度 = '" & Fyy & "' And 都道府県番号 = " & Ftd & " And 保険者番号 = " & Fhn, ""))
                    Dim 同受同四半５3 As Decimal = IIf(同共R3 = 1, 0, Refer2("様式23HF04", "H09603", "年度 = '" & Fyy & "' And 都道府県番号 = " & Ftd & " And 保険者番号 = " & Fhn, ""))
                    Dim 同受同四半５4 As Decimal = IIf(同共R4 = 1, 0, Refer2("様式23HF04", "H09604", "年度 = '" & Fyy & "' And 都道府県番号 = " & Ftd & " And 保険者番号 = " & Fhn, ""))

                    Dim 同受非四半５ As Decimal = IIf(同非R1 = 1, 0, Refer2("様式23HF04N", "H09601", "年度 = '" & Fyy & "' And 都道府県番号 = " & Ftd & " And 保険者番号 = " & Fhn, ""))
                    Dim 同受非四半５2 As Decimal = IIf(同非R2 = 1, 0, Refer2("様式23HF04N", "H09602", "年度 = '" & Fyy & "' And 都道府県番号 = " & Ftd & " And 保険者番号 = " & Fhn, ""))
                    Dim 同受非四半５3 As Decimal = IIf(同非R3 = 1, 0, Refer2("様式23HF04N", "H09603", "年度 = '" & Fyy & "' And 都道府県番号 = " & Ftd & " And 保険者番号 = " & Fhn, ""))
                    Dim 同受非四半５4 As Decimal = IIf(同非R4 = 1, 0, Refer2("様式23HF04N", "H09604", "年度 = '" & Fyy & "' And 都道府県番号 = " & Ftd & " And 保険者番号 = " & Fhn, ""))

                    Dim sz同一 As Decimal = 同受同四半５ + 同受同四半５2 + 同受同四半５3 + 同受同四半５4 + 同受非四半５ + 同受非四半５2 + 同受非四半５3 + 同受非四半５4

                    Dim A096 As Decimal = Refer2("様式24HF2", "A096", "年度 = '" & Fyy & "' And 都道府県番号 = " & Ftd & " And 保険者番号 = " & Fhn, "")
                    ' For H0990n only the flag-1 share is computed, so quarters whose flag is not
                    ' 1 add nothing to X0803 or X0903.
                    Dim 受同四半午 As Decimal = IIf(同共R1 = 1, Refer2("様式23HF04", "H09901", "年度 = '" & Fyy & "' And 都道府県番号 = " & Ftd & " And 保険者番号 = " & Fhn, ""), 0)
                    Dim 受同四半午２ As Decimal = IIf(同共R2 = 1, Refer2("様式23HF04", "H09902", "年度 = '" & Fyy & "' And 都道府県番号 = " & Ftd & " And 保険者番号 = " & Fhn, ""), 0)
                    Dim 受同四半午３ As Decimal = IIf(同共R3 = 1, Refer2("様式23HF04", "H09903", "年度 = '" & Fyy & "' And 都道府県番号 = " & Ftd & " And 保険者番号 = " & Fhn, ""), 0)
                    Dim 受同四半午４ As Decimal = IIf(同共R4 = 1, Refer2("様式23HF04", "H09904", "年度 = '" & Fyy & "' And 都道府県番号 = " & Ftd & " And 保険者番号 = " & Fhn, ""), 0)

                    Dim 受非四半午 As Decimal = IIf(同非R1 = 1, Refer2("様式23HF04N", "H09901", "年度 = '" & Fyy & "' And 都道府県番号 = " & Ftd & " And 保険者番号 = " & Fhn, ""), 0)
                    Dim 受非四半午２ As Decimal = IIf(同非R2 = 1, Refer2("様式23HF04N", "H09902", "年度 = '" & Fyy & "' And 都道府県番号 = " & Ftd & " And 保険者番号 = " & Fhn, ""), 0)
                    Dim 受非四半午３ As Decimal = IIf(同非R3 = 1, Refer2("様式23HF04N", "H09903", "年度 = '" & Fyy & "' And 都道府県番号 = " & Ftd & " And 保険者番号 = " & Fhn, ""), 0)
                    Dim 受非四半午４ As Decimal = IIf(同非R4 = 1, Refer2("様式23HF04N", "H09904", "年度 = '" & Fyy & "' And 都道府県番号 = " & Ftd & " And 保険者番号 = " & Fhn, ""), 0)

                    Dim a同一 As Decimal = 受同四半午 + 受同四半午２ + 受同四半午３ + 受同四半午４ + 受非四半午 + 受非四半午２ + 受非四半午３ + 受非四半午４

                    Dim A326 As Decimal = Refer2("様式24HF2", "A326", "年度 = '" & Fyy & "' And 都道府県番号 = " & Ftd & " And 保険者番号 = " & Fhn, "")

                    ' Total of the five 様式24HF2 figures that are also written one by one to X0406,
                    ' X0506, X0606, X0706 and X0806, so X0906 equals their sum.
                    Dim a1006y As Decimal = 同現基金 + Btwｎ同現基金 + 同現支同一 + A096 + A326

                    ' sql is reused for the UPDATE; the SELECT text is no longer needed because
                    ' the reader was already opened from it.
                    sql = "UPDATE 基盤安定表 SET "
                    Dim w_A0203y = Refer2("様式23H0", "H022", "年度 = '" & Fyy & "' And 都道府県番号 = " & Ftd & " And 保険者番号 = " & Fhn, "")
                    sql = sql & " X0203 =  " & w_A0203y

                    Dim wgadb = Refer2("様式23H0", "H041", "年度 = '" & Fyy & "' And 都道府県番号 = " & Ftd & " And 保険者番号 = " & Fhn, "")
                    sql = sql & ",X0303 =  " & wgadb

                    ' In VB, + binds tighter than &, so each chain of + is summed as Decimal
                    ' before being appended. These inline sums repeat the operands of 受四半計, 同受四半計,
                    ' wｎ同一, sz同一 and a同一, which X0903 adds. Edit both together, or X0903 stops
                    ' equalling the total of X0403, X0503, X0603, X0703 and X0803.
                    sql = sql & ",X0403 =  " & 受同四半R1 + 受同四半R2 + 受同四半R3 + 受同四半R4 + 受非四半R1 + 受非四半R2 + 受非四半R3 + 受非四半R4
                    sql = sql & ",X0406 =  " & 同現基金
                    sql = sql & ",X0503 =  " & 同受同四半 + 同受同四半2 + 同受同四半3 + 同受同四半4 + 同受非四半 + 同受非四半2 + 同受非四半3 + 同受非四半4
                    sql = sql & ",X0506 =  " & Btwｎ同現基金
                    sql = sql & ",X0603 =  " & wｎ同受同四半 + wｎ同受同四半2 + wｎ同受同四半3 + wｎ同受同四半4 + wｎ同受非四半 + wｎ同受非四半2 + wｎ同受非四半3 + wｎ同受非四半4
                    sql = sql & ",X0606 =  " & 同現支同一
                    sql = sql & ",X0703 =  " & 同受同四半５ + 同受同四半５2 + 同受同四半５3 + 同受同四半５4 + 同受非四半５ + 同受非四半５2 + 同受非四半５3 + 同受非四半５4
                    sql = sql & ",X0706 =  " & A096
                    sql = sql & ",X0803 =  " & 受同四半午 + 受同四半午２ + 受同四半午３ + 受同四半午４ + 受非四半午 + 受非四半午２ + 受非四半午３ + 受非四半午４
                    sql = sql & ",X0806 =  " & A326
                    ' With the example above and no H0960n or H0990n amounts, X0903 = 80 + 120 =
                    ' 200.
                    sql = sql & ",X0903 =  " & 受四半計 + 同受四半計 + wｎ同一 + sz同一 + a同一
                    sql = sql & ",X0906 =  " & a1006y
                    ' X0904, X0905 and X09_8 come from the row as the SELECT read it, while a1006y
                    ' is freshly computed. Half their sum is converted to Decimal, passed to
                    ' cm.Round with 0 and 1, and formatted with "{0:0}" so the SQL text carries no
                    ' decimal digits. Example: 100 + 51 + 200 + 0 = 351, halved to 175.5 before
                    ' cm.Round.
                    sql = sql & ",X10 =  " & String.Format("{0:0}", cm.Round(CDec((drSM.Item("tb1_X0904") + drSM.Item("tb1_X0905") + a1006y + drSM.Item("tb1_X09_8")) * 1 / 2), 0, 1))
                    ' Each row is updated on its own, matched by the PKSEQ read in this iteration.
                    sql += " where PKSEQ = " & drSM.Item("tb1_PKSEQ") & ";"

                    ' Runs while drSM is still open; the SET list touches none of the year,
                    ' prefecture or insurer columns used by the SELECT filter.
                    db.ExecuteSql(sql)
                End While
            End If

            rtn = True

        Catch ex As Exception

            ' Prefixes the function name and keeps the original as InnerException, so callers can
            ' tell which step failed.
            Throw New Exception("基安更附3 " & ex.Message, ex)

        Finally

            ' Runs on both success and failure; drSM is still Nothing if ExecuteSql2 itself threw.
            If drSM IsNot Nothing Then drSM.Dispose()

        End Try

        Return rtn

    End Function

End Class
