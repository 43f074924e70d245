' Builds the text of a SELECT statement that reads the rows of table 様式24H0 for one year,
' prefecture number and insurer number. The private function grows its own return value step by
' step, in a fixed order: the select list, then the from clause, the where clause and a closing
' semicolon. The filter values are read from gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ and gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ at the moment
' of the call, so they must hold the wanted keys before it runs. It returns only the string and
' does not run the query itself.
Partial Public Class 基024画
    Inherits System.Web.UI.Page

    '*************************************************************************************************
    '　機能：SQL(Select)設定処理（様式毎に作成）
    '　引数：なし
    '　戻値：SQL(Select)文字列
    '*************************************************************************************************
    Private Function Sql_Select_Set() As String

        ' The function name serves as the result variable, and each += adds to the same string
        ' that End Function returns. The value is reset here, so calling the method again never
        ' carries over text from an earlier call.
        Sql_Select_Set = ""
        Sql_Select_Set = "select "
        '-----　SQL文　項目　-----
        Sql_Select_Set += " " + "tb1.年度 as tb1_年度"
        ' Each item after the first starts with a comma, and the first starts with a space, so the
        ' list needs no trailing-comma cleanup. To add a column, append one more line like this
        ' before the from clause.
        Sql_Select_Set += "," + "tb1.H091 as tb1_H091"
        ' Every column gets the alias tb1_ plus its own name. Code that reads the result by that
        ' name keeps working even if the column order here changes, but code that reads by
        ' position would not.
        Sql_Select_Set += "," + "tb1.入力フラグ as tb1_入力フラグ"
        Sql_Select_Set += "," + "tb1.H092 as tb1_H092"
        Sql_Select_Set += "," + "tb1.H094 as tb1_H094"
        Sql_Select_Set += "," + "tb1.H095 as tb1_H095"
        Sql_Select_Set += "," + "tb1.H097 as tb1_H097"
        Sql_Select_Set += "," + "tb1.H098 as tb1_H098"
        Sql_Select_Set += "," + "tb1.都道府県番号 as tb1_都道府県番号"
        Sql_Select_Set += "," + "tb1.保険者番号 as tb1_保険者番号"
        ' The A and B variants sit apart from their base columns, so H092, H092A and H092B are not
        ' next to each other in the result; the list order is not alphabetical.
        Sql_Select_Set += "," + "tb1.H092A as tb1_H092A"
        Sql_Select_Set += "," + "tb1.H095A as tb1_H095A"
        Sql_Select_Set += "," + "tb1.H098A as tb1_H098A"
        Sql_Select_Set += "," + "tb1.入力フラグ２ as tb1_入力フラグ２"
        Sql_Select_Set += "," + "tb1.A111 as tb1_A111"
        Sql_Select_Set += "," + "tb1.A112 as tb1_A112"
        Sql_Select_Set += "," + "tb1.A114 as tb1_A114"
        Sql_Select_Set += "," + "tb1.A115 as tb1_A115"
        Sql_Select_Set += "," + "tb1.A117 as tb1_A117"
        Sql_Select_Set += "," + "tb1.A118 as tb1_A118"
        Sql_Select_Set += "," + "tb1.A112A as tb1_A112A"
        Sql_Select_Set += "," + "tb1.A115A as tb1_A115A"
        Sql_Select_Set += "," + "tb1.A118A as tb1_A118A"
        Sql_Select_Set += "," + "tb1.H041 as tb1_H041"
        Sql_Select_Set += "," + "tb1.入力フラグ３ as tb1_入力フラグ３"
        ' The B-suffixed columns appear in groups at several points in the list, not all in one
        ' block, so search the whole list before adding one to avoid a duplicate alias.
        Sql_Select_Set += "," + "tb1.H092B as tb1_H092B"
        Sql_Select_Set += "," + "tb1.H095B as tb1_H095B"
        Sql_Select_Set += "," + "tb1.H098B as tb1_H098B"
        Sql_Select_Set += "," + "tb1.A112B as tb1_A112B"
        Sql_Select_Set += "," + "tb1.A115B as tb1_A115B"
        Sql_Select_Set += "," + "tb1.A118B as tb1_A118B"
        Sql_Select_Set += "," + "tb1.H078 as tb1_H078"
        Sql_Select_Set += "," + "tb1.H079 as tb1_H079"
        Sql_Select_Set += "," + "tb1.H080 as tb1_H080"
        Sql_Select_Set += "," + "tb1.H088 as tb1_H088"
        Sql_Select_Set += "," + "tb1.H089 as tb1_H089"
        Sql_Select_Set += "," + "tb1.H090 as tb1_H090"
        Sql_Select_Set += "," + "tb1.H088A as tb1_H088A"
        Sql_Select_Set += "," + "tb1.H089A as tb1_H089A"
        Sql_Select_Set += "," + "tb1.H090A as tb1_H090A"
        Sql_Select_Set += "," + "tb1.H088B as tb1_H088B"
        Sql_Select_Set += "," + "tb1.H089B as tb1_H089B"
        Sql_Select_Set += "," + "tb1.H090B as tb1_H090B"
        Sql_Select_Set += "," + "tb1.H078A as tb1_H078A"
        Sql_Select_Set += "," + "tb1.H079A as tb1_H079A"
        Sql_Select_Set += "," + "tb1.H080A as tb1_H080A"
        Sql_Select_Set += "," + "tb1.H091A as tb1_H091A"
        Sql_Select_Set += "," + "tb1.H094A as tb1_H094A"
        Sql_Select_Set += "," + "tb1.H097A as tb1_H097A"
        Sql_Select_Set += "," + "tb1.A111A as tb1_A111A"
        Sql_Select_Set += "," + "tb1.A114A as tb1_A114A"
        Sql_Select_Set += "," + "tb1.A117A as tb1_A117A"
        Sql_Select_Set += "," + "tb1.H056 as tb1_H056"
        Sql_Select_Set += "," + "tb1.H057 as tb1_H057"
        Sql_Select_Set += "," + "tb1.H058 as tb1_H058"
        Sql_Select_Set += "," + "tb1.H059 as tb1_H059"
        Sql_Select_Set += "," + "tb1.H011 as tb1_H011"
        Sql_Select_Set += "," + "tb1.H012 as tb1_H012"
        Sql_Select_Set += "," + "tb1.H013 as tb1_H013"
        Sql_Select_Set += "," + "tb1.H014 as tb1_H014"
        Sql_Select_Set += "," + "tb1.H015 as tb1_H015"
        Sql_Select_Set += "," + "tb1.H017 as tb1_H017"
        Sql_Select_Set += "," + "tb1.H018 as tb1_H018"
        Sql_Select_Set += "," + "tb1.H019 as tb1_H019"
        Sql_Select_Set += "," + "tb1.H071 as tb1_H071"
        Sql_Select_Set += "," + "tb1.H081 as tb1_H081"
        Sql_Select_Set += "," + "tb1.H060 as tb1_H060"
        Sql_Select_Set += "," + "tb1.H013A as tb1_H013A"
        Sql_Select_Set += "," + "tb1.H014A as tb1_H014A"
        Sql_Select_Set += "," + "tb1.H015A as tb1_H015A"
        Sql_Select_Set += "," + "tb1.H081A as tb1_H081A"
        Sql_Select_Set += "," + "tb1.H023A as tb1_H023A"
        Sql_Select_Set += "," + "tb1.H023 as tb1_H023"
        Sql_Select_Set += "," + "tb1.H024 as tb1_H024"
        Sql_Select_Set += "," + "tb1.H024A as tb1_H024A"
        Sql_Select_Set += "," + "tb1.H025A as tb1_H025A"
        Sql_Select_Set += "," + "tb1.H025 as tb1_H025"
        Sql_Select_Set += "," + "tb1.H027 as tb1_H027"
        Sql_Select_Set += "," + "tb1.H028 as tb1_H028"
        Sql_Select_Set += "," + "tb1.H029 as tb1_H029"
        Sql_Select_Set += "," + "tb1.H013B as tb1_H013B"
        Sql_Select_Set += "," + "tb1.H014B as tb1_H014B"
        Sql_Select_Set += "," + "tb1.H015B as tb1_H015B"
        Sql_Select_Set += "," + "tb1.H023B as tb1_H023B"
        Sql_Select_Set += "," + "tb1.H024B as tb1_H024B"
        Sql_Select_Set += "," + "tb1.H025B as tb1_H025B"
        Sql_Select_Set += "," + "tb1.H081B as tb1_H081B"
        Sql_Select_Set += "," + "tb1.H071A as tb1_H071A"
        Sql_Select_Set += "," + "tb1.H037 as tb1_H037"
        Sql_Select_Set += "," + "tb1.H038 as tb1_H038"
        Sql_Select_Set += "," + "tb1.H039 as tb1_H039"
        Sql_Select_Set += "," + "tb1.H047 as tb1_H047"
        Sql_Select_Set += "," + "tb1.H048 as tb1_H048"
        Sql_Select_Set += "," + "tb1.H049 as tb1_H049"
        Sql_Select_Set += "," + "tb1.H056A as tb1_H056A"
        Sql_Select_Set += "," + "tb1.H016 as tb1_H016"
        Sql_Select_Set += "," + "tb1.H020 as tb1_H020"
        Sql_Select_Set += "," + "tb1.H022 as tb1_H022"
        Sql_Select_Set += "," + "tb1.H016A as tb1_H016A"
        Sql_Select_Set += "," + "tb1.H040 as tb1_H040"
        Sql_Select_Set += "," + "tb1.H016B as tb1_H016B"
        Sql_Select_Set += "," + "tb1.H026 as tb1_H026"
        Sql_Select_Set += "," + "tb1.H030 as tb1_H030"
        Sql_Select_Set += "," + "tb1.H026A as tb1_H026A"
        Sql_Select_Set += "," + "tb1.H050 as tb1_H050"
        Sql_Select_Set += "," + "tb1.H026B as tb1_H026B"
        Sql_Select_Set += "," + "tb1.H100 as tb1_H100"
        Sql_Select_Set += "," + "tb1.H093 as tb1_H093"
        Sql_Select_Set += "," + "tb1.H096 as tb1_H096"
        Sql_Select_Set += "," + "tb1.H099 as tb1_H099"
        Sql_Select_Set += "," + "tb1.A120 as tb1_A120"
        Sql_Select_Set += "," + "tb1.A113 as tb1_A113"
        Sql_Select_Set += "," + "tb1.A116 as tb1_A116"
        Sql_Select_Set += "," + "tb1.A119 as tb1_A119"
        ' Non-code column names such as this one are written as they are, without brackets or
        ' quotes, so they must be names the database accepts without quoting.
        Sql_Select_Set += "," + "tb1.省令8条 as tb1_省令8条"
        ' UPDCHK is the last item, and the next part starts with a space, so the from keyword does
        ' not run into this alias.
        Sql_Select_Set += "," + "tb1.UPDCHK as tb1_UPDCHK"

        '-----　SQL文　From　-----
        Sql_Select_Set += " from 様式24H0 as tb1"


        ' The year is put into the text inside single quotes, so it is compared as a string
        ' literal.
        Sql_Select_Set += "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "' "
        ' The prefecture number is converted with ToString and put in without quotes, so it
        ' appears as a bare numeric literal; a value of 13 gives "tb1.都道府県番号 = 13".
        Sql_Select_Set += " and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString
        ' The insurer number is handled the same way; with prefecture 13 and insurer 100 the
        ' clause ends "tb1.都道府県番号 = 13 and tb1.保険者番号 = 100".
        Sql_Select_Set += "  and  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString
        ' The semicolon ends the statement, so anything a caller appends to the returned string
        ' would come after the statement's end.
        Sql_Select_Set += ";"

    End Function


End Class
