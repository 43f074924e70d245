' Checks the current 様式22H record and builds the query that reads it, both keyed by the page's
' shared year, prefecture number and insurer number fields. Data_Check hands those keys to a
' ClsCheck instance and clears every on-screen "MK" marker label. It then runs the three 基022CHK
' checks and asks the checker, code by code, whether a row marked 正誤='×' exists. It flags the
' matching marker, focuses the first offending input and opens the error print page with the
' session parameters. Sql_Select_Set returns one SELECT statement over 様式22H for the same three
' keys.
Imports System.Data.SqlClient
Imports System.Web.UI.WebControls

Partial Public Class 基022画
    Inherits System.Web.UI.Page

#Region "★データチェック"
    '-------------------------------------------------------------------------------
    '   データチェック
    '-------------------------------------------------------------------------------
    '   
    '-------------------------------------------------------------------------------
    Private Function Data_Check() As Boolean

        ' The function returns False unless every step in the Try finishes. An exception leaves it
        ' False via Exit Function, and the Finally block still closes the checker.
        Data_Check = False

        ' Open is called before the Try, so an exception thrown by Open reaches the caller
        ' directly instead of JMsgBox, and Close is not called.
        Dim Chk As New ClsCheck
        Chk.Open()

        ' The checker gets the same year, prefecture and insurer keys that Sql_Select_Set filters
        ' on, plus gﾈﾝｹﾞﾂ and gdiv. This makes the checks run against the record the page shows.
        Chk.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        Chk.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        Chk.gﾈﾝｹﾞﾂ = gﾈﾝｹﾞﾂ
        Chk.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
        Chk.gdiv = gdiv

        ' Errset ends up holding the first input box whose code failed, in the order of the If
        ' lines below. For example, if K021002 and K021033 both fail, H022 gets focus because its
        ' line comes before H015's.
        Dim Errset As TextBox = Nothing
        Try

            ' Every marker is blanked first because the checks below only ever set "ERR" and never
            ' clear it. Without this step, markers from an earlier run would stay visible after
            ' the data is corrected.
            K041MK.Text = "" : K022MK.Text = "" : K011MK.Text = "" : K012MK.Text = "" : K013MK.Text = "" : K013AMK.Text = ""
            K013BMK.Text = "" : K014MK.Text = "" : K014AMK.Text = "" : K014BMK.Text = "" : K015MK.Text = "" : K015AMK.Text = ""
            K015BMK.Text = "" : K017MK.Text = "" : K018MK.Text = "" : K019MK.Text = "" : K023MK.Text = "" : K024MK.Text = "" : K025MK.Text = ""
            K091MK.Text = "" : K092MK.Text = "" : K092AMK.Text = "" : K092BMK.Text = "" : K094MK.Text = "" : K095MK.Text = "" : K095AMK.Text = "" : K095BMK.Text = ""
            K097MK.Text = "" : K098MK.Text = "" : K098AMK.Text = "" : K098BMK.Text = ""
            Errset = Nothing

            ' ERRW削 runs before the checks, and ERR作(50) runs after all three. The Exist lookups
            ' below depend on whatever this sequence leaves in the checker.
            Chk.ERRW削()

            ' The three checks run in a fixed order, each called with 0.
            Chk.基022CHK1(0)
            Chk.基022CHK2(0)
            Chk.基022CHK3(0)

            Chk.ERR作(50)


            ' Each line has the same shape. If Exist returns True for the code under CHERR/ERRCD
            ' with the filter 正誤='×', the marker label shows "ERR". Errset takes that row's input
            ' box only if no earlier line has already claimed it.
            If Chk.Exist(1, "K021001", "CHERR", "ERRCD", "正誤='×' ") = True Then K041MK.Text = "ERR" : If Errset Is Nothing Then Errset = H041
            If Chk.Exist(1, "K021002", "CHERR", "ERRCD", "正誤='×' ") = True Then K022MK.Text = "ERR" : If Errset Is Nothing Then Errset = H022

            If Chk.Exist(1, "K021023", "CHERR", "ERRCD", "正誤='×' ") = True Then K011MK.Text = "ERR" : If Errset Is Nothing Then Errset = H011
            ' Some markers are fed by two codes. K013MK is set by K021025 here and by K021037
            ' below, and K014MK and K015MK follow the same pattern. Either code alone is enough to
            ' show "ERR".
            If Chk.Exist(1, "K021025", "CHERR", "ERRCD", "正誤='×' ") = True Then K013MK.Text = "ERR" : If Errset Is Nothing Then Errset = H013
            If Chk.Exist(1, "K021027", "CHERR", "ERRCD", "正誤='×' ") = True Then K023MK.Text = "ERR" : If Errset Is Nothing Then Errset = H023
            If Chk.Exist(1, "K021029", "CHERR", "ERRCD", "正誤='×' ") = True Then K014MK.Text = "ERR" : If Errset Is Nothing Then Errset = H014
            If Chk.Exist(1, "K021031", "CHERR", "ERRCD", "正誤='×' ") = True Then K024MK.Text = "ERR" : If Errset Is Nothing Then Errset = H024
            If Chk.Exist(1, "K021033", "CHERR", "ERRCD", "正誤='×' ") = True Then K015MK.Text = "ERR" : If Errset Is Nothing Then Errset = H015
            If Chk.Exist(1, "K021035", "CHERR", "ERRCD", "正誤='×' ") = True Then K025MK.Text = "ERR" : If Errset Is Nothing Then Errset = H025
            If Chk.Exist(1, "K021037", "CHERR", "ERRCD", "正誤='×' ") = True Then K013MK.Text = "ERR" : If Errset Is Nothing Then Errset = H013
            If Chk.Exist(1, "K021038", "CHERR", "ERRCD", "正誤='×' ") = True Then K013AMK.Text = "ERR" : If Errset Is Nothing Then Errset = H013A
            ' The codes in the K0211xx range map to the B-suffixed markers and inputs, such as
            ' K021102 to H013B and K021104 to H014B.
            If Chk.Exist(1, "K021102", "CHERR", "ERRCD", "正誤='×' ") = True Then K013BMK.Text = "ERR" : If Errset Is Nothing Then Errset = H013B

            If Chk.Exist(1, "K021041", "CHERR", "ERRCD", "正誤='×' ") = True Then K014MK.Text = "ERR" : If Errset Is Nothing Then Errset = H014
            If Chk.Exist(1, "K021042", "CHERR", "ERRCD", "正誤='×' ") = True Then K014AMK.Text = "ERR" : If Errset Is Nothing Then Errset = H014A
            If Chk.Exist(1, "K021104", "CHERR", "ERRCD", "正誤='×' ") = True Then K014BMK.Text = "ERR" : If Errset Is Nothing Then Errset = H014B

            If Chk.Exist(1, "K021045", "CHERR", "ERRCD", "正誤='×' ") = True Then K015MK.Text = "ERR" : If Errset Is Nothing Then Errset = H015
            If Chk.Exist(1, "K021046", "CHERR", "ERRCD", "正誤='×' ") = True Then K015AMK.Text = "ERR" : If Errset Is Nothing Then Errset = H015A
            If Chk.Exist(1, "K021106", "CHERR", "ERRCD", "正誤='×' ") = True Then K015BMK.Text = "ERR" : If Errset Is Nothing Then Errset = H015B

            If Chk.Exist(1, "K021049", "CHERR", "ERRCD", "正誤='×' ") = True Then K017MK.Text = "ERR" : If Errset Is Nothing Then Errset = H017
            If Chk.Exist(1, "K021051", "CHERR", "ERRCD", "正誤='×' ") = True Then K018MK.Text = "ERR" : If Errset Is Nothing Then Errset = H018
            If Chk.Exist(1, "K021053", "CHERR", "ERRCD", "正誤='×' ") = True Then K019MK.Text = "ERR" : If Errset Is Nothing Then Errset = H019

            ' In this group each code maps to exactly one marker, and the same first-failure rule
            ' decides focus.
            If Chk.Exist(1, "K021078", "CHERR", "ERRCD", "正誤='×' ") = True Then K091MK.Text = "ERR" : If Errset Is Nothing Then Errset = H091
            If Chk.Exist(1, "K021080", "CHERR", "ERRCD", "正誤='×' ") = True Then K092MK.Text = "ERR" : If Errset Is Nothing Then Errset = H092
            If Chk.Exist(1, "K021081", "CHERR", "ERRCD", "正誤='×' ") = True Then K092AMK.Text = "ERR" : If Errset Is Nothing Then Errset = H092A
            If Chk.Exist(1, "K021114", "CHERR", "ERRCD", "正誤='×' ") = True Then K092BMK.Text = "ERR" : If Errset Is Nothing Then Errset = H092B
            If Chk.Exist(1, "K021084", "CHERR", "ERRCD", "正誤='×' ") = True Then K094MK.Text = "ERR" : If Errset Is Nothing Then Errset = H094
            If Chk.Exist(1, "K021086", "CHERR", "ERRCD", "正誤='×' ") = True Then K095MK.Text = "ERR" : If Errset Is Nothing Then Errset = H095
            If Chk.Exist(1, "K021087", "CHERR", "ERRCD", "正誤='×' ") = True Then K095AMK.Text = "ERR" : If Errset Is Nothing Then Errset = H095A
            If Chk.Exist(1, "K021116", "CHERR", "ERRCD", "正誤='×' ") = True Then K095BMK.Text = "ERR" : If Errset Is Nothing Then Errset = H095B
            If Chk.Exist(1, "K021090", "CHERR", "ERRCD", "正誤='×' ") = True Then K097MK.Text = "ERR" : If Errset Is Nothing Then Errset = H097
            If Chk.Exist(1, "K021092", "CHERR", "ERRCD", "正誤='×' ") = True Then K098MK.Text = "ERR" : If Errset Is Nothing Then Errset = H098
            If Chk.Exist(1, "K021093", "CHERR", "ERRCD", "正誤='×' ") = True Then K098AMK.Text = "ERR" : If Errset Is Nothing Then Errset = H098A
            If Chk.Exist(1, "K021118", "CHERR", "ERRCD", "正誤='×' ") = True Then K098BMK.Text = "ERR" : If Errset Is Nothing Then Errset = H098B

            ' Focus moves only when at least one code failed. With no errors, focus stays where it
            ' was.
            If Errset IsNot Nothing Then Errset.Focus()

            ' The error print page opens whether or not any marker shows "ERR". The True return
            ' value therefore means the checks ran without an exception, not that the data passed.
            pm.gskbn1 = "K"
            ' pm is stored in Session after gskbn1 is set to "K", so the page opened next can read
            ' the parameters with that value already in place.
            Session("Param") = pm
            Window_Open("KPRINT.aspx?P=ERR1", "エラー印刷")
            Data_Check = True

        Catch ex As Exception
            ' The exception message is shown through JMsgBox, and the return value stays False.
            JMsgBox("Data_Check", ex.Message)
            Exit Function
        Finally
            ' Close runs on both success and failure, so the checker opened above is released even
            ' when a check throws.
            Chk.Close()
        End Try

    End Function
