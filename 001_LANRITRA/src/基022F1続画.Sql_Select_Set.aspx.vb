' Builds the text of one SQL query that reads a single set of columns from three tables joined on
' the same three key columns. The query is filtered by the values of gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ and
' gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ. Sql_Select_Set appends the column list, each column aliased with its table prefix,
' then the from clause with two inner joins, then the where clause and a closing semicolon. Those
' three values are read when the function runs, so they must already hold the wanted keys. The
' function only returns the string and runs no query itself.
Partial Public Class 基022F1続画
    Inherits System.Web.UI.Page



    '★★★　Sqlｾﾚｸﾄ文（tb1=ﾒｲﾝﾃｰﾌﾞﾙ）　★★★
    Private Function Sql_Select_Set() As String

        Sql_Select_Set = ""
        ' The function's own name serves as the accumulator, so each += extends this text and its
        ' final value is what the caller receives. The text starts with "select " so the first
        ' column follows it directly without a comma.
        Sql_Select_Set = "select "

        ' The first column has no leading comma, and every later entry starts with one. That keeps
        ' the list free of a dangling comma before the from clause, so any added column must keep
        ' the leading-comma form.
        Sql_Select_Set += " tb1.年度 as tb1_年度"
        Sql_Select_Set += ",tb1.都道府県番号 as tb1_都道府県番号"
        Sql_Select_Set += ",tb1.保険者番号 as tb1_保険者番号"

        ' Each column is renamed to its table alias, an underscore and its column name, so
        ' tb1.H04101 comes back as tb1_H04101. Code reading the result must use these aliased
        ' names rather than the bare column names.
        Sql_Select_Set += ",tb1.H04101 as tb1_H04101"
        Sql_Select_Set += ",tb1.H04102 as tb1_H04102"
        Sql_Select_Set += ",tb1.H04103 as tb1_H04103"
        Sql_Select_Set += ",tb1.H04104 as tb1_H04104"

        Sql_Select_Set += ",tb1.H01101 as tb1_H01101"
        Sql_Select_Set += ",tb1.H01102 as tb1_H01102"
        Sql_Select_Set += ",tb1.H01103 as tb1_H01103"
        Sql_Select_Set += ",tb1.H01104 as tb1_H01104"

        Sql_Select_Set += ",tb1.H01201 as tb1_H01201"
        Sql_Select_Set += ",tb1.H01202 as tb1_H01202"
        Sql_Select_Set += ",tb1.H01203 as tb1_H01203"
        Sql_Select_Set += ",tb1.H01204 as tb1_H01204"

        Sql_Select_Set += ",tb1.H01301 as tb1_H01301"
        Sql_Select_Set += ",tb1.H01302 as tb1_H01302"
        Sql_Select_Set += ",tb1.H01303 as tb1_H01303"
        Sql_Select_Set += ",tb1.H01304 as tb1_H01304"

        Sql_Select_Set += ",tb1.H01401 as tb1_H01401"
        Sql_Select_Set += ",tb1.H01402 as tb1_H01402"
        Sql_Select_Set += ",tb1.H01403 as tb1_H01403"
        Sql_Select_Set += ",tb1.H01404 as tb1_H01404"

        Sql_Select_Set += ",tb1.H01501 as tb1_H01501"
        Sql_Select_Set += ",tb1.H01502 as tb1_H01502"
        Sql_Select_Set += ",tb1.H01503 as tb1_H01503"
        Sql_Select_Set += ",tb1.H01504 as tb1_H01504"

        Sql_Select_Set += ",tb1.H01701 as tb1_H01701"
        Sql_Select_Set += ",tb1.H01702 as tb1_H01702"
        Sql_Select_Set += ",tb1.H01703 as tb1_H01703"
        Sql_Select_Set += ",tb1.H01704 as tb1_H01704"

        Sql_Select_Set += ",tb1.H01801 as tb1_H01801"
        Sql_Select_Set += ",tb1.H01802 as tb1_H01802"
        Sql_Select_Set += ",tb1.H01803 as tb1_H01803"
        Sql_Select_Set += ",tb1.H01804 as tb1_H01804"

        Sql_Select_Set += ",tb1.H01901 as tb1_H01901"
        Sql_Select_Set += ",tb1.H01902 as tb1_H01902"
        Sql_Select_Set += ",tb1.H01903 as tb1_H01903"
        Sql_Select_Set += ",tb1.H01904 as tb1_H01904"

        Sql_Select_Set += ",tb1.H01601 as tb1_H01601"
        Sql_Select_Set += ",tb1.H02001 as tb1_H02001"
        Sql_Select_Set += ",tb1.H02201 as tb1_H02201"
        Sql_Select_Set += ",tb1.H01001 as tb1_H01001"

        Sql_Select_Set += ",tb1.H01602 as tb1_H01602"
        Sql_Select_Set += ",tb1.H02002 as tb1_H02002"
        Sql_Select_Set += ",tb1.H02202 as tb1_H02202"
        Sql_Select_Set += ",tb1.H01002 as tb1_H01002"

        Sql_Select_Set += ",tb1.H01603 as tb1_H01603"
        Sql_Select_Set += ",tb1.H02003 as tb1_H02003"
        Sql_Select_Set += ",tb1.H02203 as tb1_H02203"
        Sql_Select_Set += ",tb1.H01003 as tb1_H01003"

        Sql_Select_Set += ",tb1.H01604 as tb1_H01604"
        Sql_Select_Set += ",tb1.H02004 as tb1_H02004"
        Sql_Select_Set += ",tb1.H02204 as tb1_H02204"
        Sql_Select_Set += ",tb1.H01004 as tb1_H01004"

        Sql_Select_Set += ",tb1.H013I as tb1_H013I"
        Sql_Select_Set += ",tb1.H014I as tb1_H014I"
        Sql_Select_Set += ",tb1.H015I as tb1_H015I"
        Sql_Select_Set += ",tb1.H016I as tb1_H016I"

        Sql_Select_Set += ",tb1.H011I as tb1_H011I"
        Sql_Select_Set += ",tb1.H012I as tb1_H012I"
        Sql_Select_Set += ",tb1.H017I as tb1_H017I"
        Sql_Select_Set += ",tb1.H018I as tb1_H018I"

        Sql_Select_Set += ",tb1.H019I as tb1_H019I"
        Sql_Select_Set += ",tb1.H020I as tb1_H020I"
        Sql_Select_Set += ",tb1.H022I as tb1_H022I"
        Sql_Select_Set += ",tb1.省令8条 as tb1_省令8条"

        ' Columns from tb2 begin here. The tb2_ prefix keeps them apart from tb1 columns in the
        ' result, even where both tables use the same column name.
        Sql_Select_Set += ",tb2.H02301 as tb2_H02301"
        Sql_Select_Set += ",tb2.H02302 as tb2_H02302"
        Sql_Select_Set += ",tb2.H02303 as tb2_H02303"
        Sql_Select_Set += ",tb2.H02304 as tb2_H02304"

        Sql_Select_Set += ",tb2.H02401 as tb2_H02401"
        Sql_Select_Set += ",tb2.H02402 as tb2_H02402"
        Sql_Select_Set += ",tb2.H02403 as tb2_H02403"
        Sql_Select_Set += ",tb2.H02404 as tb2_H02404"

        Sql_Select_Set += ",tb2.H02501 as tb2_H02501"
        Sql_Select_Set += ",tb2.H02502 as tb2_H02502"
        Sql_Select_Set += ",tb2.H02503 as tb2_H02503"
        Sql_Select_Set += ",tb2.H02504 as tb2_H02504"

        Sql_Select_Set += ",tb2.H05901 as tb2_H05901"
        Sql_Select_Set += ",tb2.H05902 as tb2_H05902"
        Sql_Select_Set += ",tb2.H05903 as tb2_H05903"
        Sql_Select_Set += ",tb2.H05904 as tb2_H05904"

        Sql_Select_Set += ",tb2.H05801 as tb2_H05801"
        Sql_Select_Set += ",tb2.H05802 as tb2_H05802"
        Sql_Select_Set += ",tb2.H05803 as tb2_H05803"
        Sql_Select_Set += ",tb2.H05804 as tb2_H05804"

        Sql_Select_Set += ",tb2.H05701 as tb2_H05701"
        Sql_Select_Set += ",tb2.H05702 as tb2_H05702"
        Sql_Select_Set += ",tb2.H05703 as tb2_H05703"
        Sql_Select_Set += ",tb2.H05704 as tb2_H05704"

        Sql_Select_Set += ",tb2.H05501 as tb2_H05501"
        Sql_Select_Set += ",tb2.H05502 as tb2_H05502"
        Sql_Select_Set += ",tb2.H05503 as tb2_H05503"
        Sql_Select_Set += ",tb2.H05504 as tb2_H05504"

        Sql_Select_Set += ",tb2.H06501 as tb2_H06501"
        Sql_Select_Set += ",tb2.H06502 as tb2_H06502"
        Sql_Select_Set += ",tb2.H06503 as tb2_H06503"
        Sql_Select_Set += ",tb2.H06504 as tb2_H06504"

        Sql_Select_Set += ",tb2.H06401 as tb2_H06401"
        Sql_Select_Set += ",tb2.H06402 as tb2_H06402"
        Sql_Select_Set += ",tb2.H06403 as tb2_H06403"
        Sql_Select_Set += ",tb2.H06404 as tb2_H06404"

        Sql_Select_Set += ",tb2.H05401 as tb2_H05401"
        Sql_Select_Set += ",tb2.H05402 as tb2_H05402"
        Sql_Select_Set += ",tb2.H05403 as tb2_H05403"
        Sql_Select_Set += ",tb2.H05404 as tb2_H05404"

        Sql_Select_Set += ",tb2.H05301 as tb2_H05301"
        Sql_Select_Set += ",tb2.H05302 as tb2_H05302"
        Sql_Select_Set += ",tb2.H05303 as tb2_H05303"
        Sql_Select_Set += ",tb2.H05304 as tb2_H05304"

        Sql_Select_Set += ",tb2.H06301 as tb2_H06301"
        Sql_Select_Set += ",tb2.H06302 as tb2_H06302"
        Sql_Select_Set += ",tb2.H06303 as tb2_H06303"
        Sql_Select_Set += ",tb2.H06304 as tb2_H06304"

        Sql_Select_Set += ",tb2.H02601 as tb2_H02601"
        Sql_Select_Set += ",tb2.H05601 as tb2_H05601"
        Sql_Select_Set += ",tb2.H06601 as tb2_H06601"
        Sql_Select_Set += ",tb2.H06001 as tb2_H06001"

        Sql_Select_Set += ",tb2.H02602 as tb2_H02602"
        Sql_Select_Set += ",tb2.H05602 as tb2_H05602"
        Sql_Select_Set += ",tb2.H06602 as tb2_H06602"
        Sql_Select_Set += ",tb2.H06002 as tb2_H06002"

        Sql_Select_Set += ",tb2.H02603 as tb2_H02603"
        Sql_Select_Set += ",tb2.H05603 as tb2_H05603"
        Sql_Select_Set += ",tb2.H06603 as tb2_H06603"
        Sql_Select_Set += ",tb2.H06003 as tb2_H06003"

        Sql_Select_Set += ",tb2.H02604 as tb2_H02604"
        Sql_Select_Set += ",tb2.H05604 as tb2_H05604"
        Sql_Select_Set += ",tb2.H06604 as tb2_H06604"
        Sql_Select_Set += ",tb2.H06004 as tb2_H06004"

        Sql_Select_Set += ",tb2.H024I as tb2_H024I"
        Sql_Select_Set += ",tb2.H025I as tb2_H025I"
        Sql_Select_Set += ",tb2.H023I as tb2_H023I"
        Sql_Select_Set += ",tb2.H026I as tb2_H026I"

        Sql_Select_Set += ",tb2.H053I as tb2_H053I"
        Sql_Select_Set += ",tb2.H054I as tb2_H054I"
        Sql_Select_Set += ",tb2.H055I as tb2_H055I"
        Sql_Select_Set += ",tb2.H056I as tb2_H056I"

        Sql_Select_Set += ",tb2.H057I as tb2_H057I"
        Sql_Select_Set += ",tb2.H058I as tb2_H058I"
        Sql_Select_Set += ",tb2.H059I as tb2_H059I"
        Sql_Select_Set += ",tb2.H060I as tb2_H060I"

        Sql_Select_Set += ",tb2.H063I as tb2_H063I"
        Sql_Select_Set += ",tb2.H064I as tb2_H064I"
        Sql_Select_Set += ",tb2.H065I as tb2_H065I"
        Sql_Select_Set += ",tb2.H066I as tb2_H066I"

        ' Columns from tb3 follow the same alias pattern with a tb3_ prefix.
        Sql_Select_Set += ",tb3.H09301 as tb3_H09301"
        Sql_Select_Set += ",tb3.H09302 as tb3_H09302"
        Sql_Select_Set += ",tb3.H09303 as tb3_H09303"
        Sql_Select_Set += ",tb3.H09304 as tb3_H09304"

        Sql_Select_Set += ",tb3.H09401 as tb3_H09401"
        Sql_Select_Set += ",tb3.H09402 as tb3_H09402"
        Sql_Select_Set += ",tb3.H09403 as tb3_H09403"
        Sql_Select_Set += ",tb3.H09404 as tb3_H09404"

        Sql_Select_Set += ",tb3.H09501 as tb3_H09501"
        Sql_Select_Set += ",tb3.H09502 as tb3_H09502"
        Sql_Select_Set += ",tb3.H09503 as tb3_H09503"
        Sql_Select_Set += ",tb3.H09504 as tb3_H09504"

        Sql_Select_Set += ",tb3.H11301 as tb3_H11301"
        Sql_Select_Set += ",tb3.H11302 as tb3_H11302"
        Sql_Select_Set += ",tb3.H11303 as tb3_H11303"
        Sql_Select_Set += ",tb3.H11304 as tb3_H11304"

        Sql_Select_Set += ",tb3.H11401 as tb3_H11401"
        Sql_Select_Set += ",tb3.H11402 as tb3_H11402"
        Sql_Select_Set += ",tb3.H11403 as tb3_H11403"
        Sql_Select_Set += ",tb3.H11404 as tb3_H11404"

        Sql_Select_Set += ",tb3.H11501 as tb3_H11501"
        Sql_Select_Set += ",tb3.H11502 as tb3_H11502"
        Sql_Select_Set += ",tb3.H11503 as tb3_H11503"
        Sql_Select_Set += ",tb3.H11504 as tb3_H11504"

        ' Here the selection alternates between two number series instead of grouping each series
        ' together. This order sets only the columns' positions in the result; the aliases stay
        ' the same.
        Sql_Select_Set += ",tb3.H09601 as tb3_H09601"
        Sql_Select_Set += ",tb3.H11601 as tb3_H11601"
        Sql_Select_Set += ",tb3.H09602 as tb3_H09602"
        Sql_Select_Set += ",tb3.H11602 as tb3_H11602"
        Sql_Select_Set += ",tb3.H09603 as tb3_H09603"
        Sql_Select_Set += ",tb3.H11603 as tb3_H11603"
        Sql_Select_Set += ",tb3.H09604 as tb3_H09604"
        Sql_Select_Set += ",tb3.H11604 as tb3_H11604"

        Sql_Select_Set += ",tb3.H093I as tb3_H093I"
        Sql_Select_Set += ",tb3.H094I as tb3_H094I"
        Sql_Select_Set += ",tb3.H095I as tb3_H095I"
        Sql_Select_Set += ",tb3.H096I as tb3_H096I"

        Sql_Select_Set += ",tb3.H113I as tb3_H113I"
        Sql_Select_Set += ",tb3.H114I as tb3_H114I"
        Sql_Select_Set += ",tb3.H115I as tb3_H115I"
        Sql_Select_Set += ",tb3.H116I as tb3_H116I"

        ' UPDCHK is selected from all three tables. Without distinct aliases the result would hold
        ' three columns with the same name, so they come back as tb1_UPDCHK, tb2_UPDCHK and
        ' tb3_UPDCHK, one for each table.
        Sql_Select_Set += ",tb1.UPDCHK as tb1_UPDCHK"
        Sql_Select_Set += ",tb2.UPDCHK as tb2_UPDCHK"
        Sql_Select_Set += ",tb3.UPDCHK as tb3_UPDCHK"

        ' The leading space keeps the from clause from running into the last alias, giving "... as
        ' tb3_UPDCHK from 様式22HF1N as tb1".
        Sql_Select_Set += " from 様式22HF1N as tb1"
        ' Both joins are inner joins on the same three key columns. A row is returned only when
        ' tb2 and tb3 each have a record matching tb1 on all three keys. If either table lacks
        ' one, the query yields no row even though tb1 has it.
        Sql_Select_Set += " inner join 様式22HF12N as tb2 on tb1.年度 =  tb2.年度 and tb1.都道府県番号 =  tb2.都道府県番号 and tb1.保険者番号 =  tb2.保険者番号"
        Sql_Select_Set += " inner join 様式22HF13N as tb3 on tb1.年度 =  tb3.年度 and tb1.都道府県番号 =  tb3.都道府県番号 and tb1.保険者番号 =  tb3.保険者番号"

        ' Only tb1's keys are filtered here, and the join conditions carry the same values over to
        ' tb2 and tb3. gﾈﾝﾄﾞ is wrapped in single quotes, so it is compared as a string literal:
        ' if gﾈﾝﾄﾞ is 30, the clause reads "where tb1.年度 = '30'".
        Sql_Select_Set += "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "'"
        ' Unlike the first key, this value and the next are inserted without quotes, as bare
        ' literals. With gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ equal to 13, the text gains "and tb1.都道府県番号 = 13".
        Sql_Select_Set += "   and   tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString
        ' gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ uses the same unquoted form, so the three conditions together pin the query
        ' to one key triple.
        Sql_Select_Set += "   and   tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString

        ' The closing semicolon ends the single statement that the function returns.
        Sql_Select_Set += ";"

    End Function

End Class
