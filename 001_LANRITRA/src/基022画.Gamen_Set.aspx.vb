' Fills the page's input boxes from one database row and then decides which of them the user may
' edit. Gamen_Set reads each column it needs from the current row of an OdbcDataReader, turning
' nulls into "0" and numbers into grouped text, then looks up a separate value through cm.Refer2
' and stores it in 転記フラグ. That value and the three input flags read from the row drive four
' blocks. One block locks boxes (read-only, pale background) and the other three unlock boxes
' (editable, white). Where two blocks touch the same box, the block that runs later decides its
' final state. Last, the row's UPDCHK value is put into session state through the gupdchk array.
Imports System.Data.Odbc
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Drawing
Imports System.Web.UI.HtmlControls
Imports Microsoft.Reporting.WebForms
Imports System.Security.Cryptography.X509Certificates
Imports Microsoft.AspNet.Identity

Partial Public Class 基022画
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' The reader must already be positioned on a row, since every value is read with Rd(column)
    ''' and nothing here calls Read. A column name missing from the result set makes the reader
    ''' throw, and that exception leaves this method. Each assignment uses IIf, which evaluates both
    ''' branches, so the formatting expression also runs for a null column and its result is then
    ''' discarded.
    ''' </summary>
    Private Function Gamen_Set(ByVal Rd As OdbcDataReader) As Boolean

        '---------------------------------------------------------------------------
        ' INPUT   :   Rd      ：読込データ
        ' RETURN  :   True    ：表示成功
        '             False   ：表示失敗
        '---------------------------------------------------------------------------
        '            表示内容を設定します
        '---------------------------------------------------------------------------

        'フラグ
        入力フラグ.Text = IIf(Not IsDBNull(Rd("tb1_入力フラグ")), String.Format("{0:0}", Rd("tb1_入力フラグ")), "0")             '入力フラグ
        入力フラグ２.Text = IIf(Not IsDBNull(Rd("tb1_入力フラグ２")), String.Format("{0:0}", Rd("tb1_入力フラグ２")), "0")         '入力フラグ

        ' Amounts use the custom format "#,###,###,##0". The final 0 forces at least one digit and
        ' the commas turn on grouping with the current culture's separator. So 1234567 becomes
        ' "1,234,567", 0 becomes "0", and a fractional value is rounded to a whole number, with
        ' 1234.6 becoming "1,235". A null column is also shown as "0", so a missing value and a
        ' stored zero look the same on screen.
        H013.Text = IIf(Not IsDBNull(Rd("tb1_H013")), String.Format("{0:#,###,###,##0}", Rd("tb1_H013")), "0")          '歯科医療費(８条以外)（レセプト件数）
        H014.Text = IIf(Not IsDBNull(Rd("tb1_H014")), String.Format("{0:#,###,###,##0}", Rd("tb1_H014")), "0")          '歯科医療費(８条以外)（伝票枚数）
        H015.Text = IIf(Not IsDBNull(Rd("tb1_H015")), String.Format("{0:#,###,###,##0}", Rd("tb1_H015")), "0")          '歯科医療費(８条以外)（療養の給付費等）
        H016.Text = IIf(Not IsDBNull(Rd("tb1_H016")), String.Format("{0:#,###,###,##0}", Rd("tb1_H016")), "0")          '歯科医療費(８条以外)（一部負担金）
        入力フラグ３.Text = IIf(Not IsDBNull(Rd("tb1_入力フラグ３")), String.Format("{0:0}", Rd("tb1_入力フラグ３")), "0")         '入力フラグ
        ' The shorter pattern "###,##0" gives the same output as the longer ones, because grouping
        ' repeats every three digits whatever the number of placeholders; 12345678 still becomes
        ' "12,345,678".
        H022.Text = IIf(Not IsDBNull(Rd("tb1_H022")), String.Format("{0:###,##0}", Rd("tb1_H022")), "0")          'A211
        ' Only the column name ties each box to its value, and the assignments are independent of
        ' each other. Reordering these lines changes nothing, but renaming a control or a column
        ' breaks its pairing.
        H011.Text = IIf(Not IsDBNull(Rd("tb1_H011")), String.Format("{0:#,###,###,##0}", Rd("tb1_H011")), "0")          '歯科医療費(８条以外)（レセプト件数）
        H012.Text = IIf(Not IsDBNull(Rd("tb1_H012")), String.Format("{0:#,###,###,##0}", Rd("tb1_H012")), "0")          '歯科医療費(８条以外)（伝票枚数）
        H013A.Text = IIf(Not IsDBNull(Rd("tb1_H013A")), String.Format("{0:#,###,###,##0}", Rd("tb1_H013A")), "0")          '歯科医療費(８条以外)（療養の給付費等等）
        H014A.Text = IIf(Not IsDBNull(Rd("tb1_H014A")), String.Format("{0:#,###,###,##0}", Rd("tb1_H014A")), "0")          '歯科医療費(８条以外)（一部負担金）

        ' H016, H016A, H016B and H020 are filled like their neighbours but are absent from the
        ' lock block below, so whatever editability they already had is left as it is.
        H015A.Text = IIf(Not IsDBNull(Rd("tb1_H015A")), String.Format("{0:#,###,###,##0}", Rd("tb1_H015A")), "0")          '歯科医療費(８条以外)（一部負担金）
        H016A.Text = IIf(Not IsDBNull(Rd("tb1_H016A")), String.Format("{0:#,###,###,##0}", Rd("tb1_H016A")), "0")          '歯科医療費(８条以外)（一部負担金）
        H017.Text = IIf(Not IsDBNull(Rd("tb1_H017")), String.Format("{0:#,###,###,##0}", Rd("tb1_H017")), "0")          '歯科医療費(８条以外)（一部負担金）
        H018.Text = IIf(Not IsDBNull(Rd("tb1_H018")), String.Format("{0:#,###,###,##0}", Rd("tb1_H018")), "0")          '歯科医療費(８条以外)（一部負担金）
        H019.Text = IIf(Not IsDBNull(Rd("tb1_H019")), String.Format("{0:#,###,###,##0}", Rd("tb1_H019")), "0")          '歯科医療費(８条以外)（一部負担金）
        H020.Text = IIf(Not IsDBNull(Rd("tb1_H020")), String.Format("{0:#,###,###,##0}", Rd("tb1_H020")), "0")          '歯科医療費(８条以外)（一部負担金）
        H013B.Text = IIf(Not IsDBNull(Rd("tb1_H013B")), String.Format("{0:#,###,###,##0}", Rd("tb1_H013B")), "0")          '歯科医療費(８条以外)（一部負担金）
        H014B.Text = IIf(Not IsDBNull(Rd("tb1_H014B")), String.Format("{0:#,###,###,##0}", Rd("tb1_H014B")), "0")          '歯科医療費(８条以外)（一部負担金）
        H015B.Text = IIf(Not IsDBNull(Rd("tb1_H015B")), String.Format("{0:#,###,###,##0}", Rd("tb1_H015B")), "0")          '歯科医療費(８条以外)（一部負担金）
        H016B.Text = IIf(Not IsDBNull(Rd("tb1_H016B")), String.Format("{0:#,###,###,##0}", Rd("tb1_H016B")), "0")          '歯科医療費(８条以外)（一部負担金）

        ' H041 uses "{0:0}" like the input flags, so it shows a whole number without grouping:
        ' 12345 stays "12345" and 2.6 becomes "3".
        H041.Text = IIf(Not IsDBNull(Rd("tb1_H041")), String.Format("{0:0}", Rd("tb1_H041")), "0")             '入力フラグ

        ' In this group, H026, H026A, H026B and H030 are left out of the lock block below. The
        ' rest are locked whenever 転記フラグ is not "0".
        H023.Text = IIf(Not IsDBNull(Rd("tb1_H023")), String.Format("{0:#,###,###,##0}", Rd("tb1_H023")), "0")          '歯科医療費(８条以外)（レセプト件数）
        H024.Text = IIf(Not IsDBNull(Rd("tb1_H024")), String.Format("{0:#,###,###,##0}", Rd("tb1_H024")), "0")          '歯科医療費(８条以外)（伝票枚数）
        H025.Text = IIf(Not IsDBNull(Rd("tb1_H025")), String.Format("{0:#,###,###,##0}", Rd("tb1_H025")), "0")          '歯科医療費(８条以外)（療養の給付費等）
        H026.Text = IIf(Not IsDBNull(Rd("tb1_H026")), String.Format("{0:#,###,###,##0}", Rd("tb1_H026")), "0")          '歯科医療費(８条以外)（一部負担金）
        H023A.Text = IIf(Not IsDBNull(Rd("tb1_H023A")), String.Format("{0:#,###,###,##0}", Rd("tb1_H023A")), "0")          '歯科医療費(８条以外)（レセプト件数）
        H024A.Text = IIf(Not IsDBNull(Rd("tb1_H024A")), String.Format("{0:#,###,###,##0}", Rd("tb1_H024A")), "0")          '歯科医療費(８条以外)（伝票枚数）
        H025A.Text = IIf(Not IsDBNull(Rd("tb1_H025A")), String.Format("{0:#,###,###,##0}", Rd("tb1_H025A")), "0")          '歯科医療費(８条以外)（療養の給付費等）
        H026A.Text = IIf(Not IsDBNull(Rd("tb1_H026A")), String.Format("{0:#,###,###,##0}", Rd("tb1_H026A")), "0")          '歯科医療費(８条以外)（一部負担金）
        H027.Text = IIf(Not IsDBNull(Rd("tb1_H027")), String.Format("{0:#,###,###,##0}", Rd("tb1_H027")), "0")          '歯科医療費(８条以外)（一部負担金）
        H028.Text = IIf(Not IsDBNull(Rd("tb1_H028")), String.Format("{0:#,###,###,##0}", Rd("tb1_H028")), "0")          '歯科医療費(８条以外)（一部負担金）
        H029.Text = IIf(Not IsDBNull(Rd("tb1_H029")), String.Format("{0:#,###,###,##0}", Rd("tb1_H029")), "0")          '歯科医療費(８条以外)（一部負担金）
        H030.Text = IIf(Not IsDBNull(Rd("tb1_H030")), String.Format("{0:#,###,###,##0}", Rd("tb1_H030")), "0")          '歯科医療費(８条以外)（一部負担金）
        H023B.Text = IIf(Not IsDBNull(Rd("tb1_H023B")), String.Format("{0:#,###,###,##0}", Rd("tb1_H023B")), "0")          '歯科医療費(８条以外)（一部負担金）
        H024B.Text = IIf(Not IsDBNull(Rd("tb1_H024B")), String.Format("{0:#,###,###,##0}", Rd("tb1_H024B")), "0")          '歯科医療費(８条以外)（一部負担金）
        H025B.Text = IIf(Not IsDBNull(Rd("tb1_H025B")), String.Format("{0:#,###,###,##0}", Rd("tb1_H025B")), "0")          '歯科医療費(８条以外)（一部負担金）
        H026B.Text = IIf(Not IsDBNull(Rd("tb1_H026B")), String.Format("{0:#,###,###,##0}", Rd("tb1_H026B")), "0")          '歯科医療費(８条以外)（一部負担金）

        ' From here on the pattern "###,###,###,##0" is used; its output is identical to
        ' "#,###,###,##0" above.
        H056.Text = IIf(Not IsDBNull(Rd("tb1_H056")), String.Format("{0:###,###,###,##0}", Rd("tb1_H056")), "0")          'A211
        H057.Text = IIf(Not IsDBNull(Rd("tb1_H057")), String.Format("{0:###,###,###,##0}", Rd("tb1_H057")), "0")          'A211
        H058.Text = IIf(Not IsDBNull(Rd("tb1_H058")), String.Format("{0:###,###,###,##0}", Rd("tb1_H058")), "0")          'A611
        H059.Text = IIf(Not IsDBNull(Rd("tb1_H059")), String.Format("{0:###,###,###,##0}", Rd("tb1_H059")), "0")          'A612
        H060.Text = IIf(Not IsDBNull(Rd("tb1_H060")), String.Format("{0:###,###,###,##0}", Rd("tb1_H060")), "0")          'A613

        ' H071 is locked together with H056 to H060 when 転記フラグ is not "0", and no later block
        ' unlocks any of them.
        H071.Text = IIf(Not IsDBNull(Rd("tb1_H071")), String.Format("{0:###,###,###,##0}", Rd("tb1_H071")), "0")          'A211

        ' H078 to H080 and the H088 to H090 family, with their A and B variants, are unlocked by
        ' 入力フラグ３. H081, H081A and H081B are instead locked by 転記フラグ. No box in this run is handled
        ' by both blocks.
        H078.Text = IIf(Not IsDBNull(Rd("tb1_H078")), String.Format("{0:###,###,###,##0}", Rd("tb1_H078")), "0")          'A211
        H079.Text = IIf(Not IsDBNull(Rd("tb1_H079")), String.Format("{0:###,###,###,##0}", Rd("tb1_H079")), "0")          'A211
        H080.Text = IIf(Not IsDBNull(Rd("tb1_H080")), String.Format("{0:###,###,###,##0}", Rd("tb1_H080")), "0")          'A211
        H081.Text = IIf(Not IsDBNull(Rd("tb1_H081")), String.Format("{0:###,###,###,##0}", Rd("tb1_H081")), "0")          'A211
        H088.Text = IIf(Not IsDBNull(Rd("tb1_H088")), String.Format("{0:###,###,###,##0}", Rd("tb1_H088")), "0")          'A611
        H089.Text = IIf(Not IsDBNull(Rd("tb1_H089")), String.Format("{0:###,###,###,##0}", Rd("tb1_H089")), "0")          'A612
        H090.Text = IIf(Not IsDBNull(Rd("tb1_H090")), String.Format("{0:###,###,###,##0}", Rd("tb1_H090")), "0")          'A613
        H081A.Text = IIf(Not IsDBNull(Rd("tb1_H081A")), String.Format("{0:###,###,###,##0}", Rd("tb1_H081A")), "0")          'A211
        H088A.Text = IIf(Not IsDBNull(Rd("tb1_H088A")), String.Format("{0:###,###,###,##0}", Rd("tb1_H088A")), "0")          'A611
        H089A.Text = IIf(Not IsDBNull(Rd("tb1_H089A")), String.Format("{0:###,###,###,##0}", Rd("tb1_H089A")), "0")          'A612
        H090A.Text = IIf(Not IsDBNull(Rd("tb1_H090A")), String.Format("{0:###,###,###,##0}", Rd("tb1_H090A")), "0")          'A613
        H081B.Text = IIf(Not IsDBNull(Rd("tb1_H081B")), String.Format("{0:###,###,###,##0}", Rd("tb1_H081B")), "0")          'A211
        H088B.Text = IIf(Not IsDBNull(Rd("tb1_H088B")), String.Format("{0:###,###,###,##0}", Rd("tb1_H088B")), "0")          'A611
        H089B.Text = IIf(Not IsDBNull(Rd("tb1_H089B")), String.Format("{0:###,###,###,##0}", Rd("tb1_H089B")), "0")          'A612
        H090B.Text = IIf(Not IsDBNull(Rd("tb1_H090B")), String.Format("{0:###,###,###,##0}", Rd("tb1_H090B")), "0")          'A613

        ' Only some of this group are unlocked by 入力フラグ: H091, H092, H094, H095, H097 and H098
        ' with their A and B variants become editable. H093, H096, H099 and H100 are filled but
        ' never unlocked here.
        H091.Text = IIf(Not IsDBNull(Rd("tb1_H091")), String.Format("{0:###,###,###,##0}", Rd("tb1_H091")), "0")          'A211
        H092.Text = IIf(Not IsDBNull(Rd("tb1_H092")), String.Format("{0:###,###,###,##0}", Rd("tb1_H092")), "0")          'A611
        H092A.Text = IIf(Not IsDBNull(Rd("tb1_H092A")), String.Format("{0:###,###,###,##0}", Rd("tb1_H092A")), "0")          'A611
        H092B.Text = IIf(Not IsDBNull(Rd("tb1_H092B")), String.Format("{0:###,###,###,##0}", Rd("tb1_H092B")), "0")          'A611
        H094.Text = IIf(Not IsDBNull(Rd("tb1_H094")), String.Format("{0:###,###,###,##0}", Rd("tb1_H094")), "0")          'A611
        H095.Text = IIf(Not IsDBNull(Rd("tb1_H095")), String.Format("{0:###,###,###,##0}", Rd("tb1_H095")), "0")          'A612
        H095A.Text = IIf(Not IsDBNull(Rd("tb1_H095A")), String.Format("{0:###,###,###,##0}", Rd("tb1_H095A")), "0")          'A612
        H095B.Text = IIf(Not IsDBNull(Rd("tb1_H095B")), String.Format("{0:###,###,###,##0}", Rd("tb1_H095B")), "0")          'A612
        H097.Text = IIf(Not IsDBNull(Rd("tb1_H097")), String.Format("{0:###,###,###,##0}", Rd("tb1_H097")), "0")          'A613
        H098.Text = IIf(Not IsDBNull(Rd("tb1_H098")), String.Format("{0:###,###,###,##0}", Rd("tb1_H098")), "0")          'A613
        H098A.Text = IIf(Not IsDBNull(Rd("tb1_H098A")), String.Format("{0:###,###,###,##0}", Rd("tb1_H098A")), "0")          'A613
        H098B.Text = IIf(Not IsDBNull(Rd("tb1_H098B")), String.Format("{0:###,###,###,##0}", Rd("tb1_H098B")), "0")          'A613
        H100.Text = IIf(Not IsDBNull(Rd("tb1_H100")), String.Format("{0:###,###,###,##0}", Rd("tb1_H100")), "0")          'A613
        H093.Text = IIf(Not IsDBNull(Rd("tb1_H093")), String.Format("{0:###,###,###,##0}", Rd("tb1_H093")), "0")          'A611
        H096.Text = IIf(Not IsDBNull(Rd("tb1_H096")), String.Format("{0:###,###,###,##0}", Rd("tb1_H096")), "0")          'A612
        H099.Text = IIf(Not IsDBNull(Rd("tb1_H099")), String.Format("{0:###,###,###,##0}", Rd("tb1_H099")), "0")          'A613


        ' These boxes are named with H but read columns prefixed with A, so H111 shows tb1_A111
        ' and H112A shows tb1_A112A; a rename on either side must keep this pairing. H113, H116,
        ' H119 and H120 are not unlocked by 入力フラグ, unlike the rest of this group.
        H111.Text = IIf(Not IsDBNull(Rd("tb1_A111")), String.Format("{0:###,###,###,##0}", Rd("tb1_A111")), "0")          'A211
        H112.Text = IIf(Not IsDBNull(Rd("tb1_A112")), String.Format("{0:###,###,###,##0}", Rd("tb1_A112")), "0")          'A611
        H112A.Text = IIf(Not IsDBNull(Rd("tb1_A112A")), String.Format("{0:###,###,###,##0}", Rd("tb1_A112A")), "0")          'A611
        H112B.Text = IIf(Not IsDBNull(Rd("tb1_A112B")), String.Format("{0:###,###,###,##0}", Rd("tb1_A112B")), "0")          'A611
        H114.Text = IIf(Not IsDBNull(Rd("tb1_A114")), String.Format("{0:###,###,###,##0}", Rd("tb1_A114")), "0")          'A613
        H115.Text = IIf(Not IsDBNull(Rd("tb1_A115")), String.Format("{0:###,###,###,##0}", Rd("tb1_A115")), "0")          'A613
        H115A.Text = IIf(Not IsDBNull(Rd("tb1_A115A")), String.Format("{0:###,###,###,##0}", Rd("tb1_A115A")), "0")          'A613
        H115B.Text = IIf(Not IsDBNull(Rd("tb1_A115B")), String.Format("{0:###,###,###,##0}", Rd("tb1_A115B")), "0")          'A613
        H117.Text = IIf(Not IsDBNull(Rd("tb1_A117")), String.Format("{0:###,###,###,##0}", Rd("tb1_A117")), "0")          'A613
        H118.Text = IIf(Not IsDBNull(Rd("tb1_A118")), String.Format("{0:###,###,###,##0}", Rd("tb1_A118")), "0")          'A613
        H118A.Text = IIf(Not IsDBNull(Rd("tb1_A118A")), String.Format("{0:###,###,###,##0}", Rd("tb1_A118A")), "0")          'A613
        H118B.Text = IIf(Not IsDBNull(Rd("tb1_A118B")), String.Format("{0:###,###,###,##0}", Rd("tb1_A118B")), "0")          'A613
        H120.Text = IIf(Not IsDBNull(Rd("tb1_A120")), String.Format("{0:###,###,###,##0}", Rd("tb1_A120")), "0")          'A613
        H113.Text = IIf(Not IsDBNull(Rd("tb1_A113")), String.Format("{0:###,###,###,##0}", Rd("tb1_A113")), "0")          'A613
        H116.Text = IIf(Not IsDBNull(Rd("tb1_A116")), String.Format("{0:###,###,###,##0}", Rd("tb1_A116")), "0")          'A613
        H119.Text = IIf(Not IsDBNull(Rd("tb1_A119")), String.Format("{0:###,###,###,##0}", Rd("tb1_A119")), "0")          'A613


        ' The formats "00" and "000" pad with leading zeros, so prefecture 5 shows as "05" and
        ' insurer 7 as "007". A null, though, falls back to a single "0" rather than a padded
        ' value.
        TCD.Text = IIf(Not IsDBNull(Rd("tb1_都道府県番号")), String.Format("{0:00}", Rd("tb1_都道府県番号")), "0")          '都道府県番号
        ' The condition passed to cm.Refer2 below is built from the raw column values of year,
        ' prefecture number and insurer number, not from these formatted texts. The year is quoted
        ' and the two numbers are not, so insurer 7 is sent as 7 rather than "007". 算定省令 also
        ' takes its column value unformatted.
        HCD.Text = IIf(Not IsDBNull(Rd("tb1_保険者番号")), String.Format("{0:000}", Rd("tb1_保険者番号")), "0")          '保険者番号
        算定省令.Text = IIf(Not IsDBNull(Rd("tb1_省令8条")), Rd("tb1_省令8条"), "")
        '転記フラグ
        転記フラグ.Text = cm.Refer2("基様式選択表", "Y022F", "NENDO = '" & Rd("tb1_年度") & "' And TCD = " & Rd("tb1_都道府県番号") & " And HCD = " & Rd("tb1_保険者番号"), "")

        ' The value stored in 転記フラグ is compared as text, so any result other than exactly "0"
        ' locks the boxes below. When it is "0", this block is skipped and the boxes keep the
        ' ReadOnly and BackColor they had before this call.
        If 転記フラグ.Text <> "0" Then
            '磁気入力データを参照とする
            H011.ReadOnly = True
            ' Every locked box gets the same colour, built from the components FF, FF and C0. No
            ' shared constant is used, so changing the colour means editing every BackColor line
            ' in this block.
            H011.BackColor = Color.FromArgb(&HFF, &HFF, &HC0)
            H012.ReadOnly = True
            H012.BackColor = Color.FromArgb(&HFF, &HFF, &HC0)
            H013.ReadOnly = True
            H013.BackColor = Color.FromArgb(&HFF, &HFF, &HC0)
            H014.ReadOnly = True
            H014.BackColor = Color.FromArgb(&HFF, &HFF, &HC0)
            H015.ReadOnly = True
            H015.BackColor = Color.FromArgb(&HFF, &HFF, &HC0)
            H013A.ReadOnly = True
            H013A.BackColor = Color.FromArgb(&HFF, &HFF, &HC0)
            H014A.ReadOnly = True
            H014A.BackColor = Color.FromArgb(&HFF, &HFF, &HC0)
            H015A.ReadOnly = True
            H015A.BackColor = Color.FromArgb(&HFF, &HFF, &HC0)
            H013B.ReadOnly = True
            H013B.BackColor = Color.FromArgb(&HFF, &HFF, &HC0)
            H014B.ReadOnly = True
            H014B.BackColor = Color.FromArgb(&HFF, &HFF, &HC0)
            H015B.ReadOnly = True
            H015B.BackColor = Color.FromArgb(&HFF, &HFF, &HC0)
            H017.ReadOnly = True
            H017.BackColor = Color.FromArgb(&HFF, &HFF, &HC0)
            H018.ReadOnly = True
            H018.BackColor = Color.FromArgb(&HFF, &HFF, &HC0)
            H019.ReadOnly = True
            H019.BackColor = Color.FromArgb(&HFF, &HFF, &HC0)

            ' H041 is locked here, but the 入力フラグ２ block runs later and can unlock it again. When
            ' both 転記フラグ and 入力フラグ２ are not "0", H041 ends up editable, and swapping the two
            ' blocks would reverse that outcome.
            H041.ReadOnly = True
            H041.BackColor = Color.FromArgb(&HFF, &HFF, &HC0)

            H023.ReadOnly = True
            H023.BackColor = Color.FromArgb(&HFF, &HFF, &HC0)
            H024.ReadOnly = True
            H024.BackColor = Color.FromArgb(&HFF, &HFF, &HC0)
            H025.ReadOnly = True
            H025.BackColor = Color.FromArgb(&HFF, &HFF, &HC0)
            H023A.ReadOnly = True
            H023A.BackColor = Color.FromArgb(&HFF, &HFF, &HC0)
            H024A.ReadOnly = True
            H024A.BackColor = Color.FromArgb(&HFF, &HFF, &HC0)
            H025A.ReadOnly = True
            H025A.BackColor = Color.FromArgb(&HFF, &HFF, &HC0)
            H023B.ReadOnly = True
            H023B.BackColor = Color.FromArgb(&HFF, &HFF, &HC0)
            H024B.ReadOnly = True
            H024B.BackColor = Color.FromArgb(&HFF, &HFF, &HC0)
            H025B.ReadOnly = True
            H025B.BackColor = Color.FromArgb(&HFF, &HFF, &HC0)

            H027.ReadOnly = True
            H027.BackColor = Color.FromArgb(&HFF, &HFF, &HC0)
            H028.ReadOnly = True
            H028.BackColor = Color.FromArgb(&HFF, &HFF, &HC0)
            H029.ReadOnly = True
            H029.BackColor = Color.FromArgb(&HFF, &HFF, &HC0)

            ' H056 to H060 share the lock colour and read-only state of the amount boxes above.
            H056.ReadOnly = True
            H056.BackColor = Color.FromArgb(&HFF, &HFF, &HC0)
            H057.ReadOnly = True
            H057.BackColor = Color.FromArgb(&HFF, &HFF, &HC0)
            H058.ReadOnly = True
            H058.BackColor = Color.FromArgb(&HFF, &HFF, &HC0)
            H059.ReadOnly = True
            H059.BackColor = Color.FromArgb(&HFF, &HFF, &HC0)
            H060.ReadOnly = True
            H060.BackColor = Color.FromArgb(&HFF, &HFF, &HC0)

            H071.ReadOnly = True
            H071.BackColor = Color.FromArgb(&HFF, &HFF, &HC0)


            H081.ReadOnly = True
            H081.BackColor = Color.FromArgb(&HFF, &HFF, &HC0)
            H081A.ReadOnly = True
            H081A.BackColor = Color.FromArgb(&HFF, &HFF, &HC0)
            H081B.ReadOnly = True
            H081B.BackColor = Color.FromArgb(&HFF, &HFF, &HC0)
        End If

        ' The input flags were formatted with "{0:0}" above, so a stored 1 tests as "1" and a null
        ' as "0", while -1 gives "-1" and counts as set. These three flag blocks only unlock,
        ' setting ReadOnly to False and a white background. They never lock, so a flag of "0"
        ' leaves its boxes as they were.
        If 入力フラグ.Text <> "0" Then
            H091.ReadOnly = False
            H091.BackColor = Color.White
            H092.ReadOnly = False
            H092.BackColor = Color.White
            H092A.ReadOnly = False
            H092A.BackColor = Color.White
            H092B.ReadOnly = False
            H092B.BackColor = Color.White
            H094.ReadOnly = False
            H094.BackColor = Color.White
            H095.ReadOnly = False
            H095.BackColor = Color.White
            H095A.ReadOnly = False
            H095A.BackColor = Color.White
            H095B.ReadOnly = False
            H095B.BackColor = Color.White
            H097.ReadOnly = False
            H097.BackColor = Color.White
            H098.ReadOnly = False
            H098.BackColor = Color.White
            H098A.ReadOnly = False
            H098A.BackColor = Color.White
            H098B.ReadOnly = False
            H098B.BackColor = Color.White

            ' The boxes fed from A columns, from H111 onward, are unlocked by the same flag as the
            ' H091 group above.
            H111.ReadOnly = False
            H111.BackColor = Color.White
            H112.ReadOnly = False
            H112.BackColor = Color.White
            H112A.ReadOnly = False
            H112A.BackColor = Color.White
            H112B.ReadOnly = False
            H112B.BackColor = Color.White
            H114.ReadOnly = False
            H114.BackColor = Color.White
            H115.ReadOnly = False
            H115.BackColor = Color.White
            H115A.ReadOnly = False
            H115A.BackColor = Color.White
            H115B.ReadOnly = False
            H115B.BackColor = Color.White
            H117.ReadOnly = False
            H117.BackColor = Color.White
            H118.ReadOnly = False
            H118.BackColor = Color.White
            H118A.ReadOnly = False
            H118A.BackColor = Color.White
            H118B.ReadOnly = False
            H118B.BackColor = Color.White

        End If
        ' 入力フラグ２ controls H041 alone. Because this block follows the 転記フラグ lock, it overrides that
        ' lock for H041.
        If 入力フラグ２.Text <> "0" Then
            H041.ReadOnly = False
            H041.BackColor = Color.White

        End If

        ' 入力フラグ３ unlocks H078 to H080 and the H088 to H090 family. None of these is locked by the
        ' 転記フラグ block, so the order of the two blocks does not affect them.
        If 入力フラグ３.Text <> "0" Then
            H078.ReadOnly = False
            H078.BackColor = Color.White
            H079.ReadOnly = False
            H079.BackColor = Color.White
            H080.ReadOnly = False
            H080.BackColor = Color.White
            H088.ReadOnly = False
            H088.BackColor = Color.White
            H089.ReadOnly = False
            H089.BackColor = Color.White
            H090.ReadOnly = False
            H090.BackColor = Color.White
            H088A.ReadOnly = False
            H088A.BackColor = Color.White
            H089A.ReadOnly = False
            H089A.BackColor = Color.White
            H090A.ReadOnly = False
            H090A.BackColor = Color.White
            H088B.ReadOnly = False
            H088B.BackColor = Color.White
            H089B.ReadOnly = False
            H089B.BackColor = Color.White
            H090B.ReadOnly = False
            H090B.BackColor = Color.White

        End If

        ' gupdchk is a class-level array. Slot 0 is cleared, and slot 1 takes the row's tb1_UPDCHK
        ' value as it is, without the null handling used for the boxes above.
        gupdchk(0) = ""
        gupdchk(1) = Rd("tb1_UPDCHK")
        ' The array is stored in Session under "UpdChk", so a later request in the same session
        ' can read back the value loaded with this row.
        Session("UpdChk") = gupdchk

        ' No path in this method returns False; failures surface only as exceptions.
        Return True
    End Function

End Class
