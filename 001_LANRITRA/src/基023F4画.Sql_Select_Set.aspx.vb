' Builds the text of one SQL query that reads a single record spread across the tables 様式23HF04
' and 様式23HF042, matched on year, prefecture number and insurer number. Sql_Select_Set
' concatenates the select list, the join and the filter, and returns the string without running
' it. The filter values come from gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ and gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, so these must hold the
' wanted key before the call.
Partial Public Class 基023F4画
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Every selected column is renamed with a tb1_ or tb2_ prefix, so readers of the result must
    ''' use these aliases. A column name found in both tables, such as UPDCHK, therefore yields two
    ''' distinct result columns.
    ''' </summary>
    Private Function Sql_Select_Set() As String
        Dim strSQL As String = ""
        strSQL = "select "
        ' The three key columns are taken from tb1 only, because the join forces tb2's copies to
        ' be equal.
        strSQL += " tb1.年度 as tb1_年度"
        strSQL += ",tb1.都道府県番号 as tb1_都道府県番号"
        strSQL += ",tb1.保険者番号 as tb1_保険者番号"
        ' tb1's H columns come in four blocks by their last two digits, 01 to 04. Each block lists
        ' H091 through H100 and then H010, eleven columns per block.
        strSQL += ",tb1.H09101 as tb1_H09101"
        strSQL += ",tb1.H09201 as tb1_H09201"
        strSQL += ",tb1.H09301 as tb1_H09301"
        strSQL += ",tb1.H09401 as tb1_H09401"
        strSQL += ",tb1.H09501 as tb1_H09501"
        strSQL += ",tb1.H09601 as tb1_H09601"
        strSQL += ",tb1.H09701 as tb1_H09701"
        strSQL += ",tb1.H09801 as tb1_H09801"
        strSQL += ",tb1.H09901 as tb1_H09901"
        strSQL += ",tb1.H10001 as tb1_H10001"
        strSQL += ",tb1.H01001 as tb1_H01001"
        strSQL += ",tb1.H09102 as tb1_H09102"
        strSQL += ",tb1.H09202 as tb1_H09202"
        strSQL += ",tb1.H09302 as tb1_H09302"
        strSQL += ",tb1.H09402 as tb1_H09402"
        strSQL += ",tb1.H09502 as tb1_H09502"
        strSQL += ",tb1.H09602 as tb1_H09602"
        strSQL += ",tb1.H09702 as tb1_H09702"
        strSQL += ",tb1.H09802 as tb1_H09802"
        strSQL += ",tb1.H09902 as tb1_H09902"
        strSQL += ",tb1.H10002 as tb1_H10002"
        strSQL += ",tb1.H01002 as tb1_H01002"
        strSQL += ",tb1.H09103 as tb1_H09103"
        strSQL += ",tb1.H09203 as tb1_H09203"
        strSQL += ",tb1.H09303 as tb1_H09303"
        strSQL += ",tb1.H09403 as tb1_H09403"
        strSQL += ",tb1.H09503 as tb1_H09503"
        strSQL += ",tb1.H09603 as tb1_H09603"
        strSQL += ",tb1.H09703 as tb1_H09703"
        strSQL += ",tb1.H09803 as tb1_H09803"
        strSQL += ",tb1.H09903 as tb1_H09903"
        strSQL += ",tb1.H10003 as tb1_H10003"
        strSQL += ",tb1.H01003 as tb1_H01003"
        strSQL += ",tb1.H09104 as tb1_H09104"
        strSQL += ",tb1.H09204 as tb1_H09204"
        strSQL += ",tb1.H09304 as tb1_H09304"
        strSQL += ",tb1.H09404 as tb1_H09404"
        strSQL += ",tb1.H09504 as tb1_H09504"
        strSQL += ",tb1.H09604 as tb1_H09604"
        strSQL += ",tb1.H09704 as tb1_H09704"
        strSQL += ",tb1.H09804 as tb1_H09804"
        strSQL += ",tb1.H09904 as tb1_H09904"
        strSQL += ",tb1.H10004 as tb1_H10004"
        strSQL += ",tb1.H01004 as tb1_H01004"
        ' After the four numbered blocks, tb1 adds ten columns ending in I, H091I to H100I, with
        ' no H010 counterpart.
        strSQL += ",tb1.H091I as tb1_H091I"
        strSQL += ",tb1.H092I as tb1_H092I"
        strSQL += ",tb1.H093I as tb1_H093I"
        strSQL += ",tb1.H094I as tb1_H094I"
        strSQL += ",tb1.H095I as tb1_H095I"
        strSQL += ",tb1.H096I as tb1_H096I"
        strSQL += ",tb1.H097I as tb1_H097I"
        strSQL += ",tb1.H098I as tb1_H098I"
        strSQL += ",tb1.H099I as tb1_H099I"
        strSQL += ",tb1.H100I as tb1_H100I"
        strSQL += ",tb1.省令8条 as tb1_省令8条"
        ' tb2 follows the same 01 to 04 block pattern but covers H131 through H140, ten columns
        ' per block, and then ten columns ending in I.
        strSQL += ",tb2.H13101 as tb2_H13101"
        strSQL += ",tb2.H13201 as tb2_H13201"
        strSQL += ",tb2.H13301 as tb2_H13301"
        strSQL += ",tb2.H13401 as tb2_H13401"
        strSQL += ",tb2.H13501 as tb2_H13501"
        strSQL += ",tb2.H13601 as tb2_H13601"
        strSQL += ",tb2.H13701 as tb2_H13701"
        strSQL += ",tb2.H13801 as tb2_H13801"
        strSQL += ",tb2.H13901 as tb2_H13901"
        strSQL += ",tb2.H14001 as tb2_H14001"
        strSQL += ",tb2.H13102 as tb2_H13102"
        strSQL += ",tb2.H13202 as tb2_H13202"
        strSQL += ",tb2.H13302 as tb2_H13302"
        strSQL += ",tb2.H13402 as tb2_H13402"
        strSQL += ",tb2.H13502 as tb2_H13502"
        strSQL += ",tb2.H13602 as tb2_H13602"
        strSQL += ",tb2.H13702 as tb2_H13702"
        strSQL += ",tb2.H13802 as tb2_H13802"
        strSQL += ",tb2.H13902 as tb2_H13902"
        strSQL += ",tb2.H14002 as tb2_H14002"
        strSQL += ",tb2.H13103 as tb2_H13103"
        strSQL += ",tb2.H13203 as tb2_H13203"
        strSQL += ",tb2.H13303 as tb2_H13303"
        strSQL += ",tb2.H13403 as tb2_H13403"
        strSQL += ",tb2.H13503 as tb2_H13503"
        strSQL += ",tb2.H13603 as tb2_H13603"
        strSQL += ",tb2.H13703 as tb2_H13703"
        strSQL += ",tb2.H13803 as tb2_H13803"
        strSQL += ",tb2.H13903 as tb2_H13903"
        strSQL += ",tb2.H14003 as tb2_H14003"
        strSQL += ",tb2.H13104 as tb2_H13104"
        strSQL += ",tb2.H13204 as tb2_H13204"
        strSQL += ",tb2.H13304 as tb2_H13304"
        strSQL += ",tb2.H13404 as tb2_H13404"
        strSQL += ",tb2.H13504 as tb2_H13504"
        strSQL += ",tb2.H13604 as tb2_H13604"
        strSQL += ",tb2.H13704 as tb2_H13704"
        strSQL += ",tb2.H13804 as tb2_H13804"
        strSQL += ",tb2.H13904 as tb2_H13904"
        strSQL += ",tb2.H14004 as tb2_H14004"
        strSQL += ",tb2.H131I as tb2_H131I"
        strSQL += ",tb2.H132I as tb2_H132I"
        strSQL += ",tb2.H133I as tb2_H133I"
        strSQL += ",tb2.H134I as tb2_H134I"
        strSQL += ",tb2.H135I as tb2_H135I"
        strSQL += ",tb2.H136I as tb2_H136I"
        strSQL += ",tb2.H137I as tb2_H137I"
        strSQL += ",tb2.H138I as tb2_H138I"
        strSQL += ",tb2.H139I as tb2_H139I"
        strSQL += ",tb2.H140I as tb2_H140I"
        ' Both UPDCHK values are returned side by side under separate aliases.
        strSQL += ",tb1.UPDCHK as tb1_UPDCHK"
        strSQL += ",tb2.UPDCHK as tb2_UPDCHK"
        strSQL += " from 様式23HF04 as tb1"
        ' An inner join returns a row only when both tables hold a row with the same three keys.
        ' If 様式23HF042 lacks that row, the query yields nothing even when 様式23HF04 has data.
        strSQL += " inner join 様式23HF042 as tb2 on tb1.年度 =  tb2.年度 and tb1.都道府県番号 =  tb2.都道府県番号 and tb1.保険者番号 =  tb2.保険者番号"
        ' The year is wrapped in single quotes and compared as a string literal, while the two
        ' numbers below are written unquoted through ToString. For example, year 2020, prefecture
        ' 13 and insurer 1234 compare 年度 with '2020', 都道府県番号 with 13 and 保険者番号 with 1234.
        strSQL += "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "'"
        strSQL += "   and   tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString()
        strSQL += "   and   tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString()
        ' The statement is closed with a semicolon and returned as built.
        strSQL += ";"
        Return strSQL
    End Function

End Class
