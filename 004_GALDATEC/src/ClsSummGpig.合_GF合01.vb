Imports System.Data.Odbc

Partial Public Class ClsSummGpig

    ''' <summary>
    ''' Runs in two phases that read only class-level fields (gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gikbn1, gskbn1,
    ''' gskbn2, gdiv), so those fields must be set before it is called. The first phase calls
    ''' cm.Data_Insert once for each month from gskbn1 through gskbn2. The second phase runs one
    ''' grouped query over GETUF0, then writes each month's sums back with one UPDATE per result
    ''' row. The target is the GETUF0 row whose hcd equals gikbn1. It returns True on every normal
    ''' return, and any failure reaches the caller as an exception.
    ''' </summary>
    Public Function 合_GF合01() As Boolean
        ' Declared outside the Try so the Finally block can dispose whatever reader db.ExecuteSql2
        ' returned, even when an update partway through the loop throws.
        Dim dbOraReader As OdbcDataReader = Nothing
        ' Set to True only after db.CommitTransaction returns. The Catch always rethrows, so a
        ' caller never actually receives this False starting value.
        Dim flgSeikyu As Boolean = False
        ' Holds the full grouped SELECT: the key columns and sum list built below, followed by
        ' strWHERE.
        Dim strSQL As String
        ' Holds the filter, range and GROUP BY tail. It is appended last, which is why it ends
        ' with the statement's semicolon.
        Dim strWHERE As String
        ' Rebuilt for every result row. It picks one target row by that row's nendo, tuki and tcd,
        ' with hcd fixed to gikbn1.
        Dim strwhere_upd As String
        ' Despite its name, this holds an UPDATE statement, rebuilt once per grouped result row.
        Dim strIns As String

        ' Month cursor for the first loop. It advances one month per pass, so gskbn1 itself stays
        ' unchanged for the tuki range in strWHERE.
        Dim wsDate As String
        Dim wDate As String

        wsDate = gskbn1
        ' Fixed upper bound for the month loop. It is copied once, and only wsDate moves.
        wDate = gskbn2

        ' The loop sits outside the Try, so an exception from cm.Data_Insert propagates unwrapped,
        ' and no transaction call has been made yet at that point. Do ... Loop Until tests after
        ' the body, so Data_Insert runs at least once even when gskbn1 is already later than
        ' gskbn2. Example: if gskbn2 is three months after gskbn1, the body runs for the start
        ' month and the next three, four calls in all. The fifth value then ends the loop.
        Do
            '対象データレコード作成
            Call cm.Data_Insert("GETUF0", gﾈﾝﾄﾞ, wsDate, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString, gikbn1.ToString, gdiv.ToString)

            ' DateAdd converts the text to a Date and adds one calendar month, and the assignment
            ' turns the result back into text. The Until test then compares two strings, not
            ' dates. Months are therefore ordered correctly only while wsDate and wDate share one
            ' fixed-width text layout.
            wsDate = DateAdd("m", 1, wsDate)
        Loop Until wsDate > wDate

        ' Limits the grouped query to the year value in gﾈﾝﾄﾞ and the code in gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.
        ' nendo is quoted as text while tcd goes in unquoted, which is also how the update's WHERE
        ' writes them.
        strWHERE = " where tb1.nendo = '" & gﾈﾝﾄﾞ & "' and tb1.tcd = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString
        ' The tuki range is inclusive at both ends and compared as quoted text, using the original
        ' gskbn1 and gskbn2 rather than the advanced cursor. It covers the span the insert loop
        ' walked only if tuki is stored in that same text form. The trailing "and" joins the
        ' subquery test on the next line.
        strWHERE = strWHERE & " and tb1.tuki between '" & gskbn1 & "' and '" & gskbn2 & "' and "
        ' A correlated subquery: for each GETUF0 row it looks up NEWHCD in 保険者マスタ by that row's
        ' own TCD and HCD, and keeps the row only when that NEWHCD equals gikbn1. A row with no
        ' master entry gets NULL, which never compares equal, so that row is left out of every
        ' sum.
        strWHERE = strWHERE & " (select NEWHCD from 保険者マスタ where  TCD = tb1.TCD and HCD = tb1.HCD) = " & gikbn1.ToString
        ' nendo and tcd are already fixed by the filter, so this grouping yields at most one row
        ' per tuki. Example: a three-month range with matching data in each month gives three
        ' result rows and later three updates.
        strWHERE = strWHERE & " group by nendo, tuki, tcd;"

        ' Selects the grouping keys plus a sum of each counter column. Every sum gets a tb1_ alias
        ' so the update loop can read it by a name distinct from the column it overwrites.
        strSQL = "select "
        strSQL = strSQL & " NENDO"
        strSQL = strSQL & ",TUKI"
        strSQL = strSQL & ",TCD"
        strSQL = strSQL & ",sum(G0F001) as tb1_G0F001"
        strSQL = strSQL & ",sum(G0F002) as tb1_G0F002"
        strSQL = strSQL & ",sum(G0F003) as tb1_G0F003"
        strSQL = strSQL & ",sum(G0F004) as tb1_G0F004"
        strSQL = strSQL & ",sum(G0F005) as tb1_G0F005"
        strSQL = strSQL & ",sum(G0F006) as tb1_G0F006"
        strSQL = strSQL & ",sum(G0F007) as tb1_G0F007"
        strSQL = strSQL & ",sum(G0F008) as tb1_G0F008"
        strSQL = strSQL & ",sum(G0F009) as tb1_G0F009"
        strSQL = strSQL & ",sum(G0F010) as tb1_G0F010"
        strSQL = strSQL & ",sum(G0F011) as tb1_G0F011"
        strSQL = strSQL & ",sum(G0F012) as tb1_G0F012"
        strSQL = strSQL & ",sum(G0F013) as tb1_G0F013"
        strSQL = strSQL & ",sum(G0F014) as tb1_G0F014"
        strSQL = strSQL & ",sum(G0F015) as tb1_G0F015"
        strSQL = strSQL & ",sum(G0F016) as tb1_G0F016"
        strSQL = strSQL & ",sum(G0F017) as tb1_G0F017"
        strSQL = strSQL & ",sum(G0F018) as tb1_G0F018"
        strSQL = strSQL & ",sum(G0F019) as tb1_G0F019"
        strSQL = strSQL & ",sum(G0F020) as tb1_G0F020"
        strSQL = strSQL & ",sum(G0F021) as tb1_G0F021"
        strSQL = strSQL & ",sum(G0F022) as tb1_G0F022"
        strSQL = strSQL & ",sum(G0F023) as tb1_G0F023"
        strSQL = strSQL & ",sum(G0F024) as tb1_G0F024"
        strSQL = strSQL & ",sum(G0F025) as tb1_G0F025"
        strSQL = strSQL & ",sum(G0F026) as tb1_G0F026"
        strSQL = strSQL & ",sum(G0F027) as tb1_G0F027"
        strSQL = strSQL & ",sum(G0F028) as tb1_G0F028"
        strSQL = strSQL & ",sum(G0F029) as tb1_G0F029"
        strSQL = strSQL & ",sum(G0F030) as tb1_G0F030"
        strSQL = strSQL & ",sum(G0F031) as tb1_G0F031"
        strSQL = strSQL & ",sum(G0F032) as tb1_G0F032"
        strSQL = strSQL & ",sum(G0F033) as tb1_G0F033"
        strSQL = strSQL & ",sum(G0F034) as tb1_G0F034"
        strSQL = strSQL & ",sum(G0F035) as tb1_G0F035"
        strSQL = strSQL & ",sum(G0F036) as tb1_G0F036"
        strSQL = strSQL & ",sum(G0F037) as tb1_G0F037"
        strSQL = strSQL & ",sum(G0F038) as tb1_G0F038"
        strSQL = strSQL & ",sum(G0F039) as tb1_G0F039"
        strSQL = strSQL & ",sum(G0F040) as tb1_G0F040"
        strSQL = strSQL & ",sum(G0F041) as tb1_G0F041"
        strSQL = strSQL & ",sum(G0F042) as tb1_G0F042"
        strSQL = strSQL & ",sum(G0F043) as tb1_G0F043"
        strSQL = strSQL & ",sum(G0F044) as tb1_G0F044"
        strSQL = strSQL & ",sum(G0F045) as tb1_G0F045"
        strSQL = strSQL & ",sum(G0F046) as tb1_G0F046"
        strSQL = strSQL & ",sum(G0F047) as tb1_G0F047"
        strSQL = strSQL & ",sum(G0F048) as tb1_G0F048"
        strSQL = strSQL & ",sum(G0F049) as tb1_G0F049"
        strSQL = strSQL & ",sum(G0F050) as tb1_G0F050"
        strSQL = strSQL & ",sum(G0F051) as tb1_G0F051"
        strSQL = strSQL & ",sum(G0F052) as tb1_G0F052"
        strSQL = strSQL & ",sum(G0F053) as tb1_G0F053"
        strSQL = strSQL & ",sum(G0F054) as tb1_G0F054"
        strSQL = strSQL & ",sum(G0F055) as tb1_G0F055"
        strSQL = strSQL & ",sum(G0F056) as tb1_G0F056"
        strSQL = strSQL & ",sum(G0F057) as tb1_G0F057"
        strSQL = strSQL & ",sum(G0F058) as tb1_G0F058"
        strSQL = strSQL & ",sum(G0F059) as tb1_G0F059"
        strSQL = strSQL & ",sum(G0F060) as tb1_G0F060"
        strSQL = strSQL & ",sum(G0F061) as tb1_G0F061"
        strSQL = strSQL & ",sum(G0F062) as tb1_G0F062"
        strSQL = strSQL & ",sum(G0F063) as tb1_G0F063"
        strSQL = strSQL & ",sum(G0F064) as tb1_G0F064"
        strSQL = strSQL & ",sum(G0F065) as tb1_G0F065"
        strSQL = strSQL & ",sum(G0F066) as tb1_G0F066"
        strSQL = strSQL & ",sum(G0F067) as tb1_G0F067"
        strSQL = strSQL & ",sum(G0F068) as tb1_G0F068"
        strSQL = strSQL & ",sum(G0F069) as tb1_G0F069"
        strSQL = strSQL & ",sum(G0F070) as tb1_G0F070"
        strSQL = strSQL & ",sum(G0F071) as tb1_G0F071"
        strSQL = strSQL & ",sum(G0F072) as tb1_G0F072"
        strSQL = strSQL & ",sum(G0F073) as tb1_G0F073"
        strSQL = strSQL & ",sum(G0F074) as tb1_G0F074"
        strSQL = strSQL & ",sum(G0F075) as tb1_G0F075"
        strSQL = strSQL & ",sum(G0F076) as tb1_G0F076"
        strSQL = strSQL & ",sum(G0F077) as tb1_G0F077"
        strSQL = strSQL & ",sum(G0F078) as tb1_G0F078"
        strSQL = strSQL & ",sum(G0F079) as tb1_G0F079"
        strSQL = strSQL & ",sum(G0F080) as tb1_G0F080"
        strSQL = strSQL & ",sum(G0F081) as tb1_G0F081"
        strSQL = strSQL & ",sum(G0F082) as tb1_G0F082"
        strSQL = strSQL & ",sum(G0F083) as tb1_G0F083"
        strSQL = strSQL & ",sum(G0F084) as tb1_G0F084"
        strSQL = strSQL & ",sum(G0F085) as tb1_G0F085"
        strSQL = strSQL & ",sum(G0F086) as tb1_G0F086"
        strSQL = strSQL & ",sum(G0F087) as tb1_G0F087"
        strSQL = strSQL & ",sum(G0F088) as tb1_G0F088"
        strSQL = strSQL & ",sum(G0F089) as tb1_G0F089"
        strSQL = strSQL & ",sum(G0F090) as tb1_G0F090"
        strSQL = strSQL & ",sum(G0F091) as tb1_G0F091"
        strSQL = strSQL & ",sum(G0F092) as tb1_G0F092"
        strSQL = strSQL & ",sum(G0F093) as tb1_G0F093"
        strSQL = strSQL & ",sum(G0F094) as tb1_G0F094"
        strSQL = strSQL & ",sum(G0F095) as tb1_G0F095"
        strSQL = strSQL & ",sum(G0F096) as tb1_G0F096"
        strSQL = strSQL & ",sum(G0F097) as tb1_G0F097"
        strSQL = strSQL & ",sum(G0F098) as tb1_G0F098"
        strSQL = strSQL & ",sum(G0F099) as tb1_G0F099"
        strSQL = strSQL & ",sum(G0F100) as tb1_G0F100"
        strSQL = strSQL & ",sum(G0F101) as tb1_G0F101"
        strSQL = strSQL & ",sum(G0F102) as tb1_G0F102"
        strSQL = strSQL & ",sum(G0F103) as tb1_G0F103"
        ' G0F104 through G0F107 are absent from this list and from the update list. They are
        ' neither summed nor written, and they keep whatever the target row already holds.
        strSQL = strSQL & ",sum(G0F108) as tb1_G0F108"
        strSQL = strSQL & ",sum(G0F109) as tb1_G0F109"
        strSQL = strSQL & ",sum(G0F110) as tb1_G0F110"
        strSQL = strSQL & ",sum(G0F111) as tb1_G0F111"
        strSQL = strSQL & ",sum(G0F112) as tb1_G0F112"
        strSQL = strSQL & ",sum(G0F113) as tb1_G0F113"
        strSQL = strSQL & ",sum(G0F114) as tb1_G0F114"
        strSQL = strSQL & ",sum(G0F115) as tb1_G0F115"
        strSQL = strSQL & ",sum(G0F116) as tb1_G0F116"
        strSQL = strSQL & ",sum(G0F117) as tb1_G0F117"
        strSQL = strSQL & ",sum(G0F118) as tb1_G0F118"
        strSQL = strSQL & ",sum(G0F119) as tb1_G0F119"
        strSQL = strSQL & ",sum(G0F120) as tb1_G0F120"
        strSQL = strSQL & ",sum(G0F121) as tb1_G0F121"
        strSQL = strSQL & ",sum(G0F122) as tb1_G0F122"
        strSQL = strSQL & ",sum(G0F123) as tb1_G0F123"
        strSQL = strSQL & ",sum(G0F124) as tb1_G0F124"
        strSQL = strSQL & ",sum(G0F125) as tb1_G0F125"
        strSQL = strSQL & ",sum(G0F126) as tb1_G0F126"
        strSQL = strSQL & ",sum(G0F127) as tb1_G0F127"
        strSQL = strSQL & ",sum(G0F128) as tb1_G0F128"
        strSQL = strSQL & ",sum(G0F129) as tb1_G0F129"
        strSQL = strSQL & ",sum(G0F130) as tb1_G0F130"
        strSQL = strSQL & ",sum(G0F131) as tb1_G0F131"
        strSQL = strSQL & ",sum(G0F132) as tb1_G0F132"
        strSQL = strSQL & ",sum(G0F133) as tb1_G0F133"
        strSQL = strSQL & ",sum(G0F134) as tb1_G0F134"
        strSQL = strSQL & ",sum(G0F135) as tb1_G0F135"
        strSQL = strSQL & ",sum(G0F136) as tb1_G0F136"
        strSQL = strSQL & ",sum(G0F137) as tb1_G0F137"
        strSQL = strSQL & ",sum(G0F138) as tb1_G0F138"
        strSQL = strSQL & ",sum(G0F139) as tb1_G0F139"
        strSQL = strSQL & ",sum(G0F140) as tb1_G0F140"
        strSQL = strSQL & ",sum(G0F141) as tb1_G0F141"
        strSQL = strSQL & ",sum(G0F142) as tb1_G0F142"
        strSQL = strSQL & ",sum(G0F143) as tb1_G0F143"
        strSQL = strSQL & ",sum(G0F144) as tb1_G0F144"
        strSQL = strSQL & ",sum(G0F145) as tb1_G0F145"
        strSQL = strSQL & ",sum(G0F146) as tb1_G0F146"
        strSQL = strSQL & ",sum(G0F147) as tb1_G0F147"
        strSQL = strSQL & ",sum(G0F148) as tb1_G0F148"
        strSQL = strSQL & ",sum(G0F149) as tb1_G0F149"
        strSQL = strSQL & ",sum(G0F150) as tb1_G0F150"
        strSQL = strSQL & ",sum(G0F151) as tb1_G0F151"
        strSQL = strSQL & ",sum(G0F152) as tb1_G0F152"
        strSQL = strSQL & ",sum(G0F153) as tb1_G0F153"
        strSQL = strSQL & ",sum(G0F154) as tb1_G0F154"
        strSQL = strSQL & ",sum(G0F155) as tb1_G0F155"
        strSQL = strSQL & ",sum(G0F156) as tb1_G0F156"
        strSQL = strSQL & ",sum(G0F157) as tb1_G0F157"
        strSQL = strSQL & ",sum(G0F158) as tb1_G0F158"
        strSQL = strSQL & ",sum(G0F159) as tb1_G0F159"
        strSQL = strSQL & ",sum(G0F160) as tb1_G0F160"
        strSQL = strSQL & ",sum(G0F161) as tb1_G0F161"
        strSQL = strSQL & ",sum(G0F162) as tb1_G0F162"
        strSQL = strSQL & ",sum(G0F163) as tb1_G0F163"
        strSQL = strSQL & ",sum(G0F164) as tb1_G0F164"
        strSQL = strSQL & ",sum(G0F165) as tb1_G0F165"
        strSQL = strSQL & ",sum(G0F166) as tb1_G0F166"
        strSQL = strSQL & ",sum(G0F167) as tb1_G0F167"
        strSQL = strSQL & ",sum(G0F168) as tb1_G0F168"
        strSQL = strSQL & ",sum(G0F169) as tb1_G0F169"
        strSQL = strSQL & ",sum(G0F170) as tb1_G0F170"
        strSQL = strSQL & ",sum(G0F171) as tb1_G0F171"
        strSQL = strSQL & ",sum(G0F172) as tb1_G0F172"
        strSQL = strSQL & ",sum(G0F173) as tb1_G0F173"
        strSQL = strSQL & ",sum(G0F174) as tb1_G0F174"
        strSQL = strSQL & ",sum(G0F175) as tb1_G0F175"
        strSQL = strSQL & ",sum(G0F176) as tb1_G0F176"
        strSQL = strSQL & ",sum(G0F177) as tb1_G0F177"
        strSQL = strSQL & ",sum(G0F178) as tb1_G0F178"
        strSQL = strSQL & ",sum(G0F179) as tb1_G0F179"
        strSQL = strSQL & ",sum(G0F180) as tb1_G0F180"
        strSQL = strSQL & ",sum(G0F181) as tb1_G0F181"
        strSQL = strSQL & ",sum(G0F182) as tb1_G0F182"
        strSQL = strSQL & ",sum(G0F183) as tb1_G0F183"
        strSQL = strSQL & ",sum(G0F184) as tb1_G0F184"
        strSQL = strSQL & ",sum(G0F185) as tb1_G0F185"
        strSQL = strSQL & ",sum(G0F186) as tb1_G0F186"
        strSQL = strSQL & ",sum(G0F187) as tb1_G0F187"
        strSQL = strSQL & ",sum(G0F188) as tb1_G0F188"
        strSQL = strSQL & ",sum(G0F189) as tb1_G0F189"
        strSQL = strSQL & ",sum(G0F190) as tb1_G0F190"
        strSQL = strSQL & ",sum(G0F191) as tb1_G0F191"
        strSQL = strSQL & ",sum(G0F192) as tb1_G0F192"
        strSQL = strSQL & ",sum(G0F193) as tb1_G0F193"
        strSQL = strSQL & ",sum(G0F194) as tb1_G0F194"
        strSQL = strSQL & ",sum(G0F195) as tb1_G0F195"
        strSQL = strSQL & ",sum(G0F196) as tb1_G0F196"
        strSQL = strSQL & ",sum(G0F197) as tb1_G0F197"
        strSQL = strSQL & ",sum(G0F198) as tb1_G0F198"
        strSQL = strSQL & ",sum(G0F199) as tb1_G0F199"
        strSQL = strSQL & ",sum(G0F200) as tb1_G0F200"
        strSQL = strSQL & ",sum(G0F201) as tb1_G0F201"
        strSQL = strSQL & ",sum(G0F202) as tb1_G0F202"
        strSQL = strSQL & ",sum(G0F203) as tb1_G0F203"
        strSQL = strSQL & ",sum(G0F204) as tb1_G0F204"
        strSQL = strSQL & ",sum(G0F205) as tb1_G0F205"
        strSQL = strSQL & ",sum(G0F206) as tb1_G0F206"
        strSQL = strSQL & ",sum(G0F207) as tb1_G0F207"
        strSQL = strSQL & ",sum(G0F208) as tb1_G0F208"
        strSQL = strSQL & ",sum(G0F209) as tb1_G0F209"
        ' G0F210 is likewise absent from both lists, so the update leaves it as stored.
        strSQL = strSQL & ",sum(G0F211) as tb1_G0F211"
        strSQL = strSQL & ",sum(G0F212) as tb1_G0F212"
        strSQL = strSQL & ",sum(G0F213) as tb1_G0F213"
        strSQL = strSQL & ",sum(G0F214) as tb1_G0F214"
        strSQL = strSQL & ",sum(G0F215) as tb1_G0F215"
        strSQL = strSQL & ",sum(G0F216) as tb1_G0F216"
        ' From here the names switch to longer numbered groups. Each name must match exactly
        ' between this list and the update list below, because the update reads every sum back by
        ' "tb1_" plus the column name. A name present in only one list makes the reader lookup
        ' throw.
        strSQL = strSQL & ",sum(G0F37801) as tb1_G0F37801"
        strSQL = strSQL & ",sum(G0F37802) as tb1_G0F37802"
        strSQL = strSQL & ",sum(G0F37803) as tb1_G0F37803"
        strSQL = strSQL & ",sum(G0F38101) as tb1_G0F38101"
        strSQL = strSQL & ",sum(G0F38102) as tb1_G0F38102"
        strSQL = strSQL & ",sum(G0F38103) as tb1_G0F38103"
        strSQL = strSQL & ",sum(G0F38401) as tb1_G0F38401"
        strSQL = strSQL & ",sum(G0F38402) as tb1_G0F38402"
        strSQL = strSQL & ",sum(G0F38403) as tb1_G0F38403"
        strSQL = strSQL & ",sum(G0F387) as tb1_G0F387"
        strSQL = strSQL & ",sum(G0F388) as tb1_G0F388"
        strSQL = strSQL & ",sum(G0F389) as tb1_G0F389"
        strSQL = strSQL & ",sum(G0F390) as tb1_G0F390"
        strSQL = strSQL & ",sum(G0F391) as tb1_G0F391"
        strSQL = strSQL & ",sum(G0F392) as tb1_G0F392"
        strSQL = strSQL & ",sum(G0F39301) as tb1_G0F39301"
        strSQL = strSQL & ",sum(G0F39302) as tb1_G0F39302"
        strSQL = strSQL & ",sum(G0F39303) as tb1_G0F39303"
        strSQL = strSQL & ",sum(G0F39601) as tb1_G0F39601"
        strSQL = strSQL & ",sum(G0F39602) as tb1_G0F39602"
        strSQL = strSQL & ",sum(G0F39603) as tb1_G0F39603"
        strSQL = strSQL & ",sum(G0F39901) as tb1_G0F39901"
        strSQL = strSQL & ",sum(G0F39902) as tb1_G0F39902"
        strSQL = strSQL & ",sum(G0F39903) as tb1_G0F39903"
        ' The source is the same GETUF0 table that the update loop writes to. Which rows feed a
        ' sum is decided by the master lookup above, not by the row's hcd value.
        strSQL = strSQL & " from GETUF0 as tb1"

        ' strWHERE must come last because it carries the GROUP BY and the closing semicolon.
        strSQL = strSQL & strWHERE

        Try
            ' Called inside the Try so that a failure in the query or in any later update reaches
            ' the Catch, where db.RollbackTransaction may be called.
            Call db.BeginTransaction()

            ' The reader returned here stays open for the whole update loop. Each update is issued
            ' through db.ExecuteSql while the reader is still positioned on a row.
            dbOraReader = db.ExecuteSql2(strSQL, -1)

            ' When no GETUF0 row passes the filter, no update runs. Control still reaches the
            ' commit call, and the method returns True.
            If dbOraReader.HasRows = True Then
                ' One pass per grouped row, that is, per month in range that has matching data. A
                ' month with no matching rows produces no result row, and its target row is not
                ' updated at all. Example: a three-month range with data in only two months gives
                ' two updates.
                Do While dbOraReader.Read
                    ' nendo and tuki are wrapped in single quotes as text. They are taken from the
                    ' current result row rather than from gﾈﾝﾄﾞ or the month cursor, so each
                    ' update hits exactly the month its sums belong to.
                    strwhere_upd = " where nendo = '" & dbOraReader.Item("nendo") & "'" & " and tuki =  " & "'" & dbOraReader.Item("tuki") & "'"
                    ' tcd goes in unquoted. hcd is set to gikbn1, the same value the subquery
                    ' compared NEWHCD against, so the summed figures land in the row whose own HCD
                    ' is that code.
                    strwhere_upd &= " and tcd = " & dbOraReader.Item("tcd") & " and hcd = " & gikbn1.ToString

                    ' Each column is assigned its grouped sum by concatenating the reader value
                    ' with no quoting, so every value is written as a plain numeric literal.
                    strIns = "update GETUF0 set "
                    strIns &= " G0F001 = " & dbOraReader.Item("tb1_G0F001")
                    strIns &= ",G0F002 = " & dbOraReader.Item("tb1_G0F002")
                    strIns &= ",G0F003 = " & dbOraReader.Item("tb1_G0F003")
                    strIns &= ",G0F004 = " & dbOraReader.Item("tb1_G0F004")
                    strIns &= ",G0F005 = " & dbOraReader.Item("tb1_G0F005")
                    strIns &= ",G0F006 = " & dbOraReader.Item("tb1_G0F006")
                    strIns &= ",G0F007 = " & dbOraReader.Item("tb1_G0F007")
                    strIns &= ",G0F008 = " & dbOraReader.Item("tb1_G0F008")
                    strIns &= ",G0F009 = " & dbOraReader.Item("tb1_G0F009")
                    strIns &= ",G0F010 = " & dbOraReader.Item("tb1_G0F010")
                    strIns &= ",G0F011 = " & dbOraReader.Item("tb1_G0F011")
                    strIns &= ",G0F012 = " & dbOraReader.Item("tb1_G0F012")
                    strIns &= ",G0F013 = " & dbOraReader.Item("tb1_G0F013")
                    strIns &= ",G0F014 = " & dbOraReader.Item("tb1_G0F014")
                    strIns &= ",G0F015 = " & dbOraReader.Item("tb1_G0F015")
                    strIns &= ",G0F016 = " & dbOraReader.Item("tb1_G0F016")
                    strIns &= ",G0F017 = " & dbOraReader.Item("tb1_G0F017")
                    strIns &= ",G0F018 = " & dbOraReader.Item("tb1_G0F018")
                    strIns &= ",G0F019 = " & dbOraReader.Item("tb1_G0F019")
                    strIns &= ",G0F020 = " & dbOraReader.Item("tb1_G0F020")
                    strIns &= ",G0F021 = " & dbOraReader.Item("tb1_G0F021")
                    strIns &= ",G0F022 = " & dbOraReader.Item("tb1_G0F022")
                    strIns &= ",G0F023 = " & dbOraReader.Item("tb1_G0F023")
                    strIns &= ",G0F024 = " & dbOraReader.Item("tb1_G0F024")
                    strIns &= ",G0F025 = " & dbOraReader.Item("tb1_G0F025")
                    strIns &= ",G0F026 = " & dbOraReader.Item("tb1_G0F026")
                    strIns &= ",G0F027 = " & dbOraReader.Item("tb1_G0F027")
                    strIns &= ",G0F028 = " & dbOraReader.Item("tb1_G0F028")
                    strIns &= ",G0F029 = " & dbOraReader.Item("tb1_G0F029")
                    strIns &= ",G0F030 = " & dbOraReader.Item("tb1_G0F030")
                    strIns &= ",G0F031 = " & dbOraReader.Item("tb1_G0F031")
                    strIns &= ",G0F032 = " & dbOraReader.Item("tb1_G0F032")
                    strIns &= ",G0F033 = " & dbOraReader.Item("tb1_G0F033")
                    strIns &= ",G0F034 = " & dbOraReader.Item("tb1_G0F034")
                    strIns &= ",G0F035 = " & dbOraReader.Item("tb1_G0F035")
                    strIns &= ",G0F036 = " & dbOraReader.Item("tb1_G0F036")
                    strIns &= ",G0F037 = " & dbOraReader.Item("tb1_G0F037")
                    strIns &= ",G0F038 = " & dbOraReader.Item("tb1_G0F038")
                    strIns &= ",G0F039 = " & dbOraReader.Item("tb1_G0F039")
                    strIns &= ",G0F040 = " & dbOraReader.Item("tb1_G0F040")
                    strIns &= ",G0F041 = " & dbOraReader.Item("tb1_G0F041")
                    strIns &= ",G0F042 = " & dbOraReader.Item("tb1_G0F042")
                    strIns &= ",G0F043 = " & dbOraReader.Item("tb1_G0F043")
                    strIns &= ",G0F044 = " & dbOraReader.Item("tb1_G0F044")
                    strIns &= ",G0F045 = " & dbOraReader.Item("tb1_G0F045")
                    strIns &= ",G0F046 = " & dbOraReader.Item("tb1_G0F046")
                    strIns &= ",G0F047 = " & dbOraReader.Item("tb1_G0F047")
                    strIns &= ",G0F048 = " & dbOraReader.Item("tb1_G0F048")
                    strIns &= ",G0F049 = " & dbOraReader.Item("tb1_G0F049")
                    strIns &= ",G0F050 = " & dbOraReader.Item("tb1_G0F050")
                    strIns &= ",G0F051 = " & dbOraReader.Item("tb1_G0F051")
                    strIns &= ",G0F052 = " & dbOraReader.Item("tb1_G0F052")
                    strIns &= ",G0F053 = " & dbOraReader.Item("tb1_G0F053")
                    strIns &= ",G0F054 = " & dbOraReader.Item("tb1_G0F054")
                    strIns &= ",G0F055 = " & dbOraReader.Item("tb1_G0F055")
                    strIns &= ",G0F056 = " & dbOraReader.Item("tb1_G0F056")
                    strIns &= ",G0F057 = " & dbOraReader.Item("tb1_G0F057")
                    strIns &= ",G0F058 = " & dbOraReader.Item("tb1_G0F058")
                    strIns &= ",G0F059 = " & dbOraReader.Item("tb1_G0F059")
                    strIns &= ",G0F060 = " & dbOraReader.Item("tb1_G0F060")
                    strIns &= ",G0F061 = " & dbOraReader.Item("tb1_G0F061")
                    strIns &= ",G0F062 = " & dbOraReader.Item("tb1_G0F062")
                    strIns &= ",G0F063 = " & dbOraReader.Item("tb1_G0F063")
                    strIns &= ",G0F064 = " & dbOraReader.Item("tb1_G0F064")
                    strIns &= ",G0F065 = " & dbOraReader.Item("tb1_G0F065")
                    strIns &= ",G0F066 = " & dbOraReader.Item("tb1_G0F066")
                    strIns &= ",G0F067 = " & dbOraReader.Item("tb1_G0F067")
                    strIns &= ",G0F068 = " & dbOraReader.Item("tb1_G0F068")
                    strIns &= ",G0F069 = " & dbOraReader.Item("tb1_G0F069")
                    strIns &= ",G0F070 = " & dbOraReader.Item("tb1_G0F070")
                    strIns &= ",G0F071 = " & dbOraReader.Item("tb1_G0F071")
                    strIns &= ",G0F072 = " & dbOraReader.Item("tb1_G0F072")
                    strIns &= ",G0F073 = " & dbOraReader.Item("tb1_G0F073")
                    strIns &= ",G0F074 = " & dbOraReader.Item("tb1_G0F074")
                    strIns &= ",G0F075 = " & dbOraReader.Item("tb1_G0F075")
                    strIns &= ",G0F076 = " & dbOraReader.Item("tb1_G0F076")
                    strIns &= ",G0F077 = " & dbOraReader.Item("tb1_G0F077")
                    strIns &= ",G0F078 = " & dbOraReader.Item("tb1_G0F078")
                    strIns &= ",G0F079 = " & dbOraReader.Item("tb1_G0F079")
                    strIns &= ",G0F080 = " & dbOraReader.Item("tb1_G0F080")
                    strIns &= ",G0F081 = " & dbOraReader.Item("tb1_G0F081")
                    strIns &= ",G0F082 = " & dbOraReader.Item("tb1_G0F082")
                    strIns &= ",G0F083 = " & dbOraReader.Item("tb1_G0F083")
                    strIns &= ",G0F084 = " & dbOraReader.Item("tb1_G0F084")
                    strIns &= ",G0F085 = " & dbOraReader.Item("tb1_G0F085")
                    strIns &= ",G0F086 = " & dbOraReader.Item("tb1_G0F086")
                    strIns &= ",G0F087 = " & dbOraReader.Item("tb1_G0F087")
                    strIns &= ",G0F088 = " & dbOraReader.Item("tb1_G0F088")
                    strIns &= ",G0F089 = " & dbOraReader.Item("tb1_G0F089")
                    strIns &= ",G0F090 = " & dbOraReader.Item("tb1_G0F090")
                    strIns &= ",G0F091 = " & dbOraReader.Item("tb1_G0F091")
                    strIns &= ",G0F092 = " & dbOraReader.Item("tb1_G0F092")
                    strIns &= ",G0F093 = " & dbOraReader.Item("tb1_G0F093")
                    strIns &= ",G0F094 = " & dbOraReader.Item("tb1_G0F094")
                    strIns &= ",G0F095 = " & dbOraReader.Item("tb1_G0F095")
                    strIns &= ",G0F096 = " & dbOraReader.Item("tb1_G0F096")
                    strIns &= ",G0F097 = " & dbOraReader.Item("tb1_G0F097")
                    strIns &= ",G0F098 = " & dbOraReader.Item("tb1_G0F098")
                    strIns &= ",G0F099 = " & dbOraReader.Item("tb1_G0F099")
                    strIns &= ",G0F100 = " & dbOraReader.Item("tb1_G0F100")
                    strIns &= ",G0F101 = " & dbOraReader.Item("tb1_G0F101")
                    strIns &= ",G0F102 = " & dbOraReader.Item("tb1_G0F102")
                    strIns &= ",G0F103 = " & dbOraReader.Item("tb1_G0F103")
                    ' The same gap as in the SELECT list: G0F104 through G0F107 receive no
                    ' assignment here.
                    strIns &= ",G0F108 = " & dbOraReader.Item("tb1_G0F108")
                    strIns &= ",G0F109 = " & dbOraReader.Item("tb1_G0F109")
                    strIns &= ",G0F110 = " & dbOraReader.Item("tb1_G0F110")
                    strIns &= ",G0F111 = " & dbOraReader.Item("tb1_G0F111")
                    strIns &= ",G0F112 = " & dbOraReader.Item("tb1_G0F112")
                    strIns &= ",G0F113 = " & dbOraReader.Item("tb1_G0F113")
                    strIns &= ",G0F114 = " & dbOraReader.Item("tb1_G0F114")
                    strIns &= ",G0F115 = " & dbOraReader.Item("tb1_G0F115")
                    strIns &= ",G0F116 = " & dbOraReader.Item("tb1_G0F116")
                    strIns &= ",G0F117 = " & dbOraReader.Item("tb1_G0F117")
                    strIns &= ",G0F118 = " & dbOraReader.Item("tb1_G0F118")
                    strIns &= ",G0F119 = " & dbOraReader.Item("tb1_G0F119")
                    strIns &= ",G0F120 = " & dbOraReader.Item("tb1_G0F120")
                    strIns &= ",G0F121 = " & dbOraReader.Item("tb1_G0F121")
                    strIns &= ",G0F122 = " & dbOraReader.Item("tb1_G0F122")
                    strIns &= ",G0F123 = " & dbOraReader.Item("tb1_G0F123")
                    strIns &= ",G0F124 = " & dbOraReader.Item("tb1_G0F124")
                    strIns &= ",G0F125 = " & dbOraReader.Item("tb1_G0F125")
                    strIns &= ",G0F126 = " & dbOraReader.Item("tb1_G0F126")
                    strIns &= ",G0F127 = " & dbOraReader.Item("tb1_G0F127")
                    strIns &= ",G0F128 = " & dbOraReader.Item("tb1_G0F128")
                    strIns &= ",G0F129 = " & dbOraReader.Item("tb1_G0F129")
                    strIns &= ",G0F130 = " & dbOraReader.Item("tb1_G0F130")
                    strIns &= ",G0F131 = " & dbOraReader.Item("tb1_G0F131")
                    strIns &= ",G0F132 = " & dbOraReader.Item("tb1_G0F132")
                    strIns &= ",G0F133 = " & dbOraReader.Item("tb1_G0F133")
                    strIns &= ",G0F134 = " & dbOraReader.Item("tb1_G0F134")
                    strIns &= ",G0F135 = " & dbOraReader.Item("tb1_G0F135")
                    strIns &= ",G0F136 = " & dbOraReader.Item("tb1_G0F136")
                    strIns &= ",G0F137 = " & dbOraReader.Item("tb1_G0F137")
                    strIns &= ",G0F138 = " & dbOraReader.Item("tb1_G0F138")
                    strIns &= ",G0F139 = " & dbOraReader.Item("tb1_G0F139")
                    strIns &= ",G0F140 = " & dbOraReader.Item("tb1_G0F140")
                    strIns &= ",G0F141 = " & dbOraReader.Item("tb1_G0F141")
                    strIns &= ",G0F142 = " & dbOraReader.Item("tb1_G0F142")
                    strIns &= ",G0F143 = " & dbOraReader.Item("tb1_G0F143")
                    strIns &= ",G0F144 = " & dbOraReader.Item("tb1_G0F144")
                    strIns &= ",G0F145 = " & dbOraReader.Item("tb1_G0F145")
                    strIns &= ",G0F146 = " & dbOraReader.Item("tb1_G0F146")
                    strIns &= ",G0F147 = " & dbOraReader.Item("tb1_G0F147")
                    strIns &= ",G0F148 = " & dbOraReader.Item("tb1_G0F148")
                    strIns &= ",G0F149 = " & dbOraReader.Item("tb1_G0F149")
                    strIns &= ",G0F150 = " & dbOraReader.Item("tb1_G0F150")
                    strIns &= ",G0F151 = " & dbOraReader.Item("tb1_G0F151")
                    strIns &= ",G0F152 = " & dbOraReader.Item("tb1_G0F152")
                    strIns &= ",G0F153 = " & dbOraReader.Item("tb1_G0F153")
                    strIns &= ",G0F154 = " & dbOraReader.Item("tb1_G0F154")
                    strIns &= ",G0F155 = " & dbOraReader.Item("tb1_G0F155")
                    strIns &= ",G0F156 = " & dbOraReader.Item("tb1_G0F156")
                    strIns &= ",G0F157 = " & dbOraReader.Item("tb1_G0F157")
                    strIns &= ",G0F158 = " & dbOraReader.Item("tb1_G0F158")
                    strIns &= ",G0F159 = " & dbOraReader.Item("tb1_G0F159")
                    strIns &= ",G0F160 = " & dbOraReader.Item("tb1_G0F160")
                    strIns &= ",G0F161 = " & dbOraReader.Item("tb1_G0F161")
                    strIns &= ",G0F162 = " & dbOraReader.Item("tb1_G0F162")
                    strIns &= ",G0F163 = " & dbOraReader.Item("tb1_G0F163")
                    strIns &= ",G0F164 = " & dbOraReader.Item("tb1_G0F164")
                    strIns &= ",G0F165 = " & dbOraReader.Item("tb1_G0F165")
                    strIns &= ",G0F166 = " & dbOraReader.Item("tb1_G0F166")
                    strIns &= ",G0F167 = " & dbOraReader.Item("tb1_G0F167")
                    strIns &= ",G0F168 = " & dbOraReader.Item("tb1_G0F168")
                    strIns &= ",G0F169 = " & dbOraReader.Item("tb1_G0F169")
                    strIns &= ",G0F170 = " & dbOraReader.Item("tb1_G0F170")
                    strIns &= ",G0F171 = " & dbOraReader.Item("tb1_G0F171")
                    strIns &= ",G0F172 = " & dbOraReader.Item("tb1_G0F172")
                    strIns &= ",G0F173 = " & dbOraReader.Item("tb1_G0F173")
                    strIns &= ",G0F174 = " & dbOraReader.Item("tb1_G0F174")
                    strIns &= ",G0F175 = " & dbOraReader.Item("tb1_G0F175")
                    strIns &= ",G0F176 = " & dbOraReader.Item("tb1_G0F176")
                    strIns &= ",G0F177 = " & dbOraReader.Item("tb1_G0F177")
                    strIns &= ",G0F178 = " & dbOraReader.Item("tb1_G0F178")
                    strIns &= ",G0F179 = " & dbOraReader.Item("tb1_G0F179")
                    strIns &= ",G0F180 = " & dbOraReader.Item("tb1_G0F180")
                    strIns &= ",G0F181 = " & dbOraReader.Item("tb1_G0F181")
                    strIns &= ",G0F182 = " & dbOraReader.Item("tb1_G0F182")
                    strIns &= ",G0F183 = " & dbOraReader.Item("tb1_G0F183")
                    strIns &= ",G0F184 = " & dbOraReader.Item("tb1_G0F184")
                    strIns &= ",G0F185 = " & dbOraReader.Item("tb1_G0F185")
                    strIns &= ",G0F186 = " & dbOraReader.Item("tb1_G0F186")
                    strIns &= ",G0F187 = " & dbOraReader.Item("tb1_G0F187")
                    strIns &= ",G0F188 = " & dbOraReader.Item("tb1_G0F188")
                    strIns &= ",G0F189 = " & dbOraReader.Item("tb1_G0F189")
                    strIns &= ",G0F190 = " & dbOraReader.Item("tb1_G0F190")
                    strIns &= ",G0F191 = " & dbOraReader.Item("tb1_G0F191")
                    strIns &= ",G0F192 = " & dbOraReader.Item("tb1_G0F192")
                    strIns &= ",G0F193 = " & dbOraReader.Item("tb1_G0F193")
                    strIns &= ",G0F194 = " & dbOraReader.Item("tb1_G0F194")
                    strIns &= ",G0F195 = " & dbOraReader.Item("tb1_G0F195")
                    strIns &= ",G0F196 = " & dbOraReader.Item("tb1_G0F196")
                    strIns &= ",G0F197 = " & dbOraReader.Item("tb1_G0F197")
                    strIns &= ",G0F198 = " & dbOraReader.Item("tb1_G0F198")
                    strIns &= ",G0F199 = " & dbOraReader.Item("tb1_G0F199")
                    strIns &= ",G0F200 = " & dbOraReader.Item("tb1_G0F200")
                    strIns &= ",G0F201 = " & dbOraReader.Item("tb1_G0F201")
                    strIns &= ",G0F202 = " & dbOraReader.Item("tb1_G0F202")
                    strIns &= ",G0F203 = " & dbOraReader.Item("tb1_G0F203")
                    strIns &= ",G0F204 = " & dbOraReader.Item("tb1_G0F204")
                    strIns &= ",G0F205 = " & dbOraReader.Item("tb1_G0F205")
                    strIns &= ",G0F206 = " & dbOraReader.Item("tb1_G0F206")
                    strIns &= ",G0F207 = " & dbOraReader.Item("tb1_G0F207")
                    strIns &= ",G0F208 = " & dbOraReader.Item("tb1_G0F208")
                    strIns &= ",G0F209 = " & dbOraReader.Item("tb1_G0F209")
                    ' G0F210 is skipped here as well, which keeps this list in step with the
                    ' SELECT list.
                    strIns &= ",G0F211 = " & dbOraReader.Item("tb1_G0F211")
                    strIns &= ",G0F212 = " & dbOraReader.Item("tb1_G0F212")
                    strIns &= ",G0F213 = " & dbOraReader.Item("tb1_G0F213")
                    strIns &= ",G0F214 = " & dbOraReader.Item("tb1_G0F214")
                    strIns &= ",G0F215 = " & dbOraReader.Item("tb1_G0F215")
                    strIns &= ",G0F216 = " & dbOraReader.Item("tb1_G0F216")
                    ' These assignments read the aliases built in the SELECT list, so adding or
                    ' removing a column means editing both places with the identical name.
                    strIns &= ",G0F37801 = " & dbOraReader.Item("tb1_G0F37801")
                    strIns &= ",G0F37802 = " & dbOraReader.Item("tb1_G0F37802")
                    strIns &= ",G0F37803 = " & dbOraReader.Item("tb1_G0F37803")
                    strIns &= ",G0F38101 = " & dbOraReader.Item("tb1_G0F38101")
                    strIns &= ",G0F38102 = " & dbOraReader.Item("tb1_G0F38102")
                    strIns &= ",G0F38103 = " & dbOraReader.Item("tb1_G0F38103")
                    strIns &= ",G0F38401 = " & dbOraReader.Item("tb1_G0F38401")
                    strIns &= ",G0F38402 = " & dbOraReader.Item("tb1_G0F38402")
                    strIns &= ",G0F38403 = " & dbOraReader.Item("tb1_G0F38403")
                    strIns &= ",G0F387 = " & dbOraReader.Item("tb1_G0F387")
                    strIns &= ",G0F388 = " & dbOraReader.Item("tb1_G0F388")
                    strIns &= ",G0F389 = " & dbOraReader.Item("tb1_G0F389")
                    strIns &= ",G0F390 = " & dbOraReader.Item("tb1_G0F390")
                    strIns &= ",G0F391 = " & dbOraReader.Item("tb1_G0F391")
                    strIns &= ",G0F392 = " & dbOraReader.Item("tb1_G0F392")
                    strIns &= ",G0F39301 = " & dbOraReader.Item("tb1_G0F39301")
                    strIns &= ",G0F39302 = " & dbOraReader.Item("tb1_G0F39302")
                    strIns &= ",G0F39303 = " & dbOraReader.Item("tb1_G0F39303")
                    strIns &= ",G0F39601 = " & dbOraReader.Item("tb1_G0F39601")
                    strIns &= ",G0F39602 = " & dbOraReader.Item("tb1_G0F39602")
                    strIns &= ",G0F39603 = " & dbOraReader.Item("tb1_G0F39603")
                    strIns &= ",G0F39901 = " & dbOraReader.Item("tb1_G0F39901")
                    strIns &= ",G0F39902 = " & dbOraReader.Item("tb1_G0F39902")
                    strIns &= ",G0F39903 = " & dbOraReader.Item("tb1_G0F39903")

                    ' The WHERE is appended last. Without it, this statement would apply one
                    ' month's sums to every row of GETUF0.
                    strIns &= strwhere_upd

                    ' Each update runs on its own, one statement per result row. An exception here
                    ' leaves the loop at once and goes to the Catch, so later months are not
                    ' written.
                    db.ExecuteSql(strIns, -1)

                Loop
            End If


            ' Reached only after every grouped row has been written. flgSeikyu is set after this
            ' call, so a throw from the commit still goes to the Catch and the method does not
            ' return True.
            Call db.CommitTransaction()
            flgSeikyu = True

        Catch ex As Exception
            ' db.RollbackTransaction is called only when the ConFlg field is True. Otherwise the
            ' exception is rethrown without that call.
            If ConFlg = True Then
                Call db.RollbackTransaction()
            End If
            ' Wraps the failure with the method name in front of the original message and keeps
            ' the original exception as InnerException. This is the only way failure is reported,
            ' since the method never returns False.
            Throw New Exception("合_GF合01 " & ex.Message, ex)
        Finally
            ' Runs on success and failure alike. It disposes the reader only if db.ExecuteSql2 got
            ' far enough to return one, and stays Nothing-safe when the query itself failed.
            If dbOraReader IsNot Nothing Then
                dbOraReader.Dispose()
            End If
        End Try

        ' Reached only through the success path, so the value returned here is always True.
        Return flgSeikyu
    End Function

End Class
