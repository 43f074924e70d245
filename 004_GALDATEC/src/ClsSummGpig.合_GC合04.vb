' Rolls GETUC04 monthly figures up into the row whose hcd equals gikbn1, for year gﾈﾝﾄﾞ, code
' gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ and the months gskbn1 to gskbn2. It first calls cm.Data_Insert once per month in
' that range. It then runs one grouped SELECT that sums 100 G0C columns over every row whose HCD
' maps through 保険者マスタ.NEWHCD to gikbn1. For each month group it issues an UPDATE that writes those
' sums into the gikbn1 row. The SELECT and the UPDATEs share one db transaction that is committed
' at the end and rolled back on error; the Data_Insert calls run before it opens.
Imports System.Data.Odbc

Partial Public Class ClsSummGpig

    '集計処理_GC合04退避用
    '**********************************************************************
    '処 理 名：集計処理_GC合04退避用処理
    '関 数 名：合_GC合04
    '戻    値：True:集計処理成功　False:集計処理失敗
    '**********************************************************************
    Public Function 合_GC合04() As Boolean
        ' Declared as Nothing before the Try so the Finally block can tell whether ExecuteSql2
        ' ever returned a reader before it disposes it.
        Dim dr As OdbcDataReader = Nothing
        合_GC合04 = False

        ' rtn and where1 end up holding the same per-row update condition; both are rebuilt from
        ' scratch for every summary row.
        Dim rtn As String
        Dim where As String
        Dim sql As String
        Dim where1 As String
        ' Rebuilt for each summary row, so each month gets its own UPDATE statement.
        Dim updSql As String

        'INSERT用クエリ作成
        '-------------------------------------
        ' 基本情報
        '-------------------------------------
        Dim xTuki1 As String = gskbn1
        ' Only xTuki1 advances; xTuki2 stays fixed as the inclusive end of the month range.
        Dim xTuki2 As String = gskbn2
        ' Because the test comes after the body, the first month is always passed to Data_Insert,
        ' even when gskbn1 is later than gskbn2. These calls are outside the transaction opened
        ' below, so a later rollback does not undo them.
        Do
            ' The arguments are the table name, the year, the current month text, and the code,
            ' gikbn1 and gdiv values turned into strings. When gskbn1 equals gskbn2 there is
            ' exactly one call, for that month.
            cm.Data_Insert("GETUC04",
                           gﾈﾝﾄﾞ,
                           xTuki1,
                           gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString,
                           gikbn1.ToString,
                           gdiv.ToString)
            ' DateAdd parses the month text as a date and adds one month. The Date it returns is
            ' turned back into a String on assignment, so the loop test compares that text with
            ' gskbn2 as strings, not as dates.
            xTuki1 = DateAdd("m", 1, xTuki1)
        Loop While xTuki1 <= xTuki2

        'SUMMARY用WHERE句作成
        where = " where tb1.nendo = '" & Replace(CStr(gﾈﾝﾄﾞ), "'", "''") & "'"

        '-------------------------------------
        ' 条件指定
        '-------------------------------------
        where = where & " and tb1.tcd = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString
        '-------------------------------------
        ' 月範囲指定
        '-------------------------------------
        where = where & " and tb1.tuki between '" & Replace(gskbn1, "'", "''") & "' and '" & Replace(gskbn2, "'", "''") & "' and "

        ' 保険者番号指定
        where = where & " (select NEWHCD from 保険者マスタ where  TCD = tb1.TCD and HCD = tb1.HCD) = " & gikbn1.ToString

        ' The GROUP BY and the closing semicolon live in the where string, so it must be the last
        ' text appended to the SELECT. It yields one result row per (nendo, tuki, tcd). Because
        ' tcd is fixed by the filter, that comes to one row per month in the range that has
        ' matching data.
        where = where & " group by nendo, tuki, tcd;"

        '集計データ


        'SQL作成
        sql = "select "
        ' NENDO, TUKI and TCD are the grouping keys, read back below as nendo, tuki and tcd to
        ' target the update.
        sql = sql & " NENDO"
        sql = sql & ",TUKI"
        sql = sql & ",TCD"
        ' Each total is aliased with a tb1_ prefix, and the update loop reads it back under
        ' exactly that alias. A column added or removed here must be changed in the SET list too,
        ' or the reader lookup fails.
        sql = sql & ",sum(G0C294) as tb1_G0C294"
        sql = sql & ",sum(G0C295) as tb1_G0C295"
        sql = sql & ",sum(G0C296) as tb1_G0C296"
        sql = sql & ",sum(G0C297) as tb1_G0C297"
        sql = sql & ",sum(G0C298) as tb1_G0C298"
        sql = sql & ",sum(G0C299) as tb1_G0C299"
        sql = sql & ",sum(G0C300) as tb1_G0C300"
        sql = sql & ",sum(G0C301) as tb1_G0C301"
        sql = sql & ",sum(G0C302) as tb1_G0C302"
        sql = sql & ",sum(G0C303) as tb1_G0C303"
        sql = sql & ",sum(G0C304) as tb1_G0C304"
        sql = sql & ",sum(G0C305) as tb1_G0C305"
        sql = sql & ",sum(G0C306) as tb1_G0C306"
        sql = sql & ",sum(G0C307) as tb1_G0C307"
        sql = sql & ",sum(G0C308) as tb1_G0C308"
        sql = sql & ",sum(G0C309) as tb1_G0C309"
        sql = sql & ",sum(G0C310) as tb1_G0C310"
        sql = sql & ",sum(G0C311) as tb1_G0C311"
        sql = sql & ",sum(G0C312) as tb1_G0C312"
        sql = sql & ",sum(G0C313) as tb1_G0C313"
        sql = sql & ",sum(G0C314) as tb1_G0C314"
        sql = sql & ",sum(G0C315) as tb1_G0C315"
        sql = sql & ",sum(G0C316) as tb1_G0C316"
        sql = sql & ",sum(G0C317) as tb1_G0C317"
        sql = sql & ",sum(G0C318) as tb1_G0C318"
        sql = sql & ",sum(G0C319) as tb1_G0C319"
        sql = sql & ",sum(G0C320) as tb1_G0C320"
        sql = sql & ",sum(G0C321) as tb1_G0C321"
        sql = sql & ",sum(G0C322) as tb1_G0C322"
        sql = sql & ",sum(G0C323) as tb1_G0C323"
        sql = sql & ",sum(G0C324) as tb1_G0C324"
        sql = sql & ",sum(G0C325) as tb1_G0C325"
        sql = sql & ",sum(G0C326) as tb1_G0C326"
        sql = sql & ",sum(G0C327) as tb1_G0C327"
        sql = sql & ",sum(G0C328) as tb1_G0C328"
        sql = sql & ",sum(G0C329) as tb1_G0C329"
        sql = sql & ",sum(G0C330) as tb1_G0C330"
        sql = sql & ",sum(G0C331) as tb1_G0C331"
        sql = sql & ",sum(G0C332) as tb1_G0C332"
        sql = sql & ",sum(G0C333) as tb1_G0C333"
        sql = sql & ",sum(G0C334) as tb1_G0C334"
        sql = sql & ",sum(G0C335) as tb1_G0C335"
        sql = sql & ",sum(G0C336) as tb1_G0C336"
        sql = sql & ",sum(G0C337) as tb1_G0C337"
        sql = sql & ",sum(G0C338) as tb1_G0C338"
        sql = sql & ",sum(G0C339) as tb1_G0C339"
        sql = sql & ",sum(G0C340) as tb1_G0C340"
        sql = sql & ",sum(G0C341) as tb1_G0C341"
        sql = sql & ",sum(G0C342) as tb1_G0C342"
        sql = sql & ",sum(G0C343) as tb1_G0C343"
        sql = sql & ",sum(G0C344) as tb1_G0C344"
        sql = sql & ",sum(G0C345) as tb1_G0C345"
        sql = sql & ",sum(G0C346) as tb1_G0C346"
        sql = sql & ",sum(G0C347) as tb1_G0C347"
        ' The summed columns come in four separate runs (G0C294–347, G0C420–437, G0C486–509,
        ' G0C593–596), and the SET list below repeats the same runs in the same order.
        sql = sql & ",sum(G0C420) as tb1_G0C420"
        sql = sql & ",sum(G0C421) as tb1_G0C421"
        sql = sql & ",sum(G0C422) as tb1_G0C422"
        sql = sql & ",sum(G0C423) as tb1_G0C423"
        sql = sql & ",sum(G0C424) as tb1_G0C424"
        sql = sql & ",sum(G0C425) as tb1_G0C425"
        sql = sql & ",sum(G0C426) as tb1_G0C426"
        sql = sql & ",sum(G0C427) as tb1_G0C427"
        sql = sql & ",sum(G0C428) as tb1_G0C428"
        sql = sql & ",sum(G0C429) as tb1_G0C429"
        sql = sql & ",sum(G0C430) as tb1_G0C430"
        sql = sql & ",sum(G0C431) as tb1_G0C431"
        sql = sql & ",sum(G0C432) as tb1_G0C432"
        sql = sql & ",sum(G0C433) as tb1_G0C433"
        sql = sql & ",sum(G0C434) as tb1_G0C434"
        sql = sql & ",sum(G0C435) as tb1_G0C435"
        sql = sql & ",sum(G0C436) as tb1_G0C436"
        sql = sql & ",sum(G0C437) as tb1_G0C437"
        sql = sql & ",sum(G0C486) as tb1_G0C486"
        sql = sql & ",sum(G0C487) as tb1_G0C487"
        sql = sql & ",sum(G0C488) as tb1_G0C488"
        sql = sql & ",sum(G0C489) as tb1_G0C489"
        sql = sql & ",sum(G0C490) as tb1_G0C490"
        sql = sql & ",sum(G0C491) as tb1_G0C491"
        sql = sql & ",sum(G0C492) as tb1_G0C492"
        sql = sql & ",sum(G0C493) as tb1_G0C493"
        sql = sql & ",sum(G0C494) as tb1_G0C494"
        sql = sql & ",sum(G0C495) as tb1_G0C495"
        sql = sql & ",sum(G0C496) as tb1_G0C496"
        sql = sql & ",sum(G0C497) as tb1_G0C497"
        sql = sql & ",sum(G0C498) as tb1_G0C498"
        sql = sql & ",sum(G0C499) as tb1_G0C499"
        sql = sql & ",sum(G0C500) as tb1_G0C500"
        sql = sql & ",sum(G0C501) as tb1_G0C501"
        sql = sql & ",sum(G0C502) as tb1_G0C502"
        sql = sql & ",sum(G0C503) as tb1_G0C503"
        sql = sql & ",sum(G0C504) as tb1_G0C504"
        sql = sql & ",sum(G0C505) as tb1_G0C505"
        sql = sql & ",sum(G0C506) as tb1_G0C506"
        sql = sql & ",sum(G0C507) as tb1_G0C507"
        sql = sql & ",sum(G0C508) as tb1_G0C508"
        sql = sql & ",sum(G0C509) as tb1_G0C509"
        sql = sql & ",sum(G0C593) as tb1_G0C593"
        sql = sql & ",sum(G0C594) as tb1_G0C594"
        sql = sql & ",sum(G0C595) as tb1_G0C595"
        sql = sql & ",sum(G0C596) as tb1_G0C596"
        ' The tb1 alias is what the WHERE text and the correlated 保険者マスタ subquery refer to, so it
        ' must stay in step with them.
        sql = sql & " from GETUC04 as tb1"
        ' The statement is finished by appending the filter, grouping and semicolon built above.
        ' The filter keeps rows of year gﾈﾝﾄﾞ and the chosen code whose tuki lies between gskbn1
        ' and gskbn2, compared as text, and whose master NEWHCD equals gikbn1.
        sql = sql & where

        Try

            'BTRANSACTION
            db.BeginTransaction()

            'SUMMARY
            '-------------------------------------
            '  SUMMARY実行 データ取得
            '-------------------------------------
            dr = db.ExecuteSql2(sql, -1)

            ' When no rows match, no update runs, but the empty transaction is still committed and
            ' the function returns True.
            If dr.HasRows Then

                ' Each row read is one month's totals, and each is written back with its own
                ' UPDATE before the next row is read.
                While dr.Read = True

                    '更新条件
                    rtn = " where nendo = '" & dr("nendo") & "'"
                    ' nendo and tuki are quoted as text, matching how the summary filter compares
                    ' them. tcd and hcd are written without quotes, as numbers.
                    rtn = rtn & " and tuki =  " & "'" & dr("tuki") & "'"
                    ' The target is the row whose hcd is gikbn1 itself. If that row's own master
                    ' entry also maps to gikbn1, its current values were part of the sums it now
                    ' receives. Example: for a group with tcd 13 and gikbn1 = 7, the condition
                    ' ends "and tcd = 13 and hcd = 7".
                    rtn = rtn & " and tcd = " & dr("tcd") & " and hcd = " & gikbn1.ToString

                    ' Kept separately so the SET list can be built first and the condition
                    ' appended after it.
                    where1 = rtn

                    '更新SQL作成
                    updSql = "update GETUC04 set "

                    '更新データ
                    updSql = updSql & " G0C294 = " & dr("tb1_G0C294")
                    ' The summed values are concatenated as plain text with no quoting, so the
                    ' statement is valid only while each sum prints as a number.
                    updSql = updSql & ",G0C295 = " & dr("tb1_G0C295")
                    updSql = updSql & ",G0C296 = " & dr("tb1_G0C296")
                    updSql = updSql & ",G0C297 = " & dr("tb1_G0C297")
                    updSql = updSql & ",G0C298 = " & dr("tb1_G0C298")
                    updSql = updSql & ",G0C299 = " & dr("tb1_G0C299")
                    updSql = updSql & ",G0C300 = " & dr("tb1_G0C300")
                    updSql = updSql & ",G0C301 = " & dr("tb1_G0C301")
                    updSql = updSql & ",G0C302 = " & dr("tb1_G0C302")
                    updSql = updSql & ",G0C303 = " & dr("tb1_G0C303")
                    updSql = updSql & ",G0C304 = " & dr("tb1_G0C304")
                    updSql = updSql & ",G0C305 = " & dr("tb1_G0C305")
                    updSql = updSql & ",G0C306 = " & dr("tb1_G0C306")
                    updSql = updSql & ",G0C307 = " & dr("tb1_G0C307")
                    updSql = updSql & ",G0C308 = " & dr("tb1_G0C308")
                    updSql = updSql & ",G0C309 = " & dr("tb1_G0C309")
                    updSql = updSql & ",G0C310 = " & dr("tb1_G0C310")
                    updSql = updSql & ",G0C311 = " & dr("tb1_G0C311")
                    updSql = updSql & ",G0C312 = " & dr("tb1_G0C312")
                    updSql = updSql & ",G0C313 = " & dr("tb1_G0C313")
                    updSql = updSql & ",G0C314 = " & dr("tb1_G0C314")
                    updSql = updSql & ",G0C315 = " & dr("tb1_G0C315")
                    updSql = updSql & ",G0C316 = " & dr("tb1_G0C316")
                    updSql = updSql & ",G0C317 = " & dr("tb1_G0C317")
                    updSql = updSql & ",G0C318 = " & dr("tb1_G0C318")
                    updSql = updSql & ",G0C319 = " & dr("tb1_G0C319")
                    updSql = updSql & ",G0C320 = " & dr("tb1_G0C320")
                    updSql = updSql & ",G0C321 = " & dr("tb1_G0C321")
                    updSql = updSql & ",G0C322 = " & dr("tb1_G0C322")
                    updSql = updSql & ",G0C323 = " & dr("tb1_G0C323")
                    updSql = updSql & ",G0C324 = " & dr("tb1_G0C324")
                    updSql = updSql & ",G0C325 = " & dr("tb1_G0C325")
                    updSql = updSql & ",G0C326 = " & dr("tb1_G0C326")
                    updSql = updSql & ",G0C327 = " & dr("tb1_G0C327")
                    updSql = updSql & ",G0C328 = " & dr("tb1_G0C328")
                    updSql = updSql & ",G0C329 = " & dr("tb1_G0C329")
                    updSql = updSql & ",G0C330 = " & dr("tb1_G0C330")
                    updSql = updSql & ",G0C331 = " & dr("tb1_G0C331")
                    updSql = updSql & ",G0C332 = " & dr("tb1_G0C332")
                    updSql = updSql & ",G0C333 = " & dr("tb1_G0C333")
                    updSql = updSql & ",G0C334 = " & dr("tb1_G0C334")
                    updSql = updSql & ",G0C335 = " & dr("tb1_G0C335")
                    updSql = updSql & ",G0C336 = " & dr("tb1_G0C336")
                    updSql = updSql & ",G0C337 = " & dr("tb1_G0C337")
                    updSql = updSql & ",G0C338 = " & dr("tb1_G0C338")
                    updSql = updSql & ",G0C339 = " & dr("tb1_G0C339")
                    updSql = updSql & ",G0C340 = " & dr("tb1_G0C340")
                    updSql = updSql & ",G0C341 = " & dr("tb1_G0C341")
                    updSql = updSql & ",G0C342 = " & dr("tb1_G0C342")
                    updSql = updSql & ",G0C343 = " & dr("tb1_G0C343")
                    updSql = updSql & ",G0C344 = " & dr("tb1_G0C344")
                    updSql = updSql & ",G0C345 = " & dr("tb1_G0C345")
                    updSql = updSql & ",G0C346 = " & dr("tb1_G0C346")
                    updSql = updSql & ",G0C347 = " & dr("tb1_G0C347")
                    updSql = updSql & ",G0C420 = " & dr("tb1_G0C420")
                    updSql = updSql & ",G0C421 = " & dr("tb1_G0C421")
                    updSql = updSql & ",G0C422 = " & dr("tb1_G0C422")
                    updSql = updSql & ",G0C423 = " & dr("tb1_G0C423")
                    updSql = updSql & ",G0C424 = " & dr("tb1_G0C424")
                    updSql = updSql & ",G0C425 = " & dr("tb1_G0C425")
                    updSql = updSql & ",G0C426 = " & dr("tb1_G0C426")
                    updSql = updSql & ",G0C427 = " & dr("tb1_G0C427")
                    updSql = updSql & ",G0C428 = " & dr("tb1_G0C428")
                    updSql = updSql & ",G0C429 = " & dr("tb1_G0C429")
                    updSql = updSql & ",G0C430 = " & dr("tb1_G0C430")
                    updSql = updSql & ",G0C431 = " & dr("tb1_G0C431")
                    updSql = updSql & ",G0C432 = " & dr("tb1_G0C432")
                    updSql = updSql & ",G0C433 = " & dr("tb1_G0C433")
                    updSql = updSql & ",G0C434 = " & dr("tb1_G0C434")
                    updSql = updSql & ",G0C435 = " & dr("tb1_G0C435")
                    updSql = updSql & ",G0C436 = " & dr("tb1_G0C436")
                    updSql = updSql & ",G0C437 = " & dr("tb1_G0C437")
                    updSql = updSql & ",G0C486 = " & dr("tb1_G0C486")
                    updSql = updSql & ",G0C487 = " & dr("tb1_G0C487")
                    updSql = updSql & ",G0C488 = " & dr("tb1_G0C488")
                    updSql = updSql & ",G0C489 = " & dr("tb1_G0C489")
                    updSql = updSql & ",G0C490 = " & dr("tb1_G0C490")
                    updSql = updSql & ",G0C491 = " & dr("tb1_G0C491")
                    updSql = updSql & ",G0C492 = " & dr("tb1_G0C492")
                    updSql = updSql & ",G0C493 = " & dr("tb1_G0C493")
                    updSql = updSql & ",G0C494 = " & dr("tb1_G0C494")
                    updSql = updSql & ",G0C495 = " & dr("tb1_G0C495")
                    updSql = updSql & ",G0C496 = " & dr("tb1_G0C496")
                    updSql = updSql & ",G0C497 = " & dr("tb1_G0C497")
                    updSql = updSql & ",G0C498 = " & dr("tb1_G0C498")
                    updSql = updSql & ",G0C499 = " & dr("tb1_G0C499")
                    updSql = updSql & ",G0C500 = " & dr("tb1_G0C500")
                    updSql = updSql & ",G0C501 = " & dr("tb1_G0C501")
                    updSql = updSql & ",G0C502 = " & dr("tb1_G0C502")
                    updSql = updSql & ",G0C503 = " & dr("tb1_G0C503")
                    updSql = updSql & ",G0C504 = " & dr("tb1_G0C504")
                    updSql = updSql & ",G0C505 = " & dr("tb1_G0C505")
                    updSql = updSql & ",G0C506 = " & dr("tb1_G0C506")
                    updSql = updSql & ",G0C507 = " & dr("tb1_G0C507")
                    updSql = updSql & ",G0C508 = " & dr("tb1_G0C508")
                    updSql = updSql & ",G0C509 = " & dr("tb1_G0C509")
                    updSql = updSql & ",G0C593 = " & dr("tb1_G0C593")
                    updSql = updSql & ",G0C594 = " & dr("tb1_G0C594")
                    updSql = updSql & ",G0C595 = " & dr("tb1_G0C595")
                    ' This is the last SET item, matching the last summed column in the SELECT.
                    ' Nothing follows before the WHERE text is appended.
                    updSql = updSql & ",G0C596 = " & dr("tb1_G0C596")

                    ' No semicolon is added here, unlike the SELECT. The whole statement ends with
                    ' the hcd condition.
                    updSql = updSql & where1

                    '-------------------------------------
                    ' 各SUMMARY 実行 データ更新
                    '-------------------------------------
                    db.ExecuteSql(updSql, -1)

                End While
            End If

            'コミット
            db.CommitTransaction()

            合_GC合04 = True

        Catch ex As Exception
            'ロールバック
            If ConFlg = True Then
                ' A rollback is attempted only when ConFlg is True; otherwise the exception is
                ' rethrown without calling RollbackTransaction.
                db.RollbackTransaction()
            End If
            ' The original exception is wrapped with the function name prefixed to its message and
            ' kept as the inner exception. So on a failure inside the Try the caller gets an
            ' exception, not a False return. Errors from the Data_Insert loop, which sits before
            ' the Try, propagate unwrapped.
            Throw New Exception("合_GC合04 " & ex.Message, ex)
        Finally
            ' dr is still Nothing if BeginTransaction or ExecuteSql2 threw first, so the check
            ' avoids calling Dispose on Nothing.
            If dr IsNot Nothing Then
                ' Runs on both the success and the failure path, so the reader is released whether
                ' the transaction was committed or rolled back.
                dr.Dispose()
            End If
        End Try

    End Function

End Class
