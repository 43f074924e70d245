Option Strict Off
Imports System.Data.Odbc
Imports System.Data.SqlClient
Partial Public Class ClsSummGpig

#Region "帳票作成用処理"


    ''' <summary>
    ''' Rolls the monthly figures of every insurer whose merged code is gikbn1 into the gikbn1 row
    ''' of GETUF02, one row per month from gskbn1 to gskbn2 within year gﾈﾝﾄﾞ. It returns True on
    ''' success and throws on any failure, so a caller never receives False.
    ''' </summary>
    Public Function 合_GF合02() As Boolean

        Dim myReader As OdbcDataReader = Nothing
        Dim myBlnReturnValue As Boolean = False

        Dim myNen As String
        Dim myTuki As String
        Dim mySQL As String
        Dim mySQL1 As String
        Dim mySQL2 As String
        Dim mySQL_up As String
        Dim strSQL_up As String


        ' gskbn1 and gskbn2 are the first and last month of the range. gskbn1 is also used
        ' unchanged in the BETWEEN filter below, so both values must be text that parses as a
        ' date.
        myNen = gskbn1
        myTuki = gskbn2

        ' Target rows are created first because the loop below only issues UPDATE statements. A
        ' month with no gikbn1 row would match nothing, and its sums would be dropped without an
        ' error. These inserts run before BeginTransaction is called.
        Do
            Call cm.Data_Insert("GETUF02",
                                  gﾈﾝﾄﾞ, myNen,
                                  gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString, gikbn1.ToString, gdiv.ToString)

            ' DateAdd returns a Date, and assigning it to the String variable turns it back into
            ' text in the current culture's date format. The loop test compares two strings, not
            ' two dates. The body always runs at least once, even when the start month is after
            ' the end month.
            myNen = DateAdd("m", 1, myNen)
        Loop While myNen <= myTuki


        ' The year is written as a quoted literal and the prefecture code as an unquoted number.
        mySQL1 = " where tb1.nendo = '" & gﾈﾝﾄﾞ & "'" & " and tb1.tcd = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString
        ' Single quotes are doubled so the month text stays one literal. BETWEEN is inclusive, so
        ' both the first and the last month are summed.
        mySQL1 = mySQL1 & " and tb1.tuki between '" & Replace(gskbn1, "'", "''") & "' and '" & Replace(gskbn2, "'", "''") & "' and "
        ' This correlated lookup maps each source row's TCD and HCD pair to its merged code. A row
        ' with no master entry gets NULL here and is left out of every sum.
        mySQL1 = mySQL1 & " (select NEWHCD from 保険者マスタ where  TCD = tb1.TCD and HCD = tb1.HCD) = " & gikbn1.ToString
        ' TCD and the year are fixed by the filter, so grouping yields one result row per month,
        ' with all insurers folded together. Because the clause ends with a semicolon, nothing can
        ' be appended after it.
        mySQL1 = mySQL1 & " group by nendo, tuki, tcd;"

        mySQL = "select "

        mySQL = mySQL & " NENDO"
        mySQL = mySQL & ",TUKI"
        mySQL = mySQL & ",TCD"

        ' The tb1_ aliases are the names the update loop reads back. This list and the SET list
        ' below must stay in step. A column added only here is never written back, and one added
        ' only below fails when its alias is read. Example: three insurers with G0F217 of 100, 250
        ' and 50 in one month put 400 into the gikbn1 row for that month.
        mySQL = mySQL & ",sum(G0F210) as tb1_G0F210"                         '健保組合 保険者数                                         定
        mySQL = mySQL & ",sum(G0F217) as tb1_G0F217"                         '健保組合 被保険者数当月末_本人                            定
        mySQL = mySQL & ",sum(G0F218) as tb1_G0F218"                         '健保組合 被扶養者数当月末_家族                            定
        mySQL = mySQL & ",sum(G0F219) as tb1_G0F219"                         '健保組合 加入者数当月末計_本人_男                         定
        mySQL = mySQL & ",sum(G0F220) as tb1_G0F220"                         '健保組合 加入者数当月末計_本人_女
        mySQL = mySQL & ",sum(G0F221) as tb1_G0F221"                         '健保組合 加入者数当月末計_本人_計（男＋女）
        mySQL = mySQL & ",sum(G0F222) as tb1_G0F222"                         '健保組合 加入者数当月末計_家族_男
        mySQL = mySQL & ",sum(G0F223) as tb1_G0F223"                         '健保組合 加入者数当月末計_家族_女
        mySQL = mySQL & ",sum(G0F224) as tb1_G0F224"                         '健保組合 加入者数当月末計_家族_計（男＋女）
        mySQL = mySQL & ",sum(G0F225) as tb1_G0F225"                         '船保     被保険者数当月末_本人                        定
        mySQL = mySQL & ",sum(G0F226) as tb1_G0F226"                         '船保     被扶養者数当月末_家族                        定
        mySQL = mySQL & ",sum(G0F227) as tb1_G0F227"                         '船保 加入者数当月末計_本人_男
        mySQL = mySQL & ",sum(G0F228) as tb1_G0F228"                         '船保 加入者数当月末計_本人_女
        mySQL = mySQL & ",sum(G0F229) as tb1_G0F229"                         '船保 加入者数当月末計_本人_計（男＋女）
        mySQL = mySQL & ",sum(G0F230) as tb1_G0F230"                         '船保 加入者数当月末計_家族_男
        mySQL = mySQL & ",sum(G0F231) as tb1_G0F231"                         '船保 加入者数当月末計_家族_女
        mySQL = mySQL & ",sum(G0F232) as tb1_G0F232"                         '船保 加入者数当月末計_家族_計（男＋女）
        mySQL = mySQL & ",sum(G0F233) as tb1_G0F233"                         '国保組合 被保険者数当月末_本人　　　　　　　　　　　定
        mySQL = mySQL & ",sum(G0F234) as tb1_G0F234"                         '国保組合 被扶養者数当月末_家族　　　　　　　　　　　定
        mySQL = mySQL & ",sum(G0F235) as tb1_G0F235"                         '国保組合 加入者数当月末計_本人_男
        mySQL = mySQL & ",sum(G0F236) as tb1_G0F236"                         '国保組合 加入者数当月末計_本人_女
        mySQL = mySQL & ",sum(G0F237) as tb1_G0F237"                         '国保組合 加入者数当月末計_本人_計（男＋女）
        mySQL = mySQL & ",sum(G0F238) as tb1_G0F238"                         '国保組合 加入者数当月末計_家族_男
        mySQL = mySQL & ",sum(G0F239) as tb1_G0F239"                         '国保組合 加入者数当月末計_家族_女
        mySQL = mySQL & ",sum(G0F240) as tb1_G0F240"                         '国保組合 加入者数当月末計_家族_計（男＋女）
        mySQL = mySQL & ",sum(G0F241) as tb1_G0F241"                         '国共  被保険者数当月末_本人　　　　　　　　　　定
        mySQL = mySQL & ",sum(G0F242) as tb1_G0F242"                         '国共  被扶養者数当月末_家族　　　　　　　　　　定
        mySQL = mySQL & ",sum(G0F243) as tb1_G0F243"                         '修正前                                                定
        mySQL = mySQL & ",sum(G0F244) as tb1_G0F244"                         '国共  加入者数当月末計_本人_男
        mySQL = mySQL & ",sum(G0F245) as tb1_G0F245"                         '国共  加入者数当月末計_本人_女
        mySQL = mySQL & ",sum(G0F246) as tb1_G0F246"                         '国共  加入者数当月末計_本人_計（男＋女）
        mySQL = mySQL & ",sum(G0F247) as tb1_G0F247"                         '国共  加入者数当月末計_家族_男
        mySQL = mySQL & ",sum(G0F248) as tb1_G0F248"                         '国共  加入者数当月末計_家族_女
        mySQL = mySQL & ",sum(G0F249) as tb1_G0F249"                         '国共  加入者数当月末計_家族_計（男＋女）
        mySQL = mySQL & ",sum(G0F250) as tb1_G0F250"                         '任継  被保険者数当月末_本人　　　　　　　　　　定
        mySQL = mySQL & ",sum(G0F251) as tb1_G0F251"                         '任継  被扶養者数当月末_家族　　　　　　　　　　定
        mySQL = mySQL & ",sum(G0F252) as tb1_G0F252"                         '任継  加入者数当月末計_本人_男
        mySQL = mySQL & ",sum(G0F253) as tb1_G0F253"                         '任継  加入者数当月末計_本人_女
        mySQL = mySQL & ",sum(G0F254) as tb1_G0F254"                         '任継  加入者数当月末計_本人_計（男＋女）
        mySQL = mySQL & ",sum(G0F255) as tb1_G0F255"                         '任継  加入者数当月末計_家族_男
        mySQL = mySQL & ",sum(G0F256) as tb1_G0F256"                         '任継  加入者数当月末計_家族_女
        mySQL = mySQL & ",sum(G0F257) as tb1_G0F257"                         '任継  加入者数当月末計_家族_計（男＋女）
        mySQL = mySQL & ",sum(G0F258) as tb1_G0F258"                         '全体  被保険者数当月末_本人　　　　　　　　　　定
        mySQL = mySQL & ",sum(G0F259) as tb1_G0F259"                         '全体  被扶養者数当月末_家族　　　　　　　　　　定
        mySQL = mySQL & ",sum(G0F260) as tb1_G0F260"                         '全体  加入者数当月末計_本人_男
        mySQL = mySQL & ",sum(G0F261) as tb1_G0F261"                         '全体  加入者数当月末計_本人_女
        mySQL = mySQL & ",sum(G0F262) as tb1_G0F262"                         '全体  加入者数当月末計_本人_計（男＋女）
        mySQL = mySQL & ",sum(G0F263) as tb1_G0F263"                         '全体  加入者数当月末計_家族_男
        mySQL = mySQL & ",sum(G0F264) as tb1_G0F264"                         '全体  加入者数当月末計_家族_女
        mySQL = mySQL & ",sum(G0F265) as tb1_G0F265"                         '全体  加入者数当月末計_家族_計（男＋女）
        mySQL = mySQL & ",sum(G0F266) as tb1_G0F266"                         '全体  被保険者数当月末_本人（累積）　　　　　　定
        mySQL = mySQL & ",sum(G0F267) as tb1_G0F267"                         '全体  被扶養者数当月末_家族（累積）　　　　　　定
        mySQL = mySQL & ",sum(G0F268) as tb1_G0F268"                         '被保険者数当月末_本人（累積）　　　　　　定
        mySQL = mySQL & ",sum(G0F269) as tb1_G0F269"                         '被扶養者数当月末_家族（累積）　　　　　　定

        ' The sums jump from G0F269 to G0F402 and from G0F425 to G0F468. Columns outside these
        ' ranges are not summed or written here, so they keep whatever value the target row
        ' already holds.
        mySQL = mySQL & ",sum(G0F402) as tb1_G0F402"                         '健保組合 収入保険料　計
        mySQL = mySQL & ",sum(G0F403) as tb1_G0F403"                         '健保組合 収入保険料　本人収入　計
        mySQL = mySQL & ",sum(G0F404) as tb1_G0F404"                         '健保組合 収入保険料　本人収入　定時決定
        mySQL = mySQL & ",sum(G0F405) as tb1_G0F405"                         '健保組合 収入保険料　本人収入　定時決定以外
        mySQL = mySQL & ",sum(G0F406) as tb1_G0F406"                         '健保組合 収入保険料　家族収入　計
        mySQL = mySQL & ",sum(G0F407) as tb1_G0F407"                         '健保組合 収入保険料　家族収入　定時決定
        mySQL = mySQL & ",sum(G0F408) as tb1_G0F408"                         '健保組合 収入保険料　家族収入　定時決定以外
        mySQL = mySQL & ",sum(G0F409) as tb1_G0F409"                         '健保組合 政管負担金　計
        mySQL = mySQL & ",sum(G0F410) as tb1_G0F410"                         '健保組合 政管負担金　一般保険料給付費分
        mySQL = mySQL & ",sum(G0F411) as tb1_G0F411"                         '健保組合 政管負担金　退職者給付拠出金分
        mySQL = mySQL & ",sum(G0F412) as tb1_G0F412"                         '健保組合 給付費等交付金収入
        mySQL = mySQL & ",sum(G0F413) as tb1_G0F413"                         '健保組合 繰入金　計
        mySQL = mySQL & ",sum(G0F414) as tb1_G0F414"                         '健保組合 繰入金　法定給付費分
        mySQL = mySQL & ",sum(G0F415) as tb1_G0F415"                         '健保組合 繰入金　法定保険料軽減分
        mySQL = mySQL & ",sum(G0F416) as tb1_G0F416"                         '健保組合 繰入金　保健事業費分
        mySQL = mySQL & ",sum(G0F417) as tb1_G0F417"                         '健保組合 繰入金　その他
        mySQL = mySQL & ",sum(G0F418) as tb1_G0F418"                         '健保組合 繰入金　前期高齢者納付金等
        mySQL = mySQL & ",sum(G0F419) as tb1_G0F419"                         '健保組合 繰越金
        mySQL = mySQL & ",sum(G0F420) as tb1_G0F420"                         '健保組合 積立金取崩額
        mySQL = mySQL & ",sum(G0F421) as tb1_G0F421"                         '健保組合 運用益収入
        mySQL = mySQL & ",sum(G0F422) as tb1_G0F422"                         '健保組合 国庫補助金収入　計
        mySQL = mySQL & ",sum(G0F423) as tb1_G0F423"                         '健保組合 国庫補助金収入　定率国庫補助金
        mySQL = mySQL & ",sum(G0F424) as tb1_G0F424"                         '健保組合 国庫補助金収入　調整保険給付費等補助金
        mySQL = mySQL & ",sum(G0F425) as tb1_G0F425"                         '健保組合 その他国庫補助金
        mySQL = mySQL & ",sum(G0F468) as tb1_G0F468"                         '船保     収入保険料　計
        mySQL = mySQL & ",sum(G0F469) as tb1_G0F469"                         '船保     収入保険料　本人収入　計
        mySQL = mySQL & ",sum(G0F470) as tb1_G0F470"                         '船保     収入保険料　本人収入　定時決定
        mySQL = mySQL & ",sum(G0F471) as tb1_G0F471"                         '船保     収入保険料　本人収入　定時決定以外
        mySQL = mySQL & ",sum(G0F472) as tb1_G0F472"                         '船保     収入保険料　家族収入　計
        mySQL = mySQL & ",sum(G0F473) as tb1_G0F473"                         '船保     収入保険料　家族収入　定時決定
        mySQL = mySQL & ",sum(G0F474) as tb1_G0F474"                         '船保     収入保険料　家族収入　定時決定以外
        mySQL = mySQL & ",sum(G0F475) as tb1_G0F475"                         '船保     疾病負担金　計
        mySQL = mySQL & ",sum(G0F476) as tb1_G0F476"                         '船保     疾病負担金　保険給付費分
        mySQL = mySQL & ",sum(G0F477) as tb1_G0F477"                         '船保     疾病負担金　退職保険者納付分
        mySQL = mySQL & ",sum(G0F478) as tb1_G0F478"                         '船保     介護負担金　計
        mySQL = mySQL & ",sum(G0F479) as tb1_G0F479"                         '船保     介護負担金　保険給付費分
        mySQL = mySQL & ",sum(G0F480) as tb1_G0F480"                         '船保     介護負担金　退職保険者納付分
        mySQL = mySQL & ",sum(G0F481) as tb1_G0F481"                         '船保     高額医療・高額介護合算制度負担金　計
        mySQL = mySQL & ",sum(G0F482) as tb1_G0F482"                         '船保     高額医療・高額介護合算制度負担金　保険給付費分
        mySQL = mySQL & ",sum(G0F483) as tb1_G0F483"                         '船保     高額医療・高額介護合算制度負担金　退職保険者納付分
        mySQL = mySQL & ",sum(G0F484) as tb1_G0F484"                         '船保     繰入金　計
        mySQL = mySQL & ",sum(G0F485) as tb1_G0F485"                         '船保     繰入金　法定給付費分
        mySQL = mySQL & ",sum(G0F486) as tb1_G0F486"                         '船保     繰入金　事務費分の定率繰入金
        mySQL = mySQL & ",sum(G0F487) as tb1_G0F487"                         '船保     繰入金　調整保険給付費分
        mySQL = mySQL & ",sum(G0F488) as tb1_G0F488"                         '船保     繰入金　保健事業費分
        mySQL = mySQL & ",sum(G0F489) as tb1_G0F489"                         '船保     繰入金　その他
        mySQL = mySQL & ",sum(G0F490) as tb1_G0F490"                         '船保     繰入金　介護納付金への定率繰入金
        mySQL = mySQL & ",sum(G0F491) as tb1_G0F491"                         '船保     繰越金

        ' The sums are read from the same table that the loop writes into.
        mySQL = mySQL & " from GETUF02 as tb1"
        mySQL = mySQL & mySQL1

        Try

            'SQL文の実行
            Call db.BeginTransaction()
            ' The select and every update run after BeginTransaction. When the rollback below
            ' runs, it covers every month updated so far.
            myReader = db.ExecuteSql2(mySQL, -1)

            ' When no source row matches, nothing is updated. The transaction is still committed
            ' and the method returns True, so the target rows stay as they were inserted.
            If myReader.HasRows Then


                ' Each row read here is one month's totals, and each one leads to exactly one
                ' UPDATE statement.
                Do Until myReader.Read = False


                    ' The key values are taken from the grouped row and combined with hcd =
                    ' gikbn1. This way the update hits only the merged insurer's row for that
                    ' month and never the source rows that were summed.
                    mySQL_up = " where nendo = '" & myReader("nendo") & "'"
                    ' tuki is quoted as text, matching how it is filtered in the select.
                    mySQL_up = mySQL_up & " and tuki =  " & "'" & myReader("tuki") & "'"
                    ' tcd and hcd go in as unquoted numbers, in the same way as the select filter.
                    mySQL_up = mySQL_up & " and tcd = " & myReader("tcd") & " and hcd = " & gikbn1.ToString


                    strSQL_up = "update GETUF02 set "
                    ' Each sum is pasted into the SQL as text. A NULL sum, which occurs when every
                    ' source value is NULL, concatenates as empty text and leaves the assignment
                    ' without a value. The statement then fails, and the run goes to the Catch
                    ' block.
                    strSQL_up = strSQL_up & " G0F210 = " & myReader("tb1_G0F210")                         '健保組合 保険者数                                         定
                    strSQL_up = strSQL_up & "," & "G0F217 = " & myReader("tb1_G0F217")                         '健保組合 被保険者数当月末_本人                            定
                    strSQL_up = strSQL_up & "," & "G0F218 = " & myReader("tb1_G0F218")                         '健保組合 被扶養者数当月末_家族                            定
                    strSQL_up = strSQL_up & "," & "G0F219 = " & myReader("tb1_G0F219")                         '健保組合 加入者数当月末計_本人_男                         定
                    strSQL_up = strSQL_up & "," & "G0F220 = " & myReader("tb1_G0F220")                         '健保組合 加入者数当月末計_本人_女
                    strSQL_up = strSQL_up & "," & "G0F221 = " & myReader("tb1_G0F221")                         '健保組合 加入者数当月末計_本人_計（男＋女）
                    strSQL_up = strSQL_up & "," & "G0F222 = " & myReader("tb1_G0F222")                         '健保組合 加入者数当月末計_家族_男
                    strSQL_up = strSQL_up & "," & "G0F223 = " & myReader("tb1_G0F223")                         '健保組合 加入者数当月末計_家族_女
                    strSQL_up = strSQL_up & "," & "G0F224 = " & myReader("tb1_G0F224")                         '健保組合 加入者数当月末計_家族_計（男＋女）
                    strSQL_up = strSQL_up & "," & "G0F225 = " & myReader("tb1_G0F225")                         '船保     被保険者数当月末_本人                        定
                    strSQL_up = strSQL_up & "," & "G0F226 = " & myReader("tb1_G0F226")                         '船保     被扶養者数当月末_家族                        定
                    strSQL_up = strSQL_up & "," & "G0F227 = " & myReader("tb1_G0F227")                         '船保 加入者数当月末計_本人_男
                    strSQL_up = strSQL_up & "," & "G0F228 = " & myReader("tb1_G0F228")                         '船保 加入者数当月末計_本人_女
                    strSQL_up = strSQL_up & "," & "G0F229 = " & myReader("tb1_G0F229")                         '船保 加入者数当月末計_本人_計（男＋女）
                    strSQL_up = strSQL_up & "," & "G0F230 = " & myReader("tb1_G0F230")                         '船保 加入者数当月末計_家族_男
                    strSQL_up = strSQL_up & "," & "G0F231 = " & myReader("tb1_G0F231")                         '船保 加入者数当月末計_家族_女
                    strSQL_up = strSQL_up & "," & "G0F232 = " & myReader("tb1_G0F232")                         '船保 加入者数当月末計_家族_計（男＋女）
                    strSQL_up = strSQL_up & "," & "G0F233 = " & myReader("tb1_G0F233")                         '国保組合 被保険者数当月末_本人　　　　　　　　　　　定
                    strSQL_up = strSQL_up & "," & "G0F234 = " & myReader("tb1_G0F234")                         '国保組合 被扶養者数当月末_家族　　　　　　　　　　　定
                    strSQL_up = strSQL_up & "," & "G0F235 = " & myReader("tb1_G0F235")                         '国保組合 加入者数当月末計_本人_男
                    strSQL_up = strSQL_up & "," & "G0F236 = " & myReader("tb1_G0F236")                         '国保組合 加入者数当月末計_本人_女
                    strSQL_up = strSQL_up & "," & "G0F237 = " & myReader("tb1_G0F237")                         '国保組合 加入者数当月末計_本人_計（男＋女）
                    strSQL_up = strSQL_up & "," & "G0F238 = " & myReader("tb1_G0F238")                         '国保組合 加入者数当月末計_家族_男
                    strSQL_up = strSQL_up & "," & "G0F239 = " & myReader("tb1_G0F239")                         '国保組合 加入者数当月末計_家族_女
                    strSQL_up = strSQL_up & "," & "G0F240 = " & myReader("tb1_G0F240")                         '国保組合 加入者数当月末計_家族_計（男＋女）
                    strSQL_up = strSQL_up & "," & "G0F241 = " & myReader("tb1_G0F241")                         '国共  被保険者数当月末_本人　　　　　　　　　　定
                    strSQL_up = strSQL_up & "," & "G0F242 = " & myReader("tb1_G0F242")                         '国共  被扶養者数当月末_家族　　　　　　　　　　定
                    strSQL_up = strSQL_up & "," & "G0F243 = " & myReader("tb1_G0F243")                         '修正前                                                定
                    strSQL_up = strSQL_up & "," & "G0F244 = " & myReader("tb1_G0F244")                         '国共  加入者数当月末計_本人_男
                    strSQL_up = strSQL_up & "," & "G0F245 = " & myReader("tb1_G0F245")                         '国共  加入者数当月末計_本人_女
                    strSQL_up = strSQL_up & "," & "G0F246 = " & myReader("tb1_G0F246")                         '国共  加入者数当月末計_本人_計（男＋女）
                    strSQL_up = strSQL_up & "," & "G0F247 = " & myReader("tb1_G0F247")                         '国共  加入者数当月末計_家族_男
                    strSQL_up = strSQL_up & "," & "G0F248 = " & myReader("tb1_G0F248")                         '国共  加入者数当月末計_家族_女
                    strSQL_up = strSQL_up & "," & "G0F249 = " & myReader("tb1_G0F249")                         '国共  加入者数当月末計_家族_計（男＋女）
                    strSQL_up = strSQL_up & "," & "G0F250 = " & myReader("tb1_G0F250")                         '任継  被保険者数当月末_本人　　　　　　　　　　定
                    strSQL_up = strSQL_up & "," & "G0F251 = " & myReader("tb1_G0F251")                         '任継  被扶養者数当月末_家族　　　　　　　　　　定
                    strSQL_up = strSQL_up & "," & "G0F252 = " & myReader("tb1_G0F252")                         '任継  加入者数当月末計_本人_男
                    strSQL_up = strSQL_up & "," & "G0F253 = " & myReader("tb1_G0F253")                         '任継  加入者数当月末計_本人_女
                    strSQL_up = strSQL_up & "," & "G0F254 = " & myReader("tb1_G0F254")                         '任継  加入者数当月末計_本人_計（男＋女）
                    strSQL_up = strSQL_up & "," & "G0F255 = " & myReader("tb1_G0F255")                         '任継  加入者数当月末計_家族_男
                    strSQL_up = strSQL_up & "," & "G0F256 = " & myReader("tb1_G0F256")                         '任継  加入者数当月末計_家族_女
                    strSQL_up = strSQL_up & "," & "G0F257 = " & myReader("tb1_G0F257")                         '任継  加入者数当月末計_家族_計（男＋女）
                    strSQL_up = strSQL_up & "," & "G0F258 = " & myReader("tb1_G0F258")                         '全体  被保険者数当月末_本人　　　　　　　　　　定
                    strSQL_up = strSQL_up & "," & "G0F259 = " & myReader("tb1_G0F259")                         '全体  被扶養者数当月末_家族　　　　　　　　　　定
                    strSQL_up = strSQL_up & "," & "G0F260 = " & myReader("tb1_G0F260")                         '全体  加入者数当月末計_本人_男
                    strSQL_up = strSQL_up & "," & "G0F261 = " & myReader("tb1_G0F261")                         '全体  加入者数当月末計_本人_女
                    strSQL_up = strSQL_up & "," & "G0F262 = " & myReader("tb1_G0F262")                         '全体  加入者数当月末計_本人_計（男＋女）
                    strSQL_up = strSQL_up & "," & "G0F263 = " & myReader("tb1_G0F263")                         '全体  加入者数当月末計_家族_男
                    strSQL_up = strSQL_up & "," & "G0F264 = " & myReader("tb1_G0F264")                         '全体  加入者数当月末計_家族_女
                    strSQL_up = strSQL_up & "," & "G0F265 = " & myReader("tb1_G0F265")                         '全体  加入者数当月末計_家族_計（男＋女）
                    strSQL_up = strSQL_up & "," & "G0F266 = " & myReader("tb1_G0F266")                         '全体  被保険者数当月末_本人（累積）　　　　　　定
                    strSQL_up = strSQL_up & "," & "G0F267 = " & myReader("tb1_G0F267")                         '全体  被扶養者数当月末_家族（累積）　　　　　　定
                    strSQL_up = strSQL_up & "," & "G0F268 = " & myReader("tb1_G0F268")                         '被保険者数当月末_本人（累積）　　　　　　定
                    strSQL_up = strSQL_up & "," & "G0F269 = " & myReader("tb1_G0F269")                         '被扶養者数当月末_家族（累積）　　　　　　定

                    strSQL_up = strSQL_up & "," & "G0F402 = " & myReader("tb1_G0F402")                         '健保組合 収入保険料　計
                    strSQL_up = strSQL_up & "," & "G0F403 = " & myReader("tb1_G0F403")                         '健保組合 収入保険料　本人収入　計
                    strSQL_up = strSQL_up & "," & "G0F404 = " & myReader("tb1_G0F404")                         '健保組合 収入保険料　本人収入　定時決定
                    strSQL_up = strSQL_up & "," & "G0F405 = " & myReader("tb1_G0F405")                         '健保組合 収入保険料　本人収入　定時決定以外
                    strSQL_up = strSQL_up & "," & "G0F406 = " & myReader("tb1_G0F406")                         '健保組合 収入保険料　家族収入　計
                    strSQL_up = strSQL_up & "," & "G0F407 = " & myReader("tb1_G0F407")                         '健保組合 収入保険料　家族収入　定時決定
                    strSQL_up = strSQL_up & "," & "G0F408 = " & myReader("tb1_G0F408")                         '健保組合 収入保険料　家族収入　定時決定以外
                    strSQL_up = strSQL_up & "," & "G0F409 = " & myReader("tb1_G0F409")                         '健保組合 政管負担金　計
                    strSQL_up = strSQL_up & "," & "G0F410 = " & myReader("tb1_G0F410")                         '健保組合 政管負担金　一般保険料給付費分
                    strSQL_up = strSQL_up & "," & "G0F411 = " & myReader("tb1_G0F411")                         '健保組合 政管負担金　退職者給付拠出金分
                    strSQL_up = strSQL_up & "," & "G0F412 = " & myReader("tb1_G0F412")                         '健保組合 給付費等交付金収入
                    strSQL_up = strSQL_up & "," & "G0F413 = " & myReader("tb1_G0F413")                         '健保組合 繰入金　計
                    strSQL_up = strSQL_up & "," & "G0F414 = " & myReader("tb1_G0F414")                         '健保組合 繰入金　法定給付費分
                    strSQL_up = strSQL_up & "," & "G0F415 = " & myReader("tb1_G0F415")                         '健保組合 繰入金　法定保険料軽減分
                    strSQL_up = strSQL_up & "," & "G0F416 = " & myReader("tb1_G0F416")                         '健保組合 繰入金　保健事業費分
                    strSQL_up = strSQL_up & "," & "G0F417 = " & myReader("tb1_G0F417")                         '健保組合 繰入金　その他
                    strSQL_up = strSQL_up & "," & "G0F418 = " & myReader("tb1_G0F418")                         '健保組合 繰入金　前期高齢者納付金等
                    strSQL_up = strSQL_up & "," & "G0F419 = " & myReader("tb1_G0F419")                         '健保組合 繰越金
                    strSQL_up = strSQL_up & "," & "G0F420 = " & myReader("tb1_G0F420")                         '健保組合 積立金取崩額
                    strSQL_up = strSQL_up & "," & "G0F421 = " & myReader("tb1_G0F421")                         '健保組合 運用益収入
                    strSQL_up = strSQL_up & "," & "G0F422 = " & myReader("tb1_G0F422")                         '健保組合 国庫補助金収入　計
                    strSQL_up = strSQL_up & "," & "G0F423 = " & myReader("tb1_G0F423")                         '健保組合 国庫補助金収入　定率国庫補助金
                    strSQL_up = strSQL_up & "," & "G0F424 = " & myReader("tb1_G0F424")                         '健保組合 国庫補助金収入　調整保険給付費等補助金
                    strSQL_up = strSQL_up & "," & "G0F425 = " & myReader("tb1_G0F425")                         '健保組合 その他国庫補助金
                    strSQL_up = strSQL_up & "," & "G0F468 = " & myReader("tb1_G0F468")                         '船保     収入保険料　計
                    strSQL_up = strSQL_up & "," & "G0F469 = " & myReader("tb1_G0F469")                         '船保     収入保険料　本人収入　計
                    strSQL_up = strSQL_up & "," & "G0F470 = " & myReader("tb1_G0F470")                         '船保     収入保険料　本人収入　定時決定
                    strSQL_up = strSQL_up & "," & "G0F471 = " & myReader("tb1_G0F471")                         '船保     収入保険料　本人収入　定時決定以外
                    strSQL_up = strSQL_up & "," & "G0F472 = " & myReader("tb1_G0F472")                         '船保     収入保険料　家族収入　計
                    strSQL_up = strSQL_up & "," & "G0F473 = " & myReader("tb1_G0F473")                         '船保     収入保険料　家族収入　定時決定
                    strSQL_up = strSQL_up & "," & "G0F474 = " & myReader("tb1_G0F474")                         '船保     収入保険料　家族収入　定時決定以外
                    strSQL_up = strSQL_up & "," & "G0F475 = " & myReader("tb1_G0F475")                         '船保     疾病負担金　計
                    strSQL_up = strSQL_up & "," & "G0F476 = " & myReader("tb1_G0F476")                         '船保     疾病負担金　保険給付費分
                    strSQL_up = strSQL_up & "," & "G0F477 = " & myReader("tb1_G0F477")                         '船保     疾病負担金　退職保険者納付分
                    strSQL_up = strSQL_up & "," & "G0F478 = " & myReader("tb1_G0F478")                         '船保     介護負担金　計
                    strSQL_up = strSQL_up & "," & "G0F479 = " & myReader("tb1_G0F479")                         '船保     介護負担金　保険給付費分
                    strSQL_up = strSQL_up & "," & "G0F480 = " & myReader("tb1_G0F480")                         '船保     介護負担金　退職保険者納付分
                    strSQL_up = strSQL_up & "," & "G0F481 = " & myReader("tb1_G0F481")                         '船保     高額医療・高額介護合算制度負担金　計
                    strSQL_up = strSQL_up & "," & "G0F482 = " & myReader("tb1_G0F482")                         '船保     高額医療・高額介護合算制度負担金　保険給付費分
                    strSQL_up = strSQL_up & "," & "G0F483 = " & myReader("tb1_G0F483")                         '船保     高額医療・高額介護合算制度負担金　退職保険者納付分
                    strSQL_up = strSQL_up & "," & "G0F484 = " & myReader("tb1_G0F484")                         '船保     繰入金　計
                    strSQL_up = strSQL_up & "," & "G0F485 = " & myReader("tb1_G0F485")                         '船保     繰入金　法定給付費分
                    strSQL_up = strSQL_up & "," & "G0F486 = " & myReader("tb1_G0F486")                         '船保     繰入金　事務費分の定率繰入金
                    strSQL_up = strSQL_up & "," & "G0F487 = " & myReader("tb1_G0F487")                         '船保     繰入金　調整保険給付費分
                    strSQL_up = strSQL_up & "," & "G0F488 = " & myReader("tb1_G0F488")                         '船保     繰入金　保健事業費分
                    strSQL_up = strSQL_up & "," & "G0F489 = " & myReader("tb1_G0F489")                         '船保     繰入金　その他
                    strSQL_up = strSQL_up & "," & "G0F490 = " & myReader("tb1_G0F490")                         '船保     繰入金　介護納付金への定率繰入金
                    strSQL_up = strSQL_up & "," & "G0F491 = " & myReader("tb1_G0F491")                         '船保     繰越金
                    ' The key clause must come last. Without it, the SET list would apply to every
                    ' row in GETUF02.
                    strSQL_up = strSQL_up & mySQL_up


                    ' If this statement fails for any month, control jumps to the Catch block, and
                    ' the months that remain are not processed.
                    Call db.ExecuteSql(strSQL_up, -1)


                Loop
            End If

            ' The commit is reached only after every month has been updated without an error.
            Call db.CommitTransaction()

            '戻り値の設定
            myBlnReturnValue = True

        Catch ex As Exception

            ' The rollback runs only when ConFlg is True. Otherwise nothing is undone here before
            ' the exception is raised again.
            If ConFlg = True Then db.RollbackTransaction()

            '例外をスロー
            Throw New Exception("合_GF合02 " & ex.Message, ex)

        Finally
            ' The reader is released on both the success path and the failure path, including when
            ' the select itself throws before any row is read.
            If myReader IsNot Nothing Then
                myReader.Dispose()
            End If

        End Try

        ' This value is True only after the commit succeeds. Every failure path throws instead of
        ' returning.
        Return myBlnReturnValue

    End Function

#End Region

End Class
