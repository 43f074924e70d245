' Loads one database row into this page's text boxes and then decides which of those boxes may be
' edited. Gamen_Set reads each column from the reader passed in and writes it into the matching
' box as grouped digits, putting "0" where the column is null (or an empty string for 算定省令). It
' then gets 転記フラグ from cm.Refer2, using the row's year and codes as the key. Any value other than
' "0" makes a fixed set of boxes read-only and pale yellow. After that, three input flags from the
' same row reopen their own groups, so they win where a group overlaps the locked set. Finally,
' the row's update-check value is put in session state under "UpdChk".
Partial Public Class 基024画
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Rd must already be positioned on a row, because each indexer call reads the current record.
    ''' Every "tb1_" column named here must be in the caller's query, since the indexer throws for
    ''' an unknown name. The method returns True on every path that completes, so any failure shows
    ''' up as an exception rather than a False result.
    ''' </summary>
    Private Function Gamen_Set(ByVal Rd As System.Data.Odbc.OdbcDataReader) As Boolean

        入力フラグ.Text = IIf(Not IsDBNull(Rd("tb1_入力フラグ")), String.Format("{0:0}", Rd("tb1_入力フラグ")), "0")
        入力フラグ２.Text = IIf(Not IsDBNull(Rd("tb1_入力フラグ２")), String.Format("{0:0}", Rd("tb1_入力フラグ２")), "0")
        入力フラグ３.Text = IIf(Not IsDBNull(Rd("tb1_入力フラグ３")), String.Format("{0:0}", Rd("tb1_入力フラグ３")), "0")

        ' "#,###,###,##0" inserts a group separator every three digits under a culture that groups
        ' by three, and the final 0 forces at least one digit. So 1234567 becomes "1,234,567" and
        ' 0 becomes "0". The number of # signs does not cap the width, so larger values still
        ' print in full.
        H013.Text = IIf(Not IsDBNull(Rd("tb1_H013")), String.Format("{0:#,###,###,##0}", Rd("tb1_H013")), "0")       '給付件数－給付件数（イ）
        H014.Text = IIf(Not IsDBNull(Rd("tb1_H014")), String.Format("{0:#,###,###,##0}", Rd("tb1_H014")), "0")       '　　　　－　　　　（ロ）
        H015.Text = IIf(Not IsDBNull(Rd("tb1_H015")), String.Format("{0:#,###,###,##0}", Rd("tb1_H015")), "0")       '　　　　－　　　　（ハ）
        H016.Text = IIf(Not IsDBNull(Rd("tb1_H016")), String.Format("{0:#,###,###,##0}", Rd("tb1_H016")), "0")       '　　　　－　　　　（ニ）
        H017.Text = IIf(Not IsDBNull(Rd("tb1_H017")), String.Format("{0:#,###,###,##0}", Rd("tb1_H017")), "0")       '　　　　－　　　　（ホ）
        H018.Text = IIf(Not IsDBNull(Rd("tb1_H018")), String.Format("{0:#,###,###,##0}", Rd("tb1_H018")), "0")       '　　　　－　　　　（ヘ）
        H019.Text = IIf(Not IsDBNull(Rd("tb1_H019")), String.Format("{0:#,###,###,##0}", Rd("tb1_H019")), "0")       '　　　　－　　　　（ト）
        H020.Text = IIf(Not IsDBNull(Rd("tb1_H020")), String.Format("{0:#,###,###,##0}", Rd("tb1_H020")), "0")       '　　　　－　　　　（チ）
        ' "###,##0" gives the same text as the longer pattern for the same value; for example,
        ' 45678 gives "45,678". Only the pattern string differs.
        H022.Text = IIf(Not IsDBNull(Rd("tb1_H022")), String.Format("{0:###,##0}", Rd("tb1_H022")), "0")            '翌月への繰越件数
        ' Amounts go through the same pattern, and any fractional part is rounded away by it:
        ' 1234.5 shows as "1,235".
        H011.Text = IIf(Not IsDBNull(Rd("tb1_H011")), String.Format("{0:#,###,###,##0}", Rd("tb1_H011")), "0")       '給付費－給付費（イ）
        H012.Text = IIf(Not IsDBNull(Rd("tb1_H012")), String.Format("{0:#,###,###,##0}", Rd("tb1_H012")), "0")       '　　　　－　　　　（ロ）
        H013A.Text = IIf(Not IsDBNull(Rd("tb1_H013A")), String.Format("{0:#,###,###,##0}", Rd("tb1_H013A")), "0")    '　　　　－　　　　（ハ）
        H014A.Text = IIf(Not IsDBNull(Rd("tb1_H014A")), String.Format("{0:#,###,###,##0}", Rd("tb1_H014A")), "0")    '　　　　－　　　　（ニ）
        H015A.Text = IIf(Not IsDBNull(Rd("tb1_H015A")), String.Format("{0:#,###,###,##0}", Rd("tb1_H015A")), "0")    '　　　　－　　　　（ホ）
        H016A.Text = IIf(Not IsDBNull(Rd("tb1_H016A")), String.Format("{0:#,###,###,##0}", Rd("tb1_H016A")), "0")    '　　　　－　　　　（ヘ）
        H037.Text = IIf(Not IsDBNull(Rd("tb1_H037")), String.Format("{0:#,###,###,##0}", Rd("tb1_H037")), "0")       '　　　　－　　　　（ト）
        H038.Text = IIf(Not IsDBNull(Rd("tb1_H038")), String.Format("{0:#,###,###,##0}", Rd("tb1_H038")), "0")       '　　　　－　　　　（チ）
        H039.Text = IIf(Not IsDBNull(Rd("tb1_H039")), String.Format("{0:#,###,###,##0}", Rd("tb1_H039")), "0")       '　　　　－　　　　（リ）
        H040.Text = IIf(Not IsDBNull(Rd("tb1_H040")), String.Format("{0:#,###,###,##0}", Rd("tb1_H040")), "0")       '　　　　－　　　　（ヌ）
        H013B.Text = IIf(Not IsDBNull(Rd("tb1_H013B")), String.Format("{0:#,###,###,##0}", Rd("tb1_H013B")), "0")    '　　　　－　　　　（ヲ）
        H014B.Text = IIf(Not IsDBNull(Rd("tb1_H014B")), String.Format("{0:#,###,###,##0}", Rd("tb1_H014B")), "0")    '　　　　－　　　　（ワ）
        H015B.Text = IIf(Not IsDBNull(Rd("tb1_H015B")), String.Format("{0:#,###,###,##0}", Rd("tb1_H015B")), "0")    '　　　　－　　　　（カ）
        H016B.Text = IIf(Not IsDBNull(Rd("tb1_H016B")), String.Format("{0:#,###,###,##0}", Rd("tb1_H016B")), "0")    '　　　　－　　　　（ヨ）

        ' Each box in this block reads the column named "tb1_" plus the box's own ID, the same
        ' pairing used by the blocks above.
        H023.Text = IIf(Not IsDBNull(Rd("tb1_H023")), String.Format("{0:#,###,###,##0}", Rd("tb1_H023")), "0")       '職員への給付－給付件数（イ）
        H024.Text = IIf(Not IsDBNull(Rd("tb1_H024")), String.Format("{0:#,###,###,##0}", Rd("tb1_H024")), "0")       '　　　　　　－　　　　（ロ）
        H025.Text = IIf(Not IsDBNull(Rd("tb1_H025")), String.Format("{0:#,###,###,##0}", Rd("tb1_H025")), "0")       '　　　　　　－　　　　（ハ）
        H026.Text = IIf(Not IsDBNull(Rd("tb1_H026")), String.Format("{0:#,###,###,##0}", Rd("tb1_H026")), "0")       '　　　　　　－　　　　（ニ）
        H027.Text = IIf(Not IsDBNull(Rd("tb1_H027")), String.Format("{0:#,###,###,##0}", Rd("tb1_H027")), "0")       '　　　　　　－　　　　（ホ）
        H028.Text = IIf(Not IsDBNull(Rd("tb1_H028")), String.Format("{0:#,###,###,##0}", Rd("tb1_H028")), "0")       '　　　　　　－　　　　（ヘ）
        H029.Text = IIf(Not IsDBNull(Rd("tb1_H029")), String.Format("{0:#,###,###,##0}", Rd("tb1_H029")), "0")       '　　　　　　－　　　　（ト）
        H030.Text = IIf(Not IsDBNull(Rd("tb1_H030")), String.Format("{0:#,###,###,##0}", Rd("tb1_H030")), "0")       '　　　　　　－　　　　（チ）
        ' Unlike its neighbours, H041 uses format "0" with no group separators, so 12345 shows as
        ' "12345". It is also the only box touched by both the 転記フラグ lock and the 入力フラグ２ unlock.
        H041.Text = IIf(Not IsDBNull(Rd("tb1_H041")), String.Format("{0:0}", Rd("tb1_H041")), "0")      '　　　　－　　　　（ル）
        H023A.Text = IIf(Not IsDBNull(Rd("tb1_H023A")), String.Format("{0:#,###,###,##0}", Rd("tb1_H023A")), "0")    '　　　　　　－　　　　（リ）
        H024A.Text = IIf(Not IsDBNull(Rd("tb1_H024A")), String.Format("{0:#,###,###,##0}", Rd("tb1_H024A")), "0")    '　　　　　　－　　　　（ヌ）
        H025A.Text = IIf(Not IsDBNull(Rd("tb1_H025A")), String.Format("{0:#,###,###,##0}", Rd("tb1_H025A")), "0")    '　　　　　　－　　　　（ル）
        H026A.Text = IIf(Not IsDBNull(Rd("tb1_H026A")), String.Format("{0:#,###,###,##0}", Rd("tb1_H026A")), "0")    '　　　　　　－　　　　（ヲ）
        H047.Text = IIf(Not IsDBNull(Rd("tb1_H047")), String.Format("{0:#,###,###,##0}", Rd("tb1_H047")), "0")       '　　　　　　－　　　　（ワ）
        H048.Text = IIf(Not IsDBNull(Rd("tb1_H048")), String.Format("{0:#,###,###,##0}", Rd("tb1_H048")), "0")       '　　　　　　－　　　　（カ）
        H049.Text = IIf(Not IsDBNull(Rd("tb1_H049")), String.Format("{0:#,###,###,##0}", Rd("tb1_H049")), "0")       '　　　　　　－　　　　（ヨ）
        H050.Text = IIf(Not IsDBNull(Rd("tb1_H050")), String.Format("{0:#,###,###,##0}", Rd("tb1_H050")), "0")       '　　　　　　－　　　　（タ）
        H023B.Text = IIf(Not IsDBNull(Rd("tb1_H023B")), String.Format("{0:#,###,###,##0}", Rd("tb1_H023B")), "0")    '　　　　　　－　　　　（レ）
        H024B.Text = IIf(Not IsDBNull(Rd("tb1_H024B")), String.Format("{0:#,###,###,##0}", Rd("tb1_H024B")), "0")    '　　　　　　－　　　　（ソ）
        H025B.Text = IIf(Not IsDBNull(Rd("tb1_H025B")), String.Format("{0:#,###,###,##0}", Rd("tb1_H025B")), "0")    '　　　　　　－　　　　（ツ）
        H026B.Text = IIf(Not IsDBNull(Rd("tb1_H026B")), String.Format("{0:#,###,###,##0}", Rd("tb1_H026B")), "0")    '　　　　　　－　　　　（ネ）

        ' From here on the patterns carry one more leading "###," group, which changes nothing in
        ' the output: 9876543210 still becomes "9,876,543,210".
        H056.Text = IIf(Not IsDBNull(Rd("tb1_H056")), String.Format("{0:###,###,###,##0}", Rd("tb1_H056")), "0")     '非自己負担－給付費－給付費（イ）
        H056A.Text = IIf(Not IsDBNull(Rd("tb1_H056A")), String.Format("{0:###,###,###,##0}", Rd("tb1_H056A")), "0")  '　　　　　　－　　　　（ロ）
        H057.Text = IIf(Not IsDBNull(Rd("tb1_H057")), String.Format("{0:###,###,###,##0}", Rd("tb1_H057")), "0")     '　　　　　　－　　　　（ハ）
        H058.Text = IIf(Not IsDBNull(Rd("tb1_H058")), String.Format("{0:###,###,###,##0}", Rd("tb1_H058")), "0")     '　　　　　　－　　　　（ニ）
        H059.Text = IIf(Not IsDBNull(Rd("tb1_H059")), String.Format("{0:###,###,###,##0}", Rd("tb1_H059")), "0")     '　　　　　　－　　　　（ホ）
        H060.Text = IIf(Not IsDBNull(Rd("tb1_H060")), String.Format("{0:###,###,###,##0}", Rd("tb1_H060")), "0")     '　　　　　　－　　　　（ヘ）
        H071.Text = IIf(Not IsDBNull(Rd("tb1_H071")), String.Format("{0:###,###,###,##0}", Rd("tb1_H071")), "0")     '調整額－給付費－給付費（ト）
        ' The boxes H078 to H090 loaded in this part, with their A and B variants, are the group
        ' that 入力フラグ３ reopens further down.
        H078.Text = IIf(Not IsDBNull(Rd("tb1_H078")), String.Format("{0:###,###,###,##0}", Rd("tb1_H078")), "0")     '非自己負担－療養費－給付件数（イ）
        H079.Text = IIf(Not IsDBNull(Rd("tb1_H079")), String.Format("{0:###,###,###,##0}", Rd("tb1_H079")), "0")     '　　　　　　－　　－　　（ロ）
        H080.Text = IIf(Not IsDBNull(Rd("tb1_H080")), String.Format("{0:###,###,###,##0}", Rd("tb1_H080")), "0")     '　　　　　　－　　－　　（ハ）
        H071A.Text = IIf(Not IsDBNull(Rd("tb1_H071A")), String.Format("{0:###,###,###,##0}", Rd("tb1_H071A")), "0")  '　　　　　－療養給付費（リ）
        H078A.Text = IIf(Not IsDBNull(Rd("tb1_H078A")), String.Format("{0:###,###,###,##0}", Rd("tb1_H078A")), "0")  '　　　　　　　－　　　　　（イ）
        H079A.Text = IIf(Not IsDBNull(Rd("tb1_H079A")), String.Format("{0:###,###,###,##0}", Rd("tb1_H079A")), "0")  '　　　　　　　－　　　　　（ロ）
        H080A.Text = IIf(Not IsDBNull(Rd("tb1_H080A")), String.Format("{0:###,###,###,##0}", Rd("tb1_H080A")), "0")  '　　　　　　　－　　　　　（ハ）
        H081.Text = IIf(Not IsDBNull(Rd("tb1_H081")), String.Format("{0:###,###,###,##0}", Rd("tb1_H081")), "0")     '　　　　　　－　　　　（ニ）
        H088.Text = IIf(Not IsDBNull(Rd("tb1_H088")), String.Format("{0:###,###,###,##0}", Rd("tb1_H088")), "0")     '　　　　　　－　　－　　（イ）
        H089.Text = IIf(Not IsDBNull(Rd("tb1_H089")), String.Format("{0:###,###,###,##0}", Rd("tb1_H089")), "0")     '　　　　　　－　　－　　（ロ）
        H090.Text = IIf(Not IsDBNull(Rd("tb1_H090")), String.Format("{0:###,###,###,##0}", Rd("tb1_H090")), "0")     '　　　　　　－　　－　　（ハ）
        H081A.Text = IIf(Not IsDBNull(Rd("tb1_H081A")), String.Format("{0:###,###,###,##0}", Rd("tb1_H081A")), "0")  '　　　　　　　－　　　　　（リ）
        H088A.Text = IIf(Not IsDBNull(Rd("tb1_H088A")), String.Format("{0:###,###,###,##0}", Rd("tb1_H088A")), "0")  '　　　　　　　－　　　　　（イ）
        H089A.Text = IIf(Not IsDBNull(Rd("tb1_H089A")), String.Format("{0:###,###,###,##0}", Rd("tb1_H089A")), "0")  '　　　　　　　－　　　　　（ロ）
        H090A.Text = IIf(Not IsDBNull(Rd("tb1_H090A")), String.Format("{0:###,###,###,##0}", Rd("tb1_H090A")), "0")  '　　　　　　　－　　　　　（ハ）
        H081B.Text = IIf(Not IsDBNull(Rd("tb1_H081B")), String.Format("{0:###,###,###,##0}", Rd("tb1_H081B")), "0")  '　　　　　　－　　　　（ヌ）
        H088B.Text = IIf(Not IsDBNull(Rd("tb1_H088B")), String.Format("{0:###,###,###,##0}", Rd("tb1_H088B")), "0")  '　　　　　　－　　－　　（ル）
        H089B.Text = IIf(Not IsDBNull(Rd("tb1_H089B")), String.Format("{0:###,###,###,##0}", Rd("tb1_H089B")), "0")  '　　　　　　－　　－　　（ヲ）
        H090B.Text = IIf(Not IsDBNull(Rd("tb1_H090B")), String.Format("{0:###,###,###,##0}", Rd("tb1_H090B")), "0")  '　　　　　　－　　－　　（ワ）
        H095.Text = IIf(Not IsDBNull(Rd("tb1_H095")), String.Format("{0:###,###,###,##0}", Rd("tb1_H095")), "0")     '調整額－療養費－給付費（カ）
        ' The H091 to H098B boxes, together with several of the H111 to H118B boxes further on,
        ' form the group that 入力フラグ reopens. H093, H096, H099 and H100 are loaded here but are not
        ' in that list.
        H092.Text = IIf(Not IsDBNull(Rd("tb1_H092")), String.Format("{0:###,###,###,##0}", Rd("tb1_H092")), "0")     '　　　　－療養給付費－給付件数（イ）
        H098.Text = IIf(Not IsDBNull(Rd("tb1_H098")), String.Format("{0:###,###,###,##0}", Rd("tb1_H098")), "0")     '　　　　　――　　　　　　（ロ）
        H091.Text = IIf(Not IsDBNull(Rd("tb1_H091")), String.Format("{0:###,###,###,##0}", Rd("tb1_H091")), "0")     '　　　　－療養給付費－給付費（ハ）
        H091A.Text = IIf(Not IsDBNull(Rd("tb1_H091A")), String.Format("{0:###,###,###,##0}", Rd("tb1_H091A")), "0")  '　　　　　　－　　　（ニ）
        H092A.Text = IIf(Not IsDBNull(Rd("tb1_H092A")), String.Format("{0:###,###,###,##0}", Rd("tb1_H092A")), "0")  '　　　　　　－　　　（ホ）
        H094.Text = IIf(Not IsDBNull(Rd("tb1_H094")), String.Format("{0:###,###,###,##0}", Rd("tb1_H094")), "0")     '　　　　－療養給付費－給付件数（ヘ）
        H094A.Text = IIf(Not IsDBNull(Rd("tb1_H094A")), String.Format("{0:###,###,###,##0}", Rd("tb1_H094A")), "0")  '　　　　　　　　　　　　　（ト）
        H097.Text = IIf(Not IsDBNull(Rd("tb1_H097")), String.Format("{0:###,###,###,##0}", Rd("tb1_H097")), "0")     '　　　　　　　　－　（イ）
        H097A.Text = IIf(Not IsDBNull(Rd("tb1_H097A")), String.Format("{0:###,###,###,##0}", Rd("tb1_H097A")), "0")  '　　　　　　　　　－　（ロ）
        H100.Text = IIf(Not IsDBNull(Rd("tb1_H100")), String.Format("{0:###,###,###,##0}", Rd("tb1_H100")), "0")     '――　　　　　　　　　　　（チ）
        ' H095A has no trailing label, but it follows the same rule: DBNull gives "0", and
        ' anything else gives a grouped number.
        H095A.Text = IIf(Not IsDBNull(Rd("tb1_H095A")), String.Format("{0:###,###,###,##0}", Rd("tb1_H095A")), "0")
        H098A.Text = IIf(Not IsDBNull(Rd("tb1_H098A")), String.Format("{0:###,###,###,##0}", Rd("tb1_H098A")), "0")  '　　　　　　　　　　　　　（リ）
        H092B.Text = IIf(Not IsDBNull(Rd("tb1_H092B")), String.Format("{0:###,###,###,##0}", Rd("tb1_H092B")), "0")  '　　　　　　　　　　　　　（ル）
        H095B.Text = IIf(Not IsDBNull(Rd("tb1_H095B")), String.Format("{0:###,###,###,##0}", Rd("tb1_H095B")), "0")  '　　　　　　　　　　　　　（ヲ）
        H098B.Text = IIf(Not IsDBNull(Rd("tb1_H098B")), String.Format("{0:###,###,###,##0}", Rd("tb1_H098B")), "0")  '　　　　　　　　　　　　　（ワ）
        H093.Text = IIf(Not IsDBNull(Rd("tb1_H093")), String.Format("{0:###,###,###,##0}", Rd("tb1_H093")), "0")     '　　　　－食事療養給付費－給付件数（イ）
        H096.Text = IIf(Not IsDBNull(Rd("tb1_H096")), String.Format("{0:###,###,###,##0}", Rd("tb1_H096")), "0")     '　　　　　　　　　　　　　（ロ）
        H099.Text = IIf(Not IsDBNull(Rd("tb1_H099")), String.Format("{0:###,###,###,##0}", Rd("tb1_H099")), "0")     '　　　　　　　　　　　　　（ハ）

        ' From here the boxes are named H… but read columns named tb1_A…; for example, H112 takes
        ' tb1_A112. Renaming either side must keep this pairing.
        H112.Text = IIf(Not IsDBNull(Rd("tb1_A112")), String.Format("{0:###,###,###,##0}", Rd("tb1_A112")), "0")     '非自己負担－療養費－　　　　　（ニ）
        H115.Text = IIf(Not IsDBNull(Rd("tb1_A115")), String.Format("{0:###,###,###,##0}", Rd("tb1_A115")), "0")     '　　　　　　－　　－　　　　　（ヘ）
        H118.Text = IIf(Not IsDBNull(Rd("tb1_A118")), String.Format("{0:###,###,###,##0}", Rd("tb1_A118")), "0")     '　　　　　　－　　－　　　　　（ホ）
        H111.Text = IIf(Not IsDBNull(Rd("tb1_A111")), String.Format("{0:###,###,###,##0}", Rd("tb1_A111")), "0")     '調整額－訪問看護療養費－給付費（ヌ）
        H111A.Text = IIf(Not IsDBNull(Rd("tb1_A111A")), String.Format("{0:###,###,###,##0}", Rd("tb1_A111A")), "0")  '　　　　　－　　　　　　　　給付件数（ネ）
        H114.Text = IIf(Not IsDBNull(Rd("tb1_A114")), String.Format("{0:###,###,###,##0}", Rd("tb1_A114")), "0")     '　　　　　－　　　　　　　　給付費（ノ）
        H114A.Text = IIf(Not IsDBNull(Rd("tb1_A114A")), String.Format("{0:###,###,###,##0}", Rd("tb1_A114A")), "0")  '　　　　　－　　　　　　　　　　（ハ）
        H117.Text = IIf(Not IsDBNull(Rd("tb1_A117")), String.Format("{0:###,###,###,##0}", Rd("tb1_A117")), "0")     '　　　　　－　　　　　　　　給付費（ヒ）
        H117A.Text = IIf(Not IsDBNull(Rd("tb1_A117A")), String.Format("{0:###,###,###,##0}", Rd("tb1_A117A")), "0")  '　　　　　－　　　　　　　　　　（ハ）
        ' H113, H116, H119 and H120 in this run are in neither the lock list nor any unlock list,
        ' so this method leaves their edit state as it was.
        H120.Text = IIf(Not IsDBNull(Rd("tb1_A120")), String.Format("{0:###,###,###,##0}", Rd("tb1_A120")), "0")     '非自己負担－訪問看護療養費－（フ）
        H112A.Text = IIf(Not IsDBNull(Rd("tb1_A112A")), String.Format("{0:###,###,###,##0}", Rd("tb1_A112A")), "0")  '　　　　　　　　　　－　　　　　（ヘ）
        H115A.Text = IIf(Not IsDBNull(Rd("tb1_A115A")), String.Format("{0:###,###,###,##0}", Rd("tb1_A115A")), "0")  '　　　　　　－　　－　　　　　（ホ）
        H118A.Text = IIf(Not IsDBNull(Rd("tb1_A118A")), String.Format("{0:###,###,###,##0}", Rd("tb1_A118A")), "0")  '　　　　　　－　　－　　　　　（ト）
        H112B.Text = IIf(Not IsDBNull(Rd("tb1_A112B")), String.Format("{0:###,###,###,##0}", Rd("tb1_A112B")), "0")  '　　　　　――　　　　　　　　（ワ）
        H115B.Text = IIf(Not IsDBNull(Rd("tb1_A115B")), String.Format("{0:###,###,###,##0}", Rd("tb1_A115B")), "0")  '　　　　　　－　４　　　　　　（カ）
        H118B.Text = IIf(Not IsDBNull(Rd("tb1_A118B")), String.Format("{0:###,###,###,##0}", Rd("tb1_A118B")), "0")  '　　　　　　－　５－　　　　　（ヨ）
        H113.Text = IIf(Not IsDBNull(Rd("tb1_A113")), String.Format("{0:###,###,###,##0}", Rd("tb1_A113")), "0")     '調整額－訪問看護療養費　　（タ）
        H116.Text = IIf(Not IsDBNull(Rd("tb1_A116")), String.Format("{0:###,###,###,##0}", Rd("tb1_A116")), "0")     '　　　　　－　　－　　　　　（レ）
        H119.Text = IIf(Not IsDBNull(Rd("tb1_A119")), String.Format("{0:###,###,###,##0}", Rd("tb1_A119")), "0")     '　　　　　－　　－　　　　　（ソ）

        ' "00" pads to two digits, so 1 shows as "01". A null shows the single character "0", not
        ' "00".
        TCD.Text = IIf(Not IsDBNull(Rd("tb1_都道府県番号")), String.Format("{0:00}", Rd("tb1_都道府県番号")), "0")
        ' "000" pads to three digits: 7 becomes "007", 123 stays "123", and 1234 prints all four
        ' digits.
        HCD.Text = IIf(Not IsDBNull(Rd("tb1_保険者番号")), String.Format("{0:000}", Rd("tb1_保険者番号")), "0")
        算定省令.Text = IIf(Not IsDBNull(Rd("tb1_省令8条")), Rd("tb1_省令8条"), "")

        転記フラグ.Text = cm.Refer2("基様式選択表", "Y024F", "NENDO = '" & Rd("tb1_年度") & "' And TCD = " & Rd("tb1_都道府県番号") & " And HCD = " & Rd("tb1_保険者番号"), "")

        ' Only this branch sets ReadOnly to True. When 転記フラグ is "0", the listed boxes are not
        ' reset and keep whatever state they had before the call.
        If 転記フラグ.Text <> "0" Then
            '保険者が入力不可の場合

            H011.ReadOnly = True
            ' FromArgb(255, 255, 192) is red 255, green 255, blue 192, a pale yellow that marks a
            ' box as locked. The unlock blocks below switch boxes back to white.
            H011.BackColor = Drawing.Color.FromArgb(255, 255, 192)
            H012.ReadOnly = True
            H012.BackColor = Drawing.Color.FromArgb(255, 255, 192)

            H013.ReadOnly = True
            H013.BackColor = Drawing.Color.FromArgb(255, 255, 192)
            H014.ReadOnly = True
            H014.BackColor = Drawing.Color.FromArgb(255, 255, 192)
            H015.ReadOnly = True
            H015.BackColor = Drawing.Color.FromArgb(255, 255, 192)
            H013A.ReadOnly = True
            H013A.BackColor = Drawing.Color.FromArgb(255, 255, 192)
            H014A.ReadOnly = True
            H014A.BackColor = Drawing.Color.FromArgb(255, 255, 192)
            H015A.ReadOnly = True
            H015A.BackColor = Drawing.Color.FromArgb(255, 255, 192)
            H013B.ReadOnly = True
            H013B.BackColor = Drawing.Color.FromArgb(255, 255, 192)
            H014B.ReadOnly = True
            H014B.BackColor = Drawing.Color.FromArgb(255, 255, 192)
            H015B.ReadOnly = True
            H015B.BackColor = Drawing.Color.FromArgb(255, 255, 192)
            H017.ReadOnly = True
            H017.BackColor = Drawing.Color.FromArgb(255, 255, 192)
            H018.ReadOnly = True
            H018.BackColor = Drawing.Color.FromArgb(255, 255, 192)
            H019.ReadOnly = True
            H019.BackColor = Drawing.Color.FromArgb(255, 255, 192)
            H037.ReadOnly = True
            H037.BackColor = Drawing.Color.FromArgb(255, 255, 192)
            H038.ReadOnly = True
            H038.BackColor = Drawing.Color.FromArgb(255, 255, 192)
            H039.ReadOnly = True
            H039.BackColor = Drawing.Color.FromArgb(255, 255, 192)

            ' H041 is locked here but reopened later when 入力フラグ２ is non-zero, because that check
            ' runs after this block. Moving the unlock checks above this one would leave H041
            ' locked in that case.
            H041.ReadOnly = True
            H041.BackColor = Drawing.Color.FromArgb(255, 255, 192)
            H023.ReadOnly = True
            H023.BackColor = Drawing.Color.FromArgb(255, 255, 192)
            H024.ReadOnly = True
            H024.BackColor = Drawing.Color.FromArgb(255, 255, 192)
            H025.ReadOnly = True
            H025.BackColor = Drawing.Color.FromArgb(255, 255, 192)

            H023A.ReadOnly = True
            H023A.BackColor = Drawing.Color.FromArgb(255, 255, 192)
            H024A.ReadOnly = True
            H024A.BackColor = Drawing.Color.FromArgb(255, 255, 192)
            H025A.ReadOnly = True
            H025A.BackColor = Drawing.Color.FromArgb(255, 255, 192)
            H023B.ReadOnly = True
            H023B.BackColor = Drawing.Color.FromArgb(255, 255, 192)
            H024B.ReadOnly = True
            H024B.BackColor = Drawing.Color.FromArgb(255, 255, 192)
            H025B.ReadOnly = True
            H025B.BackColor = Drawing.Color.FromArgb(255, 255, 192)
            H027.ReadOnly = True
            H027.BackColor = Drawing.Color.FromArgb(255, 255, 192)
            H028.ReadOnly = True
            H028.BackColor = Drawing.Color.FromArgb(255, 255, 192)
            H029.ReadOnly = True
            H029.BackColor = Drawing.Color.FromArgb(255, 255, 192)
            H047.ReadOnly = True
            H047.BackColor = Drawing.Color.FromArgb(255, 255, 192)
            H048.ReadOnly = True
            H048.BackColor = Drawing.Color.FromArgb(255, 255, 192)
            H049.ReadOnly = True
            H049.BackColor = Drawing.Color.FromArgb(255, 255, 192)

            ' The lists do not cover every loaded box. For example, H016, H020, H026, H030, H040
            ' and H050 appear in neither the lock list nor any unlock list.
            H056.ReadOnly = True
            H056.BackColor = Drawing.Color.FromArgb(255, 255, 192)
            H056A.ReadOnly = True
            H056A.BackColor = Drawing.Color.FromArgb(255, 255, 192)
            H057.ReadOnly = True
            H057.BackColor = Drawing.Color.FromArgb(255, 255, 192)
            H058.ReadOnly = True
            H058.BackColor = Drawing.Color.FromArgb(255, 255, 192)
            H059.ReadOnly = True
            H059.BackColor = Drawing.Color.FromArgb(255, 255, 192)
            H060.ReadOnly = True
            H060.BackColor = Drawing.Color.FromArgb(255, 255, 192)
            H071.ReadOnly = True
            H071.BackColor = Drawing.Color.FromArgb(255, 255, 192)

            H071A.ReadOnly = True
            H071A.BackColor = Drawing.Color.FromArgb(255, 255, 192)
            H081.ReadOnly = True
            H081.BackColor = Drawing.Color.FromArgb(255, 255, 192)

            H081A.ReadOnly = True
            H081A.BackColor = Drawing.Color.FromArgb(255, 255, 192)
            H081B.ReadOnly = True
            H081B.BackColor = Drawing.Color.FromArgb(255, 255, 192)
        End If
        ' Each unlock block only opens boxes; a flag of "0" leaves its group untouched in whatever
        ' state it had before this call. None of this group's boxes are in the 転記フラグ lock list, so
        ' for this group the order of the blocks does not change the result.
        If 入力フラグ.Text <> "0" Then
            ' Opening a box means clearing ReadOnly and painting it white, the reverse of the
            ' pale-yellow lock.
            H091.ReadOnly = False
            H091.BackColor = Drawing.Color.White
            H091A.ReadOnly = False
            H091A.BackColor = Drawing.Color.White
            H092.ReadOnly = False
            H092.BackColor = Drawing.Color.White
            H092A.ReadOnly = False
            H092A.BackColor = Drawing.Color.White
            H092B.ReadOnly = False
            H092B.BackColor = Drawing.Color.White
            H094.ReadOnly = False
            H094.BackColor = Drawing.Color.White
            H094A.ReadOnly = False
            H094A.BackColor = Drawing.Color.White
            H095.ReadOnly = False
            H095.BackColor = Drawing.Color.White
            H095A.ReadOnly = False
            H095A.BackColor = Drawing.Color.White
            H095B.ReadOnly = False
            H095B.BackColor = Drawing.Color.White
            H097.ReadOnly = False
            H097.BackColor = Drawing.Color.White
            H097A.ReadOnly = False
            H097A.BackColor = Drawing.Color.White
            H098.ReadOnly = False
            H098.BackColor = Drawing.Color.White
            H098A.ReadOnly = False
            H098A.BackColor = Drawing.Color.White
            H098B.ReadOnly = False
            H098B.BackColor = Drawing.Color.White

            ' This is the second half of the same 入力フラグ group: the H111 to H118B boxes whose
            ' columns are read from tb1_A… names.
            H111.ReadOnly = False
            H111.BackColor = Drawing.Color.White
            H111A.ReadOnly = False
            H111A.BackColor = Drawing.Color.White
            H112.ReadOnly = False
            H112.BackColor = Drawing.Color.White
            H112A.ReadOnly = False
            H112A.BackColor = Drawing.Color.White
            H112B.ReadOnly = False
            H112B.BackColor = Drawing.Color.White
            H114.ReadOnly = False
            H114.BackColor = Drawing.Color.White
            H114A.ReadOnly = False
            H114A.BackColor = Drawing.Color.White
            H115.ReadOnly = False
            H115.BackColor = Drawing.Color.White
            H115A.ReadOnly = False
            H115A.BackColor = Drawing.Color.White
            H115B.ReadOnly = False
            H115B.BackColor = Drawing.Color.White
            H117.ReadOnly = False
            H117.BackColor = Drawing.Color.White
            H117A.ReadOnly = False
            H117A.BackColor = Drawing.Color.White
            H118.ReadOnly = False
            H118.BackColor = Drawing.Color.White
            H118A.ReadOnly = False
            H118A.BackColor = Drawing.Color.White
            H118B.ReadOnly = False
            H118B.BackColor = Drawing.Color.White
        End If
        ' Because this check runs after the lock block, a non-zero 入力フラグ２ leaves H041 editable and
        ' white even when 転記フラグ locked it a few lines earlier.
        If 入力フラグ２.Text <> "0" Then
            H041.ReadOnly = False
            H041.BackColor = Drawing.Color.White
        End If
        ' 入力フラグ３ opens the H078 to H090B boxes, none of which the 転記フラグ block locks, so its result
        ' does not depend on where it sits in the sequence.
        If 入力フラグ３.Text <> "0" Then
            H078.ReadOnly = False
            H078.BackColor = Drawing.Color.White
            H079.ReadOnly = False
            H079.BackColor = Drawing.Color.White
            H080.ReadOnly = False
            H080.BackColor = Drawing.Color.White
            H078A.ReadOnly = False
            H078A.BackColor = Drawing.Color.White
            H079A.ReadOnly = False
            H079A.BackColor = Drawing.Color.White
            H080A.ReadOnly = False
            H080A.BackColor = Drawing.Color.White
            H088.ReadOnly = False
            H088.BackColor = Drawing.Color.White
            H089.ReadOnly = False
            H089.BackColor = Drawing.Color.White
            H090.ReadOnly = False
            H090.BackColor = Drawing.Color.White
            H088A.ReadOnly = False
            H088A.BackColor = Drawing.Color.White
            H089A.ReadOnly = False
            H089A.BackColor = Drawing.Color.White
            H090A.ReadOnly = False
            H090A.BackColor = Drawing.Color.White
            H088B.ReadOnly = False
            H088B.BackColor = Drawing.Color.White
            H089B.ReadOnly = False
            H089B.BackColor = Drawing.Color.White
            H090B.ReadOnly = False
            H090B.BackColor = Drawing.Color.White
        End If

        ' Element 0 is cleared and element 1 gets the row's UPDCHK value. gupdchk must already be
        ' an array with at least two elements, or these assignments fail.
        gupdchk(0) = ""
        gupdchk(1) = Rd("tb1_UPDCHK")
        ' The array is stored in session state under "UpdChk", where a later request in the same
        ' session can read back the value taken from this row.
        Session("UpdChk") = gupdchk

        ' No path in the method returns False; the caller only sees False-free completion or an
        ' exception.
        Return True

    End Function

End Class
