Imports System.Data.Odbc
Partial Public Class 給付率2
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Per-request copies of the session Param fields. Page_Load refills them on every request,
    ''' including postbacks, so they hold valid values only after Page_Load has run. The click
    ''' handlers depend on this because ASP.NET raises Load before control events. gﾈﾝﾄﾞ is the year
    ''' key used by every query on this page, and gmenu is the return destination.
    ''' </summary>
    Dim guserid As String
    Dim gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer
    Dim gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer
    Dim gﾈﾝｹﾞﾂ As Date
    Dim gﾈﾝﾄﾞ As Date
    Dim gdiv As Integer
    Dim gmenu As String
    Dim gmenu1 As String
    Dim gmenu2 As String
    Dim gmenu3 As String
    Dim gikbn1 As Integer
    Dim gikbn2 As Integer
    Dim gikbn3 As Integer
    Dim gskbn1 As String
    Dim gskbn2 As String
    Dim gskbn3 As String
    Dim gchkkey As String
    Dim gupdchk(8) As String

    ''' <summary>
    ''' Used on first load for GetWareki. 終了_Click declares a local ClsJan that is also named cm, so
    ''' this field is hidden inside that handler.
    ''' </summary>
    Dim cm As New ClsCommon
    ''' <summary>
    ''' Filled from Session("Param") in Page_Load. The value set here is only a placeholder until
    ''' that assignment.
    ''' </summary>
    Dim pm As New ClsCommon.Param_Struct

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        '---------------------------------------------------------------------------------------
        '   ロード時の処理
        '---------------------------------------------------------------------------------------

        If Session("Param") Is Nothing Then
            'タイムアウト
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            '親から値を受取る
            pm = Session("Param")

        End If

        ' Reached only when the session holds Param. Response.Redirect with its default arguments
        ' ends the response, so a timed-out request never gets here.
        guserid = pm.guserid
        gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        gﾈﾝｹﾞﾂ = pm.gﾈﾝｹﾞﾂ
        gﾈﾝﾄﾞ = pm.gﾈﾝﾄﾞ
        gdiv = pm.gdiv
        gmenu = pm.gmenu
        gmenu1 = pm.gmenu1
        gmenu2 = pm.gmenu2
        gmenu3 = pm.gmenu3
        gikbn1 = pm.gikbn1
        gikbn2 = pm.gikbn2
        gikbn3 = pm.gikbn3
        gskbn1 = pm.gskbn1
        gskbn2 = pm.gskbn2
        gskbn3 = pm.gskbn3

        If Not IsPostBack Then
            ' The Date is compared against the string, so VB converts the literal to a date. For
            ' 2019/01/01 the label is built from the date five months later: "20190601" is passed
            ' to GetWareki. Every other year passes the stored date itself, for example
            ' "20200401".
            If gﾈﾝﾄﾞ = "2019/01/01" Then
                NENDO.Text = cm.GetWareki(DateAdd("M", 5, gﾈﾝﾄﾞ).ToString("yyyyMMdd")) & "年度"
            Else
                NENDO.Text = cm.GetWareki(gﾈﾝﾄﾞ.ToString("yyyyMMdd")) & "年度"
            End If

            率01.Attributes.Add("onfocus", "this.select();")
            率02.Attributes.Add("onfocus", "this.select();")
            率03.Attributes.Add("onfocus", "this.select();")
            率04.Attributes.Add("onfocus", "this.select();")
            率05.Attributes.Add("onfocus", "this.select();")
            率06.Attributes.Add("onfocus", "this.select();")
            率07.Attributes.Add("onfocus", "this.select();")
            率08.Attributes.Add("onfocus", "this.select();")
            率09.Attributes.Add("onfocus", "this.select();")
            率10.Attributes.Add("onfocus", "this.select();")
            率11.Attributes.Add("onfocus", "this.select();")
            率12.Attributes.Add("onfocus", "this.select();")
            率13.Attributes.Add("onfocus", "this.select();")
            率14.Attributes.Add("onfocus", "this.select();")
            率15.Attributes.Add("onfocus", "this.select();")
            率16.Attributes.Add("onfocus", "this.select();")
            率17.Attributes.Add("onfocus", "this.select();")
            率18.Attributes.Add("onfocus", "this.select();")
            率19.Attributes.Add("onfocus", "this.select();")
            率20.Attributes.Add("onfocus", "this.select();")
            率21.Attributes.Add("onfocus", "this.select();")

            ' Row controls are found by prefix plus a two-digit index, 01 to 21, so each of those
            ' 21 IDs must exist as a TextBox. Otherwise FindControl gives Nothing and setting the
            ' property throws. The ReadOnly and Visible settings are made only on first load and
            ' are carried across postbacks by view state.
            Dim i As Integer
            For i = 1 To 21
                CType(Page.FindControl("区分" & i.ToString("00")), System.Web.UI.WebControls.TextBox).ReadOnly = True
                CType(Page.FindControl("区分名" & i.ToString("00")), System.Web.UI.WebControls.TextBox).ReadOnly = True
                CType(Page.FindControl("保区" & i.ToString("00")), System.Web.UI.WebControls.TextBox).ReadOnly = True
                CType(Page.FindControl("保区" & i.ToString("00")), System.Web.UI.WebControls.TextBox).Visible = False
                CType(Page.FindControl("保区名" & i.ToString("00")), System.Web.UI.WebControls.TextBox).ReadOnly = True
                CType(Page.FindControl("業区" & i.ToString("00")), System.Web.UI.WebControls.TextBox).ReadOnly = True
                CType(Page.FindControl("業区" & i.ToString("00")), System.Web.UI.WebControls.TextBox).Visible = False
                CType(Page.FindControl("業区名" & i.ToString("00")), System.Web.UI.WebControls.TextBox).ReadOnly = True
            Next i

            率09元.Visible = False
            率13元.Visible = False

            終了.OnClientClick = "return confirm('登録してもよろしいですか？');"


            ' Loads the saved rates for gﾈﾝﾄﾞ into the 21 rows. Its return value is ignored
            ' because it is always True.
            Call Data_Set()

        End If

    End Sub
    ''' <summary>
    ''' Opens the connection, runs the year query and hands the reader to Gamen_Set. It returns True
    ''' in every case, including failure, so the only sign of an error is the alert queued by
    ''' JMsgBox.
    ''' </summary>
    Private Function Data_Set() As Boolean

        '---------------------------------------------------------------------------------------
        '   データセット
        '---------------------------------------------------------------------------------------

        Dim Rd As OdbcDataReader = Nothing
        ' The SQL comes from Sql_Select_Set, which reads gﾈﾝﾄﾞ. That is why this must run after
        ' Page_Load has copied the session values.
        Dim strSQL As String = ""
        Dim CN As New OdbcDbIf

        '   読込
        strSQL = Sql_Select_Set()
        ' Any exception from connecting, querying or filling controls lands in the Catch. This
        ' includes a missing control or more than 21 rows in Gamen_Set.
        Try
            CN.Connect("kokuho", "kokuho", "kokuho")
            Rd = CN.ExecuteSql2(strSQL)
            ' When the year has no rows, Gamen_Set is skipped and the textboxes keep their markup
            ' values. The hidden originals for rows 9 and 13 also stay unset.
            If Rd.HasRows = True Then
                Call Gamen_Set(Rd)
            End If
            ' The reader is disposed after the connection is closed. Both steps are repeated in
            ' the Catch so that a failure part-way through still releases them.
            CN.Disconnect()
            Rd.Dispose()
        Catch ex As Exception
            ' Rd stays Nothing if the failure happened before ExecuteSql2 returned, hence the
            ' guard.
            If Rd IsNot Nothing Then Rd.Dispose()
            CN.Disconnect()
            ' The method name is passed as the alert title and also serves as the script key.
            Call JMsgBox("Data_Set", ex.Message)
        End Try

        Return True

    End Function
    ''' <summary>
    ''' Builds the SELECT for all rows of 基礎率 in year gﾈﾝﾄﾞ.
    ''' </summary>
    Private Function Sql_Select_Set() As String

        '------------------------------------------------------------------------------               
        '   検索用　SQL文作成
        '------------------------------------------------------------------------------               

        Dim strSQL As String = ""

        ' The Date is turned into text by string concatenation, which uses the current culture's
        ' format. The query matches only if that text equals how 年度 is stored. The Order By fixes
        ' the screen order: row 01 gets the lowest 区分コード, and Data_Update later writes back by the
        ' code shown in each row.
        strSQL = "Select " _
               & " *" _
               & " From 基礎率" _
               & " Where 年度 ='" & gﾈﾝﾄﾞ & "'" _
               & " Order By 区分コード" _
               & ";"

        ' Returned unchanged to Data_Set.
        Return strSQL

    End Function
    ''' <summary>
    ''' Writes all 21 rates back with one UPDATE per row, keyed by year and the code in that row's
    ''' 区分 box. Only 率 is changed. Call it only after Gamen_Check succeeds, because the rate text is
    ''' placed in the SQL unquoted as a numeric literal.
    ''' </summary>
    Private Function Data_Update() As Boolean

        ' One connection is shared by all 21 statements and closed once at the end.
        Dim CN As New OdbcDbIf
        Dim strSQL As String = ""

        ' No Try block wraps this method, so an exception from Connect or ExecuteSql5 goes up to
        ' 終了_Click, and the redirect there does not happen.
        CN.Connect("kokuho", "kokuho", "kokuho")

        ' Row i pairs 率NN with 区分NN, so edited rates go back to the code that Gamen_Set put in the
        ' same row.
        Dim i As Integer
        For i = 1 To 21

            strSQL = "Update 基礎率"

            ' After Gamen_Check the text looks like "1.500000000", which fits straight into the
            ' SQL as a number.
            strSQL += " Set 率 = " & CType(Page.FindControl("率" & i.ToString("00")), System.Web.UI.WebControls.TextBox).Text

            strSQL += " Where 年度 = '" & gﾈﾝﾄﾞ & "'"
            ' 区分コード is compared without quotes, so the code text from the read-only box is used as
            ' a number.
            strSQL += "   And 区分コード = " & CType(Page.FindControl("区分" & i.ToString("00")), System.Web.UI.WebControls.TextBox).Text

            strSQL += ";"

            ' Each statement runs on its own, in row order.
            CN.ExecuteSql5(strSQL) 'SQLを実行する

        Next i

        '切断
        CN.Disconnect()
        ' Always True.
        Return True


    End Function
    ''' <summary>
    ''' Copies reader rows into the screen rows in query order. Row i takes the i-th record, and
    ''' rows past the last record are left untouched.
    ''' </summary>
    Private Function Gamen_Set(ByVal Rd As OdbcDataReader) As Boolean

        '------------------------------------------------------------------------------
        '   画面セット
        '------------------------------------------------------------------------------
        Dim i As Integer
        ' Repeats the first-load control setup so the layout is the same whenever this method
        ' fills the rows.
        For i = 1 To 21

            CType(Page.FindControl("区分" & i.ToString("00")), System.Web.UI.WebControls.TextBox).ReadOnly = True
            CType(Page.FindControl("区分名" & i.ToString("00")), System.Web.UI.WebControls.TextBox).ReadOnly = True
            CType(Page.FindControl("保区" & i.ToString("00")), System.Web.UI.WebControls.TextBox).ReadOnly = True
            CType(Page.FindControl("保区" & i.ToString("00")), System.Web.UI.WebControls.TextBox).Visible = False
            CType(Page.FindControl("保区名" & i.ToString("00")), System.Web.UI.WebControls.TextBox).ReadOnly = True

            CType(Page.FindControl("業区" & i.ToString("00")), System.Web.UI.WebControls.TextBox).ReadOnly = True
            CType(Page.FindControl("業区" & i.ToString("00")), System.Web.UI.WebControls.TextBox).Visible = False
            CType(Page.FindControl("業区名" & i.ToString("00")), System.Web.UI.WebControls.TextBox).ReadOnly = True

        Next i

        率09元.Visible = False
        率13元.Visible = False

        ' i counts the records read. Row numbers start at 01, so i is raised before each write. A
        ' 22nd record would look up "区分22", which does not exist, and the exception is reported by
        ' Data_Set's Catch.
        i = 0

        ' Read returns False after the last record, ending the loop.
        While Rd.Read

            i = i + 1

            ' Each field is set from the reader value through VB's implicit conversion to String.
            ' Only 区分名称 is checked for DBNull, so the other columns must be non-null.
            CType(Page.FindControl("区分" & i.ToString("00")), System.Web.UI.WebControls.TextBox).Text = Rd("区分コード")
            ' A null name is shown as an empty box, not an error.
            If Not IsDBNull(Rd("区分名称")) Then
                CType(Page.FindControl("区分名" & i.ToString("00")), System.Web.UI.WebControls.TextBox).Text = Rd("区分名称")
            Else
                CType(Page.FindControl("区分名" & i.ToString("00")), System.Web.UI.WebControls.TextBox).Text = ""

            End If

            ' The rate is shown as stored, not reformatted. Formatting to nine decimals happens
            ' only in Gamen_Check.
            CType(Page.FindControl("率" & i.ToString("00")), System.Web.UI.WebControls.TextBox).Text = Rd("率")

            ' The raw value is kept in a hidden box, and its label goes in 保区名.
            CType(Page.FindControl("保区" & i.ToString("00")), System.Web.UI.WebControls.TextBox).Text = Rd("保険者区分")

            ' A value of 1 gives "市町村用", and any other value gives "組 合 用".
            If Rd("保険者区分") = 1 Then
                CType(Page.FindControl("保区名" & i.ToString("00")), System.Web.UI.WebControls.TextBox).Text = "市町村用"
            Else
                CType(Page.FindControl("保区名" & i.ToString("00")), System.Web.UI.WebControls.TextBox).Text = "組 合 用"
            End If

            ' Same pattern as 保険者区分: the hidden code goes in 業区, the label in 業区名.
            CType(Page.FindControl("業区" & i.ToString("00")), System.Web.UI.WebControls.TextBox).Text = Rd("業務区分")

            ' 1 gives "変更申請用", and any other value gives "実績報告用".
            If Rd("業務区分") = 1 Then
                CType(Page.FindControl("業区名" & i.ToString("00")), System.Web.UI.WebControls.TextBox).Text = "変更申請用"
            Else
                CType(Page.FindControl("業区名" & i.ToString("00")), System.Web.UI.WebControls.TextBox).Text = "実績報告用"

            End If



            ' The loaded rates of rows 9 and 13 are kept in the hidden 元 boxes. 終了_Click compares
            ' against these values, which are posted back with the form.
            If i = 9 Then
                率09元.Text = Rd("率")
            End If
            ' Row 13 gets the same treatment as row 9.
            If i = 13 Then
                率13元.Text = Rd("率")
            End If

        End While

        ' Always True.
        Return True

    End Function
    ''' <summary>
    ''' Normalises all 21 rate boxes in place. Full-width characters are narrowed with StrConv mode
    ''' 8, then the text is parsed as Decimal and rewritten with nine decimals. Example: "０．５"
    ''' becomes "0.5", then "0.500000000", and 0.1234567891 becomes "0.123456789". An unparsable box
    ''' is set to "0". Every box is processed even after an error, but only the first bad one gets
    ''' focus.
    ''' </summary>
    Private Function Gamen_Check() As Boolean

        '------------------------------------------------------------------------------
        '   画面チェック
        '------------------------------------------------------------------------------
        Dim wErrFlg As Boolean = False
        ' Stays Nothing unless a box fails, and it is used only when wErrFlg is True.
        Dim wobjErr As System.Web.UI.WebControls.TextBox = Nothing

        '率01    
        率01.Text = StrConv(率01.Text, 8)
        ' The 0D argument only satisfies the ByRef out parameter. The parsed value is read again
        ' with Decimal.Parse in the Else branch. Example: "abc" fails, so the box shows "0".
        If Decimal.TryParse(率01.Text, 0D) = False Then
            率01.Text = 0
            ' The flag keeps the first failing box as the focus target. Later failures are still
            ' reset to "0".
            If wErrFlg = False Then
                wErrFlg = True
                wobjErr = 率01
            End If
        Else
            率01.Text = String.Format("{0:#0.000000000}", Decimal.Parse(率01.Text))
        End If

        '率02    
        率02.Text = StrConv(率02.Text, 8)
        If Decimal.TryParse(率02.Text, 0D) = False Then
            率02.Text = 0
            If wErrFlg = False Then
                wErrFlg = True
                wobjErr = 率02
            End If
        Else
            率02.Text = String.Format("{0:#0.000000000}", Decimal.Parse(率02.Text))
        End If

        '率03    
        率03.Text = StrConv(率03.Text, 8)
        If Decimal.TryParse(率03.Text, 0D) = False Then
            率03.Text = 0
            If wErrFlg = False Then
                wErrFlg = True
                wobjErr = 率03
            End If
        Else
            率03.Text = String.Format("{0:#0.000000000}", Decimal.Parse(率03.Text))
        End If

        '率04    
        率04.Text = StrConv(率04.Text, 8)
        If Decimal.TryParse(率04.Text, 0D) = False Then
            率04.Text = 0
            If wErrFlg = False Then
                wErrFlg = True
                wobjErr = 率04
            End If
        Else
            率04.Text = String.Format("{0:#0.000000000}", Decimal.Parse(率04.Text))
        End If

        '率05    
        率05.Text = StrConv(率05.Text, 8)
        If Decimal.TryParse(率05.Text, 0D) = False Then
            率05.Text = 0
            If wErrFlg = False Then
                wErrFlg = True
                wobjErr = 率05
            End If
        Else
            率05.Text = String.Format("{0:#0.000000000}", Decimal.Parse(率05.Text))
        End If

        '率06    
        率06.Text = StrConv(率06.Text, 8)
        If Decimal.TryParse(率06.Text, 0D) = False Then
            率06.Text = 0
            If wErrFlg = False Then
                wErrFlg = True
                wobjErr = 率06
            End If
        Else
            率06.Text = String.Format("{0:#0.000000000}", Decimal.Parse(率06.Text))
        End If

        '率07    
        率07.Text = StrConv(率07.Text, 8)
        If Decimal.TryParse(率07.Text, 0D) = False Then
            率07.Text = 0
            If wErrFlg = False Then
                wErrFlg = True
                wobjErr = 率07
            End If
        Else
            率07.Text = String.Format("{0:#0.000000000}", Decimal.Parse(率07.Text))
        End If

        '率08    
        率08.Text = StrConv(率08.Text, 8)
        If Decimal.TryParse(率08.Text, 0D) = False Then
            率08.Text = 0
            If wErrFlg = False Then
                wErrFlg = True
                wobjErr = 率08
            End If
        Else
            率08.Text = String.Format("{0:#0.000000000}", Decimal.Parse(率08.Text))
        End If

        '率09    
        率09.Text = StrConv(率09.Text, 8)
        If Decimal.TryParse(率09.Text, 0D) = False Then
            率09.Text = 0
            If wErrFlg = False Then
                wErrFlg = True
                wobjErr = 率09
            End If
        Else
            率09.Text = String.Format("{0:#0.000000000}", Decimal.Parse(率09.Text))
        End If

        '率10    
        率10.Text = StrConv(率10.Text, 8)
        If Decimal.TryParse(率10.Text, 0D) = False Then
            率10.Text = 0
            If wErrFlg = False Then
                wErrFlg = True
                wobjErr = 率10
            End If
        Else
            率10.Text = String.Format("{0:#0.000000000}", Decimal.Parse(率10.Text))
        End If

        '率11    
        率11.Text = StrConv(率11.Text, 8)
        If Decimal.TryParse(率11.Text, 0D) = False Then
            率11.Text = 0
            If wErrFlg = False Then
                wErrFlg = True
                wobjErr = 率11
            End If
        Else
            率11.Text = String.Format("{0:#0.000000000}", Decimal.Parse(率11.Text))
        End If

        '率12    
        率12.Text = StrConv(率12.Text, 8)
        If Decimal.TryParse(率12.Text, 0D) = False Then
            率12.Text = 0
            If wErrFlg = False Then
                wErrFlg = True
                wobjErr = 率12
            End If
        Else
            率12.Text = String.Format("{0:#0.000000000}", Decimal.Parse(率12.Text))
        End If

        '率13    
        率13.Text = StrConv(率13.Text, 8)
        If Decimal.TryParse(率13.Text, 0D) = False Then
            率13.Text = 0
            If wErrFlg = False Then
                wErrFlg = True
                wobjErr = 率13
            End If
        Else
            率13.Text = String.Format("{0:#0.000000000}", Decimal.Parse(率13.Text))
        End If

        '率14    
        率14.Text = StrConv(率14.Text, 8)
        If Decimal.TryParse(率14.Text, 0D) = False Then
            率14.Text = 0
            If wErrFlg = False Then
                wErrFlg = True
                wobjErr = 率14
            End If
        Else
            率14.Text = String.Format("{0:#0.000000000}", Decimal.Parse(率14.Text))
        End If

        '率15    
        率15.Text = StrConv(率15.Text, 8)
        If Decimal.TryParse(率15.Text, 0D) = False Then
            率15.Text = 0
            If wErrFlg = False Then
                wErrFlg = True
                wobjErr = 率15
            End If
        Else
            率15.Text = String.Format("{0:#0.000000000}", Decimal.Parse(率15.Text))
        End If

        '率16    
        率16.Text = StrConv(率16.Text, 8)
        If Decimal.TryParse(率16.Text, 0D) = False Then
            率16.Text = 0
            If wErrFlg = False Then
                wErrFlg = True
                wobjErr = 率16
            End If
        Else
            率16.Text = String.Format("{0:#0.000000000}", Decimal.Parse(率16.Text))
        End If

        '率17    
        率17.Text = StrConv(率17.Text, 8)
        If Decimal.TryParse(率17.Text, 0D) = False Then
            率17.Text = 0
            If wErrFlg = False Then
                wErrFlg = True
                wobjErr = 率17
            End If
        Else
            率17.Text = String.Format("{0:#0.000000000}", Decimal.Parse(率17.Text))
        End If

        '率18    
        率18.Text = StrConv(率18.Text, 8)
        If Decimal.TryParse(率18.Text, 0D) = False Then
            率18.Text = 0
            If wErrFlg = False Then
                wErrFlg = True
                wobjErr = 率18
            End If
        Else
            率18.Text = String.Format("{0:#0.000000000}", Decimal.Parse(率18.Text))
        End If

        '率19    
        率19.Text = StrConv(率19.Text, 8)
        If Decimal.TryParse(率19.Text, 0D) = False Then
            率19.Text = 0
            If wErrFlg = False Then
                wErrFlg = True
                wobjErr = 率19
            End If
        Else
            率19.Text = String.Format("{0:#0.000000000}", Decimal.Parse(率19.Text))
        End If

        '率20    
        率20.Text = StrConv(率20.Text, 8)
        If Decimal.TryParse(率20.Text, 0D) = False Then
            率20.Text = 0
            If wErrFlg = False Then
                wErrFlg = True
                wobjErr = 率20
            End If
        Else
            率20.Text = String.Format("{0:#0.000000000}", Decimal.Parse(率20.Text))
        End If

        '率21    
        率21.Text = StrConv(率21.Text, 8)
        If Decimal.TryParse(率21.Text, 0D) = False Then
            率21.Text = 0
            If wErrFlg = False Then
                wErrFlg = True
                wobjErr = 率21
            End If
        Else
            率21.Text = String.Format("{0:#0.000000000}", Decimal.Parse(率21.Text))
        End If


        ' On failure the page is re-rendered with the bad boxes already reset to "0" and focus
        ' placed on the first one.
        If wErrFlg = True Then
            wobjErr.Focus()
            Gamen_Check = False
            Exit Function
        End If

        ' Reached only when all 21 boxes parsed.
        Gamen_Check = True

    End Function

    ''' <summary>
    ''' The browser confirm set on first load runs before this postback. Cancelling it means this
    ''' handler is never reached.
    ''' </summary>
    Protected Sub 終了_Click(sender As Object, e As EventArgs) Handles 終了.Click
        ' Gamen_Check rewrites the boxes, so Data_Update sends the normalised text.
        If Gamen_Check() = True Then

            ' The Boolean result is ignored, and exceptions are not caught here.
            Call Data_Update()

            ' Rows 9 and 13 are compared with their loaded values, both formatted to nine
            ' decimals, so "0.5" and "0.500000000" count as equal. Or evaluates both sides, so all
            ' four texts must parse. This requires the year to have at least 13 rows, because the
            ' 元 boxes are filled only by Gamen_Set.
            If String.Format("{0:#0.000000000}", Decimal.Parse(率09.Text)) <> String.Format("{0:#0.000000000}", Decimal.Parse(率09元.Text)) Or String.Format("{0:#0.000000000}", Decimal.Parse(率13.Text)) <> String.Format("{0:#0.000000000}", Decimal.Parse(率13元.Text)) Then
                Dim cm As New ClsJan
                ' Runs only when row 9 or row 13 changed. The arguments are passed through as
                ' shown.
                Call cm.JS画(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, 0, 0, 1, 887)
            End If

            ' An empty gmenu sends the user back to 補助MENU.aspx. Otherwise it goes to the page
            ' stored in the session Param.
            If gmenu = "" Then
                Response.Redirect("補助MENU.aspx")
            Else
                Response.Redirect(gmenu)
            End If
        Else
            ' Leaves the page showing the validation result.
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Leaves without validating or saving. Any edits in the boxes are discarded.
    ''' </summary>
    Protected Sub 戻る_Click(sender As Object, e As EventArgs) Handles 戻る.Click
        If gmenu = "" Then
            Response.Redirect("補助MENU.aspx")
        Else
            Response.Redirect(gmenu)
        End If
    End Sub
    ''' <summary>
    ''' Queues a startup script that opens pName in a 900×750 window named pTitle. Both are placed
    ''' inside single quotes in the script, so they must not contain a single quote. The empty key
    ''' means a second call in the same response is ignored.
    ''' </summary>
    Private Sub Window_Open(ByVal pName As String, Optional ByVal pTitle As String = "印刷画面")
        '------------------------------------------------------------------------------
        '   新しいウィンドウを表示
        '------------------------------------------------------------------------------
        System.Web.UI.ScriptManager.RegisterStartupScript(Me, Me.GetType, "", "window.open('" & pName & "','" & pTitle & "','scrollbars=yes,left=0,top=0,resizable=yes,width=900,height=750');", True)
    End Sub
    ''' <summary>
    ''' Queues a browser alert showing pMsg1, a line break, then pMsg2.
    ''' </summary>
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)
        '------------------------------------------------------------------------------
        '   メッセージボックスの表示
        '------------------------------------------------------------------------------
        pMsg2 = pMsg2.Replace(vbCr, "").Replace(vbLf, "").Replace("'", "").Replace("""", "")
        ' CR, LF and both quote kinds were removed from pMsg2 so it fits in the single-quoted
        ' literal. pMsg1 is not filtered, which is why callers pass plain method names. pMsg1 is
        ' also the script key, so repeated calls with the same title produce one alert per
        ' response.
        System.Web.UI.ScriptManager.RegisterStartupScript(Me, Me.GetType, pMsg1, "alert('" & pMsg1 & "\n" & pMsg2 & "');", True)
    End Sub
End Class
