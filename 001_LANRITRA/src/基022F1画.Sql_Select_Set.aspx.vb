' Builds and returns the text of one SQL SELECT statement for this page; it runs nothing itself.
' The statement reads a single key's row from 様式22HF1 and pulls in the matching rows of 様式22HF12
' and 様式22HF13 through inner joins on 年度, 都道府県番号 and 保険者番号. The key values come from the
' page-level fields gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ and gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, so those fields must already hold the
' wanted key before this function is called. Every selected column is aliased with a prefix naming
' its source table, giving each result field a distinct name.
Partial Public Class 基022F1画
    Inherits System.Web.UI.Page

    '================================ Sql_Select_Set ================================
    Private Function Sql_Select_Set() As String
        Dim RtnSql As String = ""

        ' The statement is built by appending one select-list item per line, with a leading comma
        ' on every item after the first; keep that pattern when adding columns, or the list gets a
        ' doubled or missing comma.
        RtnSql = "select "
        ' Each alias is the table alias, an underscore and the column name, e.g. tb1.H04101
        ' becomes tb1_H04101. Reading a field by this alias keeps working if lines are reordered,
        ' while reading by ordinal position shifts for every column after an inserted or removed
        ' line.
        RtnSql &= " tb1.年度 as tb1_年度"
        RtnSql &= ",tb1.都道府県番号 as tb1_都道府県番号"
        RtnSql &= ",tb1.保険者番号 as tb1_保険者番号"
        RtnSql &= ",tb1.H04101 as tb1_H04101"
        RtnSql &= ",tb1.H04102 as tb1_H04102"
        RtnSql &= ",tb1.H04103 as tb1_H04103"
        RtnSql &= ",tb1.H04104 as tb1_H04104"
        RtnSql &= ",tb1.H01101 as tb1_H01101"
        RtnSql &= ",tb1.H01102 as tb1_H01102"
        RtnSql &= ",tb1.H01103 as tb1_H01103"
        RtnSql &= ",tb1.H01104 as tb1_H01104"
        RtnSql &= ",tb1.H01201 as tb1_H01201"
        RtnSql &= ",tb1.H01202 as tb1_H01202"
        RtnSql &= ",tb1.H01203 as tb1_H01203"
        RtnSql &= ",tb1.H01204 as tb1_H01204"
        RtnSql &= ",tb1.H01301 as tb1_H01301"
        RtnSql &= ",tb1.H01302 as tb1_H01302"
        RtnSql &= ",tb1.H01303 as tb1_H01303"
        RtnSql &= ",tb1.H01304 as tb1_H01304"
        RtnSql &= ",tb1.H01401 as tb1_H01401"
        RtnSql &= ",tb1.H01402 as tb1_H01402"
        RtnSql &= ",tb1.H01403 as tb1_H01403"
        RtnSql &= ",tb1.H01404 as tb1_H01404"
        RtnSql &= ",tb1.H01501 as tb1_H01501"
        RtnSql &= ",tb1.H01502 as tb1_H01502"
        RtnSql &= ",tb1.H01503 as tb1_H01503"
        RtnSql &= ",tb1.H01504 as tb1_H01504"
        RtnSql &= ",tb1.H01701 as tb1_H01701"
        RtnSql &= ",tb1.H01702 as tb1_H01702"
        RtnSql &= ",tb1.H01703 as tb1_H01703"
        RtnSql &= ",tb1.H01704 as tb1_H01704"
        RtnSql &= ",tb1.H01801 as tb1_H01801"
        RtnSql &= ",tb1.H01802 as tb1_H01802"
        RtnSql &= ",tb1.H01803 as tb1_H01803"
        RtnSql &= ",tb1.H01804 as tb1_H01804"
        RtnSql &= ",tb1.H01901 as tb1_H01901"
        RtnSql &= ",tb1.H01902 as tb1_H01902"
        RtnSql &= ",tb1.H01903 as tb1_H01903"
        RtnSql &= ",tb1.H01904 as tb1_H01904"
        RtnSql &= ",tb1.H01601 as tb1_H01601"
        RtnSql &= ",tb1.H02001 as tb1_H02001"
        RtnSql &= ",tb1.H02201 as tb1_H02201"
        RtnSql &= ",tb1.H01001 as tb1_H01001"
        RtnSql &= ",tb1.H01602 as tb1_H01602"
        RtnSql &= ",tb1.H02002 as tb1_H02002"
        RtnSql &= ",tb1.H02202 as tb1_H02202"
        RtnSql &= ",tb1.H01002 as tb1_H01002"
        RtnSql &= ",tb1.H01603 as tb1_H01603"
        RtnSql &= ",tb1.H02003 as tb1_H02003"
        RtnSql &= ",tb1.H02203 as tb1_H02203"
        RtnSql &= ",tb1.H01003 as tb1_H01003"
        RtnSql &= ",tb1.H01604 as tb1_H01604"
        RtnSql &= ",tb1.H02004 as tb1_H02004"
        RtnSql &= ",tb1.H02204 as tb1_H02204"
        RtnSql &= ",tb1.H01004 as tb1_H01004"
        ' The I-suffixed columns follow the numbered groups. The numbered columns above are listed
        ' by their last two digits (01, 02, 03, 04) rather than by their leading digits, so their
        ' order here does not follow a simple numeric sort.
        RtnSql &= ",tb1.H013I as tb1_H013I"
        RtnSql &= ",tb1.H014I as tb1_H014I"
        RtnSql &= ",tb1.H015I as tb1_H015I"
        RtnSql &= ",tb1.H016I as tb1_H016I"
        RtnSql &= ",tb1.H011I as tb1_H011I"
        RtnSql &= ",tb1.H012I as tb1_H012I"
        RtnSql &= ",tb1.H017I as tb1_H017I"
        RtnSql &= ",tb1.H018I as tb1_H018I"
        RtnSql &= ",tb1.H019I as tb1_H019I"
        RtnSql &= ",tb1.H020I as tb1_H020I"
        RtnSql &= ",tb1.H022I as tb1_H022I"
        ' 省令8条 is the last column taken from tb1 apart from its UPDCHK, which is selected at the
        ' end of the list.
        RtnSql &= ",tb1.省令8条 as tb1_省令8条"
        ' Columns from here down to the I-suffixed group come from 様式22HF12 (tb2), listed in the
        ' same pattern as tb1: four-column numbered groups, then columns grouped by their last two
        ' digits, then the I-suffixed columns.
        RtnSql &= ",tb2.H02301 as tb2_H02301"
        RtnSql &= ",tb2.H02302 as tb2_H02302"
        RtnSql &= ",tb2.H02303 as tb2_H02303"
        RtnSql &= ",tb2.H02304 as tb2_H02304"
        RtnSql &= ",tb2.H02401 as tb2_H02401"
        RtnSql &= ",tb2.H02402 as tb2_H02402"
        RtnSql &= ",tb2.H02403 as tb2_H02403"
        RtnSql &= ",tb2.H02404 as tb2_H02404"
        RtnSql &= ",tb2.H02501 as tb2_H02501"
        RtnSql &= ",tb2.H02502 as tb2_H02502"
        RtnSql &= ",tb2.H02503 as tb2_H02503"
        RtnSql &= ",tb2.H02504 as tb2_H02504"
        RtnSql &= ",tb2.H05901 as tb2_H05901"
        RtnSql &= ",tb2.H05902 as tb2_H05902"
        RtnSql &= ",tb2.H05903 as tb2_H05903"
        RtnSql &= ",tb2.H05904 as tb2_H05904"
        RtnSql &= ",tb2.H05801 as tb2_H05801"
        RtnSql &= ",tb2.H05802 as tb2_H05802"
        RtnSql &= ",tb2.H05803 as tb2_H05803"
        RtnSql &= ",tb2.H05804 as tb2_H05804"
        RtnSql &= ",tb2.H05701 as tb2_H05701"
        RtnSql &= ",tb2.H05702 as tb2_H05702"
        RtnSql &= ",tb2.H05703 as tb2_H05703"
        RtnSql &= ",tb2.H05704 as tb2_H05704"
        RtnSql &= ",tb2.H05501 as tb2_H05501"
        RtnSql &= ",tb2.H05502 as tb2_H05502"
        RtnSql &= ",tb2.H05503 as tb2_H05503"
        RtnSql &= ",tb2.H05504 as tb2_H05504"
        RtnSql &= ",tb2.H06501 as tb2_H06501"
        RtnSql &= ",tb2.H06502 as tb2_H06502"
        RtnSql &= ",tb2.H06503 as tb2_H06503"
        RtnSql &= ",tb2.H06504 as tb2_H06504"
        RtnSql &= ",tb2.H06401 as tb2_H06401"
        RtnSql &= ",tb2.H06402 as tb2_H06402"
        RtnSql &= ",tb2.H06403 as tb2_H06403"
        RtnSql &= ",tb2.H06404 as tb2_H06404"
        RtnSql &= ",tb2.H05401 as tb2_H05401"
        RtnSql &= ",tb2.H05402 as tb2_H05402"
        RtnSql &= ",tb2.H05403 as tb2_H05403"
        RtnSql &= ",tb2.H05404 as tb2_H05404"
        RtnSql &= ",tb2.H05301 as tb2_H05301"
        RtnSql &= ",tb2.H05302 as tb2_H05302"
        RtnSql &= ",tb2.H05303 as tb2_H05303"
        RtnSql &= ",tb2.H05304 as tb2_H05304"
        RtnSql &= ",tb2.H06301 as tb2_H06301"
        RtnSql &= ",tb2.H06302 as tb2_H06302"
        RtnSql &= ",tb2.H06303 as tb2_H06303"
        RtnSql &= ",tb2.H06304 as tb2_H06304"
        RtnSql &= ",tb2.H02601 as tb2_H02601"
        RtnSql &= ",tb2.H05601 as tb2_H05601"
        RtnSql &= ",tb2.H06601 as tb2_H06601"
        RtnSql &= ",tb2.H06001 as tb2_H06001"
        RtnSql &= ",tb2.H02602 as tb2_H02602"
        RtnSql &= ",tb2.H05602 as tb2_H05602"
        RtnSql &= ",tb2.H06602 as tb2_H06602"
        RtnSql &= ",tb2.H06002 as tb2_H06002"
        RtnSql &= ",tb2.H02603 as tb2_H02603"
        RtnSql &= ",tb2.H05603 as tb2_H05603"
        RtnSql &= ",tb2.H06603 as tb2_H06603"
        RtnSql &= ",tb2.H06003 as tb2_H06003"
        RtnSql &= ",tb2.H02604 as tb2_H02604"
        RtnSql &= ",tb2.H05604 as tb2_H05604"
        RtnSql &= ",tb2.H06604 as tb2_H06604"
        RtnSql &= ",tb2.H06004 as tb2_H06004"
        RtnSql &= ",tb2.H024I as tb2_H024I"
        RtnSql &= ",tb2.H025I as tb2_H025I"
        RtnSql &= ",tb2.H023I as tb2_H023I"
        RtnSql &= ",tb2.H026I as tb2_H026I"
        RtnSql &= ",tb2.H053I as tb2_H053I"
        RtnSql &= ",tb2.H054I as tb2_H054I"
        RtnSql &= ",tb2.H055I as tb2_H055I"
        RtnSql &= ",tb2.H056I as tb2_H056I"
        RtnSql &= ",tb2.H057I as tb2_H057I"
        RtnSql &= ",tb2.H058I as tb2_H058I"
        RtnSql &= ",tb2.H059I as tb2_H059I"
        RtnSql &= ",tb2.H060I as tb2_H060I"
        RtnSql &= ",tb2.H063I as tb2_H063I"
        RtnSql &= ",tb2.H064I as tb2_H064I"
        RtnSql &= ",tb2.H065I as tb2_H065I"
        RtnSql &= ",tb2.H066I as tb2_H066I"
        ' Columns from here on come from 様式22HF13 (tb3), in the same pattern with fewer groups.
        RtnSql &= ",tb3.H09301 as tb3_H09301"
        RtnSql &= ",tb3.H09302 as tb3_H09302"
        RtnSql &= ",tb3.H09303 as tb3_H09303"
        RtnSql &= ",tb3.H09304 as tb3_H09304"
        RtnSql &= ",tb3.H09401 as tb3_H09401"
        RtnSql &= ",tb3.H09402 as tb3_H09402"
        RtnSql &= ",tb3.H09403 as tb3_H09403"
        RtnSql &= ",tb3.H09404 as tb3_H09404"
        RtnSql &= ",tb3.H09501 as tb3_H09501"
        RtnSql &= ",tb3.H09502 as tb3_H09502"
        RtnSql &= ",tb3.H09503 as tb3_H09503"
        RtnSql &= ",tb3.H09504 as tb3_H09504"
        RtnSql &= ",tb3.H11301 as tb3_H11301"
        RtnSql &= ",tb3.H11302 as tb3_H11302"
        RtnSql &= ",tb3.H11303 as tb3_H11303"
        RtnSql &= ",tb3.H11304 as tb3_H11304"
        RtnSql &= ",tb3.H11401 as tb3_H11401"
        RtnSql &= ",tb3.H11402 as tb3_H11402"
        RtnSql &= ",tb3.H11403 as tb3_H11403"
        RtnSql &= ",tb3.H11404 as tb3_H11404"
        RtnSql &= ",tb3.H11501 as tb3_H11501"
        RtnSql &= ",tb3.H11502 as tb3_H11502"
        RtnSql &= ",tb3.H11503 as tb3_H11503"
        RtnSql &= ",tb3.H11504 as tb3_H11504"
        RtnSql &= ",tb3.H09601 as tb3_H09601"
        RtnSql &= ",tb3.H11601 as tb3_H11601"
        RtnSql &= ",tb3.H09602 as tb3_H09602"
        RtnSql &= ",tb3.H11602 as tb3_H11602"
        RtnSql &= ",tb3.H09603 as tb3_H09603"
        RtnSql &= ",tb3.H11603 as tb3_H11603"
        RtnSql &= ",tb3.H09604 as tb3_H09604"
        RtnSql &= ",tb3.H11604 as tb3_H11604"
        RtnSql &= ",tb3.H093I as tb3_H093I"
        RtnSql &= ",tb3.H094I as tb3_H094I"
        RtnSql &= ",tb3.H095I as tb3_H095I"
        RtnSql &= ",tb3.H096I as tb3_H096I"
        RtnSql &= ",tb3.H113I as tb3_H113I"
        RtnSql &= ",tb3.H114I as tb3_H114I"
        RtnSql &= ",tb3.H115I as tb3_H115I"
        RtnSql &= ",tb3.H116I as tb3_H116I"
        ' All three tables have a column named UPDCHK. Without the distinct tb1_, tb2_ and tb3_
        ' aliases, the result would hold three fields with the same name, and only one could be
        ' reached by name.
        RtnSql &= ",tb1.UPDCHK as tb1_UPDCHK"
        RtnSql &= ",tb2.UPDCHK as tb2_UPDCHK"
        RtnSql &= ",tb3.UPDCHK as tb3_UPDCHK"


        ' tb1 is the driving table. The filter below applies only to its key columns, and the
        ' joins tie tb2 and tb3 to that same key.
        RtnSql &= " from 様式22HF1 as tb1"
        ' Because this is an inner join on all three key columns, a key with no matching 様式22HF12
        ' row yields no result row at all, even when 様式22HF1 has data for it.
        RtnSql &= " inner join 様式22HF12 as tb2 on tb1.年度 =  tb2.年度 and tb1.都道府県番号 =  tb2.都道府県番号 and tb1.保険者番号 =  tb2.保険者番号"
        ' The same rule holds for 様式22HF13: the query returns a row only when all three tables
        ' share the key, and otherwise an empty result.
        RtnSql &= " inner join 様式22HF13 as tb3 on tb1.年度 =  tb3.年度 and tb1.都道府県番号 =  tb3.都道府県番号 and tb1.保険者番号 =  tb3.保険者番号"


        ' The key values are spliced into the text directly. The year is wrapped in single quotes
        ' as a string literal, while the two numbers go in unquoted through ToString. For example,
        ' prefecture 13 and insurer 1234 produce "... and   tb1.都道府県番号 =  13   and   tb1.保険者番号 =
        ' 1234". The extra spaces in the fragments have no effect on the SQL.
        RtnSql &= "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "'" _
                & "   and   tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString _
                & "   and   tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString

        ' A semicolon ends the statement. Anything appended after this point would have to be a
        ' separate statement.
        RtnSql &= ";"

        ' The caller receives the whole statement as a single string, built fresh on each call
        ' from the current values of the three key fields.
        Return RtnSql
    End Function

End Class
