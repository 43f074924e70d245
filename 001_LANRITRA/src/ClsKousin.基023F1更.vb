' Recomputes derived totals and percentage columns for matched rows of 様式23HF01 and its companion
' table 様式23HF012, then writes them back row by row. 基023F1更 selects the joined rows for the year
' in gﾈﾝﾄﾞ and the prefecture in gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, limited either to one insurer or to every insurer
' flagged in 保険者マスタ. For each row it sums groups of input columns and pulls more figures from
' 様式23HF02, 様式23HF02N and 算定省令 through Refer and Refer2. It then issues one UPDATE per table,
' keyed on PKSEQ. The reader stays open while both updates for a row run on db, before the next
' row is read, and Option Strict Off lets the reader's Object values convert implicitly to Decimal
' and Date.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports System.Data.Odbc

Partial Public Class ClsKousin

    ''' <summary>
    ''' gikbn1 sets the scope: 0 handles only the insurer in gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, and 1 handles every
    ''' insurer of the prefecture whose 保険者マスタ row has SEL = 1. Any other value matches no row, so
    ''' nothing is updated and True is still returned. A normal return gives True even when no rows
    ''' match, and every failure comes back as an exception rather than False.
    ''' </summary>
    Function 基023F1更(ByVal gikbn1 As Integer) As Boolean
        Dim rs As OdbcDataReader = Nothing
        Dim strKihon As String
        Dim updsql As String
        Dim blnRet As Boolean = False

        ' Every selected column gets a tb1_ or tb2_ alias so that the reader can fetch the PKSEQ
        ' of each table separately by name, since both tables have a column of that name.
        strKihon = "select "
        strKihon += " tb1.PKSEQ as tb1_PKSEQ"
        strKihon += ",tb2.PKSEQ as tb2_PKSEQ"
        strKihon += ",tb1.年度 as tb1_年度"
        strKihon += ",tb1.都道府県番号 as tb1_都道府県番号"
        strKihon += ",tb1.保険者番号 as tb1_保険者番号"
        strKihon += ",tb1.H01001 as tb1_H01001"
        strKihon += ",tb1.H01002 as tb1_H01002"
        strKihon += ",tb1.H01003 as tb1_H01003"
        strKihon += ",tb1.H01004 as tb1_H01004"
        strKihon += ",tb1.H01101 as tb1_H01101"
        strKihon += ",tb1.H01102 as tb1_H01102"
        strKihon += ",tb1.H01103 as tb1_H01103"
        strKihon += ",tb1.H01104 as tb1_H01104"
        strKihon += ",tb1.H01201 as tb1_H01201"
        strKihon += ",tb1.H01202 as tb1_H01202"
        strKihon += ",tb1.H01203 as tb1_H01203"
        strKihon += ",tb1.H01204 as tb1_H01204"
        strKihon += ",tb1.H01301 as tb1_H01301"
        strKihon += ",tb1.H01302 as tb1_H01302"
        strKihon += ",tb1.H01303 as tb1_H01303"
        strKihon += ",tb1.H01304 as tb1_H01304"
        strKihon += ",tb1.H01401 as tb1_H01401"
        strKihon += ",tb1.H01402 as tb1_H01402"
        strKihon += ",tb1.H01403 as tb1_H01403"
        strKihon += ",tb1.H01404 as tb1_H01404"
        strKihon += ",tb1.H01501 as tb1_H01501"
        strKihon += ",tb1.H01502 as tb1_H01502"
        strKihon += ",tb1.H01503 as tb1_H01503"
        strKihon += ",tb1.H01504 as tb1_H01504"
        strKihon += ",tb1.H01601 as tb1_H01601"
        strKihon += ",tb1.H01602 as tb1_H01602"
        strKihon += ",tb1.H01603 as tb1_H01603"
        strKihon += ",tb1.H01604 as tb1_H01604"
        strKihon += ",tb1.H01701 as tb1_H01701"
        strKihon += ",tb1.H01702 as tb1_H01702"
        strKihon += ",tb1.H01703 as tb1_H01703"
        strKihon += ",tb1.H01704 as tb1_H01704"
        strKihon += ",tb1.H01801 as tb1_H01801"
        strKihon += ",tb1.H01802 as tb1_H01802"
        strKihon += ",tb1.H01803 as tb1_H01803"
        strKihon += ",tb1.H01804 as tb1_H01804"
        strKihon += ",tb1.H01901 as tb1_H01901"
        strKihon += ",tb1.H01902 as tb1_H01902"
        strKihon += ",tb1.H01903 as tb1_H01903"
        strKihon += ",tb1.H01904 as tb1_H01904"
        strKihon += ",tb1.H02001 as tb1_H02001"
        strKihon += ",tb1.H02002 as tb1_H02002"
        strKihon += ",tb1.H02003 as tb1_H02003"
        strKihon += ",tb1.H02004 as tb1_H02004"
        strKihon += ",tb1.H02201 as tb1_H02201"
        strKihon += ",tb1.H02202 as tb1_H02202"
        strKihon += ",tb1.H02203 as tb1_H02203"
        strKihon += ",tb1.H02204 as tb1_H02204"
        strKihon += ",tb1.H04101 as tb1_H04101"
        strKihon += ",tb1.H04102 as tb1_H04102"
        strKihon += ",tb1.H04103 as tb1_H04103"
        strKihon += ",tb1.H04104 as tb1_H04104"
        strKihon += ",tb1.H011I as tb1_H011I"
        strKihon += ",tb1.H012I as tb1_H012I"
        strKihon += ",tb1.H013I as tb1_H013I"
        strKihon += ",tb1.H014I as tb1_H014I"
        strKihon += ",tb1.H015I as tb1_H015I"
        strKihon += ",tb1.H016I as tb1_H016I"
        strKihon += ",tb1.H017I as tb1_H017I"
        strKihon += ",tb1.H018I as tb1_H018I"
        strKihon += ",tb1.H019I as tb1_H019I"
        strKihon += ",tb1.H020I as tb1_H020I"
        strKihon += ",tb1.H022I as tb1_H022I"
        strKihon += ",tb1.省令8条 as tb1_省令8条"
        ' The H056 and H060 groups are recomputed below from their parts rather than taken from
        ' these selected columns.
        strKihon += ",tb2.H05301 as tb2_H05301"
        strKihon += ",tb2.H05302 as tb2_H05302"
        strKihon += ",tb2.H05303 as tb2_H05303"
        strKihon += ",tb2.H05304 as tb2_H05304"
        strKihon += ",tb2.H05401 as tb2_H05401"
        strKihon += ",tb2.H05402 as tb2_H05402"
        strKihon += ",tb2.H05403 as tb2_H05403"
        strKihon += ",tb2.H05404 as tb2_H05404"
        strKihon += ",tb2.H05501 as tb2_H05501"
        strKihon += ",tb2.H05502 as tb2_H05502"
        strKihon += ",tb2.H05503 as tb2_H05503"
        strKihon += ",tb2.H05504 as tb2_H05504"
        strKihon += ",tb2.H05601 as tb2_H05601"
        strKihon += ",tb2.H05602 as tb2_H05602"
        strKihon += ",tb2.H05603 as tb2_H05603"
        strKihon += ",tb2.H05604 as tb2_H05604"
        strKihon += ",tb2.H05701 as tb2_H05701"
        strKihon += ",tb2.H05702 as tb2_H05702"
        strKihon += ",tb2.H05703 as tb2_H05703"
        strKihon += ",tb2.H05704 as tb2_H05704"
        strKihon += ",tb2.H05801 as tb2_H05801"
        strKihon += ",tb2.H05802 as tb2_H05802"
        strKihon += ",tb2.H05803 as tb2_H05803"
        strKihon += ",tb2.H05804 as tb2_H05804"
        strKihon += ",tb2.H05901 as tb2_H05901"
        strKihon += ",tb2.H05902 as tb2_H05902"
        strKihon += ",tb2.H05903 as tb2_H05903"
        strKihon += ",tb2.H05904 as tb2_H05904"
        strKihon += ",tb2.H06001 as tb2_H06001"
        strKihon += ",tb2.H06002 as tb2_H06002"
        strKihon += ",tb2.H06003 as tb2_H06003"
        strKihon += ",tb2.H06004 as tb2_H06004"
        strKihon += ",tb2.H053I as tb2_H053I"
        strKihon += ",tb2.H054I as tb2_H054I"
        strKihon += ",tb2.H055I as tb2_H055I"
        strKihon += ",tb2.H056I as tb2_H056I"
        strKihon += ",tb2.H057I as tb2_H057I"
        strKihon += ",tb2.H058I as tb2_H058I"
        strKihon += ",tb2.H059I as tb2_H059I"
        strKihon += ",tb2.H060I as tb2_H060I"

        strKihon += " from 様式23HF01 as tb1"
        ' The inner join pairs each 様式23HF01 row with the 様式23HF012 row for the same year,
        ' prefecture and insurer; a 様式23HF01 row without such a partner is not returned and so is
        ' left unchanged.
        strKihon += " inner join 様式23HF012 as tb2 on tb1.年度 = " & " tb2.年度 and tb1.都道府県番号 = " & " tb2.都道府県番号 and tb1.保険者番号 = " & " tb2.保険者番号"

        ' gikbn1 is pasted in as a literal, so the database sees a constant test such as "1 = 0",
        ' which leaves exactly one branch of the OR able to match. Example with gikbn1 = 1: "(( 1
        ' = 0 and tb1.保険者番号 = M) or ( 1= 1 and (select SEL ...) = 1))" comes down to the subquery
        ' test alone. If 保険者マスタ has no row for the insurer, the subquery yields NULL, the
        ' comparison is not true, and that insurer is skipped. The year goes in quoted as text,
        ' while the prefecture and insurer numbers go in unquoted.
        strKihon += " " & " where tb1.年度 = " & " '" & gﾈﾝﾄﾞ & "' " & " and " & " tb1.都道府県番号 = " & " " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " " & " and " & " (( " & gikbn1.ToString _
                                     & " = 0 " & " and " & " tb1.保険者番号 = " & " " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ")" & " or " & " ( " & gikbn1.ToString _
                                     & "= 1" & " and " & "  (select SEL from 保険者マスタ where TCD = " & " tb1.都道府県番号" _
                                     & " " & " and " & " HCD" & " = tb1.保険者番号)" & " = 1)) "

        Try
            ' CType throws if ExecuteSql2 returns an object that is not an OdbcDataReader, and
            ' that error goes to the Catch below.
            rs = CType(db.ExecuteSql2(strKihon), OdbcDataReader)    'ExecuteSql('SQL文'で入れてください

            ' When nothing matches, the loop is skipped and the function still reports success.
            If rs.HasRows Then
                While rs.Read()
                    'tb1
                    Dim tb1年度 As Date
                    ' Every local below is assigned before it is used in each pass. Each column
                    ' read must be non-null, because converting DBNull to Decimal or Date throws
                    ' and stops the whole run at that row.
                    Dim tb1都道府県番号 As Decimal
                    Dim tb1保険者番号 As Decimal
                    Dim H01101 As Decimal
                    Dim H01102 As Decimal
                    Dim H01103 As Decimal
                    Dim H01104 As Decimal
                    Dim H01201 As Decimal
                    Dim H01202 As Decimal
                    Dim H01203 As Decimal
                    Dim H01204 As Decimal
                    Dim H01301 As Decimal
                    Dim H01302 As Decimal
                    Dim H01303 As Decimal
                    Dim H01304 As Decimal
                    Dim H01401 As Decimal
                    Dim H01402 As Decimal
                    Dim H01403 As Decimal
                    Dim H01404 As Decimal
                    Dim H01501 As Decimal
                    Dim H01502 As Decimal
                    Dim H01503 As Decimal
                    Dim H01504 As Decimal
                    ' tb1都道府県番号01601 to tb1都道府県番号01604 hold the values written to H01601 to
                    ' H01604, one per column position 01 to 04.
                    Dim tb1都道府県番号01601 As Decimal
                    Dim tb1都道府県番号01602 As Decimal
                    Dim tb1都道府県番号01603 As Decimal
                    Dim tb1都道府県番号01604 As Decimal
                    Dim H01701 As Decimal
                    Dim H01702 As Decimal
                    Dim H01703 As Decimal
                    Dim H01704 As Decimal
                    Dim H01801 As Decimal
                    Dim H01802 As Decimal
                    Dim H01803 As Decimal
                    Dim H01804 As Decimal
                    Dim H01901 As Decimal
                    Dim H01902 As Decimal
                    Dim H01903 As Decimal
                    Dim H01904 As Decimal

                    'tb2
                    Dim H05301 As Decimal
                    Dim H05302 As Decimal
                    Dim H05303 As Decimal
                    Dim H05304 As Decimal
                    Dim H05401 As Decimal
                    Dim H05402 As Decimal
                    Dim H05403 As Decimal
                    Dim H05404 As Decimal
                    Dim H05501 As Decimal
                    Dim H05502 As Decimal
                    Dim H05503 As Decimal
                    Dim H05504 As Decimal
                    Dim H05601 As Decimal
                    Dim H05602 As Decimal
                    Dim H05603 As Decimal
                    Dim H05604 As Decimal
                    Dim H05701 As Decimal
                    Dim H05702 As Decimal
                    Dim H05703 As Decimal
                    Dim H05704 As Decimal
                    Dim H05801 As Decimal
                    Dim H05802 As Decimal
                    Dim H05803 As Decimal
                    Dim H05804 As Decimal
                    Dim H05901 As Decimal
                    Dim H05902 As Decimal
                    Dim H05903 As Decimal
                    Dim H05904 As Decimal

                    Dim 全体合計9 As Decimal
                    Dim 全体合計10 As Decimal
                    Dim T35002 As Decimal
                    Dim T35003 As Decimal
                    Dim 全体合計9N As Decimal
                    Dim 全体合計10N As Decimal
                    Dim T35002N As Decimal
                    Dim T35003N As Decimal
                    Dim 合計 As Decimal
                    Dim 合計N As Decimal
                    Dim K1 As Decimal
                    Dim K2 As Decimal
                    Dim K3 As Decimal
                    Dim K4 As Decimal
                    Dim K5 As Decimal
                    Dim K6 As Decimal
                    Dim K7 As Decimal
                    Dim K8 As Decimal
                    Dim A1 As Decimal
                    Dim A2 As Decimal
                    Dim A3 As Decimal
                    Dim A4 As Decimal
                    Dim H022I As Decimal

                    ' tb1年度 is a Date, so the 年度 column must convert to one. When it is
                    ' concatenated into the condition text of each Refer and Refer2 call, it
                    ' becomes text in the current culture's default date format.
                    tb1年度 = rs("tb1_年度")
                    tb1都道府県番号 = rs("tb1_都道府県番号")
                    tb1保険者番号 = rs("tb1_保険者番号")
                    H01101 = rs("tb1_H01101")
                    H01102 = rs("tb1_H01102")
                    H01103 = rs("tb1_H01103")
                    H01104 = rs("tb1_H01104")
                    H01201 = rs("tb1_H01201")
                    H01202 = rs("tb1_H01202")
                    H01203 = rs("tb1_H01203")
                    H01204 = rs("tb1_H01204")
                    H01301 = rs("tb1_H01301")
                    H01302 = rs("tb1_H01302")
                    H01303 = rs("tb1_H01303")
                    H01304 = rs("tb1_H01304")
                    H01401 = rs("tb1_H01401")
                    H01402 = rs("tb1_H01402")
                    H01403 = rs("tb1_H01403")
                    H01404 = rs("tb1_H01404")
                    H01501 = rs("tb1_H01501")
                    H01502 = rs("tb1_H01502")
                    H01503 = rs("tb1_H01503")
                    H01504 = rs("tb1_H01504")
                    ' Each H016 value is the sum of the H013, H014 and H015 values in the same
                    ' column position; for example H01301 = 10, H01401 = 5 and H01501 = 3 give 18
                    ' for H01601.
                    tb1都道府県番号01601 = H01301 + H01401 + H01501
                    tb1都道府県番号01602 = H01302 + H01402 + H01502
                    tb1都道府県番号01603 = H01303 + H01403 + H01503
                    tb1都道府県番号01604 = H01304 + H01404 + H01504
                    H01701 = rs("tb1_H01701")
                    H01702 = rs("tb1_H01702")
                    H01703 = rs("tb1_H01703")
                    H01704 = rs("tb1_H01704")
                    H01801 = rs("tb1_H01801")
                    H01802 = rs("tb1_H01802")
                    H01803 = rs("tb1_H01803")
                    H01804 = rs("tb1_H01804")
                    H01901 = rs("tb1_H01901")
                    H01902 = rs("tb1_H01902")
                    H01903 = rs("tb1_H01903")
                    H01904 = rs("tb1_H01904")

                    全体合計9 = H01701 + H01801 + H01901
                    全体合計10 = H01702 + H01802 + H01902
                    ' 全体合計9, 全体合計10, T35002 and T35003 form the H020 group, each the sum of H017,
                    ' H018 and H019 in one column position; they are written to H02001 to H02004.
                    T35002 = H01703 + H01803 + H01903
                    T35003 = H01704 + H01804 + H01904

                    ' K1 to K4 are the numerators and K5 to K8 the denominators for the four ratio
                    ' columns. Each one asks Refer2 for a column expression from 様式23HF02 under
                    ' the same year, prefecture and insurer condition, which is rebuilt for every
                    ' call.
                    K1 = Refer2("様式23HF02", "H05601+H05701", "年度 = '" & tb1年度 & "' And 都道府県番号 = " & tb1都道府県番号 & " And 保険者番号 = " & tb1保険者番号, "")
                    K2 = Refer2("様式23HF02", "H05602+H05702", "年度 = '" & tb1年度 & "' And 都道府県番号 = " & tb1都道府県番号 & " And 保険者番号 = " & tb1保険者番号, "")
                    K3 = Refer2("様式23HF02", "H05603+H05703", "年度 = '" & tb1年度 & "' And 都道府県番号 = " & tb1都道府県番号 & " And 保険者番号 = " & tb1保険者番号, "")
                    K4 = Refer2("様式23HF02", "H05604+H05704", "年度 = '" & tb1年度 & "' And 都道府県番号 = " & tb1都道府県番号 & " And 保険者番号 = " & tb1保険者番号, "")
                    ' K5 to K8 extend the numerator expressions of K1 to K4: they add H058 and
                    ' H059 and subtract H060 of the same column position, so each ratio sets a
                    ' part against this adjusted total.
                    K5 = Refer2("様式23HF02", "H05601+H05701+H05801+H05901-H06001", "年度 = '" & tb1年度 & "' And 都道府県番号 = " & tb1都道府県番号 & " And 保険者番号 = " & tb1保険者番号, "")
                    K6 = Refer2("様式23HF02", "H05602+H05702+H05802+H05902-H06002", "年度 = '" & tb1年度 & "' And 都道府県番号 = " & tb1都道府県番号 & " And 保険者番号 = " & tb1保険者番号, "")
                    K7 = Refer2("様式23HF02", "H05603+H05703+H05803+H05903-H06003", "年度 = '" & tb1年度 & "' And 都道府県番号 = " & tb1都道府県番号 & " And 保険者番号 = " & tb1保険者番号, "")
                    K8 = Refer2("様式23HF02", "H05604+H05704+H05804+H05904-H06004", "年度 = '" & tb1年度 & "' And 都道府県番号 = " & tb1都道府県番号 & " And 保険者番号 = " & tb1保険者番号, "")

                    ' Each ratio is a percentage passed through cm.Round with arguments 0 and 1. A
                    ' zero denominator gives 0 without dividing, since Decimal division by zero
                    ' throws. Example: K1 = 45 and K5 = 60 give 45 / 60 * 100 = 75, so A1 = 75.
                    A1 = If(K5 = 0, 0, cm.Round(K1 / K5 * 100, 0, 1))
                    A2 = If(K6 = 0, 0, cm.Round(K2 / K6 * 100, 0, 1))
                    A3 = If(K7 = 0, 0, cm.Round(K3 / K7 * 100, 0, 1))
                    A4 = If(K8 = 0, 0, cm.Round(K4 / K8 * 100, 0, 1))

                    'tb2
                    H05301 = rs("tb2_H05301")
                    ' These tb2 values are needed even though K1 to K8 came from 様式23HF02, because
                    ' the 様式23HF012 update below is built from them.
                    H05302 = rs("tb2_H05302")
                    H05303 = rs("tb2_H05303")
                    H05304 = rs("tb2_H05304")
                    H05401 = rs("tb2_H05401")
                    H05402 = rs("tb2_H05402")
                    H05403 = rs("tb2_H05403")
                    H05404 = rs("tb2_H05404")
                    H05501 = rs("tb2_H05501")
                    H05502 = rs("tb2_H05502")
                    H05503 = rs("tb2_H05503")
                    H05504 = rs("tb2_H05504")
                    ' The H056 group is rebuilt as H053 + H054 + H055 per column position, the
                    ' same rule as H016 for tb1; for example 4 + 2 + 1 gives 7 for H05601.
                    H05601 = H05301 + H05401 + H05501
                    H05602 = H05302 + H05402 + H05502
                    H05603 = H05303 + H05403 + H05503
                    H05604 = H05304 + H05404 + H05504
                    H05701 = rs("tb2_H05701")
                    H05702 = rs("tb2_H05702")
                    H05703 = rs("tb2_H05703")
                    H05704 = rs("tb2_H05704")
                    H05801 = rs("tb2_H05801")
                    H05802 = rs("tb2_H05802")
                    H05803 = rs("tb2_H05803")
                    H05804 = rs("tb2_H05804")
                    H05901 = rs("tb2_H05901")
                    H05902 = rs("tb2_H05902")
                    H05903 = rs("tb2_H05903")
                    H05904 = rs("tb2_H05904")
                    全体合計9N = H05701 + H05801 + H05901
                    全体合計10N = H05702 + H05802 + H05902
                    ' 全体合計9N, 全体合計10N, T35002N and T35003N sum H057, H058 and H059 per column
                    ' position and are written to the H060 group of 様式23HF012.
                    T35002N = H05703 + H05803 + H05903
                    T35003N = H05704 + H05804 + H05904

                    合計 = Refer2("様式23HF02", "H056I+H057I", "年度 = '" & tb1年度 & "' And 都道府県番号 = " & tb1都道府県番号 & " And 保険者番号 = " & tb1保険者番号, "") + Refer2("様式23HF02N", "H056I+H057I", "年度 = '" & tb1年度 & "' And 都道府県番号 = " & tb1都道府県番号 & " And 保険者番号 = " & tb1保険者番号, "")
                    合計N = Refer2("様式23HF02", "H056I+H057I+H058I+H059I-H060I", "年度 = '" & tb1年度 & "' And 都道府県番号 = " & tb1都道府県番号 & " And 保険者番号 = " & tb1保険者番号, "") + Refer2("様式23HF02N", "H056I+H057I+H058I+H059I-H060I", "年度 = '" & tb1年度 & "' And 都道府県番号 = " & tb1都道府県番号 & " And 保険者番号 = " & tb1保険者番号, "")

                    ' H022I is one overall percentage. Its numerator adds the H056I+H057I totals
                    ' from both 様式23HF02 and 様式23HF02N, and its denominator adds the adjusted
                    ' totals from both. It is rounded like A1 to A4 and is 0 when the denominator
                    ' is 0. Example: numerator 30 + 20 = 50 and denominator 80 + 20 = 100 give 50.
                    H022I = If(合計N = 0, 0, cm.Round(合計 / 合計N * 100, 0, 1))

                    ' In the 様式23HF01 update, text values are quoted and numbers are unquoted;
                    ' Decimal values become text through string concatenation.
                    updsql = "UPDATE 様式23HF01 SET "
                    ' H01001 to H01004 are copied as quoted text through Refer from the matching
                    ' 様式23HF02 row, not from the row being read.
                    updsql += " H01001 = " & " '" & Refer("様式23HF02", "H01001", "年度 = '" & tb1年度 & "' And 都道府県番号 = " & tb1都道府県番号 & " And 保険者番号 = " & tb1保険者番号, "") & "'"
                    updsql += "," & "H01002 = " & " '" & Refer("様式23HF02", "H01002", "年度 = '" & tb1年度 & "' And 都道府県番号 = " & tb1都道府県番号 & " And 保険者番号 = " & tb1保険者番号, "") & "'"
                    updsql += "," & "H01003 = " & " '" & Refer("様式23HF02", "H01003", "年度 = '" & tb1年度 & "' And 都道府県番号 = " & tb1都道府県番号 & " And 保険者番号 = " & tb1保険者番号, "") & "'"
                    updsql += "," & "H01004 = " & " '" & Refer("様式23HF02", "H01004", "年度 = '" & tb1年度 & "' And 都道府県番号 = " & tb1都道府県番号 & " And 保険者番号 = " & tb1保険者番号, "") & "'"
                    updsql += "," & "H01601 = " & " " & tb1都道府県番号01601
                    updsql += "," & "H01602 = " & " " & tb1都道府県番号01602
                    updsql += "," & "H01603 = " & " " & tb1都道府県番号01603
                    updsql += "," & "H01604 = " & " " & tb1都道府県番号01604
                    ' H02001 to H02004 receive the H020 group computed above.
                    updsql += "," & "H02001 = " & " " & 全体合計9
                    updsql += "," & "H02002 = " & " " & 全体合計10
                    updsql += "," & "H02003 = " & " " & T35002
                    updsql += "," & "H02004 = " & " " & T35003
                    ' H02201 to H02204 receive the rounded ratios A1 to A4.
                    updsql += "," & "H02201 = " & " " & A1
                    updsql += "," & "H02202 = " & " " & A2
                    updsql += "," & "H02203 = " & " " & A3
                    updsql += "," & "H02204 = " & " " & A4
                    ' In VB the + operator binds tighter than &, so each row total is summed as a
                    ' Decimal before it is appended; with H01101 to H01104 equal to 1, 2, 3 and 4,
                    ' the text gets 10 rather than 1234.
                    updsql += "," & "H011I = " & " " & H01101 + H01102 + H01103 + H01104
                    updsql += "," & "H012I = " & " " & H01201 + H01202 + H01203 + H01204
                    updsql += "," & "H013I = " & " " & H01301 + H01302 + H01303 + H01304
                    updsql += "," & "H014I = " & " " & H01401 + H01402 + H01403 + H01404
                    updsql += "," & "H015I = " & " " & H01501 + H01502 + H01503 + H01504
                    ' H016I and H020I total the recomputed groups, so they agree with the H016 and
                    ' H020 values written in the same statement.
                    updsql += "," & "H016I = " & " " & tb1都道府県番号01601 + tb1都道府県番号01602 + tb1都道府県番号01603 + tb1都道府県番号01604
                    updsql += "," & "H017I = " & " " & H01701 + H01702 + H01703 + H01704
                    updsql += "," & "H018I = " & " " & H01801 + H01802 + H01803 + H01804
                    updsql += "," & "H019I = " & " " & H01901 + H01902 + H01903 + H01904
                    updsql += "," & "H020I = " & " " & 全体合計9 + 全体合計10 + T35002 + T35003
                    updsql += "," & "H022I = " & " " & H022I
                    ' 省令8条 comes from the 基盤 column of 算定省令, whose key columns are NENDO, TCD and
                    ' HCD rather than the names used in the form tables.
                    updsql += "," & "省令8条 = " & " '" & Refer("算定省令", "基盤", "NENDO = '" & tb1年度 & "' And TCD = " & tb1都道府県番号 & " And HCD = " & tb1保険者番号, "") & "'"
                    ' The row is found by the PKSEQ from the reader, so only the joined row itself
                    ' is rewritten; the statement runs at once, before the tb2 update for the same
                    ' row.
                    updsql += " where PKSEQ = " & rs("tb1_PKSEQ") & ";"

                    'SQL文実行
                    db.ExecuteSql(updsql)


                    'tb2
                    updsql = "UPDATE 様式23HF012 SET "
                    ' The 様式23HF012 update stores only numeric results, all unquoted: the H056 and
                    ' H060 groups and the eight row totals H053I to H060I.
                    updsql += " H05601 = " & " " & H05601
                    updsql += "," & "H05602 = " & " " & H05602
                    updsql += "," & "H05603 = " & " " & H05603
                    updsql += "," & "H05604 = " & " " & H05604
                    updsql += "," & "H06001 = " & " " & 全体合計9N
                    updsql += "," & "H06002 = " & " " & 全体合計10N
                    updsql += "," & "H06003 = " & " " & T35002N
                    updsql += "," & "H06004 = " & " " & T35003N
                    updsql += "," & "H053I = " & " " & H05301 + H05302 + H05303 + H05304
                    updsql += "," & "H054I = " & " " & H05401 + H05402 + H05403 + H05404
                    updsql += "," & "H055I = " & " " & H05501 + H05502 + H05503 + H05504
                    updsql += "," & "H056I = " & " " & H05601 + H05602 + H05603 + H05604
                    updsql += "," & "H057I = " & " " & H05701 + H05702 + H05703 + H05704
                    updsql += "," & "H058I = " & " " & H05801 + H05802 + H05803 + H05804
                    updsql += "," & "H059I = " & " " & H05901 + H05902 + H05903 + H05904
                    updsql += "," & "H060I = " & " " & 全体合計9N + 全体合計10N + T35002N + T35003N

                    ' The companion row is found by its own PKSEQ, read through the tb2_ alias,
                    ' which is a different column from the tb1 key.
                    updsql += " where PKSEQ = " & rs("tb2_PKSEQ") & ";"
                    'SQL文実行
                    db.ExecuteSql(updsql)

                End While
            End If
            ' Reached only after every row has been processed without an exception.
            blnRet = True
        Catch ex As Exception
            ' Any failure, whether in the query, a conversion, a Refer call or an update, is
            ' rethrown with the method name prefixed to the message and the original exception
            ' kept as InnerException. Updates already run for earlier rows are not undone here.
            Throw New Exception("基023F1更 " + ex.Message, ex)
        Finally
            ' The reader is disposed on both success and failure; rs starts as Nothing, so a
            ' failure before ExecuteSql2 returns does not call Dispose on a null reference.
            If rs IsNot Nothing Then
                rs.Dispose()
            End If
        End Try
        ' Every failure is thrown, so the value returned here is always True.
        Return blnRet
    End Function
End Class
