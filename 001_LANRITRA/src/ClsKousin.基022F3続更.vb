' Recomputes a block of derived amounts in 様式22HF3N and its companion table 様式22HF32N, either for
' one insurer or for every insurer selected in 保険者マスタ. One joined query pairs each 様式22HF3N row
' with the 様式22HF32N row that has the same 年度, 都道府県番号 and 保険者番号. For each pair, the code looks up
' four category codes from 様式22HF1N and then runs one UPDATE against each table. Each derived
' amount is a fixed share of a base amount, with the share chosen by the matching code. When the
' pair's 入力フラグ is 1, the stored values are instead written back through the same rounding. The
' year, prefecture and insurer come from the globals gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ and gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, and
' db and cm are used as they are found.
Option Explicit On

Imports System.Data.Odbc
Imports CHKIB.ClsYear
Imports CHKIB.ClsYukoSeigen
Imports CHKIB.ClsComFunc

Partial Public Class ClsKousin

    ''' <summary>
    ''' gikbn1 sets the scope: 0 limits the work to the insurer in gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, 1 takes every
    ''' insurer whose 保険者マスタ row has SEL = 1, and any other value matches no rows. Returns True once
    ''' all matched rows are processed, including when there are none. A failure is rethrown rather
    ''' than reported as False.
    ''' </summary>
    Public Function 基022F3続更(ByVal gikbn1 As Integer) As Boolean
        ' Declared before the Try so the Finally block can see it; it stays Nothing if the query
        ' call itself throws.
        Dim dr As OdbcDataReader = Nothing  'DataReader
        Dim fl As Boolean = False           'return用

        Dim sql As String = ""
        ' Every column is aliased with a tb1_ or tb2_ prefix because both tables share names such
        ' as PKSEQ. The reader below fetches values by these aliases, so renaming an alias here
        ' needs the matching change in every dr.Item call.
        sql = "select "
        sql += " tb1.PKSEQ as tb1_PKSEQ"
        sql += ",tb2.PKSEQ as tb2_PKSEQ"
        sql += ",tb1.年度 as tb1_年度"
        sql += ",tb1.都道府県番号 as tb1_都道府県番号"
        sql += ",tb1.保険者番号 as tb1_保険者番号"
        sql += ",tb1.H01001 as tb1_H01001"
        sql += ",tb1.H01002 as tb1_H01002"
        sql += ",tb1.H01003 as tb1_H01003"
        sql += ",tb1.H01004 as tb1_H01004"
        sql += ",tb1.H07101 as tb1_H07101"
        sql += ",tb1.H07102 as tb1_H07102"
        sql += ",tb1.H07103 as tb1_H07103"
        sql += ",tb1.H07104 as tb1_H07104"
        sql += ",tb1.H07801 as tb1_H07801"
        sql += ",tb1.H07802 as tb1_H07802"
        sql += ",tb1.H07803 as tb1_H07803"
        sql += ",tb1.H07804 as tb1_H07804"
        sql += ",tb1.H07901 as tb1_H07901"
        sql += ",tb1.H07902 as tb1_H07902"
        sql += ",tb1.H07903 as tb1_H07903"
        sql += ",tb1.H07904 as tb1_H07904"
        sql += ",tb1.H08001 as tb1_H08001"
        sql += ",tb1.H08002 as tb1_H08002"
        sql += ",tb1.H08003 as tb1_H08003"
        sql += ",tb1.H08004 as tb1_H08004"
        sql += ",tb1.H08101 as tb1_H08101"
        sql += ",tb1.H08102 as tb1_H08102"
        sql += ",tb1.H08103 as tb1_H08103"
        sql += ",tb1.H08104 as tb1_H08104"
        sql += ",tb1.H08801 as tb1_H08801"
        sql += ",tb1.H08802 as tb1_H08802"
        sql += ",tb1.H08803 as tb1_H08803"
        sql += ",tb1.H08804 as tb1_H08804"
        sql += ",tb1.H08901 as tb1_H08901"
        sql += ",tb1.H08902 as tb1_H08902"
        sql += ",tb1.H08903 as tb1_H08903"
        sql += ",tb1.H08904 as tb1_H08904"
        sql += ",tb1.H09001 as tb1_H09001"
        sql += ",tb1.H09002 as tb1_H09002"
        sql += ",tb1.H09003 as tb1_H09003"
        sql += ",tb1.H09004 as tb1_H09004"
        sql += ",tb1.省令8条 as tb1_省令8条"
        ' 入力フラグ comes from the companion row but governs both updates: when it is 1, every derived
        ' column in both tables is rewritten from its own current value instead of being
        ' recalculated.
        sql += ",tb2.入力フラグ as tb2_入力フラグ"
        sql += ",tb2.H09101 as tb2_H09101"
        sql += ",tb2.H09102 as tb2_H09102"
        sql += ",tb2.H09103 as tb2_H09103"
        sql += ",tb2.H09104 as tb2_H09104"
        sql += ",tb2.H09801 as tb2_H09801"
        sql += ",tb2.H09802 as tb2_H09802"
        sql += ",tb2.H09803 as tb2_H09803"
        sql += ",tb2.H09804 as tb2_H09804"
        sql += ",tb2.H09901 as tb2_H09901"
        sql += ",tb2.H09902 as tb2_H09902"
        sql += ",tb2.H09903 as tb2_H09903"
        sql += ",tb2.H09904 as tb2_H09904"
        sql += ",tb2.H10001 as tb2_H10001"
        sql += ",tb2.H10002 as tb2_H10002"
        sql += ",tb2.H10003 as tb2_H10003"
        sql += ",tb2.H10004 as tb2_H10004"
        sql += ",tb2.H10101 as tb2_H10101"
        sql += ",tb2.H10102 as tb2_H10102"
        sql += ",tb2.H10103 as tb2_H10103"
        sql += ",tb2.H10104 as tb2_H10104"
        sql += ",tb2.H10801 as tb2_H10801"
        sql += ",tb2.H10802 as tb2_H10802"
        sql += ",tb2.H10803 as tb2_H10803"
        sql += ",tb2.H10804 as tb2_H10804"
        sql += ",tb2.H10901 as tb2_H10901"
        sql += ",tb2.H10902 as tb2_H10902"
        sql += ",tb2.H10903 as tb2_H10903"
        sql += ",tb2.H10904 as tb2_H10904"
        sql += ",tb2.H11001 as tb2_H11001"
        sql += ",tb2.H11002 as tb2_H11002"
        sql += ",tb2.H11003 as tb2_H11003"
        sql += ",tb2.H11004 as tb2_H11004"
        sql += " from 様式22HF3N as tb1"

        '保険者
        sql += " inner join 様式22HF32N as tb2 on tb1.年度 =  tb2.年度 and tb1.都道府県番号 =  tb2.都道府県番号 and tb1.保険者番号 =  tb2.保険者番号"
        ' The year is quoted with embedded quotes doubled, while the prefecture and insurer
        ' numbers are inserted as bare numbers. gikbn1 is written into the SQL text, so only one
        ' side of the OR can be true. With 0 the filter is the single insurer; with 1 the subquery
        ' must return SEL = 1 for that prefecture and insurer.
        sql += "  where tb1.年度 =  '" & Replace(gﾈﾝﾄﾞ, "'", "''") & "' " & _
