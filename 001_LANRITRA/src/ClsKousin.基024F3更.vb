Imports System.Data.Odbc

Partial Public Class ClsKousin

    ''' <summary>
    ''' Recomputes derived amount columns in 様式24HF03 and its partner table 様式24HF032 for the year
    ''' in gﾈﾝﾄﾞ and the prefecture in gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, issuing one UPDATE per table for each joined
    ''' row. gikbn1 sets the scope: 0 limits it to the insurer in gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, and 1 takes every
    ''' insurer in the prefecture whose 保険者マスタ row has SEL = 1. Returns True once all rows are
    ''' written; a failure surfaces as an exception, never as False.
    ''' </summary>
    Public Function 基024F3更(ByVal gikbn1 As Integer) As Boolean

        ' Starts as Nothing so the Finally block can tell whether the query ever produced a
        ' reader.
        Dim dr As OdbcDataReader = Nothing
        Dim bln As Boolean = False
        Dim SQL As String = ""

        ' Each column gets a tb1_ or tb2_ alias because both tables share column names such as
        ' PKSEQ, and the loop below reads every value by these aliases.
        SQL = "select "
        SQL += " tb1.PKSEQ as tb1_PKSEQ"
        SQL += ",tb2.PKSEQ as tb2_PKSEQ"
        SQL += ",tb1.年度 as tb1_年度"
        SQL += ",tb1.都道府県番号 as tb1_都道府県番号"
        SQL += ",tb1.保険者番号 as tb1_保険者番号"
        SQL += ",tb1.H01001 as tb1_H01001"
        SQL += ",tb1.H01002 as tb1_H01002"
        SQL += ",tb1.H01003 as tb1_H01003"
        SQL += ",tb1.H01004 as tb1_H01004"
        SQL += ",tb1.H07101 as tb1_H07101"
        SQL += ",tb1.H07102 as tb1_H07102"
        SQL += ",tb1.H07103 as tb1_H07103"
        SQL += ",tb1.H07104 as tb1_H07104"
        SQL += ",tb1.H07801 as tb1_H07801"
        SQL += ",tb1.H07802 as tb1_H07802"
        SQL += ",tb1.H07803 as tb1_H07803"
        SQL += ",tb1.H07804 as tb1_H07804"
        SQL += ",tb1.H07901 as tb1_H07901"
        SQL += ",tb1.H07902 as tb1_H07902"
        SQL += ",tb1.H07903 as tb1_H07903"
        SQL += ",tb1.H07904 as tb1_H07904"
        SQL += ",tb1.H08001 as tb1_H08001"
        SQL += ",tb1.H08002 as tb1_H08002"
        SQL += ",tb1.H08003 as tb1_H08003"
        SQL += ",tb1.H08004 as tb1_H08004"
        SQL += ",tb1.H08101 as tb1_H08101"
        SQL += ",tb1.H08102 as tb1_H08102"
        SQL += ",tb1.H08103 as tb1_H08103"
        SQL += ",tb1.H08104 as tb1_H08104"
        SQL += ",tb1.H08801 as tb1_H08801"
        SQL += ",tb1.H08802 as tb1_H08802"
        SQL += ",tb1.H08803 as tb1_H08803"
        SQL += ",tb1.H08804 as tb1_H08804"
        SQL += ",tb1.H08901 as tb1_H08901"
        SQL += ",tb1.H08902 as tb1_H08902"
        SQL += ",tb1.H08903 as tb1_H08903"
        SQL += ",tb1.H08904 as tb1_H08904"
        SQL += ",tb1.H09001 as tb1_H09001"
        SQL += ",tb1.H09002 as tb1_H09002"
        SQL += ",tb1.H09003 as tb1_H09003"
        SQL += ",tb1.H09004 as tb1_H09004"
        SQL += ",tb1.省令8条 as tb1_省令8条"
        SQL += ",tb2.入力フラグ as tb2_入力フラグ"
        SQL += ",tb2.H09101 as tb2_H09101"
        SQL += ",tb2.H09102 as tb2_H09102"
        SQL += ",tb2.H09103 as tb2_H09103"
        SQL += ",tb2.H09104 as tb2_H09104"
        SQL += ",tb2.H09801 as tb2_H09801"
        SQL += ",tb2.H09802 as tb2_H09802"
        SQL += ",tb2.H09803 as tb2_H09803"
        SQL += ",tb2.H09804 as tb2_H09804"
        SQL += ",tb2.H09901 as tb2_H09901"
        SQL += ",tb2.H09902 as tb2_H09902"
        SQL += ",tb2.H09903 as tb2_H09903"
        SQL += ",tb2.H09904 as tb2_H09904"
        SQL += ",tb2.H10001 as tb2_H10001"
        SQL += ",tb2.H10002 as tb2_H10002"
        SQL += ",tb2.H10003 as tb2_H10003"
        SQL += ",tb2.H10004 as tb2_H10004"
        SQL += ",tb2.H10101 as tb2_H10101"
        SQL += ",tb2.H10102 as tb2_H10102"
        SQL += ",tb2.H10103 as tb2_H10103"
        SQL += ",tb2.H10104 as tb2_H10104"
        SQL += ",tb2.H10801 as tb2_H10801"
        SQL += ",tb2.H10802 as tb2_H10802"
        SQL += ",tb2.H10803 as tb2_H10803"
        SQL += ",tb2.H10804 as tb2_H10804"
        SQL += ",tb2.H10901 as tb2_H10901"
        SQL += ",tb2.H10902 as tb2_H10902"
        SQL += ",tb2.H10903 as tb2_H10903"
        SQL += ",tb2.H10904 as tb2_H10904"
        SQL += ",tb2.H11001 as tb2_H11001"
        SQL += ",tb2.H11002 as tb2_H11002"
        SQL += ",tb2.H11003 as tb2_H11003"
        SQL += ",tb2.H11004 as tb2_H11004"
        SQL += ",tb2.H11101 as tb2_H11101"
        SQL += ",tb2.H11102 as tb2_H11102"
        SQL += ",tb2.H11103 as tb2_H11103"
        SQL += ",tb2.H11104 as tb2_H11104"
        SQL += ",tb2.H11801 as tb2_H11801"
        SQL += ",tb2.H11802 as tb2_H11802"
        SQL += ",tb2.H11803 as tb2_H11803"
        SQL += ",tb2.H11804 as tb2_H11804"
        SQL += ",tb2.H11901 as tb2_H11901"
        SQL += ",tb2.H11902 as tb2_H11902"
        SQL += ",tb2.H11903 as tb2_H11903"
        SQL += ",tb2.H11904 as tb2_H11904"
        SQL += ",tb2.H12001 as tb2_H12001"
        SQL += ",tb2.H12002 as tb2_H12002"
        SQL += ",tb2.H12003 as tb2_H12003"
        SQL += ",tb2.H12004 as tb2_H12004"
        SQL += " from 様式24HF03 as tb1"
        ' The inner join on year, prefecture and insurer number drops any 様式24HF03 row with no
        ' matching 様式24HF032 row, so neither table is updated for that key.
        SQL += " inner join 様式24HF032 as tb2 on tb1.年度 =  tb2.年度 and tb1.都道府県番号 =  tb2.都道府県番号 and tb1.保険者番号 =  tb2.保険者番号"
        ' gikbn1 is written into the SQL as a literal, so the database chooses the branch. With
        ' gikbn1 = 1 the text reads "(( 1 = 0 and ...) or ( 1= 1 and (select SEL ...) = 1))" and
        ' only the subquery test remains. Any other value makes both branches false and returns no
        ' rows. The subquery must yield at most one SEL per prefecture and insurer pair.
        SQL += "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "'  and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() & "  and  (( " & gikbn1.ToString() & " = 0  and  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString() & ")  or  ( " & gikbn1.ToString() & "= 1  and   (select SEL from 保険者マスタ where  TCD = tb1.都道府県番号  and  HCD = tb1.保険者番号)  = 1)) "

        Try

            ' The reader stays open for the whole loop while each row's UPDATE statements are
            ' passed to db.ExecuteSql.
            dr = db.ExecuteSql2(SQL)

            ' With no matching rows the loop is skipped and the method still returns True.
            If dr.HasRows() Then
                While dr.Read()

                    ' The three key values are kept to rebuild the same year, prefecture and
                    ' insurer condition for every lookup below. 年度 is held as a Date and turned
                    ' back into text inside the quoted criteria.
                    Dim W_年度 As Date = dr("tb1_年度")
                    Dim W_都道府県番号 As Decimal = dr("tb1_都道府県番号")
                    Dim W_保険者番号 As Decimal = dr("tb1_保険者番号")
                    ' Four codes, one per suffix 01 to 04, are fetched from 様式24HF01 for the same
                    ' key, each with its own Refer2 call per row. Each code sets the split ratio
                    ' only for columns with the matching suffix, so W_H04102 affects only columns
                    ' ending in 02.
                    Dim W_H04101 As Decimal = Refer2("様式24HF01", "H04101", "年度 = '" & W_年度 & "' And 都道府県番号 = " & W_都道府県番号 & " And 保険者番号 = " & W_保険者番号, "")
                    Dim W_H04102 As Decimal = Refer2("様式24HF01", "H04102", "年度 = '" & W_年度 & "' And 都道府県番号 = " & W_都道府県番号 & " And 保険者番号 = " & W_保険者番号, "")
                    Dim W_H04103 As Decimal = Refer2("様式24HF01", "H04103", "年度 = '" & W_年度 & "' And 都道府県番号 = " & W_都道府県番号 & " And 保険者番号 = " & W_保険者番号, "")
                    Dim W_H04104 As Decimal = Refer2("様式24HF01", "H04104", "年度 = '" & W_年度 & "' And 都道府県番号 = " & W_都道府県番号 & " And 保険者番号 = " & W_保険者番号, "")
                    ' These base amounts from 様式24HF03 (H071xx, H081xx) feed that table's update,
                    ' and the tb2 bases read below feed the 様式24HF032 update. A DBNull in any of
                    ' these columns fails the conversion to Decimal and ends the run through the
                    ' Catch block.
                    Dim W_H07101 As Decimal = dr("tb1_H07101")
                    Dim W_H07102 As Decimal = dr("tb1_H07102")
                    Dim W_H07103 As Decimal = dr("tb1_H07103")
                    Dim W_H07104 As Decimal = dr("tb1_H07104")
                    Dim W_H08101 As Decimal = dr("tb1_H08101")
                    Dim W_H08102 As Decimal = dr("tb1_H08102")
                    Dim W_H08103 As Decimal = dr("tb1_H08103")
                    Dim W_H08104 As Decimal = dr("tb1_H08104")
                    Dim W_H09101 As Decimal = dr("tb2_H09101")
                    Dim W_H09102 As Decimal = dr("tb2_H09102")
                    Dim W_H09103 As Decimal = dr("tb2_H09103")
                    Dim W_H09104 As Decimal = dr("tb2_H09104")
                    Dim W_H10101 As Decimal = dr("tb2_H10101")
                    Dim W_H10102 As Decimal = dr("tb2_H10102")
                    Dim W_H10103 As Decimal = dr("tb2_H10103")
                    Dim W_H10104 As Decimal = dr("tb2_H10104")
                    Dim W_H11101 As Decimal = dr("tb2_H11101")
                    Dim W_H11102 As Decimal = dr("tb2_H11102")
                    Dim W_H11103 As Decimal = dr("tb2_H11103")
                    Dim W_H11104 As Decimal = dr("tb2_H11104")
                    Dim SQL2 As String = ""

                    ' The first statement rewrites the 様式24HF03 row just read.
                    SQL2 = "UPDATE 様式24HF03 SET "
                    ' H01001 to H01004 are not computed; Refer copies them as quoted text from the
                    ' matching 様式24HF02 row.
                    SQL2 += " H01001 =  '" & Refer("様式24HF02", "H01001", "年度 = '" & W_年度 & "' And 都道府県番号 = " & W_都道府県番号 & " And 保険者番号 = " & W_保険者番号, "") & "'"
                    SQL2 += ",H01002 =  '" & Refer("様式24HF02", "H01002", "年度 = '" & W_年度 & "' And 都道府県番号 = " & W_都道府県番号 & " And 保険者番号 = " & W_保険者番号, "") & "'"
                    SQL2 += ",H01003 =  '" & Refer("様式24HF02", "H01003", "年度 = '" & W_年度 & "' And 都道府県番号 = " & W_都道府県番号 & " And 保険者番号 = " & W_保険者番号, "") & "'"
                    SQL2 += ",H01004 =  '" & Refer("様式24HF02", "H01004", "年度 = '" & W_年度 & "' And 都道府県番号 = " & W_都道府県番号 & " And 保険者番号 = " & W_保険者番号, "") & "'"
                    ' When tb2_入力フラグ is 1, the value already stored in the row is written back,
                    ' still passed through cm.Round with 0, 2, so flagged rows keep their entered
                    ' figures. Otherwise the code in W_H04101 picks the share: 1 gives 7/10, 2
                    ' gives 6/10, anything else 5/10. Example: W_H07101 = 1000 gives 700, 600 or
                    ' 500.
                    SQL2 += ",H07801 =  " & cm.Round(If(dr("tb2_入力フラグ") = 1, dr("tb1_H07801"), If(W_H04101 = 1, W_H07101 * 7 / 10, If(W_H04101 = 2, W_H07101 * 6 / 10, W_H07101 * 5 / 10))), 0, 2)
                    SQL2 += ",H07802 =  " & cm.Round(If(dr("tb2_入力フラグ") = 1, dr("tb1_H07802"), If(W_H04102 = 1, W_H07102 * 7 / 10, If(W_H04102 = 2, W_H07102 * 6 / 10, W_H07102 * 5 / 10))), 0, 2)
                    SQL2 += ",H07803 =  " & cm.Round(If(dr("tb2_入力フラグ") = 1, dr("tb1_H07803"), If(W_H04103 = 1, W_H07103 * 7 / 10, If(W_H04103 = 2, W_H07103 * 6 / 10, W_H07103 * 5 / 10))), 0, 2)
                    SQL2 += ",H07804 =  " & cm.Round(If(dr("tb2_入力フラグ") = 1, dr("tb1_H07804"), If(W_H04104 = 1, W_H07104 * 7 / 10, If(W_H04104 = 2, W_H07104 * 6 / 10, W_H07104 * 5 / 10))), 0, 2)
                    ' Same rule with lower shares: code 1 gives 5/10, code 2 gives 4/10, anything
                    ' else 3/10. With W_H07101 = 1000 that is 500, 400 or 300.
                    SQL2 += ",H07901 =  " & cm.Round(If(dr("tb2_入力フラグ") = 1, dr("tb1_H07901"), If(W_H04101 = 1, W_H07101 * 5 / 10, If(W_H04101 = 2, W_H07101 * 4 / 10, W_H07101 * 3 / 10))), 0, 2)
                    SQL2 += ",H07902 =  " & cm.Round(If(dr("tb2_入力フラグ") = 1, dr("tb1_H07902"), If(W_H04102 = 1, W_H07102 * 5 / 10, If(W_H04102 = 2, W_H07102 * 4 / 10, W_H07102 * 3 / 10))), 0, 2)
                    SQL2 += ",H07903 =  " & cm.Round(If(dr("tb2_入力フラグ") = 1, dr("tb1_H07903"), If(W_H04103 = 1, W_H07103 * 5 / 10, If(W_H04103 = 2, W_H07103 * 4 / 10, W_H07103 * 3 / 10))), 0, 2)
                    SQL2 += ",H07904 =  " & cm.Round(If(dr("tb2_入力フラグ") = 1, dr("tb1_H07904"), If(W_H04104 = 1, W_H07104 * 5 / 10, If(W_H04104 = 2, W_H07104 * 4 / 10, W_H07104 * 3 / 10))), 0, 2)
                    ' Only code 1 yields a value here, 2/10 of the base (200 for a base of 1000);
                    ' code 2 and all other codes write 0. For code 1 the three columns built from
                    ' one base thus hold 7/10, 5/10 and 2/10 of it.
                    SQL2 += ",H08001 =  " & cm.Round(If(dr("tb2_入力フラグ") = 1, dr("tb1_H08001"), If(W_H04101 = 1, W_H07101 * 2 / 10, 0)), 0, 2)
                    SQL2 += ",H08002 =  " & cm.Round(If(dr("tb2_入力フラグ") = 1, dr("tb1_H08002"), If(W_H04102 = 1, W_H07102 * 2 / 10, 0)), 0, 2)
                    SQL2 += ",H08003 =  " & cm.Round(If(dr("tb2_入力フラグ") = 1, dr("tb1_H08003"), If(W_H04103 = 1, W_H07103 * 2 / 10, 0)), 0, 2)
                    SQL2 += ",H08004 =  " & cm.Round(If(dr("tb2_入力フラグ") = 1, dr("tb1_H08004"), If(W_H04104 = 1, W_H07104 * 2 / 10, 0)), 0, 2)
                    ' The H088xx to H090xx group repeats the H078xx to H080xx rules exactly, using
                    ' the H081xx bases instead of H071xx.
                    SQL2 += ",H08801 =  " & cm.Round(If(dr("tb2_入力フラグ") = 1, dr("tb1_H08801"), If(W_H04101 = 1, W_H08101 * 7 / 10, If(W_H04101 = 2, W_H08101 * 6 / 10, W_H08101 * 5 / 10))), 0, 2)
                    SQL2 += ",H08802 =  " & cm.Round(If(dr("tb2_入力フラグ") = 1, dr("tb1_H08802"), If(W_H04102 = 1, W_H08102 * 7 / 10, If(W_H04102 = 2, W_H08102 * 6 / 10, W_H08102 * 5 / 10))), 0, 2)
                    SQL2 += ",H08803 =  " & cm.Round(If(dr("tb2_入力フラグ") = 1, dr("tb1_H08803"), If(W_H04103 = 1, W_H08103 * 7 / 10, If(W_H04103 = 2, W_H08103 * 6 / 10, W_H08103 * 5 / 10))), 0, 2)
                    SQL2 += ",H08804 =  " & cm.Round(If(dr("tb2_入力フラグ") = 1, dr("tb1_H08804"), If(W_H04104 = 1, W_H08104 * 7 / 10, If(W_H04104 = 2, W_H08104 * 6 / 10, W_H08104 * 5 / 10))), 0, 2)
                    SQL2 += ",H08901 =  " & cm.Round(If(dr("tb2_入力フラグ") = 1, dr("tb1_H08901"), If(W_H04101 = 1, W_H08101 * 5 / 10, If(W_H04101 = 2, W_H08101 * 4 / 10, W_H08101 * 3 / 10))), 0, 2)
                    SQL2 += ",H08902 =  " & cm.Round(If(dr("tb2_入力フラグ") = 1, dr("tb1_H08902"), If(W_H04102 = 1, W_H08102 * 5 / 10, If(W_H04102 = 2, W_H08102 * 4 / 10, W_H08102 * 3 / 10))), 0, 2)
                    SQL2 += ",H08903 =  " & cm.Round(If(dr("tb2_入力フラグ") = 1, dr("tb1_H08903"), If(W_H04103 = 1, W_H08103 * 5 / 10, If(W_H04103 = 2, W_H08103 * 4 / 10, W_H08103 * 3 / 10))), 0, 2)
                    SQL2 += ",H08904 =  " & cm.Round(If(dr("tb2_入力フラグ") = 1, dr("tb1_H08904"), If(W_H04104 = 1, W_H08104 * 5 / 10, If(W_H04104 = 2, W_H08104 * 4 / 10, W_H08104 * 3 / 10))), 0, 2)
                    SQL2 += ",H09001 =  " & cm.Round(If(dr("tb2_入力フラグ") = 1, dr("tb1_H09001"), If(W_H04101 = 1, W_H08101 * 2 / 10, 0)), 0, 2)
                    SQL2 += ",H09002 =  " & cm.Round(If(dr("tb2_入力フラグ") = 1, dr("tb1_H09002"), If(W_H04102 = 1, W_H08102 * 2 / 10, 0)), 0, 2)
                    SQL2 += ",H09003 =  " & cm.Round(If(dr("tb2_入力フラグ") = 1, dr("tb1_H09003"), If(W_H04103 = 1, W_H08103 * 2 / 10, 0)), 0, 2)
                    SQL2 += ",H09004 =  " & cm.Round(If(dr("tb2_入力フラグ") = 1, dr("tb1_H09004"), If(W_H04104 = 1, W_H08104 * 2 / 10, 0)), 0, 2)
                    ' 省令8条 is taken from column 基盤 of 算定省令 and written as quoted text. That
                    ' table's key columns are named NENDO, TCD and HCD, unlike the other tables.
                    SQL2 += ",省令8条 =  '" & Refer("算定省令", "基盤", "NENDO = '" & W_年度 & "' And TCD = " & W_都道府県番号 & " And HCD = " & W_保険者番号, "") & "'"
                    ' The row is targeted by its own PKSEQ from the reader, so each UPDATE touches
                    ' exactly the 様式24HF03 row being processed.
                    SQL2 += " where PKSEQ = " & dr("tb1_PKSEQ") & ";"
                    ' Each statement runs on its own. If a later one throws, this method does
                    ' nothing to undo updates already issued for earlier rows.
                    db.ExecuteSql(SQL2)

                    ' The second statement for the same joined row targets 様式24HF032, keyed by
                    ' tb2_PKSEQ. It runs after the first, so a failure here leaves that row's
                    ' 様式24HF03 data already rewritten.
                    SQL2 = "UPDATE 様式24HF032 SET "
                    ' The same 入力フラグ test and ratio rules apply, now with the 様式24HF032 bases.
                    ' H098xx gets 7, 6 or 5 tenths of H091xx by code, H099xx gets 5, 4 or 3
                    ' tenths, and H100xx gets 2/10 only for code 1. The four W_H0410n codes from
                    ' 様式24HF01 are shared with the first update.
                    SQL2 += " H09801 =  " & cm.Round(If(dr("tb2_入力フラグ") = 1, dr("tb2_H09801"), If(W_H04101 = 1, W_H09101 * 7 / 10, If(W_H04101 = 2, W_H09101 * 6 / 10, W_H09101 * 5 / 10))), 0, 2)
                    SQL2 += ",H09802 =  " & cm.Round(If(dr("tb2_入力フラグ") = 1, dr("tb2_H09802"), If(W_H04102 = 1, W_H09102 * 7 / 10, If(W_H04102 = 2, W_H09102 * 6 / 10, W_H09102 * 5 / 10))), 0, 2)
                    SQL2 += ",H09803 =  " & cm.Round(If(dr("tb2_入力フラグ") = 1, dr("tb2_H09803"), If(W_H04103 = 1, W_H09103 * 7 / 10, If(W_H04103 = 2, W_H09103 * 6 / 10, W_H09103 * 5 / 10))), 0, 2)
                    SQL2 += ",H09804 =  " & cm.Round(If(dr("tb2_入力フラグ") = 1, dr("tb2_H09804"), If(W_H04104 = 1, W_H09104 * 7 / 10, If(W_H04104 = 2, W_H09104 * 6 / 10, W_H09104 * 5 / 10))), 0, 2)
                    SQL2 += ",H09901 =  " & cm.Round(If(dr("tb2_入力フラグ") = 1, dr("tb2_H09901"), If(W_H04101 = 1, W_H09101 * 5 / 10, If(W_H04101 = 2, W_H09101 * 4 / 10, W_H09101 * 3 / 10))), 0, 2)
                    SQL2 += ",H09902 =  " & cm.Round(If(dr("tb2_入力フラグ") = 1, dr("tb2_H09902"), If(W_H04102 = 1, W_H09102 * 5 / 10, If(W_H04102 = 2, W_H09102 * 4 / 10, W_H09102 * 3 / 10))), 0, 2)
                    SQL2 += ",H09903 =  " & cm.Round(If(dr("tb2_入力フラグ") = 1, dr("tb2_H09903"), If(W_H04103 = 1, W_H09103 * 5 / 10, If(W_H04103 = 2, W_H09103 * 4 / 10, W_H09103 * 3 / 10))), 0, 2)
                    SQL2 += ",H09904 =  " & cm.Round(If(dr("tb2_入力フラグ") = 1, dr("tb2_H09904"), If(W_H04104 = 1, W_H09104 * 5 / 10, If(W_H04104 = 2, W_H09104 * 4 / 10, W_H09104 * 3 / 10))), 0, 2)
                    SQL2 += ",H10001 =  " & cm.Round(If(dr("tb2_入力フラグ") = 1, dr("tb2_H10001"), If(W_H04101 = 1, W_H09101 * 2 / 10, 0)), 0, 2)
                    SQL2 += ",H10002 =  " & cm.Round(If(dr("tb2_入力フラグ") = 1, dr("tb2_H10002"), If(W_H04102 = 1, W_H09102 * 2 / 10, 0)), 0, 2)
                    SQL2 += ",H10003 =  " & cm.Round(If(dr("tb2_入力フラグ") = 1, dr("tb2_H10003"), If(W_H04103 = 1, W_H09103 * 2 / 10, 0)), 0, 2)
                    SQL2 += ",H10004 =  " & cm.Round(If(dr("tb2_入力フラグ") = 1, dr("tb2_H10004"), If(W_H04104 = 1, W_H09104 * 2 / 10, 0)), 0, 2)
                    ' H108xx to H110xx apply the same three rules to the H101xx bases.
                    SQL2 += ",H10801 =  " & cm.Round(If(dr("tb2_入力フラグ") = 1, dr("tb2_H10801"), If(W_H04101 = 1, W_H10101 * 7 / 10, If(W_H04101 = 2, W_H10101 * 6 / 10, W_H10101 * 5 / 10))), 0, 2)
                    SQL2 += ",H10802 =  " & cm.Round(If(dr("tb2_入力フラグ") = 1, dr("tb2_H10802"), If(W_H04102 = 1, W_H10102 * 7 / 10, If(W_H04102 = 2, W_H10102 * 6 / 10, W_H10102 * 5 / 10))), 0, 2)
                    SQL2 += ",H10803 =  " & cm.Round(If(dr("tb2_入力フラグ") = 1, dr("tb2_H10803"), If(W_H04103 = 1, W_H10103 * 7 / 10, If(W_H04103 = 2, W_H10103 * 6 / 10, W_H10103 * 5 / 10))), 0, 2)
                    SQL2 += ",H10804 =  " & cm.Round(If(dr("tb2_入力フラグ") = 1, dr("tb2_H10804"), If(W_H04104 = 1, W_H10104 * 7 / 10, If(W_H04104 = 2, W_H10104 * 6 / 10, W_H10104 * 5 / 10))), 0, 2)
                    SQL2 += ",H10901 =  " & cm.Round(If(dr("tb2_入力フラグ") = 1, dr("tb2_H10901"), If(W_H04101 = 1, W_H10101 * 5 / 10, If(W_H04101 = 2, W_H10101 * 4 / 10, W_H10101 * 3 / 10))), 0, 2)
                    SQL2 += ",H10902 =  " & cm.Round(If(dr("tb2_入力フラグ") = 1, dr("tb2_H10902"), If(W_H04102 = 1, W_H10102 * 5 / 10, If(W_H04102 = 2, W_H10102 * 4 / 10, W_H10102 * 3 / 10))), 0, 2)
                    SQL2 += ",H10903 =  " & cm.Round(If(dr("tb2_入力フラグ") = 1, dr("tb2_H10903"), If(W_H04103 = 1, W_H10103 * 5 / 10, If(W_H04103 = 2, W_H10103 * 4 / 10, W_H10103 * 3 / 10))), 0, 2)
                    SQL2 += ",H10904 =  " & cm.Round(If(dr("tb2_入力フラグ") = 1, dr("tb2_H10904"), If(W_H04104 = 1, W_H10104 * 5 / 10, If(W_H04104 = 2, W_H10104 * 4 / 10, W_H10104 * 3 / 10))), 0, 2)
                    SQL2 += ",H11001 =  " & cm.Round(If(dr("tb2_入力フラグ") = 1, dr("tb2_H11001"), If(W_H04101 = 1, W_H10101 * 2 / 10, 0)), 0, 2)
                    SQL2 += ",H11002 =  " & cm.Round(If(dr("tb2_入力フラグ") = 1, dr("tb2_H11002"), If(W_H04102 = 1, W_H10102 * 2 / 10, 0)), 0, 2)
                    SQL2 += ",H11003 =  " & cm.Round(If(dr("tb2_入力フラグ") = 1, dr("tb2_H11003"), If(W_H04103 = 1, W_H10103 * 2 / 10, 0)), 0, 2)
                    SQL2 += ",H11004 =  " & cm.Round(If(dr("tb2_入力フラグ") = 1, dr("tb2_H11004"), If(W_H04104 = 1, W_H10104 * 2 / 10, 0)), 0, 2)
                    ' H118xx to H120xx apply them to the H111xx bases, the last of the three base
                    ' groups in this table.
                    SQL2 += ",H11801 =  " & cm.Round(If(dr("tb2_入力フラグ") = 1, dr("tb2_H11801"), If(W_H04101 = 1, W_H11101 * 7 / 10, If(W_H04101 = 2, W_H11101 * 6 / 10, W_H11101 * 5 / 10))), 0, 2)
                    SQL2 += ",H11802 =  " & cm.Round(If(dr("tb2_入力フラグ") = 1, dr("tb2_H11802"), If(W_H04102 = 1, W_H11102 * 7 / 10, If(W_H04102 = 2, W_H11102 * 6 / 10, W_H11102 * 5 / 10))), 0, 2)
                    SQL2 += ",H11803 =  " & cm.Round(If(dr("tb2_入力フラグ") = 1, dr("tb2_H11803"), If(W_H04103 = 1, W_H11103 * 7 / 10, If(W_H04103 = 2, W_H11103 * 6 / 10, W_H11103 * 5 / 10))), 0, 2)
                    SQL2 += ",H11804 =  " & cm.Round(If(dr("tb2_入力フラグ") = 1, dr("tb2_H11804"), If(W_H04104 = 1, W_H11104 * 7 / 10, If(W_H04104 = 2, W_H11104 * 6 / 10, W_H11104 * 5 / 10))), 0, 2)
                    SQL2 += ",H11901 =  " & cm.Round(If(dr("tb2_入力フラグ") = 1, dr("tb2_H11901"), If(W_H04101 = 1, W_H11101 * 5 / 10, If(W_H04101 = 2, W_H11101 * 4 / 10, W_H11101 * 3 / 10))), 0, 2)
                    SQL2 += ",H11902 =  " & cm.Round(If(dr("tb2_入力フラグ") = 1, dr("tb2_H11902"), If(W_H04102 = 1, W_H11102 * 5 / 10, If(W_H04102 = 2, W_H11102 * 4 / 10, W_H11102 * 3 / 10))), 0, 2)
                    SQL2 += ",H11903 =  " & cm.Round(If(dr("tb2_入力フラグ") = 1, dr("tb2_H11903"), If(W_H04103 = 1, W_H11103 * 5 / 10, If(W_H04103 = 2, W_H11103 * 4 / 10, W_H11103 * 3 / 10))), 0, 2)
                    SQL2 += ",H11904 =  " & cm.Round(If(dr("tb2_入力フラグ") = 1, dr("tb2_H11904"), If(W_H04104 = 1, W_H11104 * 5 / 10, If(W_H04104 = 2, W_H11104 * 4 / 10, W_H11104 * 3 / 10))), 0, 2)
                    SQL2 += ",H12001 =  " & cm.Round(If(dr("tb2_入力フラグ") = 1, dr("tb2_H12001"), If(W_H04101 = 1, W_H11101 * 2 / 10, 0)), 0, 2)
                    SQL2 += ",H12002 =  " & cm.Round(If(dr("tb2_入力フラグ") = 1, dr("tb2_H12002"), If(W_H04102 = 1, W_H11102 * 2 / 10, 0)), 0, 2)
                    SQL2 += ",H12003 =  " & cm.Round(If(dr("tb2_入力フラグ") = 1, dr("tb2_H12003"), If(W_H04103 = 1, W_H11103 * 2 / 10, 0)), 0, 2)
                    SQL2 += ",H12004 =  " & cm.Round(If(dr("tb2_入力フラグ") = 1, dr("tb2_H12004"), If(W_H04104 = 1, W_H11104 * 2 / 10, 0)), 0, 2)
                    ' Matching on the tb2 primary key ties this update to the joined partner row
                    ' of the 様式24HF03 row updated just before.
                    SQL2 += " where PKSEQ = " & dr("tb2_PKSEQ") & ";"
                    db.ExecuteSql(SQL2)
                End While
            End If

            ' Reached only after every returned row has been processed without an exception.
            bln = True
            Return bln

        Catch ex As Exception
            ' Wraps any failure, whether from the query, a lookup, a conversion of a reader value
            ' or an UPDATE. The method name is prefixed to the message and the original is kept as
            ' the inner exception, so callers never get False.
            Throw New Exception("基024F3更 " & ex.Message, ex)
        Finally
            ' The null-conditional call covers the case where ExecuteSql2 threw before dr was
            ' assigned. The reader is disposed on both success and failure.
            dr?.Dispose()
        End Try

    End Function


End Class
