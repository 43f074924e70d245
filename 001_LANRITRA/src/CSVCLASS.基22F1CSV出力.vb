Option Strict Off
Imports Microsoft.VisualBasic
Imports System
Imports System.IO
Imports System.Web.HttpServerUtility

Imports System.Data.Odbc

Partial Public Class CSVCLASS

    '********************************************************************************
    '　機能：基本情報２２表Ｆ－１  /  CSVファイル出力処理
    '　引数：g選択                  (I)0=指定保険者、1=選択済保険者
    '　　　：pPATH                  (I)出力パス
    '　　　：pﾈﾝﾄﾞ                  (I)年度
    '　　　：pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ          (I)都道府県番号
    '　　　：pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ            (I)保険者番号
    '　戻値：True=正常終了、False=異常終了
    '********************************************************************************
    Function 基22F1CSV出力(ByVal g選択 As Integer, ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        ' Writes the 22表F-1 rows for one year and prefecture to pPATH. Failures inside Try are
        ' rethrown, so a caller gets either True or an exception; False is never returned.
        Dim RS As OdbcDataReader = Nothing
        ' The query is built as one string by concatenation and run as a single statement; no
        ' value is bound as a parameter. Each input is pasted in with its own conversion. The year
        ' goes inside quotes with every single quote doubled, so O'X becomes 'O''X'. The
        ' prefecture and insurer numbers go through Val and appear as bare numbers. Val reads
        ' leading digits, so "13" and "13a" both give 13, while an empty or non-numeric string
        ' gives 0 and then matches only rows numbered 0.
        Dim SQL As String = ""

        ' STRLIN holds one CSV line at a time. It is filled with the header first, then cleared at
        ' the start of every data row and rebuilt, so nothing from one row carries into the next.
        Dim STRLIN As String = ""
        ' OPENFG starts False and becomes True only once the writer exists. The writer is created
        ' before Try, so if its constructor fails, neither Catch nor Finally runs for that call.
        Dim OPENFG As Boolean = False

        'ＳＱＬ文の生成
        SQL = "select "
        ' The select list comes in five blocks: the columns ending in 01, then 02, 03 and 04, and
        ' last the columns ending in I. Each alias is its table prefix, an underscore and the
        ' column name. The loop reads every value only through these aliases, so renaming an alias
        ' here needs the matching RS(...) name changed too, or the reader throws when that row is
        ' read.
        SQL += " tb1.年度 As tb1_年度"
        SQL += ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL += ",tb1.保険者番号 As tb1_保険者番号"
        ' Each of the four numbered blocks holds 37 columns. From tb1 come H010 to H020 and H022,
        ' twelve in all. Then come four tb2 columns H023 to H026, four tb3 columns H093 to H096,
        ' one tb1 column H041, eight tb2 columns H053 to H060, four tb2 columns H063 to H066 and
        ' four tb3 columns H113 to H116.
        SQL += ",tb1.H01001 As tb1_H01001"
        SQL += ",tb1.H01101 As tb1_H01101"
        SQL += ",tb1.H01201 As tb1_H01201"
        SQL += ",tb1.H01301 As tb1_H01301"
        SQL += ",tb1.H01401 As tb1_H01401"
        SQL += ",tb1.H01501 As tb1_H01501"
        SQL += ",tb1.H01601 As tb1_H01601"
        SQL += ",tb1.H01701 As tb1_H01701"
        SQL += ",tb1.H01801 As tb1_H01801"
        SQL += ",tb1.H01901 As tb1_H01901"
        SQL += ",tb1.H02001 As tb1_H02001"
        ' No block has an H021 column. The numbering goes straight from H020 to H022 here, in
        ' every later block, in the header and in the data line alike.
        SQL += ",tb1.H02201 As tb1_H02201"
        SQL += ",tb2.H02301 As tb2_H02301"
        SQL += ",tb2.H02401 As tb2_H02401"
        SQL += ",tb2.H02501 As tb2_H02501"
        SQL += ",tb2.H02601 As tb2_H02601"
        SQL += ",tb3.H09301 As tb3_H09301"
        SQL += ",tb3.H09401 As tb3_H09401"
        SQL += ",tb3.H09501 As tb3_H09501"
        SQL += ",tb3.H09601 As tb3_H09601"
        SQL += ",tb1.H04101 As tb1_H04101"
        SQL += ",tb2.H05301 As tb2_H05301"
        SQL += ",tb2.H05401 As tb2_H05401"
        SQL += ",tb2.H05501 As tb2_H05501"
        SQL += ",tb2.H05601 As tb2_H05601"
        SQL += ",tb2.H05701 As tb2_H05701"
        SQL += ",tb2.H05801 As tb2_H05801"
        SQL += ",tb2.H05901 As tb2_H05901"
        SQL += ",tb2.H06001 As tb2_H06001"
        SQL += ",tb2.H06301 As tb2_H06301"
        SQL += ",tb2.H06401 As tb2_H06401"
        SQL += ",tb2.H06501 As tb2_H06501"
        SQL += ",tb2.H06601 As tb2_H06601"
        SQL += ",tb3.H11301 As tb3_H11301"
        SQL += ",tb3.H11401 As tb3_H11401"
        SQL += ",tb3.H11501 As tb3_H11501"
        SQL += ",tb3.H11601 As tb3_H11601"
        ' This block repeats the 01 block column for column, with only the last two digits
        ' changed. Keeping the four blocks parallel lets the header reuse one 37-name list with a
        ' letter appended.
        SQL += ",tb1.H01002 As tb1_H01002"
        SQL += ",tb1.H01102 As tb1_H01102"
        SQL += ",tb1.H01202 As tb1_H01202"
        SQL += ",tb1.H01302 As tb1_H01302"
        SQL += ",tb1.H01402 As tb1_H01402"
        SQL += ",tb1.H01502 As tb1_H01502"
        SQL += ",tb1.H01602 As tb1_H01602"
        SQL += ",tb1.H01702 As tb1_H01702"
        SQL += ",tb1.H01802 As tb1_H01802"
        SQL += ",tb1.H01902 As tb1_H01902"
        SQL += ",tb1.H02002 As tb1_H02002"
        SQL += ",tb1.H02202 As tb1_H02202"
        SQL += ",tb2.H02302 As tb2_H02302"
        SQL += ",tb2.H02402 As tb2_H02402"
        SQL += ",tb2.H02502 As tb2_H02502"
        SQL += ",tb2.H02602 As tb2_H02602"
        SQL += ",tb3.H09302 As tb3_H09302"
        SQL += ",tb3.H09402 As tb3_H09402"
        SQL += ",tb3.H09502 As tb3_H09502"
        SQL += ",tb3.H09602 As tb3_H09602"
        SQL += ",tb1.H04102 As tb1_H04102"
        SQL += ",tb2.H05302 As tb2_H05302"
        SQL += ",tb2.H05402 As tb2_H05402"
        SQL += ",tb2.H05502 As tb2_H05502"
        SQL += ",tb2.H05602 As tb2_H05602"
        SQL += ",tb2.H05702 As tb2_H05702"
        SQL += ",tb2.H05802 As tb2_H05802"
        SQL += ",tb2.H05902 As tb2_H05902"
        SQL += ",tb2.H06002 As tb2_H06002"
        SQL += ",tb2.H06302 As tb2_H06302"
        SQL += ",tb2.H06402 As tb2_H06402"
        SQL += ",tb2.H06502 As tb2_H06502"
        SQL += ",tb2.H06602 As tb2_H06602"
        SQL += ",tb3.H11302 As tb3_H11302"
        SQL += ",tb3.H11402 As tb3_H11402"
        SQL += ",tb3.H11502 As tb3_H11502"
        SQL += ",tb3.H11602 As tb3_H11602"
        ' The 03 block has the same 37 columns in the same order as the 01 block.
        SQL += ",tb1.H01003 As tb1_H01003"
        SQL += ",tb1.H01103 As tb1_H01103"
        SQL += ",tb1.H01203 As tb1_H01203"
        SQL += ",tb1.H01303 As tb1_H01303"
        SQL += ",tb1.H01403 As tb1_H01403"
        SQL += ",tb1.H01503 As tb1_H01503"
        SQL += ",tb1.H01603 As tb1_H01603"
        SQL += ",tb1.H01703 As tb1_H01703"
        SQL += ",tb1.H01803 As tb1_H01803"
        SQL += ",tb1.H01903 As tb1_H01903"
        SQL += ",tb1.H02003 As tb1_H02003"
        SQL += ",tb1.H02203 As tb1_H02203"
        SQL += ",tb2.H02303 As tb2_H02303"
        SQL += ",tb2.H02403 As tb2_H02403"
        SQL += ",tb2.H02503 As tb2_H02503"
        SQL += ",tb2.H02603 As tb2_H02603"
        SQL += ",tb3.H09303 As tb3_H09303"
        SQL += ",tb3.H09403 As tb3_H09403"
        SQL += ",tb3.H09503 As tb3_H09503"
        SQL += ",tb3.H09603 As tb3_H09603"
        SQL += ",tb1.H04103 As tb1_H04103"
        SQL += ",tb2.H05303 As tb2_H05303"
        SQL += ",tb2.H05403 As tb2_H05403"
        SQL += ",tb2.H05503 As tb2_H05503"
        SQL += ",tb2.H05603 As tb2_H05603"
        SQL += ",tb2.H05703 As tb2_H05703"
        SQL += ",tb2.H05803 As tb2_H05803"
        SQL += ",tb2.H05903 As tb2_H05903"
        SQL += ",tb2.H06003 As tb2_H06003"
        SQL += ",tb2.H06303 As tb2_H06303"
        SQL += ",tb2.H06403 As tb2_H06403"
        SQL += ",tb2.H06503 As tb2_H06503"
        SQL += ",tb2.H06603 As tb2_H06603"
        SQL += ",tb3.H11303 As tb3_H11303"
        SQL += ",tb3.H11403 As tb3_H11403"
        SQL += ",tb3.H11503 As tb3_H11503"
        SQL += ",tb3.H11603 As tb3_H11603"
        ' The 04 block has the same 37 columns again, and it is the last of the numbered blocks.
        SQL += ",tb1.H01004 As tb1_H01004"
        SQL += ",tb1.H01104 As tb1_H01104"
        SQL += ",tb1.H01204 As tb1_H01204"
        SQL += ",tb1.H01304 As tb1_H01304"
        SQL += ",tb1.H01404 As tb1_H01404"
        SQL += ",tb1.H01504 As tb1_H01504"
        SQL += ",tb1.H01604 As tb1_H01604"
        SQL += ",tb1.H01704 As tb1_H01704"
        SQL += ",tb1.H01804 As tb1_H01804"
        SQL += ",tb1.H01904 As tb1_H01904"
        SQL += ",tb1.H02004 As tb1_H02004"
        SQL += ",tb1.H02204 As tb1_H02204"
        SQL += ",tb2.H02304 As tb2_H02304"
        SQL += ",tb2.H02404 As tb2_H02404"
        SQL += ",tb2.H02504 As tb2_H02504"
        SQL += ",tb2.H02604 As tb2_H02604"
        SQL += ",tb3.H09304 As tb3_H09304"
        SQL += ",tb3.H09404 As tb3_H09404"
        SQL += ",tb3.H09504 As tb3_H09504"
        SQL += ",tb3.H09604 As tb3_H09604"
        SQL += ",tb1.H04104 As tb1_H04104"
        SQL += ",tb2.H05304 As tb2_H05304"
        SQL += ",tb2.H05404 As tb2_H05404"
        SQL += ",tb2.H05504 As tb2_H05504"
        SQL += ",tb2.H05604 As tb2_H05604"
        SQL += ",tb2.H05704 As tb2_H05704"
        SQL += ",tb2.H05804 As tb2_H05804"
        SQL += ",tb2.H05904 As tb2_H05904"
        SQL += ",tb2.H06004 As tb2_H06004"
        SQL += ",tb2.H06304 As tb2_H06304"
        SQL += ",tb2.H06404 As tb2_H06404"
        SQL += ",tb2.H06504 As tb2_H06504"
        SQL += ",tb2.H06604 As tb2_H06604"
        SQL += ",tb3.H11304 As tb3_H11304"
        SQL += ",tb3.H11404 As tb3_H11404"
        SQL += ",tb3.H11504 As tb3_H11504"
        SQL += ",tb3.H11604 As tb3_H11604"
        SQL += ",tb1.H011I As tb1_H011I"
        SQL += ",tb1.H012I As tb1_H012I"
        SQL += ",tb1.H013I As tb1_H013I"
        SQL += ",tb1.H014I As tb1_H014I"
        SQL += ",tb1.H015I As tb1_H015I"
        SQL += ",tb1.H016I As tb1_H016I"
        SQL += ",tb1.H017I As tb1_H017I"
        SQL += ",tb1.H018I As tb1_H018I"
        SQL += ",tb1.H019I As tb1_H019I"
        SQL += ",tb1.H020I As tb1_H020I"
        ' H022I follows H020I directly, with no H021I, in keeping with the numbered blocks.
        SQL += ",tb1.H022I As tb1_H022I"
        SQL += ",tb2.H023I As tb2_H023I"
        SQL += ",tb2.H024I As tb2_H024I"
        SQL += ",tb2.H025I As tb2_H025I"
        SQL += ",tb2.H026I As tb2_H026I"
        SQL += ",tb3.H093I As tb3_H093I"
        SQL += ",tb3.H094I As tb3_H094I"
        SQL += ",tb3.H095I As tb3_H095I"
        SQL += ",tb3.H096I As tb3_H096I"
        ' With no H041I in this block, the tb2 columns H053I to H060I follow the tb3 columns H093I
        ' to H096I directly. The header and the data line keep that same order.
        SQL += ",tb2.H053I As tb2_H053I"
        SQL += ",tb2.H054I As tb2_H054I"
        SQL += ",tb2.H055I As tb2_H055I"
        SQL += ",tb2.H056I As tb2_H056I"
        SQL += ",tb2.H057I As tb2_H057I"
        SQL += ",tb2.H058I As tb2_H058I"
        SQL += ",tb2.H059I As tb2_H059I"
        SQL += ",tb2.H060I As tb2_H060I"
        SQL += ",tb2.H063I As tb2_H063I"
        SQL += ",tb2.H064I As tb2_H064I"
        SQL += ",tb2.H065I As tb2_H065I"
        SQL += ",tb2.H066I As tb2_H066I"
        SQL += ",tb3.H113I As tb3_H113I"
        SQL += ",tb3.H114I As tb3_H114I"
        SQL += ",tb3.H115I As tb3_H115I"
        SQL += ",tb3.H116I As tb3_H116I"
        ' tb1 is the driving table. The where filters, the ordering and the key columns written to
        ' the file all come from tb1, and tb2 and tb3 are reached only through the joins.
        SQL += " from 様式22HF1 As tb1 "
        ' Both joins are inner joins on year, prefecture and insurer. An insurer is exported only
        ' when it has a row in all three of 様式22HF1, 様式22HF12 and 様式22HF13.
        SQL += " inner join 様式22HF12 As tb2 On tb1.年度 =  tb2.年度 And tb1.都道府県番号 =  tb2.都道府県番号 And tb1.保険者番号 =  tb2.保険者番号"
        ' Each join matches on all three key columns. A key with more than one row in 様式22HF12 or
        ' 様式22HF13 would give one result row per combination, and the loop writes one line per
        ' result row. In the where clause that follows, an insurer with no 保険者マスタ row gets NULL
        ' from the subquery, and NULL=1 is not true, so that insurer is left out when g選択 is 1.
        SQL += " inner join 様式22HF13 As tb3 On tb1.年度 =  tb3.年度 And tb1.都道府県番号 =  tb3.都道府県番号 And tb1.保険者番号 =  tb3.保険者番号"
        ' g選択 is pasted into the SQL as a literal, so the database picks the branch. 0 keeps only
        ' the given insurer, and 1 keeps every insurer whose master row has SEL=1. Any other value
        ' matches no row, and the file is then deleted in Finally.
        SQL += " where tb1.年度='" + Replace(pﾈﾝﾄﾞ, "'", "''") + "'" _
            & "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) _
            & "   and   ((" & g選択 & "=0   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ) & ") " _
            & " or " _
            & " (" & g選択 & "=1 and   (select SEL from 保険者マスタ where TCD=tb1.都道府県番号   and   HCD=tb1.保険者番号)=1)) "
        ' Year and prefecture are fixed by the where clause, so in practice rows come out ordered
        ' by insurer number.
        SQL += " ORDER BY" _
            & " tb1.年度 ASC" _
            & " , tb1.都道府県番号 ASC" _
            & " , tb1.保険者番号 ASC "

        '初期設定
        基22F1CSV出力 = False
        'ファイルオープン
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        ' The writer is opened before Try with append False, so an existing file is overwritten.
        ' If the path cannot be opened, that exception leaves unwrapped and nothing below runs.
        ' Code page 932 is Shift-JIS.
        Dim sw As New System.IO.StreamWriter(pPATH, False, enc)
        ' OPENFG records that sw still needs closing. Finally closes it only when Try did not
        ' reach its own Close.
        OPENFG = True

        ' Everything from the header write to the writer's Close runs inside this Try. A failure
        ' at any point, whether in writing, the query, a column lookup or a value conversion,
        ' passes through Catch and then Finally before leaving the function.
        Try

            'CSVファイル項目名の生成
            STRLIN = ""
            STRLIN += """" & "年度" & """"
            STRLIN += "," & """" & "都道府県番号" & """"
            STRLIN += "," & """" & "市町村番号" & """"
            STRLIN += "," & """" & "市町村名" & """"
            ' Names without a letter belong to the first data block, which holds the 01 columns.
            ' The A, B and C blocks below repeat these 37 names in the same order, each with one
            ' letter appended.
            STRLIN += "," & """" & "#010" & """"
            STRLIN += "," & """" & "#011" & """"
            STRLIN += "," & """" & "#012" & """"
            STRLIN += "," & """" & "#013" & """"
            STRLIN += "," & """" & "#014" & """"
            STRLIN += "," & """" & "#015" & """"
            STRLIN += "," & """" & "#016" & """"
            STRLIN += "," & """" & "#017" & """"
            STRLIN += "," & """" & "#018" & """"
            STRLIN += "," & """" & "#019" & """"
            STRLIN += "," & """" & "#020" & """"
            STRLIN += "," & """" & "#022" & """"
            STRLIN += "," & """" & "#023" & """"
            STRLIN += "," & """" & "#024" & """"
            STRLIN += "," & """" & "#025" & """"
            STRLIN += "," & """" & "#026" & """"
            ' #093 to #096 come right after #026, just as the data line reads H09301 to H09601
            ' after H02601.
            STRLIN += "," & """" & "#093" & """"
            STRLIN += "," & """" & "#094" & """"
            STRLIN += "," & """" & "#095" & """"
            STRLIN += "," & """" & "#096" & """"
            STRLIN += "," & """" & "#053" & """"
            STRLIN += "," & """" & "#054" & """"
            STRLIN += "," & """" & "#055" & """"
            STRLIN += "," & """" & "#056" & """"
            STRLIN += "," & """" & "#057" & """"
            STRLIN += "," & """" & "#058" & """"
            STRLIN += "," & """" & "#059" & """"
            STRLIN += "," & """" & "#060" & """"
            STRLIN += "," & """" & "#041" & """"
            ' #063 to #066 and then #113 to #116 close the first block at its 37th name. That is
            ' the same count the data line writes before it reaches H01002.
            STRLIN += "," & """" & "#063" & """"
            STRLIN += "," & """" & "#064" & """"
            STRLIN += "," & """" & "#065" & """"
            STRLIN += "," & """" & "#066" & """"
            STRLIN += "," & """" & "#113" & """"
            STRLIN += "," & """" & "#114" & """"
            STRLIN += "," & """" & "#115" & """"
            STRLIN += "," & """" & "#116" & """"
            ' The A block begins here: the first block's 37 names in the same order, each with A
            ' appended.
            STRLIN += "," & """" & "#010A" & """"
            STRLIN += "," & """" & "#011A" & """"
            STRLIN += "," & """" & "#012A" & """"
            STRLIN += "," & """" & "#013A" & """"
            STRLIN += "," & """" & "#014A" & """"
            STRLIN += "," & """" & "#015A" & """"
            STRLIN += "," & """" & "#016A" & """"
            STRLIN += "," & """" & "#017A" & """"
            STRLIN += "," & """" & "#018A" & """"
            STRLIN += "," & """" & "#019A" & """"
            STRLIN += "," & """" & "#020A" & """"
            STRLIN += "," & """" & "#022A" & """"
            STRLIN += "," & """" & "#023A" & """"
            STRLIN += "," & """" & "#024A" & """"
            STRLIN += "," & """" & "#025A" & """"
            STRLIN += "," & """" & "#026A" & """"
            STRLIN += "," & """" & "#093A" & """"
            STRLIN += "," & """" & "#094A" & """"
            STRLIN += "," & """" & "#095A" & """"
            STRLIN += "," & """" & "#096A" & """"
            STRLIN += "," & """" & "#053A" & """"
            STRLIN += "," & """" & "#054A" & """"
            STRLIN += "," & """" & "#055A" & """"
            STRLIN += "," & """" & "#056A" & """"
            STRLIN += "," & """" & "#057A" & """"
            STRLIN += "," & """" & "#058A" & """"
            STRLIN += "," & """" & "#059A" & """"
            STRLIN += "," & """" & "#060A" & """"
            STRLIN += "," & """" & "#041A" & """"
            STRLIN += "," & """" & "#063A" & """"
            STRLIN += "," & """" & "#064A" & """"
            STRLIN += "," & """" & "#065A" & """"
            STRLIN += "," & """" & "#066A" & """"
            STRLIN += "," & """" & "#113A" & """"
            STRLIN += "," & """" & "#114A" & """"
            STRLIN += "," & """" & "#115A" & """"
            STRLIN += "," & """" & "#116A" & """"
            ' The B block begins here: the same 37 names, each with B appended.
            STRLIN += "," & """" & "#010B" & """"
            STRLIN += "," & """" & "#011B" & """"
            STRLIN += "," & """" & "#012B" & """"
            STRLIN += "," & """" & "#013B" & """"
            STRLIN += "," & """" & "#014B" & """"
            STRLIN += "," & """" & "#015B" & """"
            STRLIN += "," & """" & "#016B" & """"
            STRLIN += "," & """" & "#017B" & """"
            STRLIN += "," & """" & "#018B" & """"
            STRLIN += "," & """" & "#019B" & """"
            STRLIN += "," & """" & "#020B" & """"
            STRLIN += "," & """" & "#022B" & """"
            STRLIN += "," & """" & "#023B" & """"
            STRLIN += "," & """" & "#024B" & """"
            STRLIN += "," & """" & "#025B" & """"
            STRLIN += "," & """" & "#026B" & """"
            STRLIN += "," & """" & "#093B" & """"
            STRLIN += "," & """" & "#094B" & """"
            STRLIN += "," & """" & "#095B" & """"
            STRLIN += "," & """" & "#096B" & """"
            STRLIN += "," & """" & "#053B" & """"
            STRLIN += "," & """" & "#054B" & """"
            STRLIN += "," & """" & "#055B" & """"
            STRLIN += "," & """" & "#056B" & """"
            STRLIN += "," & """" & "#057B" & """"
            STRLIN += "," & """" & "#058B" & """"
            STRLIN += "," & """" & "#059B" & """"
            STRLIN += "," & """" & "#060B" & """"
            STRLIN += "," & """" & "#041B" & """"
            STRLIN += "," & """" & "#063B" & """"
            STRLIN += "," & """" & "#064B" & """"
            STRLIN += "," & """" & "#065B" & """"
            STRLIN += "," & """" & "#066B" & """"
            STRLIN += "," & """" & "#113B" & """"
            STRLIN += "," & """" & "#114B" & """"
            STRLIN += "," & """" & "#115B" & """"
            STRLIN += "," & """" & "#116B" & """"
            STRLIN += "," & """" & "#010C" & """"
            STRLIN += "," & """" & "#011C" & """"
            STRLIN += "," & """" & "#012C" & """"
            STRLIN += "," & """" & "#013C" & """"
            STRLIN += "," & """" & "#014C" & """"
            STRLIN += "," & """" & "#015C" & """"
            STRLIN += "," & """" & "#016C" & """"
            STRLIN += "," & """" & "#017C" & """"
            STRLIN += "," & """" & "#018C" & """"
            STRLIN += "," & """" & "#019C" & """"
            STRLIN += "," & """" & "#020C" & """"
            STRLIN += "," & """" & "#022C" & """"
            STRLIN += "," & """" & "#023C" & """"
            STRLIN += "," & """" & "#024C" & """"
            STRLIN += "," & """" & "#025C" & """"
            STRLIN += "," & """" & "#026C" & """"
            STRLIN += "," & """" & "#093C" & """"
            STRLIN += "," & """" & "#094C" & """"
            STRLIN += "," & """" & "#095C" & """"
            STRLIN += "," & """" & "#096C" & """"
            STRLIN += "," & """" & "#053C" & """"
            STRLIN += "," & """" & "#054C" & """"
            STRLIN += "," & """" & "#055C" & """"
            STRLIN += "," & """" & "#056C" & """"
            STRLIN += "," & """" & "#057C" & """"
            STRLIN += "," & """" & "#058C" & """"
            STRLIN += "," & """" & "#059C" & """"
            STRLIN += "," & """" & "#060C" & """"
            STRLIN += "," & """" & "#041C" & """"
            STRLIN += "," & """" & "#063C" & """"
            STRLIN += "," & """" & "#064C" & """"
            STRLIN += "," & """" & "#065C" & """"
            STRLIN += "," & """" & "#066C" & """"
            STRLIN += "," & """" & "#113C" & """"
            STRLIN += "," & """" & "#114C" & """"
            STRLIN += "," & """" & "#115C" & """"
            STRLIN += "," & """" & "#116C" & """"

            STRLIN += "," & """" & "#011I" & """"
            STRLIN += "," & """" & "#012I" & """"
            STRLIN += "," & """" & "#013I" & """"
            STRLIN += "," & """" & "#014I" & """"
            STRLIN += "," & """" & "#015I" & """"
            STRLIN += "," & """" & "#016I" & """"
            STRLIN += "," & """" & "#017I" & """"
            STRLIN += "," & """" & "#018I" & """"
            STRLIN += "," & """" & "#019I" & """"
            STRLIN += "," & """" & "#020I" & """"
            STRLIN += "," & """" & "#022I" & """"
            STRLIN += "," & """" & "#023I" & """"
            STRLIN += "," & """" & "#024I" & """"
            STRLIN += "," & """" & "#025I" & """"
            STRLIN += "," & """" & "#026I" & """"
            STRLIN += "," & """" & "#093I" & """"
            STRLIN += "," & """" & "#094I" & """"
            STRLIN += "," & """" & "#095I" & """"
            STRLIN += "," & """" & "#096I" & """"
            STRLIN += "," & """" & "#053I" & """"
            STRLIN += "," & """" & "#054I" & """"
            STRLIN += "," & """" & "#055I" & """"
            STRLIN += "," & """" & "#056I" & """"
            STRLIN += "," & """" & "#057I" & """"
            STRLIN += "," & """" & "#058I" & """"
            STRLIN += "," & """" & "#059I" & """"
            STRLIN += "," & """" & "#060I" & """"
            STRLIN += "," & """" & "#063I" & """"
            STRLIN += "," & """" & "#064I" & """"
            STRLIN += "," & """" & "#065I" & """"
            STRLIN += "," & """" & "#066I" & """"
            STRLIN += "," & """" & "#113I" & """"
            STRLIN += "," & """" & "#114I" & """"
            STRLIN += "," & """" & "#115I" & """"
            STRLIN += "," & """" & "#116I" & """"


            'ヘッダー出力
            sw.WriteLine(STRLIN)

            ' Finally deletes the file when OUTCNT is still 0. It must therefore be reset before
            ' the first data row and raised once per written row.
            OUTCNT = 0 '件数ｸﾘｱ

            '
            RS = DBC.ExecuteSql2(SQL)
            ' With no rows the loop is skipped and OUTCNT stays 0, so Finally removes the file
            ' that holds only the header.
            If RS.HasRows = True Then

                ' Read moves to the next result row and returns False after the last one, which
                ' ends the loop. Rows arrive in the ORDER BY order, so the file lists insurers by
                ' ascending number. Each pass first converts tb1_年度 to Date, implicitly under
                ' Option Strict Off. A value that cannot be converted throws and ends the whole
                ' export through Catch.
                While RS.Read = True


                    '対象者キー
                    Dim KEY_年度 As Date = RS("tb1_年度")

                    ' Each data line is built whole and passed through CNM_CUT before writing; the
                    ' header line is written as built.
                    STRLIN = ""


                    ' The year column is written through GetWareki2 as quoted text, not as the
                    ' stored value.
                    STRLIN += """" & GetWareki2(RS("tb1_年度"), "ggJJ年度") & """"
                    ' Val followed by a zero-padded format: prefecture 5 becomes "05" and insurer
                    ' 12 becomes "012". A value wider than the pattern keeps all its digits, so
                    ' 1234 stays "1234".
                    STRLIN += "," & Val(RS("tb1_都道府県番号")).ToString("00")
                    ' Unlike the year and the name, the two numeric keys are written without
                    ' quotes.
                    STRLIN += "," & Val(RS("tb1_保険者番号")).ToString("000")
                    ' The third and fourth columns, headed 市町村番号 and 市町村名, carry the insurer
                    ' number and the HNM name from 保険者マスタ. That name is looked up with one extra
                    ' query per row.
                    STRLIN += "," & """" & Refer("保険者マスタ", "HNM", "TCD=" & RS("tb1_都道府県番号") & " AND " & "HCD" & "=" & RS("tb1_保険者番号")) & """"
                    ' H010 columns are text. A value with content is wrapped in double quotes, and
                    ' an empty string leaves the field empty. The same rule is repeated for
                    ' H01002, H01003 and H01004.
                    STRLIN += "," & If(Not IsDBNull(RS("tb1_H01001")) AndAlso RS("tb1_H01001").Length > 0, """" & Replace(CStr(RS("tb1_H01001")), """", """""") & """", "")
                    ' The remaining columns are written unquoted, as the reader's value converts
                    ' to text.
                    STRLIN += "," & RS("tb1_H01101")
                    ' From here on, the unquoted values are placed strictly by position. Their
                    ' order must follow the first header block name by name, so H01201 lands under
                    ' #012.
                    STRLIN += "," & RS("tb1_H01201")
                    STRLIN += "," & RS("tb1_H01301")
                    STRLIN += "," & RS("tb1_H01401")
                    STRLIN += "," & RS("tb1_H01501")
                    STRLIN += "," & RS("tb1_H01601")
                    STRLIN += "," & RS("tb1_H01701")
                    STRLIN += "," & RS("tb1_H01801")
                    STRLIN += "," & RS("tb1_H01901")
                    STRLIN += "," & RS("tb1_H02001")
                    STRLIN += "," & RS("tb1_H02201")
                    ' The block now switches tables: four tb2 columns H023 to H026, then four tb3
                    ' columns H093 to H096, then eight tb2 columns H053 to H060.
                    STRLIN += "," & RS("tb2_H02301")
                    STRLIN += "," & RS("tb2_H02401")
                    STRLIN += "," & RS("tb2_H02501")
                    STRLIN += "," & RS("tb2_H02601")
                    STRLIN += "," & RS("tb3_H09301")
                    STRLIN += "," & RS("tb3_H09401")
                    STRLIN += "," & RS("tb3_H09501")
                    STRLIN += "," & RS("tb3_H09601")
                    STRLIN += "," & RS("tb2_H05301")
                    STRLIN += "," & RS("tb2_H05401")
                    STRLIN += "," & RS("tb2_H05501")
                    STRLIN += "," & RS("tb2_H05601")
                    STRLIN += "," & RS("tb2_H05701")
                    STRLIN += "," & RS("tb2_H05801")
                    STRLIN += "," & RS("tb2_H05901")
                    STRLIN += "," & RS("tb2_H06001")
                    ' H041 comes from tb1 and is written after the H060 column, under the "#041"
                    ' header that follows "#060". The select list names it earlier. Columns are
                    ' read by alias, so the select order does not matter; only this write order
                    ' and the header order must match. The same placement repeats for H04102,
                    ' H04103 and H04104.
                    STRLIN += "," & RS("tb1_H04101")
                    ' After H041, four tb2 columns H063 to H066 and four tb3 columns H113 to H116
                    ' close the block at its 37th field.
                    STRLIN += "," & RS("tb2_H06301")
                    STRLIN += "," & RS("tb2_H06401")
                    STRLIN += "," & RS("tb2_H06501")
                    STRLIN += "," & RS("tb2_H06601")
                    STRLIN += "," & RS("tb3_H11301")
                    STRLIN += "," & RS("tb3_H11401")
                    STRLIN += "," & RS("tb3_H11501")
                    STRLIN += "," & RS("tb3_H11601")
                    ' The A group starts here, fed by the ...02 columns. The ...03 columns feed B
                    ' and the ...04 columns feed C, each in the same column order as the first
                    ' group.
                    STRLIN += "," & If(Not IsDBNull(RS("tb1_H01002")) AndAlso RS("tb1_H01002").Length > 0, """" & Replace(CStr(RS("tb1_H01002")), """", """""") & """", "")
                    STRLIN += "," & RS("tb1_H01102")
                    STRLIN += "," & RS("tb1_H01202")
                    STRLIN += "," & RS("tb1_H01302")
                    STRLIN += "," & RS("tb1_H01402")
                    STRLIN += "," & RS("tb1_H01502")
                    STRLIN += "," & RS("tb1_H01602")
                    STRLIN += "," & RS("tb1_H01702")
                    STRLIN += "," & RS("tb1_H01802")
                    STRLIN += "," & RS("tb1_H01902")
                    STRLIN += "," & RS("tb1_H02002")
                    STRLIN += "," & RS("tb1_H02202")
                    STRLIN += "," & RS("tb2_H02302")
                    STRLIN += "," & RS("tb2_H02402")
                    STRLIN += "," & RS("tb2_H02502")
                    STRLIN += "," & RS("tb2_H02602")
                    STRLIN += "," & RS("tb3_H09302")
                    STRLIN += "," & RS("tb3_H09402")
                    STRLIN += "," & RS("tb3_H09502")
                    STRLIN += "," & RS("tb3_H09602")
                    STRLIN += "," & RS("tb2_H05302")
                    STRLIN += "," & RS("tb2_H05402")
                    STRLIN += "," & RS("tb2_H05502")
                    STRLIN += "," & RS("tb2_H05602")
                    STRLIN += "," & RS("tb2_H05702")
                    STRLIN += "," & RS("tb2_H05802")
                    STRLIN += "," & RS("tb2_H05902")
                    STRLIN += "," & RS("tb2_H06002")
                    STRLIN += "," & RS("tb1_H04102")
                    STRLIN += "," & RS("tb2_H06302")
                    STRLIN += "," & RS("tb2_H06402")
                    STRLIN += "," & RS("tb2_H06502")
                    STRLIN += "," & RS("tb2_H06602")
                    STRLIN += "," & RS("tb3_H11302")
                    STRLIN += "," & RS("tb3_H11402")
                    STRLIN += "," & RS("tb3_H11502")
                    STRLIN += "," & RS("tb3_H11602")
                    ' The B block fills the same 37 positions from the 03 columns, opening with
                    ' the quoted H01003 field and ending at H11603. A column added to the 03
                    ' select block also needs a #...B header and a line here in the matching
                    ' place.
                    STRLIN += "," & If(Not IsDBNull(RS("tb1_H01003")) AndAlso RS("tb1_H01003").Length > 0, """" & Replace(CStr(RS("tb1_H01003")), """", """""") & """", "")
                    STRLIN += "," & RS("tb1_H01103")
                    STRLIN += "," & RS("tb1_H01203")
                    STRLIN += "," & RS("tb1_H01303")
                    STRLIN += "," & RS("tb1_H01403")
                    STRLIN += "," & RS("tb1_H01503")
                    STRLIN += "," & RS("tb1_H01603")
                    STRLIN += "," & RS("tb1_H01703")
                    STRLIN += "," & RS("tb1_H01803")
                    STRLIN += "," & RS("tb1_H01903")
                    STRLIN += "," & RS("tb1_H02003")
                    STRLIN += "," & RS("tb1_H02203")
                    STRLIN += "," & RS("tb2_H02303")
                    STRLIN += "," & RS("tb2_H02403")
                    STRLIN += "," & RS("tb2_H02503")
                    STRLIN += "," & RS("tb2_H02603")
                    STRLIN += "," & RS("tb3_H09303")
                    STRLIN += "," & RS("tb3_H09403")
                    STRLIN += "," & RS("tb3_H09503")
                    STRLIN += "," & RS("tb3_H09603")
                    STRLIN += "," & RS("tb2_H05303")
                    STRLIN += "," & RS("tb2_H05403")
                    STRLIN += "," & RS("tb2_H05503")
                    STRLIN += "," & RS("tb2_H05603")
                    STRLIN += "," & RS("tb2_H05703")
                    STRLIN += "," & RS("tb2_H05803")
                    STRLIN += "," & RS("tb2_H05903")
                    STRLIN += "," & RS("tb2_H06003")
                    STRLIN += "," & RS("tb1_H04103")
                    STRLIN += "," & RS("tb2_H06303")
                    STRLIN += "," & RS("tb2_H06403")
                    STRLIN += "," & RS("tb2_H06503")
                    STRLIN += "," & RS("tb2_H06603")
                    STRLIN += "," & RS("tb3_H11303")
                    STRLIN += "," & RS("tb3_H11403")
                    STRLIN += "," & RS("tb3_H11503")
                    STRLIN += "," & RS("tb3_H11603")
                    ' The C block does the same with the 04 columns, from the quoted H01004 field
                    ' through H11604, under the #...C headers.
                    STRLIN += "," & If(Not IsDBNull(RS("tb1_H01004")) AndAlso RS("tb1_H01004").Length > 0, """" & Replace(CStr(RS("tb1_H01004")), """", """""") & """", "")
                    STRLIN += "," & RS("tb1_H01104")
                    STRLIN += "," & RS("tb1_H01204")
                    STRLIN += "," & RS("tb1_H01304")
                    STRLIN += "," & RS("tb1_H01404")
                    STRLIN += "," & RS("tb1_H01504")
                    STRLIN += "," & RS("tb1_H01604")
                    STRLIN += "," & RS("tb1_H01704")
                    STRLIN += "," & RS("tb1_H01804")
                    STRLIN += "," & RS("tb1_H01904")
                    STRLIN += "," & RS("tb1_H02004")
                    STRLIN += "," & RS("tb1_H02204")
                    STRLIN += "," & RS("tb2_H02304")
                    STRLIN += "," & RS("tb2_H02404")
                    STRLIN += "," & RS("tb2_H02504")
                    STRLIN += "," & RS("tb2_H02604")
                    STRLIN += "," & RS("tb3_H09304")
                    STRLIN += "," & RS("tb3_H09404")
                    STRLIN += "," & RS("tb3_H09504")
                    STRLIN += "," & RS("tb3_H09604")
                    STRLIN += "," & RS("tb2_H05304")
                    STRLIN += "," & RS("tb2_H05404")
                    STRLIN += "," & RS("tb2_H05504")
                    STRLIN += "," & RS("tb2_H05604")
                    STRLIN += "," & RS("tb2_H05704")
                    STRLIN += "," & RS("tb2_H05804")
                    STRLIN += "," & RS("tb2_H05904")
                    STRLIN += "," & RS("tb2_H06004")
                    STRLIN += "," & RS("tb1_H04104")
                    STRLIN += "," & RS("tb2_H06304")
                    STRLIN += "," & RS("tb2_H06404")
                    STRLIN += "," & RS("tb2_H06504")
                    STRLIN += "," & RS("tb2_H06604")
                    STRLIN += "," & RS("tb3_H11304")
                    STRLIN += "," & RS("tb3_H11404")
                    STRLIN += "," & RS("tb3_H11504")
                    STRLIN += "," & RS("tb3_H11604")

                    STRLIN += "," & RS("tb1_H011I")
                    STRLIN += "," & RS("tb1_H012I")
                    STRLIN += "," & RS("tb1_H013I")
                    STRLIN += "," & RS("tb1_H014I")
                    STRLIN += "," & RS("tb1_H015I")
                    STRLIN += "," & RS("tb1_H016I")
                    STRLIN += "," & RS("tb1_H017I")
                    STRLIN += "," & RS("tb1_H018I")
                    STRLIN += "," & RS("tb1_H019I")
                    STRLIN += "," & RS("tb1_H020I")
                    STRLIN += "," & RS("tb1_H022I")
                    STRLIN += "," & RS("tb2_H023I")
                    STRLIN += "," & RS("tb2_H024I")
                    STRLIN += "," & RS("tb2_H025I")
                    STRLIN += "," & RS("tb2_H026I")
                    STRLIN += "," & RS("tb3_H093I")
                    STRLIN += "," & RS("tb3_H094I")
                    STRLIN += "," & RS("tb3_H095I")
                    STRLIN += "," & RS("tb3_H096I")
                    STRLIN += "," & RS("tb2_H053I")
                    STRLIN += "," & RS("tb2_H054I")
                    STRLIN += "," & RS("tb2_H055I")
                    STRLIN += "," & RS("tb2_H056I")
                    STRLIN += "," & RS("tb2_H057I")
                    STRLIN += "," & RS("tb2_H058I")
                    STRLIN += "," & RS("tb2_H059I")
                    STRLIN += "," & RS("tb2_H060I")
                    STRLIN += "," & RS("tb2_H063I")
                    STRLIN += "," & RS("tb2_H064I")
                    STRLIN += "," & RS("tb2_H065I")
                    STRLIN += "," & RS("tb2_H066I")
                    STRLIN += "," & RS("tb3_H113I")
                    STRLIN += "," & RS("tb3_H114I")
                    STRLIN += "," & RS("tb3_H115I")
                    STRLIN += "," & RS("tb3_H116I")

                    'CSVファイル出力
                    sw.WriteLine(CNM_CUT(STRLIN))

                    ' The count is raised only after the row is written, so OUTCNT equals the
                    ' number of data lines in the file.
                    OUTCNT += 1 '件数ｶｳﾝﾄ
                End While

            End If
            ' Closing here flushes the buffered lines. OPENFG is cleared right after so that
            ' Finally does not close the writer again.
            sw.Close()
            ' If sw.Close above throws, this line is not reached. OPENFG then stays True, and
            ' Finally calls Close on the same writer again.
            OPENFG = False
        Catch ex As Exception
            ' The message is prefixed with the function name, and the original exception is kept
            ' as InnerException. The file cleanup in Finally still runs.
            OUTCNT = 0
            ' For an inner message X, the new message reads "基22F1CSV出力 X", with one space after
            ' the name. Every exception type is caught and rethrown as the base Exception type, so
            ' a caller's Catch for a narrower type such as IOException will not match it.
            Throw New Exception("基22F1CSV出力 " & ex.Message, ex)
        Finally
            ' The writer must be closed before File.Delete below, because the open handle would
            ' block the delete.
            If OPENFG = True Then sw.Close()
            '件数セット
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) = True Then
                ' This also runs after a failure. When no row was counted, the header-only file is
                ' removed. A run that fails after writing rows has OUTCNT set to 0 in Catch, so its
                ' partial file is removed as well and nothing is added below.
                System.IO.File.Delete(pPATH)
            Else
                ' CHKCNT is never reset in this function. It adds up the row counts of every call
                ' that keeps its file.
                CHKCNT += OUTCNT
            End If
            ' The reader is released last, after the file has been dealt with. It stays Nothing
            ' when the query was never reached.
            If RS IsNot Nothing Then RS.Dispose()
        End Try

        基22F1CSV出力 = True

    End Function

End Class
