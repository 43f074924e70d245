Option Strict Off

Imports System.Web.UI
Imports Microsoft.VisualBasic

Partial Public Class ClsKousin

#Region "最終行に追加"

#Region "様式2-2-HF3"

    ''' <summary>
    ''' 様式2-2-HF3 更新
    ''' </summary>
    Public Function 基022F3更(ByVal gikbn1 As Integer) As Boolean

        ' ret only becomes True after the loop finishes, and the Catch block always rethrows, so a
        ' caller either gets True back or receives an exception; False is never returned.
        Dim ret As Boolean = False

        ' Starting at Nothing lets the Finally block tell whether ExecuteSql2 produced a reader
        ' before something failed.
        Dim dbReader As System.Data.Odbc.OdbcDataReader = Nothing

        ' sSql holds the SELECT first; then, for each row, it is reassigned twice, once to the
        ' 様式22HF3 UPDATE and once to the 様式22HF32 UPDATE.
        Dim sSql As String

        sSql = "select "
        ' Both tables have a PKSEQ column, so the tb1_ and tb2_ aliases keep them apart. The loop
        ' reads every value by its prefixed alias, so renaming an alias here means changing the
        ' matching dbReader lookup below.
        sSql &= " tb1.PKSEQ as tb1_PKSEQ"
        sSql &= ",tb2.PKSEQ as tb2_PKSEQ"
        sSql &= ",tb1.年度 as tb1_年度"
        sSql &= ",tb1.都道府県番号 as tb1_都道府県番号"
        sSql &= ",tb1.保険者番号 as tb1_保険者番号"
        '⑥
        sSql &= ",tb1.H01001 as tb1_H01001"
        sSql &= ",tb1.H01002 as tb1_H01002"
        sSql &= ",tb1.H01003 as tb1_H01003"
        sSql &= ",tb1.H01004 as tb1_H01004"
        '⑦
        sSql &= ",tb1.H07101 as tb1_H07101"
        sSql &= ",tb1.H07102 as tb1_H07102"
        sSql &= ",tb1.H07103 as tb1_H07103"
        sSql &= ",tb1.H07104 as tb1_H07104"
        sSql &= ",tb1.H07801 as tb1_H07801"
        sSql &= ",tb1.H07802 as tb1_H07802"
        sSql &= ",tb1.H07803 as tb1_H07803"
        sSql &= ",tb1.H07804 as tb1_H07804"
        sSql &= ",tb1.H07901 as tb1_H07901"
        sSql &= ",tb1.H07902 as tb1_H07902"
        sSql &= ",tb1.H07903 as tb1_H07903"
        sSql &= ",tb1.H07904 as tb1_H07904"
        '⑧
        sSql &= ",tb1.H08001 as tb1_H08001"
        sSql &= ",tb1.H08002 as tb1_H08002"
        sSql &= ",tb1.H08003 as tb1_H08003"
        sSql &= ",tb1.H08004 as tb1_H08004"
        sSql &= ",tb1.H08101 as tb1_H08101"
        sSql &= ",tb1.H08102 as tb1_H08102"
        sSql &= ",tb1.H08103 as tb1_H08103"
        sSql &= ",tb1.H08104 as tb1_H08104"
        sSql &= ",tb1.H08801 as tb1_H08801"
        sSql &= ",tb1.H08802 as tb1_H08802"
        sSql &= ",tb1.H08803 as tb1_H08803"
        sSql &= ",tb1.H08804 as tb1_H08804"
        sSql &= ",tb1.H08901 as tb1_H08901"
        sSql &= ",tb1.H08902 as tb1_H08902"
        sSql &= ",tb1.H08903 as tb1_H08903"
        sSql &= ",tb1.H08904 as tb1_H08904"
        sSql &= ",tb1.H09001 as tb1_H09001"
        sSql &= ",tb1.H09002 as tb1_H09002"
        sSql &= ",tb1.H09003 as tb1_H09003"
        sSql &= ",tb1.H09004 as tb1_H09004"
        '⑨
        sSql &= ",tb1.省令8条 as tb1_省令8条"

        ' 入力フラグ comes only from 様式22HF32, yet when it is 1 it freezes the split columns of both
        ' tables: each is rewritten with its own stored value, still passed through cm.Round,
        ' instead of being recalculated.
        sSql &= ",tb2.入力フラグ as tb2_入力フラグ"
        '⑧
        sSql &= ",tb2.H09101 as tb2_H09101"
        sSql &= ",tb2.H09102 as tb2_H09102"
        sSql &= ",tb2.H09103 as tb2_H09103"
        sSql &= ",tb2.H09104 as tb2_H09104"
        sSql &= ",tb2.H09801 as tb2_H09801"
        sSql &= ",tb2.H09802 as tb2_H09802"
        sSql &= ",tb2.H09803 as tb2_H09803"
        sSql &= ",tb2.H09804 as tb2_H09804"
        sSql &= ",tb2.H09901 as tb2_H09901"
        sSql &= ",tb2.H09902 as tb2_H09902"
        sSql &= ",tb2.H09903 as tb2_H09903"
        sSql &= ",tb2.H09904 as tb2_H09904"
        sSql &= ",tb2.H10001 as tb2_H10001"
        sSql &= ",tb2.H10002 as tb2_H10002"
        sSql &= ",tb2.H10003 as tb2_H10003"
        sSql &= ",tb2.H10004 as tb2_H10004"
        sSql &= ",tb2.H10101 as tb2_H10101"
        sSql &= ",tb2.H10102 as tb2_H10102"
        sSql &= ",tb2.H10103 as tb2_H10103"
        sSql &= ",tb2.H10104 as tb2_H10104"
        sSql &= ",tb2.H10801 as tb2_H10801"
        sSql &= ",tb2.H10802 as tb2_H10802"
        sSql &= ",tb2.H10803 as tb2_H10803"
        sSql &= ",tb2.H10804 as tb2_H10804"
        sSql &= ",tb2.H10901 as tb2_H10901"
        sSql &= ",tb2.H10902 as tb2_H10902"
        sSql &= ",tb2.H10903 as tb2_H10903"
        sSql &= ",tb2.H10904 as tb2_H10904"
        sSql &= ",tb2.H11001 as tb2_H11001"
        sSql &= ",tb2.H11002 as tb2_H11002"
        sSql &= ",tb2.H11003 as tb2_H11003"
        sSql &= ",tb2.H11004 as tb2_H11004"
        sSql &= " from 様式22HF3 as tb1"
        ' The inner join means an insurer missing from either 様式22HF3 or 様式22HF32 is skipped, and
        ' no row is created in either table here.
        sSql &= " inner join 様式22HF32 as tb2 on tb1.年度 =  tb2.年度 and tb1.都道府県番号 =  tb2.都道府県番号 and tb1.保険者番号 =  tb2.保険者番号"
        ' gikbn1 = 0 limits the run to the current insurer gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, and gikbn1 = 1 takes
        ' every insurer of the prefecture whose 保険者マスタ row has SEL = 1. Any other value matches no
        ' row, and the method still returns True.
        sSql &= "  where tb1.年度 =  '" & Replace(gﾈﾝﾄﾞ, "'", "''") & "' " & " and " & " tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " " & " and " & " " & " (" & "( " & gikbn1.ToString & " = 0 " & " and " & " tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ")" & " or " & " ( " & gikbn1.ToString & "= 1 " & " and " & " " & " (select SEL from 保険者マスタ where " & " TCD = tb1.都道府県番号 " & " and " & " HCD = tb1.保険者番号) " & " = 1)) " & ""

        Try
            ' The query returns one row per insurer that exists in both tables. The UPDATE
            ' statements inside the loop are sent through db.ExecuteSql while this reader is still
            ' being read.
            dbReader = db.ExecuteSql2(sSql)

            ' When there are no rows, the loop is skipped and the method goes straight to setting
            ' ret.
            If dbReader.HasRows = True Then

                Do While dbReader.Read()
                    ' 年度 is read as a Date and concatenated into the Refer and Refer2 filters, so
                    ' its text form follows the current culture settings.
                    Dim nendo As Date = dbReader("tb1_年度")
                    ' tcd and hcd go into the Refer and Refer2 filters without quotes. For
                    ' example, tcd = 13 and hcd = 1001 give "都道府県番号 = 13 And 保険者番号 = 1001".
                    Dim tcd As Decimal = dbReader("tb1_都道府県番号")
                    Dim hcd As Decimal = dbReader("tb1_保険者番号")
                    ' These four 様式22HF1 values act as codes, one per column suffix 01 to 04, and
                    ' pick the ratio set for every split of that suffix below.
                    Dim カメラ入小児CT As Decimal = Refer2("様式22HF1", "H04101", "年度 = '" & nendo & "' And 都道府県番号 = " & tcd & " And 保険者番号 = " & hcd, "")
                    ' Each code applies only to its own column suffix: H04102 drives every xx02
                    ' split, H04103 every xx03 split, and H04104 every xx04 split, in both tables.
                    Dim カメラ入小児核医学 As Decimal = Refer2("様式22HF1", "H04102", "年度 = '" & nendo & "' And 都道府県番号 = " & tcd & " And 保険者番号 = " & hcd, "")
                    Dim カメラ入小児PET As Decimal = Refer2("様式22HF1", "H04103", "年度 = '" & nendo & "' And 都道府県番号 = " & tcd & " And 保険者番号 = " & hcd, "")
                    Dim カメラ入小児PET_CT As Decimal = Refer2("様式22HF1", "H04104", "年度 = '" & nendo & "' And 都道府県番号 = " & tcd & " And 保険者番号 = " & hcd, "")

                    ' The bases H071xx and H081xx, and H091xx and H101xx in 様式22HF32, are read but
                    ' never written here. Rerunning therefore gives the same splits while the
                    ' bases and codes are unchanged. A NULL in any of them fails the Decimal
                    ' conversion and aborts the run.
                    Dim tb1_H07101 As Decimal = dbReader("tb1_H07101")
                    Dim tb1_H07102 As Decimal = dbReader("tb1_H07102")
                    Dim tb1_H07103 As Decimal = dbReader("tb1_H07103")
                    Dim tb1_H07104 As Decimal = dbReader("tb1_H07104")
                    ' The same split rules used on H071xx are applied to these H081xx bases in the
                    ' H088xx to H090xx block.
                    Dim tb1_H08101 As Decimal = dbReader("tb1_H08101")
                    Dim tb1_H08102 As Decimal = dbReader("tb1_H08102")
                    Dim tb1_H08103 As Decimal = dbReader("tb1_H08103")
                    Dim tb1_H08104 As Decimal = dbReader("tb1_H08104")
                    ' H091xx feed H098xx, H099xx and H100xx in 様式22HF32, and H101xx feed H108xx,
                    ' H109xx and H110xx.
                    Dim tb2_H09101 As Decimal = dbReader("tb2_H09101")
                    Dim tb2_H09102 As Decimal = dbReader("tb2_H09102")
                    Dim tb2_H09103 As Decimal = dbReader("tb2_H09103")
                    Dim tb2_H09104 As Decimal = dbReader("tb2_H09104")
                    Dim tb2_H10101 As Decimal = dbReader("tb2_H10101")
                    Dim tb2_H10102 As Decimal = dbReader("tb2_H10102")
                    Dim tb2_H10103 As Decimal = dbReader("tb2_H10103")
                    Dim tb2_H10104 As Decimal = dbReader("tb2_H10104")

                    ' A single UPDATE sets three kinds of values: text copied from 様式22HF2, split
                    ' amounts computed from the bases, and 省令8条 taken from 算定省令.
                    sSql = "UPDATE 様式22HF3 SET "
                    '⑥
                    sSql &= " H01001 =  '" & Replace(Refer("様式22HF2", "H01001", "年度 = '" & nendo & "' And 都道府県番号 = " & tcd & " And 保険者番号 = " & hcd, ""), "'", "''") & "'"
                    sSql &= ",H01002 =  '" & Replace(Refer("様式22HF2", "H01002", "年度 = '" & nendo & "' And 都道府県番号 = " & tcd & " And 保険者番号 = " & hcd, ""), "'", "''") & "'"
                    sSql &= ",H01003 =  '" & Replace(Refer("様式22HF2", "H01003", "年度 = '" & nendo & "' And 都道府県番号 = " & tcd & " And 保険者番号 = " & hcd, ""), "'", "''") & "'"
                    sSql &= ",H01004 =  '" & Replace(Refer("様式22HF2", "H01004", "年度 = '" & nendo & "' And 都道府県番号 = " & tcd & " And 保険者番号 = " & hcd, ""), "'", "''") & "'"
                    '⑦
                    sSql &= ",H07801 =  " & cm.Round(If(dbReader("tb2_入力フラグ") = 1, dbReader("tb1_H07801"), If(カメラ入小児CT = 1, tb1_H07101 * 7 / 10, If(カメラ入小児CT = 2, tb1_H07101 * 6 / 10, tb1_H07101 * 5 / 10))), 0, 2)
                    sSql &= ",H07802 =  " & cm.Round(If(dbReader("tb2_入力フラグ") = 1, dbReader("tb1_H07802"), If(カメラ入小児核医学 = 1, tb1_H07102 * 7 / 10, If(カメラ入小児核医学 = 2, tb1_H07102 * 6 / 10, tb1_H07102 * 5 / 10))), 0, 2)
                    sSql &= ",H07803 =  " & cm.Round(If(dbReader("tb2_入力フラグ") = 1, dbReader("tb1_H07803"), If(カメラ入小児PET = 1, tb1_H07103 * 7 / 10, If(カメラ入小児PET = 2, tb1_H07103 * 6 / 10, tb1_H07103 * 5 / 10))), 0, 2)
                    sSql &= ",H07804 =  " & cm.Round(If(dbReader("tb2_入力フラグ") = 1, dbReader("tb1_H07804"), If(カメラ入小児PET_CT = 1, tb1_H07104 * 7 / 10, If(カメラ入小児PET_CT = 2, tb1_H07104 * 6 / 10, tb1_H07104 * 5 / 10))), 0, 2)
                    ' H079xx uses the same code with 50%, 40% and 30%. With base 1000, code 1
                    ' gives 500, code 2 gives 400, and any other code gives 300.
                    sSql &= ",H07901 =  " & cm.Round(If(dbReader("tb2_入力フラグ") = 1, dbReader("tb1_H07901"), If(カメラ入小児CT = 1, tb1_H07101 * 5 / 10, If(カメラ入小児CT = 2, tb1_H07101 * 4 / 10, tb1_H07101 * 3 / 10))), 0, 2)
                    sSql &= ",H07902 =  " & cm.Round(If(dbReader("tb2_入力フラグ") = 1, dbReader("tb1_H07902"), If(カメラ入小児核医学 = 1, tb1_H07102 * 5 / 10, If(カメラ入小児核医学 = 2, tb1_H07102 * 4 / 10, tb1_H07102 * 3 / 10))), 0, 2)
                    sSql &= ",H07903 =  " & cm.Round(If(dbReader("tb2_入力フラグ") = 1, dbReader("tb1_H07903"), If(カメラ入小児PET = 1, tb1_H07103 * 5 / 10, If(カメラ入小児PET = 2, tb1_H07103 * 4 / 10, tb1_H07103 * 3 / 10))), 0, 2)
                    sSql &= ",H07904 =  " & cm.Round(If(dbReader("tb2_入力フラグ") = 1, dbReader("tb1_H07904"), If(カメラ入小児PET_CT = 1, tb1_H07104 * 5 / 10, If(カメラ入小児PET_CT = 2, tb1_H07104 * 4 / 10, tb1_H07104 * 3 / 10))), 0, 2)
                    '⑧
                    sSql &= ",H08001 =  " & cm.Round(If(dbReader("tb2_入力フラグ") = 1, dbReader("tb1_H08001"), If(カメラ入小児CT = 1, tb1_H07101 * 2 / 10, 0)), 0, 2)
                    sSql &= ",H08002 =  " & cm.Round(If(dbReader("tb2_入力フラグ") = 1, dbReader("tb1_H08002"), If(カメラ入小児核医学 = 1, tb1_H07102 * 2 / 10, 0)), 0, 2)
                    sSql &= ",H08003 =  " & cm.Round(If(dbReader("tb2_入力フラグ") = 1, dbReader("tb1_H08003"), If(カメラ入小児PET = 1, tb1_H07103 * 2 / 10, 0)), 0, 2)
                    sSql &= ",H08004 =  " & cm.Round(If(dbReader("tb2_入力フラグ") = 1, dbReader("tb1_H08004"), If(カメラ入小児PET_CT = 1, tb1_H07104 * 2 / 10, 0)), 0, 2)
                    ' The H088xx to H090xx block repeats the same ratios on the H081xx bases.
                    sSql &= ",H08801 =  " & cm.Round(If(dbReader("tb2_入力フラグ") = 1, dbReader("tb1_H08801"), If(カメラ入小児CT = 1, tb1_H08101 * 7 / 10, If(カメラ入小児CT = 2, tb1_H08101 * 6 / 10, tb1_H08101 * 5 / 10))), 0, 2)
                    sSql &= ",H08802 =  " & cm.Round(If(dbReader("tb2_入力フラグ") = 1, dbReader("tb1_H08802"), If(カメラ入小児核医学 = 1, tb1_H08102 * 7 / 10, If(カメラ入小児核医学 = 2, tb1_H08102 * 6 / 10, tb1_H08102 * 5 / 10))), 0, 2)
                    sSql &= ",H08803 =  " & cm.Round(If(dbReader("tb2_入力フラグ") = 1, dbReader("tb1_H08803"), If(カメラ入小児PET = 1, tb1_H08103 * 7 / 10, If(カメラ入小児PET = 2, tb1_H08103 * 6 / 10, tb1_H08103 * 5 / 10))), 0, 2)
                    sSql &= ",H08804 =  " & cm.Round(If(dbReader("tb2_入力フラグ") = 1, dbReader("tb1_H08804"), If(カメラ入小児PET_CT = 1, tb1_H08104 * 7 / 10, If(カメラ入小児PET_CT = 2, tb1_H08104 * 6 / 10, tb1_H08104 * 5 / 10))), 0, 2)
                    ' These are the 50/40/30% splits of the H081xx bases, using the same code for
                    ' each suffix as H079xx.
                    sSql &= ",H08901 =  " & cm.Round(If(dbReader("tb2_入力フラグ") = 1, dbReader("tb1_H08901"), If(カメラ入小児CT = 1, tb1_H08101 * 5 / 10, If(カメラ入小児CT = 2, tb1_H08101 * 4 / 10, tb1_H08101 * 3 / 10))), 0, 2)
                    sSql &= ",H08902 =  " & cm.Round(If(dbReader("tb2_入力フラグ") = 1, dbReader("tb1_H08902"), If(カメラ入小児核医学 = 1, tb1_H08102 * 5 / 10, If(カメラ入小児核医学 = 2, tb1_H08102 * 4 / 10, tb1_H08102 * 3 / 10))), 0, 2)
                    sSql &= ",H08903 =  " & cm.Round(If(dbReader("tb2_入力フラグ") = 1, dbReader("tb1_H08903"), If(カメラ入小児PET = 1, tb1_H08103 * 5 / 10, If(カメラ入小児PET = 2, tb1_H08103 * 4 / 10, tb1_H08103 * 3 / 10))), 0, 2)
                    sSql &= ",H08904 =  " & cm.Round(If(dbReader("tb2_入力フラグ") = 1, dbReader("tb1_H08904"), If(カメラ入小児PET_CT = 1, tb1_H08104 * 5 / 10, If(カメラ入小児PET_CT = 2, tb1_H08104 * 4 / 10, tb1_H08104 * 3 / 10))), 0, 2)
                    ' As with H080xx, these are 20% of the H081xx base when the code is 1 and 0
                    ' for every other code.
                    sSql &= ",H09001 =  " & cm.Round(If(dbReader("tb2_入力フラグ") = 1, dbReader("tb1_H09001"), If(カメラ入小児CT = 1, tb1_H08101 * 2 / 10, 0)), 0, 2)
                    sSql &= ",H09002 =  " & cm.Round(If(dbReader("tb2_入力フラグ") = 1, dbReader("tb1_H09002"), If(カメラ入小児核医学 = 1, tb1_H08102 * 2 / 10, 0)), 0, 2)
                    sSql &= ",H09003 =  " & cm.Round(If(dbReader("tb2_入力フラグ") = 1, dbReader("tb1_H09003"), If(カメラ入小児PET = 1, tb1_H08103 * 2 / 10, 0)), 0, 2)
                    sSql &= ",H09004 =  " & cm.Round(If(dbReader("tb2_入力フラグ") = 1, dbReader("tb1_H09004"), If(カメラ入小児PET_CT = 1, tb1_H08104 * 2 / 10, 0)), 0, 2)
                    '⑨
                    sSql &= ",省令8条 =  '" & Replace(Refer("算定省令", "基盤", "NENDO = '" & nendo & "' And TCD = " & tcd & " And HCD = " & hcd, ""), "'", "''") & "'"

                    ' Each statement is keyed by the PKSEQ of the joined row, not by 年度 and the
                    ' numbers.
                    sSql += " where PKSEQ = " & dbReader("tb1_PKSEQ") & ";"
                    ' Each UPDATE runs as soon as it is built. The method opens no transaction, so
                    ' a statement that succeeds stays in the database even if a later one fails.
                    db.ExecuteSql(sSql)

                    ' The two tables are updated by separate statements for each row, 様式22HF3
                    ' first.
                    sSql = "UPDATE 様式22HF32 SET "
                    '⑧
                    sSql &= " H09801 =  " & cm.Round(If(dbReader("tb2_入力フラグ") = 1, dbReader("tb2_H09801"), If(カメラ入小児CT = 1, tb2_H09101 * 7 / 10, If(カメラ入小児CT = 2, tb2_H09101 * 6 / 10, tb2_H09101 * 5 / 10))), 0, 2)
                    sSql &= ",H09802 =  " & cm.Round(If(dbReader("tb2_入力フラグ") = 1, dbReader("tb2_H09802"), If(カメラ入小児核医学 = 1, tb2_H09102 * 7 / 10, If(カメラ入小児核医学 = 2, tb2_H09102 * 6 / 10, tb2_H09102 * 5 / 10))), 0, 2)
                    sSql &= ",H09803 =  " & cm.Round(If(dbReader("tb2_入力フラグ") = 1, dbReader("tb2_H09803"), If(カメラ入小児PET = 1, tb2_H09103 * 7 / 10, If(カメラ入小児PET = 2, tb2_H09103 * 6 / 10, tb2_H09103 * 5 / 10))), 0, 2)
                    sSql &= ",H09804 =  " & cm.Round(If(dbReader("tb2_入力フラグ") = 1, dbReader("tb2_H09804"), If(カメラ入小児PET_CT = 1, tb2_H09104 * 7 / 10, If(カメラ入小児PET_CT = 2, tb2_H09104 * 6 / 10, tb2_H09104 * 5 / 10))), 0, 2)
                    ' These are the 50/40/30% splits of the H091xx bases. With base 500 and code
                    ' 1, H09901 becomes 250.
                    sSql &= ",H09901 =  " & cm.Round(If(dbReader("tb2_入力フラグ") = 1, dbReader("tb2_H09901"), If(カメラ入小児CT = 1, tb2_H09101 * 5 / 10, If(カメラ入小児CT = 2, tb2_H09101 * 4 / 10, tb2_H09101 * 3 / 10))), 0, 2)
                    sSql &= ",H09902 =  " & cm.Round(If(dbReader("tb2_入力フラグ") = 1, dbReader("tb2_H09902"), If(カメラ入小児核医学 = 1, tb2_H09102 * 5 / 10, If(カメラ入小児核医学 = 2, tb2_H09102 * 4 / 10, tb2_H09102 * 3 / 10))), 0, 2)
                    sSql &= ",H09903 =  " & cm.Round(If(dbReader("tb2_入力フラグ") = 1, dbReader("tb2_H09903"), If(カメラ入小児PET = 1, tb2_H09103 * 5 / 10, If(カメラ入小児PET = 2, tb2_H09103 * 4 / 10, tb2_H09103 * 3 / 10))), 0, 2)
                    sSql &= ",H09904 =  " & cm.Round(If(dbReader("tb2_入力フラグ") = 1, dbReader("tb2_H09904"), If(カメラ入小児PET_CT = 1, tb2_H09104 * 5 / 10, If(カメラ入小児PET_CT = 2, tb2_H09104 * 4 / 10, tb2_H09104 * 3 / 10))), 0, 2)
                    ' H100xx is 20% of H091xx when the code is 1 and 0 otherwise. With base 500,
                    ' that gives 100 or 0.
                    sSql &= ",H10001 =  " & cm.Round(If(dbReader("tb2_入力フラグ") = 1, dbReader("tb2_H10001"), If(カメラ入小児CT = 1, tb2_H09101 * 2 / 10, 0)), 0, 2)
                    sSql &= ",H10002 =  " & cm.Round(If(dbReader("tb2_入力フラグ") = 1, dbReader("tb2_H10002"), If(カメラ入小児核医学 = 1, tb2_H09102 * 2 / 10, 0)), 0, 2)
                    sSql &= ",H10003 =  " & cm.Round(If(dbReader("tb2_入力フラグ") = 1, dbReader("tb2_H10003"), If(カメラ入小児PET = 1, tb2_H09103 * 2 / 10, 0)), 0, 2)
                    sSql &= ",H10004 =  " & cm.Round(If(dbReader("tb2_入力フラグ") = 1, dbReader("tb2_H10004"), If(カメラ入小児PET_CT = 1, tb2_H09104 * 2 / 10, 0)), 0, 2)
                    ' This block repeats the 70/60/50% rule on the H101xx bases for H108xx.
                    sSql &= ",H10801 =  " & cm.Round(If(dbReader("tb2_入力フラグ") = 1, dbReader("tb2_H10801"), If(カメラ入小児CT = 1, tb2_H10101 * 7 / 10, If(カメラ入小児CT = 2, tb2_H10101 * 6 / 10, tb2_H10101 * 5 / 10))), 0, 2)
                    sSql &= ",H10802 =  " & cm.Round(If(dbReader("tb2_入力フラグ") = 1, dbReader("tb2_H10802"), If(カメラ入小児核医学 = 1, tb2_H10102 * 7 / 10, If(カメラ入小児核医学 = 2, tb2_H10102 * 6 / 10, tb2_H10102 * 5 / 10))), 0, 2)
                    sSql &= ",H10803 =  " & cm.Round(If(dbReader("tb2_入力フラグ") = 1, dbReader("tb2_H10803"), If(カメラ入小児PET = 1, tb2_H10103 * 7 / 10, If(カメラ入小児PET = 2, tb2_H10103 * 6 / 10, tb2_H10103 * 5 / 10))), 0, 2)
                    sSql &= ",H10804 =  " & cm.Round(If(dbReader("tb2_入力フラグ") = 1, dbReader("tb2_H10804"), If(カメラ入小児PET_CT = 1, tb2_H10104 * 7 / 10, If(カメラ入小児PET_CT = 2, tb2_H10104 * 6 / 10, tb2_H10104 * 5 / 10))), 0, 2)
                    ' H109xx takes the 50/40/30% splits of H101xx, chosen by the same code for
                    ' each suffix.
                    sSql &= ",H10901 =  " & cm.Round(If(dbReader("tb2_入力フラグ") = 1, dbReader("tb2_H10901"), If(カメラ入小児CT = 1, tb2_H10101 * 5 / 10, If(カメラ入小児CT = 2, tb2_H10101 * 4 / 10, tb2_H10101 * 3 / 10))), 0, 2)
                    sSql &= ",H10902 =  " & cm.Round(If(dbReader("tb2_入力フラグ") = 1, dbReader("tb2_H10902"), If(カメラ入小児核医学 = 1, tb2_H10102 * 5 / 10, If(カメラ入小児核医学 = 2, tb2_H10102 * 4 / 10, tb2_H10102 * 3 / 10))), 0, 2)
                    sSql &= ",H10903 =  " & cm.Round(If(dbReader("tb2_入力フラグ") = 1, dbReader("tb2_H10903"), If(カメラ入小児PET = 1, tb2_H10103 * 5 / 10, If(カメラ入小児PET = 2, tb2_H10103 * 4 / 10, tb2_H10103 * 3 / 10))), 0, 2)
                    sSql &= ",H10904 =  " & cm.Round(If(dbReader("tb2_入力フラグ") = 1, dbReader("tb2_H10904"), If(カメラ入小児PET_CT = 1, tb2_H10104 * 5 / 10, If(カメラ入小児PET_CT = 2, tb2_H10104 * 4 / 10, tb2_H10104 * 3 / 10))), 0, 2)
                    ' H110xx is 20% of H101xx when the code is 1 and 0 otherwise, matching H080xx,
                    ' H090xx and H100xx.
                    sSql &= ",H11001 =  " & cm.Round(If(dbReader("tb2_入力フラグ") = 1, dbReader("tb2_H11001"), If(カメラ入小児CT = 1, tb2_H10101 * 2 / 10, 0)), 0, 2)
                    sSql &= ",H11002 =  " & cm.Round(If(dbReader("tb2_入力フラグ") = 1, dbReader("tb2_H11002"), If(カメラ入小児核医学 = 1, tb2_H10102 * 2 / 10, 0)), 0, 2)
                    sSql &= ",H11003 =  " & cm.Round(If(dbReader("tb2_入力フラグ") = 1, dbReader("tb2_H11003"), If(カメラ入小児PET = 1, tb2_H10103 * 2 / 10, 0)), 0, 2)
                    sSql &= ",H11004 =  " & cm.Round(If(dbReader("tb2_入力フラグ") = 1, dbReader("tb2_H11004"), If(カメラ入小児PET_CT = 1, tb2_H10104 * 2 / 10, 0)), 0, 2)

                    ' tb2_PKSEQ comes from the same joined row as tb1_PKSEQ, so both updates
                    ' target the pair that the join matched on 年度 and the two numbers.
                    sSql += " where PKSEQ = " & dbReader("tb2_PKSEQ") & ";"
                    ' If this statement fails, the 様式22HF3 update for the same row has already
                    ' been executed, and the exception goes to the Catch block.
                    db.ExecuteSql(sSql)
                Loop

            End If

            ' This is reached only after every row has been updated; an empty result also returns
            ' True.
            ret = True
        Catch ex As Exception
            ' Any failure, including one in the middle of the loop, surfaces as a new exception
            ' prefixed with the method name, with the original kept as InnerException. Rows
            ' updated in earlier iterations are not undone by this method.
            Throw New Exception("基022F3更 " & ex.Message, ex)
        Finally
            ' The reader is disposed on both success and failure; it stays open while the updates
            ' run inside the loop.
            If dbReader IsNot Nothing Then
                ' Disposing the reader here, rather than inside the Try block, means it is
                ' released even when the wrapped exception is rethrown.
                dbReader.Dispose()
            End If
        End Try

        ' This is reached only through the success path, so ret is always True at this point.
        Return ret

    End Function

#End Region

#End Region

End Class
