' Lets the user choose which report data files in the configured upload folder are to be read in.
' On first load it scans that folder for matching files and keeps those whose embedded year and
' prefecture code match the session's parameters. It looks up each kept file's insurer name and
' stores the list in session under NETWK_SAVE. The list is drawn 60 entries per page on a 3-column
' by 20-row grid of checkbox, code and name controls. Paging and execute first copy the on-screen
' checks back into the session list; select-all and clear-all change every entry and redraw page
' one. The hidden fields NOW_PAGE, LAST_HCD and TOP_HCD carry the paging position between
' postbacks.
Imports System.Data
Imports System.Data.Odbc
Imports System.IO
Imports System.Collections.Generic

Public Class 態読込選
    Inherits System.Web.UI.Page


    ''' <summary>
    ''' These fields are copied from the session parameter structure only on the first, non-postback
    ''' load. On later postbacks the page object is new, so they hold their default values.
    ''' </summary>
    Dim guserid As String
    Dim gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer
    Dim gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer
    Dim gﾈﾝｹﾞﾂ As Date
    Dim gﾈﾝﾄﾞ As Date
    Dim gdiv As Integer
    Dim gmenu As String
    Dim gikbn1 As Integer
    Dim gikbn2 As Integer
    Dim gikbn3 As Integer
    Dim gskbn1 As String
    Dim gskbn2 As String
    Dim gskbn3 As String
    Dim gchkkey As String
    Dim gupdchk(8) As String        '更新チェック用配列

    Dim cm As New ClsCommon
    Dim pm As ClsCommon.Param_Struct = New ClsCommon.Param_Struct()     '呼び出し元パラメータ用構造体

    Dim SKIP_FLG As Boolean = False

    ''' <summary>
    ''' KU.NETWK holds the working list of file entries. Because a new page instance is built for
    ''' every request, each handler must reload it from Session("NETWK_SAVE"), or fill it through
    ''' FSEARCH2, before using it.
    ''' </summary>
    Dim KU As New cls共有

    ''' <summary>
    ''' On the first load it reads the session parameters, blanks and locks the whole grid, builds
    ''' the file list and draws page one. Postbacks do nothing here; the button and checkbox
    ''' handlers do that work.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim Y As Integer = 0
        Dim X As Integer = 0
        Dim curpage As System.Web.UI.Page

        If Not IsPostBack Then

            curpage = Page.PreviousPage

            ' Response.Redirect with only a URL ends the request, so the copying below runs only
            ' when a parameter structure exists.
            If IsNothing(Session("Param")) Then
                Response.Redirect("../KLKYO/login.aspx?mode=timeout")
            Else
                pm = Session("Param")
            End If

            guserid = pm.guserid
            gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
            gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
            gﾈﾝｹﾞﾂ = pm.gﾈﾝｹﾞﾂ
            gﾈﾝﾄﾞ = pm.gﾈﾝﾄﾞ
            gdiv = pm.gdiv
            gmenu = pm.gmenu
            gikbn1 = pm.gikbn1
            gikbn2 = pm.gikbn2
            gikbn3 = pm.gikbn3
            gskbn1 = pm.gskbn1
            gskbn2 = pm.gskbn2
            gskbn3 = pm.gskbn3

            ' The key is the 4-digit year of gﾈﾝﾄﾞ, then the 6-digit year and month of gﾈﾝｹﾞﾂ,
            ' then the prefecture number padded to 2 digits, the insurer number padded to 3 and
            ' the division padded to 2. For example, prefecture 7, insurer 5 and division 1 end
            ' the 17-character key with "0700501".
            gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") & gﾈﾝｹﾞﾂ.ToString("yyyyMM") & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") & gdiv.ToString("d2")

            '------------------------------------------------------------
            '   初期表示
            '------------------------------------------------------------
            '---- hidden項目設定
            NENDO.Value = CType(pm.gﾈﾝﾄﾞ, String)
            userid.Value = pm.guserid

            bodyid.Style("background-color") = "#F0F8F1"

            ' Control IDs are built from a prefix, the column digit 1-3 and a two-digit row 01-20.
            ' For example, Y=2 and X=5 give "SEL205" and "HCD205". Every one of the 60 slots must
            ' exist, or the cast result is Nothing and the next line throws.
            For Y = 1 To 3
                For X = 1 To 20
                    Dim o As CheckBox = CType(Page.FindControl("SEL" & CStr(Y) & X.ToString("00")), CheckBox)
                    o.Checked = False
                    o.Enabled = False
                    Dim otxt As TextBox = CType(Page.FindControl("SELNM" & CStr(Y) & X.ToString("00")), TextBox)
                    otxt.ReadOnly = True
                    otxt.Text = ""
                    otxt = CType(Page.FindControl("HCD" & CStr(Y) & X.ToString("00")), TextBox)
                    otxt.ReadOnly = True
                    otxt.Text = ""
                    otxt = CType(Page.FindControl("HNM" & CStr(Y) & X.ToString("00")), TextBox)
                    otxt.ReadOnly = True
                    otxt.Text = ""
                Next
            Next

            ' TCD_INI keeps the two-digit prefecture code that FSEARCH2 compares against
            ' characters 50-51 of each file.
            TCD_INI.Value = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("00")
            TCD.Text = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("00").ToUpper
            TNM.Text = cm.Refer("都道府県ﾏｽﾀ", "TNM", "TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, "")

            ' Page 1 with an empty LAST_HCD is the starting paging state that GAMEN_DISP(0) also
            ' sets.
            NOW_PAGE.Value = "1"
            LAST_HCD.Value = ""

            ' FSEARCH2 must run first, because it fills KU.NETWK in memory and GAMEN_DISP(0) draws
            ' from that array without reading the session.
            Call FSEARCH2()

            GAMEN_DISP(0)

            読込開始.OnClientClick = "return confirm('実行してもよろしいですか？');"

        End If

        If IsPostBack Then
        End If

    End Sub

    ''' <summary>
    ''' GAMEN_UPDATE returns False when there is no session list or the write-back failed. In that
    ''' case the user stays on this page and no "OK" flag is set.
    ''' </summary>
    Protected Sub 実行ボタン_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 読込開始.Click
        If GAMEN_UPDATE() = False Then Exit Sub

        Session.Add("態読込選", "OK")

        Server.Transfer("JcFDMENU1.aspx")
    End Sub

    ''' <summary>
    ''' Discards the file list and all selections before returning to the menu.
    ''' </summary>
    Protected Sub 中断ボタン_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 読込中止.Click
        If Not Session("NETWK_SAVE") Is Nothing Then Session.Remove("NETWK_SAVE")
        Server.Transfer("JcFDMENU1.aspx")
    End Sub

    ''' <summary>
    ''' The current page's checks are saved before the page changes; otherwise the checks on the
    ''' page being left would be lost.
    ''' </summary>
    Protected Sub 前頁ボタン_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 前頁.Click

        If Not Session("NETWK_SAVE") Is Nothing Then
            GAMEN_UPDATE()
            GAMEN_DISP(2)
        End If

    End Sub

    Protected Sub 次頁ボタン_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 次頁.Click

        If Not Session("NETWK_SAVE") Is Nothing Then
            GAMEN_UPDATE()
            GAMEN_DISP(1)
        End If

    End Sub

    ''' <summary>
    ''' Draws one page of KU.NETWK into the grid. ZENGO 0 draws the first page, 1 the next page and
    ''' 2 the previous page. Slot (X, Y) on page N shows list index (N-1)*60 + (X-1)*20 + Y-1. Slots
    ''' after the last entry are blanked and disabled. It does nothing when the session holds no
    ''' list. Errors are reported through MSG_STR and MSG_KBN.
    ''' </summary>
    Private Function GAMEN_DISP(ByVal ZENGO As Integer) As Boolean

        Dim X As Integer = 0
        Dim Y As Integer = 0
        Dim Z As Integer = 0
        Dim LP1 As Integer = 0

        GAMEN_DISP = False

        If Not Session("NETWK_SAVE") Is Nothing Then

            Dim vtcd As Integer = CType(Val(TCD_INI.Value), Integer)
            Dim vhcd As Integer = CType(Val(LAST_HCD.Value), Integer)

            Try

                ' This branch reads KU.NETWK as it already is, so callers must load the array
                ' first, as Page_Load, 全選択 and 全解除 do.
                If ZENGO = 0 Then
                    NOW_PAGE.Value = "1"
                    LAST_HCD.Value = ""
                    X = 1
                    Y = 0
                    ' Entries fill column 1, rows 1-20, then columns 2 and 3. When Y reaches 20,
                    ' the next entry moves to row 1 of the next column. An entry with an empty HCD
                    ' ends the list early.
                    For Z = 0 To KU.NETWK.Length - 1
                        If KU.NETWK(Z).HCD = "" Then Exit For
                        If X = 1 And Y = 0 Then
                            TOP_HCD.Value = KU.NETWK(Z).HCD
                        End If
                        If Y >= 20 Then
                            Y = 0
                            X = X + 1
                        End If
                        Y = Y + 1
                        Call ITEM_DSP(X, Y, Z)
                        ' Stops after the 60th slot and records its HCD in LAST_HCD, which tells
                        ' 次頁 that the page is full. When a page holds fewer than 60 entries,
                        ' LAST_HCD stays empty, which marks the last page.
                        If X >= 3 And Y >= 20 Then
                            LAST_HCD.Value = KU.NETWK(Z).HCD
                            Exit For
                        End If
                    Next

                    ' Blanks every slot after the last one drawn. With 45 entries the loop stops
                    ' at X=3, Y=5, so slots 306 to 320 are cleared. With a full page (X=3, Y=20),
                    ' Y rolls over to column 4 and nothing is cleared. With no entries at all,
                    ' every slot from 101 to 320 is cleared.
                    While (X <= 3 And Y <= 20)
                        Y = Y + 1
                        If Y > 20 Then
                            X = X + 1
                            Y = 1
                        End If
                        If X <= 3 And Y <= 20 Then
                            Dim o As CheckBox = CType(Page.FindControl("SEL" & CStr(X) & Y.ToString("00")), CheckBox)
                            o.Checked = False
                            o.Enabled = False
                            Dim otxt As TextBox = CType(Page.FindControl("HCD" & CStr(X) & Y.ToString("00")), TextBox)
                            otxt.Text = ""
                            otxt = CType(Page.FindControl("HNM" & CStr(X) & Y.ToString("00")), TextBox)
                            otxt.Text = ""
                            otxt = CType(Page.FindControl("SELNM" & CStr(X) & Y.ToString("00")), TextBox)
                            otxt.Text = ""
                        End If
                    End While
                End If

                ' Going back is done by moving NOW_PAGE two pages down. ZENGO is then set to 1 so
                ' the forward block below draws the page.
                If ZENGO = 2 Then
                    KU.NETWK = Session("NETWK_SAVE")

                    If NOW_PAGE.Value = "1" Then
                        GAMEN_DISP = True
                        Exit Function
                    End If

                    ' Finds the last entry before the first one on screen, by list position from
                    ' NOW_PAGE, so the order of HCD in the list does not matter.
                    For Z = KU.NETWK.Length - 1 To 0 Step -1
                        If Z < (Int32.Parse(NOW_PAGE.Value) - 1) * 60 Then
                            Exit For
                        End If
                    Next Z

                    ' For example, from page 3 the loop above stops at Z=119. NOW_PAGE becomes 1,
                    ' the count below reaches 60 at LP1=60, and the forward block then starts at
                    ' index 60 and sets NOW_PAGE to 2.
                    NOW_PAGE.Value = (Int32.Parse(NOW_PAGE.Value) - 2).ToString
                    X = 0
                    ' Counts 60 entries backwards from Z. If fewer than 60 remain, ZENGO stays 2,
                    ' so no page is drawn and NOW_PAGE keeps the lowered value.
                    For LP1 = Z To 0 Step -1
                        X = X + 1
                        If X = 60 Then
                            ' LAST_HCD only needs to be non-empty here; the forward search below
                            ' starts from the position given by NOW_PAGE, which is this entry.
                            ' Setting ZENGO to 1 then lets the next block draw the page.
                            LAST_HCD.Value = KU.NETWK(LP1).HCD - 1
                            ZENGO = 1
                            Exit For
                        End If
                    Next LP1
                End If

                ' An empty LAST_HCD means the page on screen was not full, so it was the last
                ' page, and the screen is left unchanged.
                If ZENGO = 1 Then
                    KU.NETWK = Session("NETWK_SAVE")
                    If LAST_HCD.Value = "" Then
                        GAMEN_DISP = False
                        Exit Function
                    End If

                    ' The loop leaves Z at the first index of the next page, NOW_PAGE*60, or at
                    ' the array length if the list is shorter. From page 1, drawing starts at
                    ' index 60.
                    For Z = 0 To KU.NETWK.Length - 1
                        If Z >= Int32.Parse(NOW_PAGE.Value) * 60 Then
                            Exit For
                        End If
                    Next
                    NOW_PAGE.Value = (Int32.Parse(NOW_PAGE.Value) + 1).ToString

                    LAST_HCD.Value = ""
                    X = 1
                    Y = 0
                    For LP1 = Z To KU.NETWK.Length - 1
                        ' TOP_HCD is set here before the empty-HCD check, so the first slot's code
                        ' is recorded even when that entry ends the list.
                        If X = 1 And Y = 0 Then
                            TOP_HCD.Value = KU.NETWK(LP1).HCD
                        End If
                        If KU.NETWK(LP1).HCD = "" Then Exit For
                        If Y >= 20 Then
                            Y = 0
                            X = X + 1
                        End If
                        Y = Y + 1
                        Call ITEM_DSP(X, Y, LP1)
                        If X >= 3 And Y >= 20 Then
                            LAST_HCD.Value = KU.NETWK(LP1).HCD
                            Exit For
                        End If
                    Next

                    ' Same blanking as in the first-page branch, applied after a forward or
                    ' backward page move.
                    While (X <= 3 And Y <= 20)
                        Y = Y + 1
                        If Y > 20 Then
                            X = X + 1
                            Y = 1
                        End If
                        If X <= 3 And Y <= 20 Then
                            Dim o As CheckBox = CType(Page.FindControl("SEL" & CStr(X) & Y.ToString("00")), CheckBox)
                            o.Checked = False
                            o.Enabled = False
                            Dim otxt As TextBox = CType(Page.FindControl("HCD" & CStr(X) & Y.ToString("00")), TextBox)
                            otxt.Text = ""
                            otxt = CType(Page.FindControl("HNM" & CStr(X) & Y.ToString("00")), TextBox)
                            otxt.Text = ""
                            otxt = CType(Page.FindControl("SELNM" & CStr(X) & Y.ToString("00")), TextBox)
                            otxt.Text = ""
                        End If
                    End While
                End If

            Catch ex As Exception
                ' The error text goes to hidden fields instead of being thrown, so the page still
                ' renders and the function returns False.
                MSG_STR.Value = "GAMEN_DISP " & ex.Message
                MSG_KBN.Value = "1"
            Finally

            End Try

        End If

    End Function

    ''' <summary>
    ''' Fills slot (X, Y) from list entry LP1 and enables its checkbox. SEL=1 shows the box checked
    ''' with the "選択" label. Any other SEL value shows it unchecked with an empty label.
    ''' </summary>
    Private Function ITEM_DSP(ByVal X As Integer, ByVal Y As Integer, ByVal LP1 As Integer) As Boolean
        ITEM_DSP = False
        Try
            Dim o As CheckBox = CType(Page.FindControl("SEL" & CStr(X) & Y.ToString("00")), CheckBox)
            Dim otxt As TextBox = CType(Page.FindControl("SELNM" & CStr(X) & Y.ToString("00")), TextBox)
            o.Enabled = True
            With KU.NETWK(LP1)
                If .SEL = 1 Then
                    o.Checked = True
                    otxt.Text = "選択"
                Else
                    o.Checked = False
                    otxt.Text = ""
                End If
                otxt = CType(Page.FindControl("HCD" & CStr(X) & Y.ToString("00")), TextBox)
                ' Val converts the code text to a number, which is then shown with three digits;
                ' for example "7" or "007" both display as "007".
                otxt.Text = Val(.HCD).ToString("000")
                otxt = CType(Page.FindControl("HNM" & CStr(X) & Y.ToString("00")), TextBox)
                otxt.Text = .HNM
            End With
            ITEM_DSP = True
        Catch ex As Exception
            MSG_STR.Value = "ITEM_DSP " & ex.Message
            MSG_KBN.Value = "1"
        Finally

        End Try
    End Function


    ''' <summary>
    ''' Copies the on-screen checkbox states of the current page into the session list, then
    ''' re-stores the list. It returns True only when a session list exists and the copy completed
    ''' without an exception.
    ''' </summary>
    Private Function GAMEN_UPDATE() As Boolean
        Dim X As Integer = 0
        Dim Y As Integer = 0
        Dim LP1 As Integer = 0
        Dim ELT As Boolean = False

        GAMEN_UPDATE = False
        If Not Session("NETWK_SAVE") Is Nothing Then
            KU.NETWK = Session("NETWK_SAVE")


            Try
                For X = 1 To 3
                    For Y = 1 To 20
                        Dim o As TextBox = CType(Page.FindControl("HCD" & CStr(X) & Y.ToString("00")), TextBox)
                        ' Slots are filled contiguously, so the first empty code box marks the end
                        ' of the page's entries. Exit For leaves only the row loop, and ELT then
                        ' ends the column loop.
                        If o.Text = "" Then
                            ELT = True
                            Exit For
                        End If
                        Dim ck As CheckBox = CType(Page.FindControl("SEL" & CStr(X) & Y.ToString("00")), CheckBox)
                        ' Maps the slot back to its list index. For example, page 2, column 3, row
                        ' 5 gives 60 + 40 + 4 = 104. NOW_PAGE must still hold the page that was
                        ' drawn, so this must run before GAMEN_DISP changes it.
                        LP1 = ((NOW_PAGE.Value - 1) * 60) + (X - 1) * 20 + Y - 1
                        If ck.Checked Then
                            KU.NETWK(LP1).SEL = 1
                        Else
                            KU.NETWK(LP1).SEL = 0
                        End If
                    Next
                    If ELT = True Then Exit For
                Next

                ' The entry is removed and then added again, so the session always holds the array
                ' just updated.
                If Not Session("NETWK_SAVE") Is Nothing Then Session.Remove("NETWK_SAVE")
                Session.Add("NETWK_SAVE", KU.NETWK)

                GAMEN_UPDATE = True

            Catch ex As Exception
                MSG_STR.Value = "入力情報の更新に失敗しました。"
                MSG_KBN.Value = "1"
            Finally
            End Try

        End If

    End Function

    ''' <summary>
    ''' Builds the file list from report files under the "UpPath" folder, including subfolders. Each
    ''' file is read whole. A file is kept only if it has at least 60 characters and its year and
    ''' prefecture code match this screen's values. Kept files get their insurer name from the
    ''' database. List order follows the order in which the files are enumerated.
    ''' </summary>
    Private Function FSEARCH2() As Boolean

        Dim SYTXT As String = ""
        Dim db As New OdbcDbIf
        Dim btncn As Boolean = False
        Dim rs As OdbcDataReader = Nothing
        Dim ZZ As Integer = 0
        Dim ERR_KBN As Integer = 0

        FSEARCH2 = False

        Dim rootPic As String = System.Configuration.ConfigurationManager.AppSettings("UpPath")

        ' Code page 932 is Shift_JIS, so character positions below count characters after
        ' decoding, not raw bytes.
        Dim sjis As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim di As New DirectoryInfo(rootPic)
        'サブフォルダも含めて報告データファイルを検索
        Dim fileList As IEnumerable(Of FileInfo) = di.EnumerateFiles("KJ_R*_HS.*", SearchOption.AllDirectories)
        ' A one-element placeholder is created first. The first accepted file overwrites index 0,
        ' because ZZ starts at -1.
        ReDim KU.NETWK(0)
        KU.NETWK(0).Initialize()

        Try

            db.Connect("kokuho", "kokuho", "kokuho", -1)
            btncn = True

            ZZ = -1
            For Each file As FileInfo In fileList
                Dim sr As New StreamReader(file.FullName, sjis)
                Dim stString As String = sr.ReadToEnd()
                sr.Close()

                ' Files shorter than 60 characters are skipped without a log entry or message.
                If stString.Length >= 60 Then

                    ' Characters 0-3 hold the year, characters 50-51 the prefecture code and
                    ' characters 52-54 the insurer code.
                    Dim strNendo As String = stString.Substring(0, 4)
                    Dim strTcd As String = stString.Substring(50, 2)
                    Dim strHcd As String = stString.Substring(52, 3)

                    ' NENDO holds the year-start value from the session parameters, and only its
                    ' 4-digit year is compared. A year mismatch is checked first, so a file wrong
                    ' in both year and prefecture is logged only as a year mismatch.
                    If strNendo <> Date.Parse(NENDO.Value).ToString("yyyy") Then
                        cm.Log_Put(userid.Value, NENDO.Value, NENDO.Value, TNM.Text, _
                                        "実態調査", "データ入力：年度違い:" & file.Name, "")
                        ERR_KBN = 1
                    ElseIf strTcd <> Val(TCD_INI.Value).ToString("00") Then
                        cm.Log_Put(userid.Value, NENDO.Value, NENDO.Value, TNM.Text, _
                                        "実態調査", "データ入力：都道府県番号違い:" & file.Name, "")
                        ERR_KBN = 2
                    Else
                        ' ReDim Preserve grows the array by one for each accepted file and keeps
                        ' the earlier entries.
                        ZZ = ZZ + 1

                        ReDim Preserve KU.NETWK(ZZ)

                        With KU.NETWK(ZZ)
                            .Initialize()
                            ' Only the year is read from the file, so the stored value is always
                            ' the first day of that year.
                            .NENDO = strNendo & "/01/01"
                            .TCD = strTcd
                            .HCD = strHcd
                            .FULL_PATH = file.FullName
                            .FILE_NAME = file.Name
                            .LastAccessTime = CStr(file.LastAccessTime)
                            .CreationTime = CStr(file.LastWriteTime)

                            ' The prefecture code is placed into the SQL as text and the insurer
                            ' code as an integer, so "007" becomes 7.
                            SYTXT = ""
                            SYTXT = SYTXT & "SELECT HNM FROM 保険者マスタ"
                            SYTXT = SYTXT & " WHERE TCD = " & strTcd
                            SYTXT = SYTXT & "   AND HCD = " & CInt(Val(strHcd))

                            rs = db.ExecuteSql2(SYTXT, -1)

                            ' When the insurer master has no row, HNM keeps whatever Initialize
                            ' left in it.
                            If rs.HasRows Then
                                rs.Read()
                                KU.NETWK(ZZ).HNM = rs("HNM")
                            End If

                            rs.Close()

                        End With
                    End If
                End If
            Next file

            ' ERR_KBN keeps only the kind of the last rejected file; here it matters only whether
            ' any file was rejected.
            If ERR_KBN <> 0 Then
                MSG_STR.Value = "年度または都道府県番号の違う報告データが有ります。" & vbCrLf & _
                                "ログ情報を確認してください。"
                MSG_KBN.Value = "1"
            End If

            ' When no file was accepted, the session is left with no list. GAMEN_DISP,
            ' GAMEN_UPDATE and the select-all handlers then do nothing. An exception thrown before
            ' this line leaves any earlier list in place.
            If Not Session("NETWK_SAVE") Is Nothing Then Session.Remove("NETWK_SAVE")
            If ZZ > -1 Then
                Session.Add("NETWK_SAVE", KU.NETWK)
            End If

        Catch ex As Exception
            ' Any failure, whether in file reading or in a query, ends the whole scan; entries
            ' gathered so far are not stored.
            db.RollbackTransaction()
            MSG_STR.Value = "読込ファイル情報の作成に失敗しました。:" & ex.Message
            MSG_KBN.Value = "1"
        Finally
            ' btncn is set only after Connect succeeds, so Disconnect is skipped when the
            ' connection itself failed.
            If btncn = True Then
                db.Disconnect()
            End If
        End Try
    End Function


#Region "共通ルーチン"
    ''' <summary>
    ''' Returns the era name, the two-digit year within that era and the two-digit month for a date
    ''' string. The era is taken from the GENGO row whose SDATE to EDATE range contains pDate. It
    ''' returns an empty string when no row matches. pDate must have its year in characters 0-3 and
    ''' its month in characters 5-6.
    ''' </summary>
    Private Function GetWarekiYM(ByVal db As OdbcDbIf, ByVal pDate As String) As String

        GetWarekiYM = ""

        Dim warengo As String
        Dim buf As String
        Dim rs As OdbcDataReader = Nothing
        Dim Wstr As String = ""

        Wstr = "Select * FROM GENGO " _
             & "Where SDATE <= '" & pDate & "'" _
             & " AND EDATE >= '" & pDate & "';"

        Try
            rs = db.ExecuteSql2(Wstr, -1)

            If rs.HasRows Then
                rs.Read()
                warengo = rs("GENGO")
                buf = rs("SDATE")
                buf = buf.Substring(0, 4)
                ' The era year counts from 1 in the start year. If the era starts in year S and
                ' pDate falls in year S+9, the result is 10, shown as "10".
                buf = CStr(Integer.Parse(pDate.Substring(0, 4)) - Integer.Parse(buf) + 1)
                GetWarekiYM = warengo & Val(buf).ToString("00") & pDate.Substring(5, 2)
            End If

        Catch ex As Exception
            Throw New Exception("GetWareki " & ex.Message, ex)
        Finally
            If rs IsNot Nothing Then rs.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Parses pDate and adds KAZU years, months or days, chosen by pYM "Y", "M" or "D". Any other
    ''' pYM returns the date unchanged. An empty pDate is returned as it is, and any parse or
    ''' conversion error is rethrown with a "HizukeWa" prefix.
    ''' </summary>
    Private Function HIdukeWA(ByVal pDate As String, ByVal KAZU As String, ByVal pYM As String) As String
        Dim WK As String = ""

        WK = pDate
        Try
            If pDate = "" Then Return WK

            ' An 8-character value is treated as yyyyMMdd and turned into yyyy/MM/dd so that
            ' DateTime.Parse accepts it.
            If Len(pDate) = 8 Then
                pDate = modString.Mid(pDate, 1, 4) & "/" & modString.Mid(pDate, 5, 2) & "/" & modString.Mid(pDate, 7, 2)
            End If

            Dim dt As DateTime = DateTime.Parse(pDate)

            If pYM = "Y" Then
                dt = dt.AddYears(CInt(KAZU))
            End If

            If pYM = "M" Then
                dt = dt.AddMonths(CInt(KAZU))
            End If

            If pYM = "D" Then
                dt = dt.AddDays(CInt(KAZU))
            End If

            ' DateTime.ToString with no format uses the current culture's default format, so the
            ' result includes a time part.
            WK = dt.ToString

            HIdukeWA = WK

        Catch ex As Exception
            Throw New Exception("HizukeWa " & ex.Message, ex)
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Counts whole months from baseDay to day. A month counts once the day of the month is
    ''' reached. Reaching the last day of a shorter month also counts. For example, base day 15 and
    ''' target day 14 two months later give 2 - 1 = 1. Base day 31 and target day 30 in a 30-day
    ''' month count the full month. A day earlier than baseDay throws ArgumentException.
    ''' </summary>
    Private Function GetElapsedMonths(ByVal baseDay As DateTime, ByVal day As DateTime) As Integer
        If day < baseDay Then
            Throw New ArgumentException()
        End If

        Dim months As Integer = (day.Year - baseDay.Year) * 12 + _
                                (day.Month - baseDay.Month)

        If baseDay.Day <= day.Day OrElse _
        (day.Day = DateTime.DaysInMonth(day.Year, day.Month) AndAlso _
        day.Day <= baseDay.Day) Then
            Return months
        Else
            Return months - 1
        End If
    End Function

    ''' <summary>
    ''' Whole years are whole months divided by 12 with integer division, so 23 months give 1 and 24
    ''' give 2.
    ''' </summary>
    Private Function GetElapsedYears(ByVal baseDay As DateTime, ByVal day As DateTime) As Integer
        Return GetElapsedMonths(baseDay, day) \ 12
    End Function

    ''' <summary>
    ''' Returns one value from the first row of a SELECT on pTable, filtered by pCond when it is not
    ''' empty. With no row, it returns "0" for a numeric column and an empty string otherwise. An
    ''' item containing + - * or / is treated as a numeric expression and read through the alias
    ''' "item". Errors are rethrown with a "Refer" prefix.
    ''' </summary>
    Private Function Refer(ByVal pTable As String, ByVal pItem As String,
                           ByVal pCond As String, ByVal db As OdbcDbIf, Optional ByVal pDsn As String = "") As String

        Refer = ""

        Dim ShkFLG As Boolean = False
        Dim rs As OdbcDataReader = Nothing
        Dim SelectWhere As String = ""
        Dim pDt As New DataTable

        ''カラムのタイプを取得（数値タイプならtrue、制限範囲内ならfalse） True:数値タイプ
        Dim Rtype As String
        Dim RNUM As Boolean = False

        '項目に計算式があったら
        If pItem.IndexOf("+") >= 0 Or pItem.IndexOf("-") >= 0 Or pItem.IndexOf("*") >= 0 Or pItem.IndexOf("/") >= 0 Then
            ShkFLG = True
            RNUM = True
            pItem = pItem & " as item"
        End If
        SelectWhere = "SELECT " & pItem & " FROM " & pTable
        If pCond <> "" Then
            SelectWhere = SelectWhere & " Where " & pCond
        End If
        SelectWhere = SelectWhere & ";"

        Try
            If ShkFLG = False Then
                ' The column type is found by matching the lower-cased item name against the table
                ' schema. Char, date and time types count as text; any other type counts as
                ' numeric. If no column matches, RNUM stays False and a missing row yields "".
                pDt = db.GetSchema(pTable.ToLower)
                For I = 0 To pDt.Rows.Count - 1
                    If pDt.Rows(I)("COLUMN_NAME").ToString = pItem.ToLower Then
                        Rtype = pDt.Rows(I)("TYPE_NAME")
                        If Rtype.IndexOf("varchar", System.StringComparison.OrdinalIgnoreCase) >= 0 Or
                        Rtype.IndexOf("char", System.StringComparison.OrdinalIgnoreCase) >= 0 Or
                        Rtype.IndexOf("date", System.StringComparison.OrdinalIgnoreCase) >= 0 Or
                        Rtype.IndexOf("time", System.StringComparison.OrdinalIgnoreCase) >= 0 Or
                        Rtype.IndexOf("timestamp", System.StringComparison.OrdinalIgnoreCase) >= 0 Then
                            RNUM = False
                        Else
                            RNUM = True
                        End If
                        Exit For
                    End If
                Next
            End If

            ' The reader reads only the first row; any further rows are ignored.
            rs = db.ExecuteSql2(SelectWhere, -1)
            If rs.HasRows Then
                rs.Read()
                If ShkFLG = True Then
                    Refer = GetValue(rs, "item", RNUM)
                Else
                    Refer = GetValue(rs, pItem, RNUM)
                End If
            Else
                If RNUM = True Then
                    Refer = "0"
                Else
                    Refer = ""
                End If
            End If
            rs.Dispose()
        Catch ex As Exception
            Throw New Exception("Refer " & ex.Message, ex)
        End Try
    End Function


    'Fieldが数値がいずれかを指定する重載
    Private Function GetValue(ByVal myReader As OdbcDataReader, ByVal strName As String, ByVal pNum As Boolean) _
                        As String

        ' Reads a column by name, so the name or alias must match the SELECT. A database null
        ' becomes "0" when pNum is True and "" otherwise; any other value is converted with
        ' ToString.
        GetValue = ""
        Dim inx As Integer = 0
        inx = myReader.GetOrdinal(strName)

        If myReader.IsDBNull(inx) Then
            If pNum = True Then
                GetValue = "0"
            Else
                GetValue = ""
            End If
        Else
            GetValue = (myReader.GetValue(inx)).ToString
        End If
    End Function

    ''' <summary>
    ''' Each of the 60 checkbox handlers passes its own control ID to CHK_SET. Only the "選択" label
    ''' changes here; the session list is updated later by GAMEN_UPDATE on paging or execute.
    ''' </summary>
    Protected Sub 読込Ｆ101_CheckedChanged(sender As Object, e As EventArgs) Handles SEL101.CheckedChanged
        Call CHK_SET("SEL101")
    End Sub
    Protected Sub 読込Ｆ102_CheckedChanged(sender As Object, e As EventArgs) Handles SEL102.CheckedChanged
        Call CHK_SET("SEL102")
    End Sub
    Protected Sub 読込Ｆ103_CheckedChanged(sender As Object, e As EventArgs) Handles SEL103.CheckedChanged
        Call CHK_SET("SEL103")
    End Sub
    Protected Sub 読込Ｆ104_CheckedChanged(sender As Object, e As EventArgs) Handles SEL104.CheckedChanged
        Call CHK_SET("SEL104")
    End Sub
    Protected Sub 読込Ｆ105_CheckedChanged(sender As Object, e As EventArgs) Handles SEL105.CheckedChanged
        Call CHK_SET("SEL105")
    End Sub
    Protected Sub 読込Ｆ106_CheckedChanged(sender As Object, e As EventArgs) Handles SEL106.CheckedChanged
        Call CHK_SET("SEL106")
    End Sub
    Protected Sub 読込Ｆ107_CheckedChanged(sender As Object, e As EventArgs) Handles SEL107.CheckedChanged
        Call CHK_SET("SEL107")
    End Sub
    Protected Sub 読込Ｆ108_CheckedChanged(sender As Object, e As EventArgs) Handles SEL108.CheckedChanged
        Call CHK_SET("SEL108")
    End Sub
    Protected Sub 読込Ｆ109_CheckedChanged(sender As Object, e As EventArgs) Handles SEL109.CheckedChanged
        Call CHK_SET("SEL109")
    End Sub
    Protected Sub 読込Ｆ110_CheckedChanged(sender As Object, e As EventArgs) Handles SEL110.CheckedChanged
        Call CHK_SET("SEL110")
    End Sub
    Protected Sub 読込Ｆ111_CheckedChanged(sender As Object, e As EventArgs) Handles SEL111.CheckedChanged
        Call CHK_SET("SEL111")
    End Sub
    Protected Sub 読込Ｆ112_CheckedChanged(sender As Object, e As EventArgs) Handles SEL112.CheckedChanged
        Call CHK_SET("SEL112")
    End Sub
    Protected Sub 読込Ｆ113_CheckedChanged(sender As Object, e As EventArgs) Handles SEL113.CheckedChanged
        Call CHK_SET("SEL113")
    End Sub
    Protected Sub 読込Ｆ114_CheckedChanged(sender As Object, e As EventArgs) Handles SEL114.CheckedChanged
        Call CHK_SET("SEL114")
    End Sub
    Protected Sub 読込Ｆ115_CheckedChanged(sender As Object, e As EventArgs) Handles SEL115.CheckedChanged
        Call CHK_SET("SEL115")
    End Sub
    Protected Sub 読込Ｆ116_CheckedChanged(sender As Object, e As EventArgs) Handles SEL116.CheckedChanged
        Call CHK_SET("SEL116")
    End Sub
    Protected Sub 読込Ｆ117_CheckedChanged(sender As Object, e As EventArgs) Handles SEL117.CheckedChanged
        Call CHK_SET("SEL117")
    End Sub
    Protected Sub 読込Ｆ118_CheckedChanged(sender As Object, e As EventArgs) Handles SEL118.CheckedChanged
        Call CHK_SET("SEL118")
    End Sub
    Protected Sub 読込Ｆ119_CheckedChanged(sender As Object, e As EventArgs) Handles SEL119.CheckedChanged
        Call CHK_SET("SEL119")
    End Sub
    Protected Sub 読込Ｆ120_CheckedChanged(sender As Object, e As EventArgs) Handles SEL120.CheckedChanged
        Call CHK_SET("SEL120")
    End Sub

    Protected Sub 読込Ｆ201_CheckedChanged(sender As Object, e As EventArgs) Handles SEL201.CheckedChanged
        Call CHK_SET("SEL201")
    End Sub
    Protected Sub 読込Ｆ202_CheckedChanged(sender As Object, e As EventArgs) Handles SEL202.CheckedChanged
        Call CHK_SET("SEL202")
    End Sub
    Protected Sub 読込Ｆ203_CheckedChanged(sender As Object, e As EventArgs) Handles SEL203.CheckedChanged
        Call CHK_SET("SEL203")
    End Sub
    Protected Sub 読込Ｆ204_CheckedChanged(sender As Object, e As EventArgs) Handles SEL204.CheckedChanged
        Call CHK_SET("SEL204")
    End Sub
    Protected Sub 読込Ｆ205_CheckedChanged(sender As Object, e As EventArgs) Handles SEL205.CheckedChanged
        Call CHK_SET("SEL205")
    End Sub
    Protected Sub 読込Ｆ206_CheckedChanged(sender As Object, e As EventArgs) Handles SEL206.CheckedChanged
        Call CHK_SET("SEL206")
    End Sub
    Protected Sub 読込Ｆ207_CheckedChanged(sender As Object, e As EventArgs) Handles SEL207.CheckedChanged
        Call CHK_SET("SEL207")
    End Sub
    Protected Sub 読込Ｆ208_CheckedChanged(sender As Object, e As EventArgs) Handles SEL208.CheckedChanged
        Call CHK_SET("SEL208")
    End Sub
    Protected Sub 読込Ｆ209_CheckedChanged(sender As Object, e As EventArgs) Handles SEL209.CheckedChanged
        Call CHK_SET("SEL209")
    End Sub
    Protected Sub 読込Ｆ210_CheckedChanged(sender As Object, e As EventArgs) Handles SEL210.CheckedChanged
        Call CHK_SET("SEL210")
    End Sub
    Protected Sub 読込Ｆ211_CheckedChanged(sender As Object, e As EventArgs) Handles SEL211.CheckedChanged
        Call CHK_SET("SEL211")
    End Sub
    Protected Sub 読込Ｆ212_CheckedChanged(sender As Object, e As EventArgs) Handles SEL212.CheckedChanged
        Call CHK_SET("SEL212")
    End Sub
    Protected Sub 読込Ｆ213_CheckedChanged(sender As Object, e As EventArgs) Handles SEL213.CheckedChanged
        Call CHK_SET("SEL213")
    End Sub
    Protected Sub 読込Ｆ214_CheckedChanged(sender As Object, e As EventArgs) Handles SEL214.CheckedChanged
        Call CHK_SET("SEL214")
    End Sub
    Protected Sub 読込Ｆ215_CheckedChanged(sender As Object, e As EventArgs) Handles SEL215.CheckedChanged
        Call CHK_SET("SEL215")
    End Sub
    Protected Sub 読込Ｆ216_CheckedChanged(sender As Object, e As EventArgs) Handles SEL216.CheckedChanged
        Call CHK_SET("SEL216")
    End Sub
    Protected Sub 読込Ｆ217_CheckedChanged(sender As Object, e As EventArgs) Handles SEL217.CheckedChanged
        Call CHK_SET("SEL217")
    End Sub
    Protected Sub 読込Ｆ218_CheckedChanged(sender As Object, e As EventArgs) Handles SEL218.CheckedChanged
        Call CHK_SET("SEL218")
    End Sub
    Protected Sub 読込Ｆ219_CheckedChanged(sender As Object, e As EventArgs) Handles SEL219.CheckedChanged
        Call CHK_SET("SEL219")
    End Sub
    Protected Sub 読込Ｆ220_CheckedChanged(sender As Object, e As EventArgs) Handles SEL220.CheckedChanged
        Call CHK_SET("SEL220")
    End Sub

    Protected Sub 読込Ｆ301_CheckedChanged(sender As Object, e As EventArgs) Handles SEL301.CheckedChanged
        Call CHK_SET("SEL301")
    End Sub
    Protected Sub 読込Ｆ302_CheckedChanged(sender As Object, e As EventArgs) Handles SEL302.CheckedChanged
        Call CHK_SET("SEL302")
    End Sub
    Protected Sub 読込Ｆ303_CheckedChanged(sender As Object, e As EventArgs) Handles SEL303.CheckedChanged
        Call CHK_SET("SEL303")
    End Sub
    Protected Sub 読込Ｆ304_CheckedChanged(sender As Object, e As EventArgs) Handles SEL304.CheckedChanged
        Call CHK_SET("SEL304")
    End Sub
    Protected Sub 読込Ｆ305_CheckedChanged(sender As Object, e As EventArgs) Handles SEL305.CheckedChanged
        Call CHK_SET("SEL305")
    End Sub
    Protected Sub 読込Ｆ306_CheckedChanged(sender As Object, e As EventArgs) Handles SEL306.CheckedChanged
        Call CHK_SET("SEL306")
    End Sub
    Protected Sub 読込Ｆ307_CheckedChanged(sender As Object, e As EventArgs) Handles SEL307.CheckedChanged
        Call CHK_SET("SEL307")
    End Sub
    Protected Sub 読込Ｆ308_CheckedChanged(sender As Object, e As EventArgs) Handles SEL308.CheckedChanged
        Call CHK_SET("SEL308")
    End Sub
    Protected Sub 読込Ｆ309_CheckedChanged(sender As Object, e As EventArgs) Handles SEL309.CheckedChanged
        Call CHK_SET("SEL309")
    End Sub
    Protected Sub 読込Ｆ310_CheckedChanged(sender As Object, e As EventArgs) Handles SEL310.CheckedChanged
        Call CHK_SET("SEL310")
    End Sub
    Protected Sub 読込Ｆ311_CheckedChanged(sender As Object, e As EventArgs) Handles SEL311.CheckedChanged
        Call CHK_SET("SEL311")
    End Sub
    Protected Sub 読込Ｆ312_CheckedChanged(sender As Object, e As EventArgs) Handles SEL312.CheckedChanged
        Call CHK_SET("SEL312")
    End Sub
    Protected Sub 読込Ｆ313_CheckedChanged(sender As Object, e As EventArgs) Handles SEL313.CheckedChanged
        Call CHK_SET("SEL313")
    End Sub
    Protected Sub 読込Ｆ314_CheckedChanged(sender As Object, e As EventArgs) Handles SEL314.CheckedChanged
        Call CHK_SET("SEL314")
    End Sub
    Protected Sub 読込Ｆ315_CheckedChanged(sender As Object, e As EventArgs) Handles SEL315.CheckedChanged
        Call CHK_SET("SEL315")
    End Sub
    Protected Sub 読込Ｆ316_CheckedChanged(sender As Object, e As EventArgs) Handles SEL316.CheckedChanged
        Call CHK_SET("SEL316")
    End Sub
    Protected Sub 読込Ｆ317_CheckedChanged(sender As Object, e As EventArgs) Handles SEL317.CheckedChanged
        Call CHK_SET("SEL317")
    End Sub
    Protected Sub 読込Ｆ318_CheckedChanged(sender As Object, e As EventArgs) Handles SEL318.CheckedChanged
        Call CHK_SET("SEL318")
    End Sub
    Protected Sub 読込Ｆ319_CheckedChanged(sender As Object, e As EventArgs) Handles SEL319.CheckedChanged
        Call CHK_SET("SEL319")
    End Sub
    Protected Sub 読込Ｆ320_CheckedChanged(sender As Object, e As EventArgs) Handles SEL320.CheckedChanged
        Call CHK_SET("SEL320")
    End Sub

    ''' <summary>
    ''' Sets the label beside a checkbox to "選択" when it is checked and clears it otherwise. It
    ''' always returns True.
    ''' </summary>
    Private Function CHK_SET(ByVal NM As String) As Boolean
        Dim o As CheckBox = CType(Page.FindControl(NM), CheckBox)
        ' Characters 3-5 of the ID are the column-and-row suffix, so "SEL205" maps to "SELNM205".
        Dim otxt As TextBox = CType(Page.FindControl("SELNM" & NM.Substring(3, 3)), TextBox)
        If o.Checked = True Then
            otxt.Text = "選択"
        Else
            otxt.Text = ""
        End If

        CHK_SET = True
    End Function

    ''' <summary>
    ''' Marks every entry on every page as selected, stores the list again and redraws from page 1.
    ''' Unsaved checks on the current screen are replaced by this change.
    ''' </summary>
    Protected Sub 全選択_Click(sender As Object, e As EventArgs) Handles 全選択.Click
        Dim X As Integer = 0

        Try
            If Session("NETWK_SAVE") Is Nothing Then
                Exit Sub
            Else
                KU.NETWK = Session("NETWK_SAVE")
                For X = 0 To KU.NETWK.Length - 1
                    KU.NETWK(X).SEL = 1
                Next
                If Not Session("NETWK_SAVE") Is Nothing Then Session.Remove("NETWK_SAVE")
                Session.Add("NETWK_SAVE", KU.NETWK)
                ' KU.NETWK was loaded above, which GAMEN_DISP(0) needs because it draws from the
                ' array in memory.
                GAMEN_DISP(0)
            End If
        Catch ex As Exception
            MSG_STR.Value = "全選択 " & ex.Message
            MSG_KBN.Value = "1"
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Clears the selection of every entry on every page, stores the list again and redraws from
    ''' page 1, in the same way as 全選択.
    ''' </summary>
    Protected Sub 全解除_Click(sender As Object, e As EventArgs) Handles 選択解除.Click
        Dim X As Integer = 0

        Try
            If Session("NETWK_SAVE") Is Nothing Then
                Exit Sub
            Else
                KU.NETWK = Session("NETWK_SAVE")
                For X = 0 To KU.NETWK.Length - 1
                    KU.NETWK(X).SEL = 0
                Next
                If Not Session("NETWK_SAVE") Is Nothing Then Session.Remove("NETWK_SAVE")
                Session.Add("NETWK_SAVE", KU.NETWK)
                GAMEN_DISP(0)
            End If
        Catch ex As Exception
            MSG_STR.Value = "全解除 " & ex.Message
            MSG_KBN.Value = "1"
        Finally
        End Try
    End Sub

#End Region

End Class
