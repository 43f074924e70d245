' Validates the form's entry fields and builds the query that loads its data, for one year,
' prefecture number and insurer number held in the page fields gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ and
' gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, which both methods read. Data_Check copies those keys (plus gﾈﾝｹﾞﾂ and gdiv) into
' a ClsCheck instance and runs its check routines. It then marks every input whose code
' clsCHK.Exist reports with "ERR", focuses the first one in check order, and opens the error print
' page. Sql_Select_Set returns a select statement that joins three tables on the same three keys
' and aliases every column by its table.
Partial Public Class 基021F4続画
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Returns False until the whole Try block has finished, so an exception leaves it False. True
    ''' means the checks ran and the print window was requested, whether or not any field was marked
    ''' "ERR".
    ''' </summary>
    Private Function Data_Check() As Boolean
        Data_Check = False
        Dim clsCHK As New ClsCheck


        ' Open is called before the Try block. If it throws, the Finally below does not run, and
        ' the exception goes to the caller instead of JMsgBox.
        clsCHK.Open()
        ' The checker receives the page's current keys before any check routine runs. The CHK
        ' calls and Exist lookups below come after this copy, so changing the order would run them
        ' without these keys set.
        clsCHK.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        clsCHK.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        clsCHK.gﾈﾝｹﾞﾂ = gﾈﾝｹﾞﾂ
        clsCHK.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
        clsCHK.gdiv = gdiv

        ' Holds the first input whose check failed. The "Is Nothing" guard on each check line
        ' keeps the earliest match, so later failures never replace it.
        Dim TEXTMSG As TextBox = Nothing
        Try
            ' Every marker is cleared first because the check lines below only ever write "ERR"
            ' and never reset a marker. Without this clearing, a marker from an earlier postback
            ' would stay after the user corrected the field.
            K091MK.Text = ""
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
            '全体フォーカス
            TEXTMSG = Nothing

            ' The check sequence runs in a fixed order: ERRW削, then the four 基021F4続CHK routines
            ' with argument 0, then ERR作(50), and only then the Exist lookups. Moving the lookups
            ' earlier would query before these calls have run.
            clsCHK.ERRW削()
            clsCHK.基021F4続CHK3(0)
            clsCHK.基021F4続CHK4(0)
            clsCHK.基021F4続CHK5(0)
            clsCHK.基021F4続CHK6(0)

            'エラー表作成
            clsCHK.ERR作(50)

            '入力必須チェック
            If clsCHK.Exist(1, "K1F4127", "CHERR", "ERRCD", "正誤='×' ") = True Then K091MK.Text = "ERR" : If IsNothing(TEXTMSG) = True Then TEXTMSG = H09101
            ' Each line, this one and those after it in the same form, pairs one code (K1F4nnn)
            ' with one marker label and one input box. A True from Exist with the filter 正誤='×'
            ' writes "ERR" into the marker and records the box as the focus target if none is set
            ' yet. The colon-joined statements all belong to the single-line If, so nothing on the
            ' line runs when Exist returns False.
            If clsCHK.Exist(1, "K1F4129", "CHERR", "ERRCD", "正誤='×' ") = True Then K091AMK.Text = "ERR" : If IsNothing(TEXTMSG) = True Then TEXTMSG = H09102
            If clsCHK.Exist(1, "K1F4131", "CHERR", "ERRCD", "正誤='×' ") = True Then K091BMK.Text = "ERR" : If IsNothing(TEXTMSG) = True Then TEXTMSG = H09103
            If clsCHK.Exist(1, "K1F4133", "CHERR", "ERRCD", "正誤='×' ") = True Then K091CMK.Text = "ERR" : If IsNothing(TEXTMSG) = True Then TEXTMSG = H09104
            ' From here the check order interleaves the 092, 112 and 172 groups row by row, unlike
            ' the clearing order above. Example: if K1F4146 (K112AMK) and K1F4149 (K092BMK) are
            ' both flagged, both markers show "ERR", but focus goes to H11202 because its line is
            ' checked first.
            If clsCHK.Exist(1, "K1F4141", "CHERR", "ERRCD", "正誤='×' ") = True Then K092MK.Text = "ERR" : If IsNothing(TEXTMSG) = True Then TEXTMSG = H09201
            If clsCHK.Exist(1, "K1F4142", "CHERR", "ERRCD", "正誤='×' ") = True Then K112MK.Text = "ERR" : If IsNothing(TEXTMSG) = True Then TEXTMSG = H11201
            If clsCHK.Exist(1, "K1F4277", "CHERR", "ERRCD", "正誤='×' ") = True Then K172MK.Text = "ERR" : If IsNothing(TEXTMSG) = True Then TEXTMSG = H17201
            If clsCHK.Exist(1, "K1F4145", "CHERR", "ERRCD", "正誤='×' ") = True Then K092AMK.Text = "ERR" : If IsNothing(TEXTMSG) = True Then TEXTMSG = H09202
            If clsCHK.Exist(1, "K1F4146", "CHERR", "ERRCD", "正誤='×' ") = True Then K112AMK.Text = "ERR" : If IsNothing(TEXTMSG) = True Then TEXTMSG = H11202
            If clsCHK.Exist(1, "K1F4279", "CHERR", "ERRCD", "正誤='×' ") = True Then K172AMK.Text = "ERR" : If IsNothing(TEXTMSG) = True Then TEXTMSG = H17202
            If clsCHK.Exist(1, "K1F4149", "CHERR", "ERRCD", "正誤='×' ") = True Then K092BMK.Text = "ERR" : If IsNothing(TEXTMSG) = True Then TEXTMSG = H09203
            If clsCHK.Exist(1, "K1F4150", "CHERR", "ERRCD", "正誤='×' ") = True Then K112BMK.Text = "ERR" : If IsNothing(TEXTMSG) = True Then TEXTMSG = H11203
            If clsCHK.Exist(1, "K1F4281", "CHERR", "ERRCD", "正誤='×' ") = True Then K172BMK.Text = "ERR" : If IsNothing(TEXTMSG) = True Then TEXTMSG = H17203
            If clsCHK.Exist(1, "K1F4153", "CHERR", "ERRCD", "正誤='×' ") = True Then K092CMK.Text = "ERR" : If IsNothing(TEXTMSG) = True Then TEXTMSG = H09204
            If clsCHK.Exist(1, "K1F4154", "CHERR", "ERRCD", "正誤='×' ") = True Then K112CMK.Text = "ERR" : If IsNothing(TEXTMSG) = True Then TEXTMSG = H11204
            If clsCHK.Exist(1, "K1F4283", "CHERR", "ERRCD", "正誤='×' ") = True Then K172CMK.Text = "ERR" : If IsNothing(TEXTMSG) = True Then TEXTMSG = H17204
            ' The 094 group is checked as a block of four, with no interleaving. A failure here
            ' gets focus only if nothing in the 091, 092, 112 or 172 groups above has failed.
            If clsCHK.Exist(1, "K1F4169", "CHERR", "ERRCD", "正誤='×' ") = True Then K094MK.Text = "ERR" : If IsNothing(TEXTMSG) = True Then TEXTMSG = H09401
            If clsCHK.Exist(1, "K1F4171", "CHERR", "ERRCD", "正誤='×' ") = True Then K094AMK.Text = "ERR" : If IsNothing(TEXTMSG) = True Then TEXTMSG = H09402
            If clsCHK.Exist(1, "K1F4173", "CHERR", "ERRCD", "正誤='×' ") = True Then K094BMK.Text = "ERR" : If IsNothing(TEXTMSG) = True Then TEXTMSG = H09403
            If clsCHK.Exist(1, "K1F4175", "CHERR", "ERRCD", "正誤='×' ") = True Then K094CMK.Text = "ERR" : If IsNothing(TEXTMSG) = True Then TEXTMSG = H09404
            ' The 095, 115 and 175 groups interleave row by row, the same way as the 092, 112 and
            ' 172 groups.
            If clsCHK.Exist(1, "K1F4183", "CHERR", "ERRCD", "正誤='×' ") = True Then K095MK.Text = "ERR" : If IsNothing(TEXTMSG) = True Then TEXTMSG = H09501
            If clsCHK.Exist(1, "K1F4184", "CHERR", "ERRCD", "正誤='×' ") = True Then K115MK.Text = "ERR" : If IsNothing(TEXTMSG) = True Then TEXTMSG = H11501
            If clsCHK.Exist(1, "K1F4285", "CHERR", "ERRCD", "正誤='×' ") = True Then K175MK.Text = "ERR" : If IsNothing(TEXTMSG) = True Then TEXTMSG = H17501
            If clsCHK.Exist(1, "K1F4187", "CHERR", "ERRCD", "正誤='×' ") = True Then K095AMK.Text = "ERR" : If IsNothing(TEXTMSG) = True Then TEXTMSG = H09502
            If clsCHK.Exist(1, "K1F4188", "CHERR", "ERRCD", "正誤='×' ") = True Then K115AMK.Text = "ERR" : If IsNothing(TEXTMSG) = True Then TEXTMSG = H11502
            If clsCHK.Exist(1, "K1F4287", "CHERR", "ERRCD", "正誤='×' ") = True Then K175AMK.Text = "ERR" : If IsNothing(TEXTMSG) = True Then TEXTMSG = H17502
            If clsCHK.Exist(1, "K1F4191", "CHERR", "ERRCD", "正誤='×' ") = True Then K095BMK.Text = "ERR" : If IsNothing(TEXTMSG) = True Then TEXTMSG = H09503
            If clsCHK.Exist(1, "K1F4192", "CHERR", "ERRCD", "正誤='×' ") = True Then K115BMK.Text = "ERR" : If IsNothing(TEXTMSG) = True Then TEXTMSG = H11503
            If clsCHK.Exist(1, "K1F4289", "CHERR", "ERRCD", "正誤='×' ") = True Then K175BMK.Text = "ERR" : If IsNothing(TEXTMSG) = True Then TEXTMSG = H17503
            If clsCHK.Exist(1, "K1F4195", "CHERR", "ERRCD", "正誤='×' ") = True Then K095CMK.Text = "ERR" : If IsNothing(TEXTMSG) = True Then TEXTMSG = H09504
            If clsCHK.Exist(1, "K1F4196", "CHERR", "ERRCD", "正誤='×' ") = True Then K115CMK.Text = "ERR" : If IsNothing(TEXTMSG) = True Then TEXTMSG = H11504
            If clsCHK.Exist(1, "K1F4291", "CHERR", "ERRCD", "正誤='×' ") = True Then K175CMK.Text = "ERR" : If IsNothing(TEXTMSG) = True Then TEXTMSG = H17504
            ' The 097 group is checked as a block of four. The 098, 118 and 178 groups that follow
            ' interleave row by row.
            If clsCHK.Exist(1, "K1F4211", "CHERR", "ERRCD", "正誤='×' ") = True Then K097MK.Text = "ERR" : If IsNothing(TEXTMSG) = True Then TEXTMSG = H09701
            If clsCHK.Exist(1, "K1F4213", "CHERR", "ERRCD", "正誤='×' ") = True Then K097AMK.Text = "ERR" : If IsNothing(TEXTMSG) = True Then TEXTMSG = H09702
            If clsCHK.Exist(1, "K1F4215", "CHERR", "ERRCD", "正誤='×' ") = True Then K097BMK.Text = "ERR" : If IsNothing(TEXTMSG) = True Then TEXTMSG = H09703
            If clsCHK.Exist(1, "K1F4217", "CHERR", "ERRCD", "正誤='×' ") = True Then K097CMK.Text = "ERR" : If IsNothing(TEXTMSG) = True Then TEXTMSG = H09704
            If clsCHK.Exist(1, "K1F4225", "CHERR", "ERRCD", "正誤='×' ") = True Then K098MK.Text = "ERR" : If IsNothing(TEXTMSG) = True Then TEXTMSG = H09801
            If clsCHK.Exist(1, "K1F4226", "CHERR", "ERRCD", "正誤='×' ") = True Then K118MK.Text = "ERR" : If IsNothing(TEXTMSG) = True Then TEXTMSG = H11801
            If clsCHK.Exist(1, "K1F4293", "CHERR", "ERRCD", "正誤='×' ") = True Then K178MK.Text = "ERR" : If IsNothing(TEXTMSG) = True Then TEXTMSG = H17801
            If clsCHK.Exist(1, "K1F4229", "CHERR", "ERRCD", "正誤='×' ") = True Then K098AMK.Text = "ERR" : If IsNothing(TEXTMSG) = True Then TEXTMSG = H09802
            If clsCHK.Exist(1, "K1F4230", "CHERR", "ERRCD", "正誤='×' ") = True Then K118AMK.Text = "ERR" : If IsNothing(TEXTMSG) = True Then TEXTMSG = H11802
            If clsCHK.Exist(1, "K1F4295", "CHERR", "ERRCD", "正誤='×' ") = True Then K178AMK.Text = "ERR" : If IsNothing(TEXTMSG) = True Then TEXTMSG = H17802
            If clsCHK.Exist(1, "K1F4233", "CHERR", "ERRCD", "正誤='×' ") = True Then K098BMK.Text = "ERR" : If IsNothing(TEXTMSG) = True Then TEXTMSG = H09803
            If clsCHK.Exist(1, "K1F4234", "CHERR", "ERRCD", "正誤='×' ") = True Then K118BMK.Text = "ERR" : If IsNothing(TEXTMSG) = True Then TEXTMSG = H11803
            If clsCHK.Exist(1, "K1F4297", "CHERR", "ERRCD", "正誤='×' ") = True Then K178BMK.Text = "ERR" : If IsNothing(TEXTMSG) = True Then TEXTMSG = H17803
            If clsCHK.Exist(1, "K1F4237", "CHERR", "ERRCD", "正誤='×' ") = True Then K098CMK.Text = "ERR" : If IsNothing(TEXTMSG) = True Then TEXTMSG = H09804
            If clsCHK.Exist(1, "K1F4238", "CHERR", "ERRCD", "正誤='×' ") = True Then K118CMK.Text = "ERR" : If IsNothing(TEXTMSG) = True Then TEXTMSG = H11804
            If clsCHK.Exist(1, "K1F4299", "CHERR", "ERRCD", "正誤='×' ") = True Then K178CMK.Text = "ERR" : If IsNothing(TEXTMSG) = True Then TEXTMSG = H17804

            ' Focus is set only when at least one check failed. With no failures, TEXTMSG is still
            ' Nothing, and calling Focus on it would throw.
            If IsNothing(TEXTMSG) = False Then
                TEXTMSG.Focus()
            End If

            'エラーチェックリスト
            pm.gskbn1 = "K"
            ' The value is stored under the session key "Param" before Window_Open is called. The
            ' error list page is opened even when no field was marked.
            Session.Item("Param") = pm
            Window_Open("KPRINT.aspx?P=ERR1", "エラー印刷")
            ' This is reached only if every step above completed without throwing.
            Data_Check = True
        Catch ex As Exception
            ' Any exception from the checks, the lookups or the window request is shown through
            ' JMsgBox rather than rethrown. Data_Check then returns False.
            JMsgBox("Data_Check", ex.Message)

        Finally
            ' Close runs on both success and failure of the Try block, so the checker opened above
            ' is closed after any exception raised inside it.
            clsCHK.Close()

        End Try

    End Function

    ''' <summary>
    ''' Builds the whole select statement as one string and returns it. It does not run the query.
    ''' </summary>
    Private Function Sql_Select_Set() As String
        Sql_Select_Set = ""
        Sql_Select_Set = "select "

        ' Every column is aliased with its table prefix (tb1_, tb2_, tb3_). This keeps the result
        ' column names distinct where the three tables share a name, such as UPDCHK.
        Sql_Select_Set += " tb1.年度 as tb1_年度"
        Sql_Select_Set += ",tb1.都道府県番号 as tb1_都道府県番号"
        Sql_Select_Set += ",tb1.保険者番号 as tb1_保険者番号"
        Sql_Select_Set += ",tb1.H09201 as tb1_H09201"
        Sql_Select_Set += ",tb1.H09501 as tb1_H09501"
        Sql_Select_Set += ",tb1.H09801 as tb1_H09801"
        Sql_Select_Set += ",tb1.H09101 as tb1_H09101"
        Sql_Select_Set += ",tb1.H09301 as tb1_H09301"
        Sql_Select_Set += ",tb1.H09401 as tb1_H09401"
        Sql_Select_Set += ",tb1.H09601 as tb1_H09601"
        Sql_Select_Set += ",tb1.H09701 as tb1_H09701"
        Sql_Select_Set += ",tb1.H09901 as tb1_H09901"
        Sql_Select_Set += ",tb1.H10001 as tb1_H10001"
        Sql_Select_Set += ",tb1.H01001 as tb1_H01001"
        Sql_Select_Set += ",tb1.H09202 as tb1_H09202"
        Sql_Select_Set += ",tb1.H09502 as tb1_H09502"
        Sql_Select_Set += ",tb1.H09802 as tb1_H09802"
        Sql_Select_Set += ",tb1.H09102 as tb1_H09102"
        Sql_Select_Set += ",tb1.H09302 as tb1_H09302"
        Sql_Select_Set += ",tb1.H09402 as tb1_H09402"
        Sql_Select_Set += ",tb1.H09602 as tb1_H09602"
        Sql_Select_Set += ",tb1.H09702 as tb1_H09702"
        Sql_Select_Set += ",tb1.H09902 as tb1_H09902"
        Sql_Select_Set += ",tb1.H10002 as tb1_H10002"
        Sql_Select_Set += ",tb1.H01002 as tb1_H01002"
        Sql_Select_Set += ",tb1.H09203 as tb1_H09203"
        Sql_Select_Set += ",tb1.H09503 as tb1_H09503"
        Sql_Select_Set += ",tb1.H09803 as tb1_H09803"
        Sql_Select_Set += ",tb1.H09103 as tb1_H09103"
        Sql_Select_Set += ",tb1.H09303 as tb1_H09303"
        Sql_Select_Set += ",tb1.H09403 as tb1_H09403"
        Sql_Select_Set += ",tb1.H09603 as tb1_H09603"
        Sql_Select_Set += ",tb1.H09703 as tb1_H09703"
        Sql_Select_Set += ",tb1.H09903 as tb1_H09903"
        Sql_Select_Set += ",tb1.H10003 as tb1_H10003"
        Sql_Select_Set += ",tb1.H01003 as tb1_H01003"
        Sql_Select_Set += ",tb1.H09204 as tb1_H09204"
        Sql_Select_Set += ",tb1.H09504 as tb1_H09504"
        Sql_Select_Set += ",tb1.H09804 as tb1_H09804"
        Sql_Select_Set += ",tb1.H09104 as tb1_H09104"
        Sql_Select_Set += ",tb1.H09304 as tb1_H09304"
        Sql_Select_Set += ",tb1.H09404 as tb1_H09404"
        Sql_Select_Set += ",tb1.H09604 as tb1_H09604"
        Sql_Select_Set += ",tb1.H09704 as tb1_H09704"
        Sql_Select_Set += ",tb1.H09904 as tb1_H09904"
        Sql_Select_Set += ",tb1.H10004 as tb1_H10004"
        Sql_Select_Set += ",tb1.H01004 as tb1_H01004"
        Sql_Select_Set += ",tb1.H092I as tb1_H092I"
        Sql_Select_Set += ",tb1.H095I as tb1_H095I"
        Sql_Select_Set += ",tb1.H098I as tb1_H098I"
        Sql_Select_Set += ",tb1.H091I as tb1_H091I"
        Sql_Select_Set += ",tb1.H093I as tb1_H093I"
        Sql_Select_Set += ",tb1.H094I as tb1_H094I"
        Sql_Select_Set += ",tb1.H096I as tb1_H096I"
        Sql_Select_Set += ",tb1.H097I as tb1_H097I"
        Sql_Select_Set += ",tb1.H099I as tb1_H099I"
        Sql_Select_Set += ",tb1.H100I as tb1_H100I"
        Sql_Select_Set += ",tb1.省令8条 as tb1_省令8条"

        ' The columns from the second table start here. They include the H112, H115 and H118
        ' values that the 112 and 118 markers in Data_Check correspond to by name.
        Sql_Select_Set += ",tb2.H11201 as tb2_H11201"
        Sql_Select_Set += ",tb2.H11501 as tb2_H11501"
        Sql_Select_Set += ",tb2.H11801 as tb2_H11801"
        Sql_Select_Set += ",tb2.H13201 as tb2_H13201"
        Sql_Select_Set += ",tb2.H13501 as tb2_H13501"
        Sql_Select_Set += ",tb2.H13801 as tb2_H13801"
        Sql_Select_Set += ",tb2.H13101 as tb2_H13101"
        Sql_Select_Set += ",tb2.H13301 as tb2_H13301"
        Sql_Select_Set += ",tb2.H13401 as tb2_H13401"
        Sql_Select_Set += ",tb2.H13601 as tb2_H13601"
        Sql_Select_Set += ",tb2.H13701 as tb2_H13701"
        Sql_Select_Set += ",tb2.H13901 as tb2_H13901"
        Sql_Select_Set += ",tb2.H14001 as tb2_H14001"
        Sql_Select_Set += ",tb2.H15201 as tb2_H15201"
        Sql_Select_Set += ",tb2.H15501 as tb2_H15501"
        Sql_Select_Set += ",tb2.H15801 as tb2_H15801"
        Sql_Select_Set += ",tb2.H11202 as tb2_H11202"
        Sql_Select_Set += ",tb2.H11502 as tb2_H11502"
        Sql_Select_Set += ",tb2.H11802 as tb2_H11802"
        Sql_Select_Set += ",tb2.H13202 as tb2_H13202"
        Sql_Select_Set += ",tb2.H13502 as tb2_H13502"
        Sql_Select_Set += ",tb2.H13802 as tb2_H13802"
        Sql_Select_Set += ",tb2.H13102 as tb2_H13102"
        Sql_Select_Set += ",tb2.H13302 as tb2_H13302"
        Sql_Select_Set += ",tb2.H13402 as tb2_H13402"
        Sql_Select_Set += ",tb2.H13602 as tb2_H13602"
        Sql_Select_Set += ",tb2.H13702 as tb2_H13702"
        Sql_Select_Set += ",tb2.H13902 as tb2_H13902"
        Sql_Select_Set += ",tb2.H14002 as tb2_H14002"
        Sql_Select_Set += ",tb2.H15202 as tb2_H15202"
        Sql_Select_Set += ",tb2.H15502 as tb2_H15502"
        Sql_Select_Set += ",tb2.H15802 as tb2_H15802"
        Sql_Select_Set += ",tb2.H11203 as tb2_H11203"
        Sql_Select_Set += ",tb2.H11503 as tb2_H11503"
        Sql_Select_Set += ",tb2.H11803 as tb2_H11803"
        Sql_Select_Set += ",tb2.H13203 as tb2_H13203"
        Sql_Select_Set += ",tb2.H13503 as tb2_H13503"
        Sql_Select_Set += ",tb2.H13803 as tb2_H13803"
        Sql_Select_Set += ",tb2.H13103 as tb2_H13103"
        Sql_Select_Set += ",tb2.H13303 as tb2_H13303"
        Sql_Select_Set += ",tb2.H13403 as tb2_H13403"
        Sql_Select_Set += ",tb2.H13603 as tb2_H13603"
        Sql_Select_Set += ",tb2.H13703 as tb2_H13703"
        Sql_Select_Set += ",tb2.H13903 as tb2_H13903"
        Sql_Select_Set += ",tb2.H14003 as tb2_H14003"
        Sql_Select_Set += ",tb2.H15203 as tb2_H15203"
        Sql_Select_Set += ",tb2.H15503 as tb2_H15503"
        Sql_Select_Set += ",tb2.H15803 as tb2_H15803"
        Sql_Select_Set += ",tb2.H11204 as tb2_H11204"
        Sql_Select_Set += ",tb2.H11504 as tb2_H11504"
        Sql_Select_Set += ",tb2.H11804 as tb2_H11804"
        Sql_Select_Set += ",tb2.H13204 as tb2_H13204"
        Sql_Select_Set += ",tb2.H13504 as tb2_H13504"
        Sql_Select_Set += ",tb2.H13804 as tb2_H13804"
        Sql_Select_Set += ",tb2.H13104 as tb2_H13104"
        Sql_Select_Set += ",tb2.H13304 as tb2_H13304"
        Sql_Select_Set += ",tb2.H13404 as tb2_H13404"
        Sql_Select_Set += ",tb2.H13604 as tb2_H13604"
        Sql_Select_Set += ",tb2.H13704 as tb2_H13704"
        Sql_Select_Set += ",tb2.H13904 as tb2_H13904"
        Sql_Select_Set += ",tb2.H14004 as tb2_H14004"
        Sql_Select_Set += ",tb2.H15204 as tb2_H15204"
        Sql_Select_Set += ",tb2.H15504 as tb2_H15504"
        Sql_Select_Set += ",tb2.H15804 as tb2_H15804"
        Sql_Select_Set += ",tb2.H112I as tb2_H112I"
        Sql_Select_Set += ",tb2.H115I as tb2_H115I"
        Sql_Select_Set += ",tb2.H118I as tb2_H118I"
        Sql_Select_Set += ",tb2.H135I as tb2_H135I"
        Sql_Select_Set += ",tb2.H132I as tb2_H132I"
        Sql_Select_Set += ",tb2.H138I as tb2_H138I"
        Sql_Select_Set += ",tb2.H131I as tb2_H131I"
        Sql_Select_Set += ",tb2.H133I as tb2_H133I"
        Sql_Select_Set += ",tb2.H134I as tb2_H134I"
        Sql_Select_Set += ",tb2.H136I as tb2_H136I"
        Sql_Select_Set += ",tb2.H137I as tb2_H137I"
        Sql_Select_Set += ",tb2.H139I as tb2_H139I"
        Sql_Select_Set += ",tb2.H140I as tb2_H140I"
        Sql_Select_Set += ",tb2.H152I as tb2_H152I"
        Sql_Select_Set += ",tb2.H155I as tb2_H155I"
        Sql_Select_Set += ",tb2.H158I as tb2_H158I"

        ' The columns from the third table start here. They include the H172, H175 and H178 values
        ' that the 172 and 178 markers in Data_Check correspond to by name.
        Sql_Select_Set += ",tb3.H17201 as tb3_H17201"
        Sql_Select_Set += ",tb3.H17501 as tb3_H17501"
        Sql_Select_Set += ",tb3.H17801 as tb3_H17801"
        Sql_Select_Set += ",tb3.H19201 as tb3_H19201"
        Sql_Select_Set += ",tb3.H19501 as tb3_H19501"
        Sql_Select_Set += ",tb3.H19801 as tb3_H19801"
        Sql_Select_Set += ",tb3.H17202 as tb3_H17202"
        Sql_Select_Set += ",tb3.H17502 as tb3_H17502"
        Sql_Select_Set += ",tb3.H17802 as tb3_H17802"
        Sql_Select_Set += ",tb3.H19202 as tb3_H19202"
        Sql_Select_Set += ",tb3.H19502 as tb3_H19502"
        Sql_Select_Set += ",tb3.H19802 as tb3_H19802"
        Sql_Select_Set += ",tb3.H17203 as tb3_H17203"
        Sql_Select_Set += ",tb3.H17503 as tb3_H17503"
        Sql_Select_Set += ",tb3.H17803 as tb3_H17803"
        Sql_Select_Set += ",tb3.H19203 as tb3_H19203"
        Sql_Select_Set += ",tb3.H19503 as tb3_H19503"
        Sql_Select_Set += ",tb3.H19803 as tb3_H19803"
        Sql_Select_Set += ",tb3.H17204 as tb3_H17204"
        Sql_Select_Set += ",tb3.H17504 as tb3_H17504"
        Sql_Select_Set += ",tb3.H17804 as tb3_H17804"
        Sql_Select_Set += ",tb3.H19204 as tb3_H19204"
        Sql_Select_Set += ",tb3.H19504 as tb3_H19504"
        Sql_Select_Set += ",tb3.H19804 as tb3_H19804"
        Sql_Select_Set += ",tb3.H172I as tb3_H172I"
        Sql_Select_Set += ",tb3.H175I as tb3_H175I"
        Sql_Select_Set += ",tb3.H178I as tb3_H178I"
        Sql_Select_Set += ",tb3.H192I as tb3_H192I"
        Sql_Select_Set += ",tb3.H195I as tb3_H195I"
        Sql_Select_Set += ",tb3.H198I as tb3_H198I"

        ' UPDCHK is read separately from each table, so each of the three rows keeps its own
        ' value.
        Sql_Select_Set += ",tb1.UPDCHK as tb1_UPDCHK"
        Sql_Select_Set += ",tb2.UPDCHK as tb2_UPDCHK"
        Sql_Select_Set += ",tb3.UPDCHK as tb3_UPDCHK"

        ' The joins are inner joins, so the query returns a row only when all three tables have a
        ' row with the same year, prefecture number and insurer number.
        Sql_Select_Set += " from 様式21HF4N as tb1"
        ' Each join condition is assembled from separate string pieces, which produces repeated
        ' spaces around the equals signs. The SQL text is unaffected.
        Sql_Select_Set += " inner join 様式21HF42N as tb2 on tb1.年度 =  " & " tb2.年度 and tb1.都道府県番号 =  " & " tb2.都道府県番号 and tb1.保険者番号 =  " & " tb2.保険者番号"
        Sql_Select_Set += " inner join 様式21HF43N as tb3 on tb1.年度 =  " & " tb3.年度 and tb1.都道府県番号 =  " & " tb3.都道府県番号 and tb1.保険者番号 =  " & " tb3.保険者番号"

        ' Only the year is quoted, with any apostrophe doubled, so a gﾈﾝﾄﾞ of 2020 becomes tb1.年度
        ' = '2020'. The prefecture and insurer numbers are written as bare literals through
        ' ToString, so a prefecture number of 13 becomes tb1.都道府県番号 = 13. The filter is applied to
        ' tb1 only, and the joins carry it to tb2 and tb3.
        Sql_Select_Set += "  where tb1.年度 =  " & "'" & Replace(CStr(gﾈﾝﾄﾞ), "'", "''") & "'  " & " and " & "  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " and " & "  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString
        ' The statement ends with a semicolon, so any text a caller appends to the returned string
        ' comes after it.
        Sql_Select_Set += ";"

    End Function

End Class
