' Rewrites the A-columns and 省令8条 of matching 様式24HF1N rows from figures held in the 様式21, 22, 23
' and 24 tables and in 算定省令, each looked up by the row's own year, prefecture and insurer numbers.
' The single method first selects target rows using the shared values gﾈﾝﾄﾞ and gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
' plus an insurer filter chosen by gikbn1. For each row it then fetches numeric values with Refer2
' and text values with Refer, and runs one UPDATE through db.ExecuteSql, keyed by PKSEQ. Each
' group of four values is also summed into one of the eight total columns from A041 to A050, and
' the reader is disposed on success or failure.
Partial Public Class ClsKousin

    ''' <summary>
    ''' gikbn1 picks the insurer filter: 0 keeps only rows for gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, and 1 keeps every
    ''' insurer whose 保険者マスタ row has SEL = 1. Any other value makes both OR branches false, so
    ''' nothing is selected and the method returns True without updating anything.
    ''' </summary>
    Public Function 基025F1続更(gikbn1 As Integer) As Boolean
        ' Declared outside the Try and set to Nothing so that the Finally block can tell whether
        ' ExecuteSql2 ever returned a reader.
        Dim dbRs025F1 As Odbc.OdbcDataReader = Nothing
        ' Holds the SELECT first and is then overwritten with a new UPDATE for each row; the
        ' reader has already been created by then, so overwriting the text does not affect it.
        Dim ＳＱＬ As String

        基025F1続更 = False


        ''''''''''''''''''''''''''''''''''''''''''''''''
        ''２号○ 標準(１号対応)
        ''''''''''''''''''''''''''''''''''''''''''''''''

        ＳＱＬ = "select "
        ＳＱＬ += " tb1.PKSEQ as tb1_PKSEQ"
        ＳＱＬ += ",tb1.年度 as tb1_年度"
        ＳＱＬ += ",tb1.都道府県番号 as tb1_都道府県番号"
        ＳＱＬ += ",tb1.保険者番号 as tb1_保険者番号"
        ＳＱＬ += ",tb1.A01001 as tb1_A01001"
        ＳＱＬ += ",tb1.A01002 as tb1_A01002"
        ＳＱＬ += ",tb1.A01003 as tb1_A01003"
        ＳＱＬ += ",tb1.A01004 as tb1_A01004"
        ＳＱＬ += ",tb1.A03101 as tb1_A03101"
        ＳＱＬ += ",tb1.A03102 as tb1_A03102"
        ＳＱＬ += ",tb1.A03103 as tb1_A03103"
        ＳＱＬ += ",tb1.A03104 as tb1_A03104"
        ＳＱＬ += ",tb1.A03201 as tb1_A03201"
        ＳＱＬ += ",tb1.A03202 as tb1_A03202"
        ＳＱＬ += ",tb1.A03203 as tb1_A03203"
        ＳＱＬ += ",tb1.A03204 as tb1_A03204"
        ＳＱＬ += ",tb1.A01301 as tb1_A01301"
        ＳＱＬ += ",tb1.A01302 as tb1_A01302"
        ＳＱＬ += ",tb1.A01303 as tb1_A01303"
        ＳＱＬ += ",tb1.A01304 as tb1_A01304"
        ＳＱＬ += ",tb1.A03401 as tb1_A03401"
        ＳＱＬ += ",tb1.A03402 as tb1_A03402"
        ＳＱＬ += ",tb1.A03403 as tb1_A03403"
        ＳＱＬ += ",tb1.A03404 as tb1_A03404"
        ＳＱＬ += ",tb1.A03501 as tb1_A03501"
        ＳＱＬ += ",tb1.A03502 as tb1_A03502"
        ＳＱＬ += ",tb1.A03503 as tb1_A03503"
        ＳＱＬ += ",tb1.A03504 as tb1_A03504"
        ＳＱＬ += ",tb1.A01601 as tb1_A01601"
        ＳＱＬ += ",tb1.A01602 as tb1_A01602"
        ＳＱＬ += ",tb1.A01603 as tb1_A01603"
        ＳＱＬ += ",tb1.A01604 as tb1_A01604"
        ＳＱＬ += ",tb1.A03701 as tb1_A03701"
        ＳＱＬ += ",tb1.A03702 as tb1_A03702"
        ＳＱＬ += ",tb1.A03703 as tb1_A03703"
        ＳＱＬ += ",tb1.A03704 as tb1_A03704"
        ＳＱＬ += ",tb1.A03801 as tb1_A03801"
        ＳＱＬ += ",tb1.A03802 as tb1_A03802"
        ＳＱＬ += ",tb1.A03803 as tb1_A03803"
        ＳＱＬ += ",tb1.A03804 as tb1_A03804"
        ＳＱＬ += ",tb1.A01901 as tb1_A01901"
        ＳＱＬ += ",tb1.A01902 as tb1_A01902"
        ＳＱＬ += ",tb1.A01903 as tb1_A01903"
        ＳＱＬ += ",tb1.A01904 as tb1_A01904"
        ＳＱＬ += ",tb1.A03901 as tb1_A03901"
        ＳＱＬ += ",tb1.A03902 as tb1_A03902"
        ＳＱＬ += ",tb1.A03903 as tb1_A03903"
        ＳＱＬ += ",tb1.A03904 as tb1_A03904"
        ＳＱＬ += ",tb1.A04001 as tb1_A04001"
        ＳＱＬ += ",tb1.A04002 as tb1_A04002"
        ＳＱＬ += ",tb1.A04003 as tb1_A04003"
        ＳＱＬ += ",tb1.A04004 as tb1_A04004"
        ＳＱＬ += ",tb1.A041 as tb1_A041"
        ＳＱＬ += ",tb1.A042 as tb1_A042"
        ＳＱＬ += ",tb1.A044 as tb1_A044"
        ＳＱＬ += ",tb1.A045 as tb1_A045"
        ＳＱＬ += ",tb1.A047 as tb1_A047"
        ＳＱＬ += ",tb1.A048 as tb1_A048"
        ＳＱＬ += ",tb1.A049 as tb1_A049"
        ＳＱＬ += ",tb1.A050 as tb1_A050"
        ＳＱＬ += ",tb1.省令8条 as tb1_省令8条"
        ＳＱＬ += " from 様式24HF1N as tb1"
        ＳＱＬ += "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "' "
        ＳＱＬ += " and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString
        ＳＱＬ += "  and  (( " & gikbn1.ToString & " = 0  and  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ")  "
        ＳＱＬ += "or  ( " & gikbn1.ToString & "= 1  and   (select SEL from 保険者マスタ where  TCD = tb1.都道府県番号  and  HCD = tb1.保険者番号)  = 1)) "

        ' gikbn1 is written into the SQL as a literal on both sides of the OR. For example, 1
        ' produces "(1 = 0 and ...) or (1= 1 and (select SEL ...) = 1)", so the database itself
        ' decides which branch applies.
        Try
            ' Rows are then handled one at a time in the order the reader returns them.
            dbRs025F1 = db.ExecuteSql2(ＳＱＬ)


            ' With no matching rows the loop is skipped and the method still reports True.
            If dbRs025F1.HasRows Then
                While dbRs025F1.Read
                    ' The year is converted from the reader's Object to Date, so a NULL 年度 fails
                    ' here and surfaces through the Catch. When concatenated into each filter
                    ' below, the Date becomes text through VB's Date-to-String conversion, and
                    ' that text is what gets compared with 年度.
                    Dim w01年度 As Date = dbRs025F1("tb1_年度")
                    ' Prefecture and insurer numbers are placed unquoted in every filter below, so
                    ' they are compared as numbers.
                    Dim w01都道府県番号 As Decimal = dbRs025F1("tb1_都道府県番号")
                    Dim w01保険者番号 As Decimal = dbRs025F1("tb1_保険者番号")

                    ''(再掲)★○居宅介護（介護予防）住宅改修費　(KAIGO21の介護予防住宅KAIGO23の介護住宅から)====================================================================================================== 
                    Dim w021_05601 As Decimal = Refer2("様式21HF1N", "H01201", "年度 = '" & w01年度 & "' And 都道府県番号 = " & w01都道府県番号 & " And 保険者番号 = " & w01保険者番号, "")
                    ' Together with the line above, columns H01201 to H01204 of 様式21HF1N supply
                    ' A03101 to A03104 and their sum A041.
                    Dim w021_05602 As Decimal = Refer2("様式21HF1N", "H01202", "年度 = '" & w01年度 & "' And 都道府県番号 = " & w01都道府県番号 & " And 保険者番号 = " & w01保険者番号, "")
                    Dim w021_05603 As Decimal = Refer2("様式21HF1N", "H01203", "年度 = '" & w01年度 & "' And 都道府県番号 = " & w01都道府県番号 & " And 保険者番号 = " & w01保険者番号, "")
                    Dim w021_05604 As Decimal = Refer2("様式21HF1N", "H01204", "年度 = '" & w01年度 & "' And 都道府県番号 = " & w01都道府県番号 & " And 保険者番号 = " & w01保険者番号, "")
                    ''(再掲)★施設・地域密着型サービス等の入所（所）者に係る「居宅介護（介護予防）福祉用具購入費」========================================================================================================  
                    Dim w021_05701 As Decimal = Refer2("様式21HF2N", "H05601+H05701+H05801+H05901-H06001", "年度 = '" & w01年度 & "' And 都道府県番号 = " & w01都道府県番号 & " And 保険者番号 = " & w01保険者番号, "")
                    ' The column argument here is an arithmetic expression rather than one name:
                    ' four columns added, minus a fifth, for each suffix 01 to 04. With H05601 to
                    ' H05901 at 5, 3, 2 and 1 and H06001 at 4, the value is 7. These four values
                    ' feed A03201 to A03204 and A042.
                    Dim w021_05702 As Decimal = Refer2("様式21HF2N", "H05602+H05702+H05802+H05902-H06002", "年度 = '" & w01年度 & "' And 都道府県番号 = " & w01都道府県番号 & " And 保険者番号 = " & w01保険者番号, "")
                    Dim w021_05703 As Decimal = Refer2("様式21HF2N", "H05603+H05703+H05803+H05903-H06003", "年度 = '" & w01年度 & "' And 都道府県番号 = " & w01都道府県番号 & " And 保険者番号 = " & w01保険者番号, "")
                    Dim w021_05704 As Decimal = Refer2("様式21HF2N", "H05604+H05704+H05804+H05904-H06004", "年度 = '" & w01年度 & "' And 都道府県番号 = " & w01都道府県番号 & " And 保険者番号 = " & w01保険者番号, "")

                    ' The 様式23 pair follows the same pattern with the table names 様式23HF01N and
                    ' 様式23HF02N. They fill A03401 to A03404 and A03501 to A03504, plus the totals
                    ' A044 and A045.
                    Dim w023_05801 As Decimal = Refer2("様式23HF01N", "H01201", "年度 = '" & w01年度 & "' And 都道府県番号 = " & w01都道府県番号 & " And 保険者番号 = " & w01保険者番号, "")
                    Dim w023_05802 As Decimal = Refer2("様式23HF01N", "H01202", "年度 = '" & w01年度 & "' And 都道府県番号 = " & w01都道府県番号 & " And 保険者番号 = " & w01保険者番号, "")
                    Dim w023_05803 As Decimal = Refer2("様式23HF01N", "H01203", "年度 = '" & w01年度 & "' And 都道府県番号 = " & w01都道府県番号 & " And 保険者番号 = " & w01保険者番号, "")
                    Dim w023_05804 As Decimal = Refer2("様式23HF01N", "H01204", "年度 = '" & w01年度 & "' And 都道府県番号 = " & w01都道府県番号 & " And 保険者番号 = " & w01保険者番号, "")
                    Dim w023_05901 As Decimal = Refer2("様式23HF02N", "H05601+H05701+H05801+H05901-H06001", "年度 = '" & w01年度 & "' And 都道府県番号 = " & w01都道府県番号 & " And 保険者番号 = " & w01保険者番号, "")
                    Dim w023_05902 As Decimal = Refer2("様式23HF02N", "H05602+H05702+H05802+H05902-H06002", "年度 = '" & w01年度 & "' And 都道府県番号 = " & w01都道府県番号 & " And 保険者番号 = " & w01保険者番号, "")
                    Dim w023_05903 As Decimal = Refer2("様式23HF02N", "H05603+H05703+H05803+H05903-H06003", "年度 = '" & w01年度 & "' And 都道府県番号 = " & w01都道府県番号 & " And 保険者番号 = " & w01保険者番号, "")
                    Dim w023_05904 As Decimal = Refer2("様式23HF02N", "H05604+H05704+H05804+H05904-H06004", "年度 = '" & w01年度 & "' And 都道府県番号 = " & w01都道府県番号 & " And 保険者番号 = " & w01保険者番号, "")

                    ' The 様式22 pair uses the same columns and expressions as 様式21. They fill
                    ' A03701 to A03704 and A03801 to A03804, plus the totals A047 and A048.
                    Dim w022_06001 As Decimal = Refer2("様式22HF1N", "H01201", "年度 = '" & w01年度 & "' And 都道府県番号 = " & w01都道府県番号 & " And 保険者番号 = " & w01保険者番号, "")
                    Dim w022_06002 As Decimal = Refer2("様式22HF1N", "H01202", "年度 = '" & w01年度 & "' And 都道府県番号 = " & w01都道府県番号 & " And 保険者番号 = " & w01保険者番号, "")
                    Dim w022_06003 As Decimal = Refer2("様式22HF1N", "H01203", "年度 = '" & w01年度 & "' And 都道府県番号 = " & w01都道府県番号 & " And 保険者番号 = " & w01保険者番号, "")
                    Dim w022_06004 As Decimal = Refer2("様式22HF1N", "H01204", "年度 = '" & w01年度 & "' And 都道府県番号 = " & w01都道府県番号 & " And 保険者番号 = " & w01保険者番号, "")
                    Dim w022_06101 As Decimal = Refer2("様式22HF2N", "H05601+H05701+H05801+H05901-H06001", "年度 = '" & w01年度 & "' And 都道府県番号 = " & w01都道府県番号 & " And 保険者番号 = " & w01保険者番号, "")
                    Dim w022_06102 As Decimal = Refer2("様式22HF2N", "H05602+H05702+H05802+H05902-H06002", "年度 = '" & w01年度 & "' And 都道府県番号 = " & w01都道府県番号 & " And 保険者番号 = " & w01保険者番号, "")
                    Dim w022_06103 As Decimal = Refer2("様式22HF2N", "H05603+H05703+H05803+H05903-H06003", "年度 = '" & w01年度 & "' And 都道府県番号 = " & w01都道府県番号 & " And 保険者番号 = " & w01保険者番号, "")
                    Dim w022_06104 As Decimal = Refer2("様式22HF2N", "H05604+H05704+H05804+H05904-H06004", "年度 = '" & w01年度 & "' And 都道府県番号 = " & w01都道府県番号 & " And 保険者番号 = " & w01保険者番号, "")

                    ' The 様式24 pair fills A03901 to A03904 and A04001 to A04004, plus the totals
                    ' A049 and A050. It reads the separate tables 様式24HF01N and 様式24HF02N, not the
                    ' 様式24HF1N rows being updated.
                    Dim w024_06201 As Decimal = Refer2("様式24HF01N", "H01201", "年度 = '" & w01年度 & "' And 都道府県番号 = " & w01都道府県番号 & " And 保険者番号 = " & w01保険者番号, "")
                    Dim w024_06202 As Decimal = Refer2("様式24HF01N", "H01202", "年度 = '" & w01年度 & "' And 都道府県番号 = " & w01都道府県番号 & " And 保険者番号 = " & w01保険者番号, "")
                    Dim w024_06203 As Decimal = Refer2("様式24HF01N", "H01203", "年度 = '" & w01年度 & "' And 都道府県番号 = " & w01都道府県番号 & " And 保険者番号 = " & w01保険者番号, "")
                    Dim w024_06204 As Decimal = Refer2("様式24HF01N", "H01204", "年度 = '" & w01年度 & "' And 都道府県番号 = " & w01都道府県番号 & " And 保険者番号 = " & w01保険者番号, "")
                    Dim w024_06301 As Decimal = Refer2("様式24HF02N", "H05601+H05701+H05801+H05901-H06001", "年度 = '" & w01年度 & "' And 都道府県番号 = " & w01都道府県番号 & " And 保険者番号 = " & w01保険者番号, "")
                    Dim w024_06302 As Decimal = Refer2("様式24HF02N", "H05602+H05702+H05802+H05902-H06002", "年度 = '" & w01年度 & "' And 都道府県番号 = " & w01都道府県番号 & " And 保険者番号 = " & w01保険者番号, "")
                    Dim w024_06303 As Decimal = Refer2("様式24HF02N", "H05603+H05703+H05803+H05903-H06003", "年度 = '" & w01年度 & "' And 都道府県番号 = " & w01都道府県番号 & " And 保険者番号 = " & w01保険者番号, "")
                    ' In the UPDATE built next, Refer results are wrapped in single quotes and
                    ' Refer2 decimals are appended bare. Each total is written as "& a + b + c +
                    ' d"; because + binds tighter than &, the decimals are added before
                    ' concatenation, so 10, 20, 30 and 40 give "A041 =  100" rather than the
                    ' joined digits.
                    Dim w024_06304 As Decimal = Refer2("様式24HF02N", "H05604+H05704+H05804+H05904-H06004", "年度 = '" & w01年度 & "' And 都道府県番号 = " & w01都道府県番号 & " And 保険者番号 = " & w01保険者番号, "")

                    ''更新
                    ＳＱＬ = "UPDATE 様式24HF1N SET "

                    ＳＱＬ += " A01001 =  '" & Refer("様式21HF2N", "H01001", "年度 = '" & w01年度 & "' And 都道府県番号 = " & w01都道府県番号 & " And 保険者番号 = " & w01保険者番号, "") & "'"
                    ＳＱＬ += ",A01002 =  '" & Refer("様式21HF2N", "H01002", "年度 = '" & w01年度 & "' And 都道府県番号 = " & w01都道府県番号 & " And 保険者番号 = " & w01保険者番号, "") & "'"
                    ＳＱＬ += ",A01003 =  '" & Refer("様式21HF2N", "H01003", "年度 = '" & w01年度 & "' And 都道府県番号 = " & w01都道府県番号 & " And 保険者番号 = " & w01保険者番号, "") & "'"
                    ＳＱＬ += ",A01004 =  '" & Refer("様式21HF2N", "H01004", "年度 = '" & w01年度 & "' And 都道府県番号 = " & w01都道府県番号 & " And 保険者番号 = " & w01保険者番号, "") & "'"

                    ＳＱＬ += ",A03101 =  " & w021_05601
                    ＳＱＬ += ",A03102 =  " & w021_05602
                    ＳＱＬ += ",A03103 =  " & w021_05603
                    ＳＱＬ += ",A03104 =  " & w021_05604

                    ＳＱＬ += ",A03201 =  " & w021_05701
                    ＳＱＬ += ",A03202 =  " & w021_05702
                    ＳＱＬ += ",A03203 =  " & w021_05703
                    ＳＱＬ += ",A03204 =  " & w021_05704

                    ＳＱＬ += ",A01301 =  '" & Refer("様式23HF02N", "H01001", "年度 = '" & w01年度 & "' And 都道府県番号 = " & w01都道府県番号 & " And 保険者番号 = " & w01保険者番号, "") & "'"
                    ＳＱＬ += ",A01302 =  '" & Refer("様式23HF02N", "H01002", "年度 = '" & w01年度 & "' And 都道府県番号 = " & w01都道府県番号 & " And 保険者番号 = " & w01保険者番号, "") & "'"
                    ＳＱＬ += ",A01303 =  '" & Refer("様式23HF02N", "H01003", "年度 = '" & w01年度 & "' And 都道府県番号 = " & w01都道府県番号 & " And 保険者番号 = " & w01保険者番号, "") & "'"
                    ＳＱＬ += ",A01304 =  '" & Refer("様式23HF02N", "H01004", "年度 = '" & w01年度 & "' And 都道府県番号 = " & w01都道府県番号 & " And 保険者番号 = " & w01保険者番号, "") & "'"

                    ＳＱＬ += ",A03401 =  " & w023_05801
                    ＳＱＬ += ",A03402 =  " & w023_05802
                    ＳＱＬ += ",A03403 =  " & w023_05803
                    ＳＱＬ += ",A03404 =  " & w023_05804

                    ＳＱＬ += ",A03501 =  " & w023_05901
                    ＳＱＬ += ",A03502 =  " & w023_05902
                    ＳＱＬ += ",A03503 =  " & w023_05903
                    ＳＱＬ += ",A03504 =  " & w023_05904


                    ＳＱＬ += ",A01601 =  '" & Refer("様式22HF2N", "H01001", "年度 = '" & w01年度 & "' And 都道府県番号 = " & w01都道府県番号 & " And 保険者番号 = " & w01保険者番号, "") & "'"
                    ＳＱＬ += ",A01602 =  '" & Refer("様式22HF2N", "H01002", "年度 = '" & w01年度 & "' And 都道府県番号 = " & w01都道府県番号 & " And 保険者番号 = " & w01保険者番号, "") & "'"
                    ＳＱＬ += ",A01603 =  '" & Refer("様式22HF2N", "H01003", "年度 = '" & w01年度 & "' And 都道府県番号 = " & w01都道府県番号 & " And 保険者番号 = " & w01保険者番号, "") & "'"
                    ＳＱＬ += ",A01604 =  '" & Refer("様式22HF2N", "H01004", "年度 = '" & w01年度 & "' And 都道府県番号 = " & w01都道府県番号 & " And 保険者番号 = " & w01保険者番号, "") & "'"

                    ＳＱＬ += ",A03701 =  " & w022_06001
                    ＳＱＬ += ",A03702 =  " & w022_06002
                    ＳＱＬ += ",A03703 =  " & w022_06003
                    ＳＱＬ += ",A03704 =  " & w022_06004

                    ＳＱＬ += ",A03801 =  " & w022_06101
                    ＳＱＬ += ",A03802 =  " & w022_06102
                    ＳＱＬ += ",A03803 =  " & w022_06103
                    ＳＱＬ += ",A03804 =  " & w022_06104


                    ＳＱＬ += ",A01901 =  '" & Refer("様式24HF02N", "H01001", "年度 = '" & w01年度 & "' And 都道府県番号 = " & w01都道府県番号 & " And 保険者番号 = " & w01保険者番号, "") & "'"
                    ＳＱＬ += ",A01902 =  '" & Refer("様式24HF02N", "H01002", "年度 = '" & w01年度 & "' And 都道府県番号 = " & w01都道府県番号 & " And 保険者番号 = " & w01保険者番号, "") & "'"
                    ＳＱＬ += ",A01903 =  '" & Refer("様式24HF02N", "H01003", "年度 = '" & w01年度 & "' And 都道府県番号 = " & w01都道府県番号 & " And 保険者番号 = " & w01保険者番号, "") & "'"
                    ＳＱＬ += ",A01904 =  '" & Refer("様式24HF02N", "H01004", "年度 = '" & w01年度 & "' And 都道府県番号 = " & w01都道府県番号 & " And 保険者番号 = " & w01保険者番号, "") & "'"

                    ＳＱＬ += ",A03901 =  " & w024_06201
                    ＳＱＬ += ",A03902 =  " & w024_06202
                    ＳＱＬ += ",A03903 =  " & w024_06203
                    ＳＱＬ += ",A03904 =  " & w024_06204

                    ＳＱＬ += ",A04001 =  " & w024_06301
                    ＳＱＬ += ",A04002 =  " & w024_06302
                    ＳＱＬ += ",A04003 =  " & w024_06303
                    ＳＱＬ += ",A04004 =  " & w024_06304

                    ＳＱＬ += ",A041 =  " & w021_05601 + w021_05602 + w021_05603 + w021_05604

                    ＳＱＬ += ",A042 =  " & w021_05701 + w021_05702 + w021_05703 + w021_05704

                    ＳＱＬ += ",A044 =  " & w023_05801 + w023_05802 + w023_05803 + w023_05804

                    ＳＱＬ += ",A045 =  " & w023_05901 + w023_05902 + w023_05903 + w023_05904

                    ＳＱＬ += ",A047 =  " & w022_06001 + w022_06002 + w022_06003 + w022_06004

                    ＳＱＬ += ",A048 =  " & w022_06101 + w022_06102 + w022_06103 + w022_06104

                    ＳＱＬ += ",A049 =  " & w024_06201 + w024_06202 + w024_06203 + w024_06204

                    ＳＱＬ += ",A050 =  " & w024_06301 + w024_06302 + w024_06303 + w024_06304

                    ＳＱＬ += ",省令8条 =  '" & Refer("算定省令", "基盤", "NENDO = '" & w01年度 & "' And TCD = " & w01都道府県番号 & " And HCD = " & w01保険者番号, "") & "'"
                    ＳＱＬ += " where PKSEQ = " & dbRs025F1("tb1_PKSEQ") & ";"

                    ' Each source row produces one UPDATE, narrowed to that row by its PKSEQ. 省令8条
                    ' is filled from the 基盤 column of 算定省令, matched on NENDO, TCD and HCD instead
                    ' of the 年度 and 番号 column names used elsewhere.
                    db.ExecuteSql(ＳＱＬ)

                End While
            End If

            基025F1続更 = True
        Catch ex As Exception
            ' Prefixes the method name to the message and keeps the original exception as the
            ' inner exception. Because every failure leaves through this throw, callers get either
            ' True or an exception, never False.
            Throw New Exception("基025F1続更 " & ex.Message, ex)
        Finally
            ' The reader is Nothing when ExecuteSql2 itself threw, so this check avoids a null
            ' call inside the Finally.
            If dbRs025F1 IsNot Nothing Then
                ' Disposing releases the reader after a normal finish, an empty result or an
                ' exception.
                dbRs025F1.Dispose()
            End If
        End Try

    End Function

End Class
