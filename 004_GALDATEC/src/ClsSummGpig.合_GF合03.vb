' Rolls up monthly figures in table GETUF03 into the row of one summary insurer code. First it
' calls cm.Data_Insert once for each month from gskbn1 to gskbn2, passing the year, prefecture
' code, target code gikbn1 and gdiv. Then it sums three ranges of columns over every row whose
' insurer maps through 保険者マスタ.NEWHCD to gikbn1, grouped by year, month and prefecture. Each
' grouped total is written back by an UPDATE to the row whose hcd equals gikbn1. The read and the
' updates share one db transaction, which begins only after the month loop.
Option Strict Off

Imports System.Math
Imports VB = Microsoft.VisualBasic

Partial Public Class ClsSummGpig

    ''' <summary>
    ''' Returns True once the updates are committed. Any failure, including one in the month loop
    ''' before the Try, reaches the caller as an exception rather than as a False result.
    ''' </summary>
    Public Function 合_GF合03() As Boolean

        ' Declared outside the Try so that the Finally block can dispose it on every path. It
        ' stays Nothing if ExecuteSql2 is never reached.
        Dim dr As System.Data.Odbc.OdbcDataReader = Nothing 'DataReader

        合_GF合03 = False

        '----------------------------------------------------------------
        '年月リスト作成
        '----------------------------------------------------------------
        Dim prm_yyyymm As String = gskbn1
        ' Do...Loop While tests at the bottom, so the body always runs at least once. When gskbn1
        ' equals gskbn2, or is even later than it, exactly one call is made, for gskbn1.
        Do
            ' The prefecture, target and div values pass through ToString and CInt. Each must hold
            ' integer text, or this throws before any transaction begins.
            Call cm.Data_Insert("GETUF03", gﾈﾝﾄﾞ, prm_yyyymm, CInt(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString), CInt(gikbn1.ToString), CInt(gdiv.ToString))
            ' With Option Strict Off, the string is converted to a date and moved one month on.
            ' The resulting Date is converted back to a string, which feeds both the next insert
            ' and the loop test. That test compares strings, not dates.
            prm_yyyymm = DateAdd("m", 1, prm_yyyymm)
        Loop While prm_yyyymm <= gskbn2

        '----------------------------------------------------------------
        '共通条件
        '----------------------------------------------------------------
        Dim wstr1 As String
        ' Shared tail of the aggregate query. nendo is quoted as a text literal, while tcd is
        ' inserted unquoted as a number.
        wstr1 = " where tb1.nendo = '" & gﾈﾝﾄﾞ & "' and tb1.tcd = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString
        ' Single quotes in the month bounds are doubled so they stay inside the literals; for
        ' example, a bound O'X becomes 'O''X'. BETWEEN includes both bounds.
        wstr1 = wstr1 & " and tb1.tuki between " & "'" & "" & Replace(gskbn1, "'", "''") & "'" & " and " & "'" & "" & Replace(gskbn2, "'", "''") & "'" & " and "
        ' A correlated subquery keeps a row only when the master entry for that row's own TCD and
        ' HCD has NEWHCD equal to gikbn1. A row with no master entry gets NULL from the subquery,
        ' so the comparison is not true and the row is left out.
        wstr1 = wstr1 & " (select NEWHCD from 保険者マスタ where  TCD = tb1.TCD and HCD = tb1.HCD) = " & gikbn1.ToString
        ' The GROUP BY and the closing semicolon sit in this clause, so wstr1 must be appended
        ' after the select list and FROM, as below. The result has one row per year, month and
        ' prefecture.
        wstr1 = wstr1 & " group by nendo, tuki, tcd;"

        '----------------------------------------------------------------
        'クエリ作成
        '----------------------------------------------------------------
        Dim wstr2 As String = "select "
        ' The grouping columns NENDO, TUKI and TCD are selected so that each update below can
        ' target the same year, month and prefecture.
        wstr2 = wstr2 & " NENDO"
        wstr2 = wstr2 & ",TUKI"
        wstr2 = wstr2 & ",TCD"
        ' Each sum gets a tb1_ alias, and the update loop reads the totals back by those alias
        ' names. A column added here needs a matching SET line that reads the same alias.
        wstr2 = wstr2 & ",sum(G0F270) as tb1_G0F270"
        wstr2 = wstr2 & ",sum(G0F271) as tb1_G0F271"
        wstr2 = wstr2 & ",sum(G0F272) as tb1_G0F272"
        wstr2 = wstr2 & ",sum(G0F273) as tb1_G0F273"
        wstr2 = wstr2 & ",sum(G0F274) as tb1_G0F274"
        wstr2 = wstr2 & ",sum(G0F275) as tb1_G0F275"
        wstr2 = wstr2 & ",sum(G0F276) as tb1_G0F276"
        wstr2 = wstr2 & ",sum(G0F277) as tb1_G0F277"
        wstr2 = wstr2 & ",sum(G0F278) as tb1_G0F278"
        wstr2 = wstr2 & ",sum(G0F279) as tb1_G0F279"
        wstr2 = wstr2 & ",sum(G0F280) as tb1_G0F280"
        wstr2 = wstr2 & ",sum(G0F281) as tb1_G0F281"
        wstr2 = wstr2 & ",sum(G0F282) as tb1_G0F282"
        wstr2 = wstr2 & ",sum(G0F283) as tb1_G0F283"
        wstr2 = wstr2 & ",sum(G0F284) as tb1_G0F284"
        wstr2 = wstr2 & ",sum(G0F285) as tb1_G0F285"
        wstr2 = wstr2 & ",sum(G0F286) as tb1_G0F286"
        wstr2 = wstr2 & ",sum(G0F287) as tb1_G0F287"
        wstr2 = wstr2 & ",sum(G0F288) as tb1_G0F288"
        wstr2 = wstr2 & ",sum(G0F289) as tb1_G0F289"
        wstr2 = wstr2 & ",sum(G0F290) as tb1_G0F290"
        wstr2 = wstr2 & ",sum(G0F291) as tb1_G0F291"
        wstr2 = wstr2 & ",sum(G0F292) as tb1_G0F292"
        wstr2 = wstr2 & ",sum(G0F293) as tb1_G0F293"
        wstr2 = wstr2 & ",sum(G0F294) as tb1_G0F294"
        wstr2 = wstr2 & ",sum(G0F295) as tb1_G0F295"
        wstr2 = wstr2 & ",sum(G0F296) as tb1_G0F296"
        wstr2 = wstr2 & ",sum(G0F297) as tb1_G0F297"
        wstr2 = wstr2 & ",sum(G0F298) as tb1_G0F298"
        wstr2 = wstr2 & ",sum(G0F299) as tb1_G0F299"
        wstr2 = wstr2 & ",sum(G0F300) as tb1_G0F300"
        wstr2 = wstr2 & ",sum(G0F301) as tb1_G0F301"
        wstr2 = wstr2 & ",sum(G0F302) as tb1_G0F302"
        wstr2 = wstr2 & ",sum(G0F303) as tb1_G0F303"
        wstr2 = wstr2 & ",sum(G0F304) as tb1_G0F304"
        wstr2 = wstr2 & ",sum(G0F305) as tb1_G0F305"
        wstr2 = wstr2 & ",sum(G0F306) as tb1_G0F306"
        wstr2 = wstr2 & ",sum(G0F307) as tb1_G0F307"
        wstr2 = wstr2 & ",sum(G0F308) as tb1_G0F308"
        wstr2 = wstr2 & ",sum(G0F309) as tb1_G0F309"
        wstr2 = wstr2 & ",sum(G0F310) as tb1_G0F310"
        wstr2 = wstr2 & ",sum(G0F311) as tb1_G0F311"
        wstr2 = wstr2 & ",sum(G0F312) as tb1_G0F312"
        wstr2 = wstr2 & ",sum(G0F313) as tb1_G0F313"
        wstr2 = wstr2 & ",sum(G0F314) as tb1_G0F314"
        wstr2 = wstr2 & ",sum(G0F315) as tb1_G0F315"
        wstr2 = wstr2 & ",sum(G0F316) as tb1_G0F316"
        wstr2 = wstr2 & ",sum(G0F317) as tb1_G0F317"
        wstr2 = wstr2 & ",sum(G0F318) as tb1_G0F318"
        wstr2 = wstr2 & ",sum(G0F319) as tb1_G0F319"
        wstr2 = wstr2 & ",sum(G0F320) as tb1_G0F320"
        wstr2 = wstr2 & ",sum(G0F321) as tb1_G0F321"
        wstr2 = wstr2 & ",sum(G0F322) as tb1_G0F322"
        wstr2 = wstr2 & ",sum(G0F323) as tb1_G0F323"
        ' Second summed range, G0F426 to G0F449. Columns G0F324 to G0F425 are neither summed nor
        ' updated.
        wstr2 = wstr2 & ",sum(G0F426) as tb1_G0F426"
        wstr2 = wstr2 & ",sum(G0F427) as tb1_G0F427"
        wstr2 = wstr2 & ",sum(G0F428) as tb1_G0F428"
        wstr2 = wstr2 & ",sum(G0F429) as tb1_G0F429"
        wstr2 = wstr2 & ",sum(G0F430) as tb1_G0F430"
        wstr2 = wstr2 & ",sum(G0F431) as tb1_G0F431"
        wstr2 = wstr2 & ",sum(G0F432) as tb1_G0F432"
        wstr2 = wstr2 & ",sum(G0F433) as tb1_G0F433"
        wstr2 = wstr2 & ",sum(G0F434) as tb1_G0F434"
        wstr2 = wstr2 & ",sum(G0F435) as tb1_G0F435"
        wstr2 = wstr2 & ",sum(G0F436) as tb1_G0F436"
        wstr2 = wstr2 & ",sum(G0F437) as tb1_G0F437"
        wstr2 = wstr2 & ",sum(G0F438) as tb1_G0F438"
        wstr2 = wstr2 & ",sum(G0F439) as tb1_G0F439"
        wstr2 = wstr2 & ",sum(G0F440) as tb1_G0F440"
        wstr2 = wstr2 & ",sum(G0F441) as tb1_G0F441"
        wstr2 = wstr2 & ",sum(G0F442) as tb1_G0F442"
        wstr2 = wstr2 & ",sum(G0F443) as tb1_G0F443"
        wstr2 = wstr2 & ",sum(G0F444) as tb1_G0F444"
        wstr2 = wstr2 & ",sum(G0F445) as tb1_G0F445"
        wstr2 = wstr2 & ",sum(G0F446) as tb1_G0F446"
        wstr2 = wstr2 & ",sum(G0F447) as tb1_G0F447"
        wstr2 = wstr2 & ",sum(G0F448) as tb1_G0F448"
        wstr2 = wstr2 & ",sum(G0F449) as tb1_G0F449"
        ' Third summed range, G0F492 to G0F515. Columns G0F450 to G0F491 are skipped as well.
        wstr2 = wstr2 & ",sum(G0F492) as tb1_G0F492"
        wstr2 = wstr2 & ",sum(G0F493) as tb1_G0F493"
        wstr2 = wstr2 & ",sum(G0F494) as tb1_G0F494"
        wstr2 = wstr2 & ",sum(G0F495) as tb1_G0F495"
        wstr2 = wstr2 & ",sum(G0F496) as tb1_G0F496"
        wstr2 = wstr2 & ",sum(G0F497) as tb1_G0F497"
        wstr2 = wstr2 & ",sum(G0F498) as tb1_G0F498"
        wstr2 = wstr2 & ",sum(G0F499) as tb1_G0F499"
        wstr2 = wstr2 & ",sum(G0F500) as tb1_G0F500"
        wstr2 = wstr2 & ",sum(G0F501) as tb1_G0F501"
        wstr2 = wstr2 & ",sum(G0F502) as tb1_G0F502"
        wstr2 = wstr2 & ",sum(G0F503) as tb1_G0F503"
        wstr2 = wstr2 & ",sum(G0F504) as tb1_G0F504"
        wstr2 = wstr2 & ",sum(G0F505) as tb1_G0F505"
        wstr2 = wstr2 & ",sum(G0F506) as tb1_G0F506"
        wstr2 = wstr2 & ",sum(G0F507) as tb1_G0F507"
        wstr2 = wstr2 & ",sum(G0F508) as tb1_G0F508"
        wstr2 = wstr2 & ",sum(G0F509) as tb1_G0F509"
        wstr2 = wstr2 & ",sum(G0F510) as tb1_G0F510"
        wstr2 = wstr2 & ",sum(G0F511) as tb1_G0F511"
        wstr2 = wstr2 & ",sum(G0F512) as tb1_G0F512"
        wstr2 = wstr2 & ",sum(G0F513) as tb1_G0F513"
        wstr2 = wstr2 & ",sum(G0F514) as tb1_G0F514"
        wstr2 = wstr2 & ",sum(G0F515) as tb1_G0F515"
        ' The alias tb1 is required, because the subquery in wstr1 refers to tb1.TCD and tb1.HCD.
        wstr2 = wstr2 & " from GETUF03 as tb1"
        wstr2 = wstr2 & wstr1

        Try

            ' The transaction starts after the month loop, so the earlier cm.Data_Insert calls are
            ' not part of what is committed or rolled back here.
            db.BeginTransaction()
            ' Each UPDATE below is issued through db while this reader is still open and
            ' positioned on its grouped row.
            dr = db.ExecuteSql2(wstr2)

            ' With no matching rows, no update runs, yet the empty transaction is still committed
            ' and True is returned.
            If dr.HasRows Then
                Dim str As String
                Dim wstr3 As String
                While dr.Read()
                    ' The target row is picked from the grouped row's own keys. nendo and tuki are
                    ' quoted and tcd is not.
                    wstr3 = " where nendo = '" & dr("nendo") & "'" & " and tuki =  " & "'" & dr("tuki") & "'"
                    ' hcd is fixed to gikbn1, so the totals land on the summary insurer's own row.
                    ' For example, a group with nendo N, tuki T and tcd 13 yields "where nendo =
                    ' 'N' and tuki = 'T' and tcd = 13 and hcd = " followed by gikbn1.
                    wstr3 = wstr3 & " and tcd = " & dr("tcd") & " and hcd = " & gikbn1.ToString
                    str = "update GETUF03 set "
                    ' Each total is concatenated as unquoted text, so the value goes into the SQL
                    ' exactly as the reader's value converts to a string.
                    str = str & " G0F270 = " & dr("tb1_G0F270")
                    str = str & ",G0F271 = " & dr("tb1_G0F271")
                    str = str & ",G0F272 = " & dr("tb1_G0F272")
                    str = str & ",G0F273 = " & dr("tb1_G0F273")
                    str = str & ",G0F274 = " & dr("tb1_G0F274")
                    str = str & ",G0F275 = " & dr("tb1_G0F275")
                    str = str & ",G0F276 = " & dr("tb1_G0F276")
                    str = str & ",G0F277 = " & dr("tb1_G0F277")
                    str = str & ",G0F278 = " & dr("tb1_G0F278")
                    str = str & ",G0F279 = " & dr("tb1_G0F279")
                    str = str & ",G0F280 = " & dr("tb1_G0F280")
                    str = str & ",G0F281 = " & dr("tb1_G0F281")
                    str = str & ",G0F282 = " & dr("tb1_G0F282")
                    str = str & ",G0F283 = " & dr("tb1_G0F283")
                    str = str & ",G0F284 = " & dr("tb1_G0F284")
                    str = str & ",G0F285 = " & dr("tb1_G0F285")
                    str = str & ",G0F286 = " & dr("tb1_G0F286")
                    str = str & ",G0F287 = " & dr("tb1_G0F287")
                    str = str & ",G0F288 = " & dr("tb1_G0F288")
                    str = str & ",G0F289 = " & dr("tb1_G0F289")
                    str = str & ",G0F290 = " & dr("tb1_G0F290")
                    str = str & ",G0F291 = " & dr("tb1_G0F291")
                    str = str & ",G0F292 = " & dr("tb1_G0F292")
                    str = str & ",G0F293 = " & dr("tb1_G0F293")
                    str = str & ",G0F294 = " & dr("tb1_G0F294")
                    str = str & ",G0F295 = " & dr("tb1_G0F295")
                    str = str & ",G0F296 = " & dr("tb1_G0F296")
                    str = str & ",G0F297 = " & dr("tb1_G0F297")
                    str = str & ",G0F298 = " & dr("tb1_G0F298")
                    str = str & ",G0F299 = " & dr("tb1_G0F299")
                    str = str & ",G0F300 = " & dr("tb1_G0F300")
                    str = str & ",G0F301 = " & dr("tb1_G0F301")
                    str = str & ",G0F302 = " & dr("tb1_G0F302")
                    str = str & ",G0F303 = " & dr("tb1_G0F303")
                    str = str & ",G0F304 = " & dr("tb1_G0F304")
                    str = str & ",G0F305 = " & dr("tb1_G0F305")
                    str = str & ",G0F306 = " & dr("tb1_G0F306")
                    str = str & ",G0F307 = " & dr("tb1_G0F307")
                    str = str & ",G0F308 = " & dr("tb1_G0F308")
                    str = str & ",G0F309 = " & dr("tb1_G0F309")
                    str = str & ",G0F310 = " & dr("tb1_G0F310")
                    str = str & ",G0F311 = " & dr("tb1_G0F311")
                    str = str & ",G0F312 = " & dr("tb1_G0F312")
                    str = str & ",G0F313 = " & dr("tb1_G0F313")
                    str = str & ",G0F314 = " & dr("tb1_G0F314")
                    str = str & ",G0F315 = " & dr("tb1_G0F315")
                    str = str & ",G0F316 = " & dr("tb1_G0F316")
                    str = str & ",G0F317 = " & dr("tb1_G0F317")
                    str = str & ",G0F318 = " & dr("tb1_G0F318")
                    str = str & ",G0F319 = " & dr("tb1_G0F319")
                    str = str & ",G0F320 = " & dr("tb1_G0F320")
                    str = str & ",G0F321 = " & dr("tb1_G0F321")
                    str = str & ",G0F322 = " & dr("tb1_G0F322")
                    str = str & ",G0F323 = " & dr("tb1_G0F323")
                    str = str & ",G0F426 = " & dr("tb1_G0F426")
                    str = str & ",G0F427 = " & dr("tb1_G0F427")
                    str = str & ",G0F428 = " & dr("tb1_G0F428")
                    str = str & ",G0F429 = " & dr("tb1_G0F429")
                    str = str & ",G0F430 = " & dr("tb1_G0F430")
                    str = str & ",G0F431 = " & dr("tb1_G0F431")
                    str = str & ",G0F432 = " & dr("tb1_G0F432")
                    str = str & ",G0F433 = " & dr("tb1_G0F433")
                    str = str & ",G0F434 = " & dr("tb1_G0F434")
                    str = str & ",G0F435 = " & dr("tb1_G0F435")
                    str = str & ",G0F436 = " & dr("tb1_G0F436")
                    str = str & ",G0F437 = " & dr("tb1_G0F437")
                    str = str & ",G0F438 = " & dr("tb1_G0F438")
                    str = str & ",G0F439 = " & dr("tb1_G0F439")
                    str = str & ",G0F440 = " & dr("tb1_G0F440")
                    str = str & ",G0F441 = " & dr("tb1_G0F441")
                    str = str & ",G0F442 = " & dr("tb1_G0F442")
                    str = str & ",G0F443 = " & dr("tb1_G0F443")
                    str = str & ",G0F444 = " & dr("tb1_G0F444")
                    str = str & ",G0F445 = " & dr("tb1_G0F445")
                    str = str & ",G0F446 = " & dr("tb1_G0F446")
                    str = str & ",G0F447 = " & dr("tb1_G0F447")
                    str = str & ",G0F448 = " & dr("tb1_G0F448")
                    str = str & ",G0F449 = " & dr("tb1_G0F449")
                    str = str & ",G0F492 = " & dr("tb1_G0F492")
                    str = str & ",G0F493 = " & dr("tb1_G0F493")
                    str = str & ",G0F494 = " & dr("tb1_G0F494")
                    str = str & ",G0F495 = " & dr("tb1_G0F495")
                    str = str & ",G0F496 = " & dr("tb1_G0F496")
                    str = str & ",G0F497 = " & dr("tb1_G0F497")
                    str = str & ",G0F498 = " & dr("tb1_G0F498")
                    str = str & ",G0F499 = " & dr("tb1_G0F499")
                    str = str & ",G0F500 = " & dr("tb1_G0F500")
                    str = str & ",G0F501 = " & dr("tb1_G0F501")
                    str = str & ",G0F502 = " & dr("tb1_G0F502")
                    str = str & ",G0F503 = " & dr("tb1_G0F503")
                    str = str & ",G0F504 = " & dr("tb1_G0F504")
                    str = str & ",G0F505 = " & dr("tb1_G0F505")
                    str = str & ",G0F506 = " & dr("tb1_G0F506")
                    str = str & ",G0F507 = " & dr("tb1_G0F507")
                    str = str & ",G0F508 = " & dr("tb1_G0F508")
                    str = str & ",G0F509 = " & dr("tb1_G0F509")
                    str = str & ",G0F510 = " & dr("tb1_G0F510")
                    str = str & ",G0F511 = " & dr("tb1_G0F511")
                    str = str & ",G0F512 = " & dr("tb1_G0F512")
                    str = str & ",G0F513 = " & dr("tb1_G0F513")
                    str = str & ",G0F514 = " & dr("tb1_G0F514")
                    str = str & ",G0F515 = " & dr("tb1_G0F515")
                    ' The WHERE goes last. The update starts with "update GETUF03 set" and then
                    ' takes one assignment per summed column, in the same order as the select
                    ' list.
                    str = str & wstr3
                    ' One UPDATE runs per grouped month. In SQL, an UPDATE whose WHERE matches no
                    ' row changes nothing, so a month with no gikbn1 row receives no totals.
                    db.ExecuteSql(str)
                End While
            End If
            ' Commit comes only after every grouped row has been written. The True result is set
            ' after it, so a commit failure goes to the Catch block instead.
            db.CommitTransaction()

            合_GF合03 = True

        Catch ex As Exception
            'エラーロールバック
            If ConFlg = True Then
                ' The rollback happens only when ConFlg is True. Otherwise the exception is
                ' rethrown without rolling back here.
                db.RollbackTransaction()
            End If
            ' The exception is rethrown with the method name prefixed to its message, and the
            ' original is kept as InnerException.
            Throw New Exception("合_GF合03 " & ex.Message, ex)

        Finally
            ' The reader is disposed on both the success path and the failure path. The guard
            ' skips disposal when ExecuteSql2 was never reached or threw before returning a
            ' reader.
            If dr IsNot Nothing Then
                dr.Dispose()
            End If
        End Try

    End Function


End Class
