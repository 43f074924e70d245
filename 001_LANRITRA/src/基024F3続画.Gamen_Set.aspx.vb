' Fills the web form's text boxes from one row of an ODBC query result and decides whether the
' figure fields may be edited. Gamen_Set reads a fixed set of columns, prefixed tb1_ or tb2_, for
' four parallel groups of controls whose IDs end in 01 to 04. Along the way it turns nulls into
' "0" or an empty string and numbers into comma-grouped text. When the row's input flag is
' anything other than "0", it unlocks a subset of those boxes. It then records the row's two
' update-check values in the shared gupdchk array and in session state, so the caller must pass a
' reader already positioned on a row.
Imports System.Data.Odbc
Imports jp.co.calbetor.common
Imports jp.co.calbetor.common.dateext
Imports jp.co.calbetor.common.param
Imports jp.co.calbetor.common.util
Partial Public Class 基024F3続画
    Inherits System.Web.UI.Page


    ''' <summary>
    ''' Expects Rd to be on a current row, that is, Read has already returned True. Every column
    ''' name used here must exist in the result set, since OdbcDataReader throws
    ''' IndexOutOfRangeException for an unknown name. IIf is a plain function, so both of its
    ''' branches are evaluated on every line: String.Format runs even for DBNull, which formats as
    ''' an empty string and does not throw. IIf returns Object, and the assignment to Text relies on
    ''' implicit late-bound conversion, so these lines compile only with Option Strict Off.
    ''' </summary>
    Private Function Gamen_Set(ByVal Rd As OdbcDataReader) As Boolean

        ' The flag is formatted with "0", an integer with no grouping, so 1 becomes "1". A null
        ' flag also becomes "0", which later skips the unlocking block. The If below compares this
        ' string, not the number, so it must stay ungrouped and unpadded.
        Me.入力フラグ.Text = IIf(Not IsDBNull(Rd("tb2_入力フラグ")), String.Format("{0:0}", Rd("tb2_入力フラグ")), "0")
        ' The pattern ###,###,###,##0 groups thousands with the current culture's separator and
        ' always shows at least one digit. For example, 1234567 becomes "1,234,567", 0 becomes
        ' "0", -500 becomes "-500", and a fractional value such as 12.6 is rounded to "13". Null
        ' also shows as "0", so an empty database value and a stored zero look the same on screen.
        Me.H07101.Text = IIf(Not IsDBNull(Rd("tb1_H07101")), String.Format("{0:###,###,###,##0}", Rd("tb1_H07101")), "0")
        Me.H07801.Text = IIf(Not IsDBNull(Rd("tb1_H07801")), String.Format("{0:###,###,###,##0}", Rd("tb1_H07801")), "0")
        Me.H07901.Text = IIf(Not IsDBNull(Rd("tb1_H07901")), String.Format("{0:###,###,###,##0}", Rd("tb1_H07901")), "0")
        Me.H08001.Text = IIf(Not IsDBNull(Rd("tb1_H08001")), String.Format("{0:###,###,###,##0}", Rd("tb1_H08001")), "0")
        Me.H11101.Text = IIf(Not IsDBNull(Rd("tb2_H11101")), String.Format("{0:###,###,###,##0}", Rd("tb2_H11101")), "0")
        Me.H11801.Text = IIf(Not IsDBNull(Rd("tb2_H11801")), String.Format("{0:###,###,###,##0}", Rd("tb2_H11801")), "0")
        Me.H11901.Text = IIf(Not IsDBNull(Rd("tb2_H11901")), String.Format("{0:###,###,###,##0}", Rd("tb2_H11901")), "0")
        Me.H12001.Text = IIf(Not IsDBNull(Rd("tb2_H12001")), String.Format("{0:###,###,###,##0}", Rd("tb2_H12001")), "0")
        ' H010 columns are shown as stored with no numeric formatting, and null becomes an empty
        ' string rather than "0". Each group's H010 line follows this same pattern.
        Me.H01001.Text = IIf(Not IsDBNull(Rd("tb1_H01001")), Rd("tb1_H01001"), "")
        Me.H08101.Text = IIf(Not IsDBNull(Rd("tb1_H08101")), String.Format("{0:###,###,###,##0}", Rd("tb1_H08101")), "0")
        Me.H08801.Text = IIf(Not IsDBNull(Rd("tb1_H08801")), String.Format("{0:###,###,###,##0}", Rd("tb1_H08801")), "0")
        Me.H08901.Text = IIf(Not IsDBNull(Rd("tb1_H08901")), String.Format("{0:###,###,###,##0}", Rd("tb1_H08901")), "0")
        Me.H09001.Text = IIf(Not IsDBNull(Rd("tb1_H09001")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09001")), "0")
        Me.H09101.Text = IIf(Not IsDBNull(Rd("tb2_H09101")), String.Format("{0:###,###,###,##0}", Rd("tb2_H09101")), "0")
        Me.H09801.Text = IIf(Not IsDBNull(Rd("tb2_H09801")), String.Format("{0:###,###,###,##0}", Rd("tb2_H09801")), "0")
        Me.H09901.Text = IIf(Not IsDBNull(Rd("tb2_H09901")), String.Format("{0:###,###,###,##0}", Rd("tb2_H09901")), "0")
        Me.H10001.Text = IIf(Not IsDBNull(Rd("tb2_H10001")), String.Format("{0:###,###,###,##0}", Rd("tb2_H10001")), "0")
        Me.H10101.Text = IIf(Not IsDBNull(Rd("tb2_H10101")), String.Format("{0:###,###,###,##0}", Rd("tb2_H10101")), "0")
        Me.H10801.Text = IIf(Not IsDBNull(Rd("tb2_H10801")), String.Format("{0:###,###,###,##0}", Rd("tb2_H10801")), "0")
        Me.H10901.Text = IIf(Not IsDBNull(Rd("tb2_H10901")), String.Format("{0:###,###,###,##0}", Rd("tb2_H10901")), "0")
        Me.H11001.Text = IIf(Not IsDBNull(Rd("tb2_H11001")), String.Format("{0:###,###,###,##0}", Rd("tb2_H11001")), "0")

        ' The second group repeats the first group's column list with suffix 02, and each group
        ' maps the same 21 controls. Adding a column therefore means adding one line to each of
        ' the four groups and, if it is editable, to each group's part of the unlock block.
        Me.H07102.Text = IIf(Not IsDBNull(Rd("tb1_H07102")), String.Format("{0:###,###,###,##0}", Rd("tb1_H07102")), "0")
        Me.H07802.Text = IIf(Not IsDBNull(Rd("tb1_H07802")), String.Format("{0:###,###,###,##0}", Rd("tb1_H07802")), "0")
        Me.H07902.Text = IIf(Not IsDBNull(Rd("tb1_H07902")), String.Format("{0:###,###,###,##0}", Rd("tb1_H07902")), "0")
        Me.H08002.Text = IIf(Not IsDBNull(Rd("tb1_H08002")), String.Format("{0:###,###,###,##0}", Rd("tb1_H08002")), "0")
        Me.H11102.Text = IIf(Not IsDBNull(Rd("tb2_H11102")), String.Format("{0:###,###,###,##0}", Rd("tb2_H11102")), "0")
        Me.H11802.Text = IIf(Not IsDBNull(Rd("tb2_H11802")), String.Format("{0:###,###,###,##0}", Rd("tb2_H11802")), "0")
        Me.H11902.Text = IIf(Not IsDBNull(Rd("tb2_H11902")), String.Format("{0:###,###,###,##0}", Rd("tb2_H11902")), "0")
        Me.H12002.Text = IIf(Not IsDBNull(Rd("tb2_H12002")), String.Format("{0:###,###,###,##0}", Rd("tb2_H12002")), "0")
        Me.H01002.Text = IIf(Not IsDBNull(Rd("tb1_H01002")), Rd("tb1_H01002"), "")
        Me.H08102.Text = IIf(Not IsDBNull(Rd("tb1_H08102")), String.Format("{0:###,###,###,##0}", Rd("tb1_H08102")), "0")
        Me.H08802.Text = IIf(Not IsDBNull(Rd("tb1_H08802")), String.Format("{0:###,###,###,##0}", Rd("tb1_H08802")), "0")
        Me.H08902.Text = IIf(Not IsDBNull(Rd("tb1_H08902")), String.Format("{0:###,###,###,##0}", Rd("tb1_H08902")), "0")
        Me.H09002.Text = IIf(Not IsDBNull(Rd("tb1_H09002")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09002")), "0")
        Me.H09102.Text = IIf(Not IsDBNull(Rd("tb2_H09102")), String.Format("{0:###,###,###,##0}", Rd("tb2_H09102")), "0")
        Me.H09802.Text = IIf(Not IsDBNull(Rd("tb2_H09802")), String.Format("{0:###,###,###,##0}", Rd("tb2_H09802")), "0")
        Me.H09902.Text = IIf(Not IsDBNull(Rd("tb2_H09902")), String.Format("{0:###,###,###,##0}", Rd("tb2_H09902")), "0")
        Me.H10002.Text = IIf(Not IsDBNull(Rd("tb2_H10002")), String.Format("{0:###,###,###,##0}", Rd("tb2_H10002")), "0")
        Me.H10102.Text = IIf(Not IsDBNull(Rd("tb2_H10102")), String.Format("{0:###,###,###,##0}", Rd("tb2_H10102")), "0")
        Me.H10802.Text = IIf(Not IsDBNull(Rd("tb2_H10802")), String.Format("{0:###,###,###,##0}", Rd("tb2_H10802")), "0")
        Me.H10902.Text = IIf(Not IsDBNull(Rd("tb2_H10902")), String.Format("{0:###,###,###,##0}", Rd("tb2_H10902")), "0")
        Me.H11002.Text = IIf(Not IsDBNull(Rd("tb2_H11002")), String.Format("{0:###,###,###,##0}", Rd("tb2_H11002")), "0")

        ' Third group, suffix 03, with the same mapping and defaults as the first.
        Me.H07103.Text = IIf(Not IsDBNull(Rd("tb1_H07103")), String.Format("{0:###,###,###,##0}", Rd("tb1_H07103")), "0")
        Me.H07803.Text = IIf(Not IsDBNull(Rd("tb1_H07803")), String.Format("{0:###,###,###,##0}", Rd("tb1_H07803")), "0")
        Me.H07903.Text = IIf(Not IsDBNull(Rd("tb1_H07903")), String.Format("{0:###,###,###,##0}", Rd("tb1_H07903")), "0")
        Me.H08003.Text = IIf(Not IsDBNull(Rd("tb1_H08003")), String.Format("{0:###,###,###,##0}", Rd("tb1_H08003")), "0")
        Me.H11103.Text = IIf(Not IsDBNull(Rd("tb2_H11103")), String.Format("{0:###,###,###,##0}", Rd("tb2_H11103")), "0")
        Me.H11803.Text = IIf(Not IsDBNull(Rd("tb2_H11803")), String.Format("{0:###,###,###,##0}", Rd("tb2_H11803")), "0")
        Me.H11903.Text = IIf(Not IsDBNull(Rd("tb2_H11903")), String.Format("{0:###,###,###,##0}", Rd("tb2_H11903")), "0")
        Me.H12003.Text = IIf(Not IsDBNull(Rd("tb2_H12003")), String.Format("{0:###,###,###,##0}", Rd("tb2_H12003")), "0")
        Me.H01003.Text = IIf(Not IsDBNull(Rd("tb1_H01003")), Rd("tb1_H01003"), "")
        Me.H08103.Text = IIf(Not IsDBNull(Rd("tb1_H08103")), String.Format("{0:###,###,###,##0}", Rd("tb1_H08103")), "0")
        Me.H08803.Text = IIf(Not IsDBNull(Rd("tb1_H08803")), String.Format("{0:###,###,###,##0}", Rd("tb1_H08803")), "0")
        Me.H08903.Text = IIf(Not IsDBNull(Rd("tb1_H08903")), String.Format("{0:###,###,###,##0}", Rd("tb1_H08903")), "0")
        Me.H09003.Text = IIf(Not IsDBNull(Rd("tb1_H09003")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09003")), "0")
        Me.H09103.Text = IIf(Not IsDBNull(Rd("tb2_H09103")), String.Format("{0:###,###,###,##0}", Rd("tb2_H09103")), "0")
        Me.H09803.Text = IIf(Not IsDBNull(Rd("tb2_H09803")), String.Format("{0:###,###,###,##0}", Rd("tb2_H09803")), "0")
        Me.H09903.Text = IIf(Not IsDBNull(Rd("tb2_H09903")), String.Format("{0:###,###,###,##0}", Rd("tb2_H09903")), "0")
        Me.H10003.Text = IIf(Not IsDBNull(Rd("tb2_H10003")), String.Format("{0:###,###,###,##0}", Rd("tb2_H10003")), "0")
        Me.H10103.Text = IIf(Not IsDBNull(Rd("tb2_H10103")), String.Format("{0:###,###,###,##0}", Rd("tb2_H10103")), "0")
        Me.H10803.Text = IIf(Not IsDBNull(Rd("tb2_H10803")), String.Format("{0:###,###,###,##0}", Rd("tb2_H10803")), "0")
        Me.H10903.Text = IIf(Not IsDBNull(Rd("tb2_H10903")), String.Format("{0:###,###,###,##0}", Rd("tb2_H10903")), "0")
        Me.H11003.Text = IIf(Not IsDBNull(Rd("tb2_H11003")), String.Format("{0:###,###,###,##0}", Rd("tb2_H11003")), "0")

        ' Fourth group, suffix 04; after it the per-group pattern ends and only single fields
        ' follow.
        Me.H07104.Text = IIf(Not IsDBNull(Rd("tb1_H07104")), String.Format("{0:###,###,###,##0}", Rd("tb1_H07104")), "0")
        Me.H07804.Text = IIf(Not IsDBNull(Rd("tb1_H07804")), String.Format("{0:###,###,###,##0}", Rd("tb1_H07804")), "0")
        Me.H07904.Text = IIf(Not IsDBNull(Rd("tb1_H07904")), String.Format("{0:###,###,###,##0}", Rd("tb1_H07904")), "0")
        Me.H08004.Text = IIf(Not IsDBNull(Rd("tb1_H08004")), String.Format("{0:###,###,###,##0}", Rd("tb1_H08004")), "0")
        Me.H11104.Text = IIf(Not IsDBNull(Rd("tb2_H11104")), String.Format("{0:###,###,###,##0}", Rd("tb2_H11104")), "0")
        Me.H11804.Text = IIf(Not IsDBNull(Rd("tb2_H11804")), String.Format("{0:###,###,###,##0}", Rd("tb2_H11804")), "0")
        Me.H11904.Text = IIf(Not IsDBNull(Rd("tb2_H11904")), String.Format("{0:###,###,###,##0}", Rd("tb2_H11904")), "0")
        Me.H12004.Text = IIf(Not IsDBNull(Rd("tb2_H12004")), String.Format("{0:###,###,###,##0}", Rd("tb2_H12004")), "0")
        Me.H01004.Text = IIf(Not IsDBNull(Rd("tb1_H01004")), Rd("tb1_H01004"), "")
        Me.H08104.Text = IIf(Not IsDBNull(Rd("tb1_H08104")), String.Format("{0:###,###,###,##0}", Rd("tb1_H08104")), "0")
        Me.H08804.Text = IIf(Not IsDBNull(Rd("tb1_H08804")), String.Format("{0:###,###,###,##0}", Rd("tb1_H08804")), "0")
        Me.H08904.Text = IIf(Not IsDBNull(Rd("tb1_H08904")), String.Format("{0:###,###,###,##0}", Rd("tb1_H08904")), "0")
        Me.H09004.Text = IIf(Not IsDBNull(Rd("tb1_H09004")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09004")), "0")
        Me.H09104.Text = IIf(Not IsDBNull(Rd("tb2_H09104")), String.Format("{0:###,###,###,##0}", Rd("tb2_H09104")), "0")
        Me.H09804.Text = IIf(Not IsDBNull(Rd("tb2_H09804")), String.Format("{0:###,###,###,##0}", Rd("tb2_H09804")), "0")
        Me.H09904.Text = IIf(Not IsDBNull(Rd("tb2_H09904")), String.Format("{0:###,###,###,##0}", Rd("tb2_H09904")), "0")
        Me.H10004.Text = IIf(Not IsDBNull(Rd("tb2_H10004")), String.Format("{0:###,###,###,##0}", Rd("tb2_H10004")), "0")
        Me.H10104.Text = IIf(Not IsDBNull(Rd("tb2_H10104")), String.Format("{0:###,###,###,##0}", Rd("tb2_H10104")), "0")
        Me.H10804.Text = IIf(Not IsDBNull(Rd("tb2_H10804")), String.Format("{0:###,###,###,##0}", Rd("tb2_H10804")), "0")
        Me.H10904.Text = IIf(Not IsDBNull(Rd("tb2_H10904")), String.Format("{0:###,###,###,##0}", Rd("tb2_H10904")), "0")
        Me.H11004.Text = IIf(Not IsDBNull(Rd("tb2_H11004")), String.Format("{0:###,###,###,##0}", Rd("tb2_H11004")), "0")

        ' "00" pads to two digits, so 5 shows as "05". A null shows as a single "0" rather than
        ' "00", so code reading TCD back sees either width.
        Me.TCD.Text = IIf(Not IsDBNull(Rd("tb1_都道府県番号")), String.Format("{0:00}", Rd("tb1_都道府県番号")), "0")
        ' "000" pads to three digits, so 7 becomes "007". 1234 stays "1234" because the pattern
        ' sets a minimum width, not a maximum, and a null gives the unpadded "0".
        Me.HCD.Text = IIf(Not IsDBNull(Rd("tb1_保険者番号")), String.Format("{0:000}", Rd("tb1_保険者番号")), "0")
        ' Shown as stored; null becomes an empty string.
        Me.算定省令.Text = IIf(Not IsDBNull(Rd("tb1_省令8条")), Rd("tb1_省令8条"), "")

        ' Any flag text other than exactly "0" unlocks the boxes, including values such as "2" or
        ' "-1". There is no Else branch: when the flag is "0", the controls keep whatever ReadOnly
        ' and BackColor they already had, so this method only ever unlocks and never locks a box.
        If Me.入力フラグ.Text <> "0" Then
            ' In each group, only fifteen boxes are opened: H078 to H080, H088 to H090, H098 to
            ' H100, H108 to H110 and H118 to H120. H071, H081, H091, H101, H111 and the H010 text
            ' are left untouched here. Each box gets ReadOnly False and a white background
            ' together; setting only one of the two would leave a box that looks locked but
            ' accepts input, or the reverse.
            Me.H07801.ReadOnly = False
            Me.H07801.BackColor = Drawing.Color.White
            Me.H07901.ReadOnly = False
            Me.H07901.BackColor = Drawing.Color.White
            Me.H08001.ReadOnly = False
            Me.H08001.BackColor = Drawing.Color.White
            Me.H11801.ReadOnly = False
            Me.H11801.BackColor = Drawing.Color.White
            Me.H11901.ReadOnly = False
            Me.H11901.BackColor = Drawing.Color.White
            Me.H12001.ReadOnly = False
            Me.H12001.BackColor = Drawing.Color.White
            Me.H08801.ReadOnly = False
            Me.H08801.BackColor = Drawing.Color.White
            Me.H08901.ReadOnly = False
            Me.H08901.BackColor = Drawing.Color.White
            Me.H09001.ReadOnly = False
            Me.H09001.BackColor = Drawing.Color.White
            Me.H09801.ReadOnly = False
            Me.H09801.BackColor = Drawing.Color.White
            Me.H09901.ReadOnly = False
            Me.H09901.BackColor = Drawing.Color.White
            Me.H10001.ReadOnly = False
            Me.H10001.BackColor = Drawing.Color.White
            Me.H10801.ReadOnly = False
            Me.H10801.BackColor = Drawing.Color.White
            Me.H10901.ReadOnly = False
            Me.H10901.BackColor = Drawing.Color.White
            Me.H11001.ReadOnly = False
            Me.H11001.BackColor = Drawing.Color.White

            ' Suffix 02 boxes, the same fifteen as the first group.
            Me.H07802.ReadOnly = False
            Me.H07802.BackColor = Drawing.Color.White
            Me.H07902.ReadOnly = False
            Me.H07902.BackColor = Drawing.Color.White
            Me.H08002.ReadOnly = False
            Me.H08002.BackColor = Drawing.Color.White
            Me.H11802.ReadOnly = False
            Me.H11802.BackColor = Drawing.Color.White
            Me.H11902.ReadOnly = False
            Me.H11902.BackColor = Drawing.Color.White
            Me.H12002.ReadOnly = False
            Me.H12002.BackColor = Drawing.Color.White
            Me.H08802.ReadOnly = False
            Me.H08802.BackColor = Drawing.Color.White
            Me.H08902.ReadOnly = False
            Me.H08902.BackColor = Drawing.Color.White
            Me.H09002.ReadOnly = False
            Me.H09002.BackColor = Drawing.Color.White
            Me.H09802.ReadOnly = False
            Me.H09802.BackColor = Drawing.Color.White
            Me.H09902.ReadOnly = False
            Me.H09902.BackColor = Drawing.Color.White
            Me.H10002.ReadOnly = False
            Me.H10002.BackColor = Drawing.Color.White
            Me.H10802.ReadOnly = False
            Me.H10802.BackColor = Drawing.Color.White
            Me.H10902.ReadOnly = False
            Me.H10902.BackColor = Drawing.Color.White
            Me.H11002.ReadOnly = False
            Me.H11002.BackColor = Drawing.Color.White


            ' Suffix 03 boxes, the same fifteen again.
            Me.H07803.ReadOnly = False
            Me.H07803.BackColor = Drawing.Color.White
            Me.H07903.ReadOnly = False
            Me.H07903.BackColor = Drawing.Color.White
            Me.H08003.ReadOnly = False
            Me.H08003.BackColor = Drawing.Color.White
            Me.H11803.ReadOnly = False
            Me.H11803.BackColor = Drawing.Color.White
            Me.H11903.ReadOnly = False
            Me.H11903.BackColor = Drawing.Color.White
            Me.H12003.ReadOnly = False
            Me.H12003.BackColor = Drawing.Color.White
            Me.H08803.ReadOnly = False
            Me.H08803.BackColor = Drawing.Color.White
            Me.H08903.ReadOnly = False
            Me.H08903.BackColor = Drawing.Color.White
            Me.H09003.ReadOnly = False
            Me.H09003.BackColor = Drawing.Color.White
            Me.H09803.ReadOnly = False
            Me.H09803.BackColor = Drawing.Color.White
            Me.H09903.ReadOnly = False
            Me.H09903.BackColor = Drawing.Color.White
            Me.H10003.ReadOnly = False
            Me.H10003.BackColor = Drawing.Color.White
            Me.H10803.ReadOnly = False
            Me.H10803.BackColor = Drawing.Color.White
            Me.H10903.ReadOnly = False
            Me.H10903.BackColor = Drawing.Color.White
            Me.H11003.ReadOnly = False
            Me.H11003.BackColor = Drawing.Color.White
            ' Suffix 04 boxes, the same fifteen again.
            Me.H07804.ReadOnly = False
            Me.H07804.BackColor = Drawing.Color.White
            Me.H07904.ReadOnly = False
            Me.H07904.BackColor = Drawing.Color.White
            Me.H08004.ReadOnly = False
            Me.H08004.BackColor = Drawing.Color.White
            Me.H11804.ReadOnly = False
            Me.H11804.BackColor = Drawing.Color.White
            Me.H11904.ReadOnly = False
            Me.H11904.BackColor = Drawing.Color.White
            Me.H12004.ReadOnly = False
            Me.H12004.BackColor = Drawing.Color.White
            Me.H08804.ReadOnly = False
            Me.H08804.BackColor = Drawing.Color.White
            Me.H08904.ReadOnly = False
            Me.H08904.BackColor = Drawing.Color.White
            Me.H09004.ReadOnly = False
            Me.H09004.BackColor = Drawing.Color.White
            Me.H09804.ReadOnly = False
            Me.H09804.BackColor = Drawing.Color.White
            Me.H09904.ReadOnly = False
            Me.H09904.BackColor = Drawing.Color.White
            Me.H10004.ReadOnly = False
            Me.H10004.BackColor = Drawing.Color.White
            Me.H10804.ReadOnly = False
            Me.H10804.BackColor = Drawing.Color.White
            Me.H10904.ReadOnly = False
            Me.H10904.BackColor = Drawing.Color.White
            Me.H11004.ReadOnly = False
            Me.H11004.BackColor = Drawing.Color.White
        End If
        'ｵｰﾌﾟﾝ時点の更新日付を保持
        gupdchk(0) = ""
        ' gupdchk is a class field, so its slots 0 to 2 are overwritten each time this runs. Slot
        ' 0 is cleared to an empty string, and slots 1 and 2 take the tb1 and tb2 values of the
        ' row being shown.
        gupdchk(1) = Rd("tb1_UPDCHK")
        gupdchk(2) = Rd("tb2_UPDCHK")

        ' Putting the array in session under "UpdChk" means the values captured when the screen
        ' was filled can still be read on a later request, after this page instance and its fields
        ' are gone.
        Session("UpdChk") = gupdchk

        ' Every path that finishes returns True. A failure, such as a missing column, surfaces as
        ' an exception instead of a False result.
        Return True
    End Function


End Class
