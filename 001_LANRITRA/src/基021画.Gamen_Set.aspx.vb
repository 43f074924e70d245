' Fills the page's text boxes from one row of an ODBC result and then decides which of them the
' user may edit. Each column value is formatted as a grouped number, a plain integer or a
' zero-padded code, and a null value is shown as "0". A value fetched through cm.Refer2 for the
' row's tb1_年度, tb1_都道府県番号 and tb1_保険者番号 locks one group of fields, and three input flags read
' from the same row then unlock other groups. The lock runs before the unlocks, so an unlock can
' override it. Last, the row's tb1_UPDCHK value is kept in session state.
Imports System.Data.SqlClient
Imports System.Drawing

Partial Public Class 基021画
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' The reader must already be on a row (Read returned True), and every column named below must
    ''' be in the result; otherwise the reader's indexer throws and the exception reaches the
    ''' caller. The function returns True on every path that finishes. IIf evaluates both branches
    ''' before choosing, so String.Format also runs on null values, and its Object result goes into
    ''' Text by implicit conversion. The three 入力フラグ boxes are formatted with "0", so 1 shows as
    ''' "1", a null shows as "0", and the text is compared with "0" further down.
    ''' </summary>
    Private Function Gamen_Set(Rd As System.Data.Odbc.OdbcDataReader) As Boolean
        入力フラグ.Text = IIf(Not IsDBNull(Rd("tb1_入力フラグ")), String.Format("{0:0}", Rd("tb1_入力フラグ")), "0")
        入力フラグ２.Text = IIf(Not IsDBNull(Rd("tb1_入力フラグ２")), String.Format("{0:0}", Rd("tb1_入力フラグ２")), "0")
        入力フラグ３.Text = IIf(Not IsDBNull(Rd("tb1_入力フラグ３")), String.Format("{0:0}", Rd("tb1_入力フラグ３")), "0")
        ' The last 0 in the pattern forces at least one digit, and the commas turn on digit
        ' grouping. For example, 1234567 becomes "1,234,567", 0 becomes "0", and 1234.6 is rounded
        ' to "1,235".
        H013.Text = IIf(Not IsDBNull(Rd("tb1_H013")), String.Format("{0:#,###,###,##0}", Rd("tb1_H013")), "0")
        H014.Text = IIf(Not IsDBNull(Rd("tb1_H014")), String.Format("{0:#,###,###,##0}", Rd("tb1_H014")), "0")
        H015.Text = IIf(Not IsDBNull(Rd("tb1_H015")), String.Format("{0:#,###,###,##0}", Rd("tb1_H015")), "0")
        H016.Text = IIf(Not IsDBNull(Rd("tb1_H016")), String.Format("{0:#,###,###,##0}", Rd("tb1_H016")), "0")
        ' This pattern is shorter, but .NET repeats the group separator through all the leading
        ' digits, so 12345678 still becomes "12,345,678", the same as the longer patterns.
        H022.Text = IIf(Not IsDBNull(Rd("tb1_H022")), String.Format("{0:###,##0}", Rd("tb1_H022")), "0")
        H011.Text = IIf(Not IsDBNull(Rd("tb1_H011")), String.Format("{0:#,###,###,##0}", Rd("tb1_H011")), "0")
        H012.Text = IIf(Not IsDBNull(Rd("tb1_H012")), String.Format("{0:#,###,###,##0}", Rd("tb1_H012")), "0")
        H013A.Text = IIf(Not IsDBNull(Rd("tb1_H013A")), String.Format("{0:#,###,###,##0}", Rd("tb1_H013A")), "0")
        H014A.Text = IIf(Not IsDBNull(Rd("tb1_H014A")), String.Format("{0:#,###,###,##0}", Rd("tb1_H014A")), "0")
        H015A.Text = IIf(Not IsDBNull(Rd("tb1_H015A")), String.Format("{0:#,###,###,##0}", Rd("tb1_H015A")), "0")
        H016A.Text = IIf(Not IsDBNull(Rd("tb1_H016A")), String.Format("{0:#,###,###,##0}", Rd("tb1_H016A")), "0")
        H017.Text = IIf(Not IsDBNull(Rd("tb1_H017")), String.Format("{0:#,###,###,##0}", Rd("tb1_H017")), "0")
        H018.Text = IIf(Not IsDBNull(Rd("tb1_H018")), String.Format("{0:#,###,###,##0}", Rd("tb1_H018")), "0")
        H019.Text = IIf(Not IsDBNull(Rd("tb1_H019")), String.Format("{0:#,###,###,##0}", Rd("tb1_H019")), "0")
        H020.Text = IIf(Not IsDBNull(Rd("tb1_H020")), String.Format("{0:#,###,###,##0}", Rd("tb1_H020")), "0")
        H013B.Text = IIf(Not IsDBNull(Rd("tb1_H013B")), String.Format("{0:#,###,###,##0}", Rd("tb1_H013B")), "0")
        H014B.Text = IIf(Not IsDBNull(Rd("tb1_H014B")), String.Format("{0:#,###,###,##0}", Rd("tb1_H014B")), "0")
        H015B.Text = IIf(Not IsDBNull(Rd("tb1_H015B")), String.Format("{0:#,###,###,##0}", Rd("tb1_H015B")), "0")
        H016B.Text = IIf(Not IsDBNull(Rd("tb1_H016B")), String.Format("{0:#,###,###,##0}", Rd("tb1_H016B")), "0")
        ' H041 is formatted as a plain integer with no grouping, so 1500 shows as "1500".
        H041.Text = IIf(Not IsDBNull(Rd("tb1_H041")), String.Format("{0:0}", Rd("tb1_H041")), "0")
        H023.Text = IIf(Not IsDBNull(Rd("tb1_H023")), String.Format("{0:#,###,###,##0}", Rd("tb1_H023")), "0")
        H024.Text = IIf(Not IsDBNull(Rd("tb1_H024")), String.Format("{0:#,###,###,##0}", Rd("tb1_H024")), "0")
        H025.Text = IIf(Not IsDBNull(Rd("tb1_H025")), String.Format("{0:#,###,###,##0}", Rd("tb1_H025")), "0")
        H026.Text = IIf(Not IsDBNull(Rd("tb1_H026")), String.Format("{0:#,###,###,##0}", Rd("tb1_H026")), "0")
        H023A.Text = IIf(Not IsDBNull(Rd("tb1_H023A")), String.Format("{0:#,###,###,##0}", Rd("tb1_H023A")), "0")
        H024A.Text = IIf(Not IsDBNull(Rd("tb1_H024A")), String.Format("{0:#,###,###,##0}", Rd("tb1_H024A")), "0")
        H025A.Text = IIf(Not IsDBNull(Rd("tb1_H025A")), String.Format("{0:#,###,###,##0}", Rd("tb1_H025A")), "0")
        H026A.Text = IIf(Not IsDBNull(Rd("tb1_H026A")), String.Format("{0:#,###,###,##0}", Rd("tb1_H026A")), "0")
        H027.Text = IIf(Not IsDBNull(Rd("tb1_H027")), String.Format("{0:#,###,###,##0}", Rd("tb1_H027")), "0")
        H028.Text = IIf(Not IsDBNull(Rd("tb1_H028")), String.Format("{0:#,###,###,##0}", Rd("tb1_H028")), "0")
        H029.Text = IIf(Not IsDBNull(Rd("tb1_H029")), String.Format("{0:#,###,###,##0}", Rd("tb1_H029")), "0")
        H030.Text = IIf(Not IsDBNull(Rd("tb1_H030")), String.Format("{0:#,###,###,##0}", Rd("tb1_H030")), "0")
        H023B.Text = IIf(Not IsDBNull(Rd("tb1_H023B")), String.Format("{0:#,###,###,##0}", Rd("tb1_H023B")), "0")
        H024B.Text = IIf(Not IsDBNull(Rd("tb1_H024B")), String.Format("{0:#,###,###,##0}", Rd("tb1_H024B")), "0")
        H025B.Text = IIf(Not IsDBNull(Rd("tb1_H025B")), String.Format("{0:#,###,###,##0}", Rd("tb1_H025B")), "0")
        H026B.Text = IIf(Not IsDBNull(Rd("tb1_H026B")), String.Format("{0:#,###,###,##0}", Rd("tb1_H026B")), "0")
        ' From here on the pattern has one more leading #, but the output is the same as
        ' "#,###,###,##0". Extra # placeholders add no padding.
        H056.Text = IIf(Not IsDBNull(Rd("tb1_H056")), String.Format("{0:###,###,###,##0}", Rd("tb1_H056")), "0")
        H057.Text = IIf(Not IsDBNull(Rd("tb1_H057")), String.Format("{0:###,###,###,##0}", Rd("tb1_H057")), "0")
        H058.Text = IIf(Not IsDBNull(Rd("tb1_H058")), String.Format("{0:###,###,###,##0}", Rd("tb1_H058")), "0")
        H059.Text = IIf(Not IsDBNull(Rd("tb1_H059")), String.Format("{0:###,###,###,##0}", Rd("tb1_H059")), "0")
        H060.Text = IIf(Not IsDBNull(Rd("tb1_H060")), String.Format("{0:###,###,###,##0}", Rd("tb1_H060")), "0")
        H071.Text = IIf(Not IsDBNull(Rd("tb1_H071")), String.Format("{0:###,###,###,##0}", Rd("tb1_H071")), "0")
        H078.Text = IIf(Not IsDBNull(Rd("tb1_H078")), String.Format("{0:###,###,###,##0}", Rd("tb1_H078")), "0")
        H079.Text = IIf(Not IsDBNull(Rd("tb1_H079")), String.Format("{0:###,###,###,##0}", Rd("tb1_H079")), "0")
        H080.Text = IIf(Not IsDBNull(Rd("tb1_H080")), String.Format("{0:###,###,###,##0}", Rd("tb1_H080")), "0")
        H081.Text = IIf(Not IsDBNull(Rd("tb1_H081")), String.Format("{0:###,###,###,##0}", Rd("tb1_H081")), "0")
        H088.Text = IIf(Not IsDBNull(Rd("tb1_H088")), String.Format("{0:###,###,###,##0}", Rd("tb1_H088")), "0")
        H089.Text = IIf(Not IsDBNull(Rd("tb1_H089")), String.Format("{0:###,###,###,##0}", Rd("tb1_H089")), "0")
        H090.Text = IIf(Not IsDBNull(Rd("tb1_H090")), String.Format("{0:###,###,###,##0}", Rd("tb1_H090")), "0")
        H081A.Text = IIf(Not IsDBNull(Rd("tb1_H081A")), String.Format("{0:###,###,###,##0}", Rd("tb1_H081A")), "0")
        H088A.Text = IIf(Not IsDBNull(Rd("tb1_H088A")), String.Format("{0:###,###,###,##0}", Rd("tb1_H088A")), "0")
        H089A.Text = IIf(Not IsDBNull(Rd("tb1_H089A")), String.Format("{0:###,###,###,##0}", Rd("tb1_H089A")), "0")
        H090A.Text = IIf(Not IsDBNull(Rd("tb1_H090A")), String.Format("{0:###,###,###,##0}", Rd("tb1_H090A")), "0")
        H081B.Text = IIf(Not IsDBNull(Rd("tb1_H081B")), String.Format("{0:###,###,###,##0}", Rd("tb1_H081B")), "0")
        H088B.Text = IIf(Not IsDBNull(Rd("tb1_H088B")), String.Format("{0:###,###,###,##0}", Rd("tb1_H088B")), "0")
        H089B.Text = IIf(Not IsDBNull(Rd("tb1_H089B")), String.Format("{0:###,###,###,##0}", Rd("tb1_H089B")), "0")
        H090B.Text = IIf(Not IsDBNull(Rd("tb1_H090B")), String.Format("{0:###,###,###,##0}", Rd("tb1_H090B")), "0")
        H091.Text = IIf(Not IsDBNull(Rd("tb1_H091")), String.Format("{0:###,###,###,##0}", Rd("tb1_H091")), "0")
        H092.Text = IIf(Not IsDBNull(Rd("tb1_H092")), String.Format("{0:###,###,###,##0}", Rd("tb1_H092")), "0")
        H092A.Text = IIf(Not IsDBNull(Rd("tb1_H092A")), String.Format("{0:###,###,###,##0}", Rd("tb1_H092A")), "0")
        H092B.Text = IIf(Not IsDBNull(Rd("tb1_H092B")), String.Format("{0:###,###,###,##0}", Rd("tb1_H092B")), "0")
        H094.Text = IIf(Not IsDBNull(Rd("tb1_H094")), String.Format("{0:###,###,###,##0}", Rd("tb1_H094")), "0")
        H095.Text = IIf(Not IsDBNull(Rd("tb1_H095")), String.Format("{0:###,###,###,##0}", Rd("tb1_H095")), "0")
        H095A.Text = IIf(Not IsDBNull(Rd("tb1_H095A")), String.Format("{0:###,###,###,##0}", Rd("tb1_H095A")), "0")
        H095B.Text = IIf(Not IsDBNull(Rd("tb1_H095B")), String.Format("{0:###,###,###,##0}", Rd("tb1_H095B")), "0")
        H097.Text = IIf(Not IsDBNull(Rd("tb1_H097")), String.Format("{0:###,###,###,##0}", Rd("tb1_H097")), "0")
        H098.Text = IIf(Not IsDBNull(Rd("tb1_H098")), String.Format("{0:###,###,###,##0}", Rd("tb1_H098")), "0")
        H098A.Text = IIf(Not IsDBNull(Rd("tb1_H098A")), String.Format("{0:###,###,###,##0}", Rd("tb1_H098A")), "0")
        H098B.Text = IIf(Not IsDBNull(Rd("tb1_H098B")), String.Format("{0:###,###,###,##0}", Rd("tb1_H098B")), "0")
        H100.Text = IIf(Not IsDBNull(Rd("tb1_H100")), String.Format("{0:###,###,###,##0}", Rd("tb1_H100")), "0")
        H093.Text = IIf(Not IsDBNull(Rd("tb1_H093")), String.Format("{0:###,###,###,##0}", Rd("tb1_H093")), "0")
        H096.Text = IIf(Not IsDBNull(Rd("tb1_H096")), String.Format("{0:###,###,###,##0}", Rd("tb1_H096")), "0")
        H099.Text = IIf(Not IsDBNull(Rd("tb1_H099")), String.Format("{0:###,###,###,##0}", Rd("tb1_H099")), "0")
        ' These controls are named H111 to H120, but they read columns tb1_A111 to tb1_A120. The
        ' mapping comes only from the names written on each line, so if either side is renamed,
        ' the other side must be updated by hand.
        H111.Text = IIf(Not IsDBNull(Rd("tb1_A111")), String.Format("{0:###,###,###,##0}", Rd("tb1_A111")), "0")
        H112.Text = IIf(Not IsDBNull(Rd("tb1_A112")), String.Format("{0:###,###,###,##0}", Rd("tb1_A112")), "0")
        H112A.Text = IIf(Not IsDBNull(Rd("tb1_A112A")), String.Format("{0:###,###,###,##0}", Rd("tb1_A112A")), "0")
        H112B.Text = IIf(Not IsDBNull(Rd("tb1_A112B")), String.Format("{0:###,###,###,##0}", Rd("tb1_A112B")), "0")
        H114.Text = IIf(Not IsDBNull(Rd("tb1_A114")), String.Format("{0:###,###,###,##0}", Rd("tb1_A114")), "0")
        H115.Text = IIf(Not IsDBNull(Rd("tb1_A115")), String.Format("{0:###,###,###,##0}", Rd("tb1_A115")), "0")
        H115A.Text = IIf(Not IsDBNull(Rd("tb1_A115A")), String.Format("{0:###,###,###,##0}", Rd("tb1_A115A")), "0")
        H115B.Text = IIf(Not IsDBNull(Rd("tb1_A115B")), String.Format("{0:###,###,###,##0}", Rd("tb1_A115B")), "0")
        H117.Text = IIf(Not IsDBNull(Rd("tb1_A117")), String.Format("{0:###,###,###,##0}", Rd("tb1_A117")), "0")
        H118.Text = IIf(Not IsDBNull(Rd("tb1_A118")), String.Format("{0:###,###,###,##0}", Rd("tb1_A118")), "0")
        H118A.Text = IIf(Not IsDBNull(Rd("tb1_A118A")), String.Format("{0:###,###,###,##0}", Rd("tb1_A118A")), "0")
        H118B.Text = IIf(Not IsDBNull(Rd("tb1_A118B")), String.Format("{0:###,###,###,##0}", Rd("tb1_A118B")), "0")
        H120.Text = IIf(Not IsDBNull(Rd("tb1_A120")), String.Format("{0:###,###,###,##0}", Rd("tb1_A120")), "0")
        H113.Text = IIf(Not IsDBNull(Rd("tb1_A113")), String.Format("{0:###,###,###,##0}", Rd("tb1_A113")), "0")
        H116.Text = IIf(Not IsDBNull(Rd("tb1_A116")), String.Format("{0:###,###,###,##0}", Rd("tb1_A116")), "0")
        ' H113, H116, H119 and H120 are filled here, but none of the blocks below makes them
        ' editable.
        H119.Text = IIf(Not IsDBNull(Rd("tb1_A119")), String.Format("{0:###,###,###,##0}", Rd("tb1_A119")), "0")

        ' The "00" pattern zero-pads to two digits, so 1 becomes "01" while 123 stays "123". A
        ' null gives an unpadded "0".
        TCD.Text = IIf(Not IsDBNull(Rd("tb1_都道府県番号")), String.Format("{0:00}", Rd("tb1_都道府県番号")), "0")
        ' The "000" pattern pads to three digits, so 5 becomes "005". A null again gives "0"
        ' rather than "000".
        HCD.Text = IIf(Not IsDBNull(Rd("tb1_保険者番号")), String.Format("{0:000}", Rd("tb1_保険者番号")), "0")
        算定省令.Text = IIf(Not IsDBNull(Rd("tb1_省令8条")), Rd("tb1_省令8条"), "")
        '転記フラグ取得
        転記フラグ.Text = cm.Refer2("基様式選択表", "Y021F", "NENDO = '" & Rd("tb1_年度") & "' And TCD = " & Rd("tb1_都道府県番号") & " And HCD = " & Rd("tb1_保険者番号"), "")

        ' 転記フラグ holds what cm.Refer2 returned for a condition built by string concatenation from
        ' the raw reader values. The year is quoted and the two numbers are not, and the formatted
        ' TCD and HCD text is not used, so prefecture 1 is sent as 1, not "01". Any result other
        ' than exactly "0" locks the group below.
        If 転記フラグ.Text <> "0" Then
            ' Each locked box gets ReadOnly and the colour 255,255,192. There is no Else, so when
            ' the flag is "0" these boxes keep whatever ReadOnly state and colour they already
            ' had.
            H011.ReadOnly = True : H011.BackColor = Color.FromArgb(255, 255, 192)
            H012.ReadOnly = True : H012.BackColor = Color.FromArgb(255, 255, 192)
            H013.ReadOnly = True : H013.BackColor = Color.FromArgb(255, 255, 192)
            H014.ReadOnly = True : H014.BackColor = Color.FromArgb(255, 255, 192)
            H015.ReadOnly = True : H015.BackColor = Color.FromArgb(255, 255, 192)
            H013A.ReadOnly = True : H013A.BackColor = Color.FromArgb(255, 255, 192)
            H014A.ReadOnly = True : H014A.BackColor = Color.FromArgb(255, 255, 192)
            H015A.ReadOnly = True : H015A.BackColor = Color.FromArgb(255, 255, 192)
            H013B.ReadOnly = True : H013B.BackColor = Color.FromArgb(255, 255, 192)
            H014B.ReadOnly = True : H014B.BackColor = Color.FromArgb(255, 255, 192)
            H015B.ReadOnly = True : H015B.BackColor = Color.FromArgb(255, 255, 192)
            H017.ReadOnly = True : H017.BackColor = Color.FromArgb(255, 255, 192)
            H018.ReadOnly = True : H018.BackColor = Color.FromArgb(255, 255, 192)
            H019.ReadOnly = True : H019.BackColor = Color.FromArgb(255, 255, 192)
            ' H041 is the only box locked here that a later block can unlock again, through
            ' 入力フラグ２.
            H041.ReadOnly = True : H041.BackColor = Color.FromArgb(255, 255, 192)
            H023.ReadOnly = True : H023.BackColor = Color.FromArgb(255, 255, 192)
            H024.ReadOnly = True : H024.BackColor = Color.FromArgb(255, 255, 192)
            H025.ReadOnly = True : H025.BackColor = Color.FromArgb(255, 255, 192)
            H023A.ReadOnly = True : H023A.BackColor = Color.FromArgb(255, 255, 192)
            H024A.ReadOnly = True : H024A.BackColor = Color.FromArgb(255, 255, 192)
            H025A.ReadOnly = True : H025A.BackColor = Color.FromArgb(255, 255, 192)
            H023B.ReadOnly = True : H023B.BackColor = Color.FromArgb(255, 255, 192)
            H024B.ReadOnly = True : H024B.BackColor = Color.FromArgb(255, 255, 192)
            H025B.ReadOnly = True : H025B.BackColor = Color.FromArgb(255, 255, 192)
            H027.ReadOnly = True : H027.BackColor = Color.FromArgb(255, 255, 192)
            H028.ReadOnly = True : H028.BackColor = Color.FromArgb(255, 255, 192)
            H029.ReadOnly = True : H029.BackColor = Color.FromArgb(255, 255, 192)
            ' The H056 to H081B part of the lock covers only the boxes listed. H078 to H080 and
            ' H088 to H090 are left alone, so 入力フラグ３ alone decides whether they can be edited.
            H056.ReadOnly = True : H056.BackColor = Color.FromArgb(255, 255, 192)
            H057.ReadOnly = True : H057.BackColor = Color.FromArgb(255, 255, 192)
            H058.ReadOnly = True : H058.BackColor = Color.FromArgb(255, 255, 192)
            H059.ReadOnly = True : H059.BackColor = Color.FromArgb(255, 255, 192)
            H060.ReadOnly = True : H060.BackColor = Color.FromArgb(255, 255, 192)
            H071.ReadOnly = True : H071.BackColor = Color.FromArgb(255, 255, 192)
            H081.ReadOnly = True : H081.BackColor = Color.FromArgb(255, 255, 192)
            H081A.ReadOnly = True : H081A.BackColor = Color.FromArgb(255, 255, 192)
            H081B.ReadOnly = True : H081B.BackColor = Color.FromArgb(255, 255, 192)
        End If
        ' When 入力フラグ is not "0", two groups are opened for editing and turned white: H091 to
        ' H098B, and H111 to H118B. A "0" leaves these boxes as they were. H093, H096, H099 and
        ' H100 are not in the list.
        If 入力フラグ.Text <> "0" Then
            H091.ReadOnly = False : H091.BackColor = Color.White
            H092.ReadOnly = False : H092.BackColor = Color.White
            H092A.ReadOnly = False : H092A.BackColor = Color.White
            H092B.ReadOnly = False : H092B.BackColor = Color.White
            H094.ReadOnly = False : H094.BackColor = Color.White
            H095.ReadOnly = False : H095.BackColor = Color.White
            H095A.ReadOnly = False : H095A.BackColor = Color.White
            H095B.ReadOnly = False : H095B.BackColor = Color.White
            H097.ReadOnly = False : H097.BackColor = Color.White
            H098.ReadOnly = False : H098.BackColor = Color.White
            H098A.ReadOnly = False : H098A.BackColor = Color.White
            H098B.ReadOnly = False : H098B.BackColor = Color.White

            ' This second group contains the boxes that were filled from the tb1_A columns above.
            H111.ReadOnly = False : H111.BackColor = Color.White
            H112.ReadOnly = False : H112.BackColor = Color.White
            H112A.ReadOnly = False : H112A.BackColor = Color.White
            H112B.ReadOnly = False : H112B.BackColor = Color.White
            H114.ReadOnly = False : H114.BackColor = Color.White
            H115.ReadOnly = False : H115.BackColor = Color.White
            H115A.ReadOnly = False : H115A.BackColor = Color.White
            H115B.ReadOnly = False : H115B.BackColor = Color.White
            H117.ReadOnly = False : H117.BackColor = Color.White
            H118.ReadOnly = False : H118.BackColor = Color.White
            H118A.ReadOnly = False : H118A.BackColor = Color.White
            H118B.ReadOnly = False : H118B.BackColor = Color.White
        End If
        ' This check runs after the 転記フラグ lock, so a non-"0" 入力フラグ２ makes H041 editable even when
        ' that lock was applied. Swapping the two blocks would reverse which one wins.
        If 入力フラグ２.Text <> "0" Then
            H041.ReadOnly = False : H041.BackColor = Color.White
        End If
        ' 入力フラグ３ opens H078 to H080 and H088 to H090, including their A and B variants. No other
        ' block touches these boxes, so when this flag is "0" their state is whatever it was
        ' before this method ran.
        If 入力フラグ３.Text <> "0" Then
            H078.ReadOnly = False : H078.BackColor = Color.White
            H079.ReadOnly = False : H079.BackColor = Color.White
            H080.ReadOnly = False : H080.BackColor = Color.White
            H088.ReadOnly = False : H088.BackColor = Color.White
            H089.ReadOnly = False : H089.BackColor = Color.White
            H090.ReadOnly = False : H090.BackColor = Color.White
            H088A.ReadOnly = False : H088A.BackColor = Color.White
            H089A.ReadOnly = False : H089A.BackColor = Color.White
            H090A.ReadOnly = False : H090A.BackColor = Color.White
            H088B.ReadOnly = False : H088B.BackColor = Color.White
            H089B.ReadOnly = False : H089B.BackColor = Color.White
            H090B.ReadOnly = False : H090B.BackColor = Color.White
        End If

        'V1.15 ADD S
        gupdchk(0) = ""
        ' Slot 0 is cleared first, and slot 1 takes the row's raw tb1_UPDCHK value with no null
        ' check or formatting. This runs after all the boxes are filled, so it comes from the same
        ' row.
        gupdchk(1) = Rd("tb1_UPDCHK")
        ' The array goes into session state under "UpdChk", so later requests in the same session
        ' can read the value that was loaded here.
        Session("UpdChk") = gupdchk
        'V1.15 ADD E

        Return True

    End Function

End Class
