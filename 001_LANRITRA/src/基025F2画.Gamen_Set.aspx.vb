Imports System.Diagnostics.Eventing.Reader

Partial Public Class 基025F2画
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Copies one row of Rd into the screen controls and puts the row's change-check token in
    ''' Session. Rd must already be on a row (Read returned True). Reading with no current row, or
    ''' reading a column name the query did not select, throws instead of returning False.
    ''' </summary>
    Private Function Gamen_Set(ByVal Rd As System.Data.Odbc.OdbcDataReader) As Boolean

        ' A data reader returns SQL NULL as DBNull.Value, which is what IsDBNull tests for. IIf is
        ' an ordinary function, so both branches run on every line: the column is read twice, and
        ' String.Format also runs on DBNull with its result thrown away. IIf returns Object, so
        ' assigning it to Text relies on Option Strict being Off.
        A014.Text = IIf(Not IsDBNull(Rd("tb1_A014")), String.Format("{0:###,###,###,##0}", Rd("tb1_A014")), "0")                        '20210103
        ' Rates use "0.00", so 3.1 shows "3.10" and 2.456 shows "2.46". The null fallback is a
        ' bare "0", not "0.00", so a missing rate and a stored zero rate look different on screen.
        A015.Text = IIf(Not IsDBNull(Rd("tb1_A015")), String.Format("{0:0.00}", Rd("tb1_A015")), "0")                        '20210103
        ' "###,###,###,##0" prints a whole number with the current culture's group separator and
        ' at least one digit. For example, 1234567 shows "1,234,567", 0 shows "0" and -500 shows
        ' "-500". A fraction is rounded off, so 1234.6 shows "1,235". Values longer than the
        ' placeholders still print every digit. A null also shows "0", so a missing amount cannot
        ' be told apart from a real zero.
        A016.Text = IIf(Not IsDBNull(Rd("tb1_A016")), String.Format("{0:###,###,###,##0}", Rd("tb1_A016")), "0")                        '20210103
        ' A024 to A026 follow the A014 layout of amount, two-decimal rate, amount. For example,
        ' tb1_A024 = 250000 shows "250,000", tb1_A025 = 1.5 shows "1.50" and a NULL tb1_A026 shows
        ' "0".
        A024.Text = IIf(Not IsDBNull(Rd("tb1_A024")), String.Format("{0:###,###,###,##0}", Rd("tb1_A024")), "0")                        '20210103
        ' String.Format is called here without a format provider, so the decimal mark also comes
        ' from the current culture. Under a culture that writes decimals with a comma, 1.5 shows
        ' "1,50" rather than "1.50".
        A025.Text = IIf(Not IsDBNull(Rd("tb1_A025")), String.Format("{0:0.00}", Rd("tb1_A025")), "0")                        '20210103
        ' Each control takes the column named by its own name after the tb1_ prefix, here A026 and
        ' tb1_A026. Renaming either side means changing the control and the reader key on this
        ' line together, and the query must still select that column under the same name.
        A026.Text = IIf(Not IsDBNull(Rd("tb1_A026")), String.Format("{0:###,###,###,##0}", Rd("tb1_A026")), "0")                        '20210103
        ' A group separator appears only between groups that hold digits. So 999 shows "999" with
        ' no leading comma, 1000 shows "1,000" and 12345678901 shows "12,345,678,901".
        A284.Text = IIf(Not IsDBNull(Rd("tb1_A284")), String.Format("{0:###,###,###,##0}", Rd("tb1_A284")), "0")                        '20210103
        ' The "0.00" format fixes only the two digits after the point, and the integer part grows
        ' as needed, so 100 shows "100.00" and 0.5 shows "0.50". A value that rounds to zero at
        ' two places, such as 0.001, shows "0.00".
        A285.Text = IIf(Not IsDBNull(Rd("tb1_A285")), String.Format("{0:0.00}", Rd("tb1_A285")), "0")                        '20210103
        ' Custom numeric formats round a midpoint away from zero, so 50000.5 shows "50,001" and
        ' 2.5 shows "3", while 7.4 drops to "7".
        A286.Text = IIf(Not IsDBNull(Rd("tb1_A286")), String.Format("{0:###,###,###,##0}", Rd("tb1_A286")), "0")                        '20210103
        ' In the xx1 to xx3 trios all three columns are amounts; none of them is a rate.
        A411.Text = IIf(Not IsDBNull(Rd("tb1_A411")), String.Format("{0:###,###,###,##0}", Rd("tb1_A411")), "0")                        '20210103
        ' A412 and A413 finish the A411 trio. None of its three lines uses "0.00", so a numeric
        ' value here never shows a decimal part.
        A412.Text = IIf(Not IsDBNull(Rd("tb1_A412")), String.Format("{0:###,###,###,##0}", Rd("tb1_A412")), "0")                        '20210103
        A413.Text = IIf(Not IsDBNull(Rd("tb1_A413")), String.Format("{0:###,###,###,##0}", Rd("tb1_A413")), "0")                        '20210103
        ' The codes jump from the 4xx range back to 1xx here. A164 to A176 are two more amount,
        ' rate, amount trios, and the A294 trio of the same shape follows them.
        A164.Text = IIf(Not IsDBNull(Rd("tb1_A164")), String.Format("{0:###,###,###,##0}", Rd("tb1_A164")), "0")                        '20210103
        A165.Text = IIf(Not IsDBNull(Rd("tb1_A165")), String.Format("{0:0.00}", Rd("tb1_A165")), "0")                        '20210103
        A166.Text = IIf(Not IsDBNull(Rd("tb1_A166")), String.Format("{0:###,###,###,##0}", Rd("tb1_A166")), "0")                        '20210103
        A174.Text = IIf(Not IsDBNull(Rd("tb1_A174")), String.Format("{0:###,###,###,##0}", Rd("tb1_A174")), "0")                        '20210103
        A175.Text = IIf(Not IsDBNull(Rd("tb1_A175")), String.Format("{0:0.00}", Rd("tb1_A175")), "0")                        '20210103
        A176.Text = IIf(Not IsDBNull(Rd("tb1_A176")), String.Format("{0:###,###,###,##0}", Rd("tb1_A176")), "0")                        '20210103
        A294.Text = IIf(Not IsDBNull(Rd("tb1_A294")), String.Format("{0:###,###,###,##0}", Rd("tb1_A294")), "0")                        '20210103
        A295.Text = IIf(Not IsDBNull(Rd("tb1_A295")), String.Format("{0:0.00}", Rd("tb1_A295")), "0")                        '20210103
        ' No value is checked against another. Each amount and rate of a trio is shown as stored,
        ' and this method computes no total or product from them.
        A296.Text = IIf(Not IsDBNull(Rd("tb1_A296")), String.Format("{0:###,###,###,##0}", Rd("tb1_A296")), "0")                        '20210103

        ' Each line only reads Rd and writes one control, so these lines can be reordered freely.
        ' If a column is missing, the method stops at that line, and the controls above it keep
        ' the values just set.
        A034.Text = IIf(Not IsDBNull(Rd("tb1_A034")), String.Format("{0:###,###,###,##0}", Rd("tb1_A034")), "0")                        '20210103
        ' Every line reads its column twice, once in IsDBNull and again in the formatting branch,
        ' and the columns are not taken in the order of their codes. That works with a reader
        ' opened with default behaviour. Under CommandBehavior.SequentialAccess the columns would
        ' have to be read in select order, and this sequence would then have to match it.
        A035.Text = IIf(Not IsDBNull(Rd("tb1_A035")), String.Format("{0:0.00}", Rd("tb1_A035")), "0")                        '20210103
        A036.Text = IIf(Not IsDBNull(Rd("tb1_A036")), String.Format("{0:###,###,###,##0}", Rd("tb1_A036")), "0")                        '20210103
        A044.Text = IIf(Not IsDBNull(Rd("tb1_A044")), String.Format("{0:###,###,###,##0}", Rd("tb1_A044")), "0")                        '20210103
        A045.Text = IIf(Not IsDBNull(Rd("tb1_A045")), String.Format("{0:0.00}", Rd("tb1_A045")), "0")                        '20210103
        A046.Text = IIf(Not IsDBNull(Rd("tb1_A046")), String.Format("{0:###,###,###,##0}", Rd("tb1_A046")), "0")                        '20210103
        ' A421 to A423 form another trio made only of amounts, so all three go through the
        ' thousands format and none shows decimals.
        A421.Text = IIf(Not IsDBNull(Rd("tb1_A421")), String.Format("{0:###,###,###,##0}", Rd("tb1_A421")), "0")                        '20210103
        A422.Text = IIf(Not IsDBNull(Rd("tb1_A422")), String.Format("{0:###,###,###,##0}", Rd("tb1_A422")), "0")                        '20210103
        A423.Text = IIf(Not IsDBNull(Rd("tb1_A423")), String.Format("{0:###,###,###,##0}", Rd("tb1_A423")), "0")                        '20210103

        ' The run continues with A184 to A196, which have the same amount, rate, amount shape as
        ' A014 to A026. The A431 amount-only trio follows them.
        A184.Text = IIf(Not IsDBNull(Rd("tb1_A184")), String.Format("{0:###,###,###,##0}", Rd("tb1_A184")), "0")                        '20210103
        A185.Text = IIf(Not IsDBNull(Rd("tb1_A185")), String.Format("{0:0.00}", Rd("tb1_A185")), "0")                        '20210103
        ' Rd("tb1_A186") looks the column up by name on each call, so every line here performs two
        ' name searches for the same column.
        A186.Text = IIf(Not IsDBNull(Rd("tb1_A186")), String.Format("{0:###,###,###,##0}", Rd("tb1_A186")), "0")                        '20210103
        A194.Text = IIf(Not IsDBNull(Rd("tb1_A194")), String.Format("{0:###,###,###,##0}", Rd("tb1_A194")), "0")                        '20210103
        A195.Text = IIf(Not IsDBNull(Rd("tb1_A195")), String.Format("{0:0.00}", Rd("tb1_A195")), "0")                        '20210103
        A196.Text = IIf(Not IsDBNull(Rd("tb1_A196")), String.Format("{0:###,###,###,##0}", Rd("tb1_A196")), "0")                        '20210103
        A431.Text = IIf(Not IsDBNull(Rd("tb1_A431")), String.Format("{0:###,###,###,##0}", Rd("tb1_A431")), "0")                        '20210103
        A432.Text = IIf(Not IsDBNull(Rd("tb1_A432")), String.Format("{0:###,###,###,##0}", Rd("tb1_A432")), "0")                        '20210103
        A433.Text = IIf(Not IsDBNull(Rd("tb1_A433")), String.Format("{0:###,###,###,##0}", Rd("tb1_A433")), "0")                        '20210103
        ' This pair has only the two amount columns, xx4 and xx6; there is no xx5 rate between
        ' them.
        A054.Text = IIf(Not IsDBNull(Rd("tb1_A054")), String.Format("{0:###,###,###,##0}", Rd("tb1_A054")), "0")                        '20210103
        ' No line in this method reads tb1_A055, so if the query selects such a column its value
        ' is ignored here. Showing it would take a new control and a new line of the same form.
        A056.Text = IIf(Not IsDBNull(Rd("tb1_A056")), String.Format("{0:###,###,###,##0}", Rd("tb1_A056")), "0")                        '20210103

        A114.Text = IIf(Not IsDBNull(Rd("tb1_A114")), String.Format("{0:###,###,###,##0}", Rd("tb1_A114")), "0")                        '20210103
        A115.Text = IIf(Not IsDBNull(Rd("tb1_A115")), String.Format("{0:0.00}", Rd("tb1_A115")), "0")                        '20210103
        A116.Text = IIf(Not IsDBNull(Rd("tb1_A116")), String.Format("{0:###,###,###,##0}", Rd("tb1_A116")), "0")                        '20210103
        A124.Text = IIf(Not IsDBNull(Rd("tb1_A124")), String.Format("{0:###,###,###,##0}", Rd("tb1_A124")), "0")                        '20210103
        A125.Text = IIf(Not IsDBNull(Rd("tb1_A125")), String.Format("{0:0.00}", Rd("tb1_A125")), "0")                        '20210103
        ' Formatting DBNull.Value in the discarded branch does not throw, because DBNull turns
        ' into empty text. A NULL column therefore costs nothing on these lines except the extra
        ' work.
        A126.Text = IIf(Not IsDBNull(Rd("tb1_A126")), String.Format("{0:###,###,###,##0}", Rd("tb1_A126")), "0")                        '20210103

        ' Both IIf branches yield a String, either String.Format's output or the literal "0", so
        ' the late conversion of IIf's Object result to Text cannot fail at run time. The
        ' exceptions these lines can raise come from the reader, such as an unknown column name.
        A304.Text = IIf(Not IsDBNull(Rd("tb1_A304")), String.Format("{0:###,###,###,##0}", Rd("tb1_A304")), "0")                        '20210103
        A305.Text = IIf(Not IsDBNull(Rd("tb1_A305")), String.Format("{0:0.00}", Rd("tb1_A305")), "0")                        '20210103
        A306.Text = IIf(Not IsDBNull(Rd("tb1_A306")), String.Format("{0:###,###,###,##0}", Rd("tb1_A306")), "0")                        '20210103
        A441.Text = IIf(Not IsDBNull(Rd("tb1_A441")), String.Format("{0:###,###,###,##0}", Rd("tb1_A441")), "0")                        '20210103
        A442.Text = IIf(Not IsDBNull(Rd("tb1_A442")), String.Format("{0:###,###,###,##0}", Rd("tb1_A442")), "0")                        '20210103
        A443.Text = IIf(Not IsDBNull(Rd("tb1_A443")), String.Format("{0:###,###,###,##0}", Rd("tb1_A443")), "0")                        '20210103

        ' Each assignment replaces whatever Text the control held, including anything typed before
        ' a postback. Calling this method therefore discards unsaved edits in every control it
        ' reaches before it returns or stops.
        A204.Text = IIf(Not IsDBNull(Rd("tb1_A204")), String.Format("{0:###,###,###,##0}", Rd("tb1_A204")), "0")                        '20210103
        A205.Text = IIf(Not IsDBNull(Rd("tb1_A205")), String.Format("{0:0.00}", Rd("tb1_A205")), "0")                        '20210103
        A206.Text = IIf(Not IsDBNull(Rd("tb1_A206")), String.Format("{0:###,###,###,##0}", Rd("tb1_A206")), "0")                        '20210103
        A214.Text = IIf(Not IsDBNull(Rd("tb1_A214")), String.Format("{0:###,###,###,##0}", Rd("tb1_A214")), "0")                        '20210103
        A215.Text = IIf(Not IsDBNull(Rd("tb1_A215")), String.Format("{0:0.00}", Rd("tb1_A215")), "0")                        '20210103
        A216.Text = IIf(Not IsDBNull(Rd("tb1_A216")), String.Format("{0:###,###,###,##0}", Rd("tb1_A216")), "0")                        '20210103

        A314.Text = IIf(Not IsDBNull(Rd("tb1_A314")), String.Format("{0:###,###,###,##0}", Rd("tb1_A314")), "0")                        '20210103
        A315.Text = IIf(Not IsDBNull(Rd("tb1_A315")), String.Format("{0:0.00}", Rd("tb1_A315")), "0")                        '20210103
        A316.Text = IIf(Not IsDBNull(Rd("tb1_A316")), String.Format("{0:###,###,###,##0}", Rd("tb1_A316")), "0")                        '20210103

        ' A134 to A146 hold two trios. Because each line chooses its own branch, a NULL tb1_A135
        ' between two stored amounts still leaves both amounts formatted, as in "1,200", "0",
        ' "3,400".
        A134.Text = IIf(Not IsDBNull(Rd("tb1_A134")), String.Format("{0:###,###,###,##0}", Rd("tb1_A134")), "0")                        '20210103
        A135.Text = IIf(Not IsDBNull(Rd("tb1_A135")), String.Format("{0:0.00}", Rd("tb1_A135")), "0")                        '20210103
        A136.Text = IIf(Not IsDBNull(Rd("tb1_A136")), String.Format("{0:###,###,###,##0}", Rd("tb1_A136")), "0")                        '20210103
        A144.Text = IIf(Not IsDBNull(Rd("tb1_A144")), String.Format("{0:###,###,###,##0}", Rd("tb1_A144")), "0")                        '20210103
        A145.Text = IIf(Not IsDBNull(Rd("tb1_A145")), String.Format("{0:0.00}", Rd("tb1_A145")), "0")                        '20210103
        A146.Text = IIf(Not IsDBNull(Rd("tb1_A146")), String.Format("{0:###,###,###,##0}", Rd("tb1_A146")), "0")                        '20210103

        ' A451 to A453 are amounts only. A negative value keeps its minus sign ahead of the first
        ' digit and its separators, so -1234567 shows "-1,234,567".
        A451.Text = IIf(Not IsDBNull(Rd("tb1_A451")), String.Format("{0:###,###,###,##0}", Rd("tb1_A451")), "0")                        '20210103
        A452.Text = IIf(Not IsDBNull(Rd("tb1_A452")), String.Format("{0:###,###,###,##0}", Rd("tb1_A452")), "0")                        '20210103
        A453.Text = IIf(Not IsDBNull(Rd("tb1_A453")), String.Format("{0:###,###,###,##0}", Rd("tb1_A453")), "0")                        '20210103

        ' A224 to A236 repeat the trio layout: tb1_A225 = 8 shows "8.00" and tb1_A226 = 3000000
        ' shows "3,000,000".
        A224.Text = IIf(Not IsDBNull(Rd("tb1_A224")), String.Format("{0:###,###,###,##0}", Rd("tb1_A224")), "0")                        '20210103
        A225.Text = IIf(Not IsDBNull(Rd("tb1_A225")), String.Format("{0:0.00}", Rd("tb1_A225")), "0")                        '20210103
        A226.Text = IIf(Not IsDBNull(Rd("tb1_A226")), String.Format("{0:###,###,###,##0}", Rd("tb1_A226")), "0")                        '20210103
        A234.Text = IIf(Not IsDBNull(Rd("tb1_A234")), String.Format("{0:###,###,###,##0}", Rd("tb1_A234")), "0")                        '20210103
        A235.Text = IIf(Not IsDBNull(Rd("tb1_A235")), String.Format("{0:0.00}", Rd("tb1_A235")), "0")                        '20210103
        A236.Text = IIf(Not IsDBNull(Rd("tb1_A236")), String.Format("{0:###,###,###,##0}", Rd("tb1_A236")), "0")                        '20210103

        A461.Text = IIf(Not IsDBNull(Rd("tb1_A461")), String.Format("{0:###,###,###,##0}", Rd("tb1_A461")), "0")                        '20210103
        A462.Text = IIf(Not IsDBNull(Rd("tb1_A462")), String.Format("{0:###,###,###,##0}", Rd("tb1_A462")), "0")                        '20210103
        A463.Text = IIf(Not IsDBNull(Rd("tb1_A463")), String.Format("{0:###,###,###,##0}", Rd("tb1_A463")), "0")                        '20210103

        ' Like the A054 pair, only the two amounts are read here, with no rate column.
        A154.Text = IIf(Not IsDBNull(Rd("tb1_A154")), String.Format("{0:###,###,###,##0}", Rd("tb1_A154")), "0")                        '20210103
        A156.Text = IIf(Not IsDBNull(Rd("tb1_A156")), String.Format("{0:###,###,###,##0}", Rd("tb1_A156")), "0")                        '20210103

        ' The same custom format applies whether the driver returns a Decimal, a Double or an
        ' integer type. A value of a non-numeric type, such as a string, skips the format and is
        ' shown as its own text, so "1234" stays "1234" without a comma.
        A064.Text = IIf(Not IsDBNull(Rd("tb1_A064")), String.Format("{0:###,###,###,##0}", Rd("tb1_A064")), "0")                        '20210103
        A065.Text = IIf(Not IsDBNull(Rd("tb1_A065")), String.Format("{0:0.00}", Rd("tb1_A065")), "0")                        '20210103
        A066.Text = IIf(Not IsDBNull(Rd("tb1_A066")), String.Format("{0:###,###,###,##0}", Rd("tb1_A066")), "0")                        '20210103
        A074.Text = IIf(Not IsDBNull(Rd("tb1_A074")), String.Format("{0:###,###,###,##0}", Rd("tb1_A074")), "0")                        '20210103
        A075.Text = IIf(Not IsDBNull(Rd("tb1_A075")), String.Format("{0:0.00}", Rd("tb1_A075")), "0")                        '20210103
        ' A074 and A076 enclose the two-decimal tb1_A075. Every trio ending in 4, 5 and 6 keeps
        ' this layout in this method: only the column ending in 5 uses "0.00".
        A076.Text = IIf(Not IsDBNull(Rd("tb1_A076")), String.Format("{0:###,###,###,##0}", Rd("tb1_A076")), "0")                        '20210103

        A324.Text = IIf(Not IsDBNull(Rd("tb1_A324")), String.Format("{0:###,###,###,##0}", Rd("tb1_A324")), "0")                        '20210103
        A325.Text = IIf(Not IsDBNull(Rd("tb1_A325")), String.Format("{0:0.00}", Rd("tb1_A325")), "0")                        '20210103
        A326.Text = IIf(Not IsDBNull(Rd("tb1_A326")), String.Format("{0:###,###,###,##0}", Rd("tb1_A326")), "0")                        '20210103

        ' A471 to A473 are another amount-only trio. The final 0 placeholder in the format is what
        ' makes a zero print as "0"; with # in every place, a zero would print as empty text.
        A471.Text = IIf(Not IsDBNull(Rd("tb1_A471")), String.Format("{0:###,###,###,##0}", Rd("tb1_A471")), "0")                        '20210103
        A472.Text = IIf(Not IsDBNull(Rd("tb1_A472")), String.Format("{0:###,###,###,##0}", Rd("tb1_A472")), "0")                        '20210103
        A473.Text = IIf(Not IsDBNull(Rd("tb1_A473")), String.Format("{0:###,###,###,##0}", Rd("tb1_A473")), "0")                        '20210103

        ' A rate in the A244 to A256 trios that rounds up at the second decimal carries into the
        ' integer part, so 3.999 shows "4.00".
        A244.Text = IIf(Not IsDBNull(Rd("tb1_A244")), String.Format("{0:###,###,###,##0}", Rd("tb1_A244")), "0")                        '20210103
        A245.Text = IIf(Not IsDBNull(Rd("tb1_A245")), String.Format("{0:0.00}", Rd("tb1_A245")), "0")                        '20210103
        A246.Text = IIf(Not IsDBNull(Rd("tb1_A246")), String.Format("{0:###,###,###,##0}", Rd("tb1_A246")), "0")                        '20210103
        A254.Text = IIf(Not IsDBNull(Rd("tb1_A254")), String.Format("{0:###,###,###,##0}", Rd("tb1_A254")), "0")                        '20210103
        A255.Text = IIf(Not IsDBNull(Rd("tb1_A255")), String.Format("{0:0.00}", Rd("tb1_A255")), "0")                        '20210103
        A256.Text = IIf(Not IsDBNull(Rd("tb1_A256")), String.Format("{0:###,###,###,##0}", Rd("tb1_A256")), "0")                        '20210103

        A334.Text = IIf(Not IsDBNull(Rd("tb1_A334")), String.Format("{0:###,###,###,##0}", Rd("tb1_A334")), "0")                        '20210103
        A335.Text = IIf(Not IsDBNull(Rd("tb1_A335")), String.Format("{0:0.00}", Rd("tb1_A335")), "0")                        '20210103
        A336.Text = IIf(Not IsDBNull(Rd("tb1_A336")), String.Format("{0:###,###,###,##0}", Rd("tb1_A336")), "0")                        '20210103

        ' A084 to A096 are the last full trios with codes under 100. The later A104 and A106 lines
        ' form a pair, not a trio.
        A084.Text = IIf(Not IsDBNull(Rd("tb1_A084")), String.Format("{0:###,###,###,##0}", Rd("tb1_A084")), "0")                        '20210103
        A085.Text = IIf(Not IsDBNull(Rd("tb1_A085")), String.Format("{0:0.00}", Rd("tb1_A085")), "0")                        '20210103
        A086.Text = IIf(Not IsDBNull(Rd("tb1_A086")), String.Format("{0:###,###,###,##0}", Rd("tb1_A086")), "0")                        '20210103
        A094.Text = IIf(Not IsDBNull(Rd("tb1_A094")), String.Format("{0:###,###,###,##0}", Rd("tb1_A094")), "0")                        '20210103
        A095.Text = IIf(Not IsDBNull(Rd("tb1_A095")), String.Format("{0:0.00}", Rd("tb1_A095")), "0")                        '20210103
        A096.Text = IIf(Not IsDBNull(Rd("tb1_A096")), String.Format("{0:###,###,###,##0}", Rd("tb1_A096")), "0")                        '20210103

        ' A481 to A483 use the thousands format on all three lines, like each amount-only trio, so
        ' 0.4 in any of them rounds to "0".
        A481.Text = IIf(Not IsDBNull(Rd("tb1_A481")), String.Format("{0:###,###,###,##0}", Rd("tb1_A481")), "0")                        '20210103
        A482.Text = IIf(Not IsDBNull(Rd("tb1_A482")), String.Format("{0:###,###,###,##0}", Rd("tb1_A482")), "0")                        '20210103
        A483.Text = IIf(Not IsDBNull(Rd("tb1_A483")), String.Format("{0:###,###,###,##0}", Rd("tb1_A483")), "0")                        '20210103

        A264.Text = IIf(Not IsDBNull(Rd("tb1_A264")), String.Format("{0:###,###,###,##0}", Rd("tb1_A264")), "0")                        '20210103
        A265.Text = IIf(Not IsDBNull(Rd("tb1_A265")), String.Format("{0:0.00}", Rd("tb1_A265")), "0")                        '20210103
        ' The rate format has no group separator, so a large rate such as 12345.678 shows
        ' "12345.68" with no comma, unlike the amounts beside it.
        A266.Text = IIf(Not IsDBNull(Rd("tb1_A266")), String.Format("{0:###,###,###,##0}", Rd("tb1_A266")), "0")                        '20210103
        A274.Text = IIf(Not IsDBNull(Rd("tb1_A274")), String.Format("{0:###,###,###,##0}", Rd("tb1_A274")), "0")                        '20210103
        A275.Text = IIf(Not IsDBNull(Rd("tb1_A275")), String.Format("{0:0.00}", Rd("tb1_A275")), "0")                        '20210103
        A276.Text = IIf(Not IsDBNull(Rd("tb1_A276")), String.Format("{0:###,###,###,##0}", Rd("tb1_A276")), "0")                        '20210103

        ' A491 to A493 are amounts only, so a value such as 1000000 shows "1,000,000" in each of
        ' them.
        A491.Text = IIf(Not IsDBNull(Rd("tb1_A491")), String.Format("{0:###,###,###,##0}", Rd("tb1_A491")), "0")                        '20210103
        A492.Text = IIf(Not IsDBNull(Rd("tb1_A492")), String.Format("{0:###,###,###,##0}", Rd("tb1_A492")), "0")                        '20210103
        A493.Text = IIf(Not IsDBNull(Rd("tb1_A493")), String.Format("{0:###,###,###,##0}", Rd("tb1_A493")), "0")                        '20210103

        ' Only two amounts again, the same shape as the A054 and A154 pairs.
        A104.Text = IIf(Not IsDBNull(Rd("tb1_A104")), String.Format("{0:###,###,###,##0}", Rd("tb1_A104")), "0")                        '20210103
        ' tb1_A105 is not read anywhere in this method, the same as tb1_A055 and tb1_A155, so the
        ' A104 and A106 pair has only these two lines.
        A106.Text = IIf(Not IsDBNull(Rd("tb1_A106")), String.Format("{0:###,###,###,##0}", Rd("tb1_A106")), "0")                        '20210103

        ' A344, A354 and A364 start three trios in a row, each made of an amount, a two-decimal
        ' rate and an amount. For example, tb1_A345 = 10 shows "10.00".
        A344.Text = IIf(Not IsDBNull(Rd("tb1_A344")), String.Format("{0:###,###,###,##0}", Rd("tb1_A344")), "0")                        '20210103
        A345.Text = IIf(Not IsDBNull(Rd("tb1_A345")), String.Format("{0:0.00}", Rd("tb1_A345")), "0")                        '20210103
        A346.Text = IIf(Not IsDBNull(Rd("tb1_A346")), String.Format("{0:###,###,###,##0}", Rd("tb1_A346")), "0")                        '20210103
        A354.Text = IIf(Not IsDBNull(Rd("tb1_A354")), String.Format("{0:###,###,###,##0}", Rd("tb1_A354")), "0")                        '20210103
        A355.Text = IIf(Not IsDBNull(Rd("tb1_A355")), String.Format("{0:0.00}", Rd("tb1_A355")), "0")                        '20210103
        A356.Text = IIf(Not IsDBNull(Rd("tb1_A356")), String.Format("{0:###,###,###,##0}", Rd("tb1_A356")), "0")                        '20210103
        A364.Text = IIf(Not IsDBNull(Rd("tb1_A364")), String.Format("{0:###,###,###,##0}", Rd("tb1_A364")), "0")                        '20210103
        A365.Text = IIf(Not IsDBNull(Rd("tb1_A365")), String.Format("{0:0.00}", Rd("tb1_A365")), "0")                        '20210103
        A366.Text = IIf(Not IsDBNull(Rd("tb1_A366")), String.Format("{0:###,###,###,##0}", Rd("tb1_A366")), "0")                        '20210103

        ' A501 to A503 open the amount-only trios numbered in the 500s. They keep the rule of the
        ' 4x1 to 4x3 ones: three thousands-formatted amounts and no rate.
        A501.Text = IIf(Not IsDBNull(Rd("tb1_A501")), String.Format("{0:###,###,###,##0}", Rd("tb1_A501")), "0")                        '20210103
        A502.Text = IIf(Not IsDBNull(Rd("tb1_A502")), String.Format("{0:###,###,###,##0}", Rd("tb1_A502")), "0")                        '20210103
        A503.Text = IIf(Not IsDBNull(Rd("tb1_A503")), String.Format("{0:###,###,###,##0}", Rd("tb1_A503")), "0")                        '20210103

        A374.Text = IIf(Not IsDBNull(Rd("tb1_A374")), String.Format("{0:###,###,###,##0}", Rd("tb1_A374")), "0")                        '20210103
        A375.Text = IIf(Not IsDBNull(Rd("tb1_A375")), String.Format("{0:0.00}", Rd("tb1_A375")), "0")                        '20210103
        A376.Text = IIf(Not IsDBNull(Rd("tb1_A376")), String.Format("{0:###,###,###,##0}", Rd("tb1_A376")), "0")                        '20210103
        A384.Text = IIf(Not IsDBNull(Rd("tb1_A384")), String.Format("{0:###,###,###,##0}", Rd("tb1_A384")), "0")                        '20210103
        A385.Text = IIf(Not IsDBNull(Rd("tb1_A385")), String.Format("{0:0.00}", Rd("tb1_A385")), "0")                        '20210103
        A386.Text = IIf(Not IsDBNull(Rd("tb1_A386")), String.Format("{0:###,###,###,##0}", Rd("tb1_A386")), "0")                        '20210103

        ' A394 to A396 form a single trio between the A374 and A404 blocks and use the same
        ' amount, rate, amount formats as the others.
        A394.Text = IIf(Not IsDBNull(Rd("tb1_A394")), String.Format("{0:###,###,###,##0}", Rd("tb1_A394")), "0")                        '20210103
        A395.Text = IIf(Not IsDBNull(Rd("tb1_A395")), String.Format("{0:0.00}", Rd("tb1_A395")), "0")                        '20210103
        A396.Text = IIf(Not IsDBNull(Rd("tb1_A396")), String.Format("{0:###,###,###,##0}", Rd("tb1_A396")), "0")                        '20210103

        ' From A404 the trios enter the 4xx codes. They end in 4 to 6 while the amount-only trios
        ' end in 1 to 3, so tb1_A414 here and tb1_A411 above are different columns.
        A404.Text = IIf(Not IsDBNull(Rd("tb1_A404")), String.Format("{0:###,###,###,##0}", Rd("tb1_A404")), "0")                        '20210103
        A405.Text = IIf(Not IsDBNull(Rd("tb1_A405")), String.Format("{0:0.00}", Rd("tb1_A405")), "0")                        '20210103
        A406.Text = IIf(Not IsDBNull(Rd("tb1_A406")), String.Format("{0:###,###,###,##0}", Rd("tb1_A406")), "0")                        '20210103
        A414.Text = IIf(Not IsDBNull(Rd("tb1_A414")), String.Format("{0:###,###,###,##0}", Rd("tb1_A414")), "0")                        '20210103
        A415.Text = IIf(Not IsDBNull(Rd("tb1_A415")), String.Format("{0:0.00}", Rd("tb1_A415")), "0")                        '20210103
        A416.Text = IIf(Not IsDBNull(Rd("tb1_A416")), String.Format("{0:###,###,###,##0}", Rd("tb1_A416")), "0")                        '20210103

        ' A511 to A513 read three more amounts. A value over 999 in any of them gets separators,
        ' so 4500 shows "4,500".
        A511.Text = IIf(Not IsDBNull(Rd("tb1_A511")), String.Format("{0:###,###,###,##0}", Rd("tb1_A511")), "0")                        '20210103
        A512.Text = IIf(Not IsDBNull(Rd("tb1_A512")), String.Format("{0:###,###,###,##0}", Rd("tb1_A512")), "0")                        '20210103
        A513.Text = IIf(Not IsDBNull(Rd("tb1_A513")), String.Format("{0:###,###,###,##0}", Rd("tb1_A513")), "0")                        '20210103

        ' A424 to A436 are the last two trios. tb1_A425 = 1.234 shows "1.23" because only two
        ' decimals are kept.
        A424.Text = IIf(Not IsDBNull(Rd("tb1_A424")), String.Format("{0:###,###,###,##0}", Rd("tb1_A424")), "0")                        '20210103
        A425.Text = IIf(Not IsDBNull(Rd("tb1_A425")), String.Format("{0:0.00}", Rd("tb1_A425")), "0")                        '20210103
        A426.Text = IIf(Not IsDBNull(Rd("tb1_A426")), String.Format("{0:###,###,###,##0}", Rd("tb1_A426")), "0")                        '20210103
        A434.Text = IIf(Not IsDBNull(Rd("tb1_A434")), String.Format("{0:###,###,###,##0}", Rd("tb1_A434")), "0")                        '20210103
        A435.Text = IIf(Not IsDBNull(Rd("tb1_A435")), String.Format("{0:0.00}", Rd("tb1_A435")), "0")                        '20210103
        A436.Text = IIf(Not IsDBNull(Rd("tb1_A436")), String.Format("{0:###,###,###,##0}", Rd("tb1_A436")), "0")                        '20210103

        A521.Text = IIf(Not IsDBNull(Rd("tb1_A521")), String.Format("{0:###,###,###,##0}", Rd("tb1_A521")), "0")                        '20210103
        A522.Text = IIf(Not IsDBNull(Rd("tb1_A522")), String.Format("{0:###,###,###,##0}", Rd("tb1_A522")), "0")                        '20210103
        ' A523 is the last of the amount-only trios. Their codes run from A411 through A521 in
        ' steps of ten, each with its 1, 2 and 3 columns.
        A523.Text = IIf(Not IsDBNull(Rd("tb1_A523")), String.Format("{0:###,###,###,##0}", Rd("tb1_A523")), "0")                        '20210103

        ' The last pair also has no rate column, only the xx4 and xx6 amounts.
        A444.Text = IIf(Not IsDBNull(Rd("tb1_A444")), String.Format("{0:###,###,###,##0}", Rd("tb1_A444")), "0")                        '20210103
        ' A446 is the last amount read. Once it is set, only the two code boxes, the 算定省令 text and
        ' the change-check token are left to fill.
        A446.Text = IIf(Not IsDBNull(Rd("tb1_A446")), String.Format("{0:###,###,###,##0}", Rd("tb1_A446")), "0")                        '20210103

        ' "00" pads a numeric code to two digits, so 3 shows "03", while a larger value keeps all
        ' its digits. The null fallback is a single "0", not "00". If the column comes back as a
        ' string, the numeric format has no effect and the text is shown as stored.
        TCD.Text = IIf(Not IsDBNull(Rd("tb1_都道府県番号")), String.Format("{0:00}", Rd("tb1_都道府県番号")), "0")
        ' "000" pads to three digits, so 7 shows "007" and 12 shows "012". A null shows "0". As
        ' with TCD, the padding only applies when the column is numeric.
        HCD.Text = IIf(Not IsDBNull(Rd("tb1_保険者番号")), String.Format("{0:000}", Rd("tb1_保険者番号")), "0")

        算定省令.Text = IIf(Not IsDBNull(Rd("tb1_省令8条")), Rd("tb1_省令8条"), "")

        ' Slot 0 is blanked and slot 1 gets this row's token, so the stored array never carries a
        ' value left in slot 0 from an earlier record.
        gupdchk(0) = ""
        ' The token is read with no IsDBNull check, unlike every value above, so a NULL in
        ' tb1_UPDCHK arrives as DBNull.Value. If gupdchk holds Strings, converting DBNull throws
        ' InvalidCastException here. gupdchk must already be an array with at least two slots
        ' before this method runs.
        gupdchk(1) = Rd("tb1_UPDCHK")                     '20200831
        ' Both slots are filled before the array goes into Session("UpdChk"). A later request can
        ' read from there the token that belonged to the record when it was shown.
        Session("UpdChk") = gupdchk                 '20200831  

        ' This is reached only after every column above was read; no path in this method returns
        ' False.
        Return True

    End Function

End Class
