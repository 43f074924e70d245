' Builds the text of one SQL SELECT that reads a single key's data from three tables: 様式24HF01N,
' 様式24HF012N and 様式24HF013N, joined on 年度, 都道府県番号 and 保険者番号. The key comes from three values the
' page class holds: gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ and gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ. They are read only when the string is
' built, so they must be set before the call. Every selected column is renamed with a prefix
' naming its source table. This lets the result carry same-named columns from all three tables
' side by side.
Imports System.Data.SqlClient

Partial Public Class 基024F1続画
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Takes no arguments and only concatenates literals with those three class values, so the same
    ''' key values always give the same text. The order of the += steps below is the order of
    ''' columns in the result set.
    ''' </summary>
    Private Function Sql_Select_Set() As String

        Dim RtnSql As String = ""

        ' The select list keeps one convention: the first item starts with a space and no comma,
        ' and every later item starts with a comma. Moving or deleting the first item means
        ' dropping the comma from whatever becomes first. Otherwise the statement would read
        ' "select ," and fail to parse.
        RtnSql = "select "

        'select_item
        RtnSql += " tb1.年度 as tb1_年度"                           '年度
        ' Each alias is the table prefix, an underscore and the column name; for example
        ' tb1.H04101 becomes tb1_H04101. The key columns are selected from tb1 only, since the
        ' join conditions make the tb2 and tb3 key values equal to them.
        RtnSql += ",tb1.都道府県番号 as tb1_都道府県番号"           '都道府県番号
        RtnSql += ",tb1.保険者番号 as tb1_保険者番号"               '保険者番号

        RtnSql += ",tb1.H04101 as tb1_H04101"                       '集計
        RtnSql += ",tb1.H04102 as tb1_H04102"                       '集計
        RtnSql += ",tb1.H04103 as tb1_H04103"                       '集計
        RtnSql += ",tb1.H04104 as tb1_H04104"                       '集計

        RtnSql += ",tb1.H01101 as tb1_H01101"                       '国保
        RtnSql += ",tb1.H01102 as tb1_H01102"                       '国保
        RtnSql += ",tb1.H01103 as tb1_H01103"                       '国保
        RtnSql += ",tb1.H01104 as tb1_H01104"                       '国保
        RtnSql += ",tb1.H01201 as tb1_H01201"                       '介護
        RtnSql += ",tb1.H01202 as tb1_H01202"                       '介護
        RtnSql += ",tb1.H01203 as tb1_H01203"                       '介護
        RtnSql += ",tb1.H01204 as tb1_H01204"                       '介護
        RtnSql += ",tb1.H01301 as tb1_H01301"                       '後期
        RtnSql += ",tb1.H01302 as tb1_H01302"                       '後期
        RtnSql += ",tb1.H01303 as tb1_H01303"                       '後期
        RtnSql += ",tb1.H01304 as tb1_H01304"                       '後期
        RtnSql += ",tb1.H01401 as tb1_H01401"                       '組合
        RtnSql += ",tb1.H01402 as tb1_H01402"                       '組合
        RtnSql += ",tb1.H01403 as tb1_H01403"                       '組合
        RtnSql += ",tb1.H01404 as tb1_H01404"                       '組合
        RtnSql += ",tb1.H01501 as tb1_H01501"                       '共済
        RtnSql += ",tb1.H01502 as tb1_H01502"                       '共済
        RtnSql += ",tb1.H01503 as tb1_H01503"                       '共済
        RtnSql += ",tb1.H01504 as tb1_H01504"                       '共済
        RtnSql += ",tb1.H01701 as tb1_H01701"                       '計
        RtnSql += ",tb1.H01702 as tb1_H01702"                       '計
        RtnSql += ",tb1.H01703 as tb1_H01703"                       '計
        RtnSql += ",tb1.H01704 as tb1_H01704"                       '計
        RtnSql += ",tb1.H01801 as tb1_H01801"                       '国保
        RtnSql += ",tb1.H01802 as tb1_H01802"                       '国保
        RtnSql += ",tb1.H01803 as tb1_H01803"                       '国保
        RtnSql += ",tb1.H01804 as tb1_H01804"                       '国保
        RtnSql += ",tb1.H01901 as tb1_H01901"                       '後期
        RtnSql += ",tb1.H01902 as tb1_H01902"                       '後期
        RtnSql += ",tb1.H01903 as tb1_H01903"                       '後期
        RtnSql += ",tb1.H01904 as tb1_H01904"                       '後期
        ' These sixteen columns cover four groups (H016, H020, H022 and H010), interleaved by
        ' suffix rather than listed group by group. All four 01 columns come first, then the 02
        ' columns, and so on. Only the result column order depends on this; the aliases are the
        ' same either way.
        RtnSql += ",tb1.H01601 as tb1_H01601"                       'その他
        RtnSql += ",tb1.H02001 as tb1_H02001"                       'その他
        RtnSql += ",tb1.H02201 as tb1_H02201"                       'その他
        RtnSql += ",tb1.H01001 as tb1_H01001"                       'その他
        RtnSql += ",tb1.H01602 as tb1_H01602"                       'その他
        RtnSql += ",tb1.H02002 as tb1_H02002"                       'その他
        RtnSql += ",tb1.H02202 as tb1_H02202"                       'その他
        RtnSql += ",tb1.H01002 as tb1_H01002"                       'その他
        RtnSql += ",tb1.H01603 as tb1_H01603"                       'その他
        RtnSql += ",tb1.H02003 as tb1_H02003"                       'その他
        RtnSql += ",tb1.H02203 as tb1_H02203"                       'その他
        RtnSql += ",tb1.H01003 as tb1_H01003"                       'その他
        RtnSql += ",tb1.H01604 as tb1_H01604"                       'その他
        RtnSql += ",tb1.H02004 as tb1_H02004"                       'その他
        RtnSql += ",tb1.H02204 as tb1_H02204"                       'その他
        RtnSql += ",tb1.H01004 as tb1_H01004"                       'その他
        RtnSql += ",tb1.H013I as tb1_H013I"                         'I
        RtnSql += ",tb1.H014I as tb1_H014I"                         'I
        RtnSql += ",tb1.H015I as tb1_H015I"                         'I
        RtnSql += ",tb1.H016I as tb1_H016I"                         'I
        RtnSql += ",tb1.H017I as tb1_H017I"                         'I
        RtnSql += ",tb1.H018I as tb1_H018I"                         'I
        RtnSql += ",tb1.H019I as tb1_H019I"                         'I
        RtnSql += ",tb1.H020I as tb1_H020I"                         'I
        RtnSql += ",tb1.H011I as tb1_H011I"                         'I
        RtnSql += ",tb1.H012I as tb1_H012I"                         'I
        RtnSql += ",tb1.H022I as tb1_H022I"                         'I
        ' Apart from the three key columns and UPDCHK, 省令8条 is the only tb1 column outside the
        ' H-numbered pattern.
        RtnSql += ",tb1.省令8条 as tb1_省令8条"                         '省令8条

        ' tb2 contributes only its data columns and its UPDCHK. Its key columns are not selected,
        ' because the join makes them equal to tb1's.
        RtnSql += ",tb2.H02301 as tb2_H02301"                       '国保
        RtnSql += ",tb2.H02302 as tb2_H02302"                       '国保
        RtnSql += ",tb2.H02303 as tb2_H02303"                       '国保
        RtnSql += ",tb2.H02304 as tb2_H02304"                       '国保
        RtnSql += ",tb2.H02401 as tb2_H02401"                       '介護
        RtnSql += ",tb2.H02402 as tb2_H02402"                       '介護
        RtnSql += ",tb2.H02403 as tb2_H02403"                       '介護
        RtnSql += ",tb2.H02404 as tb2_H02404"                       '介護
        RtnSql += ",tb2.H02501 as tb2_H02501"                       '後期
        RtnSql += ",tb2.H02502 as tb2_H02502"                       '後期
        RtnSql += ",tb2.H02503 as tb2_H02503"                       '後期
        RtnSql += ",tb2.H02504 as tb2_H02504"                       '後期
        RtnSql += ",tb2.H05901 as tb2_H05901"                       'その他
        RtnSql += ",tb2.H05902 as tb2_H05902"                       'その他
        RtnSql += ",tb2.H05903 as tb2_H05903"                       'その他
        RtnSql += ",tb2.H05904 as tb2_H05904"                       'その他
        RtnSql += ",tb2.H05801 as tb2_H05801"                       'その他
        RtnSql += ",tb2.H05802 as tb2_H05802"                       'その他
        RtnSql += ",tb2.H05803 as tb2_H05803"                       'その他
        RtnSql += ",tb2.H05804 as tb2_H05804"                       'その他
        RtnSql += ",tb2.H05701 as tb2_H05701"                       'その他
        RtnSql += ",tb2.H05702 as tb2_H05702"                       'その他
        RtnSql += ",tb2.H05703 as tb2_H05703"                       'その他
        RtnSql += ",tb2.H05704 as tb2_H05704"                       'その他
        RtnSql += ",tb2.H05501 as tb2_H05501"                       'その他
        RtnSql += ",tb2.H05502 as tb2_H05502"                       'その他
        RtnSql += ",tb2.H05503 as tb2_H05503"                       'その他
        RtnSql += ",tb2.H05504 as tb2_H05504"                       'その他
        RtnSql += ",tb2.H06501 as tb2_H06501"                       'その他
        RtnSql += ",tb2.H06502 as tb2_H06502"                       'その他
        RtnSql += ",tb2.H06503 as tb2_H06503"                       'その他
        RtnSql += ",tb2.H06504 as tb2_H06504"                       'その他
        RtnSql += ",tb2.H06401 as tb2_H06401"                       'その他
        RtnSql += ",tb2.H06402 as tb2_H06402"                       'その他
        RtnSql += ",tb2.H06403 as tb2_H06403"                       'その他
        RtnSql += ",tb2.H06404 as tb2_H06404"                       'その他
        RtnSql += ",tb2.H05401 as tb2_H05401"                       'その他
        RtnSql += ",tb2.H05402 as tb2_H05402"                       'その他
        RtnSql += ",tb2.H05403 as tb2_H05403"                       'その他
        RtnSql += ",tb2.H05404 as tb2_H05404"                       'その他
        RtnSql += ",tb2.H05301 as tb2_H05301"                       'その他
        RtnSql += ",tb2.H05302 as tb2_H05302"                       'その他
        RtnSql += ",tb2.H05303 as tb2_H05303"                       'その他
        RtnSql += ",tb2.H05304 as tb2_H05304"                       'その他
        RtnSql += ",tb2.H06301 as tb2_H06301"                       'その他
        RtnSql += ",tb2.H06302 as tb2_H06302"                       'その他
        RtnSql += ",tb2.H06303 as tb2_H06303"                       'その他
        RtnSql += ",tb2.H06304 as tb2_H06304"                       'その他
        ' Like the tb1 その他 block, these sixteen columns interleave four groups (H026, H056, H060
        ' and H066) by suffix. The four 01 columns come first and the four 04 columns last.
        RtnSql += ",tb2.H02601 as tb2_H02601"                       'Ⅰ.月末時点の後期高齢者の加入者数　65歳以上74歳
        RtnSql += ",tb2.H05601 as tb2_H05601"                       'Ⅰ.月末時点の後期高齢者の加入者数　65歳以上74歳
        RtnSql += ",tb2.H06001 as tb2_H06001"                       'Ⅰ.月末時点の後期高齢者の加入者数　65歳以上74歳
        RtnSql += ",tb2.H06601 as tb2_H06601"                       'Ⅰ.月末時点の後期高齢者の加入者数　65歳以上74歳
        RtnSql += ",tb2.H02602 as tb2_H02602"                       '2.65歳以上74歳以下の者と認定された障害のある者
        RtnSql += ",tb2.H05602 as tb2_H05602"                       '2.65歳以上74歳以下の者と認定された障害のある者
        RtnSql += ",tb2.H06002 as tb2_H06002"                       '2.65歳以上74歳以下の者と認定された障害のある者
        RtnSql += ",tb2.H06602 as tb2_H06602"                       '2.65歳以上74歳以下の者と認定された障害のある者
        RtnSql += ",tb2.H02603 as tb2_H02603"                       '3.74歳以上75歳未満の者
        RtnSql += ",tb2.H05603 as tb2_H05603"                       '3.74歳以上75歳未満の者
        RtnSql += ",tb2.H06003 as tb2_H06003"                       '3.74歳以上75歳未満の者
        RtnSql += ",tb2.H06603 as tb2_H06603"                       '3.74歳以上75歳未満の者
        RtnSql += ",tb2.H02604 as tb2_H02604"                       '4.75歳以上の者
        RtnSql += ",tb2.H05604 as tb2_H05604"                       '4.75歳以上の者
        RtnSql += ",tb2.H06004 as tb2_H06004"                       '4.75歳以上の者
        RtnSql += ",tb2.H06604 as tb2_H06604"                       '4.75歳以上の者
        RtnSql += ",tb2.H024I as tb2_H024I"                         'I
        RtnSql += ",tb2.H025I as tb2_H025I"                         'I
        RtnSql += ",tb2.H023I as tb2_H023I"                         'I
        RtnSql += ",tb2.H026I as tb2_H026I"                         'I
        RtnSql += ",tb2.H053I as tb2_H053I"                         'I
        RtnSql += ",tb2.H054I as tb2_H054I"                         'I
        RtnSql += ",tb2.H055I as tb2_H055I"                         'I
        RtnSql += ",tb2.H056I as tb2_H056I"                         'I
        RtnSql += ",tb2.H057I as tb2_H057I"                         'I
        RtnSql += ",tb2.H058I as tb2_H058I"                         'I
        RtnSql += ",tb2.H059I as tb2_H059I"                         'I
        RtnSql += ",tb2.H060I as tb2_H060I"                         'I
        RtnSql += ",tb2.H063I as tb2_H063I"                         'I
        RtnSql += ",tb2.H064I as tb2_H064I"                         'I
        RtnSql += ",tb2.H065I as tb2_H065I"                         'I
        RtnSql += ",tb2.H066I as tb2_H066I"                         'I


        RtnSql += ",tb3.H09301 as tb3_H09301"                       '国保
        RtnSql += ",tb3.H09302 as tb3_H09302"                       '国保
        RtnSql += ",tb3.H09303 as tb3_H09303"                       '国保
        RtnSql += ",tb3.H09304 as tb3_H09304"                       '国保
        RtnSql += ",tb3.H09401 as tb3_H09401"                       '介護
        RtnSql += ",tb3.H09402 as tb3_H09402"                       '介護
        RtnSql += ",tb3.H09403 as tb3_H09403"                       '介護
        RtnSql += ",tb3.H09404 as tb3_H09404"                       '介護
        RtnSql += ",tb3.H09501 as tb3_H09501"                       '後期
        RtnSql += ",tb3.H09502 as tb3_H09502"                       '後期
        RtnSql += ",tb3.H09503 as tb3_H09503"                       '後期
        RtnSql += ",tb3.H09504 as tb3_H09504"                       '後期
        RtnSql += ",tb3.H11301 as tb3_H11301"                       '国保
        RtnSql += ",tb3.H11302 as tb3_H11302"                       '国保
        RtnSql += ",tb3.H11303 as tb3_H11303"                       '国保
        RtnSql += ",tb3.H11304 as tb3_H11304"                       '国保
        RtnSql += ",tb3.H11401 as tb3_H11401"                       '介護
        RtnSql += ",tb3.H11402 as tb3_H11402"                       '介護
        RtnSql += ",tb3.H11403 as tb3_H11403"                       '介護
        RtnSql += ",tb3.H11404 as tb3_H11404"                       '介護
        RtnSql += ",tb3.H11501 as tb3_H11501"                       '後期
        RtnSql += ",tb3.H11502 as tb3_H11502"                       '後期
        RtnSql += ",tb3.H11503 as tb3_H11503"                       '後期
        RtnSql += ",tb3.H11504 as tb3_H11504"                       '後期
        RtnSql += ",tb3.H03701 as tb3_H03701"                       '前期
        RtnSql += ",tb3.H03702 as tb3_H03702"                       '前期
        RtnSql += ",tb3.H03703 as tb3_H03703"                       '前期
        RtnSql += ",tb3.H03704 as tb3_H03704"                       '前期
        RtnSql += ",tb3.H03801 as tb3_H03801"                       '後期
        RtnSql += ",tb3.H03802 as tb3_H03802"                       '後期
        RtnSql += ",tb3.H03803 as tb3_H03803"                       '後期
        RtnSql += ",tb3.H03804 as tb3_H03804"                       '後期
        RtnSql += ",tb3.H03901 as tb3_H03901"                       '計
        RtnSql += ",tb3.H03902 as tb3_H03902"                       '計
        RtnSql += ",tb3.H03903 as tb3_H03903"                       '計
        RtnSql += ",tb3.H03904 as tb3_H03904"                       '計
        RtnSql += ",tb3.H07701 as tb3_H07701"                       '前期
        RtnSql += ",tb3.H07702 as tb3_H07702"                       '前期
        RtnSql += ",tb3.H07703 as tb3_H07703"                       '前期
        RtnSql += ",tb3.H07704 as tb3_H07704"                       '前期
        RtnSql += ",tb3.H07801 as tb3_H07801"                       '後期
        RtnSql += ",tb3.H07802 as tb3_H07802"                       '後期
        RtnSql += ",tb3.H07803 as tb3_H07803"                       '後期
        RtnSql += ",tb3.H07804 as tb3_H07804"                       '後期
        RtnSql += ",tb3.H07901 as tb3_H07901"                       '計
        RtnSql += ",tb3.H07902 as tb3_H07902"                       '計
        RtnSql += ",tb3.H07903 as tb3_H07903"                       '計
        RtnSql += ",tb3.H07904 as tb3_H07904"                       '計
        RtnSql += ",tb3.H04001 as tb3_H04001"                       '前期
        RtnSql += ",tb3.H09601 as tb3_H09601"                       '後期
        RtnSql += ",tb3.H08001 as tb3_H08001"                       '計
        RtnSql += ",tb3.H11601 as tb3_H11601"                       '計
        RtnSql += ",tb3.H04002 as tb3_H04002"                       '前期
        RtnSql += ",tb3.H09602 as tb3_H09602"                       '後期
        RtnSql += ",tb3.H08002 as tb3_H08002"                       '計
        RtnSql += ",tb3.H11602 as tb3_H11602"                       '計
        RtnSql += ",tb3.H04003 as tb3_H04003"                       '前期
        RtnSql += ",tb3.H09603 as tb3_H09603"                       '後期
        RtnSql += ",tb3.H08003 as tb3_H08003"                       '計
        RtnSql += ",tb3.H11603 as tb3_H11603"                       '計
        RtnSql += ",tb3.H04004 as tb3_H04004"                       '前期
        RtnSql += ",tb3.H09604 as tb3_H09604"                       '後期
        RtnSql += ",tb3.H08004 as tb3_H08004"                       '計
        RtnSql += ",tb3.H11604 as tb3_H11604"                       '計
        RtnSql += ",tb3.H037I as tb3_H037I"                         'I
        RtnSql += ",tb3.H038I as tb3_H038I"                         'I
        RtnSql += ",tb3.H039I as tb3_H039I"                         'I
        RtnSql += ",tb3.H040I as tb3_H040I"                         'I
        RtnSql += ",tb3.H093I as tb3_H093I"                         'I
        RtnSql += ",tb3.H094I as tb3_H094I"                         'I
        RtnSql += ",tb3.H095I as tb3_H095I"                         'I
        RtnSql += ",tb3.H096I as tb3_H096I"                         'I
        RtnSql += ",tb3.H077I as tb3_H077I"                         'I
        RtnSql += ",tb3.H078I as tb3_H078I"                         'I
        RtnSql += ",tb3.H079I as tb3_H079I"                         'I
        RtnSql += ",tb3.H080I as tb3_H080I"                         'I
        RtnSql += ",tb3.H113I as tb3_H113I"                         'I
        RtnSql += ",tb3.H114I as tb3_H114I"                         'I
        RtnSql += ",tb3.H115I as tb3_H115I"                         'I
        RtnSql += ",tb3.H116I as tb3_H116I"                         'I


        ' Each of the three tables has a column named UPDCHK. Without the distinct aliases
        ' tb1_UPDCHK, tb2_UPDCHK and tb3_UPDCHK, the result would hold three columns with one
        ' name, and a lookup by that name could not tell them apart.
        RtnSql += ",tb1.UPDCHK as tb1_UPDCHK"                       '更新チェック
        RtnSql += ",tb2.UPDCHK as tb2_UPDCHK"                       '更新チェック
        RtnSql += ",tb3.UPDCHK as tb3_UPDCHK"                       '更新チェック

        'table
        RtnSql += " from 様式24HF01N as tb1"
        ' Both joins are inner joins on the same three key columns. A row appears only when all
        ' three tables hold a record for that 年度, 都道府県番号 and 保険者番号; if any one table lacks it, the
        ' query returns no rows rather than a row with nulls. The where clause filters on tb1
        ' alone, which is enough because the join conditions carry the key over to tb2 and tb3.
        RtnSql += " inner join 様式24HF012N as tb2 on tb1.年度 =  tb2.年度 and tb1.都道府県番号 =  tb2.都道府県番号 and tb1.保険者番号 =  tb2.保険者番号"
        ' tb3 is joined back to tb1 rather than to tb2. Since both joins are inner joins on equal
        ' keys, the rows returned are the same either way.
        RtnSql += " inner join 様式24HF013N as tb3 on tb1.年度 =  tb3.年度 and tb1.都道府県番号 =  tb3.都道府県番号 and tb1.保険者番号 =  tb3.保険者番号"

        'where
        RtnSql += "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "'  " _
                & " and   tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() _
                & "   and   tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString()

        ' The where clause puts the year inside single quotes, so it reaches SQL as a character
        ' literal. The prefecture and insurer numbers are inserted unquoted through ToString, so
        ' their text must form a valid SQL value on its own. For example, 13 and 123456 give
        ' "tb1.都道府県番号 =  13   and   tb1.保険者番号 =  123456". Each fragment starts with a space so
        ' words from adjacent fragments never run together, and this semicolon ends the statement.
        RtnSql += ";"

        ' Returns the text without running it. Nothing here opens a connection or checks whether
        ' the three key values have been set.
        Return RtnSql

    End Function

End Class
