Option Strict Off

Imports System.Data.SqlClient
Imports System.Data.Odbc

Partial Public Class ClsSummGpig

    '------------------------------------------------------------------------------------
    '
    '   機能：年度内月分保有者数(国保含)・市町村単位　月別加算計
    '
    '   返し：True:正常終了
    '
    '------------------------------------------------------------------------------------
    Public Function 合_GC合02() As Boolean
        ' Opened by the aggregate query inside the Try and disposed in the Finally block; it stays
        ' Nothing if anything fails before the query runs, which is why the Finally block checks
        ' it before disposing.
        Dim dr As OdbcDataReader = Nothing		    'データリーダー
        ' Set to True only after the commit succeeds. Every failure inside the Try is rethrown, so
        ' the function either returns True or throws and never returns False.
        Dim bln As Boolean = False              	'返送値

        ' Holds one UPDATE statement, rebuilt for each aggregated row read from the reader.
        Dim sSql As String
        ' sWhere_a is used twice: first as the tail of the aggregate SELECT, then rebuilt for each
        ' row as the key filter of that row's UPDATE.
        Dim sWhere_a, sset_a, sSql_a As String
        ' Month cursor for the pre-loop. It is kept as a String, so each DateAdd result is
        ' converted back to text before it is compared with cedate.
        Dim csdate As String
        Dim cedate As String

        ' The same two bounds also form the tuki BETWEEN range of the SELECT, so the months
        ' visited here and the months aggregated there come from one pair of values.
        csdate = gskbn1
        cedate = gskbn2

        ' Post-tested loop: it runs at least once even when the start is later than the end. For
        ' example, a start of 2023/04/01 and an end of 2024/03/01 give twelve calls, one per
        ' month, if the converted text keeps that year-first form.
        Do
            ' Each call gets the table name GETUC02, the year, the month text and the same gikbn1
            ' key that the UPDATE later targets. This runs before the transaction and outside the
            ' Try, so a failing CInt on non-numeric text propagates unwrapped and nothing is
            ' rolled back.
            cm.Data_Insert("GETUC02", gﾈﾝﾄﾞ, csdate, CInt(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString), CInt(gikbn1.ToString), CInt(gdiv.ToString))
            ' DateAdd returns a Date, and assigning it to the String variable converts it with the
            ' current culture's date format.
            csdate = DateAdd("m", 1, csdate)
            ' Both operands are strings, so the test compares text order. It matches date order
            ' only while both values share one fixed-width, year-first format.
            If csdate > cedate Then
                Exit Do
            End If
        Loop

        '更新ＳＥＬＥＣＴ
        sWhere_a = " where tb1.nendo = '" & gﾈﾝﾄﾞ & "' and tb1.tcd = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString
        ' BETWEEN is inclusive at both ends and compares tuki as quoted text, so the range bounds
        ' must use the same format as the stored tuki values.
        sWhere_a += " and tb1.tuki between '" & gskbn1 & "' and '" & gskbn2 & "' and "
        ' The correlated scalar subquery keeps a row only when its insurer-master mapping equals
        ' gikbn1. A row with no master entry yields NULL and is dropped. More than one matching
        ' master row makes the query fail.
        sWhere_a += " (select NEWHCD from 保険者マスタ where  TCD = tb1.TCD and HCD = tb1.HCD) = " & gikbn1.ToString
        ' Grouping by year, month and tcd gives one row per month. Because tcd is fixed by the
        ' filter, each month in the range yields at most one aggregated row.
        sWhere_a += " group by nendo, tuki, tcd;"

        ' The summed columns come in blocks: 180, 187–239, 372–395, 438–461 and 581–586. The
        ' UPDATE below must list exactly the same aliases. Adding or removing a column here
        ' without the matching SET entry breaks the pairing.
        sSql_a = "select "
        sSql_a += " NENDO"
        sSql_a += ",TUKI"
        sSql_a += ",TCD"
        sSql_a += ",sum(G0C180) as tb1_G0C180"
        sSql_a += ",sum(G0C187) as tb1_G0C187"
        sSql_a += ",sum(G0C188) as tb1_G0C188"
        sSql_a += ",sum(G0C189) as tb1_G0C189"
        sSql_a += ",sum(G0C190) as tb1_G0C190"
        sSql_a += ",sum(G0C191) as tb1_G0C191"
        sSql_a += ",sum(G0C192) as tb1_G0C192"
        sSql_a += ",sum(G0C193) as tb1_G0C193"
        sSql_a += ",sum(G0C194) as tb1_G0C194"
        sSql_a += ",sum(G0C195) as tb1_G0C195"
        sSql_a += ",sum(G0C196) as tb1_G0C196"
        sSql_a += ",sum(G0C197) as tb1_G0C197"
        sSql_a += ",sum(G0C198) as tb1_G0C198"
        sSql_a += ",sum(G0C199) as tb1_G0C199"
        sSql_a += ",sum(G0C200) as tb1_G0C200"
        sSql_a += ",sum(G0C201) as tb1_G0C201"
        sSql_a += ",sum(G0C202) as tb1_G0C202"
        sSql_a += ",sum(G0C203) as tb1_G0C203"
        sSql_a += ",sum(G0C204) as tb1_G0C204"
        sSql_a += ",sum(G0C205) as tb1_G0C205"
        sSql_a += ",sum(G0C206) as tb1_G0C206"
        sSql_a += ",sum(G0C207) as tb1_G0C207"
        sSql_a += ",sum(G0C208) as tb1_G0C208"
        sSql_a += ",sum(G0C209) as tb1_G0C209"
        sSql_a += ",sum(G0C210) as tb1_G0C210"
        sSql_a += ",sum(G0C211) as tb1_G0C211"
        sSql_a += ",sum(G0C212) as tb1_G0C212"
        sSql_a += ",sum(G0C213) as tb1_G0C213"
        sSql_a += ",sum(G0C214) as tb1_G0C214"
        sSql_a += ",sum(G0C215) as tb1_G0C215"
        sSql_a += ",sum(G0C216) as tb1_G0C216"
        sSql_a += ",sum(G0C217) as tb1_G0C217"
        sSql_a += ",sum(G0C218) as tb1_G0C218"
        sSql_a += ",sum(G0C219) as tb1_G0C219"
        sSql_a += ",sum(G0C220) as tb1_G0C220"
        sSql_a += ",sum(G0C221) as tb1_G0C221"
        sSql_a += ",sum(G0C222) as tb1_G0C222"
        sSql_a += ",sum(G0C223) as tb1_G0C223"
        sSql_a += ",sum(G0C224) as tb1_G0C224"
        sSql_a += ",sum(G0C225) as tb1_G0C225"
        sSql_a += ",sum(G0C226) as tb1_G0C226"
        sSql_a += ",sum(G0C227) as tb1_G0C227"
        sSql_a += ",sum(G0C228) as tb1_G0C228"
        sSql_a += ",sum(G0C229) as tb1_G0C229"
        sSql_a += ",sum(G0C230) as tb1_G0C230"
        sSql_a += ",sum(G0C231) as tb1_G0C231"
        sSql_a += ",sum(G0C232) as tb1_G0C232"
        sSql_a += ",sum(G0C233) as tb1_G0C233"
        sSql_a += ",sum(G0C234) as tb1_G0C234"
        sSql_a += ",sum(G0C235) as tb1_G0C235"
        sSql_a += ",sum(G0C236) as tb1_G0C236"
        sSql_a += ",sum(G0C237) as tb1_G0C237"
        sSql_a += ",sum(G0C238) as tb1_G0C238"
        sSql_a += ",sum(G0C239) as tb1_G0C239"
        sSql_a += ",sum(G0C372) as tb1_G0C372"
        sSql_a += ",sum(G0C373) as tb1_G0C373"
        sSql_a += ",sum(G0C374) as tb1_G0C374"
        sSql_a += ",sum(G0C375) as tb1_G0C375"
        sSql_a += ",sum(G0C376) as tb1_G0C376"
        sSql_a += ",sum(G0C377) as tb1_G0C377"
        sSql_a += ",sum(G0C378) as tb1_G0C378"
        sSql_a += ",sum(G0C379) as tb1_G0C379"
        sSql_a += ",sum(G0C380) as tb1_G0C380"
        sSql_a += ",sum(G0C381) as tb1_G0C381"
        sSql_a += ",sum(G0C382) as tb1_G0C382"
        sSql_a += ",sum(G0C383) as tb1_G0C383"
        sSql_a += ",sum(G0C384) as tb1_G0C384"
        sSql_a += ",sum(G0C385) as tb1_G0C385"
        sSql_a += ",sum(G0C386) as tb1_G0C386"
        sSql_a += ",sum(G0C387) as tb1_G0C387"
        sSql_a += ",sum(G0C388) as tb1_G0C388"
        sSql_a += ",sum(G0C389) as tb1_G0C389"
        sSql_a += ",sum(G0C390) as tb1_G0C390"
        sSql_a += ",sum(G0C391) as tb1_G0C391"
        sSql_a += ",sum(G0C392) as tb1_G0C392"
        sSql_a += ",sum(G0C393) as tb1_G0C393"
        sSql_a += ",sum(G0C394) as tb1_G0C394"
        sSql_a += ",sum(G0C395) as tb1_G0C395"
        sSql_a += ",sum(G0C438) as tb1_G0C438"
        sSql_a += ",sum(G0C439) as tb1_G0C439"
        sSql_a += ",sum(G0C440) as tb1_G0C440"
        sSql_a += ",sum(G0C441) as tb1_G0C441"
        sSql_a += ",sum(G0C442) as tb1_G0C442"
        sSql_a += ",sum(G0C443) as tb1_G0C443"
        sSql_a += ",sum(G0C444) as tb1_G0C444"
        sSql_a += ",sum(G0C445) as tb1_G0C445"
        sSql_a += ",sum(G0C446) as tb1_G0C446"
        sSql_a += ",sum(G0C447) as tb1_G0C447"
        sSql_a += ",sum(G0C448) as tb1_G0C448"
        sSql_a += ",sum(G0C449) as tb1_G0C449"
        sSql_a += ",sum(G0C450) as tb1_G0C450"
        sSql_a += ",sum(G0C451) as tb1_G0C451"
        sSql_a += ",sum(G0C452) as tb1_G0C452"
        sSql_a += ",sum(G0C453) as tb1_G0C453"
        sSql_a += ",sum(G0C454) as tb1_G0C454"
        sSql_a += ",sum(G0C455) as tb1_G0C455"
        sSql_a += ",sum(G0C456) as tb1_G0C456"
        sSql_a += ",sum(G0C457) as tb1_G0C457"
        sSql_a += ",sum(G0C458) as tb1_G0C458"
        sSql_a += ",sum(G0C459) as tb1_G0C459"
        sSql_a += ",sum(G0C460) as tb1_G0C460"
        sSql_a += ",sum(G0C461) as tb1_G0C461"
        sSql_a += ",sum(G0C581) as tb1_G0C581"
        sSql_a += ",sum(G0C582) as tb1_G0C582"
        sSql_a += ",sum(G0C583) as tb1_G0C583"
        sSql_a += ",sum(G0C584) as tb1_G0C584"
        sSql_a += ",sum(G0C585) as tb1_G0C585"
        sSql_a += ",sum(G0C586) as tb1_G0C586"
        ' The source and the target of the totals are the same table: the detail rows are summed,
        ' and the totals are written back into its rows.
        sSql_a += " from GETUC02 as tb1"
        sSql_a += sWhere_a

        ' The aggregate SELECT and every UPDATE share one transaction, so the per-month totals are
        ' committed together or rolled back together.
        Try
            'トランザクション開始
            db.BeginTransaction()

            ' The reader stays open while the loop issues UPDATEs against the same table through
            ' db.
            dr = db.ExecuteSql2(sSql_a, -1)

            ' When no rows match, nothing is updated, the empty transaction is still committed,
            ' and the function returns True.
            If dr.HasRows Then
                ' One pass per aggregated month. Each row becomes exactly one UPDATE statement.
                While dr.Read()

                    ' nendo and tuki are quoted as text and tcd and hcd are left unquoted, which
                    ' mirrors how the SELECT filter compares those columns.
                    sWhere_a = " where nendo = '" & dr("nendo") & "'"
                    sWhere_a &= " and tuki =  " & "'" & dr("tuki") & "'"
                    sWhere_a &= " and tcd = " & dr("tcd")
                    ' The target row is the one whose hcd equals gikbn1. The totals came from rows
                    ' whose NEWHCD equals gikbn1, so they are gathered into that key's row for
                    ' each month. If no such row exists, the UPDATE changes nothing and raises no
                    ' error.
                    sWhere_a &= " and hcd = " & gikbn1.ToString

                    ' Every SET value is concatenated in from the reader as literal text, in the
                    ' same column order as the SELECT list.
                    sSql = "update GETUC02 set "
                    sSql &= " G0C180 = " & dr("tb1_G0C180")
                    sSql &= ",G0C187 = " & dr("tb1_G0C187")
                    sSql &= ",G0C188 = " & dr("tb1_G0C188")
                    sSql &= ",G0C189 = " & dr("tb1_G0C189")
                    sSql &= ",G0C190 = " & dr("tb1_G0C190")
                    sSql &= ",G0C191 = " & dr("tb1_G0C191")
                    sSql &= ",G0C192 = " & dr("tb1_G0C192")
                    sSql &= ",G0C193 = " & dr("tb1_G0C193")
                    sSql &= ",G0C194 = " & dr("tb1_G0C194")
                    sSql &= ",G0C195 = " & dr("tb1_G0C195")
                    sSql &= ",G0C196 = " & dr("tb1_G0C196")
                    sSql &= ",G0C197 = " & dr("tb1_G0C197")
                    sSql &= ",G0C198 = " & dr("tb1_G0C198")
                    sSql &= ",G0C199 = " & dr("tb1_G0C199")
                    sSql &= ",G0C200 = " & dr("tb1_G0C200")
                    sSql &= ",G0C201 = " & dr("tb1_G0C201")
                    sSql &= ",G0C202 = " & dr("tb1_G0C202")
                    sSql &= ",G0C203 = " & dr("tb1_G0C203")
                    sSql &= ",G0C204 = " & dr("tb1_G0C204")
                    sSql &= ",G0C205 = " & dr("tb1_G0C205")
                    sSql &= ",G0C206 = " & dr("tb1_G0C206")
                    sSql &= ",G0C207 = " & dr("tb1_G0C207")
                    sSql &= ",G0C208 = " & dr("tb1_G0C208")
                    sSql &= ",G0C209 = " & dr("tb1_G0C209")
                    sSql &= ",G0C210 = " & dr("tb1_G0C210")
                    sSql &= ",G0C211 = " & dr("tb1_G0C211")
                    sSql &= ",G0C212 = " & dr("tb1_G0C212")
                    sSql &= ",G0C213 = " & dr("tb1_G0C213")
                    sSql &= ",G0C214 = " & dr("tb1_G0C214")
                    sSql &= ",G0C215 = " & dr("tb1_G0C215")
                    sSql &= ",G0C216 = " & dr("tb1_G0C216")
                    sSql &= ",G0C217 = " & dr("tb1_G0C217")
                    sSql &= ",G0C218 = " & dr("tb1_G0C218")
                    sSql &= ",G0C219 = " & dr("tb1_G0C219")
                    sSql &= ",G0C220 = " & dr("tb1_G0C220")
                    sSql &= ",G0C221 = " & dr("tb1_G0C221")
                    sSql &= ",G0C222 = " & dr("tb1_G0C222")
                    sSql &= ",G0C223 = " & dr("tb1_G0C223")
                    sSql &= ",G0C224 = " & dr("tb1_G0C224")
                    sSql &= ",G0C225 = " & dr("tb1_G0C225")
                    sSql &= ",G0C226 = " & dr("tb1_G0C226")
                    sSql &= ",G0C227 = " & dr("tb1_G0C227")
                    sSql &= ",G0C228 = " & dr("tb1_G0C228")
                    sSql &= ",G0C229 = " & dr("tb1_G0C229")
                    sSql &= ",G0C230 = " & dr("tb1_G0C230")
                    sSql &= ",G0C231 = " & dr("tb1_G0C231")
                    sSql &= ",G0C232 = " & dr("tb1_G0C232")
                    sSql &= ",G0C233 = " & dr("tb1_G0C233")
                    sSql &= ",G0C234 = " & dr("tb1_G0C234")
                    sSql &= ",G0C235 = " & dr("tb1_G0C235")
                    sSql &= ",G0C236 = " & dr("tb1_G0C236")
                    sSql &= ",G0C237 = " & dr("tb1_G0C237")
                    sSql &= ",G0C238 = " & dr("tb1_G0C238")
                    sSql &= ",G0C239 = " & dr("tb1_G0C239")
                    sSql &= ",G0C372 = " & dr("tb1_G0C372")
                    sSql &= ",G0C373 = " & dr("tb1_G0C373")
                    sSql &= ",G0C374 = " & dr("tb1_G0C374")
                    sSql &= ",G0C375 = " & dr("tb1_G0C375")
                    sSql &= ",G0C376 = " & dr("tb1_G0C376")
                    sSql &= ",G0C377 = " & dr("tb1_G0C377")
                    sSql &= ",G0C378 = " & dr("tb1_G0C378")
                    sSql &= ",G0C379 = " & dr("tb1_G0C379")
                    sSql &= ",G0C380 = " & dr("tb1_G0C380")
                    sSql &= ",G0C381 = " & dr("tb1_G0C381")
                    sSql &= ",G0C382 = " & dr("tb1_G0C382")
                    sSql &= ",G0C383 = " & dr("tb1_G0C383")
                    sSql &= ",G0C384 = " & dr("tb1_G0C384")
                    sSql &= ",G0C385 = " & dr("tb1_G0C385")
                    sSql &= ",G0C386 = " & dr("tb1_G0C386")
                    sSql &= ",G0C387 = " & dr("tb1_G0C387")
                    sSql &= ",G0C388 = " & dr("tb1_G0C388")
                    sSql &= ",G0C389 = " & dr("tb1_G0C389")
                    sSql &= ",G0C390 = " & dr("tb1_G0C390")
                    sSql &= ",G0C391 = " & dr("tb1_G0C391")
                    sSql &= ",G0C392 = " & dr("tb1_G0C392")
                    sSql &= ",G0C393 = " & dr("tb1_G0C393")
                    sSql &= ",G0C394 = " & dr("tb1_G0C394")
                    sSql &= ",G0C395 = " & dr("tb1_G0C395")
                    sSql &= ",G0C438 = " & dr("tb1_G0C438")
                    sSql &= ",G0C439 = " & dr("tb1_G0C439")
                    sSql &= ",G0C440 = " & dr("tb1_G0C440")
                    sSql &= ",G0C441 = " & dr("tb1_G0C441")
                    sSql &= ",G0C442 = " & dr("tb1_G0C442")
                    sSql &= ",G0C443 = " & dr("tb1_G0C443")
                    sSql &= ",G0C444 = " & dr("tb1_G0C444")
                    sSql &= ",G0C445 = " & dr("tb1_G0C445")
                    sSql &= ",G0C446 = " & dr("tb1_G0C446")
                    sSql &= ",G0C447 = " & dr("tb1_G0C447")
                    sSql &= ",G0C448 = " & dr("tb1_G0C448")
                    sSql &= ",G0C449 = " & dr("tb1_G0C449")
                    sSql &= ",G0C450 = " & dr("tb1_G0C450")
                    sSql &= ",G0C451 = " & dr("tb1_G0C451")
                    sSql &= ",G0C452 = " & dr("tb1_G0C452")
                    sSql &= ",G0C453 = " & dr("tb1_G0C453")
                    sSql &= ",G0C454 = " & dr("tb1_G0C454")
                    sSql &= ",G0C455 = " & dr("tb1_G0C455")
                    sSql &= ",G0C456 = " & dr("tb1_G0C456")
                    sSql &= ",G0C457 = " & dr("tb1_G0C457")
                    sSql &= ",G0C458 = " & dr("tb1_G0C458")
                    sSql &= ",G0C459 = " & dr("tb1_G0C459")
                    sSql &= ",G0C460 = " & dr("tb1_G0C460")
                    sSql &= ",G0C461 = " & dr("tb1_G0C461")
                    sSql &= ",G0C581 = " & dr("tb1_G0C581")
                    sSql &= ",G0C582 = " & dr("tb1_G0C582")
                    sSql &= ",G0C583 = " & dr("tb1_G0C583")
                    sSql &= ",G0C584 = " & dr("tb1_G0C584")
                    sSql &= ",G0C585 = " & dr("tb1_G0C585")
                    sSql &= ",G0C586 = " & dr("tb1_G0C586")

                    ' Without this filter the UPDATE would overwrite every row of GETUC02.
                    sSql += sWhere_a

                    ' Any failing statement jumps to the Catch block, which abandons all updates
                    ' made so far in this call.
                    db.ExecuteSql(sSql, -1)

                End While
            End If

            'トランザクション終了
            db.CommitTransaction()

            ' Reached only after the commit, so True means every month's UPDATE was committed.
            bln = True

        Catch ex As Exception
            'トランザクションロールバック
            If CType(ConFlg, Boolean) = True Then
                ' Rollback depends on ConFlg rather than on whether BeginTransaction itself
                ' succeeded.
                db.RollbackTransaction()
            End If
            ' The original exception is kept as InnerException, and its message is prefixed with
            ' the function name so callers can tell which aggregation failed.
            Throw New Exception("合_GC合02 " + ex.Message, ex)
        Finally

            ' Runs on success and on failure alike, so the reader is released even after the
            ' commit or the rethrow.
            If dr IsNot Nothing Then
                dr.Dispose()
            End If

        End Try

        ' Only the success path reaches this line, so the value returned here is always True.
        Return bln

    End Function


End Class
