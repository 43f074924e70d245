' Exports one form's rows (table 様式24H0) for a given year and prefecture to a Shift-JIS CSV file,
' with either one insurer or every insurer marked SEL=1 in 保険者マスタ. The query, the header and the
' row builder list the same columns in the same order, so a change to one must be made in all
' three. The header is written before the query runs, and each data row is prefixed with a
' Japanese-era year, zero-padded codes and a name looked up per row. The shared counter OUTCNT
' decides at the end whether the file is kept; if it is kept, the count is added to CHKCNT.
Imports CHKIB.COMMON
Imports CHKIB.ComClass

Partial Public Class CSVCLASS

    '24CSV出力 
    Public Function 基24CSV出力(g選択 As Integer, pPATH As String, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        ' Stays Nothing until the query runs, so the Finally block disposes it only when it was
        ' actually created.
        Dim READODBC As Odbc.OdbcDataReader = Nothing
        Dim SQLSTR As String = ""
        Dim OUTLINE As String = ""
        ' Tracks whether the Finally block still has to close the writer. It is set right after
        ' the writer opens and cleared after the normal close, so the writer is never closed
        ' twice.
        Dim boolFileOpen As Boolean = False

        '抽出SELECT SQL作成
        SQLSTR = "select "
        ' Every column gets a tb1_ alias, and the row loop reads values by these aliases. Renaming
        ' an alias here means changing the matching Item lookup below.
        SQLSTR += " tb1.年度 As tb1_年度"
        SQLSTR += ",tb1.都道府県番号 As tb1_都道府県番号"
        SQLSTR += ",tb1.保険者番号 As tb1_保険者番号"
        ' The select order follows the CSV layout, not numeric order. For example, H037 to H040
        ' come between H020 and H022, and H041 comes after H050.
        SQLSTR += ",tb1.H011 As tb1_H011"
        SQLSTR += ",tb1.H012 As tb1_H012"
        SQLSTR += ",tb1.H013 As tb1_H013"
        SQLSTR += ",tb1.H014 As tb1_H014"
        SQLSTR += ",tb1.H015 As tb1_H015"
        SQLSTR += ",tb1.H016 As tb1_H016"
        SQLSTR += ",tb1.H013A As tb1_H013A"
        SQLSTR += ",tb1.H014A As tb1_H014A"
        SQLSTR += ",tb1.H015A As tb1_H015A"
        SQLSTR += ",tb1.H016A As tb1_H016A"
        SQLSTR += ",tb1.H013B As tb1_H013B"
        SQLSTR += ",tb1.H014B As tb1_H014B"
        SQLSTR += ",tb1.H015B As tb1_H015B"
        SQLSTR += ",tb1.H016B As tb1_H016B"
        SQLSTR += ",tb1.H017 As tb1_H017"
        SQLSTR += ",tb1.H018 As tb1_H018"
        SQLSTR += ",tb1.H019 As tb1_H019"
        SQLSTR += ",tb1.H020 As tb1_H020"
        ' This block sits out of numeric sequence on purpose. The header and the row builder place
        ' #037 to #040 at the same position, right after #020.
        SQLSTR += ",tb1.H037 As tb1_H037"
        SQLSTR += ",tb1.H038 As tb1_H038"
        SQLSTR += ",tb1.H039 As tb1_H039"
        SQLSTR += ",tb1.H040 As tb1_H040"
        SQLSTR += ",tb1.H022 As tb1_H022"
        SQLSTR += ",tb1.H023 As tb1_H023"
        SQLSTR += ",tb1.H024 As tb1_H024"
        SQLSTR += ",tb1.H025 As tb1_H025"
        SQLSTR += ",tb1.H026 As tb1_H026"
        SQLSTR += ",tb1.H023A As tb1_H023A"
        SQLSTR += ",tb1.H024A As tb1_H024A"
        SQLSTR += ",tb1.H025A As tb1_H025A"
        SQLSTR += ",tb1.H026A As tb1_H026A"
        SQLSTR += ",tb1.H023B As tb1_H023B"
        SQLSTR += ",tb1.H024B As tb1_H024B"
        SQLSTR += ",tb1.H025B As tb1_H025B"
        SQLSTR += ",tb1.H026B As tb1_H026B"
        SQLSTR += ",tb1.H027 As tb1_H027"
        SQLSTR += ",tb1.H028 As tb1_H028"
        SQLSTR += ",tb1.H029 As tb1_H029"
        SQLSTR += ",tb1.H030 As tb1_H030"
        SQLSTR += ",tb1.H047 As tb1_H047"
        SQLSTR += ",tb1.H048 As tb1_H048"
        SQLSTR += ",tb1.H049 As tb1_H049"
        SQLSTR += ",tb1.H050 As tb1_H050"
        ' H041 comes after the H047 to H050 block here, as it does in the header and the row
        ' builder.
        SQLSTR += ",tb1.H041 As tb1_H041"
        SQLSTR += ",tb1.H056 As tb1_H056"
        SQLSTR += ",tb1.H056A As tb1_H056A"
        SQLSTR += ",tb1.H057 As tb1_H057"
        SQLSTR += ",tb1.H058 As tb1_H058"
        SQLSTR += ",tb1.H059 As tb1_H059"
        SQLSTR += ",tb1.H060 As tb1_H060"
        SQLSTR += ",tb1.H071 As tb1_H071"
        SQLSTR += ",tb1.H078 As tb1_H078"
        SQLSTR += ",tb1.H079 As tb1_H079"
        SQLSTR += ",tb1.H080 As tb1_H080"
        SQLSTR += ",tb1.H071A As tb1_H071A"
        SQLSTR += ",tb1.H078A As tb1_H078A"
        SQLSTR += ",tb1.H079A As tb1_H079A"
        SQLSTR += ",tb1.H080A As tb1_H080A"
        SQLSTR += ",tb1.H081 As tb1_H081"
        SQLSTR += ",tb1.H088 As tb1_H088"
        SQLSTR += ",tb1.H089 As tb1_H089"
        SQLSTR += ",tb1.H090 As tb1_H090"
        SQLSTR += ",tb1.H081A As tb1_H081A"
        SQLSTR += ",tb1.H088A As tb1_H088A"
        SQLSTR += ",tb1.H089A As tb1_H089A"
        SQLSTR += ",tb1.H090A As tb1_H090A"
        SQLSTR += ",tb1.H081B As tb1_H081B"
        SQLSTR += ",tb1.H088B As tb1_H088B"
        SQLSTR += ",tb1.H089B As tb1_H089B"
        SQLSTR += ",tb1.H090B As tb1_H090B"
        SQLSTR += ",tb1.H091 As tb1_H091"
        SQLSTR += ",tb1.H091A As tb1_H091A"
        SQLSTR += ",tb1.H092 As tb1_H092"
        SQLSTR += ",tb1.H092A As tb1_H092A"
        SQLSTR += ",tb1.H092B As tb1_H092B"
        SQLSTR += ",tb1.H093 As tb1_H093"
        SQLSTR += ",tb1.H094 As tb1_H094"
        SQLSTR += ",tb1.H094A As tb1_H094A"
        SQLSTR += ",tb1.H095 As tb1_H095"
        SQLSTR += ",tb1.H095A As tb1_H095A"
        SQLSTR += ",tb1.H095B As tb1_H095B"
        SQLSTR += ",tb1.H096 As tb1_H096"
        SQLSTR += ",tb1.H097 As tb1_H097"
        SQLSTR += ",tb1.H097A As tb1_H097A"
        SQLSTR += ",tb1.H098 As tb1_H098"
        SQLSTR += ",tb1.H098A As tb1_H098A"
        SQLSTR += ",tb1.H098B As tb1_H098B"
        SQLSTR += ",tb1.H099 As tb1_H099"
        SQLSTR += ",tb1.H100 As tb1_H100"
        ' The A-prefixed columns close the list. In the header they appear as #111 onward, and the
        ' letter is dropped like the H prefix.
        SQLSTR += ",tb1.A111 As tb1_A111"
        SQLSTR += ",tb1.A111A As tb1_A111A"
        SQLSTR += ",tb1.A112 As tb1_A112"
        SQLSTR += ",tb1.A112A As tb1_A112A"
        SQLSTR += ",tb1.A112B As tb1_A112B"
        SQLSTR += ",tb1.A113 As tb1_A113"
        SQLSTR += ",tb1.A114 As tb1_A114"
        SQLSTR += ",tb1.A114A As tb1_A114A"
        SQLSTR += ",tb1.A115 As tb1_A115"
        SQLSTR += ",tb1.A115A As tb1_A115A"
        SQLSTR += ",tb1.A115B As tb1_A115B"
        SQLSTR += ",tb1.A116 As tb1_A116"
        SQLSTR += ",tb1.A117 As tb1_A117"
        SQLSTR += ",tb1.A117A As tb1_A117A"
        SQLSTR += ",tb1.A118 As tb1_A118"
        SQLSTR += ",tb1.A118A As tb1_A118A"
        SQLSTR += ",tb1.A118B As tb1_A118B"
        SQLSTR += ",tb1.A119 As tb1_A119"
        SQLSTR += ",tb1.A120 As tb1_A120"
        ' There is no join; the insurer name is fetched separately for each row inside the loop.
        SQLSTR += " from 様式24H0 As tb1 "

        ' Single quotes in the year are doubled before it is quoted. The codes go through Val, so
        ' "13" becomes 13, "12abc" becomes 12 and "abc" becomes 0. g選択 is written as a literal:
        ' with 0 the clause is "0=0 and 保険者番号=n"; with 1 it keeps insurers whose master row has
        ' SEL=1. An insurer with no master row gives a null subquery and is left out. Any other
        ' g選択 value makes both branches false, which leaves only the header.
        SQLSTR += " where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   ((" & g選択 & "=0   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ) & ")  or  (" & g選択 & "=1 and   (select SEL from 保険者マスタ where TCD=tb1.都道府県番号   and   HCD=tb1.保険者番号)=1)) "
        ' Rows come out grouped by year, then prefecture, then insurer, so the CSV lines follow
        ' that order.
        SQLSTR += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        'CSV書込みファイルオープン
        基24CSV出力 = False
        ' Code page 932 (Shift-JIS) is used for both the header and the data. The writer opens in
        ' overwrite mode, not append mode.
        Dim tempSJISEncoding As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)            'ms932 
        ' The writer is created outside the Try. A bad path raises its own exception, without the
        ' method-name prefix, and the delete logic in Finally does not run.
        Dim writer As New System.IO.StreamWriter(pPATH, False, tempSJISEncoding)
        'CSV書込み用テキストファイルオープン
        boolFileOpen = True
        Try
            'ヘッダー行
            Dim OUTLINE_BF As String = ""
            ' Header cells are wrapped in double quotes. In the data rows only the year and the
            ' name are quoted; the codes and values are not.
            OUTLINE_BF += """年度"""
            OUTLINE_BF += ",""都道府県番号"""
            ' This header label sits over the insurer number column; the third data cell is
            ' tb1_保険者番号.
            OUTLINE_BF += ",""市町村番号"""
            OUTLINE_BF += ",""市町村名"""
            ' Field headers drop the H prefix and keep any suffix letter, so H013A becomes #013A.
            ' Their order must match the append order in the row loop exactly.
            OUTLINE_BF += ",""#011"""
            OUTLINE_BF += ",""#012"""
            OUTLINE_BF += ",""#013"""
            OUTLINE_BF += ",""#014"""
            OUTLINE_BF += ",""#015"""
            OUTLINE_BF += ",""#016"""
            OUTLINE_BF += ",""#013A"""
            OUTLINE_BF += ",""#014A"""
            OUTLINE_BF += ",""#015A"""
            OUTLINE_BF += ",""#016A"""
            OUTLINE_BF += ",""#013B"""
            OUTLINE_BF += ",""#014B"""
            OUTLINE_BF += ",""#015B"""
            OUTLINE_BF += ",""#016B"""
            OUTLINE_BF += ",""#017"""
            OUTLINE_BF += ",""#018"""
            OUTLINE_BF += ",""#019"""
            OUTLINE_BF += ",""#020"""
            OUTLINE_BF += ",""#037"""
            OUTLINE_BF += ",""#038"""
            OUTLINE_BF += ",""#039"""
            OUTLINE_BF += ",""#040"""
            OUTLINE_BF += ",""#022"""
            OUTLINE_BF += ",""#023"""
            OUTLINE_BF += ",""#024"""
            OUTLINE_BF += ",""#025"""
            OUTLINE_BF += ",""#026"""
            OUTLINE_BF += ",""#023A"""
            OUTLINE_BF += ",""#024A"""
            OUTLINE_BF += ",""#025A"""
            OUTLINE_BF += ",""#026A"""
            OUTLINE_BF += ",""#023B"""
            OUTLINE_BF += ",""#024B"""
            OUTLINE_BF += ",""#025B"""
            OUTLINE_BF += ",""#026B"""
            OUTLINE_BF += ",""#027"""
            OUTLINE_BF += ",""#028"""
            OUTLINE_BF += ",""#029"""
            OUTLINE_BF += ",""#030"""
            OUTLINE_BF += ",""#047"""
            OUTLINE_BF += ",""#048"""
            OUTLINE_BF += ",""#049"""
            OUTLINE_BF += ",""#050"""
            OUTLINE_BF += ",""#041"""
            OUTLINE_BF += ",""#056"""
            OUTLINE_BF += ",""#056A"""
            OUTLINE_BF += ",""#057"""
            OUTLINE_BF += ",""#058"""
            OUTLINE_BF += ",""#059"""
            OUTLINE_BF += ",""#060"""
            OUTLINE_BF += ",""#071"""
            OUTLINE_BF += ",""#078"""
            OUTLINE_BF += ",""#079"""
            OUTLINE_BF += ",""#080"""
            OUTLINE_BF += ",""#071A"""
            OUTLINE_BF += ",""#078A"""
            OUTLINE_BF += ",""#079A"""
            OUTLINE_BF += ",""#080A"""
            OUTLINE_BF += ",""#081"""
            OUTLINE_BF += ",""#088"""
            OUTLINE_BF += ",""#089"""
            OUTLINE_BF += ",""#090"""
            OUTLINE_BF += ",""#081A"""
            OUTLINE_BF += ",""#088A"""
            OUTLINE_BF += ",""#089A"""
            OUTLINE_BF += ",""#090A"""
            OUTLINE_BF += ",""#081B"""
            OUTLINE_BF += ",""#088B"""
            OUTLINE_BF += ",""#089B"""
            OUTLINE_BF += ",""#090B"""
            OUTLINE_BF += ",""#091"""
            OUTLINE_BF += ",""#091A"""
            OUTLINE_BF += ",""#092"""
            OUTLINE_BF += ",""#092A"""
            OUTLINE_BF += ",""#092B"""
            OUTLINE_BF += ",""#093"""
            OUTLINE_BF += ",""#094"""
            OUTLINE_BF += ",""#094A"""
            OUTLINE_BF += ",""#095"""
            OUTLINE_BF += ",""#095A"""
            OUTLINE_BF += ",""#095B"""
            OUTLINE_BF += ",""#096"""
            OUTLINE_BF += ",""#097"""
            OUTLINE_BF += ",""#097A"""
            OUTLINE_BF += ",""#098"""
            OUTLINE_BF += ",""#098A"""
            OUTLINE_BF += ",""#098B"""
            OUTLINE_BF += ",""#099"""
            OUTLINE_BF += ",""#100"""
            ' A111 is labelled #111. This works only because no H111 column exists in this export.
            OUTLINE_BF += ",""#111"""
            OUTLINE_BF += ",""#111A"""
            OUTLINE_BF += ",""#112"""
            OUTLINE_BF += ",""#112A"""
            OUTLINE_BF += ",""#112B"""
            OUTLINE_BF += ",""#113"""
            OUTLINE_BF += ",""#114"""
            OUTLINE_BF += ",""#114A"""
            OUTLINE_BF += ",""#115"""
            OUTLINE_BF += ",""#115A"""
            OUTLINE_BF += ",""#115B"""
            OUTLINE_BF += ",""#116"""
            OUTLINE_BF += ",""#117"""
            OUTLINE_BF += ",""#117A"""
            OUTLINE_BF += ",""#118"""
            OUTLINE_BF += ",""#118A"""
            OUTLINE_BF += ",""#118B"""
            OUTLINE_BF += ",""#119"""
            OUTLINE_BF += ",""#120"""
            ' The header is written before the query runs, so the file already exists even when no
            ' rows match. That is why the Finally block checks the row count and not the file's
            ' presence.
            writer.WriteLine(OUTLINE_BF)
            ' OUTCNT is reset on every call, while CHKCNT keeps adding up across calls.
            OUTCNT = 0
            READODBC = DBC.ExecuteSql2(SQLSTR)
            ' When there are no rows, the loop is skipped and OUTCNT stays 0, so Finally deletes
            ' the header-only file.
            If READODBC.HasRows Then
                While READODBC.Read                         'データを読み込む（1行分）

                    Dim W年度 As Date = READODBC.Item("tb1_年度")

                    '行初期化
                    OUTLINE = ""

                    '年度
                    OUTLINE = OUTLINE & """" & GetWareki2(READODBC.Item("tb1_年度"), "ggJJ年度") & """"
                    '都道府県番号
                    OUTLINE = OUTLINE & "," & Val(READODBC.Item("tb1_都道府県番号")).ToString("00")
                    '市町村番号
                    OUTLINE = OUTLINE & "," & Val(READODBC.Item("tb1_保険者番号")).ToString("000")
                    '市町村名
                    OUTLINE = OUTLINE & ",""" & Refer("保険者マスタ", "HNM", ("TCD=" & READODBC.Item("tb1_都道府県番号") & " AND " & "HCD" & "=" & READODBC.Item("tb1_保険者番号"))) & """" '市町村名

                    ' From here on each value is appended as the reader returns it, with no
                    ' quoting or formatting.
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_H011")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_H012")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_H013")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_H014")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_H015")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_H016")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_H013A")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_H014A")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_H015A")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_H016A")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_H013B")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_H014B")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_H015B")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_H016B")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_H017")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_H018")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_H019")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_H020")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_H037")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_H038")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_H039")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_H040")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_H022")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_H023")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_H024")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_H025")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_H026")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_H023A")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_H024A")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_H025A")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_H026A")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_H023B")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_H024B")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_H025B")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_H026B")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_H027")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_H028")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_H029")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_H030")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_H047")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_H048")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_H049")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_H050")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_H041")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_H056")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_H056A")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_H057")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_H058")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_H059")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_H060")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_H071")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_H078")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_H079")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_H080")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_H071A")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_H078A")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_H079A")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_H080A")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_H081")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_H088")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_H089")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_H090")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_H081A")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_H088A")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_H089A")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_H090A")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_H081B")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_H088B")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_H089B")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_H090B")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_H091")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_H091A")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_H092")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_H092A")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_H092B")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_H093")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_H094")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_H094A")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_H095")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_H095A")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_H095B")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_H096")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_H097")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_H097A")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_H098")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_H098A")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_H098B")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_H099")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_H100")
                    ' The A columns follow the H columns in the same order as the select list and
                    ' the header.
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_A111")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_A111A")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_A112")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_A112A")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_A112B")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_A113")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_A114")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_A114A")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_A115")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_A115A")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_A115B")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_A116")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_A117")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_A117A")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_A118")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_A118A")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_A118B")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_A119")
                    OUTLINE = OUTLINE & "," & READODBC.Item("tb1_A120")
                    ' The whole line passes through CNM_CUT before it is written, and WriteLine
                    ' adds the line terminator.
                    writer.WriteLine(CNM_CUT(OUTLINE))                       'CSVデータ書き出し

                    ' The count goes up only after a line has been written, so a failure partway
                    ' through never counts the failed row.
                    OUTCNT += 1
                End While
            End If
            ' This is the normal close. Clearing the flag keeps Finally from closing the writer a
            ' second time, and Exit Try still goes through Finally.
            writer.Close()
            boolFileOpen = False
            Exit Try

        Catch ex As Exception
            ' The method name is put in front of the message and the cause is kept as the inner
            ' exception. OUTCNT is set to 0 and the Finally block still runs first, so the file is
            ' closed and deleted before the caller sees the error.
            OUTCNT = 0
            Throw New Exception("基24CSV出力 " & ex.Message, ex)
        Finally
            ' The flag is still set only when an exception interrupted the header or the loop.
            ' Closing here releases the file so it can be deleted.
            If boolFileOpen = True Then
                writer.Close()
            End If
            ' After the header, the file always has content, so the row count, not the file size,
            ' decides deletion. This check must come after the writer is closed, because an open
            ' writer keeps the file locked. A failure sets OUTCNT to 0 in Catch, so a partly
            ' written file is deleted too and nothing is added to CHKCNT.
            If (OUTCNT = 0 And System.IO.File.Exists(pPATH) = True) Then
                System.IO.File.Delete(pPATH)
            Else
                ' This runs whenever at least one row was written; it also runs when OUTCNT is 0
                ' and the file was already gone, which adds nothing.
                CHKCNT += OUTCNT
            End If
            ' The reader is disposed last, after the file decision. If the writer creation failed,
            ' the reader is still Nothing and this step is skipped.
            If READODBC IsNot Nothing Then
                READODBC.Dispose()
            End If

        End Try

        基24CSV出力 = True

    End Function

End Class
