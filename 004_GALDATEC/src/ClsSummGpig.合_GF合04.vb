' Builds per-insurer monthly totals in the work table GETUF04. For each month from gskbn1 to
' gskbn2 it first calls cm.Data_Insert with the year, the month, the prefecture number, gikbn1 and
' gdiv. It then runs one grouped query that sums 100 G0F columns over every GETUF04 row whose
' insurer master entry has NEWHCD equal to gikbn1, giving one result row per year, month and
' prefecture. Each result row is written back by an UPDATE onto the row whose hcd is gikbn1, and
' all of this runs inside one transaction on db that is committed at the end or rolled back on
' failure.
Imports GALDATEC.ClsComFnc
Imports System.Data.Odbc
Partial Public Class ClsSummGpig

    '保険者集計
    Public Function 合_GF合04() As Boolean
        ' The reader stays open across all the updates in the loop below and is disposed in
        ' Finally, whether the work succeeds or fails.
        Dim rs1 As OdbcDataReader = Nothing
        ' Becomes True only after the commit; every failure is rethrown from the Catch, so a
        ' caller never actually receives False.
        Dim ret As Boolean = False
        Dim wc As String
        Dim S1 As String
        Dim UPSQL As String
        Dim wtuki As String
        Dim tukiKey As String
        'ワークテーブル作成
        tukiKey = gskbn1
        ' The end month is kept separately because tukiKey is advanced in place by the loop.
        wtuki = gskbn2
        ' Do...Loop Until tests after the body, so at least one month is inserted even when the
        ' start already lies after the end.
        Do
            ' Called once per month before any totals are computed, passing the year, the current
            ' month string, the prefecture number, gikbn1 and gdiv.
            cm.Data_Insert("GETUF04", gﾈﾝﾄﾞ, tukiKey, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString, gikbn1.ToString, gdiv.ToString)
            ' DateAdd parses the string and adds one calendar month, and the Date result is
            ' converted back to a String on assignment, so the exit test compares strings and
            ' stops at the right month only when that string form sorts in date order. With a
            ' start and end two months apart, the body runs three times.
            tukiKey = DateAdd("m", 1, tukiKey)
        Loop Until tukiKey > wtuki
        '-- 合計 
        wc = " where tb1.nendo = '" & Replace(CStr(gﾈﾝﾄﾞ), "'", "''") & "' and tb1.tcd = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString

        ' Months are filtered with the same inclusive string bounds, gskbn1 and gskbn2, that drove
        ' the insert loop, with any single quotes doubled.
        wc = wc & " and tb1.tuki between '" & Replace(gskbn1, "'", "''") & "' and '" & Replace(gskbn2, "'", "''") & "' and "
        ' Each row's TCD and HCD are looked up in 保険者マスタ, and the row is kept only when its NEWHCD
        ' equals gikbn1, so all insurer codes that map to gikbn1 are added together. A row with no
        ' master entry gives a NULL subquery result and is left out.
        wc = wc & " (select NEWHCD from 保険者マスタ where  TCD = tb1.TCD and HCD = tb1.HCD) = " & gikbn1.ToString
        ' Grouping by year, month and prefecture gives one total row per month; hcd is not
        ' grouped, and that is what merges the insurers into one sum.
        wc = wc & " group by nendo, tuki, tcd;"

        ' The SELECT returns the three group keys plus 100 sums, each aliased with a tb1_ prefix
        ' that the UPDATE reads back by name. A column added or removed here needs the matching
        ' line in the UPDATE.
        S1 = "select "
        S1 = S1 & " NENDO"
        S1 = S1 & ",TUKI"
        S1 = S1 & ",TCD"
        S1 = S1 & ",sum(G0F324) as tb1_G0F324"
        S1 = S1 & ",sum(G0F325) as tb1_G0F325"
        S1 = S1 & ",sum(G0F326) as tb1_G0F326"
        S1 = S1 & ",sum(G0F327) as tb1_G0F327"
        S1 = S1 & ",sum(G0F328) as tb1_G0F328"
        S1 = S1 & ",sum(G0F329) as tb1_G0F329"
        S1 = S1 & ",sum(G0F330) as tb1_G0F330"
        S1 = S1 & ",sum(G0F331) as tb1_G0F331"
        S1 = S1 & ",sum(G0F332) as tb1_G0F332"
        S1 = S1 & ",sum(G0F333) as tb1_G0F333"
        S1 = S1 & ",sum(G0F334) as tb1_G0F334"
        S1 = S1 & ",sum(G0F335) as tb1_G0F335"
        S1 = S1 & ",sum(G0F336) as tb1_G0F336"
        S1 = S1 & ",sum(G0F337) as tb1_G0F337"
        S1 = S1 & ",sum(G0F338) as tb1_G0F338"
        S1 = S1 & ",sum(G0F339) as tb1_G0F339"
        S1 = S1 & ",sum(G0F340) as tb1_G0F340"
        S1 = S1 & ",sum(G0F341) as tb1_G0F341"
        S1 = S1 & ",sum(G0F342) as tb1_G0F342"
        S1 = S1 & ",sum(G0F343) as tb1_G0F343"
        S1 = S1 & ",sum(G0F344) as tb1_G0F344"
        S1 = S1 & ",sum(G0F345) as tb1_G0F345"
        S1 = S1 & ",sum(G0F346) as tb1_G0F346"
        S1 = S1 & ",sum(G0F347) as tb1_G0F347"
        S1 = S1 & ",sum(G0F348) as tb1_G0F348"
        S1 = S1 & ",sum(G0F349) as tb1_G0F349"
        S1 = S1 & ",sum(G0F350) as tb1_G0F350"
        S1 = S1 & ",sum(G0F351) as tb1_G0F351"
        S1 = S1 & ",sum(G0F352) as tb1_G0F352"
        S1 = S1 & ",sum(G0F353) as tb1_G0F353"
        S1 = S1 & ",sum(G0F354) as tb1_G0F354"
        S1 = S1 & ",sum(G0F355) as tb1_G0F355"
        S1 = S1 & ",sum(G0F356) as tb1_G0F356"
        S1 = S1 & ",sum(G0F357) as tb1_G0F357"
        S1 = S1 & ",sum(G0F358) as tb1_G0F358"
        S1 = S1 & ",sum(G0F359) as tb1_G0F359"
        S1 = S1 & ",sum(G0F360) as tb1_G0F360"
        S1 = S1 & ",sum(G0F361) as tb1_G0F361"
        S1 = S1 & ",sum(G0F362) as tb1_G0F362"
        S1 = S1 & ",sum(G0F363) as tb1_G0F363"
        S1 = S1 & ",sum(G0F364) as tb1_G0F364"
        S1 = S1 & ",sum(G0F365) as tb1_G0F365"
        S1 = S1 & ",sum(G0F366) as tb1_G0F366"
        S1 = S1 & ",sum(G0F367) as tb1_G0F367"
        S1 = S1 & ",sum(G0F368) as tb1_G0F368"
        S1 = S1 & ",sum(G0F369) as tb1_G0F369"
        S1 = S1 & ",sum(G0F370) as tb1_G0F370"
        S1 = S1 & ",sum(G0F371) as tb1_G0F371"
        S1 = S1 & ",sum(G0F372) as tb1_G0F372"
        S1 = S1 & ",sum(G0F373) as tb1_G0F373"
        S1 = S1 & ",sum(G0F374) as tb1_G0F374"
        S1 = S1 & ",sum(G0F375) as tb1_G0F375"
        S1 = S1 & ",sum(G0F376) as tb1_G0F376"
        S1 = S1 & ",sum(G0F377) as tb1_G0F377"
        ' The summed columns jump from G0F377 to G0F450, and later to G0F516 and G0F566; only
        ' these four ranges are totalled.
        S1 = S1 & ",sum(G0F450) as tb1_G0F450"
        S1 = S1 & ",sum(G0F451) as tb1_G0F451"
        S1 = S1 & ",sum(G0F452) as tb1_G0F452"
        S1 = S1 & ",sum(G0F453) as tb1_G0F453"
        S1 = S1 & ",sum(G0F454) as tb1_G0F454"
        S1 = S1 & ",sum(G0F455) as tb1_G0F455"
        S1 = S1 & ",sum(G0F456) as tb1_G0F456"
        S1 = S1 & ",sum(G0F457) as tb1_G0F457"
        S1 = S1 & ",sum(G0F458) as tb1_G0F458"
        S1 = S1 & ",sum(G0F459) as tb1_G0F459"
        S1 = S1 & ",sum(G0F460) as tb1_G0F460"
        S1 = S1 & ",sum(G0F461) as tb1_G0F461"
        S1 = S1 & ",sum(G0F462) as tb1_G0F462"
        S1 = S1 & ",sum(G0F463) as tb1_G0F463"
        S1 = S1 & ",sum(G0F464) as tb1_G0F464"
        S1 = S1 & ",sum(G0F465) as tb1_G0F465"
        S1 = S1 & ",sum(G0F466) as tb1_G0F466"
        S1 = S1 & ",sum(G0F467) as tb1_G0F467"
        S1 = S1 & ",sum(G0F516) as tb1_G0F516"
        S1 = S1 & ",sum(G0F517) as tb1_G0F517"
        S1 = S1 & ",sum(G0F518) as tb1_G0F518"
        S1 = S1 & ",sum(G0F519) as tb1_G0F519"
        S1 = S1 & ",sum(G0F520) as tb1_G0F520"
        S1 = S1 & ",sum(G0F521) as tb1_G0F521"
        S1 = S1 & ",sum(G0F522) as tb1_G0F522"
        S1 = S1 & ",sum(G0F523) as tb1_G0F523"
        S1 = S1 & ",sum(G0F524) as tb1_G0F524"
        S1 = S1 & ",sum(G0F525) as tb1_G0F525"
        S1 = S1 & ",sum(G0F526) as tb1_G0F526"
        S1 = S1 & ",sum(G0F527) as tb1_G0F527"
        S1 = S1 & ",sum(G0F528) as tb1_G0F528"
        S1 = S1 & ",sum(G0F529) as tb1_G0F529"
        S1 = S1 & ",sum(G0F530) as tb1_G0F530"
        S1 = S1 & ",sum(G0F531) as tb1_G0F531"
        S1 = S1 & ",sum(G0F532) as tb1_G0F532"
        S1 = S1 & ",sum(G0F533) as tb1_G0F533"
        S1 = S1 & ",sum(G0F534) as tb1_G0F534"
        S1 = S1 & ",sum(G0F535) as tb1_G0F535"
        S1 = S1 & ",sum(G0F536) as tb1_G0F536"
        S1 = S1 & ",sum(G0F537) as tb1_G0F537"
        S1 = S1 & ",sum(G0F538) as tb1_G0F538"
        S1 = S1 & ",sum(G0F539) as tb1_G0F539"
        S1 = S1 & ",sum(G0F566) as tb1_G0F566"
        S1 = S1 & ",sum(G0F567) as tb1_G0F567"
        S1 = S1 & ",sum(G0F568) as tb1_G0F568"
        S1 = S1 & ",sum(G0F569) as tb1_G0F569"
        ' wc is appended after the FROM, so it supplies the WHERE, the GROUP BY and the closing
        ' semicolon.
        S1 = S1 & " from GETUF04 as tb1"
        S1 = S1 & wc

        Try
            ' The read and all the updates share one transaction, so either every month's totals
            ' are written or, on rollback, none are.
            db.BeginTransaction()

            rs1 = db.ExecuteSql2(S1, -1)

            ' With no matching rows nothing is updated, but the transaction is still committed and
            ' True is returned.
            If rs1.HasRows = True Then
                While rs1.Read

                    ' The update condition is rebuilt from the current row's group keys, reusing
                    ' wc. Year and month are quoted, and the prefecture code is inserted unquoted
                    ' as a number.
                    wc = " where nendo = '" & Replace(rs1("nendo").ToString, "'", "''") & "'" & " and tuki =  " & "'" & Replace(rs1("tuki").ToString, "'", "''") & "'"
                    wc = wc & " and tcd = " & rs1("tcd")
                    ' Only the row whose hcd equals gikbn1 receives the totals; the other insurer
                    ' rows that contributed to the sum keep their own values.
                    wc = wc & " and hcd = " & gikbn1.ToString

                    ' Each column is set to the sum of the same-named column, so the target row's
                    ' earlier values are replaced rather than added to.
                    UPSQL = "update GETUF04 set "
                    UPSQL = UPSQL & " G0F324 = " & rs1("tb1_G0F324")
                    UPSQL = UPSQL & ",G0F325 = " & rs1("tb1_G0F325")
                    UPSQL = UPSQL & ",G0F326 = " & rs1("tb1_G0F326")
                    UPSQL = UPSQL & ",G0F327 = " & rs1("tb1_G0F327")
                    UPSQL = UPSQL & ",G0F328 = " & rs1("tb1_G0F328")
                    UPSQL = UPSQL & ",G0F329 = " & rs1("tb1_G0F329")
                    UPSQL = UPSQL & ",G0F330 = " & rs1("tb1_G0F330")
                    UPSQL = UPSQL & ",G0F331 = " & rs1("tb1_G0F331")
                    UPSQL = UPSQL & ",G0F332 = " & rs1("tb1_G0F332")
                    UPSQL = UPSQL & ",G0F333 = " & rs1("tb1_G0F333")
                    UPSQL = UPSQL & ",G0F334 = " & rs1("tb1_G0F334")
                    UPSQL = UPSQL & ",G0F335 = " & rs1("tb1_G0F335")
                    UPSQL = UPSQL & ",G0F336 = " & rs1("tb1_G0F336")
                    UPSQL = UPSQL & ",G0F337 = " & rs1("tb1_G0F337")
                    UPSQL = UPSQL & ",G0F338 = " & rs1("tb1_G0F338")
                    UPSQL = UPSQL & ",G0F339 = " & rs1("tb1_G0F339")
                    UPSQL = UPSQL & ",G0F340 = " & rs1("tb1_G0F340")
                    UPSQL = UPSQL & ",G0F341 = " & rs1("tb1_G0F341")
                    UPSQL = UPSQL & ",G0F342 = " & rs1("tb1_G0F342")
                    UPSQL = UPSQL & ",G0F343 = " & rs1("tb1_G0F343")
                    UPSQL = UPSQL & ",G0F344 = " & rs1("tb1_G0F344")
                    UPSQL = UPSQL & ",G0F345 = " & rs1("tb1_G0F345")
                    UPSQL = UPSQL & ",G0F346 = " & rs1("tb1_G0F346")
                    UPSQL = UPSQL & ",G0F347 = " & rs1("tb1_G0F347")
                    UPSQL = UPSQL & ",G0F348 = " & rs1("tb1_G0F348")
                    UPSQL = UPSQL & ",G0F349 = " & rs1("tb1_G0F349")
                    UPSQL = UPSQL & ",G0F350 = " & rs1("tb1_G0F350")
                    UPSQL = UPSQL & ",G0F351 = " & rs1("tb1_G0F351")
                    UPSQL = UPSQL & ",G0F352 = " & rs1("tb1_G0F352")
                    UPSQL = UPSQL & ",G0F353 = " & rs1("tb1_G0F353")
                    UPSQL = UPSQL & ",G0F354 = " & rs1("tb1_G0F354")
                    UPSQL = UPSQL & ",G0F355 = " & rs1("tb1_G0F355")
                    UPSQL = UPSQL & ",G0F356 = " & rs1("tb1_G0F356")
                    UPSQL = UPSQL & ",G0F357 = " & rs1("tb1_G0F357")
                    UPSQL = UPSQL & ",G0F358 = " & rs1("tb1_G0F358")
                    UPSQL = UPSQL & ",G0F359 = " & rs1("tb1_G0F359")
                    UPSQL = UPSQL & ",G0F360 = " & rs1("tb1_G0F360")
                    UPSQL = UPSQL & ",G0F361 = " & rs1("tb1_G0F361")
                    UPSQL = UPSQL & ",G0F362 = " & rs1("tb1_G0F362")
                    UPSQL = UPSQL & ",G0F363 = " & rs1("tb1_G0F363")
                    UPSQL = UPSQL & ",G0F364 = " & rs1("tb1_G0F364")
                    UPSQL = UPSQL & ",G0F365 = " & rs1("tb1_G0F365")
                    UPSQL = UPSQL & ",G0F366 = " & rs1("tb1_G0F366")
                    UPSQL = UPSQL & ",G0F367 = " & rs1("tb1_G0F367")
                    UPSQL = UPSQL & ",G0F368 = " & rs1("tb1_G0F368")
                    UPSQL = UPSQL & ",G0F369 = " & rs1("tb1_G0F369")
                    UPSQL = UPSQL & ",G0F370 = " & rs1("tb1_G0F370")
                    UPSQL = UPSQL & ",G0F371 = " & rs1("tb1_G0F371")
                    UPSQL = UPSQL & ",G0F372 = " & rs1("tb1_G0F372")
                    UPSQL = UPSQL & ",G0F373 = " & rs1("tb1_G0F373")
                    UPSQL = UPSQL & ",G0F374 = " & rs1("tb1_G0F374")
                    UPSQL = UPSQL & ",G0F375 = " & rs1("tb1_G0F375")
                    UPSQL = UPSQL & ",G0F376 = " & rs1("tb1_G0F376")
                    UPSQL = UPSQL & ",G0F377 = " & rs1("tb1_G0F377")
                    UPSQL = UPSQL & ",G0F450 = " & rs1("tb1_G0F450")
                    UPSQL = UPSQL & ",G0F451 = " & rs1("tb1_G0F451")
                    UPSQL = UPSQL & ",G0F452 = " & rs1("tb1_G0F452")
                    UPSQL = UPSQL & ",G0F453 = " & rs1("tb1_G0F453")
                    UPSQL = UPSQL & ",G0F454 = " & rs1("tb1_G0F454")
                    UPSQL = UPSQL & ",G0F455 = " & rs1("tb1_G0F455")
                    UPSQL = UPSQL & ",G0F456 = " & rs1("tb1_G0F456")
                    UPSQL = UPSQL & ",G0F457 = " & rs1("tb1_G0F457")
                    UPSQL = UPSQL & ",G0F458 = " & rs1("tb1_G0F458")
                    UPSQL = UPSQL & ",G0F459 = " & rs1("tb1_G0F459")
                    UPSQL = UPSQL & ",G0F460 = " & rs1("tb1_G0F460")
                    UPSQL = UPSQL & ",G0F461 = " & rs1("tb1_G0F461")
                    UPSQL = UPSQL & ",G0F462 = " & rs1("tb1_G0F462")
                    UPSQL = UPSQL & ",G0F463 = " & rs1("tb1_G0F463")
                    UPSQL = UPSQL & ",G0F464 = " & rs1("tb1_G0F464")
                    UPSQL = UPSQL & ",G0F465 = " & rs1("tb1_G0F465")
                    UPSQL = UPSQL & ",G0F466 = " & rs1("tb1_G0F466")
                    UPSQL = UPSQL & ",G0F467 = " & rs1("tb1_G0F467")
                    UPSQL = UPSQL & ",G0F516 = " & rs1("tb1_G0F516")
                    UPSQL = UPSQL & ",G0F517 = " & rs1("tb1_G0F517")
                    UPSQL = UPSQL & ",G0F518 = " & rs1("tb1_G0F518")
                    UPSQL = UPSQL & ",G0F519 = " & rs1("tb1_G0F519")
                    UPSQL = UPSQL & ",G0F520 = " & rs1("tb1_G0F520")
                    UPSQL = UPSQL & ",G0F521 = " & rs1("tb1_G0F521")
                    UPSQL = UPSQL & ",G0F522 = " & rs1("tb1_G0F522")
                    UPSQL = UPSQL & ",G0F523 = " & rs1("tb1_G0F523")
                    UPSQL = UPSQL & ",G0F524 = " & rs1("tb1_G0F524")
                    UPSQL = UPSQL & ",G0F525 = " & rs1("tb1_G0F525")
                    UPSQL = UPSQL & ",G0F526 = " & rs1("tb1_G0F526")
                    UPSQL = UPSQL & ",G0F527 = " & rs1("tb1_G0F527")
                    UPSQL = UPSQL & ",G0F528 = " & rs1("tb1_G0F528")
                    UPSQL = UPSQL & ",G0F529 = " & rs1("tb1_G0F529")
                    UPSQL = UPSQL & ",G0F530 = " & rs1("tb1_G0F530")
                    UPSQL = UPSQL & ",G0F531 = " & rs1("tb1_G0F531")
                    UPSQL = UPSQL & ",G0F532 = " & rs1("tb1_G0F532")
                    UPSQL = UPSQL & ",G0F533 = " & rs1("tb1_G0F533")
                    UPSQL = UPSQL & ",G0F534 = " & rs1("tb1_G0F534")
                    UPSQL = UPSQL & ",G0F535 = " & rs1("tb1_G0F535")
                    UPSQL = UPSQL & ",G0F536 = " & rs1("tb1_G0F536")
                    UPSQL = UPSQL & ",G0F537 = " & rs1("tb1_G0F537")
                    UPSQL = UPSQL & ",G0F538 = " & rs1("tb1_G0F538")
                    UPSQL = UPSQL & ",G0F539 = " & rs1("tb1_G0F539")
                    UPSQL = UPSQL & ",G0F566 = " & rs1("tb1_G0F566")
                    UPSQL = UPSQL & ",G0F567 = " & rs1("tb1_G0F567")
                    UPSQL = UPSQL & ",G0F568 = " & rs1("tb1_G0F568")
                    UPSQL = UPSQL & ",G0F569 = " & rs1("tb1_G0F569")
                    ' At this point wc holds the per-row condition built above, not the grouping
                    ' clause used for the SELECT.
                    UPSQL = UPSQL & wc

                    ' One UPDATE is issued per grouped row, so a range of three months with one
                    ' prefecture gives three updates.
                    db.ExecuteSql(UPSQL, -1)
                End While
            End If

            ' The commit happens only after every grouped row has been written.
            db.CommitTransaction()
            ret = True
        Catch ex As Exception
            ' A rollback is attempted only when ConFlg is True; otherwise the exception is
            ' rethrown without one.
            If ConFlg = True Then
                db.RollbackTransaction()
            End If
            ' The original exception is kept as the inner exception, and its message is prefixed
            ' with the method name so that callers can tell which summary step failed.
            Throw New Exception("合_GF合04 " & ex.Message, ex)
        Finally
            ' rs1 is still Nothing here when the failure happened before ExecuteSql2 returned a
            ' reader.
            If rs1 IsNot Nothing Then
                rs1.Dispose()
            End If
        End Try
        ' This line is reached only on success, because the Catch always throws.
        Return ret
    End Function

End Class
