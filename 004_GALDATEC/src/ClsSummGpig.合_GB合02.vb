' Rolls up monthly figures in GETUB02 for one year, one prefecture code and one target code. For
' each month, the target's row gets the sums of all rows whose insurer maps to that target through
' 保険者マスタ. 合_GB合02 first calls cm.Data_Insert once per month from gskbn1 to gskbn2. It then reads
' the grouped sums with one SELECT and writes each group back with one UPDATE, all inside a single
' db transaction. It relies on shared state set elsewhere: gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gskbn1, gskbn2,
' gikbn1, gdiv, ConFlg, cm and db.
Partial Public Class ClsSummGpig

    ''' <summary>
    ''' Returns True after a committed run and has no path that returns False, because every failure
    ''' inside the Try is rethrown; callers must catch exceptions rather than test the result.
    ''' </summary>
    Public Function 合_GB合02() As Boolean
        Dim myReader As Odbc.OdbcDataReader = Nothing
        Dim ArrWhere As String
        Dim ArrSql As String
        Dim myWhere As String
        Dim mySql As String
        ' 開始年月 walks month by month from gskbn1, while 終了年月 holds the fixed upper bound gskbn2.
        Dim 開始年月, 終了年月 As String
        'GPIG取得処理
        開始年月 = gskbn1
        終了年月 = gskbn2

        ' The test sits at the bottom, so the body runs once with equal bounds and still runs once
        ' when gskbn1 is already past gskbn2. DateAdd returns a Date that is stored back into a
        ' String, and the loop compares two Strings, so the stop test is a text comparison that
        ' needs both values in the same sortable format. These calls come before the transaction
        ' and outside the Try, so an exception here reaches the caller unwrapped and without the
        ' rollback below.
        Do
            ' Passes the table name, year, current month, prefecture code, target code and gdiv,
            ' the last three converted to text, once for each month of the range.
            Call cm.Data_Insert("GETUB02", gﾈﾝﾄﾞ, 開始年月, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString(), gikbn1.ToString(), gdiv.ToString())
            開始年月 = DateAdd("m", 1, 開始年月)
        Loop While 開始年月 <= 終了年月

        'Where作成
        ArrWhere = " where tb1.nendo = '" & gﾈﾝﾄﾞ & "' and tb1.tcd = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString()
        ' The month range uses the original gskbn1 and gskbn2, not the advanced 開始年月, so it covers
        ' the same months the insert loop walked, bounds included.
        ArrWhere = ArrWhere & " and tb1.tuki between '" & gskbn1 & "' and '" & gskbn2 & "' and "
        ' The correlated subquery keeps a row only when its own TCD/HCD pair maps to a NEWHCD
        ' equal to gikbn1; a row with no master entry yields NULL, fails the comparison and is
        ' dropped. If the target's own row also maps to gikbn1, its current values are part of the
        ' sum it later receives.
        ArrWhere = ArrWhere & " (select NEWHCD from 保険者マスタ where  TCD = tb1.TCD and HCD = tb1.HCD) = " & gikbn1.ToString()
        ' Grouping by year, month and prefecture gives one summed row per month. ArrWhere,
        ' including the trailing semicolon, is appended after the FROM clause, so it must stay the
        ' last piece of ArrSql.
        ArrWhere = ArrWhere & " group by nendo, tuki, tcd;"
        'Group by追抜み処理＋Where追加処理

        '抽出SQLの作成
        ArrSql = "select "
        ' NENDO, TUKI and TCD are the group keys, read back below to locate the row to update.
        ArrSql = ArrSql & " NENDO"
        ArrSql = ArrSql & ",TUKI"
        ArrSql = ArrSql & ",TCD"
        ' Each sum is aliased with a tb1_ prefix, and the UPDATE reads every value by that alias.
        ' A column added or removed here must be mirrored there under the same name. For example,
        ' G0B220 summed as tb1_G0B220 is written back as G0B220 = that sum.
        ArrSql = ArrSql & ",sum(G0B220) as tb1_G0B220"
        ArrSql = ArrSql & ",sum(G0B221) as tb1_G0B221"
        ArrSql = ArrSql & ",sum(G0B222) as tb1_G0B222"
        ArrSql = ArrSql & ",sum(G0B223) as tb1_G0B223"
        ArrSql = ArrSql & ",sum(G0B224) as tb1_G0B224"
        ArrSql = ArrSql & ",sum(G0B225) as tb1_G0B225"
        ArrSql = ArrSql & ",sum(G0B226) as tb1_G0B226"
        ArrSql = ArrSql & ",sum(G0B228) as tb1_G0B228"
        ArrSql = ArrSql & ",sum(G0B229) as tb1_G0B229"
        ArrSql = ArrSql & ",sum(G0B231) as tb1_G0B231"
        ArrSql = ArrSql & ",sum(G0B232) as tb1_G0B232"
        ArrSql = ArrSql & ",sum(G0B233) as tb1_G0B233"
        ArrSql = ArrSql & ",sum(G0B234) as tb1_G0B234"
        ArrSql = ArrSql & ",sum(G0B235) as tb1_G0B235"
        ArrSql = ArrSql & ",sum(G0B236) as tb1_G0B236"
        ArrSql = ArrSql & ",sum(G0B237) as tb1_G0B237"
        ArrSql = ArrSql & ",sum(G0B238) as tb1_G0B238"
        ArrSql = ArrSql & ",sum(G0B239) as tb1_G0B239"
        ArrSql = ArrSql & ",sum(G0B240) as tb1_G0B240"
        ArrSql = ArrSql & ",sum(G0B241) as tb1_G0B241"
        ArrSql = ArrSql & ",sum(G0B242) as tb1_G0B242"
        ArrSql = ArrSql & ",sum(G0B243) as tb1_G0B243"
        ArrSql = ArrSql & ",sum(G0B244) as tb1_G0B244"
        ArrSql = ArrSql & ",sum(G0B246) as tb1_G0B246"
        ArrSql = ArrSql & ",sum(G0B247) as tb1_G0B247"
        ArrSql = ArrSql & ",sum(G0B248) as tb1_G0B248"
        ArrSql = ArrSql & ",sum(G0B249) as tb1_G0B249"
        ArrSql = ArrSql & ",sum(G0B250) as tb1_G0B250"
        ArrSql = ArrSql & ",sum(G0B251) as tb1_G0B251"
        ArrSql = ArrSql & ",sum(G0B252) as tb1_G0B252"
        ArrSql = ArrSql & ",sum(G0B253) as tb1_G0B253"
        ArrSql = ArrSql & ",sum(G0B254) as tb1_G0B254"
        ArrSql = ArrSql & ",sum(G0B255) as tb1_G0B255"
        ArrSql = ArrSql & ",sum(G0B256) as tb1_G0B256"
        ArrSql = ArrSql & ",sum(G0B257) as tb1_G0B257"
        ArrSql = ArrSql & ",sum(G0B258) as tb1_G0B258"
        ArrSql = ArrSql & ",sum(G0B259) as tb1_G0B259"
        ArrSql = ArrSql & ",sum(G0B260) as tb1_G0B260"
        ArrSql = ArrSql & ",sum(G0B278) as tb1_G0B278"
        ArrSql = ArrSql & ",sum(G0B279) as tb1_G0B279"
        ArrSql = ArrSql & ",sum(G0B280) as tb1_G0B280"
        ArrSql = ArrSql & ",sum(G0B281) as tb1_G0B281"
        ArrSql = ArrSql & ",sum(G0B282) as tb1_G0B282"
        ArrSql = ArrSql & ",sum(G0B283) as tb1_G0B283"
        ArrSql = ArrSql & ",sum(G0B284) as tb1_G0B284"
        ArrSql = ArrSql & ",sum(G0B285) as tb1_G0B285"
        ArrSql = ArrSql & ",sum(G0B286) as tb1_G0B286"
        ArrSql = ArrSql & ",sum(G0B287) as tb1_G0B287"
        ArrSql = ArrSql & ",sum(G0B288) as tb1_G0B288"
        ArrSql = ArrSql & ",sum(G0B293) as tb1_G0B293"
        ArrSql = ArrSql & ",sum(G0B294) as tb1_G0B294"
        ArrSql = ArrSql & ",sum(G0B295) as tb1_G0B295"
        ArrSql = ArrSql & ",sum(G0B296) as tb1_G0B296"
        ArrSql = ArrSql & ",sum(G0B297) as tb1_G0B297"
        ArrSql = ArrSql & ",sum(G0B298) as tb1_G0B298"
        ArrSql = ArrSql & ",sum(G0B299) as tb1_G0B299"
        ArrSql = ArrSql & ",sum(G0B300) as tb1_G0B300"
        ArrSql = ArrSql & ",sum(G0B301) as tb1_G0B301"
        ArrSql = ArrSql & ",sum(G0B302) as tb1_G0B302"
        ArrSql = ArrSql & ",sum(G0B303) as tb1_G0B303"
        ArrSql = ArrSql & ",sum(G0B304) as tb1_G0B304"
        ArrSql = ArrSql & ",sum(G0B305) as tb1_G0B305"
        ArrSql = ArrSql & ",sum(G0B306) as tb1_G0B306"
        ArrSql = ArrSql & ",sum(G0B307) as tb1_G0B307"
        ArrSql = ArrSql & ",sum(G0B308) as tb1_G0B308"
        ArrSql = ArrSql & ",sum(G0B309) as tb1_G0B309"
        ArrSql = ArrSql & ",sum(G0B310) as tb1_G0B310"
        ArrSql = ArrSql & ",sum(G0B311) as tb1_G0B311"
        ArrSql = ArrSql & ",sum(G0B312) as tb1_G0B312"
        ArrSql = ArrSql & ",sum(G0B313) as tb1_G0B313"
        ArrSql = ArrSql & ",sum(G0B314) as tb1_G0B314"
        ArrSql = ArrSql & ",sum(G0B315) as tb1_G0B315"
        ArrSql = ArrSql & ",sum(G0B316) as tb1_G0B316"
        ArrSql = ArrSql & ",sum(G0B317) as tb1_G0B317"
        ArrSql = ArrSql & ",sum(G0B318) as tb1_G0B318"
        ArrSql = ArrSql & ",sum(G0B319) as tb1_G0B319"
        ArrSql = ArrSql & ",sum(G0B320) as tb1_G0B320"
        ArrSql = ArrSql & ",sum(G0B321) as tb1_G0B321"
        ArrSql = ArrSql & ",sum(G0B322) as tb1_G0B322"
        ArrSql = ArrSql & ",sum(G0B323) as tb1_G0B323"
        ArrSql = ArrSql & ",sum(G0B325) as tb1_G0B325"
        ArrSql = ArrSql & ",sum(G0B328) as tb1_G0B328"
        ArrSql = ArrSql & ",sum(G0B329) as tb1_G0B329"
        ArrSql = ArrSql & ",sum(G0B330) as tb1_G0B330"
        ArrSql = ArrSql & ",sum(G0B331) as tb1_G0B331"
        ArrSql = ArrSql & ",sum(G0B332) as tb1_G0B332"
        ArrSql = ArrSql & ",sum(G0B333) as tb1_G0B333"
        ArrSql = ArrSql & ",sum(G0B334) as tb1_G0B334"
        ArrSql = ArrSql & ",sum(G0B473) as tb1_G0B473"
        ' The alias tb1 matches the qualified names in ArrWhere, including tb1.TCD and tb1.HCD
        ' inside the subquery.
        ArrSql = ArrSql & " from GETUB02 as tb1"
        ArrSql = ArrSql & ArrWhere
        '抽出SQL

        Try
            ' The transaction spans the read and all updates, so on a rollback none of the monthly
            ' rewrites are kept.
            db.BeginTransaction()
            ' The reader stays open while the loop below runs updates through the same db object.
            myReader = db.ExecuteSql2(ArrSql, -1)
            ' With no matching rows the loop is skipped, and the empty transaction is still
            ' committed and True returned.
            If myReader.HasRows Then

                ' Each grouped row produces exactly one UPDATE, for that month.
                Do While myReader.Read
                    ' Year and month are quoted as text and taken from the grouped row, so they
                    ' are the same values the SELECT grouped on.
                    myWhere = " where nendo = '" & myReader.Item("nendo") & "'"
                    myWhere = myWhere & " and tuki =  " & "'" & myReader.Item("tuki") & "'"
                    ' The prefecture code is left unquoted, matching how tb1.tcd is compared in
                    ' ArrWhere.
                    myWhere = myWhere & " and tcd = " & myReader.Item("tcd")
                    ' hcd is set to gikbn1 itself, so only the target's own row receives the sums;
                    ' if that month has no such row, the UPDATE matches nothing.
                    myWhere = myWhere & " and hcd = " & gikbn1.ToString()

                    '更新用SQLの作成
                    mySql = "update "
                    mySql = mySql & "GETUB02 set "

                    ' Each column is overwritten with its group sum rather than added to, and
                    ' reader values are concatenated into the SQL text as returned.
                    mySql = mySql & " G0B220 = " & myReader.Item("tb1_G0B220")
                    mySql = mySql & ",G0B221 = " & myReader.Item("tb1_G0B221")
                    mySql = mySql & ",G0B222 = " & myReader.Item("tb1_G0B222")
                    mySql = mySql & ",G0B223 = " & myReader.Item("tb1_G0B223")
                    mySql = mySql & ",G0B224 = " & myReader.Item("tb1_G0B224")
                    mySql = mySql & ",G0B225 = " & myReader.Item("tb1_G0B225")
                    mySql = mySql & ",G0B226 = " & myReader.Item("tb1_G0B226")
                    mySql = mySql & ",G0B228 = " & myReader.Item("tb1_G0B228")
                    mySql = mySql & ",G0B229 = " & myReader.Item("tb1_G0B229")
                    mySql = mySql & ",G0B231 = " & myReader.Item("tb1_G0B231")
                    mySql = mySql & ",G0B232 = " & myReader.Item("tb1_G0B232")
                    mySql = mySql & ",G0B233 = " & myReader.Item("tb1_G0B233")
                    mySql = mySql & ",G0B234 = " & myReader.Item("tb1_G0B234")
                    mySql = mySql & ",G0B235 = " & myReader.Item("tb1_G0B235")
                    mySql = mySql & ",G0B236 = " & myReader.Item("tb1_G0B236")
                    mySql = mySql & ",G0B237 = " & myReader.Item("tb1_G0B237")
                    mySql = mySql & ",G0B238 = " & myReader.Item("tb1_G0B238")
                    mySql = mySql & ",G0B239 = " & myReader.Item("tb1_G0B239")
                    mySql = mySql & ",G0B240 = " & myReader.Item("tb1_G0B240")
                    mySql = mySql & ",G0B241 = " & myReader.Item("tb1_G0B241")
                    mySql = mySql & ",G0B242 = " & myReader.Item("tb1_G0B242")
                    mySql = mySql & ",G0B243 = " & myReader.Item("tb1_G0B243")
                    mySql = mySql & ",G0B244 = " & myReader.Item("tb1_G0B244")
                    mySql = mySql & ",G0B246 = " & myReader.Item("tb1_G0B246")
                    mySql = mySql & ",G0B247 = " & myReader.Item("tb1_G0B247")
                    mySql = mySql & ",G0B248 = " & myReader.Item("tb1_G0B248")
                    mySql = mySql & ",G0B249 = " & myReader.Item("tb1_G0B249")
                    mySql = mySql & ",G0B250 = " & myReader.Item("tb1_G0B250")
                    mySql = mySql & ",G0B251 = " & myReader.Item("tb1_G0B251")
                    mySql = mySql & ",G0B252 = " & myReader.Item("tb1_G0B252")
                    mySql = mySql & ",G0B253 = " & myReader.Item("tb1_G0B253")
                    mySql = mySql & ",G0B254 = " & myReader.Item("tb1_G0B254")
                    mySql = mySql & ",G0B255 = " & myReader.Item("tb1_G0B255")
                    mySql = mySql & ",G0B256 = " & myReader.Item("tb1_G0B256")
                    mySql = mySql & ",G0B257 = " & myReader.Item("tb1_G0B257")
                    mySql = mySql & ",G0B258 = " & myReader.Item("tb1_G0B258")
                    mySql = mySql & ",G0B259 = " & myReader.Item("tb1_G0B259")
                    mySql = mySql & ",G0B260 = " & myReader.Item("tb1_G0B260")
                    mySql = mySql & ",G0B278 = " & myReader.Item("tb1_G0B278")
                    mySql = mySql & ",G0B279 = " & myReader.Item("tb1_G0B279")
                    mySql = mySql & ",G0B280 = " & myReader.Item("tb1_G0B280")
                    mySql = mySql & ",G0B281 = " & myReader.Item("tb1_G0B281")
                    mySql = mySql & ",G0B282 = " & myReader.Item("tb1_G0B282")
                    mySql = mySql & ",G0B283 = " & myReader.Item("tb1_G0B283")
                    mySql = mySql & ",G0B284 = " & myReader.Item("tb1_G0B284")
                    mySql = mySql & ",G0B285 = " & myReader.Item("tb1_G0B285")
                    mySql = mySql & ",G0B286 = " & myReader.Item("tb1_G0B286")
                    mySql = mySql & ",G0B287 = " & myReader.Item("tb1_G0B287")
                    mySql = mySql & ",G0B288 = " & myReader.Item("tb1_G0B288")
                    mySql = mySql & ",G0B293 = " & myReader.Item("tb1_G0B293")
                    mySql = mySql & ",G0B294 = " & myReader.Item("tb1_G0B294")
                    mySql = mySql & ",G0B295 = " & myReader.Item("tb1_G0B295")
                    mySql = mySql & ",G0B296 = " & myReader.Item("tb1_G0B296")
                    mySql = mySql & ",G0B297 = " & myReader.Item("tb1_G0B297")
                    mySql = mySql & ",G0B298 = " & myReader.Item("tb1_G0B298")
                    mySql = mySql & ",G0B299 = " & myReader.Item("tb1_G0B299")
                    mySql = mySql & ",G0B300 = " & myReader.Item("tb1_G0B300")
                    mySql = mySql & ",G0B301 = " & myReader.Item("tb1_G0B301")
                    mySql = mySql & ",G0B302 = " & myReader.Item("tb1_G0B302")
                    mySql = mySql & ",G0B303 = " & myReader.Item("tb1_G0B303")
                    mySql = mySql & ",G0B304 = " & myReader.Item("tb1_G0B304")
                    mySql = mySql & ",G0B305 = " & myReader.Item("tb1_G0B305")
                    mySql = mySql & ",G0B306 = " & myReader.Item("tb1_G0B306")
                    mySql = mySql & ",G0B307 = " & myReader.Item("tb1_G0B307")
                    mySql = mySql & ",G0B308 = " & myReader.Item("tb1_G0B308")
                    mySql = mySql & ",G0B309 = " & myReader.Item("tb1_G0B309")
                    mySql = mySql & ",G0B310 = " & myReader.Item("tb1_G0B310")
                    mySql = mySql & ",G0B311 = " & myReader.Item("tb1_G0B311")
                    mySql = mySql & ",G0B312 = " & myReader.Item("tb1_G0B312")
                    mySql = mySql & ",G0B313 = " & myReader.Item("tb1_G0B313")
                    mySql = mySql & ",G0B314 = " & myReader.Item("tb1_G0B314")
                    mySql = mySql & ",G0B315 = " & myReader.Item("tb1_G0B315")
                    mySql = mySql & ",G0B316 = " & myReader.Item("tb1_G0B316")
                    mySql = mySql & ",G0B317 = " & myReader.Item("tb1_G0B317")
                    mySql = mySql & ",G0B318 = " & myReader.Item("tb1_G0B318")
                    mySql = mySql & ",G0B319 = " & myReader.Item("tb1_G0B319")
                    mySql = mySql & ",G0B320 = " & myReader.Item("tb1_G0B320")
                    mySql = mySql & ",G0B321 = " & myReader.Item("tb1_G0B321")
                    mySql = mySql & ",G0B322 = " & myReader.Item("tb1_G0B322")
                    mySql = mySql & ",G0B323 = " & myReader.Item("tb1_G0B323")
                    mySql = mySql & ",G0B325 = " & myReader.Item("tb1_G0B325")
                    mySql = mySql & ",G0B328 = " & myReader.Item("tb1_G0B328")
                    mySql = mySql & ",G0B329 = " & myReader.Item("tb1_G0B329")
                    mySql = mySql & ",G0B330 = " & myReader.Item("tb1_G0B330")
                    mySql = mySql & ",G0B331 = " & myReader.Item("tb1_G0B331")
                    mySql = mySql & ",G0B332 = " & myReader.Item("tb1_G0B332")
                    mySql = mySql & ",G0B333 = " & myReader.Item("tb1_G0B333")
                    mySql = mySql & ",G0B334 = " & myReader.Item("tb1_G0B334")
                    mySql = mySql & ",G0B473 = " & myReader.Item("tb1_G0B473")
                    ' myWhere goes last so the SET list is complete before the WHERE clause.
                    mySql = mySql & myWhere
                    ' Runs inside the open transaction; an exception here leaves the loop and goes
                    ' to the Catch.
                    db.ExecuteSql(mySql, -1)

                Loop
            End If
            ' Reached after the last grouped row, or at once when there were none.
            db.CommitTransaction()
            合_GB合02 = True
            ' Exit Function inside the Try still runs the Finally, so the reader is disposed on
            ' success too.
            Exit Function
        Catch ex As Exception
            ' Whether a rollback happens depends on ConFlg, which is set elsewhere; when it is
            ' False, the exception is rethrown without rolling back here.
            If ConFlg = True Then
                db.RollbackTransaction()
            End If
            ' The original exception is kept as InnerException and its message is prefixed with
            ' the method name, so callers can see where it failed.
            Throw New Exception("合_GB合02 " & ex.Message, ex)
        Finally
            ' myReader is still Nothing if the failure came before ExecuteSql2 returned, hence the
            ' check before Dispose.
            If myReader IsNot Nothing Then
                myReader.Dispose()
            End If
        End Try
    End Function

End Class
