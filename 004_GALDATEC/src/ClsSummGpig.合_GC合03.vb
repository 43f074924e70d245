' Fills GETUC03 with monthly totals for one year, one prefecture number and one target insurer
' code, read from the class values gﾈﾝﾄﾞ, gskbn1, gskbn2, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gikbn1 and gdiv. It
' first calls cm.Data_Insert once for each month from gskbn1 to gskbn2. Next, one grouped SELECT
' sums 108 G0C columns over every GETUC03 row in that range whose HCD maps through 保険者マスタ.NEWHCD
' to gikbn1, giving one result row per nendo, tuki and tcd. Each result row then becomes an UPDATE
' that writes those sums onto the GETUC03 row whose hcd equals gikbn1. The SELECT and the UPDATEs
' run between db.BeginTransaction and db.CommitTransaction.
Imports System.Data.Odbc
Imports System.Drawing.Printing
Imports System.Runtime.CompilerServices
Imports System.Security.Cryptography
Imports System.Web
Imports System.Web.HttpContext
Imports System.Data.Entity.Core.Objects
Imports System.Web.UI.WebControls
Imports System.Web.Security
Imports Microsoft.AspNet.Identity.EntityFramework
Imports Microsoft.AspNet.Identity.Owin
Imports System.Net.Mail
Imports System.Web.UI
Imports Microsoft.AspNet.Identity

