' Builds the text of one SQL query that reads a single record's worth of columns from three
' tables, 様式21HF1, 様式21HF12 and 様式21HF13, matched on year, prefecture number and insurer number.
' The three key values come from page-level fields shared with the rest of this partial class, so
' they must be assigned before Sql_Select_Set is called. The function only assembles and returns
' the string. It does not open a connection or run the query.
Option Strict On
Option Explicit On

Imports System.Web.UI
Imports System.Web.UI.WebControls

Partial Public Class 基021F1画
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Prefecture number used both in the WHERE filter and, through the join conditions, to pair
    ''' rows across the three tables. As an Integer it defaults to 0 if never assigned, and the
    ''' query would then filter on prefecture 0.
    ''' </summary>
    Dim gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer
    ''' <summary>
    ''' Insurer number, the third key column. It is written into the SQL unquoted, as a number, just
    ''' like the prefecture number.
    ''' </summary>
    Dim gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer
    ''' <summary>
    ''' Year key. As a Date it defaults to the minimum Date value if never assigned, so the filter
    ''' would then match only rows stored with that value.
    ''' </summary>
    Dim gﾈﾝﾄﾞ As Date

    '     *******************************************************************************
    '     ''' <summary>
    '     ''' Set文作成
    '     ''' </summary>
    '     *******************************************************************************
    Private Function Sql_Select_Set() As String

        ' Accumulates the statement piece by piece. Every later line appends to it with +=, so the
        ' column order in the result follows the order of these lines.
        Dim sqlstr As String = ""

        ' The first column has no leading comma and every following one starts with one, which
        ' keeps the select list free of a stray comma at either end.
        sqlstr = "select "

        ' Each column is aliased as the table alias, an underscore and the column name, so readers
        ' of the result must use these prefixed names, for example tb1_年度, rather than the bare
        ' column names.
        sqlstr += " tb1.年度 as tb1_年度"
        sqlstr += ",tb1.都道府県番号 as tb1_都道府県番号"
        sqlstr += ",tb1.保険者番号 as tb1_保険者番号"
        sqlstr += ",tb1.H04101 as tb1_H04101"
        sqlstr += ",tb1.H04102 as tb1_H04102"
        sqlstr += ",tb1.H04103 as tb1_H04103"
        sqlstr += ",tb1.H04104 as tb1_H04104"
        sqlstr += ",tb1.H01101 as tb1_H01101"
        sqlstr += ",tb1.H01102 as tb1_H01102"
        sqlstr += ",tb1.H01103 as tb1_H01103"
        sqlstr += ",tb1.H01104 as tb1_H01104"
        sqlstr += ",tb1.H01201 as tb1_H01201"
        sqlstr += ",tb1.H01202 as tb1_H01202"
        sqlstr += ",tb1.H01203 as tb1_H01203"
        sqlstr += ",tb1.H01204 as tb1_H01204"
        sqlstr += ",tb1.H01301 as tb1_H01301"
        sqlstr += ",tb1.H01302 as tb1_H01302"
        sqlstr += ",tb1.H01303 as tb1_H01303"
        sqlstr += ",tb1.H01304 as tb1_H01304"
        sqlstr += ",tb1.H01401 as tb1_H01401"
        sqlstr += ",tb1.H01402 as tb1_H01402"
        sqlstr += ",tb1.H01403 as tb1_H01403"
        sqlstr += ",tb1.H01404 as tb1_H01404"
        sqlstr += ",tb1.H01501 as tb1_H01501"
        sqlstr += ",tb1.H01502 as tb1_H01502"
        sqlstr += ",tb1.H01503 as tb1_H01503"
        sqlstr += ",tb1.H01504 as tb1_H01504"
        sqlstr += ",tb1.H01701 as tb1_H01701"
        sqlstr += ",tb1.H01702 as tb1_H01702"
        sqlstr += ",tb1.H01703 as tb1_H01703"
        sqlstr += ",tb1.H01704 as tb1_H01704"
        sqlstr += ",tb1.H01801 as tb1_H01801"
        sqlstr += ",tb1.H01802 as tb1_H01802"
        sqlstr += ",tb1.H01803 as tb1_H01803"
        sqlstr += ",tb1.H01804 as tb1_H01804"
        sqlstr += ",tb1.H01901 as tb1_H01901"
        sqlstr += ",tb1.H01902 as tb1_H01902"
        sqlstr += ",tb1.H01903 as tb1_H01903"
        sqlstr += ",tb1.H01904 as tb1_H01904"
        sqlstr += ",tb1.H01601 as tb1_H01601"
        sqlstr += ",tb1.H02001 as tb1_H02001"
        sqlstr += ",tb1.H02201 as tb1_H02201"
        sqlstr += ",tb1.H01001 as tb1_H01001"
        sqlstr += ",tb1.H01602 as tb1_H01602"
        sqlstr += ",tb1.H02002 as tb1_H02002"
        sqlstr += ",tb1.H02202 as tb1_H02202"
        sqlstr += ",tb1.H01002 as tb1_H01002"
        sqlstr += ",tb1.H01603 as tb1_H01603"
        sqlstr += ",tb1.H02003 as tb1_H02003"
        sqlstr += ",tb1.H02203 as tb1_H02203"
        sqlstr += ",tb1.H01003 as tb1_H01003"
        sqlstr += ",tb1.H01604 as tb1_H01604"
        sqlstr += ",tb1.H02004 as tb1_H02004"
        sqlstr += ",tb1.H02204 as tb1_H02204"
        sqlstr += ",tb1.H01004 as tb1_H01004"

        sqlstr += ",tb1.H013I as tb1_H013I"
        sqlstr += ",tb1.H014I as tb1_H014I"
        sqlstr += ",tb1.H015I as tb1_H015I"
        sqlstr += ",tb1.H016I as tb1_H016I"
        sqlstr += ",tb1.H011I as tb1_H011I"
        sqlstr += ",tb1.H012I as tb1_H012I"
        sqlstr += ",tb1.H017I as tb1_H017I"
        sqlstr += ",tb1.H018I as tb1_H018I"
        sqlstr += ",tb1.H019I as tb1_H019I"
        sqlstr += ",tb1.H020I as tb1_H020I"
        sqlstr += ",tb1.H022I as tb1_H022I"
        sqlstr += ",tb1.省令8条 as tb1_省令8条"

        ' The tb2 columns begin here. Because every alias carries its own table prefix, a column
        ' name that occurs in more than one table can still be selected from each without the
        ' names clashing.
        sqlstr += ",tb2.H02301 as tb2_H02301"
        sqlstr += ",tb2.H02302 as tb2_H02302"
        sqlstr += ",tb2.H02303 as tb2_H02303"
        sqlstr += ",tb2.H02304 as tb2_H02304"
        sqlstr += ",tb2.H02401 as tb2_H02401"
        sqlstr += ",tb2.H02402 as tb2_H02402"
        sqlstr += ",tb2.H02403 as tb2_H02403"
        sqlstr += ",tb2.H02404 as tb2_H02404"
        sqlstr += ",tb2.H02501 as tb2_H02501"
        sqlstr += ",tb2.H02502 as tb2_H02502"
        sqlstr += ",tb2.H02503 as tb2_H02503"
        sqlstr += ",tb2.H02504 as tb2_H02504"
        sqlstr += ",tb2.H05901 as tb2_H05901"
        sqlstr += ",tb2.H05902 as tb2_H05902"
        sqlstr += ",tb2.H05903 as tb2_H05903"
        sqlstr += ",tb2.H05904 as tb2_H05904"
        sqlstr += ",tb2.H05801 as tb2_H05801"
        sqlstr += ",tb2.H05802 as tb2_H05802"
        sqlstr += ",tb2.H05803 as tb2_H05803"
        sqlstr += ",tb2.H05804 as tb2_H05804"
        sqlstr += ",tb2.H05701 as tb2_H05701"
        sqlstr += ",tb2.H05702 as tb2_H05702"
        sqlstr += ",tb2.H05703 as tb2_H05703"
        sqlstr += ",tb2.H05704 as tb2_H05704"

        sqlstr += ",tb2.H05501 as tb2_H05501"
        sqlstr += ",tb2.H05502 as tb2_H05502"
        sqlstr += ",tb2.H05503 as tb2_H05503"
        sqlstr += ",tb2.H05504 as tb2_H05504"
        sqlstr += ",tb2.H06501 as tb2_H06501"
        sqlstr += ",tb2.H06502 as tb2_H06502"
        sqlstr += ",tb2.H06503 as tb2_H06503"
        sqlstr += ",tb2.H06504 as tb2_H06504"
        sqlstr += ",tb2.H06401 as tb2_H06401"
        sqlstr += ",tb2.H06402 as tb2_H06402"
        sqlstr += ",tb2.H06403 as tb2_H06403"
        sqlstr += ",tb2.H06404 as tb2_H06404"
        sqlstr += ",tb2.H05401 as tb2_H05401"
        sqlstr += ",tb2.H05402 as tb2_H05402"
        sqlstr += ",tb2.H05403 as tb2_H05403"
        sqlstr += ",tb2.H05404 as tb2_H05404"
        sqlstr += ",tb2.H05301 as tb2_H05301"
        sqlstr += ",tb2.H05302 as tb2_H05302"
        sqlstr += ",tb2.H05303 as tb2_H05303"
        sqlstr += ",tb2.H05304 as tb2_H05304"
        sqlstr += ",tb2.H06301 as tb2_H06301"
        sqlstr += ",tb2.H06302 as tb2_H06302"
        sqlstr += ",tb2.H06303 as tb2_H06303"
        sqlstr += ",tb2.H06304 as tb2_H06304"

        sqlstr += ",tb2.H02601 as tb2_H02601"
        sqlstr += ",tb2.H05601 as tb2_H05601"
        sqlstr += ",tb2.H06601 as tb2_H06601"
        sqlstr += ",tb2.H06001 as tb2_H06001"
        sqlstr += ",tb2.H02602 as tb2_H02602"
        sqlstr += ",tb2.H05602 as tb2_H05602"
        sqlstr += ",tb2.H06602 as tb2_H06602"
        sqlstr += ",tb2.H06002 as tb2_H06002"
        sqlstr += ",tb2.H02603 as tb2_H02603"
        sqlstr += ",tb2.H05603 as tb2_H05603"
        sqlstr += ",tb2.H06603 as tb2_H06603"
        sqlstr += ",tb2.H06003 as tb2_H06003"
        sqlstr += ",tb2.H02604 as tb2_H02604"
        sqlstr += ",tb2.H05604 as tb2_H05604"
        sqlstr += ",tb2.H06604 as tb2_H06604"
        sqlstr += ",tb2.H06004 as tb2_H06004"
        sqlstr += ",tb2.H024I as tb2_H024I"
        sqlstr += ",tb2.H025I as tb2_H025I"
        sqlstr += ",tb2.H023I as tb2_H023I"
        sqlstr += ",tb2.H026I as tb2_H026I"
        sqlstr += ",tb2.H053I as tb2_H053I"
        sqlstr += ",tb2.H054I as tb2_H054I"
        sqlstr += ",tb2.H055I as tb2_H055I"
        sqlstr += ",tb2.H056I as tb2_H056I"
        sqlstr += ",tb2.H057I as tb2_H057I"
        sqlstr += ",tb2.H058I as tb2_H058I"
        sqlstr += ",tb2.H059I as tb2_H059I"
        sqlstr += ",tb2.H060I as tb2_H060I"
        sqlstr += ",tb2.H063I as tb2_H063I"
        sqlstr += ",tb2.H064I as tb2_H064I"
        sqlstr += ",tb2.H065I as tb2_H065I"
        sqlstr += ",tb2.H066I as tb2_H066I"
        ' The tb3 columns begin here. They come from the second inner join, so they only appear
        ' when a matching 様式21HF13 row exists.
        sqlstr += ",tb3.H09301 as tb3_H09301"
        sqlstr += ",tb3.H09302 as tb3_H09302"
        sqlstr += ",tb3.H09303 as tb3_H09303"
        sqlstr += ",tb3.H09304 as tb3_H09304"
        sqlstr += ",tb3.H09401 as tb3_H09401"
        sqlstr += ",tb3.H09402 as tb3_H09402"
        sqlstr += ",tb3.H09403 as tb3_H09403"
        sqlstr += ",tb3.H09404 as tb3_H09404"
        sqlstr += ",tb3.H09501 as tb3_H09501"
        sqlstr += ",tb3.H09502 as tb3_H09502"
        sqlstr += ",tb3.H09503 as tb3_H09503"
        sqlstr += ",tb3.H09504 as tb3_H09504"
        sqlstr += ",tb3.H11301 as tb3_H11301"
        sqlstr += ",tb3.H11302 as tb3_H11302"
        sqlstr += ",tb3.H11303 as tb3_H11303"
        sqlstr += ",tb3.H11304 as tb3_H11304"
        sqlstr += ",tb3.H11401 as tb3_H11401"
        sqlstr += ",tb3.H11402 as tb3_H11402"
        sqlstr += ",tb3.H11403 as tb3_H11403"
        sqlstr += ",tb3.H11404 as tb3_H11404"
        sqlstr += ",tb3.H11501 as tb3_H11501"
        sqlstr += ",tb3.H11502 as tb3_H11502"
        sqlstr += ",tb3.H11503 as tb3_H11503"
        sqlstr += ",tb3.H11504 as tb3_H11504"
        sqlstr += ",tb3.H09601 as tb3_H09601"
        sqlstr += ",tb3.H11601 as tb3_H11601"
        sqlstr += ",tb3.H09602 as tb3_H09602"
        sqlstr += ",tb3.H11602 as tb3_H11602"
        sqlstr += ",tb3.H09603 as tb3_H09603"
        sqlstr += ",tb3.H11603 as tb3_H11603"
        sqlstr += ",tb3.H09604 as tb3_H09604"
        sqlstr += ",tb3.H11604 as tb3_H11604"
        sqlstr += ",tb3.H093I as tb3_H093I"
        sqlstr += ",tb3.H094I as tb3_H094I"
        sqlstr += ",tb3.H095I as tb3_H095I"
        sqlstr += ",tb3.H096I as tb3_H096I"
        sqlstr += ",tb3.H113I as tb3_H113I"
        sqlstr += ",tb3.H114I as tb3_H114I"
        sqlstr += ",tb3.H115I as tb3_H115I"
        sqlstr += ",tb3.H116I as tb3_H116I"
        ' UPDCHK is present in all three tables, and each copy is selected under its own prefixed
        ' alias. Without the prefixes, the three result columns would all share the name UPDCHK.
        sqlstr += ",tb1.UPDCHK as tb1_UPDCHK"
        sqlstr += ",tb2.UPDCHK as tb2_UPDCHK"
        sqlstr += ",tb3.UPDCHK as tb3_UPDCHK"
        ' 様式21HF1 is the driving table. The WHERE clause filters only on tb1, and the joins carry
        ' that filter over to the other two tables.
        sqlstr += " from 様式21HF1 as tb1"
        ' This is an inner join on all three key columns, so a key present in 様式21HF1 but missing
        ' from 様式21HF12 yields no row at all. It does not yield a row with empty tb2 columns.
        sqlstr += " inner join 様式21HF12 as tb2 on tb1.年度 =  tb2.年度 and tb1.都道府県番号 =  tb2.都道府県番号 and tb1.保険者番号 =  tb2.保険者番号"
        ' The same three-column join to 様式21HF13 applies. A result row therefore exists only when
        ' all three tables hold the key.
        sqlstr += " inner join 様式21HF13 as tb3 on tb1.年度 =  tb3.年度 and tb1.都道府県番号 =  tb3.都道府県番号 and tb1.保険者番号 =  tb3.保険者番号"
        ' The year is wrapped in single quotes as a literal, and its text comes from Visual
        ' Basic's Date-to-String conversion inside the & concatenation. The two integers are
        ' inserted unquoted through ToString. For example, prefecture 13 and insurer 1234 give
        ' "tb1.都道府県番号 =  13" and "tb1.保険者番号 =  1234".
        sqlstr += "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "'  " & " and  " & " tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & "  " & " and  " & " tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString
        ' The trailing semicolon ends the statement, so the caller receives a complete query
        ' rather than a fragment to extend.
        sqlstr += ";"

        ' The returned string depends only on the three fields at the time of the call. Calling
        ' again after changing them produces a query for a different key.
        Return sqlstr

    End Function

End Class
