' Builds and fills the 基盤安定表 rows for one year and prefecture, chosen by gﾈﾝﾄﾞ and gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ,
' over an ODBC connection held in db. A caller sets those fields and connects through a
' constructor, Open or the DbIf property. It then runs the table steps: 基県削 clears the year's rows
' in 基盤安定表 and 基盤安定表計, 基安作 inserts one row per qualifying 保険者番号 from 様式2H, and 基安更1 fills the
' computed X columns of those rows from 様式2H and 様式24H. Open, Close and the table methods each
' return True on success or throw, prefixing their own name to the message.
Imports System.Data.Odbc

Partial Public Class ClsSumm
    ''' <summary>
    ''' gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ must be set before 基県削, 基安作 or 基安更1 runs, as it is concatenated into each of
    ''' their WHERE clauses.
    ''' </summary>
    Public gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer
    ''' <summary>
    ''' gﾈﾝﾄﾞ is concatenated into SQL as a quoted literal through the Date's default string
    ''' conversion, so the text written follows the current culture's date format.
    ''' </summary>
    Public gﾈﾝｹﾞﾂ, gﾈﾝﾄﾞ As Date
    Public gdiv As Integer
    ''' <summary>
    ''' When True, Open creates an OdbcDbIf2 instead of an OdbcDbIf and Close disconnects without
    ''' disposing; set it before calling Open or the constructor with Nothing.
    ''' </summary>
    Public gBack As Boolean = False

    '内部変数
    Private gchkkey As String
    ''' <summary>
    ''' Supplies the Round used for X10 in 基安更1.
    ''' </summary>
    Private cm As New ClsCommon
    ''' <summary>
    ''' Set True after a successful Connect or when a connection is handed to the constructor, and
    ''' False after Close; the DbIf setter leaves it unchanged.
    ''' </summary>
    Private ConFlg As Boolean = False

    ''' <summary>
    ''' Lets callers share one connection object; the setter replaces db without connecting.
    ''' </summary>
    Public Property DbIf() As OdbcDbIf
        Get
            Return db
        End Get
        Set(ByVal toDB As OdbcDbIf)
            db = toDB
        End Set
    End Property

    Public Sub New()
    End Sub

    ''' <summary>
    ''' A non-Nothing connection is adopted as already connected; Nothing makes the constructor open
    ''' a new one through Open, which throws if the connection fails.
    ''' </summary>
    Public Sub New(ByVal _db As OdbcDbIf)
        If _db IsNot Nothing Then
            db = _db
            ConFlg = True
        Else
            Open()
        End If
    End Sub

    ''' <summary>
    ''' Chooses the connection class by gBack, then connects with its default settings; the result
    ''' is True or an exception, never False.
    ''' </summary>
    Public Function Open() As Boolean
        If gBack Then
            db = New OdbcDbIf2
        Else
            db = New OdbcDbIf
        End If


        Open = False

        Try
            db.Connect()
            ConFlg = True
            Open = True

        Catch ex As Exception
            Throw New Exception("Open " + ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Same as Open() but passes pDsn to Connect.
    ''' </summary>
    Public Function Open(ByVal pDsn As String) As Boolean
        If gBack Then
            db = New OdbcDbIf2
        Else
            db = New OdbcDbIf
        End If

        Open = False

        Try
            db.Connect(pDsn)
            ConFlg = True
            Open = True

        Catch ex As Exception
            Throw New Exception("Open " + ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Dispose is skipped when gBack is True; if Disconnect throws, ConFlg keeps its previous
    ''' value.
    ''' </summary>
    Public Function Close() As Boolean
        Close = False
        Try
            db.Disconnect()
            If gBack = False Then
                db.Dispose()
            End If
            ConFlg = False
            Close = True
        Catch ex As Exception
            Throw New Exception("Close " + ex.Message, ex)
        End Try
    End Function

    Public Function 基県削() As Boolean
        基県削 = False

        ' Both deletes go in one ExecuteSql batch separated by semicolons, so 基盤安定表計 is cleared
        ' with the same year and prefecture keys.
        Dim SQL As String = " Delete From 基盤安定表 Where 年度 ='" & gﾈﾝﾄﾞ & "' And 都道府県番号 =" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & ";"
        SQL += " Delete From 基盤安定表計 Where 年度 ='" & gﾈﾝﾄﾞ & "' And 都道府県番号 =" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & ";"

        Try
            db.ExecuteSql(SQL)

            基県削 = True

            Exit Function
        Catch ex As Exception
            Throw New Exception("基県削 " + ex.Message, ex)
        Finally
        End Try
    End Function

    '基盤安定表 作成
    Public Function 基安作() As Boolean
        Dim drRd As OdbcDataReader = Nothing

        基安作 = False

        Dim SQL As String
        SQL = "select "
        SQL += " tb1.年度 as tb1_年度"
        SQL += ",tb1.都道府県番号 as tb1_都道府県番号"
        SQL += ",tb1.保険者番号 as tb1_保険者番号"
        SQL += " from 様式2H as tb1"

        ' Picks 様式2H rows for the year and prefecture whose 保険者番号 is non-zero, not yet in 基盤安定表
        ' for that key, and listed in 県集計保険者 with DIV 'K' and 集計SEL01 = 1; the NOT EXISTS makes a
        ' rerun insert only the missing rows.
        SQL += "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "' " & " and " & " tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " " & " and  " & " NOT EXISTS(SELECT 保険者番号 FROM 基盤安定表 WHERE 保険者番号 =  tb1.保険者番号 and 年度 = tb1.年度 and 都道府県番号 = tb1.都道府県番号)  " & " and " & " tb1.保険者番号<>0 " & " and  " & " EXISTS(SELECT HCD FROM 県集計保険者 WHERE HCD =  tb1.保険者番号 and NENDO =  '" & gﾈﾝﾄﾞ & "' " & " and " & " TCD =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " and " & " DIV = 'K' " & " and " & " 集計SEL01 = 1) " & " "

        Dim SQLw As String

        Try
            drRd = db.ExecuteSql2(SQL)

            If drRd.HasRows Then
                Do While drRd.Read

                    SQLw = "insert into 基盤安定表("
                    SQLw += "  年度"
                    SQLw += " ,都道府県番号"
                    SQLw += " ,保険者番号"
                    SQLw += ")"
                    SQLw += " values("
                    ' Only the three key columns are written; the X columns are filled later by
                    ' 基安更1, which updates but never inserts, so 基安作 must run first.
                    SQLw += " " & "'" + drRd("tb1_年度") + "'"
                    SQLw += "," & drRd("tb1_都道府県番号")
                    SQLw += "," & drRd("tb1_保険者番号")
                    SQLw += ");"

                    db.ExecuteSql(SQLw)
                Loop
            End If

            基安作 = True
            Exit Function
        Catch ex As Exception
            Throw New Exception("基安作 " + ex.Message, ex)
        Finally
            ' The reader is disposed whether the loop finishes or throws.
            If drRd IsNot Nothing Then drRd.Dispose()
        End Try
    End Function

    '基盤安定表 更新
    Public Function 基安更1() As Boolean
        Dim drRd As OdbcDataReader = Nothing

        基安更1 = False

        Dim SQL As String
        SQL = "select "
        SQL += " tb1.PKSEQ as tb1_PKSEQ"
        SQL += ",tb1.年度 as tb1_年度"
        SQL += ",tb1.都道府県番号 as tb1_都道府県番号"
        SQL += ",tb1.保険者番号 as tb1_保険者番号"
        SQL += ",tb1.X0201 as tb1_X0201"
        SQL += ",tb1.X0301 as tb1_X0301"
        SQL += ",tb1.X0401 as tb1_X0401"
        SQL += ",tb1.X0404 as tb1_X0404"
        SQL += ",tb1.X0501 as tb1_X0501"
        SQL += ",tb1.X0504 as tb1_X0504"
        SQL += ",tb1.X0601 as tb1_X0601"
        SQL += ",tb1.X0604 as tb1_X0604"
        SQL += ",tb1.X0701 as tb1_X0701"
        SQL += ",tb1.X0704 as tb1_X0704"
        SQL += ",tb1.X0801 as tb1_X0801"
        SQL += ",tb1.X0804 as tb1_X0804"
        SQL += ",tb1.X0901 as tb1_X0901"
        SQL += ",tb1.X0904 as tb1_X0904"
        SQL += ",tb1.X10 as tb1_X10"
        SQL += ",tb1.X0905 as tb1_X0905"
        SQL += ",tb1.X0906 as tb1_X0906"
        SQL += ",tb1.X09_8 as tb1_X09_8"
        SQL += " from 基盤安定表 as tb1"
        ' Limits the update to rows whose 基様式選択表 entry for the same year, prefecture and 保険者番号 has
        ' Y021F = 0.
        SQL += "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "' " & " and " & " tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " and   (select Y021F from 基様式選択表 where  NENDO = tb1.年度  and  TCD = tb1.都道府県番号  and  HCD = tb1.保険者番号)  = 0 "

        Dim SQLw As String

        Try
            drRd = db.ExecuteSql2(SQL)

            If drRd.HasRows Then
                Do While drRd.Read

                    Dim v_ﾈﾝﾄﾞ As Date = drRd("tb1_年度")
                    Dim v_ﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Decimal = drRd("tb1_都道府県番号")
                    Dim v_ﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Decimal = drRd("tb1_保険者番号")
                    ' X0301 from H041 is the type value that steers every IIf below.
                    Dim val_X0301 As Decimal = Refer2("様式2H", "H041", "年度 = '" & v_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & v_ﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & v_ﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")

                    Dim v_種別 As Decimal = val_X0301
                    ' When the type is 1, the H093 and H016 values land in X0401 and X0404 and
                    ' X0501 and X0504 are 0; any other type swaps them. Example: type 1 with H093
                    ' = 500 gives X0401 = 500 and X0501 = 0. IIf evaluates both branches, so each
                    ' Refer2 lookup runs whatever the type.
                    Dim val_X0401 As Decimal = IIf(v_種別 = 1, Refer2("様式2H", "H093", "年度 = '" & v_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & v_ﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & v_ﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ""), 0)
                    Dim val_X0404 As Decimal = IIf(v_種別 = 1, Refer2("様式24H", "H016", "年度 = '" & v_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & v_ﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & v_ﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ""), 0)
                    Dim val_X0501 As Decimal = IIf(v_種別 = 1, 0, Refer2("様式2H", "H093", "年度 = '" & v_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & v_ﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & v_ﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ""))
                    Dim val_X0504 As Decimal = IIf(v_種別 = 1, 0, Refer2("様式24H", "H016", "年度 = '" & v_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & v_ﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & v_ﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ""))
                    Dim val_X0601 As Decimal = IIf(v_種別 = 1, Refer2("様式2H", "H096", "年度 = '" & v_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & v_ﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & v_ﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ""), 0)
                    Dim val_X0604 As Decimal = IIf(v_種別 = 1, Refer2("様式24H", "H026", "年度 = '" & v_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & v_ﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & v_ﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ""), 0)
                    Dim val_X0701 As Decimal = IIf(v_種別 = 1, 0, Refer2("様式2H", "H096", "年度 = '" & v_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & v_ﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & v_ﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ""))
                    Dim val_X0704 As Decimal = IIf(v_種別 = 1, 0, Refer2("様式24H", "H026", "年度 = '" & v_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & v_ﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & v_ﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ""))
                    ' X0801 and X0804 have no counterpart for other types, so they stay 0 unless
                    ' the type is 1.
                    Dim val_X0801 As Decimal = IIf(v_種別 = 1, Refer2("様式2H", "H099", "年度 = '" & v_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & v_ﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & v_ﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ""), 0)
                    Dim val_X0804 As Decimal = IIf(v_種別 = 1, Refer2("様式24H", "H176", "年度 = '" & v_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & v_ﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & v_ﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ""), 0)

                    ' Sum of the five 04 columns, of which only one of each 04/05 and 06/07 pair
                    ' can be non-zero.
                    Dim val_X0904 As Decimal = val_X0404 + val_X0504 + val_X0604 + val_X0704 + val_X0804

                    SQLw = "UPDATE 基盤安定表 SET "
                    ' X0201 is written straight from Refer2 without the Decimal conversion the
                    ' other values get.
                    SQLw += " X0201 =  " & Refer2("様式2H", "H022", "年度 = '" & v_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & v_ﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & v_ﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    SQLw += ",X0301 =  " & val_X0301
                    SQLw += ",X0401 =  " & val_X0401
                    SQLw += ",X0404 =  " & val_X0404
                    SQLw += ",X0501 =  " & val_X0501
                    SQLw += ",X0504 =  " & val_X0504
                    SQLw += ",X0601 =  " & val_X0601
                    SQLw += ",X0604 =  " & val_X0604
                    SQLw += ",X0701 =  " & val_X0701
                    SQLw += ",X0704 =  " & val_X0704
                    SQLw += ",X0801 =  " & val_X0801
                    SQLw += ",X0804 =  " & val_X0804
                    ' Because + binds tighter than &, the five values are added before being
                    ' appended.
                    SQLw += ",X0901 =  " & val_X0401 + val_X0501 + val_X0601 + val_X0701 + val_X0801
                    SQLw += ",X0904 =  " & val_X0904
                    ' X0905, X0906 and X09_8 are read from the current row, not recomputed.
                    ' Example: X0904 = 100 with 10, 20 and 31 gives 161 * 1 / 2 = 80.5, which goes
                    ' to cm.Round with arguments 0 and 1 and is formatted with no decimals.
                    SQLw += ",X10 =  " & (String.Format("{0:0}", cm.Round((val_X0904 + drRd("tb1_X0905") + drRd("tb1_X0906") + drRd("tb1_X09_8")) * 1 / 2, 0, 1)))
                    ' Each row is updated by its own PKSEQ while the reader is still open.
                    SQLw += " where PKSEQ = " & drRd("tb1_PKSEQ") & ";"

                    db.ExecuteSql(SQLw)
                Loop
            End If

            基安更1 = True
            Exit Function
        Catch ex As Exception
            Throw New Exception("基安更1 " + ex.Message, ex)
        Finally
            If drRd IsNot Nothing Then drRd.Dispose()
        End Try
    End Function

End Class