Partial Public Class ClsSummGpig
    ''' <summary>
    ''' Returns True after the commit is reached; on any failure inside the Try it throws, so a
    ''' False result never actually comes back to the caller. The month loop before the Try is not
    ''' covered by the Catch, so its exceptions propagate without the method-name prefix and without
    ''' the rollback call.
    ''' </summary>
    Public Function 合_GC合03() As Boolean
        Dim rd As OdbcDataReader = Nothing
        Dim RESULT As Boolean = False
        Dim WHERE_STR As String
        Dim UPDATE_STR As String
        Dim SELECT_STR As String
        ' wstuki1 is the moving month cursor and wstuki2 the fixed upper bound; both start as
        ' copies of the class values, so gskbn1 itself is not advanced and is reused later in the
        ' WHERE clause.
        Dim wstuki1 As String = gskbn1
        Dim wstuki2 As String = gskbn2
        ' Do ... Loop Until tests at the bottom, so the body always runs at least once: even when
        ' gskbn1 is already past gskbn2, Data_Insert is called for gskbn1. A range whose ends are
        ' three months apart gives four calls.
        Do

            ' gdiv is passed only to this call and never appears in the SQL below. Each numeric
            ' argument goes through ToString and then CInt, so a value that cannot be read as an
            ' integer throws here, before any transaction is opened.
            cm.Data_Insert("GETUC03", gﾈﾝﾄﾞ, wstuki1, CInt(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString()), CInt(gikbn1.ToString), CInt(gdiv.ToString()))

            ' DateAdd reads the string as a date, adds one calendar month and returns a Date,
            ' which is implicitly turned back into a String for wstuki1. The Loop Until test then
            ' compares two strings, so the stop decision follows text ordering, not date ordering.
            wstuki1 = DateAdd("m", 1, wstuki1)
        Loop Until wstuki1 > wstuki2

        ' The year value has any single quote doubled before it is placed inside the quoted
        ' literal, so the literal stays closed. The prefecture number is placed unquoted, which
        ' makes tcd a numeric comparison.
        WHERE_STR = " " & "where tb1.nendo = '" & Replace(CStr(gﾈﾝﾄﾞ), "'", "''") & "' and tb1.tcd = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString()
        ' The month filter is inclusive at both ends and uses the same gskbn1..gskbn2 bounds as
        ' the month loop, so it selects the months that loop walked over; the trailing "and" is
        ' completed by the correlated subquery on the next line.
        WHERE_STR = WHERE_STR & " and tb1.tuki between '" & Replace(gskbn1, "'", "''") & "' and '" & Replace(gskbn2, "'", "''") & "' and "
        ' Correlated subquery: for each GETUC03 row it looks up NEWHCD in 保険者マスタ by that row's own
        ' TCD and HCD, and only rows whose NEWHCD equals gikbn1 are summed. Rows whose HCD is not
        ' in 保険者マスタ give NULL here and are excluded. The row with hcd = gikbn1 that receives the
        ' totals is itself counted only if 保険者マスタ maps that HCD to gikbn1.
        WHERE_STR = WHERE_STR & " (select NEWHCD from 保険者マスタ where  TCD = tb1.TCD and HCD = tb1.HCD) = " & gikbn1.ToString

        ' The GROUP BY and the terminating semicolon are part of WHERE_STR, so WHERE_STR must be
        ' appended after the FROM clause. Grouping by nendo, tuki and tcd without hcd merges every
        ' matching insurer into one row per month.
        WHERE_STR = WHERE_STR & " group by nendo, tuki, tcd;"

        ' The column list has four contiguous blocks: G0C240 to G0C293 (54), G0C396 to G0C419
        ' (24), G0C462 to G0C485 (24) and G0C587 to G0C592 (6), 108 sums in all. Each alias is the
        ' column name prefixed with tb1_, and the UPDATE below reads the sums back by exactly
        ' these aliases. A column added or removed here must be matched there, or the reader
        ' lookup fails.
        SELECT_STR = "select "
        SELECT_STR = SELECT_STR & " NENDO"
        SELECT_STR = SELECT_STR & ",TUKI"
        SELECT_STR = SELECT_STR & ",TCD"
        SELECT_STR = SELECT_STR & ",sum(G0C240) as tb1_G0C240"
        SELECT_STR = SELECT_STR & ",sum(G0C241) as tb1_G0C241"
        SELECT_STR = SELECT_STR & ",sum(G0C242) as tb1_G0C242"
        SELECT_STR = SELECT_STR & ",sum(G0C243) as tb1_G0C243"
        SELECT_STR = SELECT_STR & ",sum(G0C244) as tb1_G0C244"
        SELECT_STR = SELECT_STR & ",sum(G0C245) as tb1_G0C245"
        SELECT_STR = SELECT_STR & ",sum(G0C246) as tb1_G0C246"
        SELECT_STR = SELECT_STR & ",sum(G0C247) as tb1_G0C247"
        SELECT_STR = SELECT_STR & ",sum(G0C248) as tb1_G0C248"
        SELECT_STR = SELECT_STR & ",sum(G0C249) as tb1_G0C249"
        SELECT_STR = SELECT_STR & ",sum(G0C250) as tb1_G0C250"
        SELECT_STR = SELECT_STR & ",sum(G0C251) as tb1_G0C251"
        SELECT_STR = SELECT_STR & ",sum(G0C252) as tb1_G0C252"
        SELECT_STR = SELECT_STR & ",sum(G0C253) as tb1_G0C253"
        SELECT_STR = SELECT_STR & ",sum(G0C254) as tb1_G0C254"
        SELECT_STR = SELECT_STR & ",sum(G0C255) as tb1_G0C255"
        SELECT_STR = SELECT_STR & ",sum(G0C256) as tb1_G0C256"
        SELECT_STR = SELECT_STR & ",sum(G0C257) as tb1_G0C257"
        SELECT_STR = SELECT_STR & ",sum(G0C258) as tb1_G0C258"
        SELECT_STR = SELECT_STR & ",sum(G0C259) as tb1_G0C259"
        SELECT_STR = SELECT_STR & ",sum(G0C260) as tb1_G0C260"
        SELECT_STR = SELECT_STR & ",sum(G0C261) as tb1_G0C261"
        SELECT_STR = SELECT_STR & ",sum(G0C262) as tb1_G0C262"
        SELECT_STR = SELECT_STR & ",sum(G0C263) as tb1_G0C263"
        SELECT_STR = SELECT_STR & ",sum(G0C264) as tb1_G0C264"
        SELECT_STR = SELECT_STR & ",sum(G0C265) as tb1_G0C265"
        SELECT_STR = SELECT_STR & ",sum(G0C266) as tb1_G0C266"
        SELECT_STR = SELECT_STR & ",sum(G0C267) as tb1_G0C267"
        SELECT_STR = SELECT_STR & ",sum(G0C268) as tb1_G0C268"
        SELECT_STR = SELECT_STR & ",sum(G0C269) as tb1_G0C269"
        SELECT_STR = SELECT_STR & ",sum(G0C270) as tb1_G0C270"
        SELECT_STR = SELECT_STR & ",sum(G0C271) as tb1_G0C271"
        SELECT_STR = SELECT_STR & ",sum(G0C272) as tb1_G0C272"
        SELECT_STR = SELECT_STR & ",sum(G0C273) as tb1_G0C273"
        SELECT_STR = SELECT_STR & ",sum(G0C274) as tb1_G0C274"
        SELECT_STR = SELECT_STR & ",sum(G0C275) as tb1_G0C275"
        SELECT_STR = SELECT_STR & ",sum(G0C276) as tb1_G0C276"
        SELECT_STR = SELECT_STR & ",sum(G0C277) as tb1_G0C277"
        SELECT_STR = SELECT_STR & ",sum(G0C278) as tb1_G0C278"
        SELECT_STR = SELECT_STR & ",sum(G0C279) as tb1_G0C279"
        SELECT_STR = SELECT_STR & ",sum(G0C280) as tb1_G0C280"
        SELECT_STR = SELECT_STR & ",sum(G0C281) as tb1_G0C281"
        SELECT_STR = SELECT_STR & ",sum(G0C282) as tb1_G0C282"
        SELECT_STR = SELECT_STR & ",sum(G0C283) as tb1_G0C283"
        SELECT_STR = SELECT_STR & ",sum(G0C284) as tb1_G0C284"
        SELECT_STR = SELECT_STR & ",sum(G0C285) as tb1_G0C285"
        SELECT_STR = SELECT_STR & ",sum(G0C286) as tb1_G0C286"
        SELECT_STR = SELECT_STR & ",sum(G0C287) as tb1_G0C287"
        SELECT_STR = SELECT_STR & ",sum(G0C288) as tb1_G0C288"
        SELECT_STR = SELECT_STR & ",sum(G0C289) as tb1_G0C289"
        SELECT_STR = SELECT_STR & ",sum(G0C290) as tb1_G0C290"
        SELECT_STR = SELECT_STR & ",sum(G0C291) as tb1_G0C291"
        SELECT_STR = SELECT_STR & ",sum(G0C292) as tb1_G0C292"
        SELECT_STR = SELECT_STR & ",sum(G0C293) as tb1_G0C293"
        SELECT_STR = SELECT_STR & ",sum(G0C396) as tb1_G0C396"
        SELECT_STR = SELECT_STR & ",sum(G0C397) as tb1_G0C397"
        SELECT_STR = SELECT_STR & ",sum(G0C398) as tb1_G0C398"
        SELECT_STR = SELECT_STR & ",sum(G0C399) as tb1_G0C399"
        SELECT_STR = SELECT_STR & ",sum(G0C400) as tb1_G0C400"
        SELECT_STR = SELECT_STR & ",sum(G0C401) as tb1_G0C401"
        SELECT_STR = SELECT_STR & ",sum(G0C402) as tb1_G0C402"
        SELECT_STR = SELECT_STR & ",sum(G0C403) as tb1_G0C403"
        SELECT_STR = SELECT_STR & ",sum(G0C404) as tb1_G0C404"
        SELECT_STR = SELECT_STR & ",sum(G0C405) as tb1_G0C405"
        SELECT_STR = SELECT_STR & ",sum(G0C406) as tb1_G0C406"
        SELECT_STR = SELECT_STR & ",sum(G0C407) as tb1_G0C407"
        SELECT_STR = SELECT_STR & ",sum(G0C408) as tb1_G0C408"
        SELECT_STR = SELECT_STR & ",sum(G0C409) as tb1_G0C409"
        SELECT_STR = SELECT_STR & ",sum(G0C410) as tb1_G0C410"
        SELECT_STR = SELECT_STR & ",sum(G0C411) as tb1_G0C411"
        SELECT_STR = SELECT_STR & ",sum(G0C412) as tb1_G0C412"
        SELECT_STR = SELECT_STR & ",sum(G0C413) as tb1_G0C413"
        SELECT_STR = SELECT_STR & ",sum(G0C414) as tb1_G0C414"
        SELECT_STR = SELECT_STR & ",sum(G0C415) as tb1_G0C415"
        SELECT_STR = SELECT_STR & ",sum(G0C416) as tb1_G0C416"
        SELECT_STR = SELECT_STR & ",sum(G0C417) as tb1_G0C417"
        SELECT_STR = SELECT_STR & ",sum(G0C418) as tb1_G0C418"
        SELECT_STR = SELECT_STR & ",sum(G0C419) as tb1_G0C419"
        SELECT_STR = SELECT_STR & ",sum(G0C462) as tb1_G0C462"
        SELECT_STR = SELECT_STR & ",sum(G0C463) as tb1_G0C463"
        SELECT_STR = SELECT_STR & ",sum(G0C464) as tb1_G0C464"
        SELECT_STR = SELECT_STR & ",sum(G0C465) as tb1_G0C465"
        SELECT_STR = SELECT_STR & ",sum(G0C466) as tb1_G0C466"
        SELECT_STR = SELECT_STR & ",sum(G0C467) as tb1_G0C467"
        SELECT_STR = SELECT_STR & ",sum(G0C468) as tb1_G0C468"
        SELECT_STR = SELECT_STR & ",sum(G0C469) as tb1_G0C469"
        SELECT_STR = SELECT_STR & ",sum(G0C470) as tb1_G0C470"
        SELECT_STR = SELECT_STR & ",sum(G0C471) as tb1_G0C471"
        SELECT_STR = SELECT_STR & ",sum(G0C472) as tb1_G0C472"
        SELECT_STR = SELECT_STR & ",sum(G0C473) as tb1_G0C473"
        SELECT_STR = SELECT_STR & ",sum(G0C474) as tb1_G0C474"
        SELECT_STR = SELECT_STR & ",sum(G0C475) as tb1_G0C475"
        SELECT_STR = SELECT_STR & ",sum(G0C476) as tb1_G0C476"
        SELECT_STR = SELECT_STR & ",sum(G0C477) as tb1_G0C477"
        SELECT_STR = SELECT_STR & ",sum(G0C478) as tb1_G0C478"
        SELECT_STR = SELECT_STR & ",sum(G0C479) as tb1_G0C479"
        SELECT_STR = SELECT_STR & ",sum(G0C480) as tb1_G0C480"
        SELECT_STR = SELECT_STR & ",sum(G0C481) as tb1_G0C481"
        SELECT_STR = SELECT_STR & ",sum(G0C482) as tb1_G0C482"
        SELECT_STR = SELECT_STR & ",sum(G0C483) as tb1_G0C483"
        SELECT_STR = SELECT_STR & ",sum(G0C484) as tb1_G0C484"
        SELECT_STR = SELECT_STR & ",sum(G0C485) as tb1_G0C485"
        SELECT_STR = SELECT_STR & ",sum(G0C587) as tb1_G0C587"
        SELECT_STR = SELECT_STR & ",sum(G0C588) as tb1_G0C588"
        SELECT_STR = SELECT_STR & ",sum(G0C589) as tb1_G0C589"
        SELECT_STR = SELECT_STR & ",sum(G0C590) as tb1_G0C590"
        SELECT_STR = SELECT_STR & ",sum(G0C591) as tb1_G0C591"
        SELECT_STR = SELECT_STR & ",sum(G0C592) as tb1_G0C592"
        ' The alias tb1 is required because the correlated subquery in WHERE_STR refers to tb1.TCD
        ' and tb1.HCD.
        SELECT_STR = SELECT_STR & " from GETUC03 as tb1"
        SELECT_STR = SELECT_STR & WHERE_STR
        Try
            ' The grouped read and every UPDATE happen between BeginTransaction and
            ' CommitTransaction. Any exception inside the Try skips the commit and goes to the
            ' Catch.
            db.BeginTransaction()
            ' The result is used as an OdbcDataReader and stays open while the UPDATEs in the loop
            ' are issued, so each UPDATE is sent while the grouped result is still being read.
            rd = db.ExecuteSql2(SELECT_STR, -1)
            ' When no GETUC03 rows match, the loop is skipped, CommitTransaction is still called
            ' and the function returns True with nothing updated.
            If rd.HasRows Then
                While rd.Read
                    ' WHERE_STR is reused for the UPDATE target. Overwriting it is harmless
                    ' because SELECT_STR already holds its own copy of the earlier text. nendo and
                    ' tuki come back from the reader and are quoted again here without quote
                    ' doubling.
                    WHERE_STR = " where nendo = '" & rd("nendo") & "'" & " and tuki =  " & "'" & rd("tuki") & "'"

                    ' The target row is chosen by hcd = gikbn1, the same code the subquery
                    ' compared NEWHCD against. The sums from several source insurers therefore
                    ' land on the single row that carries the target code for that nendo, tuki and
                    ' tcd. If that row does not exist, the UPDATE affects nothing and no error is
                    ' raised.
                    WHERE_STR = WHERE_STR & " and tcd = " & rd("tcd") & " and hcd = " & gikbn1.ToString

                    ' One UPDATE is built per grouped row. It sets each of the 108 columns to the
                    ' sum read by its tb1_ alias, in the same block order as the SELECT list, and
                    ' each value is concatenated as text into the statement.
                    UPDATE_STR = "update GETUC03 set "
                    UPDATE_STR = UPDATE_STR & " G0C240 = " & rd("tb1_G0C240")
                    UPDATE_STR = UPDATE_STR & ",G0C241 = " & rd("tb1_G0C241")
                    UPDATE_STR = UPDATE_STR & ",G0C242 = " & rd("tb1_G0C242")
                    UPDATE_STR = UPDATE_STR & ",G0C243 = " & rd("tb1_G0C243")
                    UPDATE_STR = UPDATE_STR & ",G0C244 = " & rd("tb1_G0C244")
                    UPDATE_STR = UPDATE_STR & ",G0C245 = " & rd("tb1_G0C245")
                    UPDATE_STR = UPDATE_STR & ",G0C246 = " & rd("tb1_G0C246")
                    UPDATE_STR = UPDATE_STR & ",G0C247 = " & rd("tb1_G0C247")
                    UPDATE_STR = UPDATE_STR & ",G0C248 = " & rd("tb1_G0C248")
                    UPDATE_STR = UPDATE_STR & ",G0C249 = " & rd("tb1_G0C249")
                    UPDATE_STR = UPDATE_STR & ",G0C250 = " & rd("tb1_G0C250")
                    UPDATE_STR = UPDATE_STR & ",G0C251 = " & rd("tb1_G0C251")
                    UPDATE_STR = UPDATE_STR & ",G0C252 = " & rd("tb1_G0C252")
                    UPDATE_STR = UPDATE_STR & ",G0C253 = " & rd("tb1_G0C253")
                    UPDATE_STR = UPDATE_STR & ",G0C254 = " & rd("tb1_G0C254")
                    UPDATE_STR = UPDATE_STR & ",G0C255 = " & rd("tb1_G0C255")
                    UPDATE_STR = UPDATE_STR & ",G0C256 = " & rd("tb1_G0C256")
                    UPDATE_STR = UPDATE_STR & ",G0C257 = " & rd("tb1_G0C257")
                    UPDATE_STR = UPDATE_STR & ",G0C258 = " & rd("tb1_G0C258")
                    UPDATE_STR = UPDATE_STR & ",G0C259 = " & rd("tb1_G0C259")
                    UPDATE_STR = UPDATE_STR & ",G0C260 = " & rd("tb1_G0C260")
                    UPDATE_STR = UPDATE_STR & ",G0C261 = " & rd("tb1_G0C261")
                    UPDATE_STR = UPDATE_STR & ",G0C262 = " & rd("tb1_G0C262")
                    UPDATE_STR = UPDATE_STR & ",G0C263 = " & rd("tb1_G0C263")
                    UPDATE_STR = UPDATE_STR & ",G0C264 = " & rd("tb1_G0C264")
                    UPDATE_STR = UPDATE_STR & ",G0C265 = " & rd("tb1_G0C265")
                    UPDATE_STR = UPDATE_STR & ",G0C266 = " & rd("tb1_G0C266")
                    UPDATE_STR = UPDATE_STR & ",G0C267 = " & rd("tb1_G0C267")
                    UPDATE_STR = UPDATE_STR & ",G0C268 = " & rd("tb1_G0C268")
                    UPDATE_STR = UPDATE_STR & ",G0C269 = " & rd("tb1_G0C269")
                    UPDATE_STR = UPDATE_STR & ",G0C270 = " & rd("tb1_G0C270")
                    UPDATE_STR = UPDATE_STR & ",G0C271 = " & rd("tb1_G0C271")
                    UPDATE_STR = UPDATE_STR & ",G0C272 = " & rd("tb1_G0C272")
                    UPDATE_STR = UPDATE_STR & ",G0C273 = " & rd("tb1_G0C273")
                    UPDATE_STR = UPDATE_STR & ",G0C274 = " & rd("tb1_G0C274")
                    UPDATE_STR = UPDATE_STR & ",G0C275 = " & rd("tb1_G0C275")
                    UPDATE_STR = UPDATE_STR & ",G0C276 = " & rd("tb1_G0C276")
                    UPDATE_STR = UPDATE_STR & ",G0C277 = " & rd("tb1_G0C277")
                    UPDATE_STR = UPDATE_STR & ",G0C278 = " & rd("tb1_G0C278")
                    UPDATE_STR = UPDATE_STR & ",G0C279 = " & rd("tb1_G0C279")
                    UPDATE_STR = UPDATE_STR & ",G0C280 = " & rd("tb1_G0C280")
                    UPDATE_STR = UPDATE_STR & ",G0C281 = " & rd("tb1_G0C281")
                    UPDATE_STR = UPDATE_STR & ",G0C282 = " & rd("tb1_G0C282")
                    UPDATE_STR = UPDATE_STR & ",G0C283 = " & rd("tb1_G0C283")
                    UPDATE_STR = UPDATE_STR & ",G0C284 = " & rd("tb1_G0C284")
                    UPDATE_STR = UPDATE_STR & ",G0C285 = " & rd("tb1_G0C285")
                    UPDATE_STR = UPDATE_STR & ",G0C286 = " & rd("tb1_G0C286")
                    UPDATE_STR = UPDATE_STR & ",G0C287 = " & rd("tb1_G0C287")
                    UPDATE_STR = UPDATE_STR & ",G0C288 = " & rd("tb1_G0C288")
                    UPDATE_STR = UPDATE_STR & ",G0C289 = " & rd("tb1_G0C289")
                    UPDATE_STR = UPDATE_STR & ",G0C290 = " & rd("tb1_G0C290")
                    UPDATE_STR = UPDATE_STR & ",G0C291 = " & rd("tb1_G0C291")
                    UPDATE_STR = UPDATE_STR & ",G0C292 = " & rd("tb1_G0C292")
                    UPDATE_STR = UPDATE_STR & ",G0C293 = " & rd("tb1_G0C293")
                    UPDATE_STR = UPDATE_STR & ",G0C396 = " & rd("tb1_G0C396")
                    UPDATE_STR = UPDATE_STR & ",G0C397 = " & rd("tb1_G0C397")
                    UPDATE_STR = UPDATE_STR & ",G0C398 = " & rd("tb1_G0C398")
                    UPDATE_STR = UPDATE_STR & ",G0C399 = " & rd("tb1_G0C399")
                    UPDATE_STR = UPDATE_STR & ",G0C400 = " & rd("tb1_G0C400")
                    UPDATE_STR = UPDATE_STR & ",G0C401 = " & rd("tb1_G0C401")
                    UPDATE_STR = UPDATE_STR & ",G0C402 = " & rd("tb1_G0C402")
                    UPDATE_STR = UPDATE_STR & ",G0C403 = " & rd("tb1_G0C403")
                    UPDATE_STR = UPDATE_STR & ",G0C404 = " & rd("tb1_G0C404")
                    UPDATE_STR = UPDATE_STR & ",G0C405 = " & rd("tb1_G0C405")
                    UPDATE_STR = UPDATE_STR & ",G0C406 = " & rd("tb1_G0C406")
                    UPDATE_STR = UPDATE_STR & ",G0C407 = " & rd("tb1_G0C407")
                    UPDATE_STR = UPDATE_STR & ",G0C408 = " & rd("tb1_G0C408")
                    UPDATE_STR = UPDATE_STR & ",G0C409 = " & rd("tb1_G0C409")
                    UPDATE_STR = UPDATE_STR & ",G0C410 = " & rd("tb1_G0C410")
                    UPDATE_STR = UPDATE_STR & ",G0C411 = " & rd("tb1_G0C411")
                    UPDATE_STR = UPDATE_STR & ",G0C412 = " & rd("tb1_G0C412")
                    UPDATE_STR = UPDATE_STR & ",G0C413 = " & rd("tb1_G0C413")
                    UPDATE_STR = UPDATE_STR & ",G0C414 = " & rd("tb1_G0C414")
                    UPDATE_STR = UPDATE_STR & ",G0C415 = " & rd("tb1_G0C415")
                    UPDATE_STR = UPDATE_STR & ",G0C416 = " & rd("tb1_G0C416")
                    UPDATE_STR = UPDATE_STR & ",G0C417 = " & rd("tb1_G0C417")
                    UPDATE_STR = UPDATE_STR & ",G0C418 = " & rd("tb1_G0C418")
                    UPDATE_STR = UPDATE_STR & ",G0C419 = " & rd("tb1_G0C419")
                    UPDATE_STR = UPDATE_STR & ",G0C462 = " & rd("tb1_G0C462")
                    UPDATE_STR = UPDATE_STR & ",G0C463 = " & rd("tb1_G0C463")
                    UPDATE_STR = UPDATE_STR & ",G0C464 = " & rd("tb1_G0C464")
                    UPDATE_STR = UPDATE_STR & ",G0C465 = " & rd("tb1_G0C465")
                    UPDATE_STR = UPDATE_STR & ",G0C466 = " & rd("tb1_G0C466")
                    UPDATE_STR = UPDATE_STR & ",G0C467 = " & rd("tb1_G0C467")
                    UPDATE_STR = UPDATE_STR & ",G0C468 = " & rd("tb1_G0C468")
                    UPDATE_STR = UPDATE_STR & ",G0C469 = " & rd("tb1_G0C469")
                    UPDATE_STR = UPDATE_STR & ",G0C470 = " & rd("tb1_G0C470")
                    UPDATE_STR = UPDATE_STR & ",G0C471 = " & rd("tb1_G0C471")
                    UPDATE_STR = UPDATE_STR & ",G0C472 = " & rd("tb1_G0C472")
                    UPDATE_STR = UPDATE_STR & ",G0C473 = " & rd("tb1_G0C473")
                    UPDATE_STR = UPDATE_STR & ",G0C474 = " & rd("tb1_G0C474")
                    UPDATE_STR = UPDATE_STR & ",G0C475 = " & rd("tb1_G0C475")
                    UPDATE_STR = UPDATE_STR & ",G0C476 = " & rd("tb1_G0C476")
                    UPDATE_STR = UPDATE_STR & ",G0C477 = " & rd("tb1_G0C477")
                    UPDATE_STR = UPDATE_STR & ",G0C478 = " & rd("tb1_G0C478")
                    UPDATE_STR = UPDATE_STR & ",G0C479 = " & rd("tb1_G0C479")
                    UPDATE_STR = UPDATE_STR & ",G0C480 = " & rd("tb1_G0C480")
                    UPDATE_STR = UPDATE_STR & ",G0C481 = " & rd("tb1_G0C481")
                    UPDATE_STR = UPDATE_STR & ",G0C482 = " & rd("tb1_G0C482")
                    UPDATE_STR = UPDATE_STR & ",G0C483 = " & rd("tb1_G0C483")
                    UPDATE_STR = UPDATE_STR & ",G0C484 = " & rd("tb1_G0C484")
                    UPDATE_STR = UPDATE_STR & ",G0C485 = " & rd("tb1_G0C485")
                    UPDATE_STR = UPDATE_STR & ",G0C587 = " & rd("tb1_G0C587")
                    UPDATE_STR = UPDATE_STR & ",G0C588 = " & rd("tb1_G0C588")
                    UPDATE_STR = UPDATE_STR & ",G0C589 = " & rd("tb1_G0C589")
                    UPDATE_STR = UPDATE_STR & ",G0C590 = " & rd("tb1_G0C590")
                    UPDATE_STR = UPDATE_STR & ",G0C591 = " & rd("tb1_G0C591")
                    UPDATE_STR = UPDATE_STR & ",G0C592 = " & rd("tb1_G0C592")
                    ' The WHERE clause is appended last so the SET list stays a single
                    ' comma-separated run beginning at G0C240.
                    UPDATE_STR = UPDATE_STR & WHERE_STR
                    ' The UPDATEs run one at a time inside the open transaction. An error on any
                    ' one of them jumps to the Catch, so the commit is never reached for that
                    ' call.
                    db.ExecuteSql(UPDATE_STR, -1)
                End While
            End If
            ' Reached only after every grouped row has been written. RESULT is set only after this
            ' call returns, so True means the commit call completed.
            db.CommitTransaction()
            RESULT = True
        Catch ex As Exception
            ' RollbackTransaction is called only when ConFlg is True. When ConFlg is False, the
            ' exception is rethrown without calling it.
            If ConFlg = True Then
                db.RollbackTransaction()
            End If
            ' The message is prefixed with the method name, and the original exception is kept as
            ' InnerException, so callers can still see the underlying ODBC or conversion error.
            Throw New Exception("合_GC合03 " & ex.Message, ex)
        Finally
            ' rd stays Nothing when the failure happens before ExecuteSql2 returns, so the check
            ' avoids a NullReferenceException inside Finally. Otherwise the reader is disposed on
            ' both the success and the failure path.
            If rd IsNot Nothing Then
                rd.Dispose()
            End If
        End Try
        ' Only the success path reaches this line, so the value returned is always True.
        Return RESULT
    End Function
End Class