#End Region

#Region "SqlSELECT文"
    '-------------------------------------------------------------------------------
    '　Sqlデータリーダー設定
    '-------------------------------------------------------------------------------
    '   
    '-------------------------------------------------------------------------------
    Private Function Sql_Select_Set() As String

        ' The statement is built by appending one column per line. Each column is aliased with a
        ' tb1_ prefix, so code reading the results must use names like tb1_H091 rather than the
        ' bare column names.
        Sql_Select_Set = ""
        Sql_Select_Set = "select "
        Sql_Select_Set = Sql_Select_Set & " tb1.年度 as tb1_年度"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H091 as tb1_H091"
        Sql_Select_Set = Sql_Select_Set & ",tb1.入力フラグ as tb1_入力フラグ"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H092 as tb1_H092"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H094 as tb1_H094"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H095 as tb1_H095"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H097 as tb1_H097"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H098 as tb1_H098"
        Sql_Select_Set = Sql_Select_Set & ",tb1.都道府県番号 as tb1_都道府県番号"
        Sql_Select_Set = Sql_Select_Set & ",tb1.保険者番号 as tb1_保険者番号"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H092A as tb1_H092A"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H095A as tb1_H095A"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H098A as tb1_H098A"
        Sql_Select_Set = Sql_Select_Set & ",tb1.A111 as tb1_A111"
        Sql_Select_Set = Sql_Select_Set & ",tb1.A112 as tb1_A112"
        Sql_Select_Set = Sql_Select_Set & ",tb1.A114 as tb1_A114"
        Sql_Select_Set = Sql_Select_Set & ",tb1.A115 as tb1_A115"
        Sql_Select_Set = Sql_Select_Set & ",tb1.A117 as tb1_A117"
        Sql_Select_Set = Sql_Select_Set & ",tb1.A118 as tb1_A118"
        Sql_Select_Set = Sql_Select_Set & ",tb1.A112A as tb1_A112A"
        Sql_Select_Set = Sql_Select_Set & ",tb1.A115A as tb1_A115A"
        Sql_Select_Set = Sql_Select_Set & ",tb1.A118A as tb1_A118A"
        ' The three input flag columns (入力フラグ, 入力フラグ２, 入力フラグ３) are fetched alongside the data
        ' columns they sit next to in this list.
        Sql_Select_Set = Sql_Select_Set & ",tb1.入力フラグ２ as tb1_入力フラグ２"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H041 as tb1_H041"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H092B as tb1_H092B"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H095B as tb1_H095B"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H098B as tb1_H098B"
        Sql_Select_Set = Sql_Select_Set & ",tb1.A112B as tb1_A112B"
        Sql_Select_Set = Sql_Select_Set & ",tb1.A115B as tb1_A115B"
        Sql_Select_Set = Sql_Select_Set & ",tb1.A118B as tb1_A118B"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H078 as tb1_H078"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H079 as tb1_H079"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H080 as tb1_H080"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H088 as tb1_H088"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H089 as tb1_H089"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H090 as tb1_H090"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H088A as tb1_H088A"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H089A as tb1_H089A"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H090A as tb1_H090A"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H088B as tb1_H088B"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H089B as tb1_H089B"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H090B as tb1_H090B"
        Sql_Select_Set = Sql_Select_Set & ",tb1.入力フラグ３ as tb1_入力フラグ３"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H056 as tb1_H056"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H057 as tb1_H057"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H058 as tb1_H058"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H059 as tb1_H059"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H011 as tb1_H011"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H012 as tb1_H012"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H013 as tb1_H013"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H014 as tb1_H014"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H015 as tb1_H015"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H017 as tb1_H017"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H018 as tb1_H018"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H019 as tb1_H019"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H071 as tb1_H071"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H081 as tb1_H081"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H060 as tb1_H060"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H013A as tb1_H013A"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H014A as tb1_H014A"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H015A as tb1_H015A"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H081A as tb1_H081A"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H023A as tb1_H023A"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H023 as tb1_H023"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H024 as tb1_H024"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H024A as tb1_H024A"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H025A as tb1_H025A"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H025 as tb1_H025"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H027 as tb1_H027"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H028 as tb1_H028"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H029 as tb1_H029"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H013B as tb1_H013B"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H014B as tb1_H014B"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H015B as tb1_H015B"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H023B as tb1_H023B"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H024B as tb1_H024B"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H025B as tb1_H025B"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H081B as tb1_H081B"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H016 as tb1_H016"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H022 as tb1_H022"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H020 as tb1_H020"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H016A as tb1_H016A"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H016B as tb1_H016B"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H026 as tb1_H026"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H030 as tb1_H030"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H026A as tb1_H026A"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H026B as tb1_H026B"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H100 as tb1_H100"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H093 as tb1_H093"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H096 as tb1_H096"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H099 as tb1_H099"
        Sql_Select_Set = Sql_Select_Set & ",tb1.A120 as tb1_A120"
        Sql_Select_Set = Sql_Select_Set & ",tb1.A113 as tb1_A113"
        Sql_Select_Set = Sql_Select_Set & ",tb1.A116 as tb1_A116"
        Sql_Select_Set = Sql_Select_Set & ",tb1.A119 as tb1_A119"
        Sql_Select_Set = Sql_Select_Set & ",tb1.省令8条 as tb1_省令8条"
        ' UPDCHK is read together with the data columns, so it is available with the same row.
        Sql_Select_Set = Sql_Select_Set & ",tb1.UPDCHK as tb1_UPDCHK"
        ' Only 様式22H is read, under the alias tb1, with no joins.
        Sql_Select_Set = Sql_Select_Set & " from 様式22H as tb1"
        ' The year is wrapped in single quotes, while the prefecture and insurer numbers are
        ' appended unquoted through ToString. For example, prefecture 13 and insurer 12345 produce
        ' "tb1.都道府県番号 =  13  and  tb1.保険者番号 =  12345", with the year placed between quotes before
        ' them.
        Sql_Select_Set = Sql_Select_Set & "  where tb1.年度 = " & " '" & CStr(gﾈﾝﾄﾞ) & "' " & _
                                          " and " & _
                                          " tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " " & _
                                          " and " & _
                                          " tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString
        ' A closing semicolon ends the single statement. The string is returned as built and is
        ' not executed here.
        Sql_Select_Set = Sql_Select_Set & ";"

    End Function
#End Region

End Class
