' Validates the entered data for this page and builds the query that loads it. Data_Check first
' clears every error label. It then passes the page's year, month, prefecture number, insurer
' number and gdiv to a ClsCheck helper, runs the helper's preparation calls in a fixed order, and
' asks Exist about each check code. Each code that matches marks its label "ERR", and the first
' matching input box receives focus. Finally it puts pm in the session and opens the error print
' page. Sql_Select_Set builds a SELECT over three joined tables, filtered by the same year,
' prefecture and insurer fields that Data_Check hands to the helper.
Imports Microsoft.VisualBasic
Imports System.Web.UI.WebControls
Partial Public Class 基024F4画
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' エラーチェック
    ''' </summary>
    Private Function Data_Check() As Boolean
        ' Result of the method: set to True only after the print window has been opened, and left
        ' False when an exception is caught.
        Dim flag As Boolean = False
        ' The helper is opened here and closed in the Finally block, so it is released whether the
        ' checks finish or throw.
        Dim ck As New ClsCheck
        ck.Open()
        ' The key values are copied to the helper before any of its check calls below run, because
        ' those calls are made without arguments for year, prefecture or insurer.
        ck.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        ck.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        ck.gﾈﾝｹﾞﾂ = gﾈﾝｹﾞﾂ
        ck.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
        ck.gdiv = gdiv

        Dim fous As TextBox = Nothing ' 初期フォーカス
        Try
            '赤塗・エラーメッセージクリア
            K091MK.Text = ""
            ' Every label that the Exist checks below can set is blanked first. Without this, an
            ' "ERR" marker from an earlier postback would stay visible after the user corrects the
            ' field.
            K091AMK.Text = ""
            K091BMK.Text = ""
            K091CMK.Text = ""
            K092MK.Text = ""
            K092AMK.Text = ""
            K092BMK.Text = ""
            K092CMK.Text = ""
            K094MK.Text = ""
            K094AMK.Text = ""
            K094BMK.Text = ""
            K094CMK.Text = ""
            K095MK.Text = ""
            K095AMK.Text = ""
            K095BMK.Text = ""
            K095CMK.Text = ""
            K097MK.Text = ""
            K097AMK.Text = ""
            K097BMK.Text = ""
            K097CMK.Text = ""
            K098MK.Text = ""
            K098AMK.Text = ""
            K098BMK.Text = ""
            K098CMK.Text = ""
            K112MK.Text = ""
            K112AMK.Text = ""
            K112BMK.Text = ""
            K112CMK.Text = ""
            K115MK.Text = ""
            K115AMK.Text = ""
            K115BMK.Text = ""
            K115CMK.Text = ""
            K118MK.Text = ""
            K118AMK.Text = ""
            K118BMK.Text = ""
            K118CMK.Text = ""
            K172MK.Text = ""
            K172AMK.Text = ""
            K172BMK.Text = ""
            K172CMK.Text = ""
            K175MK.Text = ""
            K175AMK.Text = ""
            K175BMK.Text = ""
            K175CMK.Text = ""
            K178MK.Text = ""
            K178AMK.Text = ""
            K178BMK.Text = ""
            K178CMK.Text = ""
            K211MK.Text = ""
            K211AMK.Text = ""
            K211BMK.Text = ""
            K211CMK.Text = ""
            K212MK.Text = ""
            K212AMK.Text = ""
            K212BMK.Text = ""
            K212CMK.Text = ""
            K213MK.Text = ""
            K213AMK.Text = ""
            K213BMK.Text = ""
            K213CMK.Text = ""

            'エラー作成前にエラーデータ削除
            fous = Nothing
            ck.ERRW削()

            'チェック用フラグ初期化
            ck.基024F4CHK3(0)
            ' These preparation calls and ERR作(50) all run before any Exist query, so the queries
            ' see the state those steps leave. Moving an Exist line above them would query before
            ' that preparation.
            ck.基024F4CHK4(0)
            ck.基024F4CHK5(0)
            ck.基024F4CHK6(0)
            ck.基024F4CHK7(0)

            ck.ERR作(50)

            '②　負担対象額の各表の対応項目が全て入力されているか----------------開始
            If ck.Exist(1, "K1F4127", "CHERR", "ERRCD", "正誤='×' ") Then K091MK.Text = "ERR" : If fous Is Nothing Then fous = H09101
            If ck.Exist(1, "K1F4129", "CHERR", "ERRCD", "正誤='×' ") Then K091AMK.Text = "ERR" : If fous Is Nothing Then fous = H09102
            If ck.Exist(1, "K1F4131", "CHERR", "ERRCD", "正誤='×' ") Then K091BMK.Text = "ERR" : If fous Is Nothing Then fous = H09103
            If ck.Exist(1, "K1F4133", "CHERR", "ERRCD", "正誤='×' ") Then K091CMK.Text = "ERR" : If fous Is Nothing Then fous = H09104

            ' Within this block the checks alternate between the 092, 112 and 172 rows for each
            ' column suffix, so focus follows that order rather than the order in which the labels
            ' were cleared. For example, if K1F4141 and K1F4277 both match, K092MK and K172MK both
            ' show "ERR", but focus goes to H09201 because its line runs first.
            If ck.Exist(1, "K1F4141", "CHERR", "ERRCD", "正誤='×' ") Then K092MK.Text = "ERR" : If fous Is Nothing Then fous = H09201
            If ck.Exist(1, "K1F4142", "CHERR", "ERRCD", "正誤='×' ") Then K112MK.Text = "ERR" : If fous Is Nothing Then fous = H11201
            If ck.Exist(1, "K1F4277", "CHERR", "ERRCD", "正誤='×' ") Then K172MK.Text = "ERR" : If fous Is Nothing Then fous = H17201
            If ck.Exist(1, "K1F4145", "CHERR", "ERRCD", "正誤='×' ") Then K092AMK.Text = "ERR" : If fous Is Nothing Then fous = H09202
            If ck.Exist(1, "K1F4146", "CHERR", "ERRCD", "正誤='×' ") Then K112AMK.Text = "ERR" : If fous Is Nothing Then fous = H11202
            If ck.Exist(1, "K1F4279", "CHERR", "ERRCD", "正誤='×' ") Then K172AMK.Text = "ERR" : If fous Is Nothing Then fous = H17202
            If ck.Exist(1, "K1F4149", "CHERR", "ERRCD", "正誤='×' ") Then K092BMK.Text = "ERR" : If fous Is Nothing Then fous = H09203
            If ck.Exist(1, "K1F4150", "CHERR", "ERRCD", "正誤='×' ") Then K112BMK.Text = "ERR" : If fous Is Nothing Then fous = H11203
            If ck.Exist(1, "K1F4281", "CHERR", "ERRCD", "正誤='×' ") Then K172BMK.Text = "ERR" : If fous Is Nothing Then fous = H17203
            If ck.Exist(1, "K1F4153", "CHERR", "ERRCD", "正誤='×' ") Then K092CMK.Text = "ERR" : If fous Is Nothing Then fous = H09204
            If ck.Exist(1, "K1F4154", "CHERR", "ERRCD", "正誤='×' ") Then K112CMK.Text = "ERR" : If fous Is Nothing Then fous = H11204
            If ck.Exist(1, "K1F4283", "CHERR", "ERRCD", "正誤='×' ") Then K172CMK.Text = "ERR" : If fous Is Nothing Then fous = H17204

            ' Each code is paired with one label and one input box that share the same row number
            ' and column letter. Changing which code maps to which label here also changes which
            ' box receives focus.
            If ck.Exist(1, "K1F4169", "CHERR", "ERRCD", "正誤='×' ") Then K094MK.Text = "ERR" : If fous Is Nothing Then fous = H09401
            If ck.Exist(1, "K1F4171", "CHERR", "ERRCD", "正誤='×' ") Then K094AMK.Text = "ERR" : If fous Is Nothing Then fous = H09402
            If ck.Exist(1, "K1F4173", "CHERR", "ERRCD", "正誤='×' ") Then K094BMK.Text = "ERR" : If fous Is Nothing Then fous = H09403
            If ck.Exist(1, "K1F4175", "CHERR", "ERRCD", "正誤='×' ") Then K094CMK.Text = "ERR" : If fous Is Nothing Then fous = H09404

            ' This block uses the same alternating order as the 092/112/172 block, cycling through
            ' the 095, 115 and 175 rows for each column suffix.
            If ck.Exist(1, "K1F4183", "CHERR", "ERRCD", "正誤='×' ") Then K095MK.Text = "ERR" : If fous Is Nothing Then fous = H09501
            If ck.Exist(1, "K1F4184", "CHERR", "ERRCD", "正誤='×' ") Then K115MK.Text = "ERR" : If fous Is Nothing Then fous = H11501
            If ck.Exist(1, "K1F4285", "CHERR", "ERRCD", "正誤='×' ") Then K175MK.Text = "ERR" : If fous Is Nothing Then fous = H17501
            If ck.Exist(1, "K1F4187", "CHERR", "ERRCD", "正誤='×' ") Then K095AMK.Text = "ERR" : If fous Is Nothing Then fous = H09502
            If ck.Exist(1, "K1F4188", "CHERR", "ERRCD", "正誤='×' ") Then K115AMK.Text = "ERR" : If fous Is Nothing Then fous = H11502
            If ck.Exist(1, "K1F4287", "CHERR", "ERRCD", "正誤='×' ") Then K175AMK.Text = "ERR" : If fous Is Nothing Then fous = H17502
            If ck.Exist(1, "K1F4191", "CHERR", "ERRCD", "正誤='×' ") Then K095BMK.Text = "ERR" : If fous Is Nothing Then fous = H09503
            If ck.Exist(1, "K1F4192", "CHERR", "ERRCD", "正誤='×' ") Then K115BMK.Text = "ERR" : If fous Is Nothing Then fous = H11503
            If ck.Exist(1, "K1F4289", "CHERR", "ERRCD", "正誤='×' ") Then K175BMK.Text = "ERR" : If fous Is Nothing Then fous = H17503
            If ck.Exist(1, "K1F4195", "CHERR", "ERRCD", "正誤='×' ") Then K095CMK.Text = "ERR" : If fous Is Nothing Then fous = H09504
            If ck.Exist(1, "K1F4196", "CHERR", "ERRCD", "正誤='×' ") Then K115CMK.Text = "ERR" : If fous Is Nothing Then fous = H11504
            If ck.Exist(1, "K1F4291", "CHERR", "ERRCD", "正誤='×' ") Then K175CMK.Text = "ERR" : If fous Is Nothing Then fous = H17504

            If ck.Exist(1, "K1F4211", "CHERR", "ERRCD", "正誤='×' ") Then K097MK.Text = "ERR" : If fous Is Nothing Then fous = H09701
            If ck.Exist(1, "K1F4213", "CHERR", "ERRCD", "正誤='×' ") Then K097AMK.Text = "ERR" : If fous Is Nothing Then fous = H09702
            If ck.Exist(1, "K1F4215", "CHERR", "ERRCD", "正誤='×' ") Then K097BMK.Text = "ERR" : If fous Is Nothing Then fous = H09703
            If ck.Exist(1, "K1F4217", "CHERR", "ERRCD", "正誤='×' ") Then K097CMK.Text = "ERR" : If fous Is Nothing Then fous = H09704
            If ck.Exist(1, "K1F4225", "CHERR", "ERRCD", "正誤='×' ") Then K098MK.Text = "ERR" : If fous Is Nothing Then fous = H09801
            If ck.Exist(1, "K1F4226", "CHERR", "ERRCD", "正誤='×' ") Then K118MK.Text = "ERR" : If fous Is Nothing Then fous = H11801
            If ck.Exist(1, "K1F4293", "CHERR", "ERRCD", "正誤='×' ") Then K178MK.Text = "ERR" : If fous Is Nothing Then fous = H17801
            If ck.Exist(1, "K1F4229", "CHERR", "ERRCD", "正誤='×' ") Then K098AMK.Text = "ERR" : If fous Is Nothing Then fous = H09802
            If ck.Exist(1, "K1F4230", "CHERR", "ERRCD", "正誤='×' ") Then K118AMK.Text = "ERR" : If fous Is Nothing Then fous = H11802
            If ck.Exist(1, "K1F4295", "CHERR", "ERRCD", "正誤='×' ") Then K178AMK.Text = "ERR" : If fous Is Nothing Then fous = H17802
            If ck.Exist(1, "K1F4233", "CHERR", "ERRCD", "正誤='×' ") Then K098BMK.Text = "ERR" : If fous Is Nothing Then fous = H09803
            If ck.Exist(1, "K1F4234", "CHERR", "ERRCD", "正誤='×' ") Then K118BMK.Text = "ERR" : If fous Is Nothing Then fous = H11803
            If ck.Exist(1, "K1F4297", "CHERR", "ERRCD", "正誤='×' ") Then K178BMK.Text = "ERR" : If fous Is Nothing Then fous = H17803
            If ck.Exist(1, "K1F4237", "CHERR", "ERRCD", "正誤='×' ") Then K098CMK.Text = "ERR" : If fous Is Nothing Then fous = H09804
            If ck.Exist(1, "K1F4238", "CHERR", "ERRCD", "正誤='×' ") Then K118CMK.Text = "ERR" : If fous Is Nothing Then fous = H11804
            If ck.Exist(1, "K1F4299", "CHERR", "ERRCD", "正誤='×' ") Then K178CMK.Text = "ERR" : If fous Is Nothing Then fous = H17804

            ' These checks use K4F4 codes instead of K1F4 codes, but Exist is called with the same
            ' remaining arguments. A match marks the 211 to 213 labels and can move focus to the
            ' H211 to H213 boxes.
            If ck.Exist(1, "K4F4001", "CHERR", "ERRCD", "正誤='×' ") Then K211MK.Text = "ERR" : If fous Is Nothing Then fous = H21101
            If ck.Exist(1, "K4F4002", "CHERR", "ERRCD", "正誤='×' ") Then K211AMK.Text = "ERR" : If fous Is Nothing Then fous = H21102
            If ck.Exist(1, "K4F4003", "CHERR", "ERRCD", "正誤='×' ") Then K211BMK.Text = "ERR" : If fous Is Nothing Then fous = H21103
            If ck.Exist(1, "K4F4004", "CHERR", "ERRCD", "正誤='×' ") Then K211CMK.Text = "ERR" : If fous Is Nothing Then fous = H21104

            If ck.Exist(1, "K4F4005", "CHERR", "ERRCD", "正誤='×' ") Then K212MK.Text = "ERR" : If fous Is Nothing Then fous = H21201
            If ck.Exist(1, "K4F4006", "CHERR", "ERRCD", "正誤='×' ") Then K212AMK.Text = "ERR" : If fous Is Nothing Then fous = H21202
            If ck.Exist(1, "K4F4007", "CHERR", "ERRCD", "正誤='×' ") Then K212BMK.Text = "ERR" : If fous Is Nothing Then fous = H21203
            If ck.Exist(1, "K4F4008", "CHERR", "ERRCD", "正誤='×' ") Then K212CMK.Text = "ERR" : If fous Is Nothing Then fous = H21204

            If ck.Exist(1, "K4F4009", "CHERR", "ERRCD", "正誤='×' ") Then K213MK.Text = "ERR" : If fous Is Nothing Then fous = H21301
            If ck.Exist(1, "K4F4010", "CHERR", "ERRCD", "正誤='×' ") Then K213AMK.Text = "ERR" : If fous Is Nothing Then fous = H21302
            If ck.Exist(1, "K4F4011", "CHERR", "ERRCD", "正誤='×' ") Then K213BMK.Text = "ERR" : If fous Is Nothing Then fous = H21303
            If ck.Exist(1, "K4F4012", "CHERR", "ERRCD", "正誤='×' ") Then K213CMK.Text = "ERR" : If fous Is Nothing Then fous = H21304

            ' Focus is set only when at least one check matched. When none matched, fous is still
            ' Nothing and the focus stays where it was.
            If fous IsNot Nothing Then fous.Focus()


            ' gskbn1 is set on pm before pm is stored under the "Param" session key, so the
            ' session holds the updated value when the print page is requested with P=ERR1. The
            ' print window opens on every run that reaches this point, even when no label was
            ' marked "ERR".
            pm.gskbn1 = "K"
            Session("Param") = pm
            Window_Open("KPRINT.aspx?P=ERR1", "エラー印刷")

            ' The GoTo leaves the Try block, and Visual Basic runs the Finally block first, so
            ' ck.Close happens before the return. The flag means the check run completed. It does
            ' not mean the data passed, because it is True even when labels were marked.
            flag = True : GoTo Data_Check_Exit

        Catch ex As Exception
            ' Any exception from the helper or from the controls is reported in a message box
            ' named after this method. flag stays False and the print window is not opened.
            JMsgBox("Data_Check", ex.Message)
        Finally
            ' Runs on the normal path, on the GoTo path and after the Catch, so the helper opened
            ' before the Try is always closed once the Try has been entered.
            ck.Close()
        End Try
Data_Check_Exit:
        ' Both the normal GoTo path and the path after the Catch end here, returning True or False
        ' as described above.
        Return flag
    End Function
    '----------------------------------------------------------------------
    ' Function    : Function Sql_Select_Set() As String
    ' Description : SELECT句の設定
    '----------------------------------------------------------------------
    Private Function Sql_Select_Set() As String
        Dim buf As String = ""
        ' The query is assembled by string concatenation and returned without being executed. The
        ' caller must run it and read the columns by their aliases.
        buf = "select "
        ' Every column is aliased with its table prefix, for example tb1.H09201 becomes
        ' tb1_H09201. Columns that exist in more than one table, such as UPDCHK, then get distinct
        ' names in the result (tb1_UPDCHK, tb2_UPDCHK, tb3_UPDCHK) instead of colliding.
        buf += " tb1.年度 as tb1_年度"
        buf += ",tb1.都道府県番号 as tb1_都道府県番号"
        buf += ",tb1.保険者番号 as tb1_保険者番号"
        buf += ",tb1.H09201 as tb1_H09201"
        buf += ",tb1.H09501 as tb1_H09501"
        buf += ",tb1.H09801 as tb1_H09801"
        buf += ",tb1.H09101 as tb1_H09101"
        buf += ",tb1.H21101 as tb1_H21101"
        buf += ",tb1.H09301 as tb1_H09301"
        buf += ",tb1.H09401 as tb1_H09401"
        buf += ",tb1.H21201 as tb1_H21201"
        buf += ",tb1.H09601 as tb1_H09601"
        buf += ",tb1.H09701 as tb1_H09701"
        buf += ",tb1.H21301 as tb1_H21301"
        buf += ",tb1.H09901 as tb1_H09901"
        buf += ",tb1.H10001 as tb1_H10001"
        buf += ",tb1.H01001 as tb1_H01001"
        buf += ",tb1.H09202 as tb1_H09202"
        buf += ",tb1.H09502 as tb1_H09502"
        buf += ",tb1.H09802 as tb1_H09802"
        buf += ",tb1.H09102 as tb1_H09102"
        buf += ",tb1.H21102 as tb1_H21102"
        buf += ",tb1.H09302 as tb1_H09302"
        buf += ",tb1.H09402 as tb1_H09402"
        buf += ",tb1.H21202 as tb1_H21202"
        buf += ",tb1.H09602 as tb1_H09602"
        buf += ",tb1.H09702 as tb1_H09702"
        buf += ",tb1.H21302 as tb1_H21302"
        buf += ",tb1.H09902 as tb1_H09902"
        buf += ",tb1.H10002 as tb1_H10002"
        buf += ",tb1.H01002 as tb1_H01002"
        buf += ",tb1.H09203 as tb1_H09203"
        buf += ",tb1.H09503 as tb1_H09503"
        buf += ",tb1.H09803 as tb1_H09803"
        buf += ",tb1.H09103 as tb1_H09103"
        buf += ",tb1.H21103 as tb1_H21103"
        buf += ",tb1.H09303 as tb1_H09303"
        buf += ",tb1.H09403 as tb1_H09403"
        buf += ",tb1.H21203 as tb1_H21203"
        buf += ",tb1.H09603 as tb1_H09603"
        buf += ",tb1.H09703 as tb1_H09703"
        buf += ",tb1.H21303 as tb1_H21303"
        buf += ",tb1.H09903 as tb1_H09903"
        buf += ",tb1.H10003 as tb1_H10003"
        buf += ",tb1.H01003 as tb1_H01003"
        buf += ",tb1.H09204 as tb1_H09204"
        buf += ",tb1.H09504 as tb1_H09504"
        buf += ",tb1.H09804 as tb1_H09804"
        buf += ",tb1.H09104 as tb1_H09104"
        buf += ",tb1.H21104 as tb1_H21104"
        buf += ",tb1.H09304 as tb1_H09304"
        buf += ",tb1.H09404 as tb1_H09404"
        buf += ",tb1.H21204 as tb1_H21204"
        buf += ",tb1.H09604 as tb1_H09604"
        buf += ",tb1.H09704 as tb1_H09704"
        buf += ",tb1.H21304 as tb1_H21304"
        buf += ",tb1.H09904 as tb1_H09904"
        buf += ",tb1.H10004 as tb1_H10004"
        buf += ",tb1.H01004 as tb1_H01004"
        buf += ",tb1.H092I as tb1_H092I"
        buf += ",tb1.H095I as tb1_H095I"
        buf += ",tb1.H098I as tb1_H098I"
        buf += ",tb1.H091I as tb1_H091I"
        buf += ",tb1.H211I as tb1_H211I"
        buf += ",tb1.H093I as tb1_H093I"
        buf += ",tb1.H094I as tb1_H094I"
        buf += ",tb1.H212I as tb1_H212I"
        buf += ",tb1.H096I as tb1_H096I"
        buf += ",tb1.H097I as tb1_H097I"
        buf += ",tb1.H213I as tb1_H213I"
        buf += ",tb1.H099I as tb1_H099I"
        buf += ",tb1.H100I as tb1_H100I"
        buf += ",tb1.省令8条 as tb1_省令8条"
        ' The tb2 columns come from 様式24HF042. They include the 112, 115 and 118 rows whose input
        ' boxes H11201 to H11804 are checked in Data_Check.
        buf += ",tb2.H11201 as tb2_H11201"
        buf += ",tb2.H11501 as tb2_H11501"
        buf += ",tb2.H11801 as tb2_H11801"
        buf += ",tb2.H13201 as tb2_H13201"
        buf += ",tb2.H13501 as tb2_H13501"
        buf += ",tb2.H13801 as tb2_H13801"
        buf += ",tb2.H13101 as tb2_H13101"
        buf += ",tb2.H22101 as tb2_H22101"
        buf += ",tb2.H13301 as tb2_H13301"
        buf += ",tb2.H13401 as tb2_H13401"
        buf += ",tb2.H22201 as tb2_H22201"
        buf += ",tb2.H13601 as tb2_H13601"
        buf += ",tb2.H13701 as tb2_H13701"
        buf += ",tb2.H22301 as tb2_H22301"
        buf += ",tb2.H13901 as tb2_H13901"
        buf += ",tb2.H14001 as tb2_H14001"
        buf += ",tb2.H15201 as tb2_H15201"
        buf += ",tb2.H15501 as tb2_H15501"
        buf += ",tb2.H15801 as tb2_H15801"
        buf += ",tb2.H11202 as tb2_H11202"
        buf += ",tb2.H11502 as tb2_H11502"
        buf += ",tb2.H11802 as tb2_H11802"
        buf += ",tb2.H13202 as tb2_H13202"
        buf += ",tb2.H13502 as tb2_H13502"
        buf += ",tb2.H13802 as tb2_H13802"
        buf += ",tb2.H13102 as tb2_H13102"
        buf += ",tb2.H22102 as tb2_H22102"
        buf += ",tb2.H13302 as tb2_H13302"
        buf += ",tb2.H13402 as tb2_H13402"
        buf += ",tb2.H22202 as tb2_H22202"
        buf += ",tb2.H13602 as tb2_H13602"
        buf += ",tb2.H13702 as tb2_H13702"
        buf += ",tb2.H22302 as tb2_H22302"
        buf += ",tb2.H13902 as tb2_H13902"
        buf += ",tb2.H14002 as tb2_H14002"
        buf += ",tb2.H15202 as tb2_H15202"
        buf += ",tb2.H15502 as tb2_H15502"
        buf += ",tb2.H15802 as tb2_H15802"
        buf += ",tb2.H11203 as tb2_H11203"
        buf += ",tb2.H11503 as tb2_H11503"
        buf += ",tb2.H11803 as tb2_H11803"
        buf += ",tb2.H13203 as tb2_H13203"
        buf += ",tb2.H13503 as tb2_H13503"
        buf += ",tb2.H13803 as tb2_H13803"
        buf += ",tb2.H13103 as tb2_H13103"
        buf += ",tb2.H22103 as tb2_H22103"
        buf += ",tb2.H13303 as tb2_H13303"
        buf += ",tb2.H13403 as tb2_H13403"
        buf += ",tb2.H22203 as tb2_H22203"
        buf += ",tb2.H13603 as tb2_H13603"
        buf += ",tb2.H13703 as tb2_H13703"
        buf += ",tb2.H22303 as tb2_H22303"
        buf += ",tb2.H13903 as tb2_H13903"
        buf += ",tb2.H14003 as tb2_H14003"
        buf += ",tb2.H15203 as tb2_H15203"
        buf += ",tb2.H15503 as tb2_H15503"
        buf += ",tb2.H15803 as tb2_H15803"
        buf += ",tb2.H11204 as tb2_H11204"
        buf += ",tb2.H11504 as tb2_H11504"
        buf += ",tb2.H11804 as tb2_H11804"
        buf += ",tb2.H13204 as tb2_H13204"
        buf += ",tb2.H13504 as tb2_H13504"
        buf += ",tb2.H13804 as tb2_H13804"
        buf += ",tb2.H13104 as tb2_H13104"
        buf += ",tb2.H22104 as tb2_H22104"
        buf += ",tb2.H13304 as tb2_H13304"
        buf += ",tb2.H13404 as tb2_H13404"
        buf += ",tb2.H22204 as tb2_H22204"
        buf += ",tb2.H13604 as tb2_H13604"
        buf += ",tb2.H13704 as tb2_H13704"
        buf += ",tb2.H22304 as tb2_H22304"
        buf += ",tb2.H13904 as tb2_H13904"
        buf += ",tb2.H14004 as tb2_H14004"
        buf += ",tb2.H15204 as tb2_H15204"
        buf += ",tb2.H15504 as tb2_H15504"
        buf += ",tb2.H15804 as tb2_H15804"
        buf += ",tb2.H112I as tb2_H112I"
        buf += ",tb2.H115I as tb2_H115I"
        buf += ",tb2.H118I as tb2_H118I"
        buf += ",tb2.H135I as tb2_H135I"
        buf += ",tb2.H132I as tb2_H132I"
        buf += ",tb2.H138I as tb2_H138I"
        buf += ",tb2.H131I as tb2_H131I"
        buf += ",tb2.H221I as tb2_H221I"
        buf += ",tb2.H133I as tb2_H133I"
        buf += ",tb2.H134I as tb2_H134I"
        buf += ",tb2.H222I as tb2_H222I"
        buf += ",tb2.H136I as tb2_H136I"
        buf += ",tb2.H137I as tb2_H137I"
        buf += ",tb2.H223I as tb2_H223I"
        buf += ",tb2.H139I as tb2_H139I"
        buf += ",tb2.H140I as tb2_H140I"
        buf += ",tb2.H152I as tb2_H152I"
        buf += ",tb2.H155I as tb2_H155I"
        buf += ",tb2.H158I as tb2_H158I"
        ' The tb3 columns come from 様式24HF043. They cover the 172, 175 and 178 rows checked in
        ' Data_Check, plus the 192, 195 and 198 rows.
        buf += ",tb3.H17201 as tb3_H17201"
        buf += ",tb3.H17501 as tb3_H17501"
        buf += ",tb3.H17801 as tb3_H17801"
        buf += ",tb3.H19201 as tb3_H19201"
        buf += ",tb3.H19501 as tb3_H19501"
        buf += ",tb3.H19801 as tb3_H19801"
        buf += ",tb3.H17202 as tb3_H17202"
        buf += ",tb3.H17502 as tb3_H17502"
        buf += ",tb3.H17802 as tb3_H17802"
        buf += ",tb3.H19202 as tb3_H19202"
        buf += ",tb3.H19502 as tb3_H19502"
        buf += ",tb3.H19802 as tb3_H19802"
        buf += ",tb3.H17203 as tb3_H17203"
        buf += ",tb3.H17503 as tb3_H17503"
        buf += ",tb3.H17803 as tb3_H17803"
        buf += ",tb3.H19203 as tb3_H19203"
        buf += ",tb3.H19503 as tb3_H19503"
        buf += ",tb3.H19803 as tb3_H19803"
        buf += ",tb3.H17204 as tb3_H17204"
        buf += ",tb3.H17504 as tb3_H17504"
        buf += ",tb3.H17804 as tb3_H17804"
        buf += ",tb3.H19204 as tb3_H19204"
        buf += ",tb3.H19504 as tb3_H19504"
        buf += ",tb3.H19804 as tb3_H19804"
        buf += ",tb3.H172I as tb3_H172I"
        buf += ",tb3.H175I as tb3_H175I"
        buf += ",tb3.H178I as tb3_H178I"
        buf += ",tb3.H192I as tb3_H192I"
        buf += ",tb3.H195I as tb3_H195I"
        buf += ",tb3.H198I as tb3_H198I"
        ' One UPDCHK value is read from each of the three tables, so each table's row carries its
        ' own value in the result.
        buf += ",tb1.UPDCHK as tb1_UPDCHK"
        buf += ",tb2.UPDCHK as tb2_UPDCHK"
        buf += ",tb3.UPDCHK as tb3_UPDCHK"
        ' tb1 is the driving table, and the WHERE clause below filters only on tb1's key columns.
        buf += " from 様式24HF04 as tb1"
        ' Both joins match on all three key columns: year, prefecture number and insurer number.
        ' Because they are inner joins, no row is returned unless all three tables hold a row for
        ' the key. A missing row in 様式24HF042 or 様式24HF043 yields an empty result, even when
        ' 様式24HF04 has data.
        buf += " inner join 様式24HF042 as tb2 on tb1.年度 =  tb2.年度 and tb1.都道府県番号 =  tb2.都道府県番号 and tb1.保険者番号 =  tb2.保険者番号"
        buf += " inner join 様式24HF043 as tb3 on tb1.年度 =  tb3.年度 and tb1.都道府県番号 =  tb3.都道府県番号 and tb1.保険者番号 =  tb3.保険者番号"
        ' The year is wrapped in single quotes as a string literal, while the prefecture and
        ' insurer numbers below are inserted unquoted through ToString, so they form numeric
        ' literals. For example, a prefecture number of 13 and an insurer number of 1234 produce
        ' "and tb1.都道府県番号 = 13" and "and tb1.保険者番号 = 1234".
        buf += "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "'"
        ' These fields are read when the method runs, so they must already hold the current
        ' selection. They are the same fields Data_Check copies to the helper.
        buf += "   and   tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString
        buf += "   and   tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString
        ' The statement ends with a semicolon, and nothing is appended after it by this method.
        buf += ";"
        Return buf
    End Function
End Class
