Imports System.Data.Odbc

Partial Public Class ClsSummGpig

    ''' <summary>
    ''' Rolls up a block of monthly figures in table GETUC05 onto one insurer code for one year and
    ''' one prefecture. It first adds a monthly row for each month from gskbn1 to gskbn2 through
    ''' cm.Data_Insert. It then sums the columns of every source row whose insurer, looked up in
    ''' 保険者マスタ, has NEWHCD equal to gikbn1. It writes those sums into the row whose hcd is gikbn1,
    ''' one month at a time. It returns True on success and otherwise throws, so the caller never
    ''' receives False.
    ''' </summary>
    Public Function 合_GC合05() As Boolean

        ' The reader is declared outside the Try so that the Finally block can dispose of it. It
        ' stays Nothing if the select fails before returning a reader.
        Dim rs As OdbcDataReader = Nothing
        ' The result starts as False and is set to True only after the commit. Every failure path
        ' rethrows, so False is never actually returned.
        Dim r As Boolean = False

        Dim sql As String
        Dim sqlUpdate As String
        Dim Wh As String
        Dim sqlSelect As String

        ' These are working copies because fromDateWork is advanced month by month in the loop
        ' below. The WHERE clause later still needs the unchanged gskbn1 and gskbn2 for its
        ' between range.
        Dim fromDateWork As String = gskbn1
        Dim toDateWork As String = gskbn2

        ' A Do...Loop While runs its body at least once. The first month is therefore always
        ' inserted, even when the start value is already past the end value. A span of three
        ' months gives three Data_Insert calls, each with the same year, prefecture, gikbn1 and
        ' gdiv, but a different month.
        Do
            'データベースに月次データを追加
            cm.Data_Insert("GETUC05", gﾈﾝﾄﾞ, fromDateWork,
                            gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString(), gikbn1.ToString(), gdiv.ToString())
            '次の処理期間
            fromDateWork = DateAdd("m", 1, fromDateWork)

        Loop While fromDateWork <= toDateWork

        ' The filter values are joined straight into the SQL text. nendo and tuki are quoted as
        ' strings, while tcd and the NEWHCD comparison are left unquoted as numbers. The between
        ' range uses the original gskbn1 and gskbn2, not the advanced loop variable.
        Wh = " where tb1.nendo = '" & gﾈﾝﾄﾞ & "'"
        Wh = Wh & " and tb1.tcd = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString
        Wh = Wh & " and tb1.tuki between '" & gskbn1 & "' and '" & gskbn2 & "' and "
        ' This is a correlated subquery that maps each source row's TCD and HCD to NEWHCD in
        ' 保険者マスタ. A row with no matching master entry gets NULL, fails the comparison and is left
        ' out of the sums. If the master maps gikbn1 to itself, the target row's current values
        ' are also included in its own total.
        Wh = Wh & " (select NEWHCD from 保険者マスタ where  TCD = tb1.TCD and HCD = tb1.HCD) = " & gikbn1.ToString

        ' Grouping by nendo, tuki and tcd, with nendo and tcd fixed by the filter, gives at most
        ' one result row per month in the range. The semicolon ends the statement that Wh
        ' completes.
        Wh = Wh & " group by nendo, tuki, tcd;"

        ' Each sum is aliased with a tb1_ prefix, and the update loop reads the values back under
        ' those exact names. The columns are G0C510 to G0C580 and G0C597 to G0C631, 106 in all.
        ' This list and the SET list below must stay identical, so adding or removing a column
        ' means editing both places. For example, three source rows holding 10, 20 and 5 in G0C510
        ' for one month give tb1_G0C510 = 35.
        sqlSelect = "select "
        sqlSelect = sqlSelect & " NENDO"
        sqlSelect = sqlSelect & ",TUKI"
        sqlSelect = sqlSelect & ",TCD"
        sqlSelect = sqlSelect & ",sum(G0C510) as tb1_G0C510"
        sqlSelect = sqlSelect & ",sum(G0C511) as tb1_G0C511"
        sqlSelect = sqlSelect & ",sum(G0C512) as tb1_G0C512"
        sqlSelect = sqlSelect & ",sum(G0C513) as tb1_G0C513"
        sqlSelect = sqlSelect & ",sum(G0C514) as tb1_G0C514"
        sqlSelect = sqlSelect & ",sum(G0C515) as tb1_G0C515"
        sqlSelect = sqlSelect & ",sum(G0C516) as tb1_G0C516"
        sqlSelect = sqlSelect & ",sum(G0C517) as tb1_G0C517"
        sqlSelect = sqlSelect & ",sum(G0C518) as tb1_G0C518"
        sqlSelect = sqlSelect & ",sum(G0C519) as tb1_G0C519"
        sqlSelect = sqlSelect & ",sum(G0C520) as tb1_G0C520"
        sqlSelect = sqlSelect & ",sum(G0C521) as tb1_G0C521"
        sqlSelect = sqlSelect & ",sum(G0C522) as tb1_G0C522"
        sqlSelect = sqlSelect & ",sum(G0C523) as tb1_G0C523"
        sqlSelect = sqlSelect & ",sum(G0C524) as tb1_G0C524"
        sqlSelect = sqlSelect & ",sum(G0C525) as tb1_G0C525"
        sqlSelect = sqlSelect & ",sum(G0C526) as tb1_G0C526"
        sqlSelect = sqlSelect & ",sum(G0C527) as tb1_G0C527"
        sqlSelect = sqlSelect & ",sum(G0C528) as tb1_G0C528"
        sqlSelect = sqlSelect & ",sum(G0C529) as tb1_G0C529"
        sqlSelect = sqlSelect & ",sum(G0C530) as tb1_G0C530"
        sqlSelect = sqlSelect & ",sum(G0C531) as tb1_G0C531"
        sqlSelect = sqlSelect & ",sum(G0C532) as tb1_G0C532"
        sqlSelect = sqlSelect & ",sum(G0C533) as tb1_G0C533"
        sqlSelect = sqlSelect & ",sum(G0C534) as tb1_G0C534"
        sqlSelect = sqlSelect & ",sum(G0C535) as tb1_G0C535"
        sqlSelect = sqlSelect & ",sum(G0C536) as tb1_G0C536"
        sqlSelect = sqlSelect & ",sum(G0C537) as tb1_G0C537"
        sqlSelect = sqlSelect & ",sum(G0C538) as tb1_G0C538"
        sqlSelect = sqlSelect & ",sum(G0C539) as tb1_G0C539"
        sqlSelect = sqlSelect & ",sum(G0C540) as tb1_G0C540"
        sqlSelect = sqlSelect & ",sum(G0C541) as tb1_G0C541"
        sqlSelect = sqlSelect & ",sum(G0C542) as tb1_G0C542"
        sqlSelect = sqlSelect & ",sum(G0C543) as tb1_G0C543"
        sqlSelect = sqlSelect & ",sum(G0C544) as tb1_G0C544"
        sqlSelect = sqlSelect & ",sum(G0C545) as tb1_G0C545"
        sqlSelect = sqlSelect & ",sum(G0C546) as tb1_G0C546"
        sqlSelect = sqlSelect & ",sum(G0C547) as tb1_G0C547"
        sqlSelect = sqlSelect & ",sum(G0C548) as tb1_G0C548"
        sqlSelect = sqlSelect & ",sum(G0C549) as tb1_G0C549"
        sqlSelect = sqlSelect & ",sum(G0C550) as tb1_G0C550"
        sqlSelect = sqlSelect & ",sum(G0C551) as tb1_G0C551"
        sqlSelect = sqlSelect & ",sum(G0C552) as tb1_G0C552"
        sqlSelect = sqlSelect & ",sum(G0C553) as tb1_G0C553"
        sqlSelect = sqlSelect & ",sum(G0C554) as tb1_G0C554"
        sqlSelect = sqlSelect & ",sum(G0C555) as tb1_G0C555"
        sqlSelect = sqlSelect & ",sum(G0C556) as tb1_G0C556"
        sqlSelect = sqlSelect & ",sum(G0C557) as tb1_G0C557"
        sqlSelect = sqlSelect & ",sum(G0C558) as tb1_G0C558"
        sqlSelect = sqlSelect & ",sum(G0C559) as tb1_G0C559"
        sqlSelect = sqlSelect & ",sum(G0C560) as tb1_G0C560"
        sqlSelect = sqlSelect & ",sum(G0C561) as tb1_G0C561"
        sqlSelect = sqlSelect & ",sum(G0C562) as tb1_G0C562"
        sqlSelect = sqlSelect & ",sum(G0C563) as tb1_G0C563"
        sqlSelect = sqlSelect & ",sum(G0C564) as tb1_G0C564"
        sqlSelect = sqlSelect & ",sum(G0C565) as tb1_G0C565"
        sqlSelect = sqlSelect & ",sum(G0C566) as tb1_G0C566"
        sqlSelect = sqlSelect & ",sum(G0C567) as tb1_G0C567"
        sqlSelect = sqlSelect & ",sum(G0C568) as tb1_G0C568"
        sqlSelect = sqlSelect & ",sum(G0C569) as tb1_G0C569"
        sqlSelect = sqlSelect & ",sum(G0C570) as tb1_G0C570"
        sqlSelect = sqlSelect & ",sum(G0C571) as tb1_G0C571"
        sqlSelect = sqlSelect & ",sum(G0C572) as tb1_G0C572"
        sqlSelect = sqlSelect & ",sum(G0C573) as tb1_G0C573"
        sqlSelect = sqlSelect & ",sum(G0C574) as tb1_G0C574"
        sqlSelect = sqlSelect & ",sum(G0C575) as tb1_G0C575"
        sqlSelect = sqlSelect & ",sum(G0C576) as tb1_G0C576"
        sqlSelect = sqlSelect & ",sum(G0C577) as tb1_G0C577"
        sqlSelect = sqlSelect & ",sum(G0C578) as tb1_G0C578"
        sqlSelect = sqlSelect & ",sum(G0C579) as tb1_G0C579"
        sqlSelect = sqlSelect & ",sum(G0C580) as tb1_G0C580"
        sqlSelect = sqlSelect & ",sum(G0C597) as tb1_G0C597"
        sqlSelect = sqlSelect & ",sum(G0C598) as tb1_G0C598"
        sqlSelect = sqlSelect & ",sum(G0C599) as tb1_G0C599"
        sqlSelect = sqlSelect & ",sum(G0C600) as tb1_G0C600"
        sqlSelect = sqlSelect & ",sum(G0C601) as tb1_G0C601"
        sqlSelect = sqlSelect & ",sum(G0C602) as tb1_G0C602"
        sqlSelect = sqlSelect & ",sum(G0C603) as tb1_G0C603"
        sqlSelect = sqlSelect & ",sum(G0C604) as tb1_G0C604"
        sqlSelect = sqlSelect & ",sum(G0C605) as tb1_G0C605"
        sqlSelect = sqlSelect & ",sum(G0C606) as tb1_G0C606"
        sqlSelect = sqlSelect & ",sum(G0C607) as tb1_G0C607"
        sqlSelect = sqlSelect & ",sum(G0C608) as tb1_G0C608"
        sqlSelect = sqlSelect & ",sum(G0C609) as tb1_G0C609"
        sqlSelect = sqlSelect & ",sum(G0C610) as tb1_G0C610"
        sqlSelect = sqlSelect & ",sum(G0C611) as tb1_G0C611"
        sqlSelect = sqlSelect & ",sum(G0C612) as tb1_G0C612"
        sqlSelect = sqlSelect & ",sum(G0C613) as tb1_G0C613"
        sqlSelect = sqlSelect & ",sum(G0C614) as tb1_G0C614"
        sqlSelect = sqlSelect & ",sum(G0C615) as tb1_G0C615"
        sqlSelect = sqlSelect & ",sum(G0C616) as tb1_G0C616"
        sqlSelect = sqlSelect & ",sum(G0C617) as tb1_G0C617"
        sqlSelect = sqlSelect & ",sum(G0C618) as tb1_G0C618"
        sqlSelect = sqlSelect & ",sum(G0C619) as tb1_G0C619"
        sqlSelect = sqlSelect & ",sum(G0C620) as tb1_G0C620"
        sqlSelect = sqlSelect & ",sum(G0C621) as tb1_G0C621"
        sqlSelect = sqlSelect & ",sum(G0C622) as tb1_G0C622"
        sqlSelect = sqlSelect & ",sum(G0C623) as tb1_G0C623"
        sqlSelect = sqlSelect & ",sum(G0C624) as tb1_G0C624"
        sqlSelect = sqlSelect & ",sum(G0C625) as tb1_G0C625"
        sqlSelect = sqlSelect & ",sum(G0C626) as tb1_G0C626"
        sqlSelect = sqlSelect & ",sum(G0C627) as tb1_G0C627"
        sqlSelect = sqlSelect & ",sum(G0C628) as tb1_G0C628"
        sqlSelect = sqlSelect & ",sum(G0C629) as tb1_G0C629"
        sqlSelect = sqlSelect & ",sum(G0C630) as tb1_G0C630"
        sqlSelect = sqlSelect & ",sum(G0C631) as tb1_G0C631"
        sqlSelect = sqlSelect & " from GETUC05 as tb1"
        sqlSelect = sqlSelect & Wh

        ' The inserts above run before BeginTransaction, outside the transaction this method
        ' opens. Only the select and the updates fall inside it.
        Try
            db.BeginTransaction()

            ' The query string sqlSelect is passed together with -1. Rows come back through a
            ' reader that stays open while the updates below are issued.
            rs = db.ExecuteSql2(sqlSelect, -1)

            ' When no source row matches, nothing is updated. The empty transaction is still
            ' committed, and the method returns True.
            If rs.HasRows = True Then

                '取得データの数だけループする
                While rs.Read()
                    ' Wh is rebuilt here, replacing the select's filter. Each update targets the
                    ' single month of the current grouped row, with hcd fixed to gikbn1, so the
                    ' summed values land only on the rolled-up code's row. If no row with that key
                    ' exists, the update changes nothing.
                    Wh = " where nendo = '" & rs("nendo") & "'"
                    Wh = Wh & " and tuki =  " & "'" & rs("tuki") & "'"
                    Wh = Wh & " and tcd = " & rs("tcd")
                    Wh = Wh & " and hcd = " & gikbn1.ToString

                    ' The update text starts again from sqlUpdate for every grouped row, so no
                    ' column assignments carry over from the previous month. Each column is
                    ' overwritten with its sum rather than added to, so running the method twice
                    ' sets the same totals.
                    sqlUpdate = "update GETUC05 set "
                    ' Each tb1_ value is joined into the SQL as text, and the order of the pairs
                    ' matches the select list.
                    sql = sqlUpdate & " G0C510 = " & rs("tb1_G0C510")
                    sql = sql & ",G0C511 = " & rs("tb1_G0C511")
                    sql = sql & ",G0C512 = " & rs("tb1_G0C512")
                    sql = sql & ",G0C513 = " & rs("tb1_G0C513")
                    sql = sql & ",G0C514 = " & rs("tb1_G0C514")
                    sql = sql & ",G0C515 = " & rs("tb1_G0C515")
                    sql = sql & ",G0C516 = " & rs("tb1_G0C516")
                    sql = sql & ",G0C517 = " & rs("tb1_G0C517")
                    sql = sql & ",G0C518 = " & rs("tb1_G0C518")
                    sql = sql & ",G0C519 = " & rs("tb1_G0C519")
                    sql = sql & ",G0C520 = " & rs("tb1_G0C520")
                    sql = sql & ",G0C521 = " & rs("tb1_G0C521")
                    sql = sql & ",G0C522 = " & rs("tb1_G0C522")
                    sql = sql & ",G0C523 = " & rs("tb1_G0C523")
                    sql = sql & ",G0C524 = " & rs("tb1_G0C524")
                    sql = sql & ",G0C525 = " & rs("tb1_G0C525")
                    sql = sql & ",G0C526 = " & rs("tb1_G0C526")
                    sql = sql & ",G0C527 = " & rs("tb1_G0C527")
                    sql = sql & ",G0C528 = " & rs("tb1_G0C528")
                    sql = sql & ",G0C529 = " & rs("tb1_G0C529")
                    sql = sql & ",G0C530 = " & rs("tb1_G0C530")
                    sql = sql & ",G0C531 = " & rs("tb1_G0C531")
                    sql = sql & ",G0C532 = " & rs("tb1_G0C532")
                    sql = sql & ",G0C533 = " & rs("tb1_G0C533")
                    sql = sql & ",G0C534 = " & rs("tb1_G0C534")
                    sql = sql & ",G0C535 = " & rs("tb1_G0C535")
                    sql = sql & ",G0C536 = " & rs("tb1_G0C536")
                    sql = sql & ",G0C537 = " & rs("tb1_G0C537")
                    sql = sql & ",G0C538 = " & rs("tb1_G0C538")
                    sql = sql & ",G0C539 = " & rs("tb1_G0C539")
                    sql = sql & ",G0C540 = " & rs("tb1_G0C540")
                    sql = sql & ",G0C541 = " & rs("tb1_G0C541")
                    sql = sql & ",G0C542 = " & rs("tb1_G0C542")
                    sql = sql & ",G0C543 = " & rs("tb1_G0C543")
                    sql = sql & ",G0C544 = " & rs("tb1_G0C544")
                    sql = sql & ",G0C545 = " & rs("tb1_G0C545")
                    sql = sql & ",G0C546 = " & rs("tb1_G0C546")
                    sql = sql & ",G0C547 = " & rs("tb1_G0C547")
                    sql = sql & ",G0C548 = " & rs("tb1_G0C548")
                    sql = sql & ",G0C549 = " & rs("tb1_G0C549")
                    sql = sql & ",G0C550 = " & rs("tb1_G0C550")
                    sql = sql & ",G0C551 = " & rs("tb1_G0C551")
                    sql = sql & ",G0C552 = " & rs("tb1_G0C552")
                    sql = sql & ",G0C553 = " & rs("tb1_G0C553")
                    sql = sql & ",G0C554 = " & rs("tb1_G0C554")
                    sql = sql & ",G0C555 = " & rs("tb1_G0C555")
                    sql = sql & ",G0C556 = " & rs("tb1_G0C556")
                    sql = sql & ",G0C557 = " & rs("tb1_G0C557")
                    sql = sql & ",G0C558 = " & rs("tb1_G0C558")
                    sql = sql & ",G0C559 = " & rs("tb1_G0C559")
                    sql = sql & ",G0C560 = " & rs("tb1_G0C560")
                    sql = sql & ",G0C561 = " & rs("tb1_G0C561")
                    sql = sql & ",G0C562 = " & rs("tb1_G0C562")
                    sql = sql & ",G0C563 = " & rs("tb1_G0C563")
                    sql = sql & ",G0C564 = " & rs("tb1_G0C564")
                    sql = sql & ",G0C565 = " & rs("tb1_G0C565")
                    sql = sql & ",G0C566 = " & rs("tb1_G0C566")
                    sql = sql & ",G0C567 = " & rs("tb1_G0C567")
                    sql = sql & ",G0C568 = " & rs("tb1_G0C568")
                    sql = sql & ",G0C569 = " & rs("tb1_G0C569")
                    sql = sql & ",G0C570 = " & rs("tb1_G0C570")
                    sql = sql & ",G0C571 = " & rs("tb1_G0C571")
                    sql = sql & ",G0C572 = " & rs("tb1_G0C572")
                    sql = sql & ",G0C573 = " & rs("tb1_G0C573")
                    sql = sql & ",G0C574 = " & rs("tb1_G0C574")
                    sql = sql & ",G0C575 = " & rs("tb1_G0C575")
                    sql = sql & ",G0C576 = " & rs("tb1_G0C576")
                    sql = sql & ",G0C577 = " & rs("tb1_G0C577")
                    sql = sql & ",G0C578 = " & rs("tb1_G0C578")
                    sql = sql & ",G0C579 = " & rs("tb1_G0C579")
                    sql = sql & ",G0C580 = " & rs("tb1_G0C580")
                    sql = sql & ",G0C597 = " & rs("tb1_G0C597")
                    sql = sql & ",G0C598 = " & rs("tb1_G0C598")
                    sql = sql & ",G0C599 = " & rs("tb1_G0C599")
                    sql = sql & ",G0C600 = " & rs("tb1_G0C600")
                    sql = sql & ",G0C601 = " & rs("tb1_G0C601")
                    sql = sql & ",G0C602 = " & rs("tb1_G0C602")
                    sql = sql & ",G0C603 = " & rs("tb1_G0C603")
                    sql = sql & ",G0C604 = " & rs("tb1_G0C604")
                    sql = sql & ",G0C605 = " & rs("tb1_G0C605")
                    sql = sql & ",G0C606 = " & rs("tb1_G0C606")
                    sql = sql & ",G0C607 = " & rs("tb1_G0C607")
                    sql = sql & ",G0C608 = " & rs("tb1_G0C608")
                    sql = sql & ",G0C609 = " & rs("tb1_G0C609")
                    sql = sql & ",G0C610 = " & rs("tb1_G0C610")
                    sql = sql & ",G0C611 = " & rs("tb1_G0C611")
                    sql = sql & ",G0C612 = " & rs("tb1_G0C612")
                    sql = sql & ",G0C613 = " & rs("tb1_G0C613")
                    sql = sql & ",G0C614 = " & rs("tb1_G0C614")
                    sql = sql & ",G0C615 = " & rs("tb1_G0C615")
                    sql = sql & ",G0C616 = " & rs("tb1_G0C616")
                    sql = sql & ",G0C617 = " & rs("tb1_G0C617")
                    sql = sql & ",G0C618 = " & rs("tb1_G0C618")
                    sql = sql & ",G0C619 = " & rs("tb1_G0C619")
                    sql = sql & ",G0C620 = " & rs("tb1_G0C620")
                    sql = sql & ",G0C621 = " & rs("tb1_G0C621")
                    sql = sql & ",G0C622 = " & rs("tb1_G0C622")
                    sql = sql & ",G0C623 = " & rs("tb1_G0C623")
                    sql = sql & ",G0C624 = " & rs("tb1_G0C624")
                    sql = sql & ",G0C625 = " & rs("tb1_G0C625")
                    sql = sql & ",G0C626 = " & rs("tb1_G0C626")
                    sql = sql & ",G0C627 = " & rs("tb1_G0C627")
                    sql = sql & ",G0C628 = " & rs("tb1_G0C628")
                    sql = sql & ",G0C629 = " & rs("tb1_G0C629")
                    sql = sql & ",G0C630 = " & rs("tb1_G0C630")
                    sql = sql & ",G0C631 = " & rs("tb1_G0C631")
                    sql = sql & Wh
                    ' Each month's update runs inside the open transaction. A failure on any month
                    ' reaches the Catch block, so the months already updated are rolled back along
                    ' with it when the rollback runs.
                    db.ExecuteSql(sql, -1)

                End While
            End If

            ' The commit happens only after every grouped row has been read and updated. Only then
            ' is r set to True.
            db.CommitTransaction()
            r = True

        Catch ex As Exception
            ' The rollback is attempted only when ConFlg is True. In every case the error is
            ' rethrown with the method name prefixed to the message and the original exception
            ' kept as the inner exception.
            If ConFlg = True Then db.RollbackTransaction()
            Throw New Exception("合_GC合05 " & ex.Message, ex)
        Finally
            ' The reader is disposed of on both success and failure. The Nothing check covers the
            ' case where ExecuteSql2 threw before assigning rs.
            If rs IsNot Nothing Then rs.Dispose()
        End Try
        ' r can only be True here, because every exception leaves through the rethrow above.
        Return r

    End Function

End Class
