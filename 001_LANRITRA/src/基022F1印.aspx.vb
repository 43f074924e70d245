' Turns the stored form-22 figures into a PDF. On each request the page takes the session
' parameters and builds one PostgreSQL SELECT that joins the three form-22 tables with the
' insurer, prefecture, status and era tables. It runs that SELECT through the ODBC wrapper and
' binds the first result table to the local RDLC report as "DataSet1". It then renders the report
' to PDF and writes the bytes straight to the response. The request must carry a "Param" session
' entry, and a failure after connecting shows as a JavaScript alert.
Imports System.Data.Odbc
Imports Microsoft.Reporting.WebForms

Public Class 基022F1印
    Inherits System.Web.UI.Page

    '共通クラス
    Private cm As New ClsCommon

    ''' <summary>
    ''' Placeholder only; Page_Load replaces it with the session's "Param" object before any field
    ''' below is read.
    ''' </summary>
    Private pm As New ClsCommon.Param_Struct

    'ユーザーID
    Private guserid As String

    'グループ 
    Private gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer  '   : integer 
    ''' <summary>
    ''' Decides how far back the report month goes in Sql_Select_Set, and when gikbn1 is 0 it is
    ''' also the one insurer selected.
    ''' </summary>
    Private gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer    '   : integer 
    ''' <summary>
    ''' Year-month used for the gm2 era join and as the base for the report month stuki.
    ''' </summary>
    Private gﾈﾝｹﾞﾂ As Date
    ''' <summary>
    ''' Only its year is used: in the key, the WHERE filter, the 基様式選択表 lookup and the gm1 era join.
    ''' </summary>
    Private gﾈﾝﾄﾞ As Date
    Private gdiv As Integer           '   :  integer 
    Private gmenu As String           '   : char 
    ''' <summary>
    ''' Filter mode for Sql_Select_Set: 0 picks the single insurer gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, 1 picks every
    ''' insurer of the prefecture flagged SEL = 1, and any other value matches no rows.
    ''' </summary>
    Private gikbn1 As Integer         '   : integer S=1[国保]
    Private gikbn2 As Integer         '   : integer
    Private gikbn3 As Integer         '   : integer
    Private gskbn1 As String          '   : char 
    Private gskbn2 As String          '   : char 
    Private gskbn3 As String          '   : char
    ''' <summary>
    ''' Fixed-width key built from the session values; its parts are 4+6+2+3+2 characters when each
    ''' number fits its width.
    ''' </summary>
    Private gchkkey As String
    'グループ独自---------------------------------
    Private gupdchk(8) As String

    '**********************************************************************
    '**********************************************************************
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Response.Redirect ends the response by default, so without a session the code below
        ' never runs against an empty parameter set.
        If Session("Param") Is Nothing Then
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            ' The session entry must convert to ClsCommon.Param_Struct, or this assignment throws
            ' at run time.
            pm = Session("Param")
        End If

        'ユーザーＩＤ
        guserid = pm.guserid

        'グループ 
        gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ   '   : integer 
        gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ         '   : integer 
        gﾈﾝｹﾞﾂ = pm.gﾈﾝｹﾞﾂ
        gﾈﾝﾄﾞ = pm.gﾈﾝﾄﾞ
        gdiv = pm.gdiv                     '   :  integer 
        gmenu = pm.gmenu                   '   : char 
        gikbn1 = pm.gikbn1                 '   : integer S=1[国保]
        gikbn2 = pm.gikbn2                 '   : integer
        gikbn3 = pm.gikbn3                 '   : integer
        gskbn1 = pm.gskbn1                 '   : char 
        gskbn2 = pm.gskbn2                 '   : char 
        gskbn3 = pm.gskbn3                 '   : char

        'KEY
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") + gﾈﾝｹﾞﾂ.ToString("yyyyMM") + gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") + gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") + gdiv.ToString("d2")

        ' Physical path of the application root with a trailing separator; the .rdlc file name is
        ' appended to it below.
        Dim wPath As String = System.Web.HttpContext.Current.Server.MapPath(Request.ApplicationPath + "/")

        Dim cn As New OdbcDbIf
        Dim ds As New System.Data.DataSet("DataSet1")
        Dim dataS As New ReportDataSource

        ' The SQL is built outside the Try, so an exception while building it is not turned into
        ' an alert and reaches ASP.NET unhandled.
        Dim sSql As String = Sql_Select_Set()

        Try
            'DB接続
            cn.Connect("kokuho", "kokuho", "kokuho", -1) 'PostgreSQLに接続
            'SQL発行
            ds = cn.ExecuteSql3(sSql, -1)

            ' Reset clears any earlier report definition and data sources, so this request's path
            ' and its one source are the only ones in use.
            ReportViewer1.Reset()
            ReportViewer1.LocalReport.ReportPath = wPath + "基022F1印.rdlc"

            ' The name must match the dataset name declared in the RDLC, or the report cannot find
            ' its data.
            dataS.Name = "DataSet1"
            ' Only the first table is bound; Sql_Select_Set produces a single statement, so that
            ' table holds all the rows.
            dataS.Value = ds.Tables(0)

            ' Each report field reads one aliased column, such as tb2_H05301, from this table.
            ReportViewer1.LocalReport.DataSources.Add(dataS)

            'PDF出力
            Dim bytBuff As Byte() = ReportViewer1.LocalReport.Render("PDF", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
            Response.ContentType = "Application/pdf"
            Response.BinaryWrite(bytBuff)
            ' Response.End raises ThreadAbortException; the first Catch below absorbs it, so a
            ' finished PDF is not reported as an error.
            Response.End()

            ds.Dispose()
            dataS = Nothing
        Catch ex As System.Threading.ThreadAbortException
            'Response.End()を受けて、Response.End()で終了した場合
        Catch ex As Exception
            '通常の例外
            JMsgBox("Page_Load", ex.Message)
        Finally
            'DBのクローズ
            cn.Disconnect()
        End Try

    End Sub

    ''' <summary>
    ''' Returns the whole SELECT text. Every column alias carries its table alias as a prefix, so
    ''' columns with the same name from tb1, tb2 and tb3 stay distinct report fields. Most measures
    ''' come in groups of four with suffixes 01 to 04. Session values are written into the text as
    ''' literals, not passed as parameters.
    ''' </summary>
    Private Function Sql_Select_Set() As String
        Dim sSql As String = ""

        sSql = "select "

        ' Key columns come first. The joins and the ORDER BY below match on the same three
        ' columns.
        sSql = sSql & " tb1.年度 as tb1_年度"
        sSql = sSql & ",tb1.都道府県番号 as tb1_都道府県番号"
        sSql = sSql & ",tb1.保険者番号 as tb1_保険者番号"
        '属性
        sSql = sSql & ",tb1.省令8条 as tb1_省令8条"
        sSql = sSql & ",tb1.H011I as tb1_H011I"
        sSql = sSql & ",tb1.H012I as tb1_H012I"
        sSql = sSql & ",tb1.H013I as tb1_H013I"
        sSql = sSql & ",tb1.H014I as tb1_H014I"
        sSql = sSql & ",tb1.H015I as tb1_H015I"
        sSql = sSql & ",tb1.H016I as tb1_H016I"
        sSql = sSql & ",tb1.H017I as tb1_H017I"
        sSql = sSql & ",tb1.H018I as tb1_H018I"
        sSql = sSql & ",tb1.H019I as tb1_H019I"
        sSql = sSql & ",tb1.H020I as tb1_H020I"
        sSql = sSql & ",tb1.H022I as tb1_H022I"
        ' Each measure group has four columns with suffixes 01 to 04; the RDLC reads them by these
        ' aliases.
        sSql = sSql & ",tb1.H02201 as tb1_H02201"
        sSql = sSql & ",tb1.H02202 as tb1_H02202"
        sSql = sSql & ",tb1.H02203 as tb1_H02203"
        sSql = sSql & ",tb1.H02204 as tb1_H02204"
        sSql = sSql & ",tb1.H04101 as tb1_H04101"
        sSql = sSql & ",tb1.H04102 as tb1_H04102"
        sSql = sSql & ",tb1.H04103 as tb1_H04103"
        sSql = sSql & ",tb1.H04104 as tb1_H04104"

        '前期高齢者2
        sSql = sSql & ",tb1.H01101 as tb1_H01101"
        sSql = sSql & ",tb1.H01102 as tb1_H01102"
        sSql = sSql & ",tb1.H01103 as tb1_H01103"
        sSql = sSql & ",tb1.H01104 as tb1_H01104"

        '糖尿病等重症化予防
        sSql = sSql & ",tb1.H01201 as tb1_H01201"
        sSql = sSql & ",tb1.H01202 as tb1_H01202"
        sSql = sSql & ",tb1.H01203 as tb1_H01203"
        sSql = sSql & ",tb1.H01204 as tb1_H01204"

        '認知機能低下対策
        sSql = sSql & ",tb1.H01301 as tb1_H01301"
        sSql = sSql & ",tb1.H01302 as tb1_H01302"
        sSql = sSql & ",tb1.H01303 as tb1_H01303"
        sSql = sSql & ",tb1.H01304 as tb1_H01304"

        'ポイント（後期高齢者）
        sSql = sSql & ",tb1.H01401 as tb1_H01401"
        sSql = sSql & ",tb1.H01402 as tb1_H01402"
        sSql = sSql & ",tb1.H01403 as tb1_H01403"
        sSql = sSql & ",tb1.H01404 as tb1_H01404"


        '歯科健診
        sSql = sSql & ",tb1.H01501 as tb1_H01501"
        sSql = sSql & ",tb1.H01502 as tb1_H01502"
        sSql = sSql & ",tb1.H01503 as tb1_H01503"
        sSql = sSql & ",tb1.H01504 as tb1_H01504"

        '歯科健康教育
        sSql = sSql & ",tb1.H01601 as tb1_H01601"
        sSql = sSql & ",tb1.H01602 as tb1_H01602"
        sSql = sSql & ",tb1.H01603 as tb1_H01603"
        sSql = sSql & ",tb1.H01604 as tb1_H01604"

        '若年者歯科健診
        sSql = sSql & ",tb1.H01701 as tb1_H01701"
        sSql = sSql & ",tb1.H01702 as tb1_H01702"
        sSql = sSql & ",tb1.H01703 as tb1_H01703"
        sSql = sSql & ",tb1.H01704 as tb1_H01704"

        '若年者歯科健康教育
        sSql = sSql & ",tb1.H01801 as tb1_H01801"
        sSql = sSql & ",tb1.H01802 as tb1_H01802"
        sSql = sSql & ",tb1.H01803 as tb1_H01803"
        sSql = sSql & ",tb1.H01804 as tb1_H01804"

        '心電図検査
        sSql = sSql & ",tb1.H01901 as tb1_H01901"
        sSql = sSql & ",tb1.H01902 as tb1_H01902"
        sSql = sSql & ",tb1.H01903 as tb1_H01903"
        sSql = sSql & ",tb1.H01904 as tb1_H01904"

        '骨粗鬆症検診
        sSql = sSql & ",tb1.H02001 as tb1_H02001"
        sSql = sSql & ",tb1.H02002 as tb1_H02002"
        sSql = sSql & ",tb1.H02003 as tb1_H02003"
        sSql = sSql & ",tb1.H02004 as tb1_H02004"



        '人間ドック
        sSql = sSql & ",tb1.H01001 as tb1_H01001"
        sSql = sSql & ",tb1.H01002 as tb1_H01002"
        sSql = sSql & ",tb1.H01003 as tb1_H01003"
        sSql = sSql & ",tb1.H01004 as tb1_H01004"


        '短期人間ドック
        sSql = sSql & ",tb2.H024I as tb2_H024I"
        '一日人間ドック
        sSql = sSql & ",tb2.H023I as tb2_H023I"
        '脳疾患
        sSql = sSql & ",tb2.H025I as tb2_H025I"

        '心疾患
        sSql = sSql & ",tb2.H026I as tb2_H026I"

        '4:腎不全
        sSql = sSql & ",tb2.H053I as tb2_H053I"
        '5:生活機能
        sSql = sSql & ",tb2.H063I as tb2_H063I"
        '6:口腔機能
        sSql = sSql & ",tb2.H064I as tb2_H064I"
        '7:重複頻複
        sSql = sSql & ",tb2.H054I as tb2_H054I"
        '8:栄養
        sSql = sSql & ",tb2.H055I as tb2_H055I"
        '9:服薬
        sSql = sSql & ",tb2.H065I as tb2_H065I"
        '10:こころ
        sSql = sSql & ",tb2.H066I as tb2_H066I"
        '11:保健指導対象外
        sSql = sSql & ",tb2.H056I as tb2_H056I"
        '12:一般介護予防
        sSql = sSql & ",tb2.H057I as tb2_H057I"
        '13:他
        sSql = sSql & ",tb2.H058I as tb2_H058I"
        '14:状態
        sSql = sSql & ",tb2.H059I as tb2_H059I"
        '51:目標・重症
        sSql = sSql & ",tb2.H060I as tb2_H060I"

        '短期人間ドック
        sSql = sSql & ",tb2.H02301 as tb2_H02301"
        sSql = sSql & ",tb2.H02302 as tb2_H02302"
        sSql = sSql & ",tb2.H02303 as tb2_H02303"
        sSql = sSql & ",tb2.H02304 as tb2_H02304"

        '一日人間ドック
        sSql = sSql & ",tb2.H02401 as tb2_H02401"
        sSql = sSql & ",tb2.H02402 as tb2_H02402"
        sSql = sSql & ",tb2.H02403 as tb2_H02403"
        sSql = sSql & ",tb2.H02404 as tb2_H02404"
        '脳疾患Ｈ
        sSql = sSql & ",tb2.H02501 as tb2_H02501"
        sSql = sSql & ",tb2.H02502 as tb2_H02502"
        sSql = sSql & ",tb2.H02503 as tb2_H02503"
        sSql = sSql & ",tb2.H02504 as tb2_H02504"
        '心疾患Ｈ
        sSql = sSql & ",tb2.H02601 as tb2_H02601"
        sSql = sSql & ",tb2.H02602 as tb2_H02602"
        sSql = sSql & ",tb2.H02603 as tb2_H02603"
        sSql = sSql & ",tb2.H02604 as tb2_H02604"

        '4:腎不全
        sSql = sSql & ",tb2.H05301 as tb2_H05301"
        sSql = sSql & ",tb2.H05302 as tb2_H05302"
        sSql = sSql & ",tb2.H05303 as tb2_H05303"
        sSql = sSql & ",tb2.H05304 as tb2_H05304"

        '5:生活機能
        sSql = sSql & ",tb2.H06301 as tb2_H06301"
        sSql = sSql & ",tb2.H06302 as tb2_H06302"
        sSql = sSql & ",tb2.H06303 as tb2_H06303"
        sSql = sSql & ",tb2.H06304 as tb2_H06304"

        '6:口腔機能
        sSql = sSql & ",tb2.H05401 as tb2_H05401"
        sSql = sSql & ",tb2.H05402 as tb2_H05402"
        sSql = sSql & ",tb2.H05403 as tb2_H05403"
        sSql = sSql & ",tb2.H05404 as tb2_H05404"

        '7:重複頻複
        sSql = sSql & ",tb2.H06401 as tb2_H06401"
        sSql = sSql & ",tb2.H06402 as tb2_H06402"
        sSql = sSql & ",tb2.H06403 as tb2_H06403"
        sSql = sSql & ",tb2.H06404 as tb2_H06404"

        '8:栄養
        sSql = sSql & ",tb2.H05501 as tb2_H05501"
        sSql = sSql & ",tb2.H05502 as tb2_H05502"
        sSql = sSql & ",tb2.H05503 as tb2_H05503"
        sSql = sSql & ",tb2.H05504 as tb2_H05504"

        '9:服薬
        sSql = sSql & ",tb2.H06501 as tb2_H06501"
        sSql = sSql & ",tb2.H06502 as tb2_H06502"
        sSql = sSql & ",tb2.H06503 as tb2_H06503"
        sSql = sSql & ",tb2.H06504 as tb2_H06504"

        '10:こころ
        sSql = sSql & ",tb2.H05601 as tb2_H05601"
        sSql = sSql & ",tb2.H05602 as tb2_H05602"
        sSql = sSql & ",tb2.H05603 as tb2_H05603"
        sSql = sSql & ",tb2.H05604 as tb2_H05604"

        '11:保健指導対象外
        sSql = sSql & ",tb2.H06601 as tb2_H06601"
        sSql = sSql & ",tb2.H06602 as tb2_H06602"
        sSql = sSql & ",tb2.H06603 as tb2_H06603"
        sSql = sSql & ",tb2.H06604 as tb2_H06604"

        '12:一般介護予防
        sSql = sSql & ",tb2.H05701 as tb2_H05701"
        sSql = sSql & ",tb2.H05702 as tb2_H05702"
        sSql = sSql & ",tb2.H05703 as tb2_H05703"
        sSql = sSql & ",tb2.H05704 as tb2_H05704"

        '13:他
        sSql = sSql & ",tb2.H05801 as tb2_H05801"
        sSql = sSql & ",tb2.H05802 as tb2_H05802"
        sSql = sSql & ",tb2.H05803 as tb2_H05803"
        sSql = sSql & ",tb2.H05804 as tb2_H05804"

        '14:状態
        sSql = sSql & ",tb2.H05901 as tb2_H05901"
        sSql = sSql & ",tb2.H05902 as tb2_H05902"
        sSql = sSql & ",tb2.H05903 as tb2_H05903"
        sSql = sSql & ",tb2.H05904 as tb2_H05904"

        '51:目標・重症
        sSql = sSql & ",tb2.H06001 as tb2_H06001"
        sSql = sSql & ",tb2.H06002 as tb2_H06002"
        sSql = sSql & ",tb2.H06003 as tb2_H06003"
        sSql = sSql & ",tb2.H06004 as tb2_H06004"


        '------------------1) 特定健診[未受診者]該当者数-----------------
        '特定健診Ｆ (高齢)
        sSql = sSql & ",tb3.H093I as tb3_H093I"
        '特定健診Ｆ (後期)
        sSql = sSql & ",tb3.H094I as tb3_H094I"
        '特定健診Ｆ (重複状態)
        sSql = sSql & ",tb3.H095I as tb3_H095I"
        '特定健診Ｆ (確定状態)
        sSql = sSql & ",tb3.H096I as tb3_H096I"

        '------------------4) 特定保健指導 「対象者数(動機付支援6ヶ月実施)」-----------------
        '特定保健指導Ｆ (高齢)
        sSql = sSql & ",tb3.H113I as tb3_H113I"
        '特定保健指導Ｆ (後期)
        sSql = sSql & ",tb3.H114I as tb3_H114I"
        '特定保健指導Ｆ (重症化)
        sSql = sSql & ",tb3.H115I as tb3_H115I"

        '特定保健指導Ｆ (対象者)
        sSql = sSql & ",tb3.H116I as tb3_H116I"

        '特定健診Ｆ (性年順 特定健診受診者数 ・該当者数)
        '特定健診受診者数に関する情報
        '早期健診 40-64歳
        sSql = sSql & ",tb3.H09301 as tb3_H09301"
        sSql = sSql & ",tb3.H09302 as tb3_H09302"
        sSql = sSql & ",tb3.H09303 as tb3_H09303"
        sSql = sSql & ",tb3.H09304 as tb3_H09304"
        '対象者数
        sSql = sSql & ",tb3.H11301 as tb3_H11301"
        sSql = sSql & ",tb3.H11302 as tb3_H11302"
        sSql = sSql & ",tb3.H11303 as tb3_H11303"
        sSql = sSql & ",tb3.H11304 as tb3_H11304"


        '新規 40-64歳
        sSql = sSql & ",tb3.H09401 as tb3_H09401"
        sSql = sSql & ",tb3.H09402 as tb3_H09402"
        sSql = sSql & ",tb3.H09403 as tb3_H09403"
        sSql = sSql & ",tb3.H09404 as tb3_H09404"
        '対象者数
        sSql = sSql & ",tb3.H11401 as tb3_H11401"
        sSql = sSql & ",tb3.H11402 as tb3_H11402"
        sSql = sSql & ",tb3.H11403 as tb3_H11403"
        sSql = sSql & ",tb3.H11404 as tb3_H11404"


        '継続 40-64歳
        sSql = sSql & ",tb3.H09501 as tb3_H09501"
        sSql = sSql & ",tb3.H09502 as tb3_H09502"
        sSql = sSql & ",tb3.H09503 as tb3_H09503"
        sSql = sSql & ",tb3.H09504 as tb3_H09504"
        '対象者数
        sSql = sSql & ",tb3.H11501 as tb3_H11501"
        sSql = sSql & ",tb3.H11502 as tb3_H11502"
        sSql = sSql & ",tb3.H11503 as tb3_H11503"
        sSql = sSql & ",tb3.H11504 as tb3_H11504"


        '重複継続 40-64歳
        sSql = sSql & ",tb3.H09601 as tb3_H09601"
        sSql = sSql & ",tb3.H09602 as tb3_H09602"
        sSql = sSql & ",tb3.H09603 as tb3_H09603"
        sSql = sSql & ",tb3.H09604 as tb3_H09604"
        '対象者数
        sSql = sSql & ",tb3.H11601 as tb3_H11601"
        sSql = sSql & ",tb3.H11602 as tb3_H11602"
        sSql = sSql & ",tb3.H11603 as tb3_H11603"
        sSql = sSql & ",tb3.H11604 as tb3_H11604"


        'Ｍ保険者
        sSql = sSql & ", hm1.TNM as hm1_TNM"
        sSql = sSql & ", hm1.HNM as hm1_HNM"
        'M都道府県
        sSql = sSql & ", tm1.TNM as tm1_TNM"
        '保険者コード6桁
        sSql = sSql & ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"

        '保険者状況Ｆ          情報
        sSql = sSql & ", jm1.ﾁｪｯｸ日付 as jm1_ﾁｪｯｸ日付"
        ' Formats the check time as a 24-hour text so the report does not depend on the driver's
        ' time type.
        sSql = sSql & ", to_char(jm1.ﾁｪｯｸ時間,'HH24:MI:SS') as jm1_ﾁｪｯｸ時間"

        'M元号
        sSql = sSql & ", gm1.GENGO as gm1_GENGO"
        sSql = sSql & ", gm1.SDATE as gm1_SDATE"
        sSql = sSql & ", gm2.GENGO as gm2_GENGO"
        sSql = sSql & ", gm2.SDATE as gm2_SDATE"
        sSql = sSql & ", gm3.GENGO as gm3_GENGO"
        sSql = sSql & ", gm3.SDATE as gm3_SDATE"

        '対象月　Ｙ ※　　　和暦 ２２　３月→平成２１年１２月　※年度３月のときは２年度
        Dim stuki As Date = IIf((gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299) Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999, DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ))
        ' stuki enters the query as a literal in VB's default Date-to-String form, so its text
        ' follows the server culture.
        sSql = sSql & ",'" & stuki & "' as stuki"

        sSql = sSql & " from 様式22HF1 as tb1"
        ' Both joins are inner joins, so a year, prefecture and insurer appears only when all
        ' three tables have a row for it.
        sSql = sSql & " inner join 様式22HF12 as tb2 on tb1.年度 =  tb2.年度 and tb1.都道府県番号 =  tb2.都道府県番号 and tb1.保険者番号 =  tb2.保険者番号"
        sSql = sSql & " inner join 様式22HF13 as tb3 on tb1.年度 =  tb3.年度 and tb1.都道府県番号 =  tb3.都道府県番号 and tb1.保険者番号 =  tb3.保険者番号"

        'Ｍ保険者
        sSql = sSql & " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号"
        'Ｍ都道府県 
        sSql = sSql & " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号"
        '保険者状況Ｆ          情報
        sSql = sSql & " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間 from 調状況Ｆ group by NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間) as jm1 on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.HCD=tb1.保険者番号 and jm1.DIV='K'"

        ' The three era joins have no link to tb1 and match on whether the date falls inside SDATE
        ' to EDATE. The yyyyMMdd strings are fixed width, so comparing them as text follows date
        ' order. When no era matches, the era columns are null.
        sSql = sSql & " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        sSql = sSql & " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        sSql = sSql & " left join GENGO as gm3 on gm3.SDATE <= '" & stuki.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & stuki.ToString("yyyyMMdd") & "'"

        ' The year is compared with the Date's default string form, the same form used in the
        ' 基様式選択表 subquery below.
        sSql = sSql & "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "'"

        sSql = sSql & "  and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() & ""
        ' The session value is written in as a constant, so PostgreSQL keeps exactly one branch of
        ' the OR: the single insurer when it is 0, the SEL filter when it is 1.
        sSql = sSql & "  and  (( " & gikbn1.ToString() & " = 0  and  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString() & ")"
        ' This scalar subquery must return at most one 保険者マスタ row per prefecture and insurer, or
        ' PostgreSQL rejects the query.
        sSql = sSql & "  or  ( " & gikbn1.ToString() & " = 1  and   (select SEL from 保険者マスタ where  TCD = tb1.都道府県番号  and  HCD = tb1.保険者番号)  = 1))"
        ' Insurers with no 基様式選択表 row for the year get a null here, which never equals 1, so they
        ' are left out.
        sSql = sSql & "  and   (select Y022F from 基様式選択表 where  NENDO =  '" & gﾈﾝﾄﾞ & "' and  TCD = tb1.都道府県番号  and  HCD = tb1.保険者番号)  = 1"

        ' The rows are sorted so that, in mode 1, the PDF lists the insurers in a fixed order.
        sSql = sSql & " ORDER BY  tb1.年度 ASC,tb1.都道府県番号 ASC,tb1.保険者番号 ASC"
        sSql = sSql & ";"

        Return sSql

    End Function

    '---------------------------------------------------------------------
    'Sub    : JMsgBox
    'Date   : 2014.09.01
    'Purpose: JavaScriptのアラートを実行する
    '   Parameter   内容
    'Input:     pMsg1   メッセージ内容(改行可)
    '           pMsg2   同上
    'Output:    なし
    '---------------------------------------------------------------------
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)
        ' Used by Page_Load with the method name and the exception message. It writes a script
        ' block into the page output, so the alert appears only when the response is not replaced
        ' by a PDF.
        Dim sScript As String
        sScript = "<script language=javascript>"
        ' JavaScriptStringEncode escapes quotes, backslashes and line breaks, so each message
        ' stays inside the single-quoted literal. The literal \n puts the two messages on separate
        ' lines of the alert.
        sScript = sScript & "alert('" & HttpUtility.JavaScriptStringEncode(pMsg1) & "\n" & HttpUtility.JavaScriptStringEncode(pMsg2) & "');"
        sScript = sScript & "</script>"
        Response.Write(sScript)

    End Sub



End Class
