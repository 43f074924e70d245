' Builds the text of one SQL query that reads a single matching record from two tables, 様式23HF04N
' (alias tb1) and 様式23HF042N (alias tb2), joined on year, prefecture number and insurer number.
' Every selected column is renamed with its table alias as a prefix. Same-named columns, such as
' UPDCHK in both tables, therefore come back under distinct names. The filter values come from the
' page-level fields gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ and gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, which must hold the wanted key before
' Sql_Select_Set is called. The method only returns the string and does not run it.
Partial Public Class 基023F4続画
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Returns the finished statement, which the caller has to execute itself. The field values are
    ''' read at call time, so a later change to them needs a new call.
    ''' </summary>
    Private Function Sql_Select_Set() As String
        Dim e As String = ""
        e = "select "
        e &= " tb1.年度 as tb1_年度"
        e &= ",tb1.都道府県番号 as tb1_都道府県番号"
        e &= ",tb1.保険者番号 as tb1_保険者番号"
        e &= ",tb1.H09101 as tb1_H09101"
        e &= ",tb1.H09201 as tb1_H09201"
        e &= ",tb1.H09301 as tb1_H09301"
        e &= ",tb1.H09401 as tb1_H09401"
        e &= ",tb1.H09501 as tb1_H09501"
        e &= ",tb1.H09601 as tb1_H09601"
        e &= ",tb1.H09701 as tb1_H09701"
        e &= ",tb1.H09801 as tb1_H09801"
        e &= ",tb1.H09901 as tb1_H09901"
        e &= ",tb1.H10001 as tb1_H10001"
        e &= ",tb1.H01001 as tb1_H01001"
        e &= ",tb1.H09102 as tb1_H09102"
        e &= ",tb1.H09202 as tb1_H09202"
        e &= ",tb1.H09302 as tb1_H09302"
        e &= ",tb1.H09402 as tb1_H09402"
        e &= ",tb1.H09502 as tb1_H09502"
        e &= ",tb1.H09602 as tb1_H09602"
        e &= ",tb1.H09702 as tb1_H09702"
        e &= ",tb1.H09802 as tb1_H09802"
        e &= ",tb1.H09902 as tb1_H09902"
        e &= ",tb1.H10002 as tb1_H10002"
        e &= ",tb1.H01002 as tb1_H01002"
        e &= ",tb1.H09103 as tb1_H09103"
        e &= ",tb1.H09203 as tb1_H09203"
        e &= ",tb1.H09303 as tb1_H09303"
        e &= ",tb1.H09403 as tb1_H09403"
        e &= ",tb1.H09503 as tb1_H09503"
        e &= ",tb1.H09603 as tb1_H09603"
        e &= ",tb1.H09703 as tb1_H09703"
        e &= ",tb1.H09803 as tb1_H09803"
        e &= ",tb1.H09903 as tb1_H09903"
        e &= ",tb1.H10003 as tb1_H10003"
        e &= ",tb1.H01003 as tb1_H01003"
        e &= ",tb1.H09104 as tb1_H09104"
        e &= ",tb1.H09204 as tb1_H09204"
        e &= ",tb1.H09304 as tb1_H09304"
        e &= ",tb1.H09404 as tb1_H09404"
        e &= ",tb1.H09504 as tb1_H09504"
        e &= ",tb1.H09604 as tb1_H09604"
        e &= ",tb1.H09704 as tb1_H09704"
        e &= ",tb1.H09804 as tb1_H09804"
        e &= ",tb1.H09904 as tb1_H09904"
        e &= ",tb1.H10004 as tb1_H10004"
        e &= ",tb1.H01004 as tb1_H01004"
        e &= ",tb1.H091I as tb1_H091I"
        e &= ",tb1.H092I as tb1_H092I"
        e &= ",tb1.H093I as tb1_H093I"
        e &= ",tb1.H094I as tb1_H094I"
        e &= ",tb1.H095I as tb1_H095I"
        e &= ",tb1.H096I as tb1_H096I"
        e &= ",tb1.H097I as tb1_H097I"
        e &= ",tb1.H098I as tb1_H098I"
        e &= ",tb1.H099I as tb1_H099I"
        e &= ",tb1.H100I as tb1_H100I"
        ' This is the last tb1 data column before the tb2 columns begin.
        e &= ",tb1.省令8条 as tb1_省令8条"
        e &= ",tb2.H13101 as tb2_H13101"
        e &= ",tb2.H13201 as tb2_H13201"
        e &= ",tb2.H13301 as tb2_H13301"
        e &= ",tb2.H13401 as tb2_H13401"
        e &= ",tb2.H13501 as tb2_H13501"
        e &= ",tb2.H13601 as tb2_H13601"
        e &= ",tb2.H13701 as tb2_H13701"
        e &= ",tb2.H13801 as tb2_H13801"
        e &= ",tb2.H13901 as tb2_H13901"
        e &= ",tb2.H14001 as tb2_H14001"
        e &= ",tb2.H13102 as tb2_H13102"
        e &= ",tb2.H13202 as tb2_H13202"
        e &= ",tb2.H13302 as tb2_H13302"
        e &= ",tb2.H13402 as tb2_H13402"
        e &= ",tb2.H13502 as tb2_H13502"
        e &= ",tb2.H13602 as tb2_H13602"
        e &= ",tb2.H13702 as tb2_H13702"
        e &= ",tb2.H13802 as tb2_H13802"
        e &= ",tb2.H13902 as tb2_H13902"
        e &= ",tb2.H14002 as tb2_H14002"
        e &= ",tb2.H13103 as tb2_H13103"
        e &= ",tb2.H13203 as tb2_H13203"
        e &= ",tb2.H13303 as tb2_H13303"
        e &= ",tb2.H13403 as tb2_H13403"
        e &= ",tb2.H13503 as tb2_H13503"
        e &= ",tb2.H13603 as tb2_H13603"
        e &= ",tb2.H13703 as tb2_H13703"
        e &= ",tb2.H13803 as tb2_H13803"
        e &= ",tb2.H13903 as tb2_H13903"
        e &= ",tb2.H14003 as tb2_H14003"
        e &= ",tb2.H13104 as tb2_H13104"
        e &= ",tb2.H13204 as tb2_H13204"
        e &= ",tb2.H13304 as tb2_H13304"
        e &= ",tb2.H13404 as tb2_H13404"
        e &= ",tb2.H13504 as tb2_H13504"
        e &= ",tb2.H13604 as tb2_H13604"
        e &= ",tb2.H13704 as tb2_H13704"
        e &= ",tb2.H13804 as tb2_H13804"
        e &= ",tb2.H13904 as tb2_H13904"
        e &= ",tb2.H14004 as tb2_H14004"
        e &= ",tb2.H131I as tb2_H131I"
        e &= ",tb2.H132I as tb2_H132I"
        e &= ",tb2.H133I as tb2_H133I"
        e &= ",tb2.H134I as tb2_H134I"
        e &= ",tb2.H135I as tb2_H135I"
        e &= ",tb2.H136I as tb2_H136I"
        e &= ",tb2.H137I as tb2_H137I"
        e &= ",tb2.H138I as tb2_H138I"
        e &= ",tb2.H139I as tb2_H139I"
        e &= ",tb2.H140I as tb2_H140I"
        ' The two UPDCHK columns come back as tb1_UPDCHK and tb2_UPDCHK, so a reader of the result
        ' can tell them apart.
        e &= ",tb1.UPDCHK as tb1_UPDCHK"
        e &= ",tb2.UPDCHK as tb2_UPDCHK"
        e &= " from 様式23HF04N as tb1"
        ' Because this is an inner join, a key present in only one of the two tables yields no
        ' row. If either table lacks the record, the query returns an empty result.
        e &= " inner join 様式23HF042N as tb2 on tb1.年度 =  tb2.年度 and tb1.都道府県番号 =  tb2.都道府県番号 and tb1.保険者番号 =  tb2.保険者番号"
        ' Only tb1 is filtered, and the join carries the same key to tb2. The year is wrapped in
        ' quotes, while the other two values go in bare. For example, a year of 1, prefecture 13
        ' and insurer 100 give "where tb1.年度 = '1' and tb1.都道府県番号 = 13 and tb1.保険者番号 = 100".
        e = e & "  where tb1.年度 =  '" & CStr(gﾈﾝﾄﾞ) & "'   and   tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() & "   and   tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString()
        ' The semicolon ends the statement and is part of the returned text.
        e &= ";"
        Return e
    End Function

End Class
