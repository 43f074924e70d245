' Writes one comma-separated Shift_JIS line per insurer for a given year and prefecture, built
' from three joined form tables and filtered by a flagged insurer list. The method assembles one
' SELECT, creates the output file, and reads the result with the class's DBC object. For each row
' it looks the insurer number up through Refer, formats three key fields and 194 value fields, and
' writes the line through CNM_CUT. It shares two class-level counters: OUTCNT, which it resets and
' counts per call, and CHKCNT, which it only increases. When nothing was written, the file is
' deleted again, so callers see no file for an empty selection.
Partial Public Class FPDCLASSck

    ''' <summary>
    ''' pPATH is the output file, overwritten if it exists. pﾈﾝﾄﾞ is used twice: as a quoted literal
    ''' matched against tb1.年度, and converted to a DateTime for the two-digit year field. So it must
    ''' be text that both equals the stored year value and parses as a date. pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ goes
    ''' through Val, so only its leading numeric part matters. Returns True when the export
    ''' finishes, including when no rows match; any failure is rethrown wrapped.
    ''' </summary>
    Public Function 基FD024F4続国(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean
        ' Stays False until every row is written and the file is closed; it is only returned when
        ' no exception escapes the Try.
        Dim RTN As Boolean

        ' Starts as Nothing so the Finally block can tell whether the query ever produced a reader
        ' to dispose, for example when ExecuteSql2 itself throws.
        Dim dtlRD As System.Data.Odbc.OdbcDataReader = Nothing
        ' Every selected column gets an alias prefixed with its table alias (tb1_, tb2_, tb3_).
        ' The loop reads values by these alias names, so each alias here must match a name read
        ' below, or the reader throws IndexOutOfRangeException for that row.
        Dim SelSql As String = ""
        ' Holds one output line at a time; it is cleared at the start of each row before the key
        ' fields are appended.
        Dim strOUT As String = ""
        Dim objFILE As System.IO.StreamWriter
        ' True from the moment the writer is created until it is closed on the success path;
        ' Finally uses it to close the file when an exception cut the loop short.
        Dim blnFileOpen As Boolean = False

        'SELECT
        SelSql = "select "
        '件数管理レコード
        SelSql += " tb1.年度 As tb1_年度"
        ' The three key columns feed the first three output fields (year, prefecture, insurer
        ' number); the same keys tie tb1 to tb2 and tb3 in the joins below.
        SelSql += ",tb1.都道府県番号 As tb1_都道府県番号"
        SelSql += ",tb1.保険者番号 As tb1_保険者番号"
        ' First block, columns ending in 01: one text column (H01001) followed by 38 numeric
        ' columns, mixing tb1, tb2 and tb3. The 02, 03 and 04 blocks repeat exactly this pattern
        ' with only the final digit changed.
        SelSql += ",tb1.H01001 As tb1_H01001"
        SelSql += ",tb1.H09101 As tb1_H09101"
        SelSql += ",tb1.H21101 As tb1_H21101"
        SelSql += ",tb1.H09201 As tb1_H09201"
        SelSql += ",tb1.H09301 As tb1_H09301"
        SelSql += ",tb1.H09401 As tb1_H09401"
        SelSql += ",tb1.H21201 As tb1_H21201"
        SelSql += ",tb1.H09501 As tb1_H09501"
        SelSql += ",tb1.H09601 As tb1_H09601"
        SelSql += ",tb1.H09701 As tb1_H09701"
        SelSql += ",tb1.H21301 As tb1_H21301"
        SelSql += ",tb1.H09801 As tb1_H09801"
        SelSql += ",tb1.H09901 As tb1_H09901"
        SelSql += ",tb1.H10001 As tb1_H10001"
        ' Columns are listed in the same sequence as the output fields, but the output order is
        ' fixed by the append sequence in the loop, not by this list, because values are fetched
        ' by alias. Adding a field needs both an alias here and an append below.
        SelSql += ",tb2.H11201 As tb2_H11201"
        SelSql += ",tb2.H11501 As tb2_H11501"
        SelSql += ",tb2.H11801 As tb2_H11801"
        ' tb3 columns come from 様式24HF043N and sit between the tb2 groups in the output layout, so
        ' a block's fields are not grouped by source table.
        SelSql += ",tb3.H17201 As tb3_H17201"
        SelSql += ",tb3.H17501 As tb3_H17501"
        SelSql += ",tb3.H17801 As tb3_H17801"
        SelSql += ",tb2.H13101 As tb2_H13101"
        SelSql += ",tb2.H22101 As tb2_H22101"
        SelSql += ",tb2.H13201 As tb2_H13201"
        SelSql += ",tb2.H13301 As tb2_H13301"
        SelSql += ",tb2.H13401 As tb2_H13401"
        SelSql += ",tb2.H22201 As tb2_H22201"
        SelSql += ",tb2.H13501 As tb2_H13501"
        SelSql += ",tb2.H13601 As tb2_H13601"
        SelSql += ",tb2.H13701 As tb2_H13701"
        SelSql += ",tb2.H22301 As tb2_H22301"
        SelSql += ",tb2.H13801 As tb2_H13801"
        SelSql += ",tb2.H13901 As tb2_H13901"
        SelSql += ",tb2.H14001 As tb2_H14001"
        SelSql += ",tb2.H15201 As tb2_H15201"
        SelSql += ",tb2.H15501 As tb2_H15501"
        SelSql += ",tb2.H15801 As tb2_H15801"
        SelSql += ",tb3.H19201 As tb3_H19201"
        SelSql += ",tb3.H19501 As tb3_H19501"
        SelSql += ",tb3.H19801 As tb3_H19801"
        ' Second block (suffix 02): text column H01002 plus 38 numeric columns, in the same layout
        ' as the 01 block.
        SelSql += ",tb1.H01002 As tb1_H01002"
        SelSql += ",tb1.H09102 As tb1_H09102"
        SelSql += ",tb1.H21102 As tb1_H21102"
        SelSql += ",tb1.H09202 As tb1_H09202"
        SelSql += ",tb1.H09302 As tb1_H09302"
        SelSql += ",tb1.H09402 As tb1_H09402"
        SelSql += ",tb1.H21202 As tb1_H21202"
        SelSql += ",tb1.H09502 As tb1_H09502"
        SelSql += ",tb1.H09602 As tb1_H09602"
        SelSql += ",tb1.H09702 As tb1_H09702"
        SelSql += ",tb1.H21302 As tb1_H21302"
        SelSql += ",tb1.H09802 As tb1_H09802"
        SelSql += ",tb1.H09902 As tb1_H09902"
        SelSql += ",tb1.H10002 As tb1_H10002"
        SelSql += ",tb2.H11202 As tb2_H11202"
        SelSql += ",tb2.H11502 As tb2_H11502"
        SelSql += ",tb2.H11802 As tb2_H11802"
        SelSql += ",tb3.H17202 As tb3_H17202"
        SelSql += ",tb3.H17502 As tb3_H17502"
        SelSql += ",tb3.H17802 As tb3_H17802"
        SelSql += ",tb2.H13102 As tb2_H13102"
        SelSql += ",tb2.H22102 As tb2_H22102"
        SelSql += ",tb2.H13202 As tb2_H13202"
        SelSql += ",tb2.H13302 As tb2_H13302"
        SelSql += ",tb2.H13402 As tb2_H13402"
        SelSql += ",tb2.H22202 As tb2_H22202"
        SelSql += ",tb2.H13502 As tb2_H13502"
        SelSql += ",tb2.H13602 As tb2_H13602"
        SelSql += ",tb2.H13702 As tb2_H13702"
        SelSql += ",tb2.H22302 As tb2_H22302"
        SelSql += ",tb2.H13802 As tb2_H13802"
        SelSql += ",tb2.H13902 As tb2_H13902"
        SelSql += ",tb2.H14002 As tb2_H14002"
        SelSql += ",tb2.H15202 As tb2_H15202"
        SelSql += ",tb2.H15502 As tb2_H15502"
        SelSql += ",tb2.H15802 As tb2_H15802"
        SelSql += ",tb3.H19202 As tb3_H19202"
        SelSql += ",tb3.H19502 As tb3_H19502"
        SelSql += ",tb3.H19802 As tb3_H19802"
        ' Third block (suffix 03): text column H01003 plus 38 numeric columns, same layout.
        SelSql += ",tb1.H01003 As tb1_H01003"
        SelSql += ",tb1.H09103 As tb1_H09103"
        SelSql += ",tb1.H21103 As tb1_H21103"
        SelSql += ",tb1.H09203 As tb1_H09203"
        SelSql += ",tb1.H09303 As tb1_H09303"
        SelSql += ",tb1.H09403 As tb1_H09403"
        SelSql += ",tb1.H21203 As tb1_H21203"
        SelSql += ",tb1.H09503 As tb1_H09503"
        SelSql += ",tb1.H09603 As tb1_H09603"
        SelSql += ",tb1.H09703 As tb1_H09703"
        SelSql += ",tb1.H21303 As tb1_H21303"
        SelSql += ",tb1.H09803 As tb1_H09803"
        SelSql += ",tb1.H09903 As tb1_H09903"
        SelSql += ",tb1.H10003 As tb1_H10003"
        SelSql += ",tb2.H11203 As tb2_H11203"
        SelSql += ",tb2.H11503 As tb2_H11503"
        SelSql += ",tb2.H11803 As tb2_H11803"
        SelSql += ",tb3.H17203 As tb3_H17203"
        SelSql += ",tb3.H17503 As tb3_H17503"
        SelSql += ",tb3.H17803 As tb3_H17803"
        SelSql += ",tb2.H13103 As tb2_H13103"
        SelSql += ",tb2.H22103 As tb2_H22103"
        SelSql += ",tb2.H13203 As tb2_H13203"
        SelSql += ",tb2.H13303 As tb2_H13303"
        SelSql += ",tb2.H13403 As tb2_H13403"
        SelSql += ",tb2.H22203 As tb2_H22203"
        SelSql += ",tb2.H13503 As tb2_H13503"
        SelSql += ",tb2.H13603 As tb2_H13603"
        SelSql += ",tb2.H13703 As tb2_H13703"
        SelSql += ",tb2.H22303 As tb2_H22303"
        SelSql += ",tb2.H13803 As tb2_H13803"
        SelSql += ",tb2.H13903 As tb2_H13903"
        SelSql += ",tb2.H14003 As tb2_H14003"
        SelSql += ",tb2.H15203 As tb2_H15203"
        SelSql += ",tb2.H15503 As tb2_H15503"
        SelSql += ",tb2.H15803 As tb2_H15803"
        SelSql += ",tb3.H19203 As tb3_H19203"
        SelSql += ",tb3.H19503 As tb3_H19503"
        SelSql += ",tb3.H19803 As tb3_H19803"
        ' Fourth block (suffix 04): text column H01004 plus 38 numeric columns, same layout.
        SelSql += ",tb1.H01004 As tb1_H01004"
        SelSql += ",tb1.H09104 As tb1_H09104"
        SelSql += ",tb1.H21104 As tb1_H21104"
        SelSql += ",tb1.H09204 As tb1_H09204"
        SelSql += ",tb1.H09304 As tb1_H09304"
        SelSql += ",tb1.H09404 As tb1_H09404"
        SelSql += ",tb1.H21204 As tb1_H21204"
        SelSql += ",tb1.H09504 As tb1_H09504"
        SelSql += ",tb1.H09604 As tb1_H09604"
        SelSql += ",tb1.H09704 As tb1_H09704"
        SelSql += ",tb1.H21304 As tb1_H21304"
        SelSql += ",tb1.H09804 As tb1_H09804"
        SelSql += ",tb1.H09904 As tb1_H09904"
        SelSql += ",tb1.H10004 As tb1_H10004"
        SelSql += ",tb2.H11204 As tb2_H11204"
        SelSql += ",tb2.H11504 As tb2_H11504"
        SelSql += ",tb2.H11804 As tb2_H11804"
        SelSql += ",tb3.H17204 As tb3_H17204"
        SelSql += ",tb3.H17504 As tb3_H17504"
        SelSql += ",tb3.H17804 As tb3_H17804"
        SelSql += ",tb2.H13104 As tb2_H13104"
        SelSql += ",tb2.H22104 As tb2_H22104"
        SelSql += ",tb2.H13204 As tb2_H13204"
        SelSql += ",tb2.H13304 As tb2_H13304"
        SelSql += ",tb2.H13404 As tb2_H13404"
        SelSql += ",tb2.H22204 As tb2_H22204"
        SelSql += ",tb2.H13504 As tb2_H13504"
        SelSql += ",tb2.H13604 As tb2_H13604"
        SelSql += ",tb2.H13704 As tb2_H13704"
        SelSql += ",tb2.H22304 As tb2_H22304"
        SelSql += ",tb2.H13804 As tb2_H13804"
        SelSql += ",tb2.H13904 As tb2_H13904"
        SelSql += ",tb2.H14004 As tb2_H14004"
        SelSql += ",tb2.H15204 As tb2_H15204"
        SelSql += ",tb2.H15504 As tb2_H15504"
        SelSql += ",tb2.H15804 As tb2_H15804"
        SelSql += ",tb3.H19204 As tb3_H19204"
        SelSql += ",tb3.H19504 As tb3_H19504"
        SelSql += ",tb3.H19804 As tb3_H19804"

        SelSql += ",tb1.H091I As tb1_H091I"
        SelSql += ",tb1.H211I As tb1_H211I"
        SelSql += ",tb1.H092I As tb1_H092I"
        SelSql += ",tb1.H093I As tb1_H093I"
        SelSql += ",tb1.H094I As tb1_H094I"
        SelSql += ",tb1.H212I As tb1_H212I"
        SelSql += ",tb1.H095I As tb1_H095I"
        SelSql += ",tb1.H096I As tb1_H096I"
        SelSql += ",tb1.H097I As tb1_H097I"
        SelSql += ",tb1.H213I As tb1_H213I"
        SelSql += ",tb1.H098I As tb1_H098I"
        SelSql += ",tb1.H099I As tb1_H099I"
        SelSql += ",tb1.H100I As tb1_H100I"
        SelSql += ",tb2.H112I As tb2_H112I"
        SelSql += ",tb2.H115I As tb2_H115I"
        SelSql += ",tb2.H118I As tb2_H118I"
        SelSql += ",tb3.H172I As tb3_H172I"
        SelSql += ",tb3.H175I As tb3_H175I"
        SelSql += ",tb3.H178I As tb3_H178I"
        SelSql += ",tb2.H131I As tb2_H131I"
        SelSql += ",tb2.H221I As tb2_H221I"
        SelSql += ",tb2.H132I As tb2_H132I"
        SelSql += ",tb2.H133I As tb2_H133I"
        SelSql += ",tb2.H134I As tb2_H134I"
        SelSql += ",tb2.H222I As tb2_H222I"
        SelSql += ",tb2.H135I As tb2_H135I"
        SelSql += ",tb2.H136I As tb2_H136I"
        SelSql += ",tb2.H137I As tb2_H137I"
        SelSql += ",tb2.H223I As tb2_H223I"
        SelSql += ",tb2.H138I As tb2_H138I"
        SelSql += ",tb2.H139I As tb2_H139I"
        SelSql += ",tb2.H140I As tb2_H140I"
        SelSql += ",tb2.H152I As tb2_H152I"
        SelSql += ",tb2.H155I As tb2_H155I"
        SelSql += ",tb2.H158I As tb2_H158I"
        SelSql += ",tb3.H192I As tb3_H192I"
        SelSql += ",tb3.H195I As tb3_H195I"
        SelSql += ",tb3.H198I As tb3_H198I"

        'FROM
        SelSql += " from 様式24HF04N As tb1 "
        ' Inner join on year, prefecture and insurer number: an insurer with a tb1 row but no
        ' matching tb2 row produces no output line at all.
        SelSql += " inner join 様式24HF042N As tb2 On tb1.年度 = tb2.年度 And tb1.都道府県番号 = tb2.都道府県番号 And tb1.保険者番号 = tb2.保険者番号"
        ' Same three-key inner join for tb3. A row must exist in all three form tables for the
        ' insurer to be exported.
        SelSql += " inner join 様式24HF043N As tb3 On tb1.年度 = tb3.年度 And tb1.都道府県番号 = tb3.都道府県番号 And tb1.保険者番号 = tb3.保険者番号"
        ' tb4 is joined on year and insurer number only, not prefecture. Every tb4 row that
        ' matches and passes the filter yields its own result row.
        SelSql += " inner join 県集計保険者 As tb4 On tb1.年度 = tb4.NENDO And tb1.保険者番号 = tb4.HCD"

        ' Only insurers whose tb4 row has DIV='K' and 集計SEL01=1 are kept. The year is embedded as
        ' a quoted literal with single quotes doubled, and the prefecture as the number Val
        ' returns; for example "13" gives 13 and non-numeric text gives 0. Insurer number 0 is
        ' excluded.
        SelSql += "  where  tb4.DIV='K'   and   tb4.集計SEL01=1   and" & _
                  "   tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   tb1.保険者番号<>0 "

        ' This sort decides the line order in the written file; with a fixed year and prefecture,
        ' lines effectively come out by ascending insurer number.
        SelSql += " ORDER BY tb1.年度 ASC , tb1.都道府県番号 ASC , tb1.保険者番号 ASC "

        RTN = False
        ' Code page 932 is Shift_JIS, so the file's Japanese text is written in that encoding
        ' rather than the writer's default UTF-8.
        Dim SYSCSET As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        ' Opened with append False, so an existing file at pPATH is replaced. This happens before
        ' the Try, so a failure to create the file propagates unwrapped, and the Finally cleanup
        ' and counter update do not run.
        objFILE = New System.IO.StreamWriter(pPATH, False, SYSCSET)
        ' Set right after creation so that, if anything in the Try fails, Finally knows the writer
        ' still holds the file open.
        blnFileOpen = True

        Try
            ' OUTCNT is reset on every call because the Finally block uses it both to decide
            ' whether to delete the file and to add this call's count to CHKCNT.
            OUTCNT = 0
            ' The whole SELECT runs once; rows are then streamed from the reader one at a time
            ' while lines are written.
            dtlRD = DBC.ExecuteSql2(SelSql)
            ' With no rows the loop is skipped, OUTCNT stays 0, the empty file is closed and then
            ' deleted in Finally, and the method still returns True.
            If dtlRD.HasRows Then
                While dtlRD.Read                                                    'DB情報読込み
                    ' Implicit String-to-DateTime conversion of the year parameter, repeated for
                    ' every row. Text that does not parse as a date throws here on the first row,
                    ' and the exception is rewrapped below.
                    Dim ﾈﾝﾄﾞ As DateTime = pﾈﾝﾄﾞ
                    ' Refer is asked for 保険者マスタ.OLDHCD where HCD equals this row's insurer number.
                    ' Its result decides whether the exported insurer number is replaced.
                    Dim hcd As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & dtlRD("tb1_保険者番号"))
                    ' A returned "0" is treated the same as an empty result, so it never replaces
                    ' the row's own insurer number.
                    If hcd = "0" Then hcd = ""
                    ' Uses the looked-up OLDHCD when there is one, otherwise the insurer number
                    ' from tb1; the chosen value is converted to String for the formatting below.
                    Dim 保険者番号 As String = If(hcd <> "", hcd, dtlRD("tb1_保険者番号"))

                    strOUT = ""
                    ' First field: the last two digits of the year. ToString("yy") gives text such
                    ' as "07", Val turns it into 7, and ToString("00") restores the leading zero,
                    ' giving "07".
                    strOUT += Val(ﾈﾝﾄﾞ.ToString("yy")).ToString("00")
                    ' Prefecture number padded to two digits: 5 becomes "05", while 13 stays "13".
                    strOUT += "," & Val(dtlRD("tb1_都道府県番号")).ToString("00")
                    ' Insurer number padded to at least three digits: 12 becomes "012". A longer
                    ' number such as 1234 is written in full, because "000" sets a minimum width
                    ' and does not truncate.
                    strOUT += "," & Val(保険者番号).ToString("000")

                    '市区町村コード３
                    strOUT = strOUT & "," & If(dtlRD("tb1_H01001").ToString() <> "", """" & dtlRD("tb1_H01001") & """", "")
                    '期別A
                    strOUT += "," & Val(dtlRD("tb1_H09101"))
                    '期別A(一般)
                    strOUT += "," & Val(dtlRD("tb1_H21101"))
                    '期別B
                    strOUT += "," & Val(dtlRD("tb1_H09201"))
                    '期別C
                    strOUT += "," & Val(dtlRD("tb1_H09301"))
                    '期別D
                    strOUT += "," & Val(dtlRD("tb1_H09401"))
                    '期別D(一般)
                    strOUT += "," & Val(dtlRD("tb1_H21201"))
                    '要指導者
                    strOUT += "," & Val(dtlRD("tb1_H09501"))
                    '初回BMI-20繰上げ実施者
                    strOUT += "," & Val(dtlRD("tb1_H09601"))
                    '初回75社繰上げ実施者
                    strOUT += "," & Val(dtlRD("tb1_H09701"))
                    '初回75社繰上げ実施者(一般)
                    strOUT += "," & Val(dtlRD("tb1_H21301"))
                    '2回目以降BMI-20繰上げ実施者(旧第2BMI-20繰上げ実施者)挿入位置が旧第3の位置
                    strOUT += "," & Val(dtlRD("tb1_H09801"))
                    '2回目以降75社繰上げ実施者(旧第2BMI-20繰上げ実施者)挿入位置が旧第4の位置  
                    strOUT += "," & Val(dtlRD("tb1_H09901"))
                    '早期退職者
                    strOUT += "," & Val(dtlRD("tb1_H10001"))
                    '初回BMI-20繰上後転出脱退者A
                    strOUT += "," & Val(dtlRD("tb2_H11201"))
                    '初回BMI-20繰上後転出脱退者D
                    strOUT += "," & Val(dtlRD("tb2_H11501"))
                    '初回BMI-20繰上後死亡者制限付E
                    strOUT += "," & Val(dtlRD("tb2_H11801"))
                    '初回75社繰上後転出脱退者A
                    strOUT += "," & Val(dtlRD("tb3_H17201"))
                    '初回75社繰上後転出脱退者D
                    strOUT += "," & Val(dtlRD("tb3_H17501"))
                    '初回75社繰上後死亡者制限付E
                    strOUT += "," & Val(dtlRD("tb3_H17801"))
                    '2回目以降BMI-20繰上後転出脱退者A()
                    strOUT += "," & Val(dtlRD("tb2_H13101"))
                    '2回目以降BMI-20繰上後転出脱退者A(一般)()
                    strOUT += "," & Val(dtlRD("tb2_H22101"))
                    '2回目以降BMI-20繰上後転出脱退者B()
                    strOUT += "," & Val(dtlRD("tb2_H13201"))
                    '2回目以降BMI-20繰上後転出脱退者C()
                    strOUT += "," & Val(dtlRD("tb2_H13301"))
                    '2回目以降BMI-20繰上後転出脱退者D()
                    strOUT += "," & Val(dtlRD("tb2_H13401"))
                    '2回目以降BMI-20繰上後転出脱退者D(一般)()
                    strOUT += "," & Val(dtlRD("tb2_H22201"))
                    '2回目以降BMI-20繰上後転出脱退者ア()
                    strOUT += "," & Val(dtlRD("tb2_H13501"))
                    '2回目以降BMI-20繰上後転出脱退者イ()
                    strOUT += "," & Val(dtlRD("tb2_H13601"))
                    '2回目以降BMI-20繰上後転出脱退者ウ()
                    strOUT += "," & Val(dtlRD("tb2_H13701"))
                    '2回目以降BMI-20繰上後転出脱退者ウ(一般)()
                    strOUT += "," & Val(dtlRD("tb2_H22301"))
                    '2回目以降BMI-20繰上後死亡者制限付E()
                    strOUT += "," & Val(dtlRD("tb2_H13801"))
                    '2回目以降BMI-20繰上後死亡者制限付ア()
                    strOUT += "," & Val(dtlRD("tb2_H13901"))
                    '2回目以降BMI-20繰上後死亡者制限付イ()
                    strOUT += "," & Val(dtlRD("tb2_H14001"))
                    '2回目以降75社繰上後転出脱退者A()
                    strOUT += "," & Val(dtlRD("tb2_H15201"))
                    '2回目以降75社繰上後転出脱退者D()
                    strOUT += "," & Val(dtlRD("tb2_H15501"))
                    '2回目以降75社繰上後死亡者制限付E()
                    strOUT += "," & Val(dtlRD("tb2_H15801"))
                    '2回目以降79社繰上後転出脱退者A()
                    strOUT += "," & Val(dtlRD("tb3_H19201"))
                    '2回目以降79社繰上後転出脱退者D()
                    strOUT += "," & Val(dtlRD("tb3_H19501"))
                    '2回目以降79社繰上後死亡者制限付E()
                    strOUT += "," & Val(dtlRD("tb3_H19801"))

                    '追加要介護
                    strOUT = strOUT & "," & If(dtlRD("tb1_H01002").ToString() <> "", """" & dtlRD("tb1_H01002") & """", "")
                    '期別A
                    strOUT += "," & Val(dtlRD("tb1_H09102"))
                    '期別A(一般)
                    strOUT += "," & Val(dtlRD("tb1_H21102"))
                    '期別B
                    strOUT += "," & Val(dtlRD("tb1_H09202"))
                    '期別C
                    strOUT += "," & Val(dtlRD("tb1_H09302"))
                    '期別D
                    strOUT += "," & Val(dtlRD("tb1_H09402"))
                    '期別D(一般)
                    strOUT += "," & Val(dtlRD("tb1_H21202"))
                    '要指導者
                    strOUT += "," & Val(dtlRD("tb1_H09502"))
                    '初回BMI-20繰上げ実施者
                    strOUT += "," & Val(dtlRD("tb1_H09602"))
                    '初回75社繰上げ実施者
                    strOUT += "," & Val(dtlRD("tb1_H09702"))
                    '初回75社繰上げ実施者(一般)
                    strOUT += "," & Val(dtlRD("tb1_H21302"))
                    '2回目以降BMI-20繰上げ実施者(旧第2BMI-20繰上げ実施者)挿入位置が旧第3の位置
                    strOUT += "," & Val(dtlRD("tb1_H09802"))
                    '2回目以降75社繰上げ実施者(旧第2BMI-20繰上げ実施者)挿入位置が旧第4の位置  
                    strOUT += "," & Val(dtlRD("tb1_H09902"))
                    '早期退職者
                    strOUT += "," & Val(dtlRD("tb1_H10002"))
                    '初回BMI-20繰上後転出脱退者A
                    strOUT += "," & Val(dtlRD("tb2_H11202"))
                    '初回BMI-20繰上後転出脱退者D
                    strOUT += "," & Val(dtlRD("tb2_H11502"))
                    '初回BMI-20繰上後死亡者制限付E
                    strOUT += "," & Val(dtlRD("tb2_H11802"))
                    '初回75社繰上後転出脱退者A
                    strOUT += "," & Val(dtlRD("tb3_H17202"))
                    '初回75社繰上後転出脱退者D
                    strOUT += "," & Val(dtlRD("tb3_H17502"))
                    '初回75社繰上後死亡者制限付E
                    strOUT += "," & Val(dtlRD("tb3_H17802"))
                    '2回目以降BMI-20繰上後転出脱退者A()
                    strOUT += "," & Val(dtlRD("tb2_H13102"))
                    '2回目以降BMI-20繰上後転出脱退者A(一般)()
                    strOUT += "," & Val(dtlRD("tb2_H22102"))
                    '2回目以降BMI-20繰上後転出脱退者B()
                    strOUT += "," & Val(dtlRD("tb2_H13202"))
                    '2回目以降BMI-20繰上後転出脱退者C()
                    strOUT += "," & Val(dtlRD("tb2_H13302"))
                    '2回目以降BMI-20繰上後転出脱退者D()
                    strOUT += "," & Val(dtlRD("tb2_H13402"))
                    '2回目以降BMI-20繰上後転出脱退者D(一般)()
                    strOUT += "," & Val(dtlRD("tb2_H22202"))
                    '2回目以降BMI-20繰上後転出脱退者ア()
                    strOUT += "," & Val(dtlRD("tb2_H13502"))
                    '2回目以降BMI-20繰上後転出脱退者イ()
                    strOUT += "," & Val(dtlRD("tb2_H13602"))
                    '2回目以降BMI-20繰上後転出脱退者ウ()
                    strOUT += "," & Val(dtlRD("tb2_H13702"))
                    '2回目以降BMI-20繰上後転出脱退者ウ(一般)()
                    strOUT += "," & Val(dtlRD("tb2_H22302"))
                    '2回目以降BMI-20繰上後死亡者制限付E()
                    strOUT += "," & Val(dtlRD("tb2_H13802"))
                    '2回目以降BMI-20繰上後死亡者制限付ア()
                    strOUT += "," & Val(dtlRD("tb2_H13902"))
                    '2回目以降BMI-20繰上後死亡者制限付イ()
                    strOUT += "," & Val(dtlRD("tb2_H14002"))
                    '2回目以降75社繰上後転出脱退者A()
                    strOUT += "," & Val(dtlRD("tb2_H15202"))
                    '2回目以降75社繰上後転出脱退者D()
                    strOUT += "," & Val(dtlRD("tb2_H15502"))
                    '2回目以降75社繰上後死亡者制限付E()
                    strOUT += "," & Val(dtlRD("tb2_H15802"))
                    '2回目以降79社繰上後転出脱退者A()
                    strOUT += "," & Val(dtlRD("tb3_H19202"))
                    '2回目以降79社繰上後転出脱退者D()
                    strOUT += "," & Val(dtlRD("tb3_H19502"))
                    '2回目以降79社繰上後死亡者制限付E()
                    strOUT += "," & Val(dtlRD("tb3_H19802"))

                    '後期高齢者
                    strOUT = strOUT & "," & If(dtlRD("tb1_H01003").ToString() <> "", """" & dtlRD("tb1_H01003") & """", "")
                    '期別A
                    strOUT += "," & Val(dtlRD("tb1_H09103"))
                    '期別A(一般)
                    strOUT += "," & Val(dtlRD("tb1_H21103"))
                    '期別B
                    strOUT += "," & Val(dtlRD("tb1_H09203"))
                    '期別C
                    strOUT += "," & Val(dtlRD("tb1_H09303"))
                    '期別D
                    strOUT += "," & Val(dtlRD("tb1_H09403"))
                    '期別D(一般)
                    strOUT += "," & Val(dtlRD("tb1_H21203"))
                    '要指導者
                    strOUT += "," & Val(dtlRD("tb1_H09503"))
                    '初回BMI-20繰上げ実施者
                    strOUT += "," & Val(dtlRD("tb1_H09603"))
                    '初回75社繰上げ実施者
                    strOUT += "," & Val(dtlRD("tb1_H09703"))
                    '初回75社繰上げ実施者(一般)
                    strOUT += "," & Val(dtlRD("tb1_H21303"))
                    '2回目以降BMI-20繰上げ実施者(旧第2BMI-20繰上げ実施者)挿入位置が旧第3の位置
                    strOUT += "," & Val(dtlRD("tb1_H09803"))
                    '2回目以降75社繰上げ実施者(旧第2BMI-20繰上げ実施者)挿入位置が旧第4の位置  
                    strOUT += "," & Val(dtlRD("tb1_H09903"))
                    '早期退職者
                    strOUT += "," & Val(dtlRD("tb1_H10003"))
                    '初回BMI-20繰上後転出脱退者A
                    strOUT += "," & Val(dtlRD("tb2_H11203"))
                    '初回BMI-20繰上後転出脱退者D
                    strOUT += "," & Val(dtlRD("tb2_H11503"))
                    '初回BMI-20繰上後死亡者制限付E
                    strOUT += "," & Val(dtlRD("tb2_H11803"))
                    '初回75社繰上後転出脱退者A
                    strOUT += "," & Val(dtlRD("tb3_H17203"))
                    '初回75社繰上後転出脱退者D
                    strOUT += "," & Val(dtlRD("tb3_H17503"))
                    '初回75社繰上後死亡者制限付E
                    strOUT += "," & Val(dtlRD("tb3_H17803"))
                    '2回目以降BMI-20繰上後転出脱退者A()
                    strOUT += "," & Val(dtlRD("tb2_H13103"))
                    '2回目以降BMI-20繰上後転出脱退者A(一般)()
                    strOUT += "," & Val(dtlRD("tb2_H22103"))
                    '2回目以降BMI-20繰上後転出脱退者B()
                    strOUT += "," & Val(dtlRD("tb2_H13203"))
                    '2回目以降BMI-20繰上後転出脱退者C()
                    strOUT += "," & Val(dtlRD("tb2_H13303"))
                    '2回目以降BMI-20繰上後転出脱退者D()
                    strOUT += "," & Val(dtlRD("tb2_H13403"))
                    '2回目以降BMI-20繰上後転出脱退者D(一般)()
                    strOUT += "," & Val(dtlRD("tb2_H22203"))
                    '2回目以降BMI-20繰上後転出脱退者ア()
                    strOUT += "," & Val(dtlRD("tb2_H13503"))
                    '2回目以降BMI-20繰上後転出脱退者イ()
                    strOUT += "," & Val(dtlRD("tb2_H13603"))
                    '2回目以降BMI-20繰上後転出脱退者ウ()
                    strOUT += "," & Val(dtlRD("tb2_H13703"))
                    '2回目以降BMI-20繰上後転出脱退者ウ(一般)()
                    strOUT += "," & Val(dtlRD("tb2_H22303"))
                    '2回目以降BMI-20繰上後死亡者制限付E()
                    strOUT += "," & Val(dtlRD("tb2_H13803"))
                    '2回目以降BMI-20繰上後死亡者制限付ア()
                    strOUT += "," & Val(dtlRD("tb2_H13903"))
                    '2回目以降BMI-20繰上後死亡者制限付イ()
                    strOUT += "," & Val(dtlRD("tb2_H14003"))
                    '2回目以降75社繰上後転出脱退者A()
                    strOUT += "," & Val(dtlRD("tb2_H15203"))
                    '2回目以降75社繰上後転出脱退者D()
                    strOUT += "," & Val(dtlRD("tb2_H15503"))
                    '2回目以降75社繰上後死亡者制限付E()
                    strOUT += "," & Val(dtlRD("tb2_H15803"))
                    '2回目以降79社繰上後転出脱退者A()
                    strOUT += "," & Val(dtlRD("tb3_H19203"))
                    '2回目以降79社繰上後転出脱退者D()
                    strOUT += "," & Val(dtlRD("tb3_H19503"))
                    '2回目以降79社繰上後死亡者制限付E()
                    strOUT += "," & Val(dtlRD("tb3_H19803"))

                    '未加入障害
                    strOUT = strOUT & "," & If(dtlRD("tb1_H01004").ToString() <> "", """" & dtlRD("tb1_H01004") & """", "")
                    '期別A
                    strOUT += "," & Val(dtlRD("tb1_H09104"))
                    '期別A(一般)
                    strOUT += "," & Val(dtlRD("tb1_H21104"))
                    '期別B
                    strOUT += "," & Val(dtlRD("tb1_H09204"))
                    '期別C
                    strOUT += "," & Val(dtlRD("tb1_H09304"))
                    '期別D
                    strOUT += "," & Val(dtlRD("tb1_H09404"))
                    '期別D(一般)
                    strOUT += "," & Val(dtlRD("tb1_H21204"))
                    '要指導者
                    strOUT += "," & Val(dtlRD("tb1_H09504"))
                    '初回BMI-20繰上げ実施者
                    strOUT += "," & Val(dtlRD("tb1_H09604"))
                    '初回75社繰上げ実施者
                    strOUT += "," & Val(dtlRD("tb1_H09704"))
                    '初回75社繰上げ実施者(一般)
                    strOUT += "," & Val(dtlRD("tb1_H21304"))
                    '2回目以降BMI-20繰上げ実施者(旧第2BMI-20繰上げ実施者)挿入位置が旧第3の位置
                    strOUT += "," & Val(dtlRD("tb1_H09804"))
                    '2回目以降75社繰上げ実施者(旧第2BMI-20繰上げ実施者)挿入位置が旧第4の位置  
                    strOUT += "," & Val(dtlRD("tb1_H09904"))
                    '早期退職者
                    strOUT += "," & Val(dtlRD("tb1_H10004"))
                    '初回BMI-20繰上後転出脱退者A
                    strOUT += "," & Val(dtlRD("tb2_H11204"))
                    '初回BMI-20繰上後転出脱退者D
                    strOUT += "," & Val(dtlRD("tb2_H11504"))
                    '初回BMI-20繰上後死亡者制限付E
                    strOUT += "," & Val(dtlRD("tb2_H11804"))
                    '初回75社繰上後転出脱退者A
                    strOUT += "," & Val(dtlRD("tb3_H17204"))
                    '初回75社繰上後転出脱退者D
                    strOUT += "," & Val(dtlRD("tb3_H17504"))
                    '初回75社繰上後死亡者制限付E
                    strOUT += "," & Val(dtlRD("tb3_H17804"))
                    '2回目以降BMI-20繰上後転出脱退者A()
                    strOUT += "," & Val(dtlRD("tb2_H13104"))
                    '2回目以降BMI-20繰上後転出脱退者A(一般)()
                    strOUT += "," & Val(dtlRD("tb2_H22104"))
                    '2回目以降BMI-20繰上後転出脱退者B()
                    strOUT += "," & Val(dtlRD("tb2_H13204"))
                    '2回目以降BMI-20繰上後転出脱退者C()
                    strOUT += "," & Val(dtlRD("tb2_H13304"))
                    '2回目以降BMI-20繰上後転出脱退者D()
                    strOUT += "," & Val(dtlRD("tb2_H13404"))
                    '2回目以降BMI-20繰上後転出脱退者D(一般)()
                    strOUT += "," & Val(dtlRD("tb2_H22204"))
                    '2回目以降BMI-20繰上後転出脱退者ア()
                    strOUT += "," & Val(dtlRD("tb2_H13504"))
                    '2回目以降BMI-20繰上後転出脱退者イ()
                    strOUT += "," & Val(dtlRD("tb2_H13604"))
                    '2回目以降BMI-20繰上後転出脱退者ウ()
                    strOUT += "," & Val(dtlRD("tb2_H13704"))
                    '2回目以降BMI-20繰上後転出脱退者ウ(一般)()
                    strOUT += "," & Val(dtlRD("tb2_H22304"))
                    '2回目以降BMI-20繰上後死亡者制限付E()
                    strOUT += "," & Val(dtlRD("tb2_H13804"))
                    '2回目以降BMI-20繰上後死亡者制限付ア()
                    strOUT += "," & Val(dtlRD("tb2_H13904"))
                    '2回目以降BMI-20繰上後死亡者制限付イ()
                    strOUT += "," & Val(dtlRD("tb2_H14004"))
                    '2回目以降75社繰上後転出脱退者A()
                    strOUT += "," & Val(dtlRD("tb2_H15204"))
                    '2回目以降75社繰上後転出脱退者D()
                    strOUT += "," & Val(dtlRD("tb2_H15504"))
                    '2回目以降75社繰上後死亡者制限付E()
                    strOUT += "," & Val(dtlRD("tb2_H15804"))
                    '2回目以降79社繰上後転出脱退者A()
                    strOUT += "," & Val(dtlRD("tb3_H19204"))
                    '2回目以降79社繰上後転出脱退者D()
                    strOUT += "," & Val(dtlRD("tb3_H19504"))
                    '2回目以降79社繰上後死亡者制限付E()
                    strOUT += "," & Val(dtlRD("tb3_H19804"))

                    '報告期ア
                    strOUT += "," & Val(dtlRD("tb1_H091I"))
                    '報告期A
                    strOUT += "," & Val(dtlRD("tb1_H211I"))
                    '報告期ア
                    strOUT += "," & Val(dtlRD("tb1_H092I"))
                    '報告期イ
                    strOUT += "," & Val(dtlRD("tb1_H093I"))
                    '報告期ウ
                    strOUT += "," & Val(dtlRD("tb1_H094I"))
                    '報告期D
                    strOUT += "," & Val(dtlRD("tb1_H212I"))
                    '報告要指導者
                    strOUT += "," & Val(dtlRD("tb1_H095I"))
                    '報告初回BMI-20繰上後健保加入者
                    strOUT += "," & Val(dtlRD("tb1_H096I"))
                    '報告初回75社繰上後健保加入者
                    strOUT += "," & Val(dtlRD("tb1_H097I"))
                    '報告初回75社繰上後健保加入者D
                    strOUT += "," & Val(dtlRD("tb1_H213I"))
                    '報告2回目以降BMI-20繰上後健保加入者
                    strOUT += "," & Val(dtlRD("tb1_H098I"))
                    '報告2回目以降75社繰上後健保加入者
                    strOUT += "," & Val(dtlRD("tb1_H099I"))
                    '報告早期退職者
                    strOUT += "," & Val(dtlRD("tb1_H100I"))
                    '初回BMI-20繰上後転出脱退者ア
                    strOUT += "," & Val(dtlRD("tb2_H112I"))
                    '初回BMI-20繰上後転出脱退者イ
                    strOUT += "," & Val(dtlRD("tb2_H115I"))
                    '初回BMI-20繰上後転出脱退者ウ
                    strOUT += "," & Val(dtlRD("tb2_H118I"))
                    '初回75社繰上後転出脱退者ア
                    strOUT += "," & Val(dtlRD("tb3_H172I"))
                    '初回75社繰上後転出脱退者イ
                    strOUT += "," & Val(dtlRD("tb3_H175I"))
                    '初回75社繰上後転出脱退者ウ
                    strOUT += "," & Val(dtlRD("tb3_H178I"))
                    'BMI-20繰上後転出脱退者ア
                    strOUT += "," & Val(dtlRD("tb2_H131I"))
                    'BMI-20繰上後転出脱退者D
                    strOUT += "," & Val(dtlRD("tb2_H221I"))
                    'BMI-20繰上後転出脱退者ア
                    strOUT += "," & Val(dtlRD("tb2_H132I"))
                    'BMI-20繰上後転出脱退者イ
                    strOUT += "," & Val(dtlRD("tb2_H133I"))
                    'BMI-20繰上後転出脱退者ウ
                    strOUT += "," & Val(dtlRD("tb2_H134I"))
                    'BMI-20繰上後転出脱退者D
                    strOUT += "," & Val(dtlRD("tb2_H222I"))
                    'BMI-20繰上後転出脱退者ア
                    strOUT += "," & Val(dtlRD("tb2_H135I"))
                    'BMI-20繰上後転出脱退者イ
                    strOUT += "," & Val(dtlRD("tb2_H136I"))
                    'BMI-20繰上後転出脱退者ウ
                    strOUT += "," & Val(dtlRD("tb2_H137I"))
                    'BMI-20繰上後転出脱退者D
                    strOUT += "," & Val(dtlRD("tb2_H223I"))
                    'BMI-20繰上後転出後死亡者ア
                    strOUT += "," & Val(dtlRD("tb2_H138I"))
                    'BMI-20繰上後転出後死亡者ウ
                    strOUT += "," & Val(dtlRD("tb2_H139I"))
                    'BMI-20繰上後転出後死亡者イ
                    strOUT += "," & Val(dtlRD("tb2_H140I"))
                    '75社繰上後転出脱退者ア
                    strOUT += "," & Val(dtlRD("tb2_H152I"))
                    '75社繰上後転出脱退者イ
                    strOUT += "," & Val(dtlRD("tb2_H155I"))
                    '75社繰上後転出脱退者ウ
                    strOUT += "," & Val(dtlRD("tb2_H158I"))
                    '79社繰上後転出脱退者ア
                    strOUT += "," & Val(dtlRD("tb3_H192I"))
                    '79社繰上後転出脱退者イ
                    strOUT += "," & Val(dtlRD("tb3_H195I"))
                    '79社繰上後転出脱退者ウ
                    strOUT += "," & Val(dtlRD("tb3_H198I"))

                    ' The finished line of 197 fields is passed through CNM_CUT before being
                    ' written. Each text column is written wrapped in double quotes when non-empty
                    ' and as an empty field otherwise; each numeric column is written as the
                    ' Double that Val returns.
                    objFILE.WriteLine(CNM_CUT(strOUT))
                    ' Counts written lines only; a row that throws before this point is not
                    ' counted.
                    OUTCNT = OUTCNT + 1
                End While
            End If
            ' Closing flushes the buffered lines to disk. The flag is cleared right after so
            ' Finally does not repeat the close.
            objFILE.Close()
            blnFileOpen = False
            ' Reached only after every row has been written and the file closed, so True means a
            ' complete file, or no file when no rows matched.
            RTN = True
        Catch ex As Exception
            ' The original exception is kept as InnerException, and the method name is prefixed to
            ' its message so callers can tell which export failed.
            Throw New Exception("基FD024F4続国 " & ex.Message, ex)
        Finally
            ' On the error path the writer is still open, so it is closed here. The handle must be
            ' released before the possible File.Delete below.
            If blnFileOpen = True Then
                objFILE.Close()
            End If
            ' Zero written lines means the file is removed even though it was created. When lines
            ' were written, including a partial set before an exception, the file is kept and
            ' those lines are added to CHKCNT.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) Then
                System.IO.File.Delete(pPATH)
            Else
                ' CHKCNT accumulates across calls and is never reset by this method, so it totals
                ' the lines from every export run against this instance.
                CHKCNT = CHKCNT + OUTCNT
            End If
            ' dtlRD stays Nothing when the query call itself failed, so it is only disposed when a
            ' reader was actually returned.
            If dtlRD IsNot Nothing Then
                dtlRD.Dispose()
            End If
        End Try


        ' Only reached when no exception escaped; an error is always rethrown instead of producing
        ' a False return.
        Return RTN
    End Function

End Class
