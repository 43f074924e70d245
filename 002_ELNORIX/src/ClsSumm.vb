Option Explicit On


Public Class ClsSumm
    Public gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Int32
    Public gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Int32

    Public gﾈﾝｹﾞﾂ As Date  '報告年月
    Public gﾈﾝﾄﾞ As Date  '年度

    Public gdiv As Int32

    Public gBack As Boolean = False

    Private gchkkey As String       'Exit Procedureでうわがき保存されるのを防ぐ。
    Private cm As New ClsCommon             'Common Class

    Private db



    Private ConFlg As Boolean = False             '-----DB C-Flag-----
    '----------------------------------------------- 

    Public Sub New()

    End Sub

    Public Sub New(_db As OdbcDbIf)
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
        Dim rtn As Boolean = False

        '-----DB 初期処理-----
        If gBack Then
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
            db.Disconnect()

            If gBack = False Then
                db.Dispose()
            End If

            ConFlg = False

            rtn = True
        Catch ex As Exception
            Throw New Exception("Close " + ex.Message, ex)
        End Try

        Return rtn
    End Function

    Public Function 未県削() As Boolean
        未県削 = False

        Dim strSQL As String
        strSQL = " Delete From 繰入金額表 " _
            & "Where 年度 ='" & gﾈﾝﾄﾞ & "' " _
            & "And 都道府県番号 =" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & ";"
        strSQL = strSQL & " Delete From 繰入金額計 " _
            & "Where 年度 ='" & gﾈﾝﾄﾞ & "' " _
            & "And 都道府県番号 =" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & ";"

        Try
            db.ExecuteSql(strSQL)

            未県削 = True

        Catch ex As Exception
            Throw New Exception("未県削 " + ex.Message, ex)
        Finally

        End Try

    End Function

    Public Function 未繰作() As Boolean
        未繰作 = False
        Dim dr As OdbcDataReader = Nothing
        Dim strSQL As String
        Dim strINSERT As String

        strSQL = "select "
        strSQL = strSQL + " tb1.年度 as tb1_年度"
        strSQL = strSQL + ",tb1.都道府県番号 as tb1_都道府県番号"
        strSQL = strSQL + ",tb1.保険者番号 as tb1_保険者番号"
        strSQL = strSQL + " from 繰入金額 as tb1"

        ' Only insurers ticked for summing (県集計保険者 DIV 'M', 集計SEL01 = 1) that have no 繰入金額表 row yet.
        strSQL = strSQL + "  where tb1.年度 = " & " '" & gﾈﾝﾄﾞ & "' " _
                        & " and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString _
                        & "  and   NOT EXISTS(SELECT 保険者番号 FROM 繰入金額表 WHERE 保険者番号 = " _
                        & " tb1.保険者番号 and 年度 = tb1.年度 and 都道府県番号 = tb1.都道府県番号) " _
                        & "  and  tb1.保険者番号<>0" _
                        & "  and   EXISTS(SELECT HCD FROM 県集計保険者 WHERE HCD =  tb1.保険者番号 and NENDO =  '" & gﾈﾝﾄﾞ & "' " _
                        & " and  TCD =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString _
                        & " and  DIV = 'M'  and  集計SEL01 = 1)  "

        Try
            dr = db.ExecuteSql2(strSQL)
            '----- 該当する保険者番号分、データを取得する。存在しない場合、挿入を行う。-----
            If dr.HasRows Then
                Do While dr.Read
                    strINSERT = "insert into 繰入金額表("
                    strINSERT += "  年度"
                    strINSERT += " ,都道府県番号"
                    strINSERT += " ,保険者番号"
                    strINSERT += " ,M023"
                    strINSERT += " ,M024"
                    strINSERT += " ,M025"
                    strINSERT += " ,M026"
                    strINSERT += " ,M027"
                    strINSERT += " ,M028"
                    strINSERT += " ,M029"
                    strINSERT += " ,M030"
                    strINSERT += " ,M031"
                    strINSERT += " ,M032"
                    strINSERT += " ,M033"
                    strINSERT += " ,M034"
                    strINSERT += " ,M035"
                    strINSERT += " ,M036"
                    strINSERT += ")"

                    strINSERT += " values("
                    strINSERT += " '" & dr("tb1_年度") & "'"
                    strINSERT += "," & dr("tb1_都道府県番号")
                    strINSERT += "," & dr("tb1_保険者番号")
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

            未繰作 = True

        Catch ex As Exception
            Throw New Exception("未繰作 " + ex.Message, ex)
        Finally
            '-----dataset クリア処理-----
            If dr IsNot Nothing Then
                dr.Dispose()
            End If
        End Try

    End Function

    Public Function 未繰更() As Boolean
        未繰更 = False
        Dim dr As OdbcDataReader = Nothing
        Dim strSQL As String
        Dim strUPDATE As String

        strSQL = "select "
        strSQL += " tb1.PKSEQ as tb1_PKSEQ"
        strSQL += ",tb2.PKSEQ as tb2_PKSEQ"
        strSQL += ",tb1.年度 as tb1_年度"
        strSQL += ",tb1.都道府県番号 as tb1_都道府県番号"
        strSQL += ",tb1.保険者番号 as tb1_保険者番号"
        strSQL += ",tb2.M011 as tb2_M011"
        strSQL += ",tb2.M021 as tb2_M021"
        strSQL += ",tb2.M031 as tb2_M031"
        strSQL += ",tb2.M012 as tb2_M012"
        strSQL += ",tb2.M022 as tb2_M022"
        strSQL += ",tb2.M032 as tb2_M032"
        strSQL += ",tb2.M013 as tb2_M013"
        strSQL += ",tb2.M023 as tb2_M023"
        strSQL += ",tb2.M033 as tb2_M033"
        strSQL += ",tb2.M014 as tb2_M014"
        strSQL += ",tb2.M024 as tb2_M024"
        strSQL += ",tb2.M034 as tb2_M034"
        strSQL += ",tb2.M015 as tb2_M015"
        strSQL += ",tb2.M035 as tb2_M035"
        strSQL += " from 繰入金額表 as tb1"
        strSQL += " inner join 繰入金額 as tb2 on tb1.年度 = " _
                & " tb2.年度 and tb1.都道府県番号 =  tb2.都道府県番号 and tb1.保険者番号 =  tb2.保険者番号"
        strSQL += "  where tb1.年度 = " & " '" & gﾈﾝﾄﾞ & "' " _
                        & "  and " _
                        & "  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString

        Try
            dr = db.ExecuteSql2(strSQL)
            If dr.HasRows Then
                Do While dr.Read
                    ' Each column of 繰入金額 is copied with its statutory part and difference in turn
                    ' (M011, M021, M031, ...), then M015 and the 繰入対象額 M035.
                    strUPDATE = "UPDATE 繰入金額表 SET "
                    strUPDATE += " M023 = " & " " & dr("tb2_M011")
                    strUPDATE += ",M024 = " & " " & dr("tb2_M021")
                    strUPDATE += ",M025 = " & " " & dr("tb2_M031")
                    strUPDATE += ",M026 = " & " " & dr("tb2_M012")
                    strUPDATE += ",M027 = " & " " & dr("tb2_M022")
                    strUPDATE += ",M028 = " & " " & dr("tb2_M032")
                    strUPDATE += ",M029 = " & " " & dr("tb2_M013")
                    strUPDATE += ",M030 = " & " " & dr("tb2_M023")
                    strUPDATE += ",M031 = " & " " & dr("tb2_M033")
                    strUPDATE += ",M032 = " & " " & dr("tb2_M014")
                    strUPDATE += ",M033 = " & " " & dr("tb2_M024")
                    strUPDATE += ",M034 = " & " " & dr("tb2_M034")
                    strUPDATE += ",M035 = " & " " & dr("tb2_M015")
                    strUPDATE += ",M036 = " & " " & dr("tb2_M035")
                    strUPDATE += " where PKSEQ = " & dr("tb1_PKSEQ") & ";"

                    db.ExecuteSql(strUPDATE)

                Loop

            End If

            未繰更 = True

        Catch ex As Exception
            Throw New Exception("未繰更 " + ex.Message, ex)
        Finally
            '-----dataset クリア処理-----
            If dr IsNot Nothing Then
                dr.Dispose()
            End If
        End Try

    End Function

    Public Function 未繰集1() As Boolean
        未繰集1 = False
        Dim dr As OdbcDataReader = Nothing
        Dim strSQL As String
        Dim strDELETE As String
        Dim strINSERT As String

        '----- 年度集計情報の削除（キーを指定せず全件削除）-----
        strDELETE = "delete from 繰入金額計;"

        strSQL = "select "
        strSQL = strSQL + " tb1.TCD as tb1_TCD"

        strSQL = strSQL + " from 都道府県ﾏｽﾀ as tb1"

        strSQL += "  where tb1.TCD =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString _
        & "  and   NOT EXISTS(SELECT 都道府県番号 FROM 繰入金額計 WHERE 都道府県番号 = " _
        & " tb1.TCD and 年度 =  '" & gﾈﾝﾄﾞ & "')   "

        Try
            db.ExecuteSql(strDELETE)
            dr = db.ExecuteSql2(strSQL)
            '----- 該当する保険者番号分、データを取得する。存在しない場合、挿入を行う。-----
            If dr.HasRows Then
                Do While dr.Read
                    strINSERT = "insert into 繰入金額計("
                    strINSERT += "  年度"
                    strINSERT += " ,都道府県番号"
                    strINSERT += " ,保険者番号"
                    strINSERT += " ,M123"
                    strINSERT += " ,M124"
                    strINSERT += " ,M125"
                    strINSERT += " ,M126"
                    strINSERT += " ,M127"
                    strINSERT += " ,M128"
                    strINSERT += " ,M129"
                    strINSERT += " ,M130"
                    strINSERT += " ,M131"
                    strINSERT += " ,M132"
                    strINSERT += " ,M133"
                    strINSERT += " ,M134"
                    strINSERT += " ,M135"
                    strINSERT += " ,M136"
                    strINSERT += ")"

                    strINSERT += " values("
                    strINSERT += " '" & gﾈﾝﾄﾞ & "'"
                    strINSERT += "," & dr("tb1_TCD")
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
            未繰集1 = True
        Catch ex As Exception
            Throw New Exception("未繰集1 " + ex.Message, ex)
        Finally
            '-----dataset クリア処理-----
            If dr IsNot Nothing Then
                dr.Dispose()
            End If
        End Try
    End Function

    Public Function 未繰集3() As Boolean
        未繰集3 = False
        Dim dr As OdbcDataReader = Nothing
        Dim strSQL As String
        Dim strUPDATE As String

        strSQL = "select "
        strSQL += " tb1.PKSEQ as tb1_PKSEQ"
        strSQL += ",SUM(tb2.M023) as tb2_M023"
        strSQL += ",SUM(tb2.M024) as tb2_M024"
        strSQL += ",SUM(tb2.M025) as tb2_M025"
        strSQL += ",SUM(tb2.M026) as tb2_M026"
        strSQL += ",SUM(tb2.M027) as tb2_M027"
        strSQL += ",SUM(tb2.M028) as tb2_M028"
        strSQL += ",SUM(tb2.M029) as tb2_M029"
        strSQL += ",SUM(tb2.M030) as tb2_M030"
        strSQL += ",SUM(tb2.M031) as tb2_M031"
        strSQL += ",SUM(tb2.M032) as tb2_M032"
        strSQL += ",SUM(tb2.M033) as tb2_M033"
        strSQL += ",SUM(tb2.M034) as tb2_M034"
        strSQL += ",SUM(tb2.M035) as tb2_M035"
        strSQL += ",SUM(tb2.M036) as tb2_M036"
        strSQL += " from 繰入金額計 as tb1"
        strSQL += " inner join 繰入金額表 as tb2 on tb1.年度 =  tb2.年度 and tb1.都道府県番号 =  tb2.都道府県番号"
        strSQL += " where tb1.年度 = " & " '" & gﾈﾝﾄﾞ & "' " _
                        & "  and " _
                        & "  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString
        strSQL += " Group by tb1.PKSEQ,tb1.年度,tb1.都道府県番号;"

        Try
            dr = db.ExecuteSql2(strSQL)
            If dr.HasRows Then
                Do While dr.Read
                    strUPDATE = "UPDATE 繰入金額計 Set "
                    strUPDATE += " M123 = " & " " & dr("tb2_M023")
                    strUPDATE += ",M124 = " & " " & dr("tb2_M024")
                    strUPDATE += ",M125 = " & " " & dr("tb2_M025")
                    strUPDATE += ",M126 = " & " " & dr("tb2_M026")
                    strUPDATE += ",M127 = " & " " & dr("tb2_M027")
                    strUPDATE += ",M128 = " & " " & dr("tb2_M028")
                    strUPDATE += ",M129 = " & " " & dr("tb2_M029")
                    strUPDATE += ",M130 = " & " " & dr("tb2_M030")
                    strUPDATE += ",M131 = " & " " & dr("tb2_M031")
                    strUPDATE += ",M132 = " & " " & dr("tb2_M032")
                    strUPDATE += ",M133 = " & " " & dr("tb2_M033")
                    strUPDATE += ",M134 = " & " " & dr("tb2_M034")
                    strUPDATE += ",M135 = " & " " & dr("tb2_M035")
                    strUPDATE += ",M136 = " & " " & dr("tb2_M036")
                    strUPDATE += " where PKSEQ = " & dr("tb1_PKSEQ") & ";"

                    db.ExecuteSql(strUPDATE)
                Loop

            End If

            未繰集3 = True

        Catch ex As Exception
            Throw New Exception("未繰集3 " + ex.Message, ex)
        Finally
            '-----dataset クリア処理-----
            If dr IsNot Nothing Then
                dr.Dispose()
            End If
        End Try

    End Function


End Class
