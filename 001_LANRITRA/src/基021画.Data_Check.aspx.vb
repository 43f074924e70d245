' Checks the entry screen's data and builds the query that reads its saved record. Data_Check
' gives a ClsCheck the page's prefecture number, insurer number, year-month, year and gdiv. It
' clears the error marker labels, runs the checker's routines and then looks up each error code in
' turn. Every matched code sets its marker label to "ERR", and focus moves to the first flagged
' input box. The method then stores pm in the session and opens the KPRINT error print window.
' Sql_Select_Set uses the same year, prefecture and insurer keys to build a SELECT over 様式2H,
' giving every column a tb1_ alias.
Partial Public Class 基021画
    Inherits System.Web.UI.Page

    '共通項目領域


    Private Function Data_Check() As Boolean
        ' The result stays False when an exception ends the Try block. It becomes True only when
        ' the Try block runs to its end, and that happens whether or not any error code matched.
        Data_Check = False
        ' One checker instance serves the whole method. Its key fields, check routines and lookups
        ' all run on this same object.
        Dim wCheck As New ClsCheck

        ' The checker is opened before anything else uses it and is closed in Finally. So it is
        ' released on both the normal path and the exception path.
        wCheck.Open()
        ' All five key values are set before any check routine is called. Whatever the checks read
        ' from these fields is therefore already filled in.
        wCheck.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        wCheck.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        wCheck.gﾈﾝｹﾞﾂ = gﾈﾝｹﾞﾂ
        wCheck.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ         '<--- 21.06.01
        wCheck.gdiv = gdiv
        ' Holds the first flagged input box. It is typed as TextBox, so each H control assigned to
        ' it below must be a TextBox.
        Dim setF As Global.System.Web.UI.WebControls.TextBox = Nothing   'フォーカスセット退避場所
        Try
            ' Every marker label is blanked before the checks run. A marker left over from an
            ' earlier postback would otherwise still show "ERR" after its error is gone, because
            ' the blocks below only ever set "ERR" and never clear it.
            K041MK.Text = ""
            K022MK.Text = ""
            K011MK.Text = ""
            K012MK.Text = ""
            K013MK.Text = ""
            K013AMK.Text = ""
            K013BMK.Text = ""
            K014MK.Text = ""
            K014AMK.Text = ""
            K014BMK.Text = ""
            K015MK.Text = ""
            K015AMK.Text = ""
            K015BMK.Text = ""
            K017MK.Text = ""
            K018MK.Text = ""
            K019MK.Text = ""
            K023MK.Text = ""
            K024MK.Text = ""
            K025MK.Text = ""
            K091MK.Text = ""
            K092MK.Text = ""
            K092AMK.Text = ""
            K092BMK.Text = ""
            K094MK.Text = ""
            K095MK.Text = ""
            K095AMK.Text = ""
            K095BMK.Text = ""
            K097MK.Text = ""
            K098MK.Text = ""
            K098AMK.Text = ""
            K098BMK.Text = ""

            ' setF stays Nothing until the first matched error. Each later block fills it only
            ' while it is still Nothing, so the first match in code order decides the focus.
            setF = Nothing

            ' The order is fixed here: clear through ERRW削, run the three check routines, call
            ' ERR作, and only after that query for error codes with Exist.
            wCheck.ERRW削()
            wCheck.基021CHK1(0)
            wCheck.基021CHK2(0)
            wCheck.基021CHK3(0)
            wCheck.ERR作(50)
            ' Each block ties one error code to one marker label and one input box. A True reply
            ' from Exist, for this code under the 正誤='×' filter, marks the label "ERR". The code
            ' number does not follow the box number: K021001 goes to H041, K021002 to H022 and
            ' K021023 to H011.
            If wCheck.Exist(1, "K021001", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K041MK.Text = "ERR"
                If setF Is Nothing Then
                    setF = H041
                End If
            End If
            If wCheck.Exist(1, "K021002", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K022MK.Text = "ERR"
                If setF Is Nothing Then
                    setF = H022
                End If
            End If
            If wCheck.Exist(1, "K021023", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K011MK.Text = "ERR"
                If setF Is Nothing Then
                    setF = H011
                End If
            End If
            ' K021025 is the first of two codes that flag the K013MK row. K021037 below marks the
            ' same label and box.
            If wCheck.Exist(1, "K021025", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K013MK.Text = "ERR"
                If setF Is Nothing Then
                    setF = H013
                End If
            End If
            ' Codes are interleaved, so the H023, H024 and H025 rows fall between the H013, H014
            ' and H015 rows. That interleaving shapes which box gets focus when several errors
            ' match.
            If wCheck.Exist(1, "K021027", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K023MK.Text = "ERR"
                If setF Is Nothing Then
                    setF = H023
                End If
            End If
            If wCheck.Exist(1, "K021029", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K014MK.Text = "ERR"
                If setF Is Nothing Then
                    setF = H014
                End If
            End If
            If wCheck.Exist(1, "K021031", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K024MK.Text = "ERR"
                If setF Is Nothing Then
                    setF = H024
                End If
            End If
            If wCheck.Exist(1, "K021033", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K015MK.Text = "ERR"
                If setF Is Nothing Then
                    setF = H015
                End If
            End If
            If wCheck.Exist(1, "K021035", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K025MK.Text = "ERR"
                If setF Is Nothing Then
                    setF = H025
                End If
            End If
            ' This code repeats K021025's target. Either code alone shows "ERR" on K013MK. Focus
            ' reaches H013 from here only if no earlier block has already set setF.
            If wCheck.Exist(1, "K021037", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K013MK.Text = "ERR"
                If setF Is Nothing Then
                    setF = H013
                End If
            End If
            If wCheck.Exist(1, "K021038", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K013AMK.Text = "ERR"
                If setF Is Nothing Then
                    setF = H013A
                End If
            End If
            ' The B rows use codes from the K0211xx range, such as K021102 here. They are still
            ' tested at this point in the sequence, right after the A row, not after the higher
            ' numbers.
            If wCheck.Exist(1, "K021102", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K013BMK.Text = "ERR"
                If setF Is Nothing Then
                    setF = H013B
                End If
            End If
            ' This is the second code that flags K014MK and H014, after K021029 above.
            If wCheck.Exist(1, "K021041", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K014MK.Text = "ERR"
                If setF Is Nothing Then
                    setF = H014
                End If
            End If
            If wCheck.Exist(1, "K021042", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K014AMK.Text = "ERR"
                If setF Is Nothing Then
                    setF = H014A
                End If
            End If
            If wCheck.Exist(1, "K021104", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K014BMK.Text = "ERR"
                If setF Is Nothing Then
                    setF = H014B
                End If
            End If
            ' This is the second code that flags K015MK and H015, after K021033 above.
            If wCheck.Exist(1, "K021045", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K015MK.Text = "ERR"
                If setF Is Nothing Then
                    setF = H015
                End If
            End If
            If wCheck.Exist(1, "K021046", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K015AMK.Text = "ERR"
                If setF Is Nothing Then
                    setF = H015A
                End If
            End If
            If wCheck.Exist(1, "K021106", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K015BMK.Text = "ERR"
                If setF Is Nothing Then
                    setF = H015B
                End If
            End If
            If wCheck.Exist(1, "K021049", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K017MK.Text = "ERR"
                If setF Is Nothing Then
                    setF = H017
                End If
            End If
            If wCheck.Exist(1, "K021051", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K018MK.Text = "ERR"
                If setF Is Nothing Then
                    setF = H018
                End If
            End If
            If wCheck.Exist(1, "K021053", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K019MK.Text = "ERR"
                If setF Is Nothing Then
                    setF = H019
                End If
            End If
            ' The H09x rows are checked last, so they get focus only when none of the earlier rows
            ' matched.
            If wCheck.Exist(1, "K021078", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K091MK.Text = "ERR"
                If setF Is Nothing Then
                    setF = H091
                End If
            End If
            If wCheck.Exist(1, "K021080", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K092MK.Text = "ERR"
                If setF Is Nothing Then
                    setF = H092
                End If
            End If
            If wCheck.Exist(1, "K021081", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K092AMK.Text = "ERR"
                If setF Is Nothing Then
                    setF = H092A
                End If
            End If
            If wCheck.Exist(1, "K021114", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K092BMK.Text = "ERR"
                If setF Is Nothing Then
                    setF = H092B
                End If
            End If
            If wCheck.Exist(1, "K021084", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K094MK.Text = "ERR"
                If setF Is Nothing Then
                    setF = H094
                End If
            End If
            If wCheck.Exist(1, "K021086", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K095MK.Text = "ERR"
                If setF Is Nothing Then
                    setF = H095
                End If
            End If
            If wCheck.Exist(1, "K021087", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K095AMK.Text = "ERR"
                If setF Is Nothing Then
                    setF = H095A
                End If
            End If
            If wCheck.Exist(1, "K021116", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K095BMK.Text = "ERR"
                If setF Is Nothing Then
                    setF = H095B
                End If
            End If
            If wCheck.Exist(1, "K021090", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K097MK.Text = "ERR"
                If setF Is Nothing Then
                    setF = H097
                End If
            End If
            If wCheck.Exist(1, "K021092", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K098MK.Text = "ERR"
                If setF Is Nothing Then
                    setF = H098
                End If
            End If
            If wCheck.Exist(1, "K021093", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K098AMK.Text = "ERR"
                If setF Is Nothing Then
                    setF = H098A
                End If
            End If
            If wCheck.Exist(1, "K021118", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K098BMK.Text = "ERR"
                If setF Is Nothing Then
                    setF = H098B
                End If
            End If
            ' Focus is set only once, after all codes are tested. If only K021053 and K021078
            ' match, K019MK and K091MK both show "ERR" and H019 gets focus because its block runs
            ' first. With no match at all, Focus is not called.
            If (setF Is Nothing) = False Then
                setF.Focus()
            End If
            ' gskbn1 is set to "K" before pm goes into Session("Param"), so the stored pm carries
            ' that value when the print window is opened. The window opens even when no code
            ' matched.
            pm.gskbn1 = "K"
            Session("Param") = pm
            Window_Open("KPRINT.aspx?P=ERR1", "エラー印刷")

            ' True means only that the whole sequence ran without an exception. It does not say
            ' whether errors were found; that shows only in the marker labels.
            Data_Check = True
        Catch ex As Exception
            ' JMsgBox receives the method name and the exception message. Any later steps, such as
            ' the focus call or the print window, are skipped, and the result stays False.
            JMsgBox("Data_Check", ex.Message)
        Finally
            ' Close runs whether the Try block finished or threw.
            wCheck.Close()
        End Try
    End Function

    ''' <summary>
    ''' Builds one SELECT statement by appending a column at a time. Each column is aliased as tb1_
    ''' followed by its own name, so code reading the result must use names like tb1_H091 rather
    ''' than H091.
    ''' </summary>
    Private Function Sql_Select_Set() As String
        Sql_Select_Set = ""
        'Select
        Sql_Select_Set = "select "
        ' The year column comes first. After that the columns follow no numeric order, and code
        ' that reads the result by position instead of by alias depends on this exact sequence.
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
        Sql_Select_Set = Sql_Select_Set & ",tb1.入力フラグ２ as tb1_入力フラグ２"
        Sql_Select_Set = Sql_Select_Set & ",tb1.A111 as tb1_A111"
        Sql_Select_Set = Sql_Select_Set & ",tb1.A112 as tb1_A112"
        Sql_Select_Set = Sql_Select_Set & ",tb1.A114 as tb1_A114"
        Sql_Select_Set = Sql_Select_Set & ",tb1.A115 as tb1_A115"
        Sql_Select_Set = Sql_Select_Set & ",tb1.A117 as tb1_A117"
        Sql_Select_Set = Sql_Select_Set & ",tb1.A118 as tb1_A118"
        Sql_Select_Set = Sql_Select_Set & ",tb1.A112A as tb1_A112A"
        Sql_Select_Set = Sql_Select_Set & ",tb1.A115A as tb1_A115A"
        Sql_Select_Set = Sql_Select_Set & ",tb1.A118A as tb1_A118A"
        ' H041 is selected here. It is the same box that gets focus when error K021001 matches in
        ' Data_Check.
        Sql_Select_Set = Sql_Select_Set & ",tb1.H041 as tb1_H041"
        Sql_Select_Set = Sql_Select_Set & ",tb1.入力フラグ３ as tb1_入力フラグ３"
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
        ' 省令8条 and UPDCHK are read in the same row as the H and A columns, so the one query
        ' returns every column listed above.
        Sql_Select_Set = Sql_Select_Set & ",tb1.省令8条 as tb1_省令8条"
        Sql_Select_Set = Sql_Select_Set & ",tb1.UPDCHK as tb1_UPDCHK"
        'From
        Sql_Select_Set = Sql_Select_Set & " from 様式2H as tb1"
        'Where
        Sql_Select_Set = Sql_Select_Set & "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "'  and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & "  and  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString
        Sql_Select_Set = Sql_Select_Set & ";"

    End Function

End Class
