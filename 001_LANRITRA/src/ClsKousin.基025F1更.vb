' Rebuilds summary figures in 様式24HF1 rows for the current year and prefecture, for one insurer or
' for every insurer flagged in 保険者マスタ. Each selected row supplies its key (年度, 都道府県番号, 保険者番号).
' Those keys drive lookups through Refer2 and Refer into the 様式21, 様式22, 様式23 and 様式24 form tables
' and into 算定省令. The looked-up values and their per-group totals are then written back to the same
' row by PKSEQ. Reading and writing are interleaved: each row's UPDATE runs through db.ExecuteSql
' while the reader from db.ExecuteSql2 is still open on the selection.
Option Explicit On

Imports System.Data.Odbc

Partial Public Class ClsKousin

    ''' <summary>
    ''' gikbn1 picks the scope inside the SQL itself. 0 selects only the insurer in gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ,
    ''' and 1 selects every insurer of the prefecture whose 保険者マスタ SEL is 1. Any other value matches
    ''' no row, so nothing is updated and True is still returned.
    ''' </summary>
    Public Function 基025F1更(gikbn1 As Integer) As Boolean
        Dim db_reader As OdbcDataReader = Nothing
        Dim strSQL As String
        ' The Catch rethrows, so the function either returns True or throws. It never actually
        ' returns False.
        Dim blnRtn As Boolean = False
        Dim strUpdate As String


        ' Every column is aliased with a tb1_ prefix. The loop reads rows back by these aliases,
        ' specifically tb1_年度, tb1_都道府県番号, tb1_保険者番号 and tb1_PKSEQ.
        strSQL = "select "
        strSQL += " tb1.PKSEQ as tb1_PKSEQ"
        strSQL += ",tb1.年度 as tb1_年度"
        strSQL += ",tb1.都道府県番号 as tb1_都道府県番号"
        strSQL += ",tb1.保険者番号 as tb1_保険者番号"
        strSQL += ",tb1.A01001 as tb1_A01001"
        strSQL += ",tb1.A01002 as tb1_A01002"
        strSQL += ",tb1.A01003 as tb1_A01003"
        strSQL += ",tb1.A01004 as tb1_A01004"
        strSQL += ",tb1.A03101 as tb1_A03101"
        strSQL += ",tb1.A03102 as tb1_A03102"
        strSQL += ",tb1.A03103 as tb1_A03103"
        strSQL += ",tb1.A03104 as tb1_A03104"
        strSQL += ",tb1.A03201 as tb1_A03201"
        strSQL += ",tb1.A03202 as tb1_A03202"
        strSQL += ",tb1.A03203 as tb1_A03203"
        strSQL += ",tb1.A03204 as tb1_A03204"
        strSQL += ",tb1.A01301 as tb1_A01301"
        strSQL += ",tb1.A01302 as tb1_A01302"
        strSQL += ",tb1.A01303 as tb1_A01303"
        strSQL += ",tb1.A01304 as tb1_A01304"
        strSQL += ",tb1.A03401 as tb1_A03401"
        strSQL += ",tb1.A03402 as tb1_A03402"
        strSQL += ",tb1.A03403 as tb1_A03403"
        strSQL += ",tb1.A03404 as tb1_A03404"
        strSQL += ",tb1.A03501 as tb1_A03501"
        strSQL += ",tb1.A03502 as tb1_A03502"
        strSQL += ",tb1.A03503 as tb1_A03503"
        strSQL += ",tb1.A03504 as tb1_A03504"
        strSQL += ",tb1.A01601 as tb1_A01601"
        strSQL += ",tb1.A01602 as tb1_A01602"
        strSQL += ",tb1.A01603 as tb1_A01603"
        strSQL += ",tb1.A01604 as tb1_A01604"
        strSQL += ",tb1.A03701 as tb1_A03701"
        strSQL += ",tb1.A03702 as tb1_A03702"
        strSQL += ",tb1.A03703 as tb1_A03703"
        strSQL += ",tb1.A03704 as tb1_A03704"
        strSQL += ",tb1.A03801 as tb1_A03801"
        strSQL += ",tb1.A03802 as tb1_A03802"
        strSQL += ",tb1.A03803 as tb1_A03803"
        strSQL += ",tb1.A03804 as tb1_A03804"
        strSQL += ",tb1.A01901 as tb1_A01901"
        strSQL += ",tb1.A01902 as tb1_A01902"
        strSQL += ",tb1.A01903 as tb1_A01903"
        strSQL += ",tb1.A01904 as tb1_A01904"
        strSQL += ",tb1.A03901 as tb1_A03901"
        strSQL += ",tb1.A03902 as tb1_A03902"
        strSQL += ",tb1.A03903 as tb1_A03903"
        strSQL += ",tb1.A03904 as tb1_A03904"
        strSQL += ",tb1.A04001 as tb1_A04001"
        strSQL += ",tb1.A04002 as tb1_A04002"
        strSQL += ",tb1.A04003 as tb1_A04003"
        strSQL += ",tb1.A04004 as tb1_A04004"
        strSQL += ",tb1.A041 as tb1_A041"
        strSQL += ",tb1.A042 as tb1_A042"
        strSQL += ",tb1.A044 as tb1_A044"
        strSQL += ",tb1.A045 as tb1_A045"
        strSQL += ",tb1.A047 as tb1_A047"
        strSQL += ",tb1.A048 as tb1_A048"
        strSQL += ",tb1.A049 as tb1_A049"
        strSQL += ",tb1.A050 as tb1_A050"
        strSQL += ",tb1.省令8条 as tb1_省令8条"
        strSQL += " from 様式24HF1 as tb1"
        ' The year is compared as quoted text and the prefecture as a bare number. gikbn1 is
        ' inlined as a literal. For example, gikbn1 = 1 yields "(( 1 = 0 and ...) or ( 1= 1 and
        ' (select SEL ...) = 1))", so only the 保険者マスタ SEL test decides which rows match.
        strSQL += "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "' " &
                  " and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " " &
                  " and  (( " & gikbn1.ToString & " = 0  and  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ")  or  ( " & gikbn1.ToString & "= 1  and   (select SEL from 保険者マスタ where  TCD = tb1.都道府県番号  and  HCD = tb1.保険者番号)  = 1)) "
        ' Both the query and the whole update loop sit inside the Try, so a failure on any row
        ' ends the run and goes to the Catch.
        Try
            'SQL文の実行
            db_reader = db.ExecuteSql2(strSQL)

            ' When no row matches, the loop is skipped and the method still reports success.
            If db_reader.HasRows Then

                'データを読み込み
                While db_reader.Read
                    ' 年度 goes through CDate, so a stored value CDate cannot parse raises an
                    ' exception here. Later filters concatenate this Date back into text using
                    ' VB's Date-to-String conversion. A lookup finds its row only if that text
                    ' compares equal to the stored 年度.
                    Dim 福年度 As Date = CDate(db_reader.Item("tb1_年度"))                   '年度
                    ' Prefecture and insurer numbers become Decimal and are inlined unquoted into
                    ' every lookup filter below.
                    Dim 福都道府県番号 As Decimal = CDec(db_reader.Item("tb1_都道府県番号"))    '都道府県番号
                    Dim 福保険者番号 As Decimal = CDec(db_reader.Item("tb1_保険者番号"))        '保険者番号

                    ' Each Refer2 call gets a table, a column expression, a filter on the three
                    ' keys of the current row, and an empty last argument. Its result is held as
                    ' Decimal, so it can be both written and totalled. H01201 to H01204 feed
                    ' A03101 to A03104 in order.
                    Dim A03101 As Decimal = Refer2("様式21HF1", "H01201", "年度 = '" & 福年度 & "' And 都道府県番号 = " & 福都道府県番号 & " And 保険者番号 = " & 福保険者番号, "") ' 要介護１（人）
                    Dim A03102 As Decimal = Refer2("様式21HF1", "H01202", "年度 = '" & 福年度 & "' And 都道府県番号 = " & 福都道府県番号 & " And 保険者番号 = " & 福保険者番号, "") ' 要介護２（人）
                    Dim A03103 As Decimal = Refer2("様式21HF1", "H01203", "年度 = '" & 福年度 & "' And 都道府県番号 = " & 福都道府県番号 & " And 保険者番号 = " & 福保険者番号, "") ' 要介護３（人）
                    Dim A03104 As Decimal = Refer2("様式21HF1", "H01204", "年度 = '" & 福年度 & "' And 都道府県番号 = " & 福都道府県番号 & " And 保険者番号 = " & 福保険者番号, "") ' 要介護４（人）
                    ' Here the expression is arithmetic: four H0xx columns summed minus H060xx.
                    ' The last two digits track the target column. For example, A03202 takes
                    ' H05602+H05702+H05802+H05902-H06002 from 様式21HF2.
                    Dim A03201 As Decimal = Refer2("様式21HF2", "H05601+H05701+H05801+H05901-H06001", "年度 = '" & 福年度 & "' And 都道府県番号 = " & 福都道府県番号 & " And 保険者番号 = " & 福保険者番号, "")
                    Dim A03202 As Decimal = Refer2("様式21HF2", "H05602+H05702+H05802+H05902-H06002", "年度 = '" & 福年度 & "' And 都道府県番号 = " & 福都道府県番号 & " And 保険者番号 = " & 福保険者番号, "")
                    Dim A03203 As Decimal = Refer2("様式21HF2", "H05603+H05703+H05803+H05903-H06003", "年度 = '" & 福年度 & "' And 都道府県番号 = " & 福都道府県番号 & " And 保険者番号 = " & 福保険者番号, "")
                    Dim A03204 As Decimal = Refer2("様式21HF2", "H05604+H05704+H05804+H05904-H06004", "年度 = '" & 福年度 & "' And 都道府県番号 = " & 福都道府県番号 & " And 保険者番号 = " & 福保険者番号, "")
                    ' Same H01201 to H01204 pattern as above, read from 様式23HF01 into A03401 to
                    ' A03404.
                    Dim A03401 As Decimal = Refer2("様式23HF01", "H01201", "年度 = '" & 福年度 & "' And 都道府県番号 = " & 福都道府県番号 & " And 保険者番号 = " & 福保険者番号, "") ' 要介護１（人）
                    Dim A03402 As Decimal = Refer2("様式23HF01", "H01202", "年度 = '" & 福年度 & "' And 都道府県番号 = " & 福都道府県番号 & " And 保険者番号 = " & 福保険者番号, "") ' 要介護２（人）
                    Dim A03403 As Decimal = Refer2("様式23HF01", "H01203", "年度 = '" & 福年度 & "' And 都道府県番号 = " & 福都道府県番号 & " And 保険者番号 = " & 福保険者番号, "") ' 要介護３（人）
                    Dim A03404 As Decimal = Refer2("様式23HF01", "H01204", "年度 = '" & 福年度 & "' And 都道府県番号 = " & 福都道府県番号 & " And 保険者番号 = " & 福保険者番号, "") ' 要介護４（人）
                    ' Same sum-minus expression as A03201 to A03204, but read from 様式23HF02.
                    Dim A03501 As Decimal = Refer2("様式23HF02", "H05601+H05701+H05801+H05901-H06001", "年度 = '" & 福年度 & "' And 都道府県番号 = " & 福都道府県番号 & " And 保険者番号 = " & 福保険者番号, "")
                    Dim A03502 As Decimal = Refer2("様式23HF02", "H05602+H05702+H05802+H05902-H06002", "年度 = '" & 福年度 & "' And 都道府県番号 = " & 福都道府県番号 & " And 保険者番号 = " & 福保険者番号, "")
                    Dim A03503 As Decimal = Refer2("様式23HF02", "H05603+H05703+H05803+H05903-H06003", "年度 = '" & 福年度 & "' And 都道府県番号 = " & 福都道府県番号 & " And 保険者番号 = " & 福保険者番号, "")
                    Dim A03504 As Decimal = Refer2("様式23HF02", "H05604+H05704+H05804+H05904-H06004", "年度 = '" & 福年度 & "' And 都道府県番号 = " & 福都道府県番号 & " And 保険者番号 = " & 福保険者番号, "")
                    ' 様式22HF1 supplies A03701 to A03704 with the same H01201 to H01204 columns.
                    Dim A03701 As Decimal = Refer2("様式22HF1", "H01201", "年度 = '" & 福年度 & "' And 都道府県番号 = " & 福都道府県番号 & " And 保険者番号 = " & 福保険者番号, "") ' 要介護１（人）
                    Dim A03702 As Decimal = Refer2("様式22HF1", "H01202", "年度 = '" & 福年度 & "' And 都道府県番号 = " & 福都道府県番号 & " And 保険者番号 = " & 福保険者番号, "") ' 要介護２（人）
                    Dim A03703 As Decimal = Refer2("様式22HF1", "H01203", "年度 = '" & 福年度 & "' And 都道府県番号 = " & 福都道府県番号 & " And 保険者番号 = " & 福保険者番号, "") ' 要介護３（人）
                    Dim A03704 As Decimal = Refer2("様式22HF1", "H01204", "年度 = '" & 福年度 & "' And 都道府県番号 = " & 福都道府県番号 & " And 保険者番号 = " & 福保険者番号, "") ' 要介護４（人）
                    ' 様式22HF2 supplies A03801 to A03804 with the sum-minus expression.
                    Dim A03801 As Decimal = Refer2("様式22HF2", "H05601+H05701+H05801+H05901-H06001", "年度 = '" & 福年度 & "' And 都道府県番号 = " & 福都道府県番号 & " And 保険者番号 = " & 福保険者番号, "")
                    Dim A03802 As Decimal = Refer2("様式22HF2", "H05602+H05702+H05802+H05902-H06002", "年度 = '" & 福年度 & "' And 都道府県番号 = " & 福都道府県番号 & " And 保険者番号 = " & 福保険者番号, "")
                    Dim A03803 As Decimal = Refer2("様式22HF2", "H05603+H05703+H05803+H05903-H06003", "年度 = '" & 福年度 & "' And 都道府県番号 = " & 福都道府県番号 & " And 保険者番号 = " & 福保険者番号, "")
                    Dim A03804 As Decimal = Refer2("様式22HF2", "H05604+H05704+H05804+H05904-H06004", "年度 = '" & 福年度 & "' And 都道府県番号 = " & 福都道府県番号 & " And 保険者番号 = " & 福保険者番号, "")
                    ' 様式24HF01 supplies A03901 to A03904 with the same H01201 to H01204 columns.
                    Dim A03901 As Decimal = Refer2("様式24HF01", "H01201", "年度 = '" & 福年度 & "' And 都道府県番号 = " & 福都道府県番号 & " And 保険者番号 = " & 福保険者番号, "") ' 要介護１（人）
                    Dim A03902 As Decimal = Refer2("様式24HF01", "H01202", "年度 = '" & 福年度 & "' And 都道府県番号 = " & 福都道府県番号 & " And 保険者番号 = " & 福保険者番号, "") ' 要介護２（人）
                    Dim A03903 As Decimal = Refer2("様式24HF01", "H01203", "年度 = '" & 福年度 & "' And 都道府県番号 = " & 福都道府県番号 & " And 保険者番号 = " & 福保険者番号, "") ' 要介護３（人）
                    Dim A03904 As Decimal = Refer2("様式24HF01", "H01204", "年度 = '" & 福年度 & "' And 都道府県番号 = " & 福都道府県番号 & " And 保険者番号 = " & 福保険者番号, "") ' 要介護４（人）
                    ' 様式24HF02 supplies A04001 to A04004 with the sum-minus expression.
                    Dim A04001 As Decimal = Refer2("様式24HF02", "H05601+H05701+H05801+H05901-H06001", "年度 = '" & 福年度 & "' And 都道府県番号 = " & 福都道府県番号 & " And 保険者番号 = " & 福保険者番号, "")
                    Dim A04002 As Decimal = Refer2("様式24HF02", "H05602+H05702+H05802+H05902-H06002", "年度 = '" & 福年度 & "' And 都道府県番号 = " & 福都道府県番号 & " And 保険者番号 = " & 福保険者番号, "")
                    Dim A04003 As Decimal = Refer2("様式24HF02", "H05603+H05703+H05803+H05903-H06003", "年度 = '" & 福年度 & "' And 都道府県番号 = " & 福都道府県番号 & " And 保険者番号 = " & 福保険者番号, "")
                    Dim A04004 As Decimal = Refer2("様式24HF02", "H05604+H05704+H05804+H05904-H06004", "年度 = '" & 福年度 & "' And 都道府県番号 = " & 福都道府県番号 & " And 保険者番号 = " & 福保険者番号, "")

                    ' The UPDATE is built only after all Decimal lookups for the row are done.
                    ' Values from Refer are wrapped in single quotes as text literals, while the
                    ' Decimal variables are inlined bare.
                    strUpdate = "UPDATE 様式24HF1 SET "
                    ' A01001 to A01004 copy H01001 to H01004 from 様式21HF2. Refer's result is
                    ' concatenated straight between the quotes.
                    strUpdate &= " A01001 =  " & "'" & Refer("様式21HF2", "H01001", "年度 = '" & 福年度 & "' And 都道府県番号 = " & 福都道府県番号 & " And 保険者番号 = " & 福保険者番号, "") & "'"
                    strUpdate &= ",A01002 =  " & "'" & Refer("様式21HF2", "H01002", "年度 = '" & 福年度 & "' And 都道府県番号 = " & 福都道府県番号 & " And 保険者番号 = " & 福保険者番号, "") & "'"
                    strUpdate &= ",A01003 =  " & "'" & Refer("様式21HF2", "H01003", "年度 = '" & 福年度 & "' And 都道府県番号 = " & 福都道府県番号 & " And 保険者番号 = " & 福保険者番号, "") & "'"
                    strUpdate &= ",A01004 =  " & "'" & Refer("様式21HF2", "H01004", "年度 = '" & 福年度 & "' And 都道府県番号 = " & 福都道府県番号 & " And 保険者番号 = " & 福保険者番号, "") & "'"
                    ' Decimal values are concatenated directly, so the SQL receives VB's string
                    ' form of each number.
                    strUpdate &= ",A03101 =  " & A03101
                    strUpdate &= ",A03102 =  " & A03102
                    strUpdate &= ",A03103 =  " & A03103
                    strUpdate &= ",A03104 =  " & A03104
                    strUpdate &= ",A03201 =  " & A03201
                    strUpdate &= ",A03202 =  " & A03202
                    strUpdate &= ",A03203 =  " & A03203
                    strUpdate &= ",A03204 =  " & A03204
                    ' A01301 to A01304 repeat the H01001 to H01004 copy, this time from 様式23HF02.
                    strUpdate &= ",A01301 =  " & "'" & Refer("様式23HF02", "H01001", "年度 = '" & 福年度 & "' And 都道府県番号 = " & 福都道府県番号 & " And 保険者番号 = " & 福保険者番号, "") & "'"
                    strUpdate &= ",A01302 =  " & "'" & Refer("様式23HF02", "H01002", "年度 = '" & 福年度 & "' And 都道府県番号 = " & 福都道府県番号 & " And 保険者番号 = " & 福保険者番号, "") & "'"
                    strUpdate &= ",A01303 =  " & "'" & Refer("様式23HF02", "H01003", "年度 = '" & 福年度 & "' And 都道府県番号 = " & 福都道府県番号 & " And 保険者番号 = " & 福保険者番号, "") & "'"
                    strUpdate &= ",A01304 =  " & "'" & Refer("様式23HF02", "H01004", "年度 = '" & 福年度 & "' And 都道府県番号 = " & 福都道府県番号 & " And 保険者番号 = " & 福保険者番号, "") & "'"
                    strUpdate &= ",A03401 =  " & A03401
                    strUpdate &= ",A03402 =  " & A03402
                    strUpdate &= ",A03403 =  " & A03403
                    strUpdate &= ",A03404 =  " & A03404
                    strUpdate &= ",A03501 =  " & A03501
                    strUpdate &= ",A03502 =  " & A03502
                    strUpdate &= ",A03503 =  " & A03503
                    strUpdate &= ",A03504 =  " & A03504
                    ' A01601 to A01604 take H01001 to H01004 from 様式22HF2.
                    strUpdate &= ",A01601 =  " & "'" & Refer("様式22HF2", "H01001", "年度 = '" & 福年度 & "' And 都道府県番号 = " & 福都道府県番号 & " And 保険者番号 = " & 福保険者番号, "") & "'"
                    strUpdate &= ",A01602 =  " & "'" & Refer("様式22HF2", "H01002", "年度 = '" & 福年度 & "' And 都道府県番号 = " & 福都道府県番号 & " And 保険者番号 = " & 福保険者番号, "") & "'"
                    strUpdate &= ",A01603 =  " & "'" & Refer("様式22HF2", "H01003", "年度 = '" & 福年度 & "' And 都道府県番号 = " & 福都道府県番号 & " And 保険者番号 = " & 福保険者番号, "") & "'"
                    strUpdate &= ",A01604 =  " & "'" & Refer("様式22HF2", "H01004", "年度 = '" & 福年度 & "' And 都道府県番号 = " & 福都道府県番号 & " And 保険者番号 = " & 福保険者番号, "") & "'"
                    strUpdate &= ",A03701 =  " & A03701
                    strUpdate &= ",A03702 =  " & A03702
                    strUpdate &= ",A03703 =  " & A03703
                    strUpdate &= ",A03704 =  " & A03704
                    strUpdate &= ",A03801 =  " & A03801
                    strUpdate &= ",A03802 =  " & A03802
                    strUpdate &= ",A03803 =  " & A03803
                    strUpdate &= ",A03804 =  " & A03804
                    ' A01901 to A01904 take H01001 to H01004 from 様式24HF02.
                    strUpdate &= ",A01901 =  " & "'" & Refer("様式24HF02", "H01001", "年度 = '" & 福年度 & "' And 都道府県番号 = " & 福都道府県番号 & " And 保険者番号 = " & 福保険者番号, "") & "'"
                    strUpdate &= ",A01902 =  " & "'" & Refer("様式24HF02", "H01002", "年度 = '" & 福年度 & "' And 都道府県番号 = " & 福都道府県番号 & " And 保険者番号 = " & 福保険者番号, "") & "'"
                    strUpdate &= ",A01903 =  " & "'" & Refer("様式24HF02", "H01003", "年度 = '" & 福年度 & "' And 都道府県番号 = " & 福都道府県番号 & " And 保険者番号 = " & 福保険者番号, "") & "'"
                    strUpdate &= ",A01904 =  " & "'" & Refer("様式24HF02", "H01004", "年度 = '" & 福年度 & "' And 都道府県番号 = " & 福都道府県番号 & " And 保険者番号 = " & 福保険者番号, "") & "'"
                    strUpdate &= ",A03901 =  " & A03901
                    strUpdate &= ",A03902 =  " & A03902
                    strUpdate &= ",A03903 =  " & A03903
                    strUpdate &= ",A03904 =  " & A03904
                    strUpdate &= ",A04001 =  " & A04001
                    strUpdate &= ",A04002 =  " & A04002
                    strUpdate &= ",A04003 =  " & A04003
                    strUpdate &= ",A04004 =  " & A04004
                    ' In VB, + binds tighter than &, so the four values are added before
                    ' concatenation. For example, A03101 to A03104 of 3, 5, 2 and 0 produce ",A041
                    ' =  10" rather than four joined digits.
                    strUpdate &= ",A041 =  " & A03101 + A03102 + A03103 + A03104
                    ' Each total covers one group of four: A042 sums A03201 to A03204, A044 sums
                    ' the A034 group, A045 the A035 group, A047 the A037 group, A048 the A038
                    ' group, A049 the A039 group and A050 the A040 group. A043 and A046 are not
                    ' set here.
                    strUpdate &= ",A042 =  " & A03201 + A03202 + A03203 + A03204
                    strUpdate &= ",A044 =  " & A03401 + A03402 + A03403 + A03404
                    strUpdate &= ",A045 =  " & A03501 + A03502 + A03503 + A03504
                    strUpdate &= ",A047 =  " & A03701 + A03702 + A03703 + A03704
                    strUpdate &= ",A048 =  " & A03801 + A03802 + A03803 + A03804
                    strUpdate &= ",A049 =  " & A03901 + A03902 + A03903 + A03904
                    strUpdate &= ",A050 =  " & A04001 + A04002 + A04003 + A04004

                    ' 算定省令 is keyed by NENDO, TCD and HCD instead of the form-table column names,
                    ' but receives the same year, prefecture and insurer values.
                    strUpdate &= ",省令8条 =  " & "'" & Refer("算定省令", "基盤", "NENDO = '" & 福年度 & "' And TCD = " & 福都道府県番号 & " And HCD = " & 福保険者番号, "") & "'"

                    ' PKSEQ comes from the row currently under the reader, so each UPDATE targets
                    ' exactly the row just read. It is inlined unquoted and the statement ends
                    ' with a semicolon.
                    strUpdate += " where PKSEQ = " & db_reader("tb1_PKSEQ") & ";"

                    'ＳＱＬの更新実行
                    db.ExecuteSql(strUpdate)

                End While

            End If
            ' This is reached only after every selected row has been updated without an exception.
            blnRtn = True

        Catch ex As Exception
            ' The message is prefixed with the method name and the original exception is kept as
            ' InnerException. This method issues no rollback, so rows updated before the failure
            ' keep their new values.
            Throw New Exception("基025F1更 " & ex.Message, ex)
        Finally
            ' The null check covers a failure inside ExecuteSql2 before the reader was assigned.
            ' Otherwise the reader is disposed on both success and failure.
            If db_reader IsNot Nothing Then
                db_reader.Dispose()
            End If
        End Try

        ' This is reached only on success, since the Catch always rethrows.
        Return blnRtn
    End Function


End Class
