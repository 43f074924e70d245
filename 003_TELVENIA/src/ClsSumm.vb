Option Explicit On

Imports System.Data.Odbc

Public Class ClsSumm
    ''' <summary>
    ''' Embedded as the 都道府県番号 (or TCD) filter in every delete, insert, update and aggregate query
    ''' below, written as its plain integer text.
    ''' </summary>
    Public gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Int32
    Public gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Int32

    Public gﾈﾝｹﾞﾂ As Date  '報告年月
    ''' <summary>
    ''' Embedded in quotes as the 年度 value of every query. Being a Date, it is turned into text by
    ''' Visual Basic's Date-to-String conversion, so the literal's format follows the culture the
    ''' program runs under and is the same in every query here.
    ''' </summary>
    Public gﾈﾝﾄﾞ As Date  '年度

    Public gdiv As Int32

    ''' <summary>
    ''' When True, Open creates an OdbcDbIf2 instead of an OdbcDbIf, and Close disconnects without
    ''' calling Dispose. It must be set before Open is called to affect the type created, and Close
    ''' reads it again at close time.
    ''' </summary>
    Public gBack As Boolean = False

    Private gchkkey As String       'Exit Procedureでうわがき保存されるのを防ぐ。
    ''' <summary>
    ''' Used only by 産繰更, to derive S045.
    ''' </summary>
    Private cm As New ClsCommon             'Common Class

    ''' <summary>
    ''' Declared without a type, so every member call on it is late-bound. It holds the instance
    ''' passed to the constructor or DbIf, or the one Open created. After the parameterless
    ''' constructor it stays Nothing until Open or DbIf sets it, and any query method called before
    ''' then throws.
    ''' </summary>
    Private db

    '----------------------------------------------- 
    Public Property DbIf As OdbcDbIf
        Get
            Return db
        End Get
        Set(value As OdbcDbIf)
            ' Replacing the instance here does not connect the new one, close the old one or
            ' change ConFlg.
            db = value
        End Set
    End Property


    ''' <summary>
    ''' Set True when an instance is supplied or Open connects, and False after Close succeeds. If
    ''' Disconnect or Dispose throws, it keeps its previous value.
    ''' </summary>
    Private ConFlg As Boolean = False             '-----DB C-Flag-----
    '----------------------------------------------- 

    Public Sub New()

    End Sub

    Public Sub New(_db As OdbcDbIf)
        ' A supplied instance is stored as is, with no Connect call. Only a Nothing argument opens
        ' a connection, and at that point gBack still holds its initial False, so the Open call in
        ' a constructor always creates and connects an OdbcDbIf.
        If Not (_db Is Nothing) Then    '------- db connect---------
            db = _db
            ConFlg = True
        Else
            '-----Connect DB -----
            Open()
        End If
    End Sub
    '******************************************************
    '
    'NAME           :データベースをオープン
    'FUNCTION       :データベースをオープンし、Connectionオブジェクトを生成する
    'PARAMETER      :
    'RETURN         :TRUE  = 開始成功，FALSE = 開始失敗
    '
    '******************************************************
    Public Function Open() As Boolean
        ' rtn is only ever returned as True, because a failing Connect is rethrown rather than
        ' turned into False.
        Dim rtn As Boolean = False

        '-----DB 初期処理-----
        If gBack Then
            ' The type chosen here decides which connection class serves every later query.
            db = New OdbcDbIf2
        Else
            db = New OdbcDbIf
        End If

        '-----DB接続OPEN-----
        Try
            db.Connect()

            ConFlg = True

            rtn = True
        Catch ex As Exception
            ' The caught exception is kept as InnerException, and its message gets the prefix
            ' "Open ". Every method below wraps its errors the same way with its own name.
            Throw New Exception("Open " + ex.Message, ex)
        End Try

        Return rtn
    End Function
    '******************************************************
    '
    'NAME           :データベースをオープン
    'FUNCTION       :データベースをオープンし、Connectionオブジェクトを生成する
    'PARAMETER      :
    'RETURN         :TRUE  = 開始成功，FALSE = 開始失敗
    '
    '******************************************************
    Public Function Open(pDsn As String) As Boolean
        ' Same steps as Open, except that pDsn is passed to Connect.
        Dim rtn As Boolean = False

        '-----DB 初期処理-----
        If gBack Then
            db = New OdbcDbIf2
        Else
            db = New OdbcDbIf
        End If

        '-----DB接続OPEN-----
        Try
            db.Connect(pDsn)

            ConFlg = True

            rtn = True
        Catch ex As Exception
            Throw New Exception("Open " + ex.Message, ex)
        End Try

        Return rtn
    End Function
    '******************************************************
    '
    'NAME           :データベースをクローズ
    'FUNCTION       :データベースをクローズし、Connectionオブジェクトを開放する
    'PARAMETER      :
    'RETURN         :TRUE  = 終了成功，FALSE = 終了失敗
    '
    '******************************************************
    Public Function Close() As Boolean
        Dim rtn As Boolean = False

        '-----DB接続断-----
        Try
            ' Disconnect runs before Dispose. When db is Nothing this throws, and the error is
            ' rethrown as "Close ...".
            db.Disconnect()

            If gBack = False Then
                db.Dispose()
            End If

            ' Reached only when Disconnect, and Dispose if called, both succeeded.
            ConFlg = False

            rtn = True
        Catch ex As Exception
            Throw New Exception("Close " + ex.Message, ex)
        End Try

        Return rtn
    End Function

    ''' <summary>
    ''' Clears the current 年度 and 都道府県番号 from both 繰入金額表S and 繰入金額計S, so the later steps rebuild
    ''' them from scratch for that key. Rows of other years or numbers stay untouched.
    ''' </summary>
    Public Function 産県削() As Boolean
        産県削 = False

        Dim strSQL As String
        ' Both DELETE statements go out as one text separated by semicolons, so the driver has to
        ' accept several statements in one call. No transaction is opened here, so if the second
        ' delete fails, the first may already have run.
        strSQL = " Delete From 繰入金額表S " _
            & "Where 年度 ='" & gﾈﾝﾄﾞ & "' " _
            & "And 都道府県番号 =" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & ";"
        strSQL = strSQL & " Delete From 繰入金額計S " _
            & "Where 年度 ='" & gﾈﾝﾄﾞ & "' " _
            & "And 都道府県番号 =" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & ";"

        Try
            db.ExecuteSql(strSQL)

            産県削 = True

        Catch ex As Exception
            Throw New Exception("産県削 " + ex.Message, ex)
        Finally

        End Try

    End Function

    ''' <summary>
    ''' Adds a zero-filled 繰入金額表S row for each 保険者番号 of 繰入金額S under the current key that is not 0,
    ''' has no 表S row yet, and is listed in 県集計保険者 for the same NENDO and TCD with DIV 'S' and
    ''' 集計SEL01 = 1. It must run before 産繰更, which only updates 表S rows that already exist.
    ''' </summary>
    Public Function 産繰作() As Boolean
        産繰作 = False
        Dim dr As OdbcDataReader = Nothing
        Dim strSQL As String
        Dim strINSERT As String

        strSQL = "select "
        strSQL = strSQL + " tb1.年度 as tb1_年度"
        strSQL = strSQL + ",tb1.都道府県番号 as tb1_都道府県番号"
        strSQL = strSQL + ",tb1.保険者番号 as tb1_保険者番号"
        strSQL = strSQL + " from 繰入金額S as tb1"

        '2020/7/14 tb1.保険者番号"<>0"を追加。
        strSQL = strSQL + "  where tb1.年度 = " & " '" & gﾈﾝﾄﾞ & "' " _
                        & " and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString _
                        & "  and   NOT EXISTS(SELECT 保険者番号 FROM 繰入金額表S WHERE 保険者番号 = " _
                        & " tb1.保険者番号 and 年度 = tb1.年度 and 都道府県番号 = tb1.都道府県番号) " _
                        & "  and  tb1.保険者番号<>0" _
                        & "  and   EXISTS(SELECT HCD FROM 県集計保険者 WHERE HCD =  tb1.保険者番号 and NENDO =  '" & gﾈﾝﾄﾞ & "' " _
                        & " and  TCD =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString _
                        & " and  DIV = 'S'  and  集計SEL01 = 1)  "


        Try
            ' The reader stays open while each INSERT is sent through the same db instance.
            dr = db.ExecuteSql2(strSQL)
            '----- 該当する保険者番号分、データを取得する。存在しない場合、挿入を行う。-----
            If dr.HasRows Then
                Do While dr.Read
                    ' The column list and the values must keep the same order and count: the three
                    ' key columns, then the 23 columns S023 to S045.
                    strINSERT = "insert into 繰入金額表S("
                    strINSERT += "  年度"
                    strINSERT += " ,都道府県番号"
                    strINSERT += " ,保険者番号"
                    strINSERT += " ,S023"
                    strINSERT += " ,S024"
                    strINSERT += " ,S025"

                    strINSERT += " ,S026"
                    strINSERT += " ,S027"
                    strINSERT += " ,S028"
                    strINSERT += " ,S029"

                    strINSERT += " ,S030"
                    strINSERT += " ,S031"
                    strINSERT += " ,S032"
                    strINSERT += " ,S033"
                    strINSERT += " ,S034"

                    strINSERT += " ,S035"
                    strINSERT += " ,S036"
                    strINSERT += " ,S037"
                    strINSERT += " ,S038"

                    strINSERT += " ,S039"
                    strINSERT += " ,S040"
                    strINSERT += " ,S041"
                    strINSERT += " ,S042"

                    strINSERT += " ,S043"
                    strINSERT += " ,S044"
                    strINSERT += " ,S045"
                    strINSERT += ")"

                    strINSERT += " values("
                    ' 年度 is copied back from the reader, so its text comes from converting the
                    ' reader's value, not from gﾈﾝﾄﾞ.
                    strINSERT += " '" & dr("tb1_年度") & "'"
                    strINSERT += "," & dr("tb1_都道府県番号")
                    strINSERT += "," & dr("tb1_保険者番号")

                    ' Twenty-three zeros follow, one for each of S023 through S045. 産繰更 overwrites
                    ' them afterwards.
                    strINSERT += "," & 0
                    strINSERT += "," & 0
                    strINSERT += "," & 0

                    strINSERT += "," & 0
                    strINSERT += "," & 0
                    strINSERT += "," & 0
                    strINSERT += "," & 0

                    strINSERT += "," & 0
                    strINSERT += "," & 0
                    strINSERT += "," & 0
                    strINSERT += "," & 0
                    strINSERT += "," & 0

                    strINSERT += "," & 0
                    strINSERT += "," & 0
                    strINSERT += "," & 0
                    strINSERT += "," & 0

                    strINSERT += "," & 0
                    strINSERT += "," & 0
                    strINSERT += "," & 0
                    strINSERT += "," & 0

                    strINSERT += "," & 0
                    strINSERT += "," & 0
                    strINSERT += "," & 0

                    strINSERT += ");"

                    db.ExecuteSql(strINSERT)
                Loop

            End If

            産繰作 = True

        Catch ex As Exception
            Throw New Exception("産繰作 " + ex.Message, ex)
        Finally
            '-----dataset クリア処理-----
            If dr IsNot Nothing Then
                ' Disposing in Finally releases the reader whether the loop ended normally or an
                ' INSERT threw.
                dr.Dispose()
            End If
        End Try

    End Function

    ''' <summary>
    ''' Copies figures from 繰入金額S into the 繰入金額表S row with the same 年度, 都道府県番号 and 保険者番号, and
    ''' derives S044 and S045. Because of the inner join, 表S rows without a 繰入金額S partner keep their
    ''' current values, such as the zeros from 産繰作. It must run before 産繰集3 so that the totals see
    ''' these figures.
    ''' </summary>
    Public Function 産繰更() As Boolean
        産繰更 = False
        Dim dr As OdbcDataReader = Nothing
        Dim strSQL As String
        Dim strUPDATE As String

        strSQL = "select "
        ' tb1.PKSEQ identifies the 繰入金額表S row that each UPDATE targets.
        strSQL += " tb1.PKSEQ as tb1_PKSEQ"
        strSQL += ",tb2.PKSEQ as tb2_PKSEQ"
        strSQL += ",tb1.年度 as tb1_年度"
        strSQL += ",tb1.都道府県番号 as tb1_都道府県番号"
        strSQL += ",tb1.保険者番号 as tb1_保険者番号"
        strSQL += ",tb1.S023 as tb1_S023"
        strSQL += ",tb1.S024 as tb1_S024"
        strSQL += ",tb1.S025 as tb1_S025"

        strSQL += ",tb1.S026 as tb1_S026"
        strSQL += ",tb1.S027 as tb1_S027"
        strSQL += ",tb1.S028 as tb1_S028"
        strSQL += ",tb1.S029 as tb1_S029"

        strSQL += ",tb1.S030 as tb1_S030"
        strSQL += ",tb1.S031 as tb1_S031"
        strSQL += ",tb1.S032 as tb1_S032"
        strSQL += ",tb1.S033 as tb1_S033"
        strSQL += ",tb1.S034 as tb1_S034"

        strSQL += ",tb1.S035 as tb1_S035"
        strSQL += ",tb1.S036 as tb1_S036"
        strSQL += ",tb1.S037 as tb1_S037"
        strSQL += ",tb1.S038 as tb1_S038"

        strSQL += ",tb1.S039 as tb1_S039"
        strSQL += ",tb1.S040 as tb1_S040"
        strSQL += ",tb1.S041 as tb1_S041"
        strSQL += ",tb1.S042 as tb1_S042"

        strSQL += ",tb1.S043 as tb1_S043"
        strSQL += ",tb1.S044 as tb1_S044"
        strSQL += ",tb1.S045 as tb1_S045"


        ' The source columns are not listed in numeric order. The SET list below pairs them one by
        ' one, and that pairing decides which target column receives which value, not the order of
        ' this select.
        strSQL += ",tb2.S011 as tb2_S011"
        strSQL += ",tb2.S021 as tb2_S021"
        strSQL += ",tb2.S031 as tb2_S031"

        strSQL += ",tb2.S012 as tb2_S012"
        strSQL += ",tb2.S022 as tb2_S022"
        strSQL += ",tb2.S032 as tb2_S032"

        strSQL += ",tb2.S033 as tb2_S033"
        strSQL += ",tb2.S014 as tb2_S014"
        strSQL += ",tb2.S024 as tb2_S024"

        strSQL += ",tb2.S034 as tb2_S034"
        strSQL += ",tb2.S015 as tb2_S015"
        strSQL += ",tb2.S025 as tb2_S025"


        strSQL += ",tb2.S035 as tb2_S035"
        strSQL += ",tb2.S036 as tb2_S036"
        strSQL += ",tb2.S017 as tb2_S017"


        strSQL += ",tb2.S027 as tb2_S027"
        strSQL += ",tb2.S037 as tb2_S037"
        strSQL += ",tb2.S018 as tb2_S018"


        strSQL += ",tb2.S028 as tb2_S028"
        strSQL += ",tb2.S038 as tb2_S038"
        strSQL += ",tb2.S039 as tb2_S039"


        strSQL += " from 繰入金額表S as tb1"
        ' If 繰入金額S holds more than one row for a key, the same 表S row is updated once per partner,
        ' and the value from whichever row is read last remains.
        strSQL += " inner join 繰入金額S as tb2 on tb1.年度 = " _
                & " tb2.年度 and tb1.都道府県番号 =  tb2.都道府県番号 and tb1.保険者番号 =  tb2.保険者番号"
        strSQL += "  where tb1.年度 = " & " '" & gﾈﾝﾄﾞ & "' " _
                        & "  and " _
                        & "  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString

        Try
            dr = db.ExecuteSql2(strSQL)
            If dr.HasRows Then
                Do While dr.Read
                    Dim w_S033 As Decimal
                    Dim w_S036 As Decimal
                    Dim w_S039 As Decimal

                    Dim w_S044 As Decimal = 0
                    Dim w_S045 As Decimal = 0

                    ' Assigning a field to a Decimal converts it. A NULL in S033, S036 or S039
                    ' makes the conversion throw, and the method fails with the 産繰更 prefix after
                    ' the earlier rows were already updated.
                    w_S033 = dr("tb2_S033")
                    w_S036 = dr("tb2_S036")
                    w_S039 = dr("tb2_S039")

                    ' Worked example: source S033 = 100, S036 = 50 and S039 = 31 give S044 = 181,
                    ' and cm.Round then receives 90.5 with the arguments 0 and 1 to produce S045.
                    w_S044 = w_S033 + w_S036 + w_S039
                    w_S045 = cm.Round(w_S044 / 2, 0, 1)


                    strUPDATE = "UPDATE 繰入金額表S SET "
                    ' The pairing is as follows. S023 to S025 take S011, S021, S031. S026 to S029
                    ' take S012, S022, S032, S033. S030 to S032 take S014, S024, S034. S033 to
                    ' S035 take S015, S025, S035. S036 to S038 take S036, S017, S027. S039 to S043
                    ' take S037, S018, S028, S038, S039.
                    strUPDATE += " S023 = " & " " & dr("tb2_S011")
                    strUPDATE += ",S024 = " & " " & dr("tb2_S021")
                    strUPDATE += ",S025 = " & " " & dr("tb2_S031")

                    strUPDATE += ",S026 = " & " " & dr("tb2_S012")
                    strUPDATE += ",S027 = " & " " & dr("tb2_S022")
                    strUPDATE += ",S028 = " & " " & dr("tb2_S032")

                    strUPDATE += ",S029 = " & " " & dr("tb2_S033")
                    strUPDATE += ",S030 = " & " " & dr("tb2_S014")
                    strUPDATE += ",S031 = " & " " & dr("tb2_S024")

                    strUPDATE += ",S032 = " & " " & dr("tb2_S034")
                    strUPDATE += ",S033 = " & " " & dr("tb2_S015")
                    strUPDATE += ",S034 = " & " " & dr("tb2_S025")

                    strUPDATE += ",S035 = " & " " & dr("tb2_S035")
                    strUPDATE += ",S036 = " & " " & dr("tb2_S036")
                    strUPDATE += ",S037 = " & " " & dr("tb2_S017")

                    strUPDATE += ",S038 = " & " " & dr("tb2_S027")
                    strUPDATE += ",S039 = " & " " & dr("tb2_S037")
                    strUPDATE += ",S040 = " & " " & dr("tb2_S018")

                    strUPDATE += ",S041 = " & " " & dr("tb2_S028")
                    strUPDATE += ",S042 = " & " " & dr("tb2_S038")
                    strUPDATE += ",S043 = " & " " & dr("tb2_S039")

                    ' S044 and S045 come from the locals, so they reflect the source's S033, S036
                    ' and S039, not the target columns of the same names, which this statement
                    ' fills from S015, S036 and S037.
                    strUPDATE += ",S044 = " & " " & w_S044
                    strUPDATE += ",S045 = " & " " & w_S045

                    ' PKSEQ from 繰入金額表S limits each UPDATE to the row with that key.
                    strUPDATE += " where PKSEQ = " & dr("tb1_PKSEQ") & ";"

                    db.ExecuteSql(strUPDATE)

                Loop

            End If

            産繰更 = True

        Catch ex As Exception
            Throw New Exception("産繰更 " + ex.Message, ex)
        Finally
            '-----dataset クリア処理-----
            If dr IsNot Nothing Then
                dr.Dispose()
            End If
        End Try

    End Function

    ''' <summary>
    ''' Rebuilds 繰入金額計S. It first empties the whole table, including other years and numbers, then
    ''' inserts one zero-filled row with 保険者番号 0 for each 都道府県ﾏｽﾀ row whose TCD is the current
    ''' number. It must run before 産繰集2 and 産繰集3, which only update existing 計S rows.
    ''' </summary>
    Public Function 産繰集1() As Boolean
        産繰集1 = False
        Dim dr As OdbcDataReader = Nothing
        Dim strSQL As String
        Dim strDELETE As String
        Dim strINSERT As String

        '----- 年度集計情報の削除（キーを指定せず全件削除）-----
        strDELETE = "delete from 繰入金額計S;"

        strSQL = "select "
        strSQL = strSQL + " tb1.TCD as tb1_TCD"

        strSQL = strSQL + " from 都道府県ﾏｽﾀ as tb1"

        ' The delete is executed just before this query, so the NOT EXISTS check no longer finds a
        ' 計S row for the year, and each matching master row leads to one insert. A TCD listed
        ' twice in 都道府県ﾏｽﾀ gives two rows.
        strSQL += "  where tb1.TCD =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString _
        & "  and   NOT EXISTS(SELECT 都道府県番号 FROM 繰入金額計S WHERE 都道府県番号 = " _
        & " tb1.TCD and 年度 =  '" & gﾈﾝﾄﾞ & "')   "

        Try
            ' The delete is sent before the reader opens, so the inserts below go into the emptied
            ' table.
            db.ExecuteSql(strDELETE)
            dr = db.ExecuteSql2(strSQL)
            '----- 該当する保険者番号分、データを取得する。存在しない場合、挿入を行う。-----
            If dr.HasRows Then
                Do While dr.Read
                    strINSERT = "insert into 繰入金額計S("
                    strINSERT += "  年度"
                    strINSERT += " ,都道府県番号"
                    strINSERT += " ,保険者番号"
                    strINSERT += " ,S123"
                    strINSERT += " ,S124"
                    strINSERT += " ,S125"

                    strINSERT += " ,S126"
                    strINSERT += " ,S127"
                    strINSERT += " ,S128"
                    strINSERT += " ,S129"

                    strINSERT += " ,S130"
                    strINSERT += " ,S131"
                    strINSERT += " ,S132"
                    strINSERT += " ,S133"
                    strINSERT += " ,S134"

                    strINSERT += " ,S135"
                    strINSERT += " ,S136"
                    strINSERT += " ,S137"
                    strINSERT += " ,S138"

                    strINSERT += " ,S139"
                    strINSERT += " ,S140"
                    strINSERT += " ,S141"
                    strINSERT += " ,S142"

                    strINSERT += " ,S143"
                    strINSERT += " ,S144"
                    strINSERT += " ,S145"
                    strINSERT += ")"

                    strINSERT += " values("
                    ' 年度 is taken from gﾈﾝﾄﾞ here, unlike 産繰作, which copies it from the reader.
                    strINSERT += " '" & gﾈﾝﾄﾞ & "'"
                    strINSERT += "," & dr("tb1_TCD")
                    ' This zero fills 保険者番号, so every 計S row created here carries 保険者番号 0. The 23
                    ' zeros after it cover S123 to S145.
                    strINSERT += "," & 0

                    strINSERT += "," & 0
                    strINSERT += "," & 0
                    strINSERT += "," & 0

                    strINSERT += "," & 0
                    strINSERT += "," & 0
                    strINSERT += "," & 0
                    strINSERT += "," & 0

                    strINSERT += "," & 0
                    strINSERT += "," & 0
                    strINSERT += "," & 0
                    strINSERT += "," & 0
                    strINSERT += "," & 0

                    strINSERT += "," & 0
                    strINSERT += "," & 0
                    strINSERT += "," & 0
                    strINSERT += "," & 0

                    strINSERT += "," & 0
                    strINSERT += "," & 0
                    strINSERT += "," & 0
                    strINSERT += "," & 0

                    strINSERT += "," & 0
                    strINSERT += "," & 0
                    strINSERT += "," & 0


                    strINSERT += ");"

                    db.ExecuteSql(strINSERT)
                Loop
            End If
            産繰集1 = True
        Catch ex As Exception
            Throw New Exception("産繰集1 " + ex.Message, ex)
        Finally
            '-----dataset クリア処理-----
            If dr IsNot Nothing Then
                dr.Dispose()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Resets S123 to S145 to 0 on each 繰入金額計S row of the current 年度 and 都道府県番号. When 産繰集3 finds no
    ''' 繰入金額表S rows for a key, its inner join skips that 計S row, so the zeros written here remain
    ''' instead of older figures.
    ''' </summary>
    Public Function 産繰集2() As Boolean
        産繰集2 = False
        Dim dr As OdbcDataReader = Nothing
        Dim strSQL As String
        Dim strUPDATE As String

        strSQL = "select "
        strSQL += " tb1.PKSEQ as tb1_PKSEQ"
        strSQL += ",tb1.年度 as tb1_年度"
        strSQL += ",tb1.都道府県番号 as tb1_都道府県番号"
        strSQL += ",tb1.保険者番号 as tb1_保険者番号"
        strSQL += ",tb1.S123 as tb1_S123"
        strSQL += ",tb1.S124 as tb1_S124"
        strSQL += ",tb1.S125 as tb1_S125"

        strSQL += ",tb1.S126 as tb1_S126"
        strSQL += ",tb1.S127 as tb1_S127"
        strSQL += ",tb1.S128 as tb1_S128"
        strSQL += ",tb1.S129 as tb1_S129"

        strSQL += ",tb1.S130 as tb1_S130"
        strSQL += ",tb1.S131 as tb1_S131"
        strSQL += ",tb1.S132 as tb1_S132"
        strSQL += ",tb1.S133 as tb1_S133"
        strSQL += ",tb1.S134 as tb1_S134"

        strSQL += ",tb1.S135 as tb1_S135"
        strSQL += ",tb1.S136 as tb1_S136"
        strSQL += ",tb1.S137 as tb1_S137"
        strSQL += ",tb1.S138 as tb1_S138"

        strSQL += ",tb1.S139 as tb1_S139"
        strSQL += ",tb1.S140 as tb1_S140"
        strSQL += ",tb1.S141 as tb1_S141"
        strSQL += ",tb1.S142 as tb1_S142"

        strSQL += ",tb1.S143 as tb1_S143"
        strSQL += ",tb1.S144 as tb1_S144"
        strSQL += ",tb1.S145 as tb1_S145"

        strSQL += " from 繰入金額計S as tb1"

        strSQL += "  where tb1.年度 = " & " '" & gﾈﾝﾄﾞ & "' " _
                        & "  and " _
                        & "  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString

        Try
            ' Only PKSEQ is read from each row, to target that 計S row.
            dr = db.ExecuteSql2(strSQL)
            If dr.HasRows Then
                Do While dr.Read
                    strUPDATE = "UPDATE 繰入金額計S SET "
                    strUPDATE += " S123 = " & " " & 0
                    strUPDATE += ",S124 = " & " " & 0
                    strUPDATE += ",S125 = " & " " & 0

                    strUPDATE += ",S126 = " & " " & 0
                    strUPDATE += ",S127 = " & " " & 0
                    strUPDATE += ",S128 = " & " " & 0
                    strUPDATE += ",S129 = " & " " & 0

                    strUPDATE += ",S130 = " & " " & 0
                    strUPDATE += ",S131 = " & " " & 0
                    strUPDATE += ",S132 = " & " " & 0
                    strUPDATE += ",S133 = " & " " & 0
                    strUPDATE += ",S134 = " & " " & 0

                    strUPDATE += ",S135 = " & " " & 0
                    strUPDATE += ",S136 = " & " " & 0
                    strUPDATE += ",S137 = " & " " & 0
                    strUPDATE += ",S138 = " & " " & 0

                    strUPDATE += ",S139 = " & " " & 0
                    strUPDATE += ",S140 = " & " " & 0
                    strUPDATE += ",S141 = " & " " & 0
                    strUPDATE += ",S142 = " & " " & 0

                    strUPDATE += ",S143 = " & " " & 0
                    strUPDATE += ",S144 = " & " " & 0
                    strUPDATE += ",S145 = " & " " & 0

                    strUPDATE += " where PKSEQ = " & dr("tb1_PKSEQ") & ";"

                    db.ExecuteSql(strUPDATE)

                Loop

            End If

            産繰集2 = True

        Catch ex As Exception
            Throw New Exception("産繰集2 " + ex.Message, ex)
        Finally
            '-----dataset クリア処理-----
            If dr IsNot Nothing Then
                dr.Dispose()
            End If
        End Try

    End Function

    ''' <summary>
    ''' Sums all 繰入金額表S rows of the current 年度 and 都道府県番号 and writes each total into the 計S column
    ''' numbered 100 higher: S023 into S123, and so on up to S045 into S145. Run it after 産繰更 and
    ''' 産繰集2 so that the totals use the updated figures.
    ''' </summary>
    Public Function 産繰集3() As Boolean
        産繰集3 = False
        Dim dr As OdbcDataReader = Nothing
        Dim strSQL As String
        Dim strUPDATE As String

        strSQL = "select "

            strSQL += " tb1.PKSEQ as tb1_PKSEQ"

            strSQL += ",SUM(tb2.S023) as tb2_S023"
            strSQL += ",SUM(tb2.S024) as tb2_S024"
            strSQL += ",SUM(tb2.S025) as tb2_S025"

            strSQL += ",SUM(tb2.S026) as tb2_S026"
            strSQL += ",SUM(tb2.S027) as tb2_S027"
            strSQL += ",SUM(tb2.S028) as tb2_S028"
            strSQL += ",SUM(tb2.S029) as tb2_S029"

            strSQL += ",SUM(tb2.S030) as tb2_S030"
            strSQL += ",SUM(tb2.S031) as tb2_S031"
            strSQL += ",SUM(tb2.S032) as tb2_S032"
            strSQL += ",SUM(tb2.S033) as tb2_S033"
            strSQL += ",SUM(tb2.S034) as tb2_S034"

            strSQL += ",SUM(tb2.S035) as tb2_S035"
            strSQL += ",SUM(tb2.S036) as tb2_S036"
            strSQL += ",SUM(tb2.S037) as tb2_S037"
            strSQL += ",SUM(tb2.S038) as tb2_S038"

            strSQL += ",SUM(tb2.S039) as tb2_S039"
            strSQL += ",SUM(tb2.S040) as tb2_S040"
            strSQL += ",SUM(tb2.S041) as tb2_S041"
            strSQL += ",SUM(tb2.S042) as tb2_S042"

            strSQL += ",SUM(tb2.S043) as tb2_S043"
            strSQL += ",SUM(tb2.S044) as tb2_S044"
            strSQL += ",SUM(tb2.S045) as tb2_S045"

        strSQL += " from 繰入金額計S as tb1"
        ' The join uses only 年度 and 都道府県番号, not 保険者番号, so each 計S row collects every 表S row of the
        ' key. Example: two 表S rows with S044 = 181 and 40 give S144 = 221.
        strSQL += " inner join 繰入金額表S as tb2 on tb1.年度 =  tb2.年度 and tb1.都道府県番号 =  tb2.都道府県番号"
        strSQL += " where tb1.年度 = " & " '" & gﾈﾝﾄﾞ & "' " _
                        & "  and " _
                        & "  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString
        ' Grouping by PKSEQ yields one result row per 計S row. 年度 and 都道府県番号 are constant inside
        ' each group because of the WHERE clause. Two 計S rows sharing the key would each receive
        ' the same totals.
        strSQL += " Group by tb1.PKSEQ,tb1.年度,tb1.都道府県番号;"

        Try
            dr = db.ExecuteSql2(strSQL)
            If dr.HasRows Then
                Do While dr.Read
                    strUPDATE = "UPDATE 繰入金額計S Set "
                    ' SUM skips NULL values, so one NULL field does not blank the total. The
                    ' result is NULL only when every summed value in that column is NULL.
                    strUPDATE += " S123 = " & " " & dr("tb2_S023")
                    strUPDATE += ",S124 = " & " " & dr("tb2_S024")
                    strUPDATE += ",S125 = " & " " & dr("tb2_S025")

                    strUPDATE += ",S126 = " & " " & dr("tb2_S026")
                    strUPDATE += ",S127 = " & " " & dr("tb2_S027")
                    strUPDATE += ",S128 = " & " " & dr("tb2_S028")
                    strUPDATE += ",S129 = " & " " & dr("tb2_S029")

                    strUPDATE += ",S130 = " & " " & dr("tb2_S030")
                    strUPDATE += ",S131 = " & " " & dr("tb2_S031")
                    strUPDATE += ",S132 = " & " " & dr("tb2_S032")
                    strUPDATE += ",S133 = " & " " & dr("tb2_S033")
                    strUPDATE += ",S134 = " & " " & dr("tb2_S034")

                    strUPDATE += ",S135 = " & " " & dr("tb2_S035")
                    strUPDATE += ",S136 = " & " " & dr("tb2_S036")
                    strUPDATE += ",S137 = " & " " & dr("tb2_S037")
                    strUPDATE += ",S138 = " & " " & dr("tb2_S038")

                    strUPDATE += ",S139 = " & " " & dr("tb2_S039")
                    strUPDATE += ",S140 = " & " " & dr("tb2_S040")
                    strUPDATE += ",S141 = " & " " & dr("tb2_S041")
                    strUPDATE += ",S142 = " & " " & dr("tb2_S042")

                    strUPDATE += ",S143 = " & " " & dr("tb2_S043")
                    strUPDATE += ",S144 = " & " " & dr("tb2_S044")
                    strUPDATE += ",S145 = " & " " & dr("tb2_S045")

                    strUPDATE += " where PKSEQ = " & dr("tb1_PKSEQ") & ";"

                    db.ExecuteSql(strUPDATE)
                Loop

            End If

            産繰集3 = True

        Catch ex As Exception
            Throw New Exception("産繰集3 " + ex.Message, ex)
        Finally
            '-----dataset クリア処理-----
            If dr IsNot Nothing Then
                dr.Dispose()
            End If
        End Try

    End Function

    '******************************************************
    '
    'NAME           :Refer
    'FUNCTION       :該当の集計データから欲しい項目の内容を取得する関数
    'PARAMETER      :テーブル,項目,検索,DSN
    'RETURN         :
    '
    '******************************************************
    Public Function Refer(ByVal pTable As String, ByVal pItem As String, _
                            Optional ByVal pCond As String = "", _
                            Optional ByVal pDsn As String = "") As String

        ' Returns the first row's value of pItem as text. When the query finds no row, or the
        ' value is NULL, it returns "0" if the item counts as numeric and "" otherwise.
        Refer = ""

        Dim complexitem As Boolean = False
        Dim dr As OdbcDataReader = Nothing

        Dim strSQL As String = ""
        Dim dt As New DataTable

        Dim dbType As String
        Dim numFlg As Boolean = False

        ' Any of + - * / marks pItem as an expression. The expression is aliased item and always
        ' counts as numeric; for example, "S044/2" becomes "S044/2 As item". A column name
        ' containing a hyphen also takes this path.
        If pItem.IndexOf("+") >= 0 Or pItem.IndexOf("-") >= 0 Or pItem.IndexOf("*") >= 0 Or pItem.IndexOf("/") >= 0 Then
            complexitem = True
            numFlg = True
            pItem = pItem & " As item"
        End If

        strSQL = "Select " & pItem & " FROM " & pTable
        If pCond <> "" Then
            strSQL = strSQL & " Where " & pCond
        End If
        strSQL += ";"

        Try
            If complexitem = False Then
                ' For a plain column, the schema of the lower-cased table name is scanned for a
                ' COLUMN_NAME equal to the lower-cased pItem. The comparison is exact, so a
                ' COLUMN_NAME not stored in lower case, or a pItem with a table prefix, matches
                ' nothing and leaves numFlg False, which means text.
                dt = db.GetSchema(pTable.ToLower)
                For i As Integer = 0 To dt.Rows.Count - 1
                    If dt.Rows(i)("COLUMN_NAME").ToString = pItem.ToLower Then
                        dbType = dt.Rows(i)("TYPE_NAME")
                        ' Type names containing char (which also covers varchar), date or time
                        ' (which also covers timestamp), in any letter case, count as text. Every
                        ' other type counts as numeric.
                        If dbType.IndexOf("varchar", StringComparison.OrdinalIgnoreCase) >= 0 Or _
                            dbType.IndexOf("char", StringComparison.OrdinalIgnoreCase) >= 0 Or _
                            dbType.IndexOf("Date", StringComparison.OrdinalIgnoreCase) >= 0 Or _
                            dbType.IndexOf("time", StringComparison.OrdinalIgnoreCase) >= 0 Or _
                            dbType.IndexOf("timestamp", StringComparison.OrdinalIgnoreCase) >= 0 Then
                            numFlg = False
                        Else
                            numFlg = True
                        End If
                        ' The first matching schema row decides the type.
                        Exit For
                    End If
                Next
            End If

            ' Only the first row is read; any further rows are ignored.
            dr = db.ExecuteSql2(strSQL)
            If dr.HasRows Then
                dr.Read()
                If complexitem = True Then
                    Refer = Me.GetValue(dr, "item", numFlg)
                Else
                    Refer = Me.GetValue(dr, pItem, numFlg)
                End If
            Else
                ' Example: a query on a numeric column that matches no row returns "0", while the
                ' same query on a varchar column returns "".
                If numFlg = True Then
                    Refer = "0"
                Else
                    Refer = ""
                End If
            End If
            dr.Dispose()

        Catch ex As Exception
            Throw New Exception("Refer " + ex.Message, ex)
        End Try
    End Function

    '******************************************************
    '
    'NAME           :Refer2
    'FUNCTION       :指定項目のレコードを取得し、戻す
    'PARAMETER      :
    'RETURN         :取得値
    '
    '******************************************************
    Public Function Refer2(ByVal pTable As String, ByVal pItem As String, _
                            Optional ByVal pCond As String = "", _
                            Optional ByVal pDsn As String = "") As Decimal

        ' Returns the first column of the first row as a Decimal, or 0 when there is no row or the
        ' value is NULL. Reading by ordinal 0 means the alias added for expressions plays no part.
        ' A value that cannot convert to Decimal throws, and the error is rethrown as "Refer2
        ' ...".
        Refer2 = 0

        Dim dr As OdbcDataReader = Nothing

        Dim strSQL As String = ""
        Dim dt As New DataTable

        If pItem.IndexOf("+") >= 0 Or pItem.IndexOf("-") >= 0 Or pItem.IndexOf("*") >= 0 Or pItem.IndexOf("/") >= 0 Then
            pItem = pItem & " As item"
        End If

        strSQL = "Select " & pItem & " FROM " & pTable
        If pCond <> "" Then
            strSQL = strSQL & " Where " & pCond
        End If
        strSQL += ";"
        Try
            dr = db.ExecuteSql2(strSQL)
            If dr.HasRows Then
                dr.Read()

                If Not dr.IsDBNull(0) Then
                    Refer2 = dr(0)
                End If
            End If

        Catch ex As Exception
            Throw New Exception("Refer2 " + ex.Message, ex)
        Finally
            If dr IsNot Nothing Then
                dr.Dispose()
            End If
        End Try
    End Function

    '******************************************************
    '
    'NAME           :Exist
    'FUNCTION       :該当のデータが存在するかどうかをチェックする関数
    'PARAMETER      :区分(1:同一チェック,9:なしチェック),内容,テーブル,項目,検索
    'RETURN         :
    '
    '******************************************************
    Public Function Exist(ByVal pKbn As Integer, ByVal pData As String, ByVal pTable As String, ByVal pItem As String, Optional ByVal pCond As String = "") As Boolean
        ' pKbn 1 returns True when at least one row matches. Any other value, such as 9, returns
        ' True only when no row matches. A failing query throws rather than returning False.
        Exist = False

        Dim dr As OdbcDataReader = Nothing

        Dim strSQL As String = ""

        strSQL = "Select " & pItem & " FROM " & pTable
        ' pData is quoted with each single quote doubled, so ab'c is sent as 'ab''c'. pItem,
        ' pTable and pCond are inserted as given.
        strSQL = strSQL & " Where " & pItem & " = '" & Replace(pData, "'", "''") & "'"
        If pCond <> "" Then
            strSQL = strSQL & " AND " & pCond
        End If
        strSQL += ";"
        Try
            dr = db.ExecuteSql2(strSQL)

            If dr.HasRows Then
                If pKbn = 1 Then
                    Exist = True
                Else
                    Exist = False
                End If
            Else
                If pKbn = 1 Then
                    Exist = False
                Else
                    Exist = True
                End If
            End If
            dr.Dispose()

        Catch ex As Exception
            Throw New Exception("Exist " + ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' The Long overload writes the number unquoted, so the comparison is numeric. Otherwise it
    ''' matches the string overload.
    ''' </summary>
    Public Function Exist(ByVal pKbn As Integer, ByVal pData As Long, ByVal pTable As String, ByVal pItem As String, Optional ByVal pCond As String = "") As Boolean
        Exist = False

        Dim dr As OdbcDataReader = Nothing

        Dim strSQL As String = ""

        strSQL = "SELECT " & pItem & " FROM " & pTable
        strSQL = strSQL & " Where " & pItem & " = " & pData
        If pCond <> "" Then
            strSQL = strSQL & " AND " & pCond
        End If
        strSQL += ";"
        Try
            dr = db.ExecuteSql2(strSQL)

            If dr.HasRows Then
                If pKbn = 1 Then
                    Exist = True
                Else
                    Exist = False
                End If
            Else
                If pKbn = 1 Then
                    Exist = False
                Else
                    Exist = True
                End If
            End If
            dr.Dispose()

        Catch ex As Exception
            Throw New Exception("Exist " + ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Concatenating a Decimal uses Visual Basic's Decimal-to-String conversion, which follows the
    ''' current culture's decimal separator. Under a culture that uses a comma, 1.5 is written as
    ''' 1,5.
    ''' </summary>
    Public Function Exist(ByVal pKbn As Integer, ByVal pData As Decimal, ByVal pTable As String, ByVal pItem As String, Optional ByVal pCond As String = "") As Boolean
        Exist = False

        Dim dr As OdbcDataReader = Nothing

        Dim strSQL As String = ""

        strSQL = "SELECT " & pItem & " FROM " & pTable
        strSQL = strSQL & " Where " & pItem & " = " & pData
        If pCond <> "" Then
            strSQL = strSQL & " AND " & pCond
        End If
        strSQL += ";"
        Try
            dr = db.ExecuteSql2(strSQL)

            If dr.HasRows Then
                If pKbn = 1 Then
                    Exist = True
                Else
                    Exist = False
                End If
            Else
                If pKbn = 1 Then
                    Exist = False
                Else
                    Exist = True
                End If
            End If
            dr.Dispose()

        Catch ex As Exception
            Throw New Exception("Exist " + ex.Message, ex)
        End Try
    End Function

    '******************************************************
    '
    'NAME           :GetWareki
    'FUNCTION       :西暦を和暦に変換する関数
    'PARAMETER      :日付(西暦)
    'RETURN         :和暦
    '
    '******************************************************
    Public Function GetWareki(ByVal pDate As String) As String
        ' Finds the GENGO row whose SDATE to EDATE range contains pDate, and returns its GENGO
        ' value, a space and the year count within that range. It returns "" when no row matches.
        Dim dr As OdbcDataReader = Nothing

        Dim strSQL As String = ""

        GetWareki = ""
        Dim yy As String
        Dim gengo As String

        strSQL = "SELECT * FROM GENGO"
        ' The range test compares text, so pDate must use the same zero-padded layout as SDATE and
        ' EDATE. "2020/04/01" compares correctly against "2019/05/01", but "2020/4/1" does not.
        strSQL = strSQL & " Where SDATE <= '" & Replace(pDate, "'", "''") & "' AND EDATE >= '" & Replace(pDate, "'", "''") & "';"
        Try
            dr = db.ExecuteSql2(strSQL)
            If dr.HasRows Then
                dr.Read()
                gengo = dr("GENGO")
                yy = dr("SDATE")
                yy = yy.Substring(0, 4)
                ' Example: pDate "2020/04/01" with SDATE "2019/05/01" gives 2020 − 2019 + 1 = 2,
                ' so the result is the GENGO value followed by " 2". The range's first year counts
                ' as 1. Non-numeric leading characters make Integer.Parse throw, and the error is
                ' rethrown as "GetWareki ...".
                yy = (Integer.Parse(pDate.Substring(0, 4)) - Integer.Parse(yy) + 1)
                GetWareki = gengo & " " & yy.ToString

            End If
            dr.Dispose()

        Catch ex As Exception
            Throw New Exception("GetWareki " + ex.Message, ex)
        Finally

        End Try
    End Function
    ''' <summary>
    ''' Looks up GENGO2 with the same text range test on pDate. It returns pDate with its first two
    ''' characters replaced by their integer value plus ADDNEN, or "" when no row matches.
    ''' </summary>
    Public Function GetSeireki(ByVal pDate As String) As String
        Dim dr As OdbcDataReader = Nothing

        Dim strSQL As String = ""

        GetSeireki = ""
        Dim addnen As String
        Dim add As String

        strSQL = "SELECT * FROM GENGO2"
        strSQL = strSQL & " Where SDATE <= '" & Replace(pDate, "'", "''") & "' AND EDATE >= '" & Replace(pDate, "'", "''") & "';"
        Try
            dr = db.ExecuteSql2(strSQL)
            If dr.HasRows Then
                dr.Read()
                addnen = dr("ADDNEN")
                ' Example: pDate "02/04/01" with ADDNEN 2018 gives 2 + 2018 = 2020, and the result
                ' is "2020/04/01". The first two characters must both be digits, or Integer.Parse
                ' throws.
                add = (Integer.Parse(pDate.Substring(0, 2)) + Integer.Parse(addnen))
                GetSeireki = add.ToString & pDate.Substring(2)

            End If
            dr.Dispose()

        Catch ex As Exception
            Throw New Exception("GetSeireki " + ex.Message, ex)
        Finally

        End Try
    End Function

    ''' <summary>
    ''' Deletes GNERR rows whose ERRCD equals the literal ''. There is no 年度 or 都道府県番号 filter, so
    ''' this applies to the whole table.
    ''' </summary>
    Public Function ERRCD削() As Boolean
        ERRCD削 = False

        Dim strSQL As String
        strSQL = "  Delete From GNERR as tb1 "
        strSQL += " where tb1.ERRCD = '' "

        Try
            db.ExecuteSql(strSQL)

            ERRCD削 = True

        Catch ex As Exception
            Throw New Exception("ERRCD削 " + ex.Message, ex)
        Finally

        End Try

    End Function
    ''' <summary>
    ''' Looks the column up by name; GetOrdinal throws IndexOutOfRangeException when no column has
    ''' that name. A NULL becomes "0" when pNum is True and "" otherwise. Any other value is
    ''' returned through ToString, so its text follows the value's .NET type and the current
    ''' culture.
    ''' </summary>
    Public Function GetValue(ByVal myReader As OdbcDataReader, ByVal strName As String, ByVal pNum As Boolean) As String
        GetValue = ""

        Dim strNo As Integer = 0
        strNo = myReader.GetOrdinal(strName)
        If myReader.IsDBNull(strNo) Then
            If pNum Then
                GetValue = "0"
            Else
                GetValue = ""
            End If
        Else
            GetValue = myReader.GetValue(strNo).ToString()
        End If

    End Function

End Class
