' Code-behind for a page that reads the logged-in session's parameters, builds two fixed lookup
' tables of form codes and names, and on first display fills the header fields and the form
' selection grid from the database. Page_Load first checks Session("Param") and copies its values
' into members declared outside the method. It then rebuilds YoshikiListDef and
' PreProcessCtlInfoDef and restores CurrentSelList from the session, on every request. Only on the
' first, non-postback request does it set up the controls, call Data_Set, write CurrentSelList
' back to the session and move focus. Data_Set reads one record; when none exists it inserts an
' initial one with Data_Insert and queries again.
Imports System.Data.Odbc

Partial Public Class 基様選画
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Runs on every request. The session check, the value copies, the two table builds and the
    ''' selection-list restore all happen before the IsPostBack test, so they repeat on postbacks.
    ''' Control setup, the database read and the focus move happen only on the first display.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        'ログインしているか？
        If Session("Param") Is Nothing Then
            'ルートフォルダーにタイムアウトでリダイレクト
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            ' The session parameter object supplies the user id and every code and date value
            ' copied below.
            pm = Session("Param")
        End If
        ' In practice this runs only when pm was set, because the one-argument Response.Redirect
        ' ends the response after redirecting. The copies below depend on pm being assigned.
        guserid = pm.guserid

        ' The two code values are later zero-padded into TCD and HCD, and gﾈﾝﾄﾞ is formatted with
        ' "yyyyMMdd" for the notice and NENDO texts. Their types must therefore accept those
        ' ToString formats.
        gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        gﾈﾝｹﾞﾂ = pm.gﾈﾝｹﾞﾂ
        gﾈﾝﾄﾞ = pm.gﾈﾝﾄﾞ

        ' Copied unchanged; nothing later in this method reads these values.
        gdiv = pm.gdiv
        gmenu = pm.gmenu
        gikbn1 = pm.gikbn1
        gikbn2 = pm.gikbn2
        gikbn3 = pm.gikbn3
        gskbn1 = pm.gskbn1
        gskbn2 = pm.gskbn2
        gskbn3 = pm.gskbn3

        ' Builds a table of 44 entries, one for each two-digit code from "01" to "44" in order.
        ' This matches the 44 pairs of 選択 and 様式名 boxes set up below. Codes 01 to 05 name the five
        ' appended tables.
        YoshikiListDef.Add(New YoshikiDef("01", "様式第２－１号附表"))
        YoshikiListDef.Add(New YoshikiDef("02", "様式第２－２号附表"))
        YoshikiListDef.Add(New YoshikiDef("03", "様式第２－３号附表"))
        YoshikiListDef.Add(New YoshikiDef("04", "様式第２－４号附表"))
        YoshikiListDef.Add(New YoshikiDef("05", "様式第２－５号附表"))
        ' Codes 06 to 10 repeat the names of 01 to 05 in the same order, each with a space and 続き
        ' appended. The space is part of the string, and PreProcessCtlInfoDef below uses the same
        ' spelling.
        YoshikiListDef.Add(New YoshikiDef("06", "様式第２－１号附表 続き"))
        YoshikiListDef.Add(New YoshikiDef("07", "様式第２－２号附表 続き"))
        YoshikiListDef.Add(New YoshikiDef("08", "様式第２－３号附表 続き"))
        YoshikiListDef.Add(New YoshikiDef("09", "様式第２－４号附表 続き"))
        YoshikiListDef.Add(New YoshikiDef("10", "様式第２－５号附表 続き"))
        ' Code 11 gets an empty name, yet it still takes its place so that the codes stay
        ' consecutive.
        YoshikiListDef.Add(New YoshikiDef("11", String.Empty))
        ' Codes 12 to 16 are the five main forms without the appended-table suffix, and code 17 is
        ' the shorter name 様式第２.
        YoshikiListDef.Add(New YoshikiDef("12", "様式第２－１号"))
        YoshikiListDef.Add(New YoshikiDef("13", "様式第２－２号"))
        YoshikiListDef.Add(New YoshikiDef("14", "様式第２－３号"))
        YoshikiListDef.Add(New YoshikiDef("15", "様式第２－４号"))
        YoshikiListDef.Add(New YoshikiDef("16", "様式第２－５号"))
        YoshikiListDef.Add(New YoshikiDef("17", "様式第２"))
        ' Codes 18 to 22 and 24 to 44 all have empty names. Among the codes from 18 upward, only
        ' 23 is named.
        YoshikiListDef.Add(New YoshikiDef("18", String.Empty))
        YoshikiListDef.Add(New YoshikiDef("19", String.Empty))
        YoshikiListDef.Add(New YoshikiDef("20", String.Empty))
        YoshikiListDef.Add(New YoshikiDef("21", String.Empty))

        YoshikiListDef.Add(New YoshikiDef("22", String.Empty))

        YoshikiListDef.Add(New YoshikiDef("23", "様式第７"))
        YoshikiListDef.Add(New YoshikiDef("24", String.Empty))
        YoshikiListDef.Add(New YoshikiDef("25", String.Empty))
        YoshikiListDef.Add(New YoshikiDef("26", String.Empty))
        YoshikiListDef.Add(New YoshikiDef("27", String.Empty))
        YoshikiListDef.Add(New YoshikiDef("28", String.Empty))
        YoshikiListDef.Add(New YoshikiDef("29", String.Empty))
        YoshikiListDef.Add(New YoshikiDef("30", String.Empty))
        YoshikiListDef.Add(New YoshikiDef("31", String.Empty))
        YoshikiListDef.Add(New YoshikiDef("32", String.Empty))
        YoshikiListDef.Add(New YoshikiDef("33", String.Empty))
        YoshikiListDef.Add(New YoshikiDef("34", String.Empty))
        YoshikiListDef.Add(New YoshikiDef("35", String.Empty))
        YoshikiListDef.Add(New YoshikiDef("36", String.Empty))
        YoshikiListDef.Add(New YoshikiDef("37", String.Empty))
        YoshikiListDef.Add(New YoshikiDef("38", String.Empty))
        YoshikiListDef.Add(New YoshikiDef("39", String.Empty))
        YoshikiListDef.Add(New YoshikiDef("40", String.Empty))
        YoshikiListDef.Add(New YoshikiDef("41", String.Empty))
        YoshikiListDef.Add(New YoshikiDef("42", String.Empty))
        YoshikiListDef.Add(New YoshikiDef("43", String.Empty))
        YoshikiListDef.Add(New YoshikiDef("44", String.Empty))

        ' Restores the selection list kept from an earlier request. When the key is absent,
        ' CurrentSelList keeps whatever value it was declared with. The cast fails if the session
        ' holds a different type under this key.
        If Not Session(C_SESSIONKYE_SELECTEDLIST) Is Nothing Then
            CurrentSelList = CType(Session(C_SESSIONKYE_SELECTEDLIST), List(Of CurrentSelected))
        End If

        ' Pairs each form name with one or more identifier strings. The first argument reuses the
        ' exact form-name text from YoshikiListDef, including the full-width digits and dashes, so
        ' the two tables share one spelling. For example, 様式第２－１号附表 has nine entries, from 様式21HF1
        ' to 様式21HF43.
        PreProcessCtlInfoDef.Add(New PreProcessCtlInfo("様式第２－１号附表", "様式21HF1"))
        PreProcessCtlInfoDef.Add(New PreProcessCtlInfo("様式第２－１号附表", "様式21HF12"))
        PreProcessCtlInfoDef.Add(New PreProcessCtlInfo("様式第２－１号附表", "様式21HF13"))
        PreProcessCtlInfoDef.Add(New PreProcessCtlInfo("様式第２－１号附表", "様式21HF2"))
        PreProcessCtlInfoDef.Add(New PreProcessCtlInfo("様式第２－１号附表", "様式21HF3"))
        PreProcessCtlInfoDef.Add(New PreProcessCtlInfo("様式第２－１号附表", "様式21HF32"))
        PreProcessCtlInfoDef.Add(New PreProcessCtlInfo("様式第２－１号附表", "様式21HF4"))
        PreProcessCtlInfoDef.Add(New PreProcessCtlInfo("様式第２－１号附表", "様式21HF42"))
        PreProcessCtlInfoDef.Add(New PreProcessCtlInfo("様式第２－１号附表", "様式21HF43"))
        PreProcessCtlInfoDef.Add(New PreProcessCtlInfo("様式第２－２号附表", "様式22HF1"))
        PreProcessCtlInfoDef.Add(New PreProcessCtlInfo("様式第２－２号附表", "様式22HF12"))
        PreProcessCtlInfoDef.Add(New PreProcessCtlInfo("様式第２－２号附表", "様式22HF13"))
        PreProcessCtlInfoDef.Add(New PreProcessCtlInfo("様式第２－２号附表", "様式22HF2"))
        PreProcessCtlInfoDef.Add(New PreProcessCtlInfo("様式第２－２号附表", "様式22HF3"))
        PreProcessCtlInfoDef.Add(New PreProcessCtlInfo("様式第２－２号附表", "様式22HF32"))
        PreProcessCtlInfoDef.Add(New PreProcessCtlInfo("様式第２－２号附表", "様式22HF4"))
        PreProcessCtlInfoDef.Add(New PreProcessCtlInfo("様式第２－２号附表", "様式22HF42"))
        PreProcessCtlInfoDef.Add(New PreProcessCtlInfo("様式第２－２号附表", "様式22HF43"))
        PreProcessCtlInfoDef.Add(New PreProcessCtlInfo("様式第２－３号附表", "様式23HF01"))
        PreProcessCtlInfoDef.Add(New PreProcessCtlInfo("様式第２－３号附表", "様式23HF012"))
        PreProcessCtlInfoDef.Add(New PreProcessCtlInfo("様式第２－３号附表", "様式23HF02"))
        PreProcessCtlInfoDef.Add(New PreProcessCtlInfo("様式第２－３号附表", "様式23HF03"))
        PreProcessCtlInfoDef.Add(New PreProcessCtlInfo("様式第２－３号附表", "様式23HF04"))
        PreProcessCtlInfoDef.Add(New PreProcessCtlInfo("様式第２－３号附表", "様式23HF042"))
        PreProcessCtlInfoDef.Add(New PreProcessCtlInfo("様式第２－４号附表", "様式24HF01"))
        PreProcessCtlInfoDef.Add(New PreProcessCtlInfo("様式第２－４号附表", "様式24HF012"))
        PreProcessCtlInfoDef.Add(New PreProcessCtlInfo("様式第２－４号附表", "様式24HF013"))
        PreProcessCtlInfoDef.Add(New PreProcessCtlInfo("様式第２－４号附表", "様式24HF02"))
        PreProcessCtlInfoDef.Add(New PreProcessCtlInfo("様式第２－４号附表", "様式24HF03"))
        PreProcessCtlInfoDef.Add(New PreProcessCtlInfo("様式第２－４号附表", "様式24HF032"))
        PreProcessCtlInfoDef.Add(New PreProcessCtlInfo("様式第２－４号附表", "様式24HF04"))
        PreProcessCtlInfoDef.Add(New PreProcessCtlInfo("様式第２－４号附表", "様式24HF042"))
        PreProcessCtlInfoDef.Add(New PreProcessCtlInfo("様式第２－４号附表", "様式24HF043"))
        PreProcessCtlInfoDef.Add(New PreProcessCtlInfo("様式第２－５号附表", "様式24HF1"))
        PreProcessCtlInfoDef.Add(New PreProcessCtlInfo("様式第２－５号附表", "様式24HF2"))
        ' For the 2-1 to 2-4 continuation forms, the identifiers are the base form's identifiers
        ' with N appended, in the same order. For example, 様式21HF1 becomes 様式21HF1N. The 2-5
        ' continuation has a single entry.
        PreProcessCtlInfoDef.Add(New PreProcessCtlInfo("様式第２－１号附表 続き", "様式21HF1N"))
        PreProcessCtlInfoDef.Add(New PreProcessCtlInfo("様式第２－１号附表 続き", "様式21HF12N"))
        PreProcessCtlInfoDef.Add(New PreProcessCtlInfo("様式第２－１号附表 続き", "様式21HF13N"))
        PreProcessCtlInfoDef.Add(New PreProcessCtlInfo("様式第２－１号附表 続き", "様式21HF2N"))
        PreProcessCtlInfoDef.Add(New PreProcessCtlInfo("様式第２－１号附表 続き", "様式21HF3N"))
        PreProcessCtlInfoDef.Add(New PreProcessCtlInfo("様式第２－１号附表 続き", "様式21HF32N"))
        PreProcessCtlInfoDef.Add(New PreProcessCtlInfo("様式第２－１号附表 続き", "様式21HF4N"))
        PreProcessCtlInfoDef.Add(New PreProcessCtlInfo("様式第２－１号附表 続き", "様式21HF42N"))
        PreProcessCtlInfoDef.Add(New PreProcessCtlInfo("様式第２－１号附表 続き", "様式21HF43N"))
        PreProcessCtlInfoDef.Add(New PreProcessCtlInfo("様式第２－２号附表 続き", "様式22HF1N"))
        PreProcessCtlInfoDef.Add(New PreProcessCtlInfo("様式第２－２号附表 続き", "様式22HF12N"))
        PreProcessCtlInfoDef.Add(New PreProcessCtlInfo("様式第２－２号附表 続き", "様式22HF13N"))
        PreProcessCtlInfoDef.Add(New PreProcessCtlInfo("様式第２－２号附表 続き", "様式22HF2N"))
        PreProcessCtlInfoDef.Add(New PreProcessCtlInfo("様式第２－２号附表 続き", "様式22HF3N"))
        PreProcessCtlInfoDef.Add(New PreProcessCtlInfo("様式第２－２号附表 続き", "様式22HF32N"))
        PreProcessCtlInfoDef.Add(New PreProcessCtlInfo("様式第２－２号附表 続き", "様式22HF4N"))
        PreProcessCtlInfoDef.Add(New PreProcessCtlInfo("様式第２－２号附表 続き", "様式22HF42N"))
        PreProcessCtlInfoDef.Add(New PreProcessCtlInfo("様式第２－２号附表 続き", "様式22HF43N"))
        PreProcessCtlInfoDef.Add(New PreProcessCtlInfo("様式第２－３号附表 続き", "様式23HF01N"))
        PreProcessCtlInfoDef.Add(New PreProcessCtlInfo("様式第２－３号附表 続き", "様式23HF012N"))
        PreProcessCtlInfoDef.Add(New PreProcessCtlInfo("様式第２－３号附表 続き", "様式23HF02N"))
        PreProcessCtlInfoDef.Add(New PreProcessCtlInfo("様式第２－３号附表 続き", "様式23HF03N"))
        PreProcessCtlInfoDef.Add(New PreProcessCtlInfo("様式第２－３号附表 続き", "様式23HF04N"))
        PreProcessCtlInfoDef.Add(New PreProcessCtlInfo("様式第２－３号附表 続き", "様式23HF042N"))
        PreProcessCtlInfoDef.Add(New PreProcessCtlInfo("様式第２－４号附表 続き", "様式24HF01N"))
        PreProcessCtlInfoDef.Add(New PreProcessCtlInfo("様式第２－４号附表 続き", "様式24HF012N"))
        PreProcessCtlInfoDef.Add(New PreProcessCtlInfo("様式第２－４号附表 続き", "様式24HF013N"))
        PreProcessCtlInfoDef.Add(New PreProcessCtlInfo("様式第２－４号附表 続き", "様式24HF02N"))
        PreProcessCtlInfoDef.Add(New PreProcessCtlInfo("様式第２－４号附表 続き", "様式24HF03N"))
        PreProcessCtlInfoDef.Add(New PreProcessCtlInfo("様式第２－４号附表 続き", "様式24HF032N"))
        PreProcessCtlInfoDef.Add(New PreProcessCtlInfo("様式第２－４号附表 続き", "様式24HF04N"))
        PreProcessCtlInfoDef.Add(New PreProcessCtlInfo("様式第２－４号附表 続き", "様式24HF042N"))
        PreProcessCtlInfoDef.Add(New PreProcessCtlInfo("様式第２－４号附表 続き", "様式24HF043N"))
        PreProcessCtlInfoDef.Add(New PreProcessCtlInfo("様式第２－５号附表 続き", "様式24HF1N"))
        ' Each main form and each of 様式第２ and 様式第７ maps to exactly one identifier.
        PreProcessCtlInfoDef.Add(New PreProcessCtlInfo("様式第２－１号", "様式2H"))
        PreProcessCtlInfoDef.Add(New PreProcessCtlInfo("様式第２－２号", "様式22H"))
        PreProcessCtlInfoDef.Add(New PreProcessCtlInfo("様式第２－３号", "様式23H0"))
        PreProcessCtlInfoDef.Add(New PreProcessCtlInfo("様式第２－４号", "様式24H0"))
        PreProcessCtlInfoDef.Add(New PreProcessCtlInfo("様式第２－５号", "様式24H"))
        PreProcessCtlInfoDef.Add(New PreProcessCtlInfo("様式第２", "様式1H"))
        PreProcessCtlInfoDef.Add(New PreProcessCtlInfo("様式第７", "様式3H"))

        ' First display only. The notice text is built from the year gﾈﾝﾄﾞ: its "yyyyMMdd" string
        ' has spaces stripped before cm.GetWareki converts it. The cancel button gets a client
        ' confirm whose false answer stops the postback.
        If Not IsPostBack Then

            キャンセルボタン.OnClientClick = "return confirm('データの登録がされていません。よろしいですか？');"

            注意.Text = String.Format("※「附表」の選択は {0}年4月1日以前に市町村合併を行い、かつ不均一賦課を行っている保険者が対象となります。", cm.GetWareki(gﾈﾝﾄﾞ.ToString("yyyyMMdd").Replace(" ", "")))
            '合計への表示
            様式合計.Visible = False

            'Select数を通常は非表示に
            SEL1数.Visible = False
            ' The ten selection-count boxes start hidden on first display.
            SEL2数.Visible = False
            SEL3数.Visible = False
            SEL4数.Visible = False
            SEL5数.Visible = False
            SEL6数.Visible = False
            SEL7数.Visible = False
            SEL8数.Visible = False
            SEL9数.Visible = False
            SEL10数.Visible = False

            '新規画面用
            NENDO.ReadOnly = True
            ' NENDO, TNAME and HNAME, like the 44 選択 and 44 様式名 boxes below, are display-only.
            ' Their values come from the session and the database, not from typing.
            TNAME.ReadOnly = True
            HNAME.ReadOnly = True

            '選択の表示
            選択01.ReadOnly = True
            選択02.ReadOnly = True
            選択03.ReadOnly = True
            選択04.ReadOnly = True
            選択05.ReadOnly = True
            選択06.ReadOnly = True
            選択07.ReadOnly = True
            選択08.ReadOnly = True
            選択09.ReadOnly = True
            選択10.ReadOnly = True
            選択11.ReadOnly = True

            選択12.ReadOnly = True
            選択13.ReadOnly = True
            選択14.ReadOnly = True
            選択15.ReadOnly = True
            選択16.ReadOnly = True
            選択17.ReadOnly = True
            選択18.ReadOnly = True
            選択19.ReadOnly = True
            選択20.ReadOnly = True
            選択21.ReadOnly = True
            選択22.ReadOnly = True
            選択23.ReadOnly = True
            選択24.ReadOnly = True
            選択25.ReadOnly = True
            選択26.ReadOnly = True
            選択27.ReadOnly = True
            選択28.ReadOnly = True
            選択29.ReadOnly = True
            選択30.ReadOnly = True
            選択31.ReadOnly = True
            選択32.ReadOnly = True
            選択33.ReadOnly = True
            選択34.ReadOnly = True
            選択35.ReadOnly = True
            選択36.ReadOnly = True
            選択37.ReadOnly = True
            選択38.ReadOnly = True
            選択39.ReadOnly = True
            選択40.ReadOnly = True
            選択41.ReadOnly = True
            選択42.ReadOnly = True
            選択43.ReadOnly = True
            選択44.ReadOnly = True

            '様式名の表示
            様式名01.ReadOnly = True
            様式名02.ReadOnly = True
            様式名03.ReadOnly = True
            様式名04.ReadOnly = True
            様式名05.ReadOnly = True
            様式名06.ReadOnly = True
            様式名07.ReadOnly = True
            様式名08.ReadOnly = True
            様式名09.ReadOnly = True
            様式名10.ReadOnly = True
            様式名11.ReadOnly = True
            様式名12.ReadOnly = True
            様式名13.ReadOnly = True
            様式名14.ReadOnly = True
            様式名15.ReadOnly = True
            様式名16.ReadOnly = True
            様式名17.ReadOnly = True
            様式名18.ReadOnly = True
            様式名19.ReadOnly = True
            様式名20.ReadOnly = True
            様式名21.ReadOnly = True
            様式名22.ReadOnly = True
            様式名23.ReadOnly = True
            様式名24.ReadOnly = True
            様式名25.ReadOnly = True
            様式名26.ReadOnly = True
            様式名27.ReadOnly = True
            様式名28.ReadOnly = True
            様式名29.ReadOnly = True
            様式名30.ReadOnly = True
            様式名31.ReadOnly = True
            様式名32.ReadOnly = True
            様式名33.ReadOnly = True
            様式名34.ReadOnly = True
            様式名35.ReadOnly = True
            様式名36.ReadOnly = True
            様式名37.ReadOnly = True
            様式名38.ReadOnly = True
            様式名39.ReadOnly = True
            様式名40.ReadOnly = True
            様式名41.ReadOnly = True
            様式名42.ReadOnly = True
            様式名43.ReadOnly = True
            様式名44.ReadOnly = True

            '合計への表示
            最終様式.Visible = False

            様式合計.Attributes.Add("onfocus", "this.select();")

            ' Each onfocus handler selects the box's whole text when it gets focus. That holds for
            ' the read-only boxes too, so their content can be highlighted and copied.
            SEL1数.Attributes.Add("onfocus", "this.select();")
            SEL2数.Attributes.Add("onfocus", "this.select();")
            SEL3数.Attributes.Add("onfocus", "this.select();")
            SEL4数.Attributes.Add("onfocus", "this.select();")
            SEL5数.Attributes.Add("onfocus", "this.select();")
            SEL6数.Attributes.Add("onfocus", "this.select();")
            SEL7数.Attributes.Add("onfocus", "this.select();")
            SEL8数.Attributes.Add("onfocus", "this.select();")
            SEL9数.Attributes.Add("onfocus", "this.select();")
            SEL10数.Attributes.Add("onfocus", "this.select();")

            ' TCD and HCD are the only header boxes here that are not made read-only, so they are
            ' the likely targets of the focus search at the end of Page_Load.
            NENDO.Attributes.Add("onfocus", "this.select();")
            TCD.Attributes.Add("onfocus", "this.select();")
            TNAME.Attributes.Add("onfocus", "this.select();")
            HCD.Attributes.Add("onfocus", "this.select();")
            HNAME.Attributes.Add("onfocus", "this.select();")
            選択01.Attributes.Add("onfocus", "this.select();")
            様式名01.Attributes.Add("onfocus", "this.select();")
            選択12.Attributes.Add("onfocus", "this.select();")
            様式名12.Attributes.Add("onfocus", "this.select();")
            選択23.Attributes.Add("onfocus", "this.select();")
            様式名23.Attributes.Add("onfocus", "this.select();")
            選択34.Attributes.Add("onfocus", "this.select();")
            様式名34.Attributes.Add("onfocus", "this.select();")
            選択02.Attributes.Add("onfocus", "this.select();")
            様式名02.Attributes.Add("onfocus", "this.select();")
            選択13.Attributes.Add("onfocus", "this.select();")
            様式名13.Attributes.Add("onfocus", "this.select();")
            選択24.Attributes.Add("onfocus", "this.select();")
            様式名24.Attributes.Add("onfocus", "this.select();")
            選択35.Attributes.Add("onfocus", "this.select();")
            様式名35.Attributes.Add("onfocus", "this.select();")
            選択03.Attributes.Add("onfocus", "this.select();")
            様式名03.Attributes.Add("onfocus", "this.select();")
            選択14.Attributes.Add("onfocus", "this.select();")
            様式名14.Attributes.Add("onfocus", "this.select();")
            選択25.Attributes.Add("onfocus", "this.select();")
            様式名25.Attributes.Add("onfocus", "this.select();")
            選択36.Attributes.Add("onfocus", "this.select();")
            様式名36.Attributes.Add("onfocus", "this.select();")
            選択04.Attributes.Add("onfocus", "this.select();")
            様式名04.Attributes.Add("onfocus", "this.select();")
            選択15.Attributes.Add("onfocus", "this.select();")
            様式名15.Attributes.Add("onfocus", "this.select();")
            選択26.Attributes.Add("onfocus", "this.select();")
            様式名26.Attributes.Add("onfocus", "this.select();")
            選択37.Attributes.Add("onfocus", "this.select();")
            様式名37.Attributes.Add("onfocus", "this.select();")
            選択05.Attributes.Add("onfocus", "this.select();")
            様式名05.Attributes.Add("onfocus", "this.select();")
            選択16.Attributes.Add("onfocus", "this.select();")
            様式名16.Attributes.Add("onfocus", "this.select();")
            選択27.Attributes.Add("onfocus", "this.select();")
            様式名27.Attributes.Add("onfocus", "this.select();")
            選択38.Attributes.Add("onfocus", "this.select();")
            様式名38.Attributes.Add("onfocus", "this.select();")
            選択06.Attributes.Add("onfocus", "this.select();")
            様式名06.Attributes.Add("onfocus", "this.select();")
            選択17.Attributes.Add("onfocus", "this.select();")
            様式名17.Attributes.Add("onfocus", "this.select();")
            選択28.Attributes.Add("onfocus", "this.select();")
            様式名28.Attributes.Add("onfocus", "this.select();")
            選択39.Attributes.Add("onfocus", "this.select();")
            様式名39.Attributes.Add("onfocus", "this.select();")
            選択07.Attributes.Add("onfocus", "this.select();")
            様式名07.Attributes.Add("onfocus", "this.select();")
            選択18.Attributes.Add("onfocus", "this.select();")
            様式名18.Attributes.Add("onfocus", "this.select();")
            選択29.Attributes.Add("onfocus", "this.select();")
            様式名29.Attributes.Add("onfocus", "this.select();")
            選択40.Attributes.Add("onfocus", "this.select();")
            様式名40.Attributes.Add("onfocus", "this.select();")
            選択08.Attributes.Add("onfocus", "this.select();")
            様式名08.Attributes.Add("onfocus", "this.select();")
            選択19.Attributes.Add("onfocus", "this.select();")
            様式名19.Attributes.Add("onfocus", "this.select();")
            選択30.Attributes.Add("onfocus", "this.select();")
            様式名30.Attributes.Add("onfocus", "this.select();")
            選択41.Attributes.Add("onfocus", "this.select();")
            様式名41.Attributes.Add("onfocus", "this.select();")

            選択09.Attributes.Add("onfocus", "this.select();")
            様式名09.Attributes.Add("onfocus", "this.select();")
            選択20.Attributes.Add("onfocus", "this.select();")
            様式名20.Attributes.Add("onfocus", "this.select();")
            選択31.Attributes.Add("onfocus", "this.select();")
            様式名31.Attributes.Add("onfocus", "this.select();")
            選択42.Attributes.Add("onfocus", "this.select();")
            様式名42.Attributes.Add("onfocus", "this.select();")
            最終様式.Attributes.Add("onfocus", "this.select();")

            選択10.Attributes.Add("onfocus", "this.select();")
            様式名10.Attributes.Add("onfocus", "this.select();")
            選択21.Attributes.Add("onfocus", "this.select();")
            様式名21.Attributes.Add("onfocus", "this.select();")
            選択32.Attributes.Add("onfocus", "this.select();")
            様式名32.Attributes.Add("onfocus", "this.select();")
            選択43.Attributes.Add("onfocus", "this.select();")
            様式名43.Attributes.Add("onfocus", "this.select();")

            選択11.Attributes.Add("onfocus", "this.select();")
            様式名11.Attributes.Add("onfocus", "this.select();")
            選択22.Attributes.Add("onfocus", "this.select();")
            様式名22.Attributes.Add("onfocus", "this.select();")
            選択33.Attributes.Add("onfocus", "this.select();")
            様式名33.Attributes.Add("onfocus", "this.select();")
            選択44.Attributes.Add("onfocus", "this.select();")
            様式名44.Attributes.Add("onfocus", "this.select();")

            注意.Attributes.Add("onfocus", "this.select();")

            ' Zero-pads the codes for a numeric value: a prefecture value of 5 gives "05" and an
            ' insurer value of 7 gives "007". That padded text is also used in the lookups below.
            TCD.Text = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("00")
            HCD.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")
            ' The condition string is built by concatenation from the padded text, so a prefecture
            ' value of 5 yields "TCD = 05". The names are looked up only after TCD and HCD have
            ' been filled.
            TNAME.Text = cm.Refer("都道府県ﾏｽﾀ", "TNM", "TCD = " + TCD.Text, "")
            HNAME.Text = cm.Refer("保険者マスタ", "HNM", "HCD = " + HCD.Text, "")

            ' Unlike the notice text, no spaces are removed here before the date string reaches
            ' cm.GetWareki.
            NENDO.Text = String.Format("{0}年度", cm.GetWareki(gﾈﾝﾄﾞ.ToString("yyyyMMdd")))

            ' The Boolean result is not checked. If the read fails, the page still renders with
            ' the header values set above, and Data_Set has already shown its own message.
            Call Data_Set()

            ' Written back after Data_Set, so the restore on the next request finds the list under
            ' the same key.
            Session(C_SESSIONKYE_SELECTEDLIST) = CurrentSelList
            ' Searches only the page's direct children and their children, in control order.
            ' Textboxes nested more deeply are not considered.
            For Each ctl In Page.Controls
                For Each childctl In ctl.Controls
                    ' The type check is a full-name string comparison, so a subclass of TextBox
                    ' does not match. The nested If ensures that ReadOnly is only read on an
                    ' actual TextBox, since VB's And does not short-circuit.
                    If childctl.GetType().ToString() = "System.Web.UI.WebControls.TextBox" Then
                        If childctl.Visible = True And childctl.ReadOnly = False Then
                            childctl.Focus()
                            ' Exit For leaves only the inner loop. The outer loop then moves on to
                            ' the next top-level control.
                            Exit For
                        End If
                    End If
                Next
            Next
        End If
    End Sub


    ''' <summary>
    ''' Returns True when a record was shown, or when an initial record was inserted successfully.
    ''' It returns False when the insert fails or an exception occurs. One connection is opened
    ''' here, shared with Data_Insert, and closed in Finally whatever the outcome.
    ''' </summary>
    Private Function Data_Set() As Boolean

        Dim dbReader As OdbcDataReader = Nothing
        Dim strSQL As String = ""
        Dim dbKokuho As OdbcDbIf

        ' Created before the Try, so the Finally block can always call Disconnect on it.
        dbKokuho = New OdbcDbIf

        ' Stays False unless one of the two success paths below sets it.
        Dim sts As Boolean = False

        ' The query text comes from Sql_Select_Set, which builds it again after an insert so that
        ' the second read matches the new record.
        strSQL = Sql_Select_Set()

        Try
            '検索実行
            dbKokuho.Connect("kokuho", "kokuho", "kokuho", -1)
            ' Runs on the connection opened just above. The second argument is -1 here and also on
            ' the second query.
            dbReader = dbKokuho.ExecuteSql2(strSQL, -1)

            ' Only the first row is used; any further rows returned by the query are ignored.
            If dbReader.HasRows Then
                dbReader.Read()         '１レコード読込
                Gamen_Set(dbReader)     'DBの内容(dbReader!...)をGUIの内容(TextBox.Text...)に設定する
                ' Disposed before sts is set, so the reader is closed on this path before the
                ' Finally block disconnects.
                dbReader.Dispose()

                sts = True
            Else
                ' The empty reader is disposed before Data_Insert runs on the same connection, so
                ' the insert does not share the connection with an open reader.
                dbReader.Dispose()
                ' Data_Insert receives the open connection and reports success as a Boolean. Only
                ' on True is the record read again.
                If Data_Insert(dbKokuho) Then
                    strSQL = Sql_Select_Set()
                    dbReader = dbKokuho.ExecuteSql2(strSQL, -1)
                    ' If the new query still returns no rows, the screen stays as first set up,
                    ' but sts still becomes True.
                    If dbReader.HasRows Then
                        dbReader.Read()         '１レコード読込
                        Gamen_Set(dbReader)     'DBの内容(dbReader!...)をGUIの内容(TextBox.Text...)に設定する
                    End If

                    ' Disposed whether or not the re-read found a row.
                    dbReader.Dispose()

                    ' Set after the insert whether or not the re-read found a row, so True here
                    ' means the insert succeeded.
                    sts = True
                Else
                    ' The insert failed. sts stays False, and the message tells the user to return
                    ' to the menu.
                    JMsgBox(System.Reflection.MethodBase.GetCurrentMethod().Name, "初期データの追加に失敗しました。メニューに戻ってください。")
                End If

            End If

        Catch ex As Exception
            '例外が発生した時の処理
            Call LogWrite("基様選画", System.Reflection.MethodBase.GetCurrentMethod().Name, ex)
            ' The exception is logged with the page and method names, and its message is shown to
            ' the user. sts keeps its last value, so a failure after sts was set to True still
            ' returns True.
            Call JMsgBox("Data_Set", ex.Message)

        Finally
            '終了処理
            dbKokuho.Disconnect()
        End Try

        ' Page_Load calls this through Call and discards the result.
        Return sts

    End Function

End Class
