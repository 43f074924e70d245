Public Class ClsCsvcm

    Public DBC

    Public gBack As Boolean = False

    Private ConFlg As Boolean = False
    '
    Public OUTCNT As Integer = 0
    Public CHKCNT As Integer = 0
    '
    Public FDWFLD(100, 5) As Object
    '
    '*******************************************************************************
    '機能：Connectメソッドを実行しデータベースをオープンする
    '
    '
    '返送値：True:データベースオープン成功
    '       False:データベースオープン失敗
    '
    '
    'データベースをオープンする
    Public Function Open() As Boolean
        ' gBack decides which connection class DBC holds. Close reads the same flag to decide
        ' whether to call Dispose, so it must not change between Open and Close.
        If gBack Then
            DBC = New OdbcDbIf2
        Else
            DBC = New OdbcDbIf
        End If
        Dim myValue As Boolean = False

        ' Returns True or throws. A failure is rethrown with "Open " prefixed, so False is never
        ' returned.
        Try
            DBC.Connect()

            ConFlg = True

            myValue = True
        Catch ex As Exception
            Throw New Exception("Open " & ex.Message, ex)
        End Try

        Return myValue

    End Function
    Public Function Open(ByVal pDsn As String) As Boolean
        If gBack Then
            DBC = New OdbcDbIf2
        Else
            DBC = New OdbcDbIf
        End If
        Dim myValue As Boolean = False

        Try
            DBC.Connect(pDsn)

            ConFlg = True

            myValue = True
        Catch ex As Exception
            Throw New Exception("Open " & ex.Message, ex)
        End Try

        Return myValue

    End Function
    '*******************************************************************************
    '機能：Disconnectメソッドを実行しデータベースをクローズする
    '
    '
    '返送値：True:データベースクローズ成功
    '       False:データベースクローズ失敗
    '
    '
    'データベースをクローズする
    Public Function Close() As Boolean

        Dim myValue As Boolean = False

        ' Returns True or throws. A failure is rethrown with "Close " prefixed, so False is never
        ' returned.
        Try
            DBC.Disconnect()
            If Not gBack Then
                DBC.Dispose()
            End If

            ConFlg = False

            myValue = True
        Catch ex As Exception
            Throw New Exception("Close " & ex.Message, ex)
        End Try

        Return myValue

    End Function


    ''' <summary>
    ''' Finds the GENGO row whose SDATE to EDATE range contains pDate. It returns two spaces, the
    ''' era name, a space and a two-digit era year, and no matching row gives "". pDate must also
    ''' begin with a four-digit year, because the year is cut from the text rather than from the
    ''' parsed date.
    ''' </summary>
    Public Function GetWareki(pDate As String) As String

        Dim Wareki As String = ""
        Dim strGengo As String = ""
        Dim strNen As String

        Dim myINDATE As String
        myINDATE = DateTime.Parse(pDate).ToString("yyyyMMdd")

        Dim myReader As OdbcDataReader = Nothing
        Dim mySql As String = ""

        mySql = "Select * FROM GENGO Where SDATE <= '" & myINDATE & "' AND EDATE >= '" & myINDATE & "';"

        Try
            myReader = DBC.ExecuteSql2(mySql)
            If myReader.HasRows Then
                myReader.Read()
                strGengo = myReader.Item("GENGO")
                strNen = myReader.Item("SDATE")
                strNen = strNen.Substring(0, 4)
                ' Era year = calendar year − era start year + 1. With a start year of 2019 and
                ' pDate 2020/04/01, 2020 − 2019 + 1 = 2, written "02".
                strNen = (Integer.Parse(pDate.Substring(0, 4)) - Integer.Parse(strNen) + 1).ToString("00")
                Wareki = "  " & strGengo & " " & strNen
            End If
            myReader.Dispose()
            Return Wareki

        Catch ex As Exception
            Throw New Exception("GetWareki " & ex.Message, ex)
        Finally
            myReader.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' FMT is upper-cased first, so lower-case tokens such as "gg" work. GG is the era name, JJ the
    ''' two-digit era year, and MM and DD the two-digit month and day. ZM and ZD are the month and
    ''' day right-aligned in two characters. "ggJJ年ZM月ZD日" for April 1 of era year 2 gives the era
    ''' name then "02年 4月 1日", and no GENGO row gives "".
    ''' </summary>
    Public Function GetWareki2(pDate As String, FMT As String) As String

        Dim Wareki As String = ""
        Dim strGengo As String = ""
        Dim strNen As String
        Dim MyYMD As String = ""
        Dim MyFMT As String = ""

        Dim myReader As OdbcDataReader = Nothing
        Dim mySql As String = ""

        MyYMD = DateTime.Parse(pDate).ToString("yyyyMMdd")
        MyFMT = FMT.ToUpper

        mySql = "Select * FROM GENGO Where SDATE <= '" & MyYMD & "' AND EDATE >= '" & MyYMD & "';"

        Try
            myReader = DBC.ExecuteSql2(mySql)
            If myReader.HasRows Then
                myReader.Read()
                strGengo = myReader.Item("GENGO")
                strNen = myReader.Item("SDATE")
                strNen = strNen.Substring(0, 4)
                strNen = Integer.Parse(pDate.Substring(0, 4)) - Integer.Parse(strNen) + 1
                '
                Wareki = MyFMT
                Wareki = Wareki.Replace("GG", strGengo)
                Wareki = Wareki.Replace("JJ", Val(strNen).ToString("00"))
                Wareki = Wareki.Replace("MM", MyYMD.Substring(4, 2))
                Wareki = Wareki.Replace("DD", MyYMD.Substring(6, 2))
                If MyFMT.IndexOf("ZM") >= 0 Then
                    ' Month "04" becomes Val 4, then " 4", and Right keeps " 4". Month "12"
                    ' becomes " 12", and Right keeps "12".
                    Dim tmpSTR As String = " " & Val(MyYMD.Substring(4, 2)).ToString
                    tmpSTR = Right(tmpSTR, 2)
                    Wareki = Wareki.Replace("ZM", tmpSTR)
                End If
                If MyFMT.IndexOf("ZD") >= 0 Then
                    Dim tmpSTR As String = " " & Val(MyYMD.Substring(6, 2)).ToString
                    tmpSTR = Right(tmpSTR, 2)
                    Wareki = Wareki.Replace("ZD", tmpSTR)
                End If
            End If
            Return Wareki

        Catch ex As Exception
            Throw New Exception("GetWarekiYM2 " & ex.Message, ex)
        Finally
            myReader.Dispose()
        End Try

    End Function


    ''' <summary>
    ''' Returns pItem from the first matching row of pTable. A pItem containing "+", "-", "* " or "/
    ''' " is treated as an expression, aliased as item and read as numeric. Otherwise the schema
    ''' type decides: text, date and time types are read as text and anything else as numeric. A
    ''' column missing from the schema is read as text. When no row matches, the result is "0" for
    ''' numeric and "" for text.
    ''' </summary>
    Public Function Refer(pTable As String, pItem As String, Optional pCond As String = "") As String

        Dim strValue As String = ""
        Dim complexitem As Boolean = False

        Dim myReader As OdbcDataReader = Nothing
        Dim mySql As String = ""

        Dim myDt As New DataTable
        Dim strType As String
        Dim wFlg As Boolean = False

        '複合
        If pItem.IndexOf("+") >= 0 Or pItem.IndexOf("-") >= 0 Or pItem.IndexOf("* ") >= 0 Or pItem.IndexOf("/ ") >= 0 Then
            complexitem = True
            wFlg = True
            pItem = pItem & " As item" '固定
        End If

        mySql = "SELECT " & pItem & " FROM " & pTable

        If pCond <> "" Then
            mySql = mySql & " Where " & pCond
        End If
        mySql = mySql & ";"

        Try

            If Not complexitem Then
                ' The schema is fetched by lower-cased table name, and column names are compared
                ' with the lower-cased pItem.
                myDt = DBC.GetSchema(pTable.ToLower)
                For ix As Integer = 0 To myDt.Rows.Count - 1
                    If myDt.Rows(ix)("COLUMN_NAME").ToString = pItem.ToLower Then
                        strType = myDt.Rows(ix)("TYPE_NAME")
                        If strType.IndexOf("varchar", StringComparison.OrdinalIgnoreCase) >= 0 _
                        Or strType.IndexOf("char", StringComparison.OrdinalIgnoreCase) >= 0 _
                        Or strType.IndexOf("Date", StringComparison.OrdinalIgnoreCase) >= 0 _
                        Or strType.IndexOf("time", StringComparison.OrdinalIgnoreCase) >= 0 _
                        Or strType.IndexOf("timestamp", StringComparison.OrdinalIgnoreCase) >= 0 Then
                            wFlg = False
                        Else
                            wFlg = True
                        End If
                        Exit For
                    End If
                Next
            End If

            myReader = DBC.ExecuteSql2(mySql)

            If myReader.HasRows Then
                myReader.Read()
                If complexitem Then
                    strValue = GetValue(myReader, "item", wFlg)
                Else
                    strValue = GetValue(myReader, pItem, wFlg)
                End If
            Else
                If wFlg Then
                    strValue = "0"
                Else
                    strValue = ""
                End If
            End If
            myReader.Dispose()

        Catch ex As Exception
            ' This message does not include the inner message, which stays on InnerException.
            Throw New Exception("Refer", ex)
        End Try

        Return strValue

    End Function


    ''' <summary>
    ''' A null value gives "0" when pNum is True and "" otherwise. Any other value is returned
    ''' through its ToString.
    ''' </summary>
    Public Function GetValue(ByVal myReader As System.Data.Odbc.OdbcDataReader, ByVal strName As String, ByVal pNum As Boolean) As String
        Dim strValue As String = ""
        Dim lngOrd As Integer = 0

        lngOrd = myReader.GetOrdinal(strName)

        If myReader.IsDBNull(lngOrd) Then
            If pNum Then
                strValue = "0"
            Else
                strValue = ""
            End If
        Else
            strValue = myReader.GetValue(lngOrd).ToString
        End If

        Return strValue
    End Function
    ''' <summary>
    ''' Accepts only integer text, with an optional sign and surrounding white space, and re-renders
    ''' it in invariant culture, e.g. " 007" becomes "7". Empty or non-integer input throws before
    ''' any SQL is built.
    ''' </summary>
    Private Function ToSqlNumber(pValue As String) As String
        Return Decimal.Parse(pValue, System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Strips every trailing comma, so "a,b,,," becomes "a,b" and "" stays "". HP is taken before
    ''' the comma test, so a string of only commas keeps its first comma: ",,," becomes ",".
    ''' </summary>
    Private Function CNM_CUT(inSTR As String) As String
        '
        Dim WP As Integer = 0
        Dim HP As Integer = inSTR.Length
        Dim LineX As String
        '
        WP = inSTR.Length
        '
        While WP >= 1
            HP = WP
            LineX = Mid(inSTR, WP, 1)
            If LineX = "," Then
                WP = WP - 1
            Else
                Exit While
            End If
        End While
        '
        Return Mid(inSTR, 1, HP)
        '
    End Function


    Public Function 未繰入金額CSV出力(ByVal g選択 As Integer, ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        '
        Dim myReader As OdbcDataReader = Nothing
        Dim mySql As String = ""
        '
        Dim CSVLINE As String = ""
        '
        '////////////////////////////////////////////////////////////////////////////////
        '
        mySql = "select "
        mySql = mySql & " tb1.年度 As tb1_年度"
        mySql = mySql & ",tb1.都道府県番号 As tb1_都道府県番号"
        mySql = mySql & ",tb1.保険者番号 As tb1_保険者番号"
        mySql = mySql & ",tb1.M011 As tb1_M011"
        mySql = mySql & ",tb1.M012 As tb1_M012"
        mySql = mySql & ",tb1.M013 As tb1_M013"
        mySql = mySql & ",tb1.M014 As tb1_M014"
        mySql = mySql & ",tb1.M015 As tb1_M015"
        mySql = mySql & ",tb1.M021 As tb1_M021"
        mySql = mySql & ",tb1.M022 As tb1_M022"
        mySql = mySql & ",tb1.M023 As tb1_M023"
        mySql = mySql & ",tb1.M024 As tb1_M024"
        mySql = mySql & ",tb1.M031 As tb1_M031"
        mySql = mySql & ",tb1.M032 As tb1_M032"
        mySql = mySql & ",tb1.M033 As tb1_M033"
        mySql = mySql & ",tb1.M034 As tb1_M034"
        mySql = mySql & ",tb1.M035 As tb1_M035"
        mySql = mySql & " from 繰入金額 As tb1 "
        ' g選択 0 selects the single insurer pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ. g選択 1 selects every insurer of the
        ' prefecture whose 保険者マスタ row has SEL = 1, and any other value matches no row. Both
        ' numbers go through ToSqlNumber, so non-integer text throws before the file is created;
        ' the insurer number is parsed even when g選択 is 1.
        mySql = mySql & " where tb1.年度='" & If(pﾈﾝﾄﾞ, "").Replace("'", "''") & "'   and   tb1.都道府県番号=" & ToSqlNumber(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   ((" & g選択 & "=0   and   tb1.保険者番号=" & ToSqlNumber(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ) & ")  or  (" & g選択 & "=1 and   (select SEL from 保険者マスタ where TCD=tb1.都道府県番号   and   HCD=tb1.保険者番号)=1)) "
        mySql = mySql & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "


        未繰入金額CSV出力 = False

        '②出力準備
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        ' The writer is created outside Try. A path that cannot be opened therefore throws without
        ' the method-name prefix and without running the Finally. Code page 932 is Shift-JIS.
        Dim writer As New StreamWriter(pPATH, False, enc)

        ' OutP stays True until the normal Close, so the Finally closes the writer only when the
        ' Try was left early. The writer must be closed before the delete check, because an open
        ' file cannot be deleted.
        Dim OutP As Boolean = True


        Try

            '③ヘッダー
            Dim sHeader As String = ""

            sHeader = sHeader & """" & "年度" & """"
            sHeader = sHeader & "," & """" & "都道府県番号" & """"
            sHeader = sHeader & "," & """" & "市町村番号" & """"
            sHeader = sHeader & "," & """" & "市町村名" & """"
            '
            sHeader = sHeader & "," & """" & "#011" & """"
            sHeader = sHeader & "," & """" & "#012" & """"
            sHeader = sHeader & "," & """" & "#013" & """"
            sHeader = sHeader & "," & """" & "#014" & """"
            sHeader = sHeader & "," & """" & "#015" & """"
            sHeader = sHeader & "," & """" & "#021" & """"
            sHeader = sHeader & "," & """" & "#022" & """"
            sHeader = sHeader & "," & """" & "#023" & """"
            sHeader = sHeader & "," & """" & "#024" & """"
            sHeader = sHeader & "," & """" & "#031" & """"
            sHeader = sHeader & "," & """" & "#032" & """"
            sHeader = sHeader & "," & """" & "#033" & """"
            sHeader = sHeader & "," & """" & "#034" & """"
            sHeader = sHeader & "," & """" & "#035" & """"

            writer.WriteLine(sHeader)
            ' OUTCNT is reset only after the header is written, so it counts data rows alone. The
            ' Finally uses it to decide whether the file is kept.
            OUTCNT = 0

            myReader = DBC.ExecuteSql2(mySql)
            If myReader.HasRows Then
                While myReader.Read

                    'ﾀｲﾄﾙ
                    Dim wNendo As Date = myReader.Item("tb1_年度")
                    CSVLINE = ""
                    ' A 年度 of 2019/01/01 is moved five months to 2019/06/01 before the era lookup,
                    ' so the GENGO row covering the later date supplies the era name and year.
                    ' Every other 年度 is looked up as stored.
                    If myReader.Item("tb1_年度") = "2019/01/01" Then
                        CSVLINE = CSVLINE & """" & GetWareki2(DateAdd("M", 5, myReader.Item("tb1_年度")), "ggJJ年度") & """"
                    Else
                        CSVLINE = CSVLINE & """" & GetWareki2(myReader.Item("tb1_年度"), "ggJJ年度") & """"
                    End If

                    ' Prefecture numbers are padded to two digits and insurer numbers to three,
                    ' e.g. 1 becomes "01" and 7 becomes "007". Wider values are written in full.
                    CSVLINE = CSVLINE & "," & Val(myReader.Item("tb1_都道府県番号")).ToString("00")
                    CSVLINE = CSVLINE & "," & Val(myReader.Item("tb1_保険者番号")).ToString("000")
                    '市町村名取得行
                    CSVLINE = CSVLINE & "," & """" & Refer("保険者マスタ", "HNM", "TCD=" & myReader.Item("tb1_都道府県番号") & " AND " & "HCD" & "=" & myReader.Item("tb1_保険者番号")) & """"
                    CSVLINE = CSVLINE & "," & myReader.Item("tb1_M011")
                    CSVLINE = CSVLINE & "," & myReader.Item("tb1_M012")
                    CSVLINE = CSVLINE & "," & myReader.Item("tb1_M013")
                    CSVLINE = CSVLINE & "," & myReader.Item("tb1_M014")
                    CSVLINE = CSVLINE & "," & myReader.Item("tb1_M015")
                    CSVLINE = CSVLINE & "," & myReader.Item("tb1_M021")
                    CSVLINE = CSVLINE & "," & myReader.Item("tb1_M022")
                    CSVLINE = CSVLINE & "," & myReader.Item("tb1_M023")
                    CSVLINE = CSVLINE & "," & myReader.Item("tb1_M024")
                    CSVLINE = CSVLINE & "," & myReader.Item("tb1_M031")
                    CSVLINE = CSVLINE & "," & myReader.Item("tb1_M032")
                    CSVLINE = CSVLINE & "," & myReader.Item("tb1_M033")
                    CSVLINE = CSVLINE & "," & myReader.Item("tb1_M034")
                    CSVLINE = CSVLINE & "," & myReader.Item("tb1_M035")
                    '
                    writer.WriteLine(CNM_CUT(CSVLINE))
                    OUTCNT = OUTCNT + 1

                End While
            End If
            writer.Close()
            OutP = False
            '
        Catch ex As Exception
            Throw New Exception("未繰入金額CSV出力 " & ex.Message, ex)
        Finally

            If OutP Then writer.Close()

            ' This runs after a failure as well. A file holding only the header (OUTCNT 0) is
            ' deleted. Otherwise this call's rows are added to CHKCNT, which is never reset here
            ' and so totals across calls.
            If OUTCNT = 0 And File.Exists(pPATH) Then
                File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If

            myReader.Dispose()
        End Try

        未繰入金額CSV出力 = True

    End Function

    Public Function 未2CSV出力(g選択 As Integer, pPATH As String, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        '
        Dim myReader As OdbcDataReader = Nothing
        Dim mySql As String = ""
        '
        Dim CSVLINE As String = ""
        '
        '////////////////////////////////////////////////////////////////////////////////
        '
        mySql = "select "
        mySql = mySql & " tb1.年度 As tb1_年度"
        mySql = mySql & ",tb1.都道府県番号 As tb1_都道府県番号"
        mySql = mySql & ",tb1.保険者番号 As tb1_保険者番号"
        mySql = mySql & ",tb1.M011 As tb1_M011"
        mySql = mySql & ",tb1.M012 As tb1_M012"
        mySql = mySql & ",tb1.M013 As tb1_M013"
        mySql = mySql & ",tb1.M017 As tb1_M017"
        mySql = mySql & ",tb1.M018 As tb1_M018"
        mySql = mySql & ",tb1.M019 As tb1_M019"
        mySql = mySql & ",tb1.M020 As tb1_M020"
        mySql = mySql & ",tb1.M021 As tb1_M021"
        mySql = mySql & ",tb1.M031 As tb1_M031"
        mySql = mySql & ",tb1.M032 As tb1_M032"
        mySql = mySql & " from 様式2M As tb1 "
        mySql = mySql & " where tb1.年度='" & If(pﾈﾝﾄﾞ, "").Replace("'", "''") & "'   and   tb1.都道府県番号=" & ToSqlNumber(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   ((" & g選択 & "=0   and   tb1.保険者番号=" & ToSqlNumber(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ) & ")  or  (" & g選択 & "=1 and   (select SEL from 保険者マスタ where TCD=tb1.都道府県番号   and   HCD=tb1.保険者番号)=1)) "
        mySql = mySql & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        未2CSV出力 = False

        '②出力準備
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim writer As New StreamWriter(pPATH, False, enc)

        Dim OutP As Boolean = True


        Try

            '③ヘッダー
            Dim sHeader As String = ""

            sHeader = sHeader & """" & "年度" & """"
            sHeader = sHeader & "," & """" & "都道府県番号" & """"
            sHeader = sHeader & "," & """" & "市町村番号" & """"
            sHeader = sHeader & "," & """" & "市町村名" & """"
            '
            sHeader = sHeader & "," & """" & "#011" & """"
            sHeader = sHeader & "," & """" & "#012" & """"
            ' This one header column covers M013, which is written as a single formatted date.
            sHeader = sHeader & "," & """" & "#013 #014 #015" & """"
            sHeader = sHeader & "," & """" & "#017" & """"
            sHeader = sHeader & "," & """" & "#018" & """"
            sHeader = sHeader & "," & """" & "#019" & """"
            sHeader = sHeader & "," & """" & "#020" & """"
            sHeader = sHeader & "," & """" & "#021" & """"
            sHeader = sHeader & "," & """" & "#031" & """"
            sHeader = sHeader & "," & """" & "#032" & """"

            writer.WriteLine(sHeader)
            OUTCNT = 0

            myReader = DBC.ExecuteSql2(mySql)
            If myReader.HasRows Then
                While myReader.Read

                    'ﾀｲﾄﾙ
                    Dim wNendo As Date = myReader.Item("tb1_年度")
                    CSVLINE = ""
                    ' As in the other exports, a 年度 of 2019/01/01 is looked up as 2019/06/01.
                    ' Every other value is looked up as stored.
                    If myReader.Item("tb1_年度") = "2019/01/01" Then
                        CSVLINE = CSVLINE & """" & GetWareki2(DateAdd("M", 5, myReader.Item("tb1_年度")), "ggJJ年度") & """"
                    Else
                        CSVLINE = CSVLINE & """" & GetWareki2(myReader.Item("tb1_年度"), "ggJJ年度") & """"
                    End If

                    CSVLINE = CSVLINE & "," & Val(myReader.Item("tb1_都道府県番号")).ToString("00")
                    CSVLINE = CSVLINE & "," & Val(myReader.Item("tb1_保険者番号")).ToString("000")
                    '市町村名取得行
                    CSVLINE = CSVLINE & "," & """" & Refer("保険者マスタ", "HNM", "TCD=" & myReader.Item("tb1_都道府県番号") & " AND " & "HCD" & "=" & myReader.Item("tb1_保険者番号")) & """"
                    ' Text fields are quoted only when present and non-empty. A null or empty
                    ' value leaves an empty, unquoted field.
                    CSVLINE = CSVLINE & "," & If(Not IsDBNull(myReader.Item("tb1_M011")) AndAlso myReader.Item("tb1_M011").Length > 0, """" & myReader.Item("tb1_M011") & """", "")
                    CSVLINE = CSVLINE & "," & If(Not IsDBNull(myReader.Item("tb1_M012")) AndAlso myReader.Item("tb1_M012").Length > 0, """" & myReader.Item("tb1_M012") & """", "")
                    ' A null M013 is written as the blank date layout so the column keeps its
                    ' shape. Otherwise it becomes era name, two-digit year and space-padded month
                    ' and day, e.g. April 1 gives " 4月 1日".
                    If Not IsDBNull(myReader.Item("tb1_M013")) Then
                        CSVLINE = CSVLINE & "," & """" & GetWareki2(myReader.Item("tb1_M013"), "ggJJ年ZM月ZD日") & """"
                    Else
                        CSVLINE = CSVLINE & "," & """" & "　　  年  月  日" & """"
                    End If
                    CSVLINE = CSVLINE & "," & If(Not IsDBNull(myReader.Item("tb1_M017")) AndAlso myReader.Item("tb1_M017").Length > 0, """" & myReader.Item("tb1_M017") & """", "")
                    CSVLINE = CSVLINE & "," & If(Not IsDBNull(myReader.Item("tb1_M018")) AndAlso myReader.Item("tb1_M018").Length > 0, """" & myReader.Item("tb1_M018") & """", "")
                    CSVLINE = CSVLINE & "," & If(Not IsDBNull(myReader.Item("tb1_M019")) AndAlso myReader.Item("tb1_M019").Length > 0, """" & myReader.Item("tb1_M019") & """", "")
                    CSVLINE = CSVLINE & "," & If(Not IsDBNull(myReader.Item("tb1_M020")) AndAlso myReader.Item("tb1_M020").Length > 0, """" & myReader.Item("tb1_M020") & """", "")
                    CSVLINE = CSVLINE & "," & If(Not IsDBNull(myReader.Item("tb1_M021")) AndAlso myReader.Item("tb1_M021").Length > 0, """" & myReader.Item("tb1_M021") & """", "")
                    ' M031 and M032 are written raw, without quotes.
                    CSVLINE = CSVLINE & "," & myReader.Item("tb1_M031")
                    CSVLINE = CSVLINE & "," & myReader.Item("tb1_M032")
                    '
                    writer.WriteLine(CNM_CUT(CSVLINE))
                    OUTCNT = OUTCNT + 1

                End While
            End If
            writer.Close()
            OutP = False
            '
        Catch ex As Exception
            Throw New Exception("未2CSV出力 " & ex.Message, ex)
        Finally

            If OutP Then writer.Close()

            If OUTCNT = 0 And File.Exists(pPATH) Then
                File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If

            myReader.Dispose()
        End Try

        未2CSV出力 = True

    End Function

    Public Function 未7CSV出力(g選択 As Integer, pPATH As String, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        '
        Dim myReader As OdbcDataReader = Nothing
        Dim mySql As String = ""
        '
        Dim CSVLINE As String = ""
        '
        '////////////////////////////////////////////////////////////////////////////////
        '
        mySql = "select "
        mySql = mySql & " tb1.年度 As tb1_年度"
        mySql = mySql & ",tb1.都道府県番号 As tb1_都道府県番号"
        mySql = mySql & ",tb1.保険者番号 As tb1_保険者番号"
        mySql = mySql & ",tb1.M011 As tb1_M011"
        mySql = mySql & ",tb1.M012 As tb1_M012"
        mySql = mySql & ",tb1.M013 As tb1_M013"
        mySql = mySql & ",tb1.M017 As tb1_M017"
        mySql = mySql & ",tb1.M018 As tb1_M018"
        mySql = mySql & ",tb1.M019 As tb1_M019"
        mySql = mySql & ",tb1.M020 As tb1_M020"
        mySql = mySql & ",tb1.M021 As tb1_M021"
        mySql = mySql & ",tb1.M031 As tb1_M031"
        mySql = mySql & ",tb1.M034 As tb1_M034"
        mySql = mySql & ",tb1.M035 As tb1_M035"
        mySql = mySql & ",tb1.M036 As tb1_M036"
        mySql = mySql & ",tb1.M037 As tb1_M037"
        mySql = mySql & " from 様式7M As tb1 "
        mySql = mySql & " where tb1.年度='" & If(pﾈﾝﾄﾞ, "").Replace("'", "''") & "'   and   tb1.都道府県番号=" & ToSqlNumber(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   ((" & g選択 & "=0   and   tb1.保険者番号=" & ToSqlNumber(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ) & ")  or  (" & g選択 & "=1 and   (select SEL from 保険者マスタ where TCD=tb1.都道府県番号   and   HCD=tb1.保険者番号)=1)) "
        mySql = mySql & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "


        未7CSV出力 = False

        '②出力準備
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim writer As New StreamWriter(pPATH, False, enc)

        Dim OutP As Boolean = True


        Try

            '③ヘッダー
            Dim sHeader As String = ""

            sHeader = sHeader & """" & "年度" & """"
            sHeader = sHeader & "," & """" & "都道府県番号" & """"
            sHeader = sHeader & "," & """" & "市町村番号" & """"
            sHeader = sHeader & "," & """" & "市町村名" & """"
            '
            sHeader = sHeader & "," & """" & "#011" & """"
            sHeader = sHeader & "," & """" & "#012" & """"
            ' This one header column covers M013, which is written as a single formatted date.
            sHeader = sHeader & "," & """" & "#013 #014 #015" & """"
            sHeader = sHeader & "," & """" & "#017" & """"
            sHeader = sHeader & "," & """" & "#018" & """"
            sHeader = sHeader & "," & """" & "#019" & """"
            sHeader = sHeader & "," & """" & "#020" & """"
            sHeader = sHeader & "," & """" & "#021" & """"
            ' This one header column covers M031, which is written as a single formatted date.
            sHeader = sHeader & "," & """" & "#031 #032 #033" & """"
            sHeader = sHeader & "," & """" & "#034" & """"
            sHeader = sHeader & "," & """" & "#035" & """"
            sHeader = sHeader & "," & """" & "#036" & """"
            sHeader = sHeader & "," & """" & "#037" & """"

            writer.WriteLine(sHeader)
            OUTCNT = 0

            myReader = DBC.ExecuteSql2(mySql)
            If myReader.HasRows Then
                While myReader.Read

                    'ﾀｲﾄﾙ
                    Dim wNendo As Date = myReader.Item("tb1_年度")
                    CSVLINE = ""
                    ' As in the other exports, a 年度 of 2019/01/01 is looked up as 2019/06/01.
                    ' Every other value is looked up as stored.
                    If myReader.Item("tb1_年度") = "2019/01/01" Then
                        CSVLINE = CSVLINE & """" & GetWareki2(DateAdd("M", 5, myReader.Item("tb1_年度")), "ggJJ年度") & """"
                    Else
                        CSVLINE = CSVLINE & """" & GetWareki2(myReader.Item("tb1_年度"), "ggJJ年度") & """"
                    End If

                    CSVLINE = CSVLINE & "," & Val(myReader.Item("tb1_都道府県番号")).ToString("00")
                    CSVLINE = CSVLINE & "," & Val(myReader.Item("tb1_保険者番号")).ToString("000")
                    '市町村名取得行
                    CSVLINE = CSVLINE & "," & """" & Refer("保険者マスタ", "HNM", "TCD=" & myReader.Item("tb1_都道府県番号") & " AND " & "HCD" & "=" & myReader.Item("tb1_保険者番号")) & """"
                    CSVLINE = CSVLINE & "," & If(Not IsDBNull(myReader.Item("tb1_M011")) AndAlso myReader.Item("tb1_M011").Length > 0, """" & myReader.Item("tb1_M011") & """", "")
                    CSVLINE = CSVLINE & "," & If(Not IsDBNull(myReader.Item("tb1_M012")) AndAlso myReader.Item("tb1_M012").Length > 0, """" & myReader.Item("tb1_M012") & """", "")
                    If Not IsDBNull(myReader.Item("tb1_M013")) Then
                        CSVLINE = CSVLINE & "," & """" & GetWareki2(myReader.Item("tb1_M013"), "ggJJ年ZM月ZD日") & """"
                    Else
                        CSVLINE = CSVLINE & "," & """" & "　　  年  月  日" & """"
                    End If
                    CSVLINE = CSVLINE & "," & If(Not IsDBNull(myReader.Item("tb1_M017")) AndAlso myReader.Item("tb1_M017").Length > 0, """" & myReader.Item("tb1_M017") & """", "")
                    CSVLINE = CSVLINE & "," & If(Not IsDBNull(myReader.Item("tb1_M018")) AndAlso myReader.Item("tb1_M018").Length > 0, """" & myReader.Item("tb1_M018") & """", "")
                    CSVLINE = CSVLINE & "," & If(Not IsDBNull(myReader.Item("tb1_M019")) AndAlso myReader.Item("tb1_M019").Length > 0, """" & myReader.Item("tb1_M019") & """", "")
                    CSVLINE = CSVLINE & "," & If(Not IsDBNull(myReader.Item("tb1_M020")) AndAlso myReader.Item("tb1_M020").Length > 0, """" & myReader.Item("tb1_M020") & """", "")
                    CSVLINE = CSVLINE & "," & If(Not IsDBNull(myReader.Item("tb1_M021")) AndAlso myReader.Item("tb1_M021").Length > 0, """" & myReader.Item("tb1_M021") & """", "")
                    ' A null M031 gets the same blank date layout as M013, so the column count
                    ' stays fixed.
                    If Not IsDBNull(myReader.Item("tb1_M031")) Then
                        CSVLINE = CSVLINE & "," & """" & GetWareki2(myReader.Item("tb1_M031"), "ggJJ年ZM月ZD日") & """"
                    Else
                        CSVLINE = CSVLINE & "," & """" & "　　  年  月  日" & """"
                    End If
                    CSVLINE = CSVLINE & "," & myReader.Item("tb1_M034")
                    CSVLINE = CSVLINE & "," & myReader.Item("tb1_M035")
                    CSVLINE = CSVLINE & "," & myReader.Item("tb1_M036")
                    CSVLINE = CSVLINE & "," & myReader.Item("tb1_M037")
                    '
                    writer.WriteLine(CNM_CUT(CSVLINE))
                    OUTCNT = OUTCNT + 1

                End While
            End If
            writer.Close()
            OutP = False
            '
        Catch ex As Exception
            Throw New Exception("未7CSV出力 " & ex.Message, ex)
        Finally

            If OutP Then writer.Close()

            If OUTCNT = 0 And File.Exists(pPATH) Then
                File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If

            myReader.Dispose()
        End Try

        未7CSV出力 = True

    End Function

End Class