"" & " and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " " & _
" and  (( " & gikbn1.ToString & " = 0  and  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ")" & _
"  or  ( " & gikbn1.ToString & "= 1  and  " & _
" (select SEL from 保険者マスタ where  TCD = tb1.都道府県番号  and  HCD = tb1.保険者番号)  = 1)) "

        Try

            dr = db.ExecuteSql2(sql)
            ' With no matching pairs, the loop is skipped and the method still reports success.
            If dr.HasRows Then
                Do While (dr.Read())
                    ' These three keys identify the current pair and are reused in every lookup
                    ' filter below, so each lookup reads data for the same year, prefecture and
                    ' insurer.
                    Dim work_年度 As Date = dr.Item("tb1_年度")
                    Dim work_都道府県 As Decimal = dr.Item("tb1_都道府県番号")
                    Dim work_保険者 As Decimal = dr.Item("tb1_保険者番号")

                    ' n1 to n4 are category codes for the four sub-columns ending in 01 to 04, and
                    ' each derived column uses the code with the same suffix. Codes 1 and 2 select
                    ' the higher shares; any other value, including 0, falls through to the lowest
                    ' share.
                    Dim n1 As Decimal = Refer2("様式22HF1N", "H04101", "年度 = '" & work_年度 & "' And 都道府県番号 = " & work_都道府県 & " And 保険者番号 = " & work_保険者, "")
                    Dim n2 As Decimal = Refer2("様式22HF1N", "H04102", "年度 = '" & work_年度 & "' And 都道府県番号 = " & work_都道府県 & " And 保険者番号 = " & work_保険者, "")
                    Dim n3 As Decimal = Refer2("様式22HF1N", "H04103", "年度 = '" & work_年度 & "' And 都道府県番号 = " & work_都道府県 & " And 保険者番号 = " & work_保険者, "")
                    Dim n4 As Decimal = Refer2("様式22HF1N", "H04104", "年度 = '" & work_年度 & "' And 都道府県番号 = " & work_都道府県 & " And 保険者番号 = " & work_保険者, "")

                    ' First base group in 様式22HF3N; H07801, H07901 and H08001 with their suffixes
                    ' are derived from these.
                    Dim H07101 As Decimal = dr.Item("tb1_H07101")
                    Dim H07102 As Decimal = dr.Item("tb1_H07102")
                    Dim H07103 As Decimal = dr.Item("tb1_H07103")
                    Dim H07104 As Decimal = dr.Item("tb1_H07104")

                    ' Second base group in 様式22HF3N; it drives H08801 through H09004 with the same
                    ' share scheme as the first group.
                    Dim H08101 As Decimal = dr.Item("tb1_H08101") '退職
                    Dim H08102 As Decimal = dr.Item("tb1_H08102") '退職
                    Dim H08103 As Decimal = dr.Item("tb1_H08103") '退職
                    Dim H08104 As Decimal = dr.Item("tb1_H08104") '退職

                    ' Base amounts from the companion table: H09101 to H09104 drive H09801 to
                    ' H10004, and H10101 to H10104 drive H10801 to H11004.
                    Dim H09101 As Decimal = dr.Item("tb2_H09101")
                    Dim H09102 As Decimal = dr.Item("tb2_H09102")
                    Dim H09103 As Decimal = dr.Item("tb2_H09103")
                    Dim H09104 As Decimal = dr.Item("tb2_H09104")
                    Dim H10101 As Decimal = dr.Item("tb2_H10101")
                    Dim H10102 As Decimal = dr.Item("tb2_H10102")
                    Dim H10103 As Decimal = dr.Item("tb2_H10103")
                    Dim H10104 As Decimal = dr.Item("tb2_H10104")

                    ' The 様式22HF3N row is updated first. Every value comes from the reader row
                    ' fetched before either update, so neither UPDATE depends on the result of the
                    ' other.
                    sql = "UPDATE 様式22HF3N SET "
                    ' H01001 to H01004 are copied as text from the matching 様式22HF2N row. Quotes
                    ' are doubled so each value stays inside its SQL literal.
                    sql += " H01001 =  '" & Replace(Refer("様式22HF2N", "H01001", "年度 = '" & work_年度 & "' And 都道府県番号 = " & work_都道府県 & " And 保険者番号 = " & work_保険者, ""), "'", "''") & "'"
                    sql += ",H01002 =  '" & Replace(Refer("様式22HF2N", "H01002", "年度 = '" & work_年度 & "' And 都道府県番号 = " & work_都道府県 & " And 保険者番号 = " & work_保険者, ""), "'", "''") & "'"
                    sql += ",H01003 =  '" & Replace(Refer("様式22HF2N", "H01003", "年度 = '" & work_年度 & "' And 都道府県番号 = " & work_都道府県 & " And 保険者番号 = " & work_保険者, ""), "'", "''") & "'"
                    sql += ",H01004 =  '" & Replace(Refer("様式22HF2N", "H01004", "年度 = '" & work_年度 & "' And 都道府県番号 = " & work_都道府県 & " And 保険者番号 = " & work_保険者, ""), "'", "''") & "'"

                    ' The share depends on the code: with n1 = 1 and H07101 = 100 the result is
                    ' 70, with n1 = 2 it is 60, and otherwise 50. The chosen value passes through
                    ' cm.Round with arguments 0 and 2 before it is concatenated into the SQL text.
                    sql += ",H07801 =  " & cm.Round(If(dr.Item("tb2_入力フラグ") = 1, dr.Item("tb1_H07801"), If(n1 = 1, H07101 * 7 / 10, If(n1 = 2, H07101 * 6 / 10, H07101 * 5 / 10))), 0, 2)
                    sql += ",H07802 =  " & cm.Round(If(dr.Item("tb2_入力フラグ") = 1, dr.Item("tb1_H07802"), If(n2 = 1, H07102 * 7 / 10, If(n2 = 2, H07102 * 6 / 10, H07102 * 5 / 10))), 0, 2)
                    sql += ",H07803 =  " & cm.Round(If(dr.Item("tb2_入力フラグ") = 1, dr.Item("tb1_H07803"), If(n3 = 1, H07103 * 7 / 10, If(n3 = 2, H07103 * 6 / 10, H07103 * 5 / 10))), 0, 2)
                    sql += ",H07804 =  " & cm.Round(If(dr.Item("tb2_入力フラグ") = 1, dr.Item("tb1_H07804"), If(n4 = 1, H07104 * 7 / 10, If(n4 = 2, H07104 * 6 / 10, H07104 * 5 / 10))), 0, 2)

                    ' Same pattern with lower shares: for H07101 = 100, the result is 50, 40 or 30
                    ' for code 1, code 2 or any other code.
                    sql += ",H07901 =  " & cm.Round(If(dr.Item("tb2_入力フラグ") = 1, dr.Item("tb1_H07901"), If(n1 = 1, H07101 * 5 / 10, If(n1 = 2, H07101 * 4 / 10, H07101 * 3 / 10))), 0, 2)
                    sql += ",H07902 =  " & cm.Round(If(dr.Item("tb2_入力フラグ") = 1, dr.Item("tb1_H07902"), If(n2 = 1, H07102 * 5 / 10, If(n2 = 2, H07102 * 4 / 10, H07102 * 3 / 10))), 0, 2)
                    sql += ",H07903 =  " & cm.Round(If(dr.Item("tb2_入力フラグ") = 1, dr.Item("tb1_H07903"), If(n3 = 1, H07103 * 5 / 10, If(n3 = 2, H07103 * 4 / 10, H07103 * 3 / 10))), 0, 2)
                    sql += ",H07904 =  " & cm.Round(If(dr.Item("tb2_入力フラグ") = 1, dr.Item("tb1_H07904"), If(n4 = 1, H07104 * 5 / 10, If(n4 = 2, H07104 * 4 / 10, H07104 * 3 / 10))), 0, 2)

                    ' This third share exists only for code 1; codes 2 and other give 0. So code 1
                    ' splits a base of 100 into 70, 50 and 20 across the three columns, and code 2
                    ' into 60, 40 and 0.
                    sql += ",H08001 =  " & cm.Round(If(dr.Item("tb2_入力フラグ") = 1, dr.Item("tb1_H08001"), If(n1 = 1, H07101 * 2 / 10, 0)), 0, 2)
                    sql += ",H08002 =  " & cm.Round(If(dr.Item("tb2_入力フラグ") = 1, dr.Item("tb1_H08002"), If(n2 = 1, H07102 * 2 / 10, 0)), 0, 2)
                    sql += ",H08003 =  " & cm.Round(If(dr.Item("tb2_入力フラグ") = 1, dr.Item("tb1_H08003"), If(n3 = 1, H07103 * 2 / 10, 0)), 0, 2)
                    sql += ",H08004 =  " & cm.Round(If(dr.Item("tb2_入力フラグ") = 1, dr.Item("tb1_H08004"), If(n4 = 1, H07104 * 2 / 10, 0)), 0, 2)


                    ' The 退職 group repeats the three-share scheme on H08101 to H08104. For
                    ' example, with n2 = 2 and H08102 = 200, H08802 becomes 120, H08902 becomes 80
                    ' and H09002 becomes 0.
                    sql += ",H08801 =  " & cm.Round(If(dr.Item("tb2_入力フラグ") = 1, dr.Item("tb1_H08801"), If(n1 = 1, H08101 * 7 / 10, If(n1 = 2, H08101 * 6 / 10, H08101 * 5 / 10))), 0, 2)
                    sql += ",H08802 =  " & cm.Round(If(dr.Item("tb2_入力フラグ") = 1, dr.Item("tb1_H08802"), If(n2 = 1, H08102 * 7 / 10, If(n2 = 2, H08102 * 6 / 10, H08102 * 5 / 10))), 0, 2)
                    sql += ",H08803 =  " & cm.Round(If(dr.Item("tb2_入力フラグ") = 1, dr.Item("tb1_H08803"), If(n3 = 1, H08103 * 7 / 10, If(n3 = 2, H08103 * 6 / 10, H08103 * 5 / 10))), 0, 2)
                    sql += ",H08804 =  " & cm.Round(If(dr.Item("tb2_入力フラグ") = 1, dr.Item("tb1_H08804"), If(n4 = 1, H08104 * 7 / 10, If(n4 = 2, H08104 * 6 / 10, H08104 * 5 / 10))), 0, 2)

                    sql += ",H08901 =  " & cm.Round(If(dr.Item("tb2_入力フラグ") = 1, dr.Item("tb1_H08901"), If(n1 = 1, H08101 * 5 / 10, If(n1 = 2, H08101 * 4 / 10, H08101 * 3 / 10))), 0, 2)
                    sql += ",H08902 =  " & cm.Round(If(dr.Item("tb2_入力フラグ") = 1, dr.Item("tb1_H08902"), If(n2 = 1, H08102 * 5 / 10, If(n2 = 2, H08102 * 4 / 10, H08102 * 3 / 10))), 0, 2)
                    sql += ",H08903 =  " & cm.Round(If(dr.Item("tb2_入力フラグ") = 1, dr.Item("tb1_H08903"), If(n3 = 1, H08103 * 5 / 10, If(n3 = 2, H08103 * 4 / 10, H08103 * 3 / 10))), 0, 2)
                    sql += ",H08904 =  " & cm.Round(If(dr.Item("tb2_入力フラグ") = 1, dr.Item("tb1_H08904"), If(n4 = 1, H08104 * 5 / 10, If(n4 = 2, H08104 * 4 / 10, H08104 * 3 / 10))), 0, 2)

                    sql += ",H09001 =  " & cm.Round(If(dr.Item("tb2_入力フラグ") = 1, dr.Item("tb1_H09001"), If(n1 = 1, H08101 * 2 / 10, 0)), 0, 2)
                    sql += ",H09002 =  " & cm.Round(If(dr.Item("tb2_入力フラグ") = 1, dr.Item("tb1_H09002"), If(n2 = 1, H08102 * 2 / 10, 0)), 0, 2)
                    sql += ",H09003 =  " & cm.Round(If(dr.Item("tb2_入力フラグ") = 1, dr.Item("tb1_H09003"), If(n3 = 1, H08103 * 2 / 10, 0)), 0, 2)
                    sql += ",H09004 =  " & cm.Round(If(dr.Item("tb2_入力フラグ") = 1, dr.Item("tb1_H09004"), If(n4 = 1, H08104 * 2 / 10, 0)), 0, 2)

                    ' 省令8条 is copied as text from the 基盤 column of 算定省令, which is keyed by NENDO,
                    ' TCD and HCD instead of the column names used in the form tables.
                    sql += ",省令8条 =  '" & Replace(Refer("算定省令", "基盤", "NENDO = '" & work_年度 & "' And TCD = " & work_都道府県 & " And HCD = " & work_保険者, ""), "'", "''") & "'"

                    ' tb1_PKSEQ from the join targets exactly the 様式22HF3N row of the current
                    ' pair.
                    sql += " where PKSEQ = " & dr.Item("tb1_PKSEQ") & ";"


                    db.ExecuteSql(sql)

                    ' The companion row is updated second, with the same code-based shares. When
                    ' 入力フラグ is 1, its derived columns are kept just like those in 様式22HF3N.
                    sql = "UPDATE 様式22HF32N SET "
                    ' Example: with n3 = 1 and H09103 = 50, H09803 becomes 35, H09903 becomes 25
                    ' and H10003 becomes 10.
                    sql += " H09801 =  " & cm.Round(If(dr.Item("tb2_入力フラグ") = 1, dr.Item("tb2_H09801"), If(n1 = 1, H09101 * 7 / 10, If(n1 = 2, H09101 * 6 / 10, H09101 * 5 / 10))), 0, 2)
                    sql += ",H09802 =  " & cm.Round(If(dr.Item("tb2_入力フラグ") = 1, dr.Item("tb2_H09802"), If(n2 = 1, H09102 * 7 / 10, If(n2 = 2, H09102 * 6 / 10, H09102 * 5 / 10))), 0, 2)
                    sql += ",H09803 =  " & cm.Round(If(dr.Item("tb2_入力フラグ") = 1, dr.Item("tb2_H09803"), If(n3 = 1, H09103 * 7 / 10, If(n3 = 2, H09103 * 6 / 10, H09103 * 5 / 10))), 0, 2)
                    sql += ",H09804 =  " & cm.Round(If(dr.Item("tb2_入力フラグ") = 1, dr.Item("tb2_H09804"), If(n4 = 1, H09104 * 7 / 10, If(n4 = 2, H09104 * 6 / 10, H09104 * 5 / 10))), 0, 2)

                    sql += ",H09901 =  " & cm.Round(If(dr.Item("tb2_入力フラグ") = 1, dr.Item("tb2_H09901"), If(n1 = 1, H09101 * 5 / 10, If(n1 = 2, H09101 * 4 / 10, H09101 * 3 / 10))), 0, 2)
                    sql += ",H09902 =  " & cm.Round(If(dr.Item("tb2_入力フラグ") = 1, dr.Item("tb2_H09902"), If(n2 = 1, H09102 * 5 / 10, If(n2 = 2, H09102 * 4 / 10, H09102 * 3 / 10))), 0, 2)
                    sql += ",H09903 =  " & cm.Round(If(dr.Item("tb2_入力フラグ") = 1, dr.Item("tb2_H09903"), If(n3 = 1, H09103 * 5 / 10, If(n3 = 2, H09103 * 4 / 10, H09103 * 3 / 10))), 0, 2)
                    sql += ",H09904 =  " & cm.Round(If(dr.Item("tb2_入力フラグ") = 1, dr.Item("tb2_H09904"), If(n4 = 1, H09104 * 5 / 10, If(n4 = 2, H09104 * 4 / 10, H09104 * 3 / 10))), 0, 2)

                    ' As in the first table, a code other than 1 sets this third share to 0
                    ' whatever the base amount.
                    sql += ",H10001 =  " & cm.Round(If(dr.Item("tb2_入力フラグ") = 1, dr.Item("tb2_H10001"), If(n1 = 1, H09101 * 2 / 10, 0)), 0, 2)
                    sql += ",H10002 =  " & cm.Round(If(dr.Item("tb2_入力フラグ") = 1, dr.Item("tb2_H10002"), If(n2 = 1, H09102 * 2 / 10, 0)), 0, 2)
                    sql += ",H10003 =  " & cm.Round(If(dr.Item("tb2_入力フラグ") = 1, dr.Item("tb2_H10003"), If(n3 = 1, H09103 * 2 / 10, 0)), 0, 2)
                    sql += ",H10004 =  " & cm.Round(If(dr.Item("tb2_入力フラグ") = 1, dr.Item("tb2_H10004"), If(n4 = 1, H09104 * 2 / 10, 0)), 0, 2)


                    ' The H10101 group uses the identical shares. For example, with n4 = 3 and
                    ' H10104 = 40, H10804 becomes 20, H10904 becomes 12 and H11004 becomes 0.
                    sql += ",H10801 =  " & cm.Round(If(dr.Item("tb2_入力フラグ") = 1, dr.Item("tb2_H10801"), If(n1 = 1, H10101 * 7 / 10, If(n1 = 2, H10101 * 6 / 10, H10101 * 5 / 10))), 0, 2)
                    sql += ",H10802 =  " & cm.Round(If(dr.Item("tb2_入力フラグ") = 1, dr.Item("tb2_H10802"), If(n2 = 1, H10102 * 7 / 10, If(n2 = 2, H10102 * 6 / 10, H10102 * 5 / 10))), 0, 2)
                    sql += ",H10803 =  " & cm.Round(If(dr.Item("tb2_入力フラグ") = 1, dr.Item("tb2_H10803"), If(n3 = 1, H10103 * 7 / 10, If(n3 = 2, H10103 * 6 / 10, H10103 * 5 / 10))), 0, 2)
                    sql += ",H10804 =  " & cm.Round(If(dr.Item("tb2_入力フラグ") = 1, dr.Item("tb2_H10804"), If(n4 = 1, H10104 * 7 / 10, If(n4 = 2, H10104 * 6 / 10, H10104 * 5 / 10))), 0, 2)

                    sql += ",H10901 =  " & cm.Round(If(dr.Item("tb2_入力フラグ") = 1, dr.Item("tb2_H10901"), If(n1 = 1, H10101 * 5 / 10, If(n1 = 2, H10101 * 4 / 10, H10101 * 3 / 10))), 0, 2)
                    sql += ",H10902 =  " & cm.Round(If(dr.Item("tb2_入力フラグ") = 1, dr.Item("tb2_H10902"), If(n2 = 1, H10102 * 5 / 10, If(n2 = 2, H10102 * 4 / 10, H10102 * 3 / 10))), 0, 2)
                    sql += ",H10903 =  " & cm.Round(If(dr.Item("tb2_入力フラグ") = 1, dr.Item("tb2_H10903"), If(n3 = 1, H10103 * 5 / 10, If(n3 = 2, H10103 * 4 / 10, H10103 * 3 / 10))), 0, 2)
                    sql += ",H10904 =  " & cm.Round(If(dr.Item("tb2_入力フラグ") = 1, dr.Item("tb2_H10904"), If(n4 = 1, H10104 * 5 / 10, If(n4 = 2, H10104 * 4 / 10, H10104 * 3 / 10))), 0, 2)

                    sql += ",H11001 =  " & cm.Round(If(dr.Item("tb2_入力フラグ") = 1, dr.Item("tb2_H11001"), If(n1 = 1, H10101 * 2 / 10, 0)), 0, 2)
                    sql += ",H11002 =  " & cm.Round(If(dr.Item("tb2_入力フラグ") = 1, dr.Item("tb2_H11002"), If(n2 = 1, H10102 * 2 / 10, 0)), 0, 2)
                    sql += ",H11003 =  " & cm.Round(If(dr.Item("tb2_入力フラグ") = 1, dr.Item("tb2_H11003"), If(n3 = 1, H10103 * 2 / 10, 0)), 0, 2)
                    sql += ",H11004 =  " & cm.Round(If(dr.Item("tb2_入力フラグ") = 1, dr.Item("tb2_H11004"), If(n4 = 1, H10104 * 2 / 10, 0)), 0, 2)

                    ' tb2_PKSEQ targets the companion row matched by the join, not the 様式22HF3N
                    ' row.
                    sql += " where PKSEQ = " & dr.Item("tb2_PKSEQ") & ";"


                    ' Both updates for the current pair are issued before the next Read advances
                    ' the reader to another pair.
                    db.ExecuteSql(sql)

                Loop
            End If


            ' Reached only when the loop ends without an exception, whether or not any rows
            ' matched.
            fl = True

        Catch ex As Exception
            ' Prefixes the method name to the message and keeps the original as the inner
            ' exception, so callers see a failure as an exception and never as a False result.
            Throw New Exception("基022F3続更 " & ex.Message, ex)
        Finally
            ' Runs on every exit path. dr is Nothing here only when ExecuteSql2 failed before
            ' returning a reader.
            If dr IsNot Nothing Then
                dr.Dispose()
            End If
        End Try
        'Return
        Return fl

    End Function

End Class
