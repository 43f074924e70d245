' Recalculates and rewrites rows of table 様式22H for the year and prefecture held in gﾈﾝﾄﾞ and
' gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ. It covers either the single insurer in gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ or the insurers flagged in
' 保険者マスタ. For each row read, a selector from 基様式選択表 decides whether counts are pulled from the
' 様式22HF* tables and their N-suffixed partners or kept from the row itself. Three input flags on
' the row let stored values override whole groups of calculated fields. Values are built in a
' fixed order: base counts, the H041 class, the split shares, the products, the totals, and then
' one UPDATE per row keyed by PKSEQ. Option Strict Off is relied on throughout, because reader
' values, Refer2 results and String.Format output are assigned straight into Decimal locals.
Option Strict Off
Imports System.Web
Imports Microsoft.Reporting.WebForms

Imports System.Web.HttpContext
Imports System.Data.Odbc
Imports jp.co.ixtevia.chkibCls
Imports jp.co.ixtevia.chkibComFnc
Partial Public Class ClsKousin

    ''' <summary>
    ''' Returns True once all matched rows have been rewritten, including when the select finds no
    ''' rows. A gikbn1 of 0 limits the work to the insurer in gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ; 1 covers the insurers
    ''' whose 保険者マスタ.SEL is 1; any other value makes the WHERE clause match nothing. Failures are
    ''' not reported through the return value; they surface as a rethrown exception.
    ''' </summary>
    Function 基022更(ByVal gikbn1 As Integer) As Boolean
        ' Declared outside the Try so the Finally block can dispose it when the query or any later
        ' update throws.
        Dim dsReader As OdbcDataReader = Nothing
        基022更 = False
        Dim strSQL As String = ""
        ' These three are filled from the reader at the top of each row, and later lookups (the
        ' second A114 lookup and the 省令8条 lookup) build their filters from them.
        Dim tb1_年度 As Date
        Dim tb1_都道府県番号 As Decimal
        Dim tb1_保険者番号 As Decimal
        ' Selector read per row from 基様式選択表.Y022F. The value 1 switches nearly every field to the
        ' 様式22HF* source tables; any other value keeps the row's stored values or uses the
        ' formulas below.
        Dim _基様式選択表年度 As Decimal
        ' Each _23 or _2_3 local holds the value later written to one column of 様式22H, but the
        ' local's name does not always match its column: for example, H093I_2_3 is written to
        ' H013B and H053I_2_3 is written to H023.
        Dim H013I_23 As Decimal
        Dim H014I_23 As Decimal
        Dim H015I_23 As Decimal
        Dim H013I_2_3 As Decimal
        Dim H014I_2_3 As Decimal
        Dim H015I_2_3 As Decimal
        Dim H041_23 As Decimal
        Dim H053I_2_3 As Decimal
        Dim H054I_2_3 As Decimal
        Dim H055I_2_3 As Decimal
        Dim H056I_2_3 As Decimal
        Dim H057I_2_3 As Decimal
        Dim H058I_2_3 As Decimal
        Dim H059I_2_3 As Decimal
        Dim H060I_2_3 As Decimal
        Dim H063I_2_3 As Decimal
        Dim H064I_2_3 As Decimal
        Dim H065I_2_3 As Decimal
        Dim H113I_2_3 As Decimal
        Dim H114I_2_3 As Decimal
        Dim H115I_2_3 As Decimal
        Dim H093I_2_3 As Decimal
        Dim H094I_2_3 As Decimal
        Dim H095I_2_3 As Decimal
        Dim H017I_23 As Decimal
        Dim H018I_23 As Decimal
        Dim H019I_23 As Decimal
        Dim H027_23 As Decimal
        Dim H028_23 As Decimal
        Dim H029_23 As Decimal
        Dim H071_23 As Decimal
        Dim H078_23 As Decimal
        Dim H079_23 As Decimal
        Dim H080_23 As Decimal
        Dim H081_23 As Decimal
        Dim H088_23 As Decimal
        Dim H089_23 As Decimal
        Dim H090_23 As Decimal
        Dim H081A_23 As Decimal
        Dim H088A_23 As Decimal
        Dim H089A_23 As Decimal
        Dim H090A_23 As Decimal
        Dim H081B_23 As Decimal
        Dim H088B_23 As Decimal
        Dim H089B_23 As Decimal
        Dim H090B_23 As Decimal
        Dim H091_23 As Decimal
        Dim H092_23 As Decimal
        Dim H092A_23 As Decimal
        Dim H092B_23 As Decimal
        Dim H093_23 As Decimal
        Dim H094_23 As Decimal
        Dim H095_23 As Decimal
        Dim H095A_23 As Decimal
        Dim H095B_23 As Decimal
        Dim H096_23 As Decimal
        Dim H097_23 As Decimal
        Dim H098_23 As Decimal
        Dim H098A_23 As Decimal
        Dim H098B_23 As Decimal
        Dim H099_23 As Decimal

        ' The A-series locals mirror the H091–H099 product block, but they pair the same shares
        ' with the H027–H029 and H023–H025 family counts. A113, A116 and A119 are four-term totals
        ' of them.
        Dim A111_23 As Decimal
        Dim A112_23 As Decimal
        Dim A112A_23 As Decimal
        Dim A112B_23 As Decimal
        Dim A113_23 As Decimal
        Dim A114_23 As Decimal
        Dim A115_23 As Decimal
        Dim A115A_23 As Decimal
        Dim A115B_23 As Decimal
        Dim A116_23 As Decimal
        Dim A117_23 As Decimal
        Dim A118_23 As Decimal
        Dim A118A_23 As Decimal
        Dim A118B_23 As Decimal
        Dim A119_23 As Decimal

        Try
            ' Every tb1_ alias read by name inside the loop must appear in this list; a missing
            ' alias makes the reader indexer throw at run time, which aborts the whole run.
            strSQL = "select "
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
            strSQL += ",tb1.H013A as tb1_H013A"
            strSQL += ",tb1.H014A as tb1_H014A"
            strSQL += ",tb1.H015A as tb1_H015A"
            strSQL += ",tb1.H016A as tb1_H016A"
            strSQL += ",tb1.H013B as tb1_H013B"
            strSQL += ",tb1.H014B as tb1_H014B"
            strSQL += ",tb1.H015B as tb1_H015B"
            strSQL += ",tb1.H016B as tb1_H016B"
            strSQL += ",tb1.H017 as tb1_H017"
            strSQL += ",tb1.H018 as tb1_H018"
            strSQL += ",tb1.H019 as tb1_H019"
            strSQL += ",tb1.H020 as tb1_H020"
            strSQL += ",tb1.H022 as tb1_H022"
            strSQL += ",tb1.H041 as tb1_H041"
            strSQL += ",tb1.入力フラグ２ as tb1_入力フラグ２"
            strSQL += ",tb1.H023 as tb1_H023"
            strSQL += ",tb1.H024 as tb1_H024"
            strSQL += ",tb1.H025 as tb1_H025"
            strSQL += ",tb1.H026 as tb1_H026"
            strSQL += ",tb1.H023A as tb1_H023A"
            strSQL += ",tb1.H024A as tb1_H024A"
            strSQL += ",tb1.H025A as tb1_H025A"
            strSQL += ",tb1.H026A as tb1_H026A"
            strSQL += ",tb1.H023B as tb1_H023B"
            strSQL += ",tb1.H024B as tb1_H024B"
            strSQL += ",tb1.H025B as tb1_H025B"
            strSQL += ",tb1.H026B as tb1_H026B"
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
            strSQL += ",tb1.入力フラグ３ as tb1_入力フラグ３"
            strSQL += ",tb1.H079 as tb1_H079"
            strSQL += ",tb1.H080 as tb1_H080"
            strSQL += ",tb1.H081 as tb1_H081"
            strSQL += ",tb1.H088 as tb1_H088"
            strSQL += ",tb1.H089 as tb1_H089"
            strSQL += ",tb1.H090 as tb1_H090"
            strSQL += ",tb1.H081A as tb1_H081A"
            strSQL += ",tb1.H088A as tb1_H088A"
            strSQL += ",tb1.H089A as tb1_H089A"
            strSQL += ",tb1.H090A as tb1_H090A"
            strSQL += ",tb1.H081B as tb1_H081B"
            strSQL += ",tb1.H088B as tb1_H088B"
            strSQL += ",tb1.H089B as tb1_H089B"
            strSQL += ",tb1.H090B as tb1_H090B"
            strSQL += ",tb1.H091 as tb1_H091"
            strSQL += ",tb1.入力フラグ as tb1_入力フラグ"
            strSQL += ",tb1.H092 as tb1_H092"
            strSQL += ",tb1.H092A as tb1_H092A"
            strSQL += ",tb1.H092B as tb1_H092B"
            strSQL += ",tb1.H093 as tb1_H093"
            strSQL += ",tb1.H094 as tb1_H094"
            strSQL += ",tb1.H095 as tb1_H095"
            strSQL += ",tb1.H095A as tb1_H095A"
            strSQL += ",tb1.H095B as tb1_H095B"
            strSQL += ",tb1.H096 as tb1_H096"
            strSQL += ",tb1.H097 as tb1_H097"
            strSQL += ",tb1.H098 as tb1_H098"
            strSQL += ",tb1.H098A as tb1_H098A"
            strSQL += ",tb1.H098B as tb1_H098B"
            strSQL += ",tb1.H099 as tb1_H099"
            strSQL += ",tb1.H100 as tb1_H100"
            strSQL += ",tb1.A111 as tb1_A111"
            strSQL += ",tb1.A112 as tb1_A112"
            strSQL += ",tb1.A112A as tb1_A112A"
            strSQL += ",tb1.A112B as tb1_A112B"
            strSQL += ",tb1.A113 as tb1_A113"
            strSQL += ",tb1.A114 as tb1_A114"
            strSQL += ",tb1.A115 as tb1_A115"
            strSQL += ",tb1.A115A as tb1_A115A"
            strSQL += ",tb1.A115B as tb1_A115B"
            strSQL += ",tb1.A116 as tb1_A116"
            strSQL += ",tb1.A117 as tb1_A117"
            strSQL += ",tb1.A118 as tb1_A118"
            strSQL += ",tb1.A118A as tb1_A118A"
            strSQL += ",tb1.A118B as tb1_A118B"
            strSQL += ",tb1.A119 as tb1_A119"
            strSQL += ",tb1.A120 as tb1_A120"
            ' 省令8条 is selected here, but the loop only overwrites it from a Refer lookup and never
            ' reads this alias.
            strSQL += ",tb1.省令8条 as tb1_省令8条"

            ' The same table is both read here and updated row by row inside the loop.
            strSQL += " from 様式22H as tb1"
            ' gikbn1 is inlined as a literal comparison. For example, gikbn1 = 1 yields "(( 1 = 0
            ' and ...) or ( 1= 1 and (select SEL ...) = 1))", so only the 保険者マスタ branch can hold.
            ' If that scalar subquery finds no matching row, it yields NULL, which is not equal to
            ' 1, so that insurer is skipped.
            strSQL += "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "' " _
                & " and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString _
                & "  and  (( " & gikbn1.ToString & " = 0 " _
                & " and  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ")" _
                & "  or  ( " & gikbn1.ToString & "= 1 " _
                & " and   (select SEL from 保険者マスタ where  TCD = tb1.都道府県番号 " _
                & " and  HCD = tb1.保険者番号)  = 1)) "

            ' db.ExecuteSql2 hands back an open reader, and the UPDATEs inside the loop are issued
            ' while this reader is still being read.
            dsReader = db.ExecuteSql2(strSQL)
            ' With no rows the loop is skipped entirely and the method still reaches the True
            ' assignment, leaving the table unchanged.
            If dsReader.HasRows Then
                Do While dsReader.Read

                    ' The three key columns are captured first because nearly every lookup below
                    ' filters on the same year, prefecture and insurer triple.
                    tb1_年度 = dsReader("tb1_年度")
                    tb1_都道府県番号 = dsReader("tb1_都道府県番号")
                    tb1_保険者番号 = dsReader("tb1_保険者番号")
                    ' The selector is looked up with each row's own keys, so rows in one run can
                    ' take different branches. A missing entry gives whatever Refer2 returns for
                    ' the default argument, which leads to the non-1 branch unless it equals 1.
                    _基様式選択表年度 = Refer2("基様式選択表", "Y022F", "NENDO = '" & dsReader("tb1_年度") & "'" & " And " _
                    & "TCD" & " = " & dsReader("tb1_都道府県番号") & " And " & "HCD" & " = " & dsReader("tb1_保険者番号"), "")
                    ' With the selector at 1, the value is the 様式22HF1 and 様式22HF1N lookups joined
                    ' with +; otherwise the row's existing H013 is kept. The same pattern recurs
                    ' for the base counts below, each pairing one 様式22HF table with its N-suffixed
                    ' partner.
                    H013I_23 = If(_基様式選択表年度 = 1,
                    Refer2("様式22HF1", "H013I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), "") +
                    Refer2("様式22HF1N", "H013I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), ""),
            dsReader("tb1_H013")
            ) 'Ｙ22.2
                    H014I_23 = If(_基様式選択表年度 = 1,
                    Refer2("様式22HF1", "H014I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), "") +
                    Refer2("様式22HF1N", "H014I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), ""),
            dsReader("tb1_H014")
            ) 'Ｙ22.2
                    H015I_23 = If(_基様式選択表年度 = 1,
                    Refer2("様式22HF1", "H015I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), "") +
                    Refer2("様式22HF1N", "H015I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), ""),
            dsReader("tb1_H015")
            ) 'Ｙ22.2
                    ' These three read 様式22HF12 fields H023I–H025I, but they fall back to, and are
                    ' later written into, H013A–H015A.
                    H013I_2_3 = If(_基様式選択表年度 = 1,
                    Refer2("様式22HF12", "H023I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), "") +
                    Refer2("様式22HF12N", "H023I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), ""),
            dsReader("tb1_H013A")
            ) 'Ｙ22.2
                    H014I_2_3 = If(_基様式選択表年度 = 1,
                    Refer2("様式22HF12", "H024I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), "") +
                    Refer2("様式22HF12N", "H024I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), ""),
            dsReader("tb1_H014A")
            ) 'Ｙ22.2
                    H015I_2_3 = If(_基様式選択表年度 = 1,
                    Refer2("様式22HF12", "H025I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), "") +
                    Refer2("様式22HF12N", "H025I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), ""),
            dsReader("tb1_H015A")
            ) 'Ｙ22.2
                    ' These read 様式22HF13 fields H093I–H095I, falling back to and later written
                    ' into H013B–H015B. They multiply the B-variant shares in H092B, H095B and
                    ' H098B.
                    H093I_2_3 = If(_基様式選択表年度 = 1,
                    Refer2("様式22HF13", "H093I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), "") +
                    Refer2("様式22HF13N", "H093I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), ""),
            dsReader("tb1_H013B")
            ) 'Ｙ22.2
                    H094I_2_3 = If(_基様式選択表年度 = 1,
                    Refer2("様式22HF13", "H094I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), "") +
                    Refer2("様式22HF13N", "H094I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), ""),
            dsReader("tb1_H014B")
            ) 'Ｙ22.2
                    H095I_2_3 = If(_基様式選択表年度 = 1,
                    Refer2("様式22HF13", "H095I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), "") +
                    Refer2("様式22HF13N", "H095I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), ""),
            dsReader("tb1_H015B")
            ) 'Ｙ22.2
                    ' The H017–H019 counts are the multipliers for H091, H094 and H097 in the
                    ' formula branch further down, so they must be set before those lines run.
                    H017I_23 = If(_基様式選択表年度 = 1,
                    Refer2("様式22HF1", "H017I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), "") +
                    Refer2("様式22HF1N", "H017I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), ""),
            dsReader("tb1_H017")
            ) 'Ｙ22.2
                    H018I_23 = If(_基様式選択表年度 = 1,
                    Refer2("様式22HF1", "H018I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), "") +
                    Refer2("様式22HF1N", "H018I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), ""),
            dsReader("tb1_H018")
            ) 'Ｙ22.2
                    H019I_23 = If(_基様式選択表年度 = 1,
                    Refer2("様式22HF1", "H019I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), "") +
                    Refer2("様式22HF1N", "H019I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), ""),
            dsReader("tb1_H019")
            ) 'Ｙ22.2
                    ' Precedence runs as follows. If 入力フラグ２ is 1, the stored H041 is kept whatever
                    ' the selector says. Otherwise, with the selector at 1, the H041 function is
                    ' called with "Y2-2" and the insurer number. Otherwise the stored value stays.
                    ' H041_23 must exist before the share calculations, which branch on it being
                    ' 1, 2 or anything else.
                    H041_23 = If(dsReader("tb1_入力フラグ２") = 1,
           dsReader("tb1_H041"),
           If(_基様式選択表年度 = 1,
           H041("Y2-2", dsReader("tb1_保険者番号")), dsReader("tb1_H041")))

                    ' 様式22HF12 fields H053I–H055I become H023–H025 and are the multipliers for
                    ' A112, A115 and A118.
                    H053I_2_3 = If(_基様式選択表年度 = 1,
                    Refer2("様式22HF12", "H053I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), "") +
                    Refer2("様式22HF12N", "H053I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), ""),
            dsReader("tb1_H023")
            ) 'Ｙ22.2
                    H054I_2_3 = If(_基様式選択表年度 = 1,
                    Refer2("様式22HF12", "H054I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), "") +
                    Refer2("様式22HF12N", "H054I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), ""),
            dsReader("tb1_H024")
            ) 'Ｙ22.2
                    H055I_2_3 = If(_基様式選択表年度 = 1,
                    Refer2("様式22HF12", "H055I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), "") +
                    Refer2("様式22HF12N", "H055I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), ""),
            dsReader("tb1_H025")
            ) 'Ｙ22.2
                    ' Fields H063I–H065I become H023A–H025A and are the multipliers for the A112A,
                    ' A115A and A118A products.
                    H063I_2_3 = If(_基様式選択表年度 = 1,
            Refer2("様式22HF12", "H063I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), "") +
            Refer2("様式22HF12N", "H063I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), ""),
            dsReader("tb1_H023A")
            ) 'Ｙ22.2
                    H064I_2_3 = If(_基様式選択表年度 = 1,
            Refer2("様式22HF12", "H064I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), "") +
            Refer2("様式22HF12N", "H064I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), ""),
            dsReader("tb1_H024A")
            ) 'Ｙ22.2
                    H065I_2_3 = If(_基様式選択表年度 = 1,
            Refer2("様式22HF12", "H065I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), "") +
            Refer2("様式22HF12N", "H065I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), ""),
            dsReader("tb1_H025A")
            ) 'Ｙ22.2
                    ' 様式22HF13 fields H113I–H115I become H023B–H025B and are the multipliers for
                    ' the A112B, A115B and A118B products.
                    H113I_2_3 = If(_基様式選択表年度 = 1,
            Refer2("様式22HF13", "H113I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), "") +
            Refer2("様式22HF13N", "H113I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), ""),
            dsReader("tb1_H023B")
            ) 'Ｙ22.2
                    H114I_2_3 = If(_基様式選択表年度 = 1,
            Refer2("様式22HF13", "H114I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), "") +
            Refer2("様式22HF13N", "H114I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), ""),
            dsReader("tb1_H024B")
            ) 'Ｙ22.2
                    H115I_2_3 = If(_基様式選択表年度 = 1,
            Refer2("様式22HF13", "H115I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), "") +
            Refer2("様式22HF13N", "H115I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), ""),
            dsReader("tb1_H025B")
            ) 'Ｙ22.2


                    ' H027–H029 come from 様式22HF12 fields H057I–H059I. They multiply the H078,
                    ' H079 and H080 shares in A111, A114 and A117.
                    H027_23 = If(_基様式選択表年度 = 1,
            Refer2("様式22HF12", "H057I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), "") +
            Refer2("様式22HF12N", "H057I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), ""),
            dsReader("tb1_H027")
            ) 'Ｙ22.2
                    H028_23 = If(_基様式選択表年度 = 1,
            Refer2("様式22HF12", "H058I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), "") +
            Refer2("様式22HF12N", "H058I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), ""),
            dsReader("tb1_H028")
            ) 'Ｙ22.2
                    H029_23 = If(_基様式選択表年度 = 1,
            Refer2("様式22HF12", "H059I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), "") +
            Refer2("様式22HF12N", "H059I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), ""),
            dsReader("tb1_H029")
            ) 'Ｙ22.2

                    ' These come from 様式22HF2. They are written back as H056–H060 and, when the
                    ' selector is not 1, they drive the H022 percentage built in the UPDATE.
                    H056I_2_3 = If(_基様式選択表年度 = 1,
            Refer2("様式22HF2", "H056I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), "") +
            Refer2("様式22HF2N", "H056I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), ""),
            dsReader("tb1_H056")
            ) 'Ｙ22.2
                    H057I_2_3 = If(_基様式選択表年度 = 1,
            Refer2("様式22HF2", "H057I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), "") +
            Refer2("様式22HF2N", "H057I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), ""),
            dsReader("tb1_H057")
            ) 'Ｙ22.2
                    H058I_2_3 = If(_基様式選択表年度 = 1,
            Refer2("様式22HF2", "H058I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), "") +
            Refer2("様式22HF2N", "H058I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), ""),
            dsReader("tb1_H058")
            ) 'Ｙ22.2
                    H059I_2_3 = If(_基様式選択表年度 = 1,
            Refer2("様式22HF2", "H059I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), "") +
            Refer2("様式22HF2N", "H059I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), ""),
            dsReader("tb1_H059")
            ) 'Ｙ22.2
                    H060I_2_3 = If(_基様式選択表年度 = 1,
            Refer2("様式22HF2", "H060I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), "") +
            Refer2("様式22HF2N", "H060I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), ""),
            dsReader("tb1_H060")
            ) 'Ｙ22.2
                    ' With the selector at 1, the base H071 becomes 0, and so do all shares
                    ' derived from it, because each share expression below returns 0 for that case
                    ' before looking at any flag.
                    H071_23 = If(_基様式選択表年度 = 1, 0, dsReader("tb1_H071")) 'Ｙ22
                    ' Unless 入力フラグ３ is 1 (which keeps the stored H078), the first share of H071
                    ' depends on H041_23. For H071 = 1000: class 1 gives 1000*7/10 = 700, class 2
                    ' gives 600, and any other class gives 500. The value passes through cm.Round
                    ' with third argument 2 and is formatted with "{0:0}" into a whole-number
                    ' string.
                    Dim vH078_1 As Object = If(_基様式選択表年度 = 1, 0 _
                    , If(dsReader("tb1_入力フラグ３") = 1, dsReader("tb1_H078"), If(H041_23 = 1, String.Format("{0:0}", cm.Round(H071_23 * 7 / 10, 0, 2)) _
                    , If(H041_23 = 2, String.Format("{0:0}", cm.Round(H071_23 * 6 / 10, 0, 2)) _
                    , String.Format("{0:0}", cm.Round(H071_23 * 5 / 10, 0, 2))))))
                    ' CType turns the formatted string, the stored column value or the literal 0
                    ' into a Decimal. A non-numeric stored value here would throw and abort the
                    ' run.
                    H078_23 = CType(vH078_1, Decimal) 'Ｙ22.2
                    ' The second share of H071, with the same override. For H071 = 1000 it is 500
                    ' for class 1, 400 for class 2 and 300 otherwise.
                    Dim vH079_1 As Object = If(_基様式選択表年度 = 1, 0 _
                    , If(dsReader("tb1_入力フラグ３") = 1, dsReader("tb1_H079"), If(H041_23 = 1, String.Format("{0:0}", cm.Round(H071_23 * 5 / 10, 0, 2)) _
                     , If(H041_23 = 2, String.Format("{0:0}", cm.Round(H071_23 * 4 / 10, 0, 2)) _
                    , String.Format("{0:0}", cm.Round(H071_23 * 3 / 10, 0, 2))))))
                    H079_23 = CType(vH079_1, Decimal) 'Ｙ22.2
                    ' A third share exists only for class 1: H071 = 1000 gives 200, and other
                    ' classes get 0 unless 入力フラグ３ keeps the stored value. So class 1 splits into
                    ' 700/500/200, class 2 into 600/400/0, and any other class into 500/300/0.
                    H080_23 = If(_基様式選択表年度 = 1, 0, If(dsReader("tb1_入力フラグ３") = 1, dsReader("tb1_H080"), If(H041_23 = 1, String.Format("{0:0}", cm.Round(H071_23 * 2 / 10, 0, 2)), 0))) 'Ｙ22.2
                    ' H081, H081A and H081B follow the H071 scheme: they keep the stored value
                    ' unless the selector is 1, and each is then split by the same 7/5/2, 6/4/0 or
                    ' 5/3/0 tenths chosen by H041_23.
                    H081_23 = If(_基様式選択表年度 = 1, 0, dsReader("tb1_H081")) 'Ｙ22
                    ' Example: H081 = 250 with H041 = 2 gives 250*6/10 = 150 for H088 before
                    ' cm.Round.
                    Dim vH088_1 As Object = If(_基様式選択表年度 = 1, 0 _
                    , If(dsReader("tb1_入力フラグ３") = 1, dsReader("tb1_H088"), If(H041_23 = 1, String.Format("{0:0}", cm.Round(H081_23 * 7 / 10, 0, 2)) _
                    , If(H041_23 = 2, String.Format("{0:0}", cm.Round(H081_23 * 6 / 10, 0, 2)) _
                    , String.Format("{0:0}", cm.Round(H081_23 * 5 / 10, 0, 2))))))
                    H088_23 = CType(vH088_1, Decimal) 'Ｙ22.2
                    Dim vH089_1 As Object = If(_基様式選択表年度 = 1, 0 _
                    , If(dsReader("tb1_入力フラグ３") = 1, dsReader("tb1_H089"), If(H041_23 = 1, String.Format("{0:0}", cm.Round(H081_23 * 5 / 10, 0, 2)) _
                     , If(H041_23 = 2, String.Format("{0:0}", cm.Round(H081_23 * 4 / 10, 0, 2)) _
                    , String.Format("{0:0}", cm.Round(H081_23 * 3 / 10, 0, 2))))))
                    H089_23 = CType(vH089_1, Decimal) 'Ｙ22.2
                    H090_23 = If(_基様式選択表年度 = 1, 0, If(dsReader("tb1_入力フラグ３") = 1, dsReader("tb1_H090"), If(H041_23 = 1, String.Format("{0:0}", cm.Round(H081_23 * 2 / 10, 0, 2)), 0))) 'Ｙ22.2
                    ' The same three-way split applied to H081A, feeding H088A–H090A.
                    H081A_23 = If(_基様式選択表年度 = 1, 0, dsReader("tb1_H081A")) 'Ｙ22
                    Dim vH088A_1 As Object = If(_基様式選択表年度 = 1, 0 _
                    , If(dsReader("tb1_入力フラグ３") = 1, dsReader("tb1_H088A"), If(H041_23 = 1, String.Format("{0:0}", cm.Round(H081A_23 * 7 / 10, 0, 2)) _
                    , If(H041_23 = 2, String.Format("{0:0}", cm.Round(H081A_23 * 6 / 10, 0, 2)) _
                    , String.Format("{0:0}", cm.Round(H081A_23 * 5 / 10, 0, 2))))))
                    H088A_23 = CType(vH088A_1, Decimal) 'Ｙ22.2
                    Dim vH089A_1 As Object = If(_基様式選択表年度 = 1, 0 _
                    , If(dsReader("tb1_入力フラグ３") = 1, dsReader("tb1_H089A"), If(H041_23 = 1, String.Format("{0:0}", cm.Round(H081A_23 * 5 / 10, 0, 2)) _
                     , If(H041_23 = 2, String.Format("{0:0}", cm.Round(H081A_23 * 4 / 10, 0, 2)) _
                    , String.Format("{0:0}", cm.Round(H081A_23 * 3 / 10, 0, 2))))))
                    H089A_23 = CType(vH089A_1, Decimal) 'Ｙ22.2
                    H090A_23 = If(_基様式選択表年度 = 1, 0, If(dsReader("tb1_入力フラグ３") = 1, dsReader("tb1_H090A"), If(H041_23 = 1, String.Format("{0:0}", cm.Round(H081A_23 * 2 / 10, 0, 2)), 0))) 'Ｙ22.2
                    ' The same split again for H081B, feeding H088B–H090B.
                    H081B_23 = If(_基様式選択表年度 = 1, 0, dsReader("tb1_H081B")) 'Ｙ22
                    Dim vH088B_1 As Object = If(_基様式選択表年度 = 1, 0 _
                    , If(dsReader("tb1_入力フラグ３") = 1, dsReader("tb1_H088B"), If(H041_23 = 1, String.Format("{0:0}", cm.Round(H081B_23 * 7 / 10, 0, 2)) _
                    , If(H041_23 = 2, String.Format("{0:0}", cm.Round(H081B_23 * 6 / 10, 0, 2)) _
                    , String.Format("{0:0}", cm.Round(H081B_23 * 5 / 10, 0, 2))))))
                    H088B_23 = CType(vH088B_1, Decimal) 'Ｙ22.2
                    Dim vH089B_1 As Object = If(_基様式選択表年度 = 1, 0 _
                    , If(dsReader("tb1_入力フラグ３") = 1, dsReader("tb1_H089B"), If(H041_23 = 1, String.Format("{0:0}", cm.Round(H081B_23 * 5 / 10, 0, 2)) _
                     , If(H041_23 = 2, String.Format("{0:0}", cm.Round(H081B_23 * 4 / 10, 0, 2)) _
                    , String.Format("{0:0}", cm.Round(H081B_23 * 3 / 10, 0, 2))))))
                    H089B_23 = CType(vH089B_1, Decimal) 'Ｙ22.2
                    H090B_23 = If(_基様式選択表年度 = 1, 0, If(dsReader("tb1_入力フラグ３") = 1, dsReader("tb1_H090B"), If(H041_23 = 1, String.Format("{0:0}", cm.Round(H081B_23 * 2 / 10, 0, 2)), 0))) 'Ｙ22.2
                    ' If 入力フラグ is 1, the stored product values are kept for this whole block.
                    ' Otherwise, with the selector at 1, they are taken from 様式22HF4/HF4N. In the
                    ' remaining case each is a share times a count, rounded through cm.Round with
                    ' third argument 0; for example, H078 = 700 and H017I = 3 gives H091 = 2100.
                    H091_23 = If(dsReader("tb1_入力フラグ") = 1, dsReader("tb1_H091"), If(_基様式選択表年度 = 1,
           Refer2("様式22HF4", "H091I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), "") +
           Refer2("様式22HF4N", "H091I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), ""),
           String.Format("{0:0}", cm.Round(H078_23 * H017I_23, 0, 0))
           )) 'Ｙ22.2
                    ' H092 pairs the first share of H081 with the H013 count.
                    H092_23 = If(dsReader("tb1_入力フラグ") = 1, dsReader("tb1_H092"), If(_基様式選択表年度 = 1,
            Refer2("様式22HF4", "H092I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), "") +
            Refer2("様式22HF4N", "H092I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), ""),
            String.Format("{0:0}", cm.Round(H088_23 * H013I_23, 0, 0))
            )) 'Ｙ22.2
                    ' The A variant pairs H088A with the value written to H013A and reads 様式22HF42
                    ' field H112I when the selector is 1.
                    H092A_23 = If(dsReader("tb1_入力フラグ") = 1, dsReader("tb1_H092A"), If(_基様式選択表年度 = 1,
           Refer2("様式22HF42", "H112I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), "") +
           Refer2("様式22HF42N", "H112I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), ""),
           String.Format("{0:0}", cm.Round(H088A_23 * H013I_2_3, 0, 0))
           )) 'Ｙ22.2
                    ' The B variant pairs H088B with the value written to H013B and reads 様式22HF43
                    ' field H172I when the selector is 1.
                    H092B_23 = If(dsReader("tb1_入力フラグ") = 1, dsReader("tb1_H092B"), If(_基様式選択表年度 = 1,
            Refer2("様式22HF43", "H172I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), "") +
            Refer2("様式22HF43N", "H172I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), ""),
            String.Format("{0:0}", cm.Round(H088B_23 * H093I_2_3, 0, 0))
            )) 'Ｙ22.2
                    ' The second-share products start here: H079 × H018 count becomes H094, and
                    ' the H089 family below becomes H095, H095A and H095B.
                    H094_23 = If(dsReader("tb1_入力フラグ") = 1, dsReader("tb1_H094"), If(_基様式選択表年度 = 1,
            Refer2("様式22HF4", "H094I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), "") +
            Refer2("様式22HF4N", "H094I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), ""),
            String.Format("{0:0}", cm.Round(H079_23 * H018I_23, 0, 0))
            )) 'Ｙ22.2
                    ' H089 × H014 count. For example, a share of 150 and a count of 4 gives 600.
                    H095_23 = If(dsReader("tb1_入力フラグ") = 1, dsReader("tb1_H095"), If(_基様式選択表年度 = 1,
            Refer2("様式22HF4", "H095I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), "") +
            Refer2("様式22HF4N", "H095I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), ""),
            String.Format("{0:0}", cm.Round(H089_23 * H014I_23, 0, 0))
            )) 'Ｙ22.2
                    H095A_23 = If(dsReader("tb1_入力フラグ") = 1, dsReader("tb1_H095A"), If(_基様式選択表年度 = 1,
           Refer2("様式22HF42", "H115I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), "") +
           Refer2("様式22HF42N", "H115I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), ""),
           String.Format("{0:0}", cm.Round(H089A_23 * H014I_2_3, 0, 0))
           )) 'Ｙ22.2
                    ' The B variant reads 様式22HF43 field H175I when the selector is 1; otherwise
                    ' it multiplies H089B by the H014B value.
                    H095B_23 = If(dsReader("tb1_入力フラグ") = 1, dsReader("tb1_H095B"), If(_基様式選択表年度 = 1,
          Refer2("様式22HF43", "H175I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), "") +
          Refer2("様式22HF43N", "H175I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), ""),
          String.Format("{0:0}", cm.Round(H089B_23 * H094I_2_3, 0, 0))
          )) 'Ｙ22.2
                    ' The third-share products start here. With a class other than 1 and no 入力フラグ３
                    ' override, the third shares are 0, so these formula results are 0.
                    H097_23 = If(dsReader("tb1_入力フラグ") = 1, dsReader("tb1_H097"), If(_基様式選択表年度 = 1,
           Refer2("様式22HF4", "H097I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), "") +
           Refer2("様式22HF4N", "H097I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), ""),
           String.Format("{0:0}", cm.Round(H080_23 * H019I_23, 0, 0))
           )) 'Ｙ22.2
                    ' H090 × H015 count, written to H098.
                    H098_23 = If(dsReader("tb1_入力フラグ") = 1, dsReader("tb1_H098"), If(_基様式選択表年度 = 1,
            Refer2("様式22HF4", "H098I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), "") +
            Refer2("様式22HF4N", "H098I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), ""),
            String.Format("{0:0}", cm.Round(H090_23 * H015I_23, 0, 0))
            )) 'Ｙ22.2
                    ' The A variant reads 様式22HF42 field H118I when the selector is 1.
                    H098A_23 = If(dsReader("tb1_入力フラグ") = 1, dsReader("tb1_H098A"), If(_基様式選択表年度 = 1,
           Refer2("様式22HF42", "H118I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), "") +
           Refer2("様式22HF42N", "H118I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), ""),
           String.Format("{0:0}", cm.Round(H090A_23 * H015I_2_3, 0, 0))
           )) 'Ｙ22.2
                    ' The B variant reads 様式22HF43 field H178I when the selector is 1.
                    H098B_23 = If(dsReader("tb1_入力フラグ") = 1, dsReader("tb1_H098B"), If(_基様式選択表年度 = 1,
           Refer2("様式22HF43", "H178I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), "") +
           Refer2("様式22HF43N", "H178I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), ""),
           String.Format("{0:0}", cm.Round(H090B_23 * H095I_2_3, 0, 0))
           )) 'Ｙ22.2
                    ' The A-series products pair the same shares with the H027–H029 counts and the
                    ' sub-group counts, reading from 様式22HF42/HF43 when the selector is 1. For
                    ' example, H078 = 700 and H027 = 2 gives A111 = 1400.
                    A111_23 = If(dsReader("tb1_入力フラグ") = 1, dsReader("tb1_A111"), If(_基様式選択表年度 = 1,
           Refer2("様式22HF42", "H131I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), "") +
           Refer2("様式22HF42N", "H131I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), ""),
           String.Format("{0:0}", cm.Round(H078_23 * H027_23, 0, 0))
           )) 'Ｙ22.2
                    ' H088 × the value written to H023.
                    A112_23 = If(dsReader("tb1_入力フラグ") = 1, dsReader("tb1_A112"), If(_基様式選択表年度 = 1,
           Refer2("様式22HF42", "H132I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), "") +
           Refer2("様式22HF42N", "H132I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), ""),
           String.Format("{0:0}", cm.Round(H088_23 * H053I_2_3, 0, 0))
           )) 'Ｙ22.2
                    ' H088A × the value written to H023A.
                    A112A_23 = If(dsReader("tb1_入力フラグ") = 1, dsReader("tb1_A112A"), If(_基様式選択表年度 = 1,
           Refer2("様式22HF42", "H152I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), "") +
           Refer2("様式22HF42N", "H152I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), ""),
           String.Format("{0:0}", cm.Round(H088A_23 * H063I_2_3, 0, 0))
           )) 'Ｙ22.2
                    ' H088B × the value written to H023B, read from 様式22HF43 field H192I when the
                    ' selector is 1.
                    A112B_23 = If(dsReader("tb1_入力フラグ") = 1, dsReader("tb1_A112B"), If(_基様式選択表年度 = 1,
        Refer2("様式22HF43", "H192I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), "") +
        Refer2("様式22HF43N", "H192I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), ""),
        String.Format("{0:0}", cm.Round(H088B_23 * H113I_2_3, 0, 0))
        )) 'Ｙ22.2
                    ' Unlike its neighbours, the N-table lookup here builds its filter from the
                    ' locals captured at the top of the row rather than from the reader.
                    A114_23 = If(dsReader("tb1_入力フラグ") = 1, dsReader("tb1_A114"), If(_基様式選択表年度 = 1,
           Refer2("様式22HF42", "H134I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), "") +
           Refer2("様式22HF42N", "H134I", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, ""),
           String.Format("{0:0}", cm.Round(H079_23 * H028_23, 0, 0))
           )) 'Ｙ22.2
                    ' H089 × the value written to H024.
                    A115_23 = If(dsReader("tb1_入力フラグ") = 1, dsReader("tb1_A115"), If(_基様式選択表年度 = 1,
           Refer2("様式22HF42", "H135I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), "") +
           Refer2("様式22HF42N", "H135I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), ""),
           String.Format("{0:0}", cm.Round(H089_23 * H054I_2_3, 0, 0))
           )) 'Ｙ22.2
                    ' H089A × the value written to H024A.
                    A115A_23 = If(dsReader("tb1_入力フラグ") = 1, dsReader("tb1_A115A"), If(_基様式選択表年度 = 1,
           Refer2("様式22HF42", "H155I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), "") +
           Refer2("様式22HF42N", "H155I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), ""),
           String.Format("{0:0}", cm.Round(H089A_23 * H064I_2_3, 0, 0))
           )) 'Ｙ22.2
                    ' H089B × the value written to H024B.
                    A115B_23 = If(dsReader("tb1_入力フラグ") = 1, dsReader("tb1_A115B"), If(_基様式選択表年度 = 1,
           Refer2("様式22HF43", "H195I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), "") +
           Refer2("様式22HF43N", "H195I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), ""),
           String.Format("{0:0}", cm.Round(H089B_23 * H114I_2_3, 0, 0))
           )) 'Ｙ22.2
                    ' H080 × H029. With a class other than 1 and no override, H080 is 0, so this
                    ' is 0.
                    A117_23 = If(dsReader("tb1_入力フラグ") = 1, dsReader("tb1_A117"), If(_基様式選択表年度 = 1,
           Refer2("様式22HF42", "H137I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), "") +
           Refer2("様式22HF42N", "H137I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), ""),
           String.Format("{0:0}", cm.Round(H080_23 * H029_23, 0, 0))
           )) 'Ｙ22.2
                    ' H090 × the value written to H025.
                    A118_23 = If(dsReader("tb1_入力フラグ") = 1, dsReader("tb1_A118"), If(_基様式選択表年度 = 1,
        Refer2("様式22HF42", "H138I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), "") +
        Refer2("様式22HF42N", "H138I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), ""),
        String.Format("{0:0}", cm.Round(H090_23 * H055I_2_3, 0, 0))
        )) 'Ｙ22.2
                    ' H090A × the value written to H025A.
                    A118A_23 = If(dsReader("tb1_入力フラグ") = 1, dsReader("tb1_A118A"), If(_基様式選択表年度 = 1,
           Refer2("様式22HF42", "H158I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), "") +
           Refer2("様式22HF42N", "H158I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), ""),
           String.Format("{0:0}", cm.Round(H090A_23 * H065I_2_3, 0, 0))
           )) 'Ｙ22.2
                    ' H090B × the value written to H025B, read from 様式22HF43 field H198I when the
                    ' selector is 1.
                    A118B_23 = If(dsReader("tb1_入力フラグ") = 1, dsReader("tb1_A118B"), If(_基様式選択表年度 = 1,
          Refer2("様式22HF43", "H198I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), "") +
          Refer2("様式22HF43N", "H198I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), ""),
          String.Format("{0:0}", cm.Round(H090B_23 * H115I_2_3, 0, 0))
          )) 'Ｙ22.2

                    ' The totals run only after every addend above is set. Each is a plain
                    ' four-term sum; for example, 2100 + 300 + 0 + 0 gives 2400 for H093. The
                    ' totals are recomputed even when 入力フラグ keeps the addends, so a stored total
                    ' is replaced by the sum of the stored addends.
                    H093_23 = H091_23 + H092_23 + H092A_23 + H092B_23 'Ｙ22.2
                    H096_23 = H094_23 + H095_23 + H095A_23 + H095B_23 'Ｙ22.2
                    H099_23 = H097_23 + H098_23 + H098A_23 + H098B_23 'Ｙ22.2
                    ' The A-series totals combine the four products of each share in the same way.
                    A113_23 = A111_23 + A112_23 + A112A_23 + A112B_23 'Ｙ22.2
                    A116_23 = A114_23 + A115_23 + A115A_23 + A115B_23 'Ｙ22.2
                    A119_23 = A117_23 + A118_23 + A118A_23 + A118B_23 'Ｙ22.2

                    ' One UPDATE is built per row, with the values inlined as text. The statement
                    ' ends with the PKSEQ filter so only the row just read is changed.
                    strSQL = "UPDATE 様式22H SET "
                    ' H011 and H012 are used nowhere else in the calculation. They become lookups
                    ' when the selector is 1 and are otherwise rewritten with their stored values.
                    strSQL += " H011 =  " & If(_基様式選択表年度 = 1,
                    Refer2("様式22HF1", "H011I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), "") +
                    Refer2("様式22HF1N", "H011I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), ""),
            dsReader("tb1_H011"))

                    strSQL += ",H012 =  " & If(_基様式選択表年度 = 1,
                    Refer2("様式22HF1", "H012I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), "") +
                    Refer2("様式22HF1N", "H012I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), ""),
            dsReader("tb1_H012"))
                    ' The three counts derived above are written as they are.
                    strSQL += ",H013 =  " & H013I_23
                    strSQL += ",H014 =  " & H014I_23
                    strSQL += ",H015 =  " & H015I_23
                    ' The subtotal columns (H016, H016A, H016B, H020, H026, H026A, H026B, H030)
                    ' take a lookup of the subtotal field when the selector is 1. Otherwise each
                    ' is the sum of the three counts just written; for example, 10 + 20 + 5 = 35.
                    strSQL += ",H016 =  " & If(_基様式選択表年度 = 1,
                    Refer2("様式22HF1", "H016I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), "") +
                    Refer2("様式22HF1N", "H016I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), ""),
            H013I_23 + H014I_23 + H015I_23)


                    ' The values from the 様式22HF12 H023I–H025I fields go to H013A–H015A.
                    strSQL += ",H013A =  " & H013I_2_3
                    strSQL += ",H014A =  " & H014I_2_3
                    strSQL += ",H015A =  " & H015I_2_3

                    strSQL += ",H016A =  " & If(_基様式選択表年度 = 1,
                    Refer2("様式22HF12", "H026I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), "") +
                    Refer2("様式22HF12N", "H026I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), ""),
            H013I_2_3 + H014I_2_3 + H015I_2_3)

                    ' The values from the 様式22HF13 H093I–H095I fields go to H013B–H015B.
                    strSQL += ",H013B =  " & H093I_2_3
                    strSQL += ",H014B =  " & H094I_2_3
                    strSQL += ",H015B =  " & H095I_2_3
                    strSQL += ",H016B =  " & If(_基様式選択表年度 = 1,
                    Refer2("様式22HF13", "H096I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), "") +
                    Refer2("様式22HF13N", "H096I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), ""),
            H093I_2_3 + H094I_2_3 + H095I_2_3)

                    ' These are the same H017–H019 values that served as multipliers for H091,
                    ' H094 and H097.
                    strSQL += ",H017 =  " & H017I_23
                    strSQL += ",H018 =  " & H018I_23
                    strSQL += ",H019 =  " & H019I_23
                    strSQL += ",H020 =  " & If(_基様式選択表年度 = 1,
                    Refer2("様式22HF1", "H020I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), "") +
                    Refer2("様式22HF1N", "H020I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), ""),
            H017I_23 + H018I_23 + H019I_23)

                    ' When the selector is 1, H022 reads only 様式22HF1.H022I, with no N-table
                    ' partner. Otherwise it is the percentage
                    ' (H056+H057)/(H056+H057+H058+H059−H060)×100, rounded through cm.Round with
                    ' third argument 1; for example, 30, 20, 25, 25 and 0 give 50/100×100 = 50. A
                    ' zero denominator writes 0 instead of dividing.
                    strSQL += ",H022 =  " & If(_基様式選択表年度 = 1,
                        Refer2("様式22HF1", "H022I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), ""),
                        If(H056I_2_3 + H057I_2_3 + H058I_2_3 + H059I_2_3 - H060I_2_3 = 0, 0, String.Format("{0:0}", cm.Round(((H056I_2_3 + H057I_2_3) / (H056I_2_3 + H057I_2_3 + H058I_2_3 + H059I_2_3 - H060I_2_3)) * 100, 0, 1))
                        ))
                    ' The class used for the shares is stored, so when 入力フラグ２ is 1 on a later run,
                    ' this value is the one kept.
                    strSQL += ",H041 =  " & H041_23
                    strSQL += ",H023 =  " & H053I_2_3
                    strSQL += ",H024 =  " & H054I_2_3
                    strSQL += ",H025 =  " & H055I_2_3
                    ' When the selector is 1, the H026 subtotal reads 様式22HF12.H056I. The same
                    ' field name is read from 様式22HF2 for H056, but it comes from a different
                    ' table.
                    strSQL += ",H026 =  " & If(_基様式選択表年度 = 1,
                    Refer2("様式22HF12", "H056I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), "") +
                    Refer2("様式22HF12N", "H056I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), ""),
            H053I_2_3 + H054I_2_3 + H055I_2_3)

                    ' The values from the 様式22HF12 H063I–H065I fields go to H023A–H025A.
                    strSQL += ",H023A =  " & H063I_2_3
                    strSQL += ",H024A =  " & H064I_2_3
                    strSQL += ",H025A =  " & H065I_2_3
                    strSQL += ",H026A =  " & If(_基様式選択表年度 = 1,
                    Refer2("様式22HF12", "H066I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), "") +
                    Refer2("様式22HF12N", "H066I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), ""),
            H063I_2_3 + H064I_2_3 + H065I_2_3)

                    ' The values from the 様式22HF13 H113I–H115I fields go to H023B–H025B.
                    strSQL += ",H023B =  " & H113I_2_3
                    strSQL += ",H024B =  " & H114I_2_3
                    strSQL += ",H025B =  " & H115I_2_3
                    strSQL += ",H026B =  " & If(_基様式選択表年度 = 1,
                    Refer2("様式22HF13", "H116I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), "") +
                    Refer2("様式22HF13N", "H116I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), ""),
            H113I_2_3 + H114I_2_3 + H115I_2_3)

                    ' The values from the 様式22HF12 H057I–H059I fields go to H027–H029.
                    strSQL += ",H027 =  " & H027_23
                    strSQL += ",H028 =  " & H028_23
                    strSQL += ",H029 =  " & H029_23
                    ' When the selector is 1, H030 reads 様式22HF12.H060I, a field name that is also
                    ' read from 様式22HF2 for H060.
                    strSQL += ",H030 =  " & If(_基様式選択表年度 = 1,
                    Refer2("様式22HF12", "H060I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), "") +
                    Refer2("様式22HF12N", "H060I", "年度 = '" & dsReader("tb1_年度") & "' And 都道府県番号 = " & dsReader("tb1_都道府県番号") & " And 保険者番号 = " & dsReader("tb1_保険者番号"), ""),
            H027_23 + H028_23 + H029_23)

                    ' These five are the H022 inputs, written back so the stored row matches the
                    ' percentage.
                    strSQL += ",H056 =  " & H056I_2_3
                    strSQL += ",H057 =  " & H057I_2_3
                    strSQL += ",H058 =  " & H058I_2_3
                    strSQL += ",H059 =  " & H059I_2_3
                    strSQL += ",H060 =  " & H060I_2_3

                    ' The shares are written exactly as derived, so with the selector at 1 the
                    ' H071–H090B columns are overwritten with 0.
                    strSQL += ",H071 =  " & H071_23
                    strSQL += ",H078 =  " & H078_23
                    strSQL += ",H079 =  " & H079_23
                    strSQL += ",H080 =  " & H080_23
                    strSQL += ",H081 =  " & H081_23
                    strSQL += ",H088 =  " & H088_23
                    strSQL += ",H089 =  " & H089_23
                    strSQL += ",H090 =  " & H090_23
                    strSQL += ",H081A =  " & H081A_23
                    strSQL += ",H088A =  " & H088A_23
                    strSQL += ",H089A =  " & H089A_23
                    strSQL += ",H090A =  " & H090A_23
                    strSQL += ",H081B =  " & H081B_23
                    strSQL += ",H088B =  " & H088B_23
                    strSQL += ",H089B =  " & H089B_23
                    strSQL += ",H090B =  " & H090B_23
                    ' The products are written as computed, or as kept when 入力フラグ is 1.
                    strSQL += ",H091 =  " & H091_23
                    strSQL += ",H092 =  " & H092_23
                    strSQL += ",H092A =  " & H092A_23
                    strSQL += ",H092B =  " & H092B_23
                    ' H093 is the four-term total of H091, H092, H092A and H092B computed after
                    ' the products.
                    strSQL += ",H093 =  " & H093_23

                    strSQL += ",H094 =  " & H094_23
                    strSQL += ",H095 =  " & H095_23
                    strSQL += ",H095A =  " & H095A_23
                    strSQL += ",H095B =  " & H095B_23
                    strSQL += ",H096 =  " & H096_23

                    strSQL += ",H097 =  " & H097_23
                    strSQL += ",H098 =  " & H098_23
                    strSQL += ",H098A =  " & H098A_23
                    strSQL += ",H098B =  " & H098B_23
                    strSQL += ",H099 =  " & H099_23
                    ' In VB, + binds tighter than &, so H100 receives the sum of the three totals
                    ' (for example, 2400 + 900 + 200 = 3500), not their text concatenation.
                    strSQL += ",H100 =  " & H093_23 + H096_23 + H099_23


                    ' The A-series products and totals follow the same column pattern as
                    ' H091–H099.
                    strSQL += ",A111 =  " & A111_23
                    strSQL += ",A112 =  " & A112_23
                    strSQL += ",A112A =  " & A112A_23
                    strSQL += ",A112B =  " & A112B_23
                    strSQL += ",A113 =  " & A113_23
                    strSQL += ",A114 =  " & A114_23
                    strSQL += ",A115 =  " & A115_23
                    strSQL += ",A115A =  " & A115A_23
                    strSQL += ",A115B =  " & A115B_23
                    strSQL += ",A116 =  " & A116_23
                    strSQL += ",A117 =  " & A117_23
                    strSQL += ",A118 =  " & A118_23
                    strSQL += ",A118A =  " & A118A_23

                    strSQL += ",A118B =  " & A118B_23
                    strSQL += ",A119 =  " & A119_23
                    ' The same precedence rule applies here: A120 is the arithmetic sum A113 +
                    ' A116 + A119.
                    strSQL += ",A120 =  " & A113_23 + A116_23 + A119_23

                    ' 省令8条 is the only text column set here. The Refer result from 算定省令.基盤 for the
                    ' row's keys is wrapped in single quotes.
                    strSQL += ",省令8条 =  '" & Refer("算定省令", "基盤", "NENDO = '" & tb1_年度 & "'" & " And " _
                     & "TCD" & " = " & tb1_都道府県番号 & " And " & "HCD" & " = " & tb1_保険者番号, "") & "'"
                    ' PKSEQ from the same reader row restricts the UPDATE to that row, and the
                    ' trailing semicolon is part of the text sent.
                    strSQL += " where PKSEQ = " & dsReader("tb1_PKSEQ") & ";"
                    ' Each row's UPDATE runs immediately, so an exception partway through the loop
                    ' leaves the earlier rows already rewritten.
                    Call db.ExecuteSql(strSQL)
                Loop
            End If

            基022更 = True
        Catch ex As Exception
            ' The method name is prefixed to the message and the original exception is kept as
            ' inner, so callers can tell which form's update failed.
            Throw New Exception("基022更 " & ex.Message, ex)
        Finally
            ' Disposing here closes the reader on both the success path and the failure path.
            If Not dsReader Is Nothing Then
                dsReader.Dispose()
            End If
        End Try
    End Function

End Class
