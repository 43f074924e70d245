' Recomputes the X columns of each 基盤安定表 row for fiscal year gﾈﾝﾄﾞ and prefecture gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ,
' but only rows whose 基様式選択表 entry has Y021F = 1. For each selected row, it takes the row's year,
' prefecture and insurer keys and uses them as the condition for every Refer2 lookup against 様式2H,
' 様式21HF1/HF1N, 様式21HF4/HF4N and 様式24HF2. The 様式21HF1 flags decide which target column receives
' each 様式21HF4 value. The combined results are written back with one UPDATE per row, keyed on
' PKSEQ, through db.ExecuteSql. db, Refer2 and both globals must already hold usable values when
' this is called.
Imports System.Data.Odbc
Imports System.Math

Partial Public Class ClsSumm

    ''' <summary>
    ''' 基安更新安定表更新
    ''' </summary>
    Public Function 基安更附1() As Boolean

        ' Declared outside the Try so the Finally block can dispose the reader even when the query
        ' or the loop throws.
        Dim Dr As OdbcDataReader = Nothing
        Dim flag As Boolean = False
        Dim sql As String = ""

        'SELECT文作成
        sql = "select "
        ' Only PKSEQ, the three key columns and X0905, X0906 and X09_8 are read back from the
        ' reader below; the other selected columns are overwritten by the UPDATE.
        sql &= " tb1.PKSEQ as tb1_PKSEQ"
        sql &= ",tb1.年度 as tb1_年度"
        sql &= ",tb1.都道府県番号 as tb1_都道府県番号"
        sql &= ",tb1.保険者番号 as tb1_保険者番号"
        sql &= ",tb1.X0201 as tb1_X0201"
        sql &= ",tb1.X0301 as tb1_X0301"
        sql &= ",tb1.X0401 as tb1_X0401"
        sql &= ",tb1.X0404 as tb1_X0404"
        sql &= ",tb1.X0501 as tb1_X0501"
        sql &= ",tb1.X0504 as tb1_X0504"
        sql &= ",tb1.X0601 as tb1_X0601"
        sql &= ",tb1.X0604 as tb1_X0604"
        sql &= ",tb1.X0701 as tb1_X0701"
        sql &= ",tb1.X0704 as tb1_X0704"
        sql &= ",tb1.X0801 as tb1_X0801"
        sql &= ",tb1.X0804 as tb1_X0804"
        sql &= ",tb1.X0901 as tb1_X0901"
        sql &= ",tb1.X0904 as tb1_X0904"
        sql &= ",tb1.X10 as tb1_X10"
        sql &= ",tb1.X0905 as tb1_X0905"
        sql &= ",tb1.X0906 as tb1_X0906"
        sql &= ",tb1.X09_8 as tb1_X09_8"
        sql &= " from 基盤安定表 as tb1"

        ' The year is compared as quoted text and the prefecture as an unquoted number. The
        ' appended subquery keeps a row only when its matching 基様式選択表 entry (same year, prefecture
        ' and insurer) has Y021F equal to 1; if no entry exists, the subquery yields NULL and the
        ' row is excluded.
        sql &= "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "' " _
             & " and " _
             & " tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & ""


        '17:基様式選択表のY021Fを絞込条件にする
        sql &= " and " _
             & "  (select Y021F " _
             & "from 基様式選択表 " _
             & "where  NENDO = tb1.年度  and  TCD = tb1.都道府県番号  and  HCD = tb1.保険者番号) " _
             & " = 1 "

        Try

            ' Rows are read one at a time, and each row's UPDATE is issued before the next Read.
            Dr = db.ExecuteSql2(sql)
            If Dr.HasRows Then
                While Dr.Read()

                    ' These three keys form the condition of every Refer2 call below, so all
                    ' lookups target the same year and insurer as the row being updated.
                    Dim targetYear As DateTime = Dr("tb1_年度")                            '年度
                    Dim todofuken As Decimal = Dr("tb1_都道府県番号")                              '都道府県番号
                    Dim hokensya As Decimal = Dr("tb1_保険者番号")                              '保険者番号

                    ' Flags PF1 to PF4 come from columns H04101 to H04104 of 様式21HF1. Below, only
                    ' a value of exactly 1 counts as set; any other value sends the matching
                    ' 様式21HF4 figure to the complementary group instead.
                    Dim PF1 As Decimal = Refer2("様式21HF1", "H04101", "年度 = '" & targetYear & "' And 都道府県番号 = " & todofuken & " And 保険者番号 = " & hokensya, "")
                    Dim PF2 As Decimal = Refer2("様式21HF1", "H04102", "年度 = '" & targetYear & "' And 都道府県番号 = " & todofuken & " And 保険者番号 = " & hokensya, "")
                    Dim PF3 As Decimal = Refer2("様式21HF1", "H04103", "年度 = '" & targetYear & "' And 都道府県番号 = " & todofuken & " And 保険者番号 = " & hokensya, "")
                    Dim PF4 As Decimal = Refer2("様式21HF1", "H04104", "年度 = '" & targetYear & "' And 都道府県番号 = " & todofuken & " And 保険者番号 = " & hokensya, "")

                    ' The same four flag columns read from 様式21HF1N; they steer the 様式21HF4N
                    ' values in the same way that PF1 to PF4 steer the 様式21HF4 values.
                    Dim PF1N As Decimal = Refer2("様式21HF1N", "H04101", "年度 = '" & targetYear & "' And 都道府県番号 = " & todofuken & " And 保険者番号 = " & hokensya, "")
                    Dim PF2N As Decimal = Refer2("様式21HF1N", "H04102", "年度 = '" & targetYear & "' And 都道府県番号 = " & todofuken & " And 保険者番号 = " & hokensya, "")
                    Dim PF3N As Decimal = Refer2("様式21HF1N", "H04103", "年度 = '" & targetYear & "' And 都道府県番号 = " & todofuken & " And 保険者番号 = " & hokensya, "")
                    Dim PF4N As Decimal = Refer2("様式21HF1N", "H04104", "年度 = '" & targetYear & "' And 都道府県番号 = " & todofuken & " And 保険者番号 = " & hokensya, "")

                    ' IIf is an ordinary function, so both of its arguments, including this Refer2
                    ' lookup, are evaluated whatever the flag is; only the selected argument is
                    ' kept.
                    Dim _現行1 As Decimal = IIf(PF1 = 1, Refer2("様式21HF4", "H09301", "年度 = '" & targetYear & "' And 都道府県番号 = " & todofuken & " And 保険者番号 = " & hokensya, ""), 0)
                    Dim _現行2 As Decimal = IIf(PF2 = 1, Refer2("様式21HF4", "H09302", "年度 = '" & targetYear & "' And 都道府県番号 = " & todofuken & " And 保険者番号 = " & hokensya, ""), 0)
                    Dim _現行3 As Decimal = IIf(PF3 = 1, Refer2("様式21HF4", "H09303", "年度 = '" & targetYear & "' And 都道府県番号 = " & todofuken & " And 保険者番号 = " & hokensya, ""), 0)
                    Dim _現行4 As Decimal = IIf(PF4 = 1, Refer2("様式21HF4", "H09304", "年度 = '" & targetYear & "' And 都道府県番号 = " & todofuken & " And 保険者番号 = " & hokensya, ""), 0)

                    Dim _IKO1 As Decimal = IIf(PF1N = 1, Refer2("様式21HF4N", "H09301", "年度 = '" & targetYear & "' And 都道府県番号 = " & todofuken & " And 保険者番号 = " & hokensya, ""), 0)
                    Dim _IKO2 As Decimal = IIf(PF2N = 1, Refer2("様式21HF4N", "H09302", "年度 = '" & targetYear & "' And 都道府県番号 = " & todofuken & " And 保険者番号 = " & hokensya, ""), 0)
                    Dim _IKO3 As Decimal = IIf(PF3N = 1, Refer2("様式21HF4N", "H09303", "年度 = '" & targetYear & "' And 都道府県番号 = " & todofuken & " And 保険者番号 = " & hokensya, ""), 0)
                    Dim _IKO4 As Decimal = IIf(PF4N = 1, Refer2("様式21HF4N", "H09304", "年度 = '" & targetYear & "' And 都道府県番号 = " & todofuken & " And 保険者番号 = " & hokensya, ""), 0)

                    ' Each 様式24HF2 value (A016, A036, A026, A046, A286) is written unchanged to
                    ' one X column and is also added into X0904Info.
                    Dim _24HF2_A016 As Decimal = Refer2("様式24HF2", "A016", "年度 = '" & targetYear & "' And 都道府県番号 = " & todofuken & " And 保険者番号 = " & hokensya, "")
                    Dim _現行1_1 As Decimal = IIf(PF1 = 1, 0, Refer2("様式21HF4", "H09301", "年度 = '" & targetYear & "' And 都道府県番号 = " & todofuken & " And 保険者番号 = " & hokensya, ""))
                    Dim _現行2_1 As Decimal = IIf(PF2 = 1, 0, Refer2("様式21HF4", "H09302", "年度 = '" & targetYear & "' And 都道府県番号 = " & todofuken & " And 保険者番号 = " & hokensya, ""))
                    Dim _現行3_1 As Decimal = IIf(PF3 = 1, 0, Refer2("様式21HF4", "H09303", "年度 = '" & targetYear & "' And 都道府県番号 = " & todofuken & " And 保険者番号 = " & hokensya, ""))
                    Dim _現行4_1 As Decimal = IIf(PF4 = 1, 0, Refer2("様式21HF4", "H09304", "年度 = '" & targetYear & "' And 都道府県番号 = " & todofuken & " And 保険者番号 = " & hokensya, ""))

                    Dim _IKO1_1 As Decimal = IIf(PF1N = 1, 0, Refer2("様式21HF4N", "H09301", "年度 = '" & targetYear & "' And 都道府県番号 = " & todofuken & " And 保険者番号 = " & hokensya, ""))
                    Dim _IKO2_1 As Decimal = IIf(PF2N = 1, 0, Refer2("様式21HF4N", "H09302", "年度 = '" & targetYear & "' And 都道府県番号 = " & todofuken & " And 保険者番号 = " & hokensya, ""))
                    Dim _IKO3_1 As Decimal = IIf(PF3N = 1, 0, Refer2("様式21HF4N", "H09303", "年度 = '" & targetYear & "' And 都道府県番号 = " & todofuken & " And 保険者番号 = " & hokensya, ""))
                    Dim _IKO4_1 As Decimal = IIf(PF4N = 1, 0, Refer2("様式21HF4N", "H09304", "年度 = '" & targetYear & "' And 都道府県番号 = " & todofuken & " And 保険者番号 = " & hokensya, ""))

                    Dim _24HF2_A036 As Decimal = Refer2("様式24HF2", "A036", "年度 = '" & targetYear & "' And 都道府県番号 = " & todofuken & " And 保険者番号 = " & hokensya, "")
                    Dim _現行1_2 As Decimal = IIf(PF1 = 1, Refer2("様式21HF4", "H09601", "年度 = '" & targetYear & "' And 都道府県番号 = " & todofuken & " And 保険者番号 = " & hokensya, ""), 0)
                    Dim _現行2_2 As Decimal = IIf(PF2 = 1, Refer2("様式21HF4", "H09602", "年度 = '" & targetYear & "' And 都道府県番号 = " & todofuken & " And 保険者番号 = " & hokensya, ""), 0)
                    Dim _現行3_2 As Decimal = IIf(PF3 = 1, Refer2("様式21HF4", "H09603", "年度 = '" & targetYear & "' And 都道府県番号 = " & todofuken & " And 保険者番号 = " & hokensya, ""), 0)
                    Dim _現行4_2 As Decimal = IIf(PF4 = 1, Refer2("様式21HF4", "H09604", "年度 = '" & targetYear & "' And 都道府県番号 = " & todofuken & " And 保険者番号 = " & hokensya, ""), 0)

                    Dim _IKO1_2 As Decimal = IIf(PF1N = 1, Refer2("様式21HF4N", "H09601", "年度 = '" & targetYear & "' And 都道府県番号 = " & todofuken & " And 保険者番号 = " & hokensya, ""), 0)
                    Dim _IKO2_2 As Decimal = IIf(PF2N = 1, Refer2("様式21HF4N", "H09602", "年度 = '" & targetYear & "' And 都道府県番号 = " & todofuken & " And 保険者番号 = " & hokensya, ""), 0)
                    Dim _IKO3_2 As Decimal = IIf(PF3N = 1, Refer2("様式21HF4N", "H09603", "年度 = '" & targetYear & "' And 都道府県番号 = " & todofuken & " And 保険者番号 = " & hokensya, ""), 0)
                    Dim _IKO4_2 As Decimal = IIf(PF4N = 1, Refer2("様式21HF4N", "H09604", "年度 = '" & targetYear & "' And 都道府県番号 = " & todofuken & " And 保険者番号 = " & hokensya, ""), 0)

                    Dim _24HF2_A026 As Decimal = Refer2("様式24HF2", "A026", "年度 = '" & targetYear & "' And 都道府県番号 = " & todofuken & " And 保険者番号 = " & hokensya, "")
                    Dim _現行1_3 As Decimal = IIf(PF1 = 1, 0, Refer2("様式21HF4", "H09601", "年度 = '" & targetYear & "' And 都道府県番号 = " & todofuken & " And 保険者番号 = " & hokensya, ""))
                    Dim _現行2_3 As Decimal = IIf(PF2 = 1, 0, Refer2("様式21HF4", "H09602", "年度 = '" & targetYear & "' And 都道府県番号 = " & todofuken & " And 保険者番号 = " & hokensya, ""))
                    Dim _現行3_3 As Decimal = IIf(PF3 = 1, 0, Refer2("様式21HF4", "H09603", "年度 = '" & targetYear & "' And 都道府県番号 = " & todofuken & " And 保険者番号 = " & hokensya, ""))
                    Dim _現行4_3 As Decimal = IIf(PF4 = 1, 0, Refer2("様式21HF4", "H09604", "年度 = '" & targetYear & "' And 都道府県番号 = " & todofuken & " And 保険者番号 = " & hokensya, ""))

                    Dim _IKO1_3 As Decimal = IIf(PF1N = 1, 0, Refer2("様式21HF4N", "H09601", "年度 = '" & targetYear & "' And 都道府県番号 = " & todofuken & " And 保険者番号 = " & hokensya, ""))
                    Dim _IKO2_3 As Decimal = IIf(PF2N = 1, 0, Refer2("様式21HF4N", "H09602", "年度 = '" & targetYear & "' And 都道府県番号 = " & todofuken & " And 保険者番号 = " & hokensya, ""))
                    Dim _IKO3_3 As Decimal = IIf(PF3N = 1, 0, Refer2("様式21HF4N", "H09603", "年度 = '" & targetYear & "' And 都道府県番号 = " & todofuken & " And 保険者番号 = " & hokensya, ""))
                    Dim _IKO4_3 As Decimal = IIf(PF4N = 1, 0, Refer2("様式21HF4N", "H09604", "年度 = '" & targetYear & "' And 都道府県番号 = " & todofuken & " And 保険者番号 = " & hokensya, ""))

                    Dim _24HF2_A046 As Decimal = Refer2("様式24HF2", "A046", "年度 = '" & targetYear & "' And 都道府県番号 = " & todofuken & " And 保険者番号 = " & hokensya, "")
                    ' H09901 to H09904 are taken only when the flag is 1. No complementary group
                    ' exists for them, so with the flag unset they add nothing to X0801 or X0901.
                    Dim _現行1_4 As Decimal = IIf(PF1 = 1, Refer2("様式21HF4", "H09901", "年度 = '" & targetYear & "' And 都道府県番号 = " & todofuken & " And 保険者番号 = " & hokensya, ""), 0)
                    Dim _現行2_4 As Decimal = IIf(PF2 = 1, Refer2("様式21HF4", "H09902", "年度 = '" & targetYear & "' And 都道府県番号 = " & todofuken & " And 保険者番号 = " & hokensya, ""), 0)
                    Dim _現行3_4 As Decimal = IIf(PF3 = 1, Refer2("様式21HF4", "H09903", "年度 = '" & targetYear & "' And 都道府県番号 = " & todofuken & " And 保険者番号 = " & hokensya, ""), 0)
                    Dim _現行4_4 As Decimal = IIf(PF4 = 1, Refer2("様式21HF4", "H09904", "年度 = '" & targetYear & "' And 都道府県番号 = " & todofuken & " And 保険者番号 = " & hokensya, ""), 0)

                    Dim _IKO1_4 As Decimal = IIf(PF1N = 1, Refer2("様式21HF4N", "H09901", "年度 = '" & targetYear & "' And 都道府県番号 = " & todofuken & " And 保険者番号 = " & hokensya, ""), 0)
                    Dim _IKO2_4 As Decimal = IIf(PF2N = 1, Refer2("様式21HF4N", "H09902", "年度 = '" & targetYear & "' And 都道府県番号 = " & todofuken & " And 保険者番号 = " & hokensya, ""), 0)
                    Dim _IKO3_4 As Decimal = IIf(PF3N = 1, Refer2("様式21HF4N", "H09903", "年度 = '" & targetYear & "' And 都道府県番号 = " & todofuken & " And 保険者番号 = " & hokensya, ""), 0)
                    Dim _IKO4_4 As Decimal = IIf(PF4N = 1, Refer2("様式21HF4N", "H09904", "年度 = '" & targetYear & "' And 都道府県番号 = " & todofuken & " And 保険者番号 = " & hokensya, ""), 0)

                    Dim _24HF2_A286 As Decimal = Refer2("様式24HF2", "A286", "年度 = '" & targetYear & "' And 都道府県番号 = " & todofuken & " And 保険者番号 = " & hokensya, "")

                    '特定健診受診者数
                    Dim X0904Info As Decimal = (_24HF2_A016 + _24HF2_A036 + _24HF2_A026 + _24HF2_A046 + _24HF2_A286)

                    ' These five sums equal the inline sums written to X0401, X0501, X0601, X0701
                    ' and X0801; here they are used only to build X0901.
                    Dim value_H0931 As Decimal = _現行1 + _現行2 + _現行3 + _現行4 +
                                                 _IKO1 + _IKO2 + _IKO3 + _IKO4

                    ' Because the _1 group is the complement of the group above, value_H0931 +
                    ' value_H0931_1 always equals the sum of H09301 to H09304 over 様式21HF4 and
                    ' 様式21HF4N, whatever the flags are.
                    Dim value_H0931_1 As Decimal = _現行1_1 + _現行2_1 + _現行3_1 + _現行4_1 +
                                                   _IKO1_1 + _IKO2_1 + _IKO3_1 + _IKO4_1

                    Dim value_H0961 As Decimal = _現行1_2 + _現行2_2 + _現行3_2 + _現行4_2 +
                                                 _IKO1_2 + _IKO2_2 + _IKO3_2 + _IKO4_2

                    Dim value_H0961_1 As Decimal = _現行1_3 + _現行2_3 + _現行3_3 + _現行4_3 +
                                                   _IKO1_3 + _IKO2_3 + _IKO3_3 + _IKO4_3

                    Dim value_H0991 As Decimal = _現行1_4 + _現行2_4 + _現行3_4 + _現行4_4 +
                                                 _IKO1_4 + _IKO2_4 + _IKO3_4 + _IKO4_4

                    '--------------------------------------------------------------
                    '基盤安定表更新
                    '--------------------------------------------------------------

                    Dim updateSql As String = "UPDATE 基盤安定表 SET "

                    ' X0201 and X0301 are copied directly from 様式2H columns H022 and H041. Each
                    ' Refer2 result is concatenated into the SQL as text.
                    updateSql &= " X0201 =  " & Refer2("様式2H", "H022", "年度 = '" & targetYear & "' And 都道府県番号 = " & todofuken & " And 保険者番号 = " & hokensya, "")
                    updateSql &= ",X0301 =  " & Refer2("様式2H", "H041", "年度 = '" & targetYear & "' And 都道府県番号 = " & todofuken & " And 保険者番号 = " & hokensya, "")
                    ' The flag-1 share of H09301 to H09304 from both source tables; X0501 below
                    ' receives the remaining share.
                    updateSql &= ",X0401 =  " & (_現行1 + _現行2 + _現行3 + _現行4 + _IKO1 + _IKO2 + _IKO3 + _IKO4)
                    updateSql &= ",X0404 =  " & _24HF2_A016
                    updateSql &= ",X0501 =  " & (_現行1_1 + _現行2_1 + _現行3_1 + _現行4_1 + _IKO1_1 + _IKO2_1 + _IKO3_1 + _IKO4_1)
                    updateSql &= ",X0504 =  " & _24HF2_A036
                    updateSql &= ",X0601 =  " & (_現行1_2 + _現行2_2 + _現行3_2 + _現行4_2 + _IKO1_2 + _IKO2_2 + _IKO3_2 + _IKO4_2)
                    updateSql &= ",X0604 =  " & _24HF2_A026
                    updateSql &= ",X0701 =  " & (_現行1_3 + _現行2_3 + _現行3_3 + _現行4_3 + _IKO1_3 + _IKO2_3 + _IKO3_3 + _IKO4_3)
                    updateSql &= ",X0704 =  " & _24HF2_A046
                    updateSql &= ",X0801 =  " & (_現行1_4 + _現行2_4 + _現行3_4 + _現行4_4 + _IKO1_4 + _IKO2_4 + _IKO3_4 + _IKO4_4)
                    updateSql &= ",X0804 =  " & _24HF2_A286
                    ' The total of all five groups. The H0930x and H0960x parts are counted in
                    ' full whatever the flags are, while the H0990x part counts only where the
                    ' flags are 1.
                    updateSql &= ",X0901 =  " & (value_H0931 + value_H0931_1 + value_H0961 + value_H0961_1 + value_H0991)
                    updateSql &= ",X0904 =  " & X0904Info
                    ' The sum of X0904Info and the row's existing X0905, X0906 and X09_8 is halved
                    ' and then rounded to an integer with AwayFromZero. For example, 100 + 21 + 0
                    ' + 4 = 125 gives 62.5, which becomes 63, where banker's rounding would give
                    ' 62. The "{0:0}" format writes the value with no decimal point.
                    updateSql &= ",X10 =  " & String.Format("{0:0}",
                                                    Decimal.Round(((X0904Info + Dr("tb1_X0905") + Dr("tb1_X0906") + Dr("tb1_X09_8")) * 1) /
                                                                  2,
                                                             0, MidpointRounding.AwayFromZero))
                    ' The PKSEQ of the current reader row restricts the UPDATE to that single row.
                    updateSql += " where PKSEQ = " & Dr("tb1_PKSEQ") & ";"

                    ' Updates are sent one row at a time, so if a later row fails, the earlier
                    ' rows have already been changed.
                    db.ExecuteSql(updateSql)

                End While
            End If
            ' This line is also reached when the query matches no rows, so an empty selection
            ' returns True with nothing updated.
            flag = True

        Catch ex As Exception
            ' The method name is prefixed to the message and the original exception is kept as the
            ' inner exception. Because every failure is rethrown, the function either returns True
            ' or throws.
            Throw New Exception("基安更附1 " & ex.Message, ex)
        Finally
            ' Dr is still Nothing when ExecuteSql2 throws before returning a reader.
            If Dr IsNot Nothing Then
                Dr.Dispose()
            End If
        End Try
        Return flag
        '----------------------------------------------------
        '基盤安定表更新終了
        '----------------------------------------------------
    End Function

End Class
