' Sums the G0Dnnn columns of GETUD0 across every HCD that 保険者マスタ maps to the NEWHCD gikbn1, and
' writes each total back into the GETUD0 row whose own hcd is gikbn1. The values gﾈﾝﾄﾞ,
' gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gikbn1 and gdiv, and the month range gskbn1..gskbn2, choose the data.
' cm.Data_Insert is first called once per month in that range, and only after that do the
' aggregate SELECT and the per-group UPDATEs run. The SELECT and the UPDATEs share one transaction
' on db, and each UPDATE is issued while the reader over the SELECT is still being read. The
' select list and the SET list name the same 165 columns, so the two must be edited together.
Imports System.Data.Odbc

Partial Public Class ClsSummGpig
    ''' <summary>
    ''' Takes no parameters, so gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gikbn1, gdiv, gskbn1 and gskbn2 must all be
    ''' set before it is called. It returns True once every group has been written and committed,
    ''' and this includes the case where the SELECT finds no groups. Any failure inside the Try ends
    ''' in a thrown exception, so a caller never actually receives False.
    ''' </summary>
    Public Function 合_GD合() As Boolean
        ' Declared outside the Try and initialised to Nothing, so the Finally block can test it
        ' and dispose it even when ExecuteSql2 throws before anything is assigned.
        Dim objReader As OdbcDataReader = Nothing
        ' Set to True only after CommitTransaction succeeds. The Catch always rethrows, so a False
        ' value never reaches the Return.
        Dim fl_R_OK As Boolean = False
        ' strCon has two uses: first it is the WHERE/GROUP BY tail of the aggregate SELECT, and
        ' then, for each row read, it is rebuilt as the WHERE clause of that row's UPDATE.
        Dim strCon, strSQL1 As String
        Dim SQL As String
        ' w_year starts at gskbn1 and moves forward one month per pass. It is a String, so on each
        ' step the Date returned by DateAdd is converted back to text.
        Dim w_year As String = gskbn1
        ' w_eyear bounds only the Data_Insert loop; the SELECT below reads gskbn2 directly.
        Dim w_eyear As String = gskbn2
        ' Do ... Loop While tests at the bottom, so Data_Insert runs at least once even when
        ' gskbn1 is already later than gskbn2. The condition compares two Strings, so where the
        ' loop stops depends on the text ordering of the reformatted date against gskbn2. Example:
        ' if both sides are formatted alike with the year before the month, and gskbn1 is April
        ' and gskbn2 is June of the same year, the body runs for April, May and June, and the July
        ' value then fails the test.
        Do
            ' This call runs before BeginTransaction and outside the Try, so an exception here
            ' leaves the method unwrapped and triggers no rollback in this method. The UPDATE
            ' further down only changes rows that already match nendo, tuki, tcd and hcd = gikbn1
            ' and never inserts, so any target row must exist before that point.
            cm.Data_Insert("GETUD0", gﾈﾝﾄﾞ, w_year, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString, gikbn1.ToString, gdiv.ToString)
            ' DateAdd with interval "m" adds one calendar month. VB first converts the String
            ' argument to a Date, and the Date result is then assigned back into the String.
            w_year = DateAdd("m", 1, w_year)
        Loop While w_year <= w_eyear
        ' Builds the filter, the grouping and the closing semicolon for the aggregate SELECT.
        ' Values are spliced into the SQL text: nendo and tuki as quoted literals, tcd and gikbn1
        ' as bare numbers.
        strCon = " where tb1.nendo = '" & gﾈﾝﾄﾞ & "'"
        strCon = strCon & " and tb1.tcd = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString
        ' The month filter uses gskbn1 and gskbn2 directly rather than the values the loop
        ' produced, and BETWEEN includes both ends. The trailing "and" joins onto the subquery
        ' condition on the next line.
        strCon = strCon & " and tb1.tuki between '" & gskbn1 & "' and '" & gskbn2 & "' and "
        ' This is a scalar subquery: a GETUD0 row is kept only if its own (TCD, HCD) pair maps in
        ' 保険者マスタ to a NEWHCD equal to gikbn1. When no row matches, the subquery yields NULL, NULL
        ' = gikbn1 is not true, and that GETUD0 row is left out of the sums.
        strCon = strCon & " (select NEWHCD from 保険者マスタ where  TCD = tb1.TCD and HCD = tb1.HCD) = " & gikbn1.ToString
        ' Grouping by nendo, tuki and tcd folds all qualifying HCDs into one result row. The WHERE
        ' already fixes nendo and tcd, so the result holds one row per month in the range that has
        ' data.
        strCon = strCon & " group by nendo, tuki, tcd;"

        ' Each column is summed across the grouped HCDs and aliased as tb1_ plus its name. The
        ' reader loop reads the sums back by those aliases, so an alias renamed here must be
        ' renamed there as well.
        strSQL1 = "select "
        strSQL1 = strSQL1 & " NENDO"
        strSQL1 = strSQL1 & ",TUKI"
        strSQL1 = strSQL1 & ",TCD"
        ' 165 columns are summed: G0D001–009, 011–014, 016–019, 021–053 and 056–170. G0D010,
        ' G0D015, G0D020, G0D054 and G0D055 are neither summed nor updated, so the target row
        ' keeps whatever values they already hold.
        strSQL1 = strSQL1 & ",sum(G0D001) as tb1_G0D001"
        strSQL1 = strSQL1 & ",sum(G0D002) as tb1_G0D002"
        strSQL1 = strSQL1 & ",sum(G0D003) as tb1_G0D003"
        strSQL1 = strSQL1 & ",sum(G0D004) as tb1_G0D004"
        strSQL1 = strSQL1 & ",sum(G0D005) as tb1_G0D005"
        strSQL1 = strSQL1 & ",sum(G0D006) as tb1_G0D006"
        strSQL1 = strSQL1 & ",sum(G0D007) as tb1_G0D007"
        strSQL1 = strSQL1 & ",sum(G0D008) as tb1_G0D008"
        strSQL1 = strSQL1 & ",sum(G0D009) as tb1_G0D009"
        strSQL1 = strSQL1 & ",sum(G0D011) as tb1_G0D011"
        strSQL1 = strSQL1 & ",sum(G0D012) as tb1_G0D012"
        strSQL1 = strSQL1 & ",sum(G0D013) as tb1_G0D013"
        strSQL1 = strSQL1 & ",sum(G0D014) as tb1_G0D014"
        strSQL1 = strSQL1 & ",sum(G0D016) as tb1_G0D016"
        strSQL1 = strSQL1 & ",sum(G0D017) as tb1_G0D017"
        strSQL1 = strSQL1 & ",sum(G0D018) as tb1_G0D018"
        strSQL1 = strSQL1 & ",sum(G0D019) as tb1_G0D019"
        strSQL1 = strSQL1 & ",sum(G0D021) as tb1_G0D021"
        strSQL1 = strSQL1 & ",sum(G0D022) as tb1_G0D022"
        strSQL1 = strSQL1 & ",sum(G0D023) as tb1_G0D023"
        strSQL1 = strSQL1 & ",sum(G0D024) as tb1_G0D024"
        strSQL1 = strSQL1 & ",sum(G0D025) as tb1_G0D025"
        strSQL1 = strSQL1 & ",sum(G0D026) as tb1_G0D026"
        strSQL1 = strSQL1 & ",sum(G0D027) as tb1_G0D027"
        strSQL1 = strSQL1 & ",sum(G0D028) as tb1_G0D028"
        strSQL1 = strSQL1 & ",sum(G0D029) as tb1_G0D029"
        strSQL1 = strSQL1 & ",sum(G0D030) as tb1_G0D030"
        strSQL1 = strSQL1 & ",sum(G0D031) as tb1_G0D031"
        strSQL1 = strSQL1 & ",sum(G0D032) as tb1_G0D032"
        strSQL1 = strSQL1 & ",sum(G0D033) as tb1_G0D033"
        strSQL1 = strSQL1 & ",sum(G0D034) as tb1_G0D034"
        strSQL1 = strSQL1 & ",sum(G0D035) as tb1_G0D035"
        strSQL1 = strSQL1 & ",sum(G0D036) as tb1_G0D036"
        strSQL1 = strSQL1 & ",sum(G0D037) as tb1_G0D037"
        strSQL1 = strSQL1 & ",sum(G0D038) as tb1_G0D038"
        strSQL1 = strSQL1 & ",sum(G0D039) as tb1_G0D039"
        strSQL1 = strSQL1 & ",sum(G0D040) as tb1_G0D040"
        strSQL1 = strSQL1 & ",sum(G0D041) as tb1_G0D041"
        strSQL1 = strSQL1 & ",sum(G0D042) as tb1_G0D042"
        strSQL1 = strSQL1 & ",sum(G0D043) as tb1_G0D043"
        strSQL1 = strSQL1 & ",sum(G0D044) as tb1_G0D044"
        strSQL1 = strSQL1 & ",sum(G0D045) as tb1_G0D045"
        strSQL1 = strSQL1 & ",sum(G0D046) as tb1_G0D046"
        strSQL1 = strSQL1 & ",sum(G0D047) as tb1_G0D047"
        strSQL1 = strSQL1 & ",sum(G0D048) as tb1_G0D048"
        strSQL1 = strSQL1 & ",sum(G0D049) as tb1_G0D049"
        strSQL1 = strSQL1 & ",sum(G0D050) as tb1_G0D050"
        strSQL1 = strSQL1 & ",sum(G0D051) as tb1_G0D051"
        strSQL1 = strSQL1 & ",sum(G0D052) as tb1_G0D052"
        strSQL1 = strSQL1 & ",sum(G0D053) as tb1_G0D053"
        strSQL1 = strSQL1 & ",sum(G0D056) as tb1_G0D056"
        strSQL1 = strSQL1 & ",sum(G0D057) as tb1_G0D057"
        strSQL1 = strSQL1 & ",sum(G0D058) as tb1_G0D058"
        strSQL1 = strSQL1 & ",sum(G0D059) as tb1_G0D059"
        strSQL1 = strSQL1 & ",sum(G0D060) as tb1_G0D060"
        strSQL1 = strSQL1 & ",sum(G0D061) as tb1_G0D061"
        strSQL1 = strSQL1 & ",sum(G0D062) as tb1_G0D062"
        strSQL1 = strSQL1 & ",sum(G0D063) as tb1_G0D063"
        strSQL1 = strSQL1 & ",sum(G0D064) as tb1_G0D064"
        strSQL1 = strSQL1 & ",sum(G0D065) as tb1_G0D065"
        strSQL1 = strSQL1 & ",sum(G0D066) as tb1_G0D066"
        strSQL1 = strSQL1 & ",sum(G0D067) as tb1_G0D067"
        strSQL1 = strSQL1 & ",sum(G0D068) as tb1_G0D068"
        strSQL1 = strSQL1 & ",sum(G0D069) as tb1_G0D069"
        strSQL1 = strSQL1 & ",sum(G0D070) as tb1_G0D070"
        strSQL1 = strSQL1 & ",sum(G0D071) as tb1_G0D071"
        strSQL1 = strSQL1 & ",sum(G0D072) as tb1_G0D072"
        strSQL1 = strSQL1 & ",sum(G0D073) as tb1_G0D073"
        strSQL1 = strSQL1 & ",sum(G0D074) as tb1_G0D074"
        strSQL1 = strSQL1 & ",sum(G0D075) as tb1_G0D075"
        strSQL1 = strSQL1 & ",sum(G0D076) as tb1_G0D076"
        strSQL1 = strSQL1 & ",sum(G0D077) as tb1_G0D077"
        strSQL1 = strSQL1 & ",sum(G0D078) as tb1_G0D078"
        strSQL1 = strSQL1 & ",sum(G0D079) as tb1_G0D079"
        strSQL1 = strSQL1 & ",sum(G0D080) as tb1_G0D080"
        strSQL1 = strSQL1 & ",sum(G0D081) as tb1_G0D081"
        strSQL1 = strSQL1 & ",sum(G0D082) as tb1_G0D082"
        strSQL1 = strSQL1 & ",sum(G0D083) as tb1_G0D083"
        strSQL1 = strSQL1 & ",sum(G0D084) as tb1_G0D084"
        strSQL1 = strSQL1 & ",sum(G0D085) as tb1_G0D085"
        strSQL1 = strSQL1 & ",sum(G0D086) as tb1_G0D086"
        strSQL1 = strSQL1 & ",sum(G0D087) as tb1_G0D087"
        strSQL1 = strSQL1 & ",sum(G0D088) as tb1_G0D088"
        strSQL1 = strSQL1 & ",sum(G0D089) as tb1_G0D089"
        strSQL1 = strSQL1 & ",sum(G0D090) as tb1_G0D090"
        strSQL1 = strSQL1 & ",sum(G0D091) as tb1_G0D091"
        strSQL1 = strSQL1 & ",sum(G0D092) as tb1_G0D092"
        strSQL1 = strSQL1 & ",sum(G0D093) as tb1_G0D093"
        strSQL1 = strSQL1 & ",sum(G0D094) as tb1_G0D094"
        strSQL1 = strSQL1 & ",sum(G0D095) as tb1_G0D095"
        strSQL1 = strSQL1 & ",sum(G0D096) as tb1_G0D096"
        strSQL1 = strSQL1 & ",sum(G0D097) as tb1_G0D097"
        strSQL1 = strSQL1 & ",sum(G0D098) as tb1_G0D098"
        strSQL1 = strSQL1 & ",sum(G0D099) as tb1_G0D099"
        strSQL1 = strSQL1 & ",sum(G0D100) as tb1_G0D100"
        strSQL1 = strSQL1 & ",sum(G0D101) as tb1_G0D101"
        strSQL1 = strSQL1 & ",sum(G0D102) as tb1_G0D102"
        strSQL1 = strSQL1 & ",sum(G0D103) as tb1_G0D103"
        strSQL1 = strSQL1 & ",sum(G0D104) as tb1_G0D104"
        strSQL1 = strSQL1 & ",sum(G0D105) as tb1_G0D105"
        strSQL1 = strSQL1 & ",sum(G0D106) as tb1_G0D106"
        strSQL1 = strSQL1 & ",sum(G0D107) as tb1_G0D107"
        strSQL1 = strSQL1 & ",sum(G0D108) as tb1_G0D108"
        strSQL1 = strSQL1 & ",sum(G0D109) as tb1_G0D109"
        strSQL1 = strSQL1 & ",sum(G0D110) as tb1_G0D110"
        strSQL1 = strSQL1 & ",sum(G0D111) as tb1_G0D111"
        strSQL1 = strSQL1 & ",sum(G0D112) as tb1_G0D112"
        strSQL1 = strSQL1 & ",sum(G0D113) as tb1_G0D113"
        strSQL1 = strSQL1 & ",sum(G0D114) as tb1_G0D114"
        strSQL1 = strSQL1 & ",sum(G0D115) as tb1_G0D115"
        strSQL1 = strSQL1 & ",sum(G0D116) as tb1_G0D116"
        strSQL1 = strSQL1 & ",sum(G0D117) as tb1_G0D117"
        strSQL1 = strSQL1 & ",sum(G0D118) as tb1_G0D118"
        strSQL1 = strSQL1 & ",sum(G0D119) as tb1_G0D119"
        strSQL1 = strSQL1 & ",sum(G0D120) as tb1_G0D120"
        strSQL1 = strSQL1 & ",sum(G0D121) as tb1_G0D121"
        strSQL1 = strSQL1 & ",sum(G0D122) as tb1_G0D122"
        strSQL1 = strSQL1 & ",sum(G0D123) as tb1_G0D123"
        strSQL1 = strSQL1 & ",sum(G0D124) as tb1_G0D124"
        strSQL1 = strSQL1 & ",sum(G0D125) as tb1_G0D125"
        strSQL1 = strSQL1 & ",sum(G0D126) as tb1_G0D126"
        strSQL1 = strSQL1 & ",sum(G0D127) as tb1_G0D127"
        strSQL1 = strSQL1 & ",sum(G0D128) as tb1_G0D128"
        strSQL1 = strSQL1 & ",sum(G0D129) as tb1_G0D129"
        strSQL1 = strSQL1 & ",sum(G0D130) as tb1_G0D130"
        strSQL1 = strSQL1 & ",sum(G0D131) as tb1_G0D131"
        strSQL1 = strSQL1 & ",sum(G0D132) as tb1_G0D132"
        strSQL1 = strSQL1 & ",sum(G0D133) as tb1_G0D133"
        strSQL1 = strSQL1 & ",sum(G0D134) as tb1_G0D134"
        strSQL1 = strSQL1 & ",sum(G0D135) as tb1_G0D135"
        strSQL1 = strSQL1 & ",sum(G0D136) as tb1_G0D136"
        strSQL1 = strSQL1 & ",sum(G0D137) as tb1_G0D137"
        strSQL1 = strSQL1 & ",sum(G0D138) as tb1_G0D138"
        strSQL1 = strSQL1 & ",sum(G0D139) as tb1_G0D139"
        strSQL1 = strSQL1 & ",sum(G0D140) as tb1_G0D140"
        strSQL1 = strSQL1 & ",sum(G0D141) as tb1_G0D141"
        strSQL1 = strSQL1 & ",sum(G0D142) as tb1_G0D142"
        strSQL1 = strSQL1 & ",sum(G0D143) as tb1_G0D143"
        strSQL1 = strSQL1 & ",sum(G0D144) as tb1_G0D144"
        strSQL1 = strSQL1 & ",sum(G0D145) as tb1_G0D145"
        strSQL1 = strSQL1 & ",sum(G0D146) as tb1_G0D146"
        strSQL1 = strSQL1 & ",sum(G0D147) as tb1_G0D147"
        strSQL1 = strSQL1 & ",sum(G0D148) as tb1_G0D148"
        strSQL1 = strSQL1 & ",sum(G0D149) as tb1_G0D149"
        strSQL1 = strSQL1 & ",sum(G0D150) as tb1_G0D150"
        strSQL1 = strSQL1 & ",sum(G0D151) as tb1_G0D151"
        strSQL1 = strSQL1 & ",sum(G0D152) as tb1_G0D152"
        strSQL1 = strSQL1 & ",sum(G0D153) as tb1_G0D153"
        strSQL1 = strSQL1 & ",sum(G0D154) as tb1_G0D154"
        strSQL1 = strSQL1 & ",sum(G0D155) as tb1_G0D155"
        strSQL1 = strSQL1 & ",sum(G0D156) as tb1_G0D156"
        strSQL1 = strSQL1 & ",sum(G0D157) as tb1_G0D157"
        strSQL1 = strSQL1 & ",sum(G0D158) as tb1_G0D158"
        strSQL1 = strSQL1 & ",sum(G0D159) as tb1_G0D159"
        strSQL1 = strSQL1 & ",sum(G0D160) as tb1_G0D160"
        strSQL1 = strSQL1 & ",sum(G0D161) as tb1_G0D161"
        strSQL1 = strSQL1 & ",sum(G0D162) as tb1_G0D162"
        strSQL1 = strSQL1 & ",sum(G0D163) as tb1_G0D163"
        strSQL1 = strSQL1 & ",sum(G0D164) as tb1_G0D164"
        strSQL1 = strSQL1 & ",sum(G0D165) as tb1_G0D165"
        strSQL1 = strSQL1 & ",sum(G0D166) as tb1_G0D166"
        strSQL1 = strSQL1 & ",sum(G0D167) as tb1_G0D167"
        strSQL1 = strSQL1 & ",sum(G0D168) as tb1_G0D168"
        strSQL1 = strSQL1 & ",sum(G0D169) as tb1_G0D169"
        strSQL1 = strSQL1 & ",sum(G0D170) as tb1_G0D170"
        ' The WHERE clause and the correlated subquery both depend on the alias tb1 (tb1.nendo,
        ' tb1.TCD, tb1.HCD), so removing it would break both.
        strSQL1 = strSQL1 & " from GETUD0 as tb1"
        ' strCon already ends with GROUP BY and a semicolon, so nothing may be appended to strSQL1
        ' after this point.
        strSQL1 = strSQL1 & strCon
        Try
            ' The transaction is opened before the SELECT so that every UPDATE below is committed
            ' or rolled back as one unit.
            db.BeginTransaction()
            ' ExecuteSql2 returns an open OdbcDataReader over the grouped sums. It stays open
            ' through all the UPDATEs and is disposed only in the Finally block, after the commit.
            objReader = db.ExecuteSql2(strSQL1, -1)
            ' When no row qualifies, the loop is skipped, the empty transaction is still
            ' committed, and the method returns True.
            If objReader.HasRows = True Then
                ' Each Read gives one (nendo, tuki, tcd) group, and exactly one UPDATE is built
                ' and executed for it before the next Read.
                Do While objReader.Read
                    ' Reassigns strCon, which no longer needs its SELECT filter because that SQL
                    ' has already been executed. nendo and tuki are quoted as text, and tcd is
                    ' written unquoted.
                    strCon = " where nendo = '" & objReader("nendo") & "'" & " and tuki =  " & "'" & objReader("tuki") & "'"
                    ' The SELECT matched rows by NEWHCD, but the target here is the single hcd
                    ' equal to gikbn1. Example: if HCDs 11 and 12 both map to NEWHCD 10 and gikbn1
                    ' is 10, the month's rows for 11 and 12 (and any other HCD mapped to 10) are
                    ' summed, and the totals go into that month's row with hcd 10.
                    strCon = strCon & (" and tcd = " & objReader("tcd") & " and hcd = " & gikbn1.ToString)
                    ' One UPDATE statement overwrites every listed column of the target row with
                    ' the group's sum; it replaces the stored values rather than adding to them.
                    SQL = ("update GETUD0 set ")
                    ' Each value is concatenated from the reader as text, following the same
                    ' column order as the select list. The first item has no leading comma and
                    ' every later item has one, and that pattern must be kept when columns are
                    ' added.
                    SQL = SQL & (" G0D001 = " & objReader("tb1_G0D001"))
                    SQL = SQL & ("," & "G0D002 = " & objReader("tb1_G0D002"))
                    SQL = SQL & ("," & "G0D003 = " & objReader("tb1_G0D003"))
                    SQL = SQL & ("," & "G0D004 = " & objReader("tb1_G0D004"))
                    SQL = SQL & ("," & "G0D005 = " & objReader("tb1_G0D005"))
                    SQL = SQL & ("," & "G0D006 = " & objReader("tb1_G0D006"))
                    SQL = SQL & ("," & "G0D007 = " & objReader("tb1_G0D007"))
                    SQL = SQL & ("," & "G0D008 = " & objReader("tb1_G0D008"))
                    SQL = SQL & ("," & "G0D009 = " & objReader("tb1_G0D009"))
                    SQL = SQL & ("," & "G0D011 = " & objReader("tb1_G0D011"))
                    SQL = SQL & ("," & "G0D012 = " & objReader("tb1_G0D012"))
                    SQL = SQL & ("," & "G0D013 = " & objReader("tb1_G0D013"))
                    SQL = SQL & ("," & "G0D014 = " & objReader("tb1_G0D014"))
                    SQL = SQL & ("," & "G0D016 = " & objReader("tb1_G0D016"))
                    SQL = SQL & ("," & "G0D017 = " & objReader("tb1_G0D017"))
                    SQL = SQL & ("," & "G0D018 = " & objReader("tb1_G0D018"))
                    SQL = SQL & ("," & "G0D019 = " & objReader("tb1_G0D019"))
                    SQL = SQL & ("," & "G0D021 = " & objReader("tb1_G0D021"))
                    SQL = SQL & ("," & "G0D022 = " & objReader("tb1_G0D022"))
                    SQL = SQL & ("," & "G0D023 = " & objReader("tb1_G0D023"))
                    SQL = SQL & ("," & "G0D024 = " & objReader("tb1_G0D024"))
                    SQL = SQL & ("," & "G0D025 = " & objReader("tb1_G0D025"))
                    SQL = SQL & ("," & "G0D026 = " & objReader("tb1_G0D026"))
                    SQL = SQL & ("," & "G0D027 = " & objReader("tb1_G0D027"))
                    SQL = SQL & ("," & "G0D028 = " & objReader("tb1_G0D028"))
                    SQL = SQL & ("," & "G0D029 = " & objReader("tb1_G0D029"))
                    SQL = SQL & ("," & "G0D030 = " & objReader("tb1_G0D030"))
                    SQL = SQL & ("," & "G0D031 = " & objReader("tb1_G0D031"))
                    SQL = SQL & ("," & "G0D032 = " & objReader("tb1_G0D032"))
                    SQL = SQL & ("," & "G0D033 = " & objReader("tb1_G0D033"))
                    SQL = SQL & ("," & "G0D034 = " & objReader("tb1_G0D034"))
                    SQL = SQL & ("," & "G0D035 = " & objReader("tb1_G0D035"))
                    SQL = SQL & ("," & "G0D036 = " & objReader("tb1_G0D036"))
                    SQL = SQL & ("," & "G0D037 = " & objReader("tb1_G0D037"))
                    SQL = SQL & ("," & "G0D038 = " & objReader("tb1_G0D038"))
                    SQL = SQL & ("," & "G0D039 = " & objReader("tb1_G0D039"))
                    SQL = SQL & ("," & "G0D040 = " & objReader("tb1_G0D040"))
                    SQL = SQL & ("," & "G0D041 = " & objReader("tb1_G0D041"))
                    SQL = SQL & ("," & "G0D042 = " & objReader("tb1_G0D042"))
                    SQL = SQL & ("," & "G0D043 = " & objReader("tb1_G0D043"))
                    SQL = SQL & ("," & "G0D044 = " & objReader("tb1_G0D044"))
                    SQL = SQL & ("," & "G0D045 = " & objReader("tb1_G0D045"))
                    SQL = SQL & ("," & "G0D046 = " & objReader("tb1_G0D046"))
                    SQL = SQL & ("," & "G0D047 = " & objReader("tb1_G0D047"))
                    SQL = SQL & ("," & "G0D048 = " & objReader("tb1_G0D048"))
                    SQL = SQL & ("," & "G0D049 = " & objReader("tb1_G0D049"))
                    SQL = SQL & ("," & "G0D050 = " & objReader("tb1_G0D050"))
                    SQL = SQL & ("," & "G0D051 = " & objReader("tb1_G0D051"))
                    SQL = SQL & ("," & "G0D052 = " & objReader("tb1_G0D052"))
                    SQL = SQL & ("," & "G0D053 = " & objReader("tb1_G0D053"))
                    SQL = SQL & ("," & "G0D056 = " & objReader("tb1_G0D056"))
                    SQL = SQL & ("," & "G0D057 = " & objReader("tb1_G0D057"))
                    SQL = SQL & ("," & "G0D058 = " & objReader("tb1_G0D058"))
                    SQL = SQL & ("," & "G0D059 = " & objReader("tb1_G0D059"))
                    SQL = SQL & ("," & "G0D060 = " & objReader("tb1_G0D060"))
                    SQL = SQL & ("," & "G0D061 = " & objReader("tb1_G0D061"))
                    SQL = SQL & ("," & "G0D062 = " & objReader("tb1_G0D062"))
                    SQL = SQL & ("," & "G0D063 = " & objReader("tb1_G0D063"))
                    SQL = SQL & ("," & "G0D064 = " & objReader("tb1_G0D064"))
                    SQL = SQL & ("," & "G0D065 = " & objReader("tb1_G0D065"))
                    SQL = SQL & ("," & "G0D066 = " & objReader("tb1_G0D066"))
                    SQL = SQL & ("," & "G0D067 = " & objReader("tb1_G0D067"))
                    SQL = SQL & ("," & "G0D068 = " & objReader("tb1_G0D068"))
                    SQL = SQL & ("," & "G0D069 = " & objReader("tb1_G0D069"))
                    SQL = SQL & ("," & "G0D070 = " & objReader("tb1_G0D070"))
                    SQL = SQL & ("," & "G0D071 = " & objReader("tb1_G0D071"))
                    SQL = SQL & ("," & "G0D072 = " & objReader("tb1_G0D072"))
                    SQL = SQL & ("," & "G0D073 = " & objReader("tb1_G0D073"))
                    SQL = SQL & ("," & "G0D074 = " & objReader("tb1_G0D074"))
                    SQL = SQL & ("," & "G0D075 = " & objReader("tb1_G0D075"))
                    SQL = SQL & ("," & "G0D076 = " & objReader("tb1_G0D076"))
                    SQL = SQL & ("," & "G0D077 = " & objReader("tb1_G0D077"))
                    SQL = SQL & ("," & "G0D078 = " & objReader("tb1_G0D078"))
                    SQL = SQL & ("," & "G0D079 = " & objReader("tb1_G0D079"))
                    SQL = SQL & ("," & "G0D080 = " & objReader("tb1_G0D080"))
                    SQL = SQL & ("," & "G0D081 = " & objReader("tb1_G0D081"))
                    SQL = SQL & ("," & "G0D082 = " & objReader("tb1_G0D082"))
                    SQL = SQL & ("," & "G0D083 = " & objReader("tb1_G0D083"))
                    SQL = SQL & ("," & "G0D084 = " & objReader("tb1_G0D084"))
                    SQL = SQL & ("," & "G0D085 = " & objReader("tb1_G0D085"))
                    SQL = SQL & ("," & "G0D086 = " & objReader("tb1_G0D086"))
                    SQL = SQL & ("," & "G0D087 = " & objReader("tb1_G0D087"))
                    SQL = SQL & ("," & "G0D088 = " & objReader("tb1_G0D088"))
                    SQL = SQL & ("," & "G0D089 = " & objReader("tb1_G0D089"))
                    SQL = SQL & ("," & "G0D090 = " & objReader("tb1_G0D090"))
                    SQL = SQL & ("," & "G0D091 = " & objReader("tb1_G0D091"))
                    SQL = SQL & ("," & "G0D092 = " & objReader("tb1_G0D092"))
                    SQL = SQL & ("," & "G0D093 = " & objReader("tb1_G0D093"))
                    SQL = SQL & ("," & "G0D094 = " & objReader("tb1_G0D094"))
                    SQL = SQL & ("," & "G0D095 = " & objReader("tb1_G0D095"))
                    SQL = SQL & ("," & "G0D096 = " & objReader("tb1_G0D096"))
                    SQL = SQL & ("," & "G0D097 = " & objReader("tb1_G0D097"))
                    SQL = SQL & ("," & "G0D098 = " & objReader("tb1_G0D098"))
                    SQL = SQL & ("," & "G0D099 = " & objReader("tb1_G0D099"))
                    SQL = SQL & ("," & "G0D100 = " & objReader("tb1_G0D100"))
                    SQL = SQL & ("," & "G0D101 = " & objReader("tb1_G0D101"))
                    SQL = SQL & ("," & "G0D102 = " & objReader("tb1_G0D102"))
                    SQL = SQL & ("," & "G0D103 = " & objReader("tb1_G0D103"))
                    SQL = SQL & ("," & "G0D104 = " & objReader("tb1_G0D104"))
                    SQL = SQL & ("," & "G0D105 = " & objReader("tb1_G0D105"))
                    SQL = SQL & ("," & "G0D106 = " & objReader("tb1_G0D106"))
                    SQL = SQL & ("," & "G0D107 = " & objReader("tb1_G0D107"))
                    SQL = SQL & ("," & "G0D108 = " & objReader("tb1_G0D108"))
                    SQL = SQL & ("," & "G0D109 = " & objReader("tb1_G0D109"))
                    SQL = SQL & ("," & "G0D110 = " & objReader("tb1_G0D110"))
                    SQL = SQL & ("," & "G0D111 = " & objReader("tb1_G0D111"))
                    SQL = SQL & ("," & "G0D112 = " & objReader("tb1_G0D112"))
                    SQL = SQL & ("," & "G0D113 = " & objReader("tb1_G0D113"))
                    SQL = SQL & ("," & "G0D114 = " & objReader("tb1_G0D114"))
                    SQL = SQL & ("," & "G0D115 = " & objReader("tb1_G0D115"))
                    SQL = SQL & ("," & "G0D116 = " & objReader("tb1_G0D116"))
                    SQL = SQL & ("," & "G0D117 = " & objReader("tb1_G0D117"))
                    SQL = SQL & ("," & "G0D118 = " & objReader("tb1_G0D118"))
                    SQL = SQL & ("," & "G0D119 = " & objReader("tb1_G0D119"))
                    SQL = SQL & ("," & "G0D120 = " & objReader("tb1_G0D120"))
                    SQL = SQL & ("," & "G0D121 = " & objReader("tb1_G0D121"))
                    SQL = SQL & ("," & "G0D122 = " & objReader("tb1_G0D122"))
                    SQL = SQL & ("," & "G0D123 = " & objReader("tb1_G0D123"))
                    SQL = SQL & ("," & "G0D124 = " & objReader("tb1_G0D124"))
                    SQL = SQL & ("," & "G0D125 = " & objReader("tb1_G0D125"))
                    SQL = SQL & ("," & "G0D126 = " & objReader("tb1_G0D126"))
                    SQL = SQL & ("," & "G0D127 = " & objReader("tb1_G0D127"))
                    SQL = SQL & ("," & "G0D128 = " & objReader("tb1_G0D128"))
                    SQL = SQL & ("," & "G0D129 = " & objReader("tb1_G0D129"))
                    SQL = SQL & ("," & "G0D130 = " & objReader("tb1_G0D130"))
                    SQL = SQL & ("," & "G0D131 = " & objReader("tb1_G0D131"))
                    SQL = SQL & ("," & "G0D132 = " & objReader("tb1_G0D132"))
                    SQL = SQL & ("," & "G0D133 = " & objReader("tb1_G0D133"))
                    SQL = SQL & ("," & "G0D134 = " & objReader("tb1_G0D134"))
                    SQL = SQL & ("," & "G0D135 = " & objReader("tb1_G0D135"))
                    SQL = SQL & ("," & "G0D136 = " & objReader("tb1_G0D136"))
                    SQL = SQL & ("," & "G0D137 = " & objReader("tb1_G0D137"))
                    SQL = SQL & ("," & "G0D138 = " & objReader("tb1_G0D138"))
                    SQL = SQL & ("," & "G0D139 = " & objReader("tb1_G0D139"))
                    SQL = SQL & ("," & "G0D140 = " & objReader("tb1_G0D140"))
                    SQL = SQL & ("," & "G0D141 = " & objReader("tb1_G0D141"))
                    SQL = SQL & ("," & "G0D142 = " & objReader("tb1_G0D142"))
                    SQL = SQL & ("," & "G0D143 = " & objReader("tb1_G0D143"))
                    SQL = SQL & ("," & "G0D144 = " & objReader("tb1_G0D144"))
                    SQL = SQL & ("," & "G0D145 = " & objReader("tb1_G0D145"))
                    SQL = SQL & ("," & "G0D146 = " & objReader("tb1_G0D146"))
                    SQL = SQL & ("," & "G0D147 = " & objReader("tb1_G0D147"))
                    SQL = SQL & ("," & "G0D148 = " & objReader("tb1_G0D148"))
                    SQL = SQL & ("," & "G0D149 = " & objReader("tb1_G0D149"))
                    SQL = SQL & ("," & "G0D150 = " & objReader("tb1_G0D150"))
                    SQL = SQL & ("," & "G0D151 = " & objReader("tb1_G0D151"))
                    SQL = SQL & ("," & "G0D152 = " & objReader("tb1_G0D152"))
                    SQL = SQL & ("," & "G0D153 = " & objReader("tb1_G0D153"))
                    SQL = SQL & ("," & "G0D154 = " & objReader("tb1_G0D154"))
                    SQL = SQL & ("," & "G0D155 = " & objReader("tb1_G0D155"))
                    SQL = SQL & ("," & "G0D156 = " & objReader("tb1_G0D156"))
                    SQL = SQL & ("," & "G0D157 = " & objReader("tb1_G0D157"))
                    SQL = SQL & ("," & "G0D158 = " & objReader("tb1_G0D158"))
                    SQL = SQL & ("," & "G0D159 = " & objReader("tb1_G0D159"))
                    SQL = SQL & ("," & "G0D160 = " & objReader("tb1_G0D160"))
                    SQL = SQL & ("," & "G0D161 = " & objReader("tb1_G0D161"))
                    SQL = SQL & ("," & "G0D162 = " & objReader("tb1_G0D162"))
                    SQL = SQL & ("," & "G0D163 = " & objReader("tb1_G0D163"))
                    SQL = SQL & ("," & "G0D164 = " & objReader("tb1_G0D164"))
                    SQL = SQL & ("," & "G0D165 = " & objReader("tb1_G0D165"))
                    SQL = SQL & ("," & "G0D166 = " & objReader("tb1_G0D166"))
                    SQL = SQL & ("," & "G0D167 = " & objReader("tb1_G0D167"))
                    SQL = SQL & ("," & "G0D168 = " & objReader("tb1_G0D168"))
                    SQL = SQL & ("," & "G0D169 = " & objReader("tb1_G0D169"))
                    SQL = SQL & ("," & "G0D170 = " & objReader("tb1_G0D170"))
                    ' strCon begins with a space, so the WHERE joins cleanly after the last SET
                    ' item. This clause limits the UPDATE to one target row; without it, every row
                    ' in GETUD0 would receive these sums.
                    SQL = SQL & strCon
                    ' Runs inside the open transaction. A failure here jumps to the Catch, and
                    ' groups already updated in this run are undone only if the rollback there is
                    ' made.
                    db.ExecuteSql(SQL, -1)
                Loop
            End If
            ' Reached only after every group has been updated, so this single commit covers all of
            ' them together.
            db.CommitTransaction()
            fl_R_OK = True
        Catch ex As Exception
            ' The rollback is attempted only when ConFlg is set; otherwise this method leaves the
            ' transaction as it stands and just rethrows.
            If ConFlg Then
                db.RollbackTransaction()
            End If
            ' Rethrows with the method name prefixed to the message and the original exception
            ' kept as InnerException, so callers can see which step failed without losing the
            ' underlying detail.
            Throw New Exception("合_GD合 " & ex.Message, ex)
        Finally
            ' Runs on success and on failure. On the success path the reader is still open at this
            ' point, because the loop reads it to the end but never closes it before the commit.
            If objReader IsNot Nothing Then
                objReader.Dispose()
            End If
        End Try

        ' Only True can arrive here, because the Catch never falls through.
        Return fl_R_OK
    End Function
End Class
