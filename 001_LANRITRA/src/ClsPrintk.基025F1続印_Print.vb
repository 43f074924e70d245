' Builds and runs the SQL query behind two report prints. Each function assembles a SELECT over
' one form table, joined to the insurer, prefecture, check-status and era (GENGO) tables, and
' passes it to PrintExec under a report name. The filters come from shared values that are set
' outside these functions: gﾈﾝﾄﾞ, gﾈﾝｹﾞﾂ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ and gikbn1. The two
' functions differ in the source table, the columns they select and the selection flag they check;
' the joins, filters and error handling are the same.
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls

Partial Public Class ClsPrintk
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Returns True when PrintExec reports success for 基025F1続印. Otherwise it falls through to End
    ''' Function and returns the Boolean default, False. Exceptions are rethrown with the report
    ''' name prepended.
    ''' </summary>
    Function 基025F1続印_Print() As Boolean
        Dim strSQL As String = ""

        '===================================================================
        'SQL作成
        '===================================================================
        strSQL = "select "
        ' Each column is aliased with its table prefix (tb1_, hm1_, tm1_, jm1_, gm1_ to gm3_).
        ' This keeps same-named columns apart in the result, such as hm1.TNM and tm1.TNM.
        strSQL += " tb1.年度 as tb1_年度"
        strSQL += ",tb1.都道府県番号 as tb1_都道府県番号"
        strSQL += ",tb1.保険者番号 as tb1_保険者番号"
        strSQL += ",tb1.省令8条 as tb1_省令8条"
        strSQL += ",tb1.A041 as tb1_A041"
        strSQL += ",tb1.A042 as tb1_A042"
        strSQL += ",tb1.A044 as tb1_A044"
        strSQL += ",tb1.A045 as tb1_A045"
        strSQL += ",tb1.A047 as tb1_A047"
        strSQL += ",tb1.A048 as tb1_A048"
        strSQL += ",tb1.A049 as tb1_A049"
        strSQL += ",tb1.A050 as tb1_A050"
        strSQL += ",tb1.A03101 as tb1_A03101"
        strSQL += ",tb1.A03102 as tb1_A03102"
        strSQL += ",tb1.A03103 as tb1_A03103"
        strSQL += ",tb1.A03104 as tb1_A03104"
        strSQL += ",tb1.A03201 as tb1_A03201"
        strSQL += ",tb1.A03202 as tb1_A03202"
        strSQL += ",tb1.A03203 as tb1_A03203"
        strSQL += ",tb1.A03204 as tb1_A03204"
        strSQL += ",tb1.A03401 as tb1_A03401"
        strSQL += ",tb1.A03402 as tb1_A03402"
        strSQL += ",tb1.A03403 as tb1_A03403"
        strSQL += ",tb1.A03404 as tb1_A03404"
        strSQL += ",tb1.A03501 as tb1_A03501"
        strSQL += ",tb1.A03502 as tb1_A03502"
        strSQL += ",tb1.A03503 as tb1_A03503"
        strSQL += ",tb1.A03504 as tb1_A03504"
        strSQL += ",tb1.A01001 as tb1_A01001"
        strSQL += ",tb1.A01002 as tb1_A01002"
        strSQL += ",tb1.A01003 as tb1_A01003"
        strSQL += ",tb1.A01004 as tb1_A01004"
        strSQL += ",tb1.A01301 as tb1_A01301"
        strSQL += ",tb1.A01302 as tb1_A01302"
        strSQL += ",tb1.A01303 as tb1_A01303"
        strSQL += ",tb1.A01304 as tb1_A01304"
        strSQL += ",tb1.A01601 as tb1_A01601"
        strSQL += ",tb1.A01602 as tb1_A01602"
        strSQL += ",tb1.A01603 as tb1_A01603"
        strSQL += ",tb1.A01604 as tb1_A01604"
        strSQL += ",tb1.A03701 as tb1_A03701"
        strSQL += ",tb1.A03702 as tb1_A03702"
        strSQL += ",tb1.A03703 as tb1_A03703"
        strSQL += ",tb1.A03704 as tb1_A03704"
        strSQL += ",tb1.A03801 as tb1_A03801"
        strSQL += ",tb1.A03802 as tb1_A03802"
        strSQL += ",tb1.A03803 as tb1_A03803"
        strSQL += ",tb1.A03804 as tb1_A03804"
        strSQL += ",tb1.A03901 as tb1_A03901"
        strSQL += ",tb1.A03902 as tb1_A03902"
        strSQL += ",tb1.A03903 as tb1_A03903"
        strSQL += ",tb1.A03904 as tb1_A03904"
        strSQL += ",tb1.A04001 as tb1_A04001"
        strSQL += ",tb1.A04002 as tb1_A04002"
        strSQL += ",tb1.A04003 as tb1_A04003"
        strSQL += ",tb1.A04004 as tb1_A04004"
        strSQL += ",tb1.A01901 as tb1_A01901"
        strSQL += ",tb1.A01902 as tb1_A01902"
        strSQL += ",tb1.A01903 as tb1_A01903"
        strSQL += ",tb1.A01904 as tb1_A01904"

        strSQL += ", hm1.TNM as hm1_TNM"
        strSQL += ", hm1.HNM as hm1_HNM"
        strSQL += ", tm1.TNM as tm1_TNM"
        ' A positive oldhcd takes precedence over hcd. The to_char mask 'FM000' zero-pads to three
        ' digits with no leading blank, so 7 becomes 007 and 123 stays 123.
        strSQL += ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"

        strSQL += ", jm1.印刷Ｆ as jm1_印刷F"
        strSQL += ", jm1.ﾁｪｯｸ日付 as jm1_ﾁｪｯｸ日付"
        ' Formats the check time as 24-hour HH:MI:SS text, so 1:05 pm is returned as 13:05:00.
        strSQL += ", to_char(jm1.ﾁｪｯｸ時間,'HH24:MI:SS') as jm1_ﾁｪｯｸ時間"
        strSQL += ", gm1.GENGO as gm1_GENGO"
        strSQL += ", gm1.SDATE as gm1_SDATE"

        strSQL += ", gm2.GENGO as gm2_GENGO"
        strSQL += ", gm2.SDATE as gm2_SDATE"

        Dim wstuki As Date
        ' VB's And binds tighter than Or, so the test reads (1 to 299) or 0 or 999. Insurer number
        ' 150, 0 or 999 moves gﾈﾝｹﾞﾂ back three months; 300 or 500 moves it back two. IIf
        ' evaluates both DateAdd calls, and its Object result is converted to Date on assignment.
        wstuki = IIf(gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999, DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ))

        strSQL += ", gm3.GENGO as gm3_GENGO"
        strSQL += ", gm3.SDATE as gm3_SDATE"

        ' Embeds wstuki as a literal stuki column using the default Date-to-string conversion, not
        ' the yyyyMMdd form used in the GENGO joins below. Its text therefore depends on the
        ' current culture.
        strSQL += ",'" & wstuki & "' as stuki"


        ' The rows come from 様式24HF1N. Every join below is a left join, so a form row still prints
        ' when any master or era row is missing; the joined columns are then null.
        strSQL += " from 様式24HF1N as tb1"

        strSQL += " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号"
        strSQL += " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号"
        ' The derived table is grouped on all seven of its columns, which collapses exact
        ' duplicate status rows. Rows that differ in any column, such as the check time, stay
        ' separate and each one repeats the form row. Only DIV 'K' rows are matched.
        strSQL += " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間 from 調状況Ｆ group by NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間) as jm1 on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.HCD=tb1.保険者番号 and jm1.DIV='K'"
        ' Each GENGO join picks the era whose SDATE to EDATE range contains the given date. gm1
        ' uses gﾈﾝﾄﾞ, gm2 uses gﾈﾝｹﾞﾂ and gm3 uses wstuki. The comparison relies on fixed-width
        ' yyyyMMdd text, whose string order matches date order.
        strSQL += " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        strSQL += " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        strSQL += " left join GENGO as gm3 on gm3.SDATE <= '" & wstuki.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & wstuki.ToString("yyyyMMdd") & "'"

        ' The year is compared against gﾈﾝﾄﾞ's default string form. With gikbn1 = 0, only insurer
        ' gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ is taken; with 1, every insurer whose SEL flag is 1; any other value
        ' matches nothing. The insurer must also have Y025FN = 1 in 基様式選択表 for that year. If a
        ' scalar subquery finds no row, it yields null and the row is dropped; if it finds several
        ' rows, the database raises an error.
        strSQL += "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "' " & " and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() & " " & " and  (( " & gikbn1.ToString() & " = 0  and  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString() & ")  or  ( " & gikbn1.ToString() & " = 1  and   (select SEL from 保険者マスタ where  TCD = tb1.都道府県番号  and  HCD = tb1.保険者番号)  = 1))  and   (select Y025FN from 基様式選択表 where  NENDO =  '" & gﾈﾝﾄﾞ & "' and  TCD = tb1.都道府県番号  and  HCD = tb1.保険者番号)  = 1"
        ' Fixes the print order as year, then prefecture, then insurer. Without it, the database
        ' may return rows in any order.
        strSQL += " ORDER BY  tb1.年度 ASC,tb1.都道府県番号 ASC,tb1.保険者番号 ASC"

        strSQL += ";"

        Try
            ' Passes the report name along with the finished SQL text. Only a True result sets the
            ' return value before leaving the function.
            If PrintExec("基025F1続印", strSQL) = True Then
                基025F1続印_Print = True
                Exit Function
            End If

        Catch ex As Exception
            ' Prefixes the report name directly onto the message, with no separator, and keeps the
            ' original exception as InnerException for the caller.
            Throw New Exception("基025F1続印" & ex.Message, ex)

        End Try

    End Function
    ''' <summary>
    ''' Prints 基025F2印 through the same flow as 基025F1続印_Print. It reads 様式24HF2 and its own column
    ''' set, and requires the Y025F selection flag instead of Y025FN. It returns True only when
    ''' PrintExec returns True, otherwise False.
    ''' </summary>
    Function 基025F2印_Print() As Boolean
        Dim strSQL As String = ""

        '===================================================================
        'SQL作成
        '===================================================================
        strSQL = "select "
        ' The column order here follows the form's groups of related items rather than numeric
        ' order; for example A014 to A016 come straight after A411 to A413.
        strSQL += " tb1.年度 as tb1_年度"
        strSQL += ",tb1.A411 as tb1_A411"
        strSQL += ",tb1.A412 as tb1_A412"
        strSQL += ",tb1.A413 as tb1_A413"
        strSQL += ",tb1.A014 as tb1_A014"
        strSQL += ",tb1.A015 as tb1_A015"
        strSQL += ",tb1.A016 as tb1_A016"
        strSQL += ",tb1.A024 as tb1_A024"
        strSQL += ",tb1.A025 as tb1_A025"
        strSQL += ",tb1.A026 as tb1_A026"
        strSQL += ",tb1.都道府県番号 as tb1_都道府県番号"
        strSQL += ",tb1.保険者番号 as tb1_保険者番号"
        strSQL += ",tb1.省令8条 as tb1_省令8条"
        strSQL += ",tb1.A431 as tb1_A431"
        strSQL += ",tb1.A432 as tb1_A432"
        strSQL += ",tb1.A433 as tb1_A433"
        strSQL += ",tb1.A054 as tb1_A054"
        strSQL += ",tb1.A056 as tb1_A056"
        strSQL += ",tb1.A421 as tb1_A421"
        strSQL += ",tb1.A422 as tb1_A422"
        strSQL += ",tb1.A423 as tb1_A423"
        strSQL += ",tb1.A034 as tb1_A034"
        strSQL += ",tb1.A044 as tb1_A044"
        strSQL += ",tb1.A045 as tb1_A045"
        strSQL += ",tb1.A035 as tb1_A035"
        strSQL += ",tb1.A036 as tb1_A036"
        strSQL += ",tb1.A046 as tb1_A046"
        strSQL += ",tb1.A471 as tb1_A471"
        strSQL += ",tb1.A472 as tb1_A472"
        strSQL += ",tb1.A473 as tb1_A473"
        strSQL += ",tb1.A064 as tb1_A064"
        strSQL += ",tb1.A065 as tb1_A065"
        strSQL += ",tb1.A066 as tb1_A066"
        strSQL += ",tb1.A074 as tb1_A074"
        strSQL += ",tb1.A075 as tb1_A075"
        strSQL += ",tb1.A076 as tb1_A076"
        strSQL += ",tb1.A491 as tb1_A491"
        strSQL += ",tb1.A492 as tb1_A492"
        strSQL += ",tb1.A493 as tb1_A493"
        strSQL += ",tb1.A104 as tb1_A104"
        strSQL += ",tb1.A106 as tb1_A106"
        strSQL += ",tb1.A481 as tb1_A481"
        strSQL += ",tb1.A482 as tb1_A482"
        strSQL += ",tb1.A483 as tb1_A483"
        strSQL += ",tb1.A084 as tb1_A084"
        strSQL += ",tb1.A094 as tb1_A094"
        strSQL += ",tb1.A095 as tb1_A095"
        strSQL += ",tb1.A085 as tb1_A085"
        strSQL += ",tb1.A086 as tb1_A086"
        strSQL += ",tb1.A096 as tb1_A096"
        strSQL += ",tb1.A441 as tb1_A441"
        strSQL += ",tb1.A442 as tb1_A442"
        strSQL += ",tb1.A443 as tb1_A443"
        strSQL += ",tb1.A114 as tb1_A114"
        strSQL += ",tb1.A115 as tb1_A115"
        strSQL += ",tb1.A116 as tb1_A116"
        strSQL += ",tb1.A124 as tb1_A124"
        strSQL += ",tb1.A125 as tb1_A125"
        strSQL += ",tb1.A126 as tb1_A126"
        strSQL += ",tb1.A461 as tb1_A461"
        strSQL += ",tb1.A462 as tb1_A462"
        strSQL += ",tb1.A463 as tb1_A463"
        strSQL += ",tb1.A154 as tb1_A154"
        strSQL += ",tb1.A156 as tb1_A156"
        strSQL += ",tb1.A451 as tb1_A451"
        strSQL += ",tb1.A452 as tb1_A452"
        strSQL += ",tb1.A453 as tb1_A453"
        strSQL += ",tb1.A134 as tb1_A134"
        strSQL += ",tb1.A144 as tb1_A144"
        strSQL += ",tb1.A145 as tb1_A145"
        strSQL += ",tb1.A135 as tb1_A135"
        strSQL += ",tb1.A136 as tb1_A136"
        strSQL += ",tb1.A146 as tb1_A146"
        strSQL += ",tb1.A164 as tb1_A164"
        strSQL += ",tb1.A165 as tb1_A165"
        strSQL += ",tb1.A166 as tb1_A166"
        strSQL += ",tb1.A174 as tb1_A174"
        strSQL += ",tb1.A175 as tb1_A175"
        strSQL += ",tb1.A176 as tb1_A176"
        strSQL += ",tb1.A184 as tb1_A184"
        strSQL += ",tb1.A185 as tb1_A185"
        strSQL += ",tb1.A186 as tb1_A186"
        strSQL += ",tb1.A194 as tb1_A194"
        strSQL += ",tb1.A195 as tb1_A195"
        strSQL += ",tb1.A196 as tb1_A196"
        strSQL += ",tb1.A204 as tb1_A204"
        strSQL += ",tb1.A214 as tb1_A214"
        strSQL += ",tb1.A215 as tb1_A215"
        strSQL += ",tb1.A205 as tb1_A205"
        strSQL += ",tb1.A206 as tb1_A206"
        strSQL += ",tb1.A216 as tb1_A216"
        strSQL += ",tb1.A224 as tb1_A224"
        strSQL += ",tb1.A234 as tb1_A234"
        strSQL += ",tb1.A235 as tb1_A235"
        strSQL += ",tb1.A225 as tb1_A225"
        strSQL += ",tb1.A226 as tb1_A226"
        strSQL += ",tb1.A236 as tb1_A236"
        strSQL += ",tb1.A244 as tb1_A244"
        strSQL += ",tb1.A254 as tb1_A254"
        strSQL += ",tb1.A255 as tb1_A255"
        strSQL += ",tb1.A245 as tb1_A245"
        strSQL += ",tb1.A246 as tb1_A246"
        strSQL += ",tb1.A256 as tb1_A256"
        strSQL += ",tb1.A264 as tb1_A264"
        strSQL += ",tb1.A274 as tb1_A274"
        strSQL += ",tb1.A275 as tb1_A275"
        strSQL += ",tb1.A265 as tb1_A265"
        strSQL += ",tb1.A266 as tb1_A266"
        strSQL += ",tb1.A276 as tb1_A276"
        strSQL += ",tb1.A284 as tb1_A284"
        strSQL += ",tb1.A285 as tb1_A285"
        strSQL += ",tb1.A286 as tb1_A286"
        strSQL += ",tb1.A294 as tb1_A294"
        strSQL += ",tb1.A295 as tb1_A295"
        strSQL += ",tb1.A296 as tb1_A296"
        strSQL += ",tb1.A304 as tb1_A304"
        strSQL += ",tb1.A305 as tb1_A305"
        strSQL += ",tb1.A306 as tb1_A306"
        strSQL += ",tb1.A314 as tb1_A314"
        strSQL += ",tb1.A315 as tb1_A315"
        strSQL += ",tb1.A316 as tb1_A316"
        strSQL += ",tb1.A324 as tb1_A324"
        strSQL += ",tb1.A325 as tb1_A325"
        strSQL += ",tb1.A326 as tb1_A326"
        strSQL += ",tb1.A334 as tb1_A334"
        strSQL += ",tb1.A335 as tb1_A335"
        strSQL += ",tb1.A336 as tb1_A336"
        strSQL += ",tb1.A501 as tb1_A501"
        strSQL += ",tb1.A502 as tb1_A502"
        strSQL += ",tb1.A503 as tb1_A503"
        strSQL += ",tb1.A344 as tb1_A344"
        strSQL += ",tb1.A345 as tb1_A345"
        strSQL += ",tb1.A346 as tb1_A346"
        strSQL += ",tb1.A354 as tb1_A354"
        strSQL += ",tb1.A355 as tb1_A355"
        strSQL += ",tb1.A356 as tb1_A356"
        strSQL += ",tb1.A521 as tb1_A521"
        strSQL += ",tb1.A522 as tb1_A522"
        strSQL += ",tb1.A523 as tb1_A523"
        strSQL += ",tb1.A444 as tb1_A444"
        strSQL += ",tb1.A446 as tb1_A446"
        strSQL += ",tb1.A511 as tb1_A511"
        strSQL += ",tb1.A512 as tb1_A512"
        strSQL += ",tb1.A513 as tb1_A513"
        strSQL += ",tb1.A404 as tb1_A404"
        strSQL += ",tb1.A414 as tb1_A414"
        strSQL += ",tb1.A415 as tb1_A415"
        strSQL += ",tb1.A405 as tb1_A405"
        strSQL += ",tb1.A406 as tb1_A406"
        strSQL += ",tb1.A416 as tb1_A416"
        strSQL += ",tb1.A374 as tb1_A374"
        strSQL += ",tb1.A384 as tb1_A384"
        strSQL += ",tb1.A385 as tb1_A385"
        strSQL += ",tb1.A375 as tb1_A375"
        strSQL += ",tb1.A376 as tb1_A376"
        strSQL += ",tb1.A386 as tb1_A386"
        strSQL += ",tb1.A424 as tb1_A424"
        strSQL += ",tb1.A434 as tb1_A434"
        strSQL += ",tb1.A435 as tb1_A435"
        strSQL += ",tb1.A425 as tb1_A425"
        strSQL += ",tb1.A426 as tb1_A426"
        strSQL += ",tb1.A436 as tb1_A436"
        strSQL += ",tb1.A364 as tb1_A364"
        strSQL += ",tb1.A365 as tb1_A365"
        strSQL += ",tb1.A366 as tb1_A366"
        strSQL += ",tb1.A394 as tb1_A394"
        strSQL += ",tb1.A395 as tb1_A395"
        strSQL += ",tb1.A396 as tb1_A396"

        strSQL += ", hm1.TNM as hm1_TNM"
        strSQL += ", hm1.HNM as hm1_HNM"
        strSQL += ", tm1.TNM as tm1_TNM"
        ' Same three-digit code as in the first report: oldhcd when it is positive, otherwise hcd,
        ' zero-padded.
        strSQL += ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"

        strSQL += ", jm1.印刷Ｆ as jm1_印刷F"
        strSQL += ", jm1.ﾁｪｯｸ日付 as jm1_ﾁｪｯｸ日付"
        strSQL += ", to_char(jm1.ﾁｪｯｸ時間,'HH24:MI:SS') as jm1_ﾁｪｯｸ時間"
        strSQL += ", gm1.GENGO as gm1_GENGO"
        strSQL += ", gm1.SDATE as gm1_SDATE"

        strSQL += ", gm2.GENGO as gm2_GENGO"
        strSQL += ", gm2.SDATE as gm2_SDATE"

        Dim wstuki As Date
        ' Same offset rule as the first report: insurers 1 to 299, 0 and 999 look three months
        ' back from gﾈﾝｹﾞﾂ, and all others look two months back.
        wstuki = IIf(gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999, DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ))

        strSQL += ", gm3.GENGO as gm3_GENGO"
        strSQL += ", gm3.SDATE as gm3_SDATE"

        ' The stuki literal uses the culture-dependent default date text, while gm3 is matched on
        ' the yyyyMMdd form of the same date.
        strSQL += ",'" & wstuki & "' as stuki"


        strSQL += " from 様式24HF2 as tb1"

        strSQL += " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号"
        strSQL += " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号"
        ' Same status join as the first report: duplicate rows are collapsed, DIV 'K' only, and a
        ' missing status row leaves the jm1 columns null.
        strSQL += " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間 from 調状況Ｆ group by NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間) as jm1 on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.HCD=tb1.保険者番号 and jm1.DIV='K'"
        strSQL += " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        strSQL += " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        strSQL += " left join GENGO as gm3 on gm3.SDATE <= '" & wstuki.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & wstuki.ToString("yyyyMMdd") & "'"

        ' Same year, prefecture and insurer filters as the first report. The only difference is
        ' that the selection-table column checked is Y025F.
        strSQL += "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "' " & " and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() & " " & " and  (( " & gikbn1.ToString() & " = 0  and  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString() & ")  or  ( " & gikbn1.ToString() & " = 1  and   (select SEL from 保険者マスタ where  TCD = tb1.都道府県番号  and  HCD = tb1.保険者番号)  = 1))  and   (select Y025F from 基様式選択表 where  NENDO =  '" & gﾈﾝﾄﾞ & "' and  TCD = tb1.都道府県番号  and  HCD = tb1.保険者番号)  = 1"
        ' The result is ordered by year, prefecture and insurer, so pages come out in that order.
        strSQL += " ORDER BY  tb1.年度 ASC,tb1.都道府県番号 ASC,tb1.保険者番号 ASC"

        strSQL += ";"

        Try
            ' The report name passed here is also the prefix used when an exception is wrapped
            ' below.
            If PrintExec("基025F2印", strSQL) = True Then
                基025F2印_Print = True
                Exit Function
            End If

        Catch ex As Exception
            ' The exception is wrapped with the 基025F2印 prefix and the original is kept as the
            ' inner exception. When PrintExec returns False, nothing is thrown and the function
            ' returns False.
            Throw New Exception("基025F2印" & ex.Message, ex)

        End Try

    End Function

End Class
