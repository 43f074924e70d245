' Provides two checks for the 実績削除 page, each reading one database table. ValidateCheckState reads
' 実績有無表 rows for a year, prefecture code and insurer code through the shared db object and logs
' through cm. SysLock_Get opens its own connection and reads the lock year for the current user's
' insurer from KLSYSLOCK. The two methods share no state.
Imports System.Data.Odbc
Imports System.Reflection.MethodBase
Imports GALDATEC.ClsConst
Partial Public Class 実績削除
    Inherits System.Web.UI.Page

#Region "定数"

#Region "実績有無表更新用フラグバッチファイル構造体"
    ''' <summary>
    ''' Pairs a target table name with the flag number to set in it. The constructor is the only
    ''' place both fields are filled together.
    ''' </summary>
    Public Structure DefSettingFlag       'テーブル　2/1ﾌｧｲﾙNO (特例用を追加）
        Dim TargetTable As String       '対象テーブル
        Dim FlgNo As Integer            '設定するフラグ
        Public Sub New(ByVal TargetTable As String, _
                       ByVal FlagNo As Integer)
            Me.TargetTable = TargetTable
            Me.FlgNo = FlagNo
        End Sub
    End Structure
#End Region

#Region "表更新用検索結果退避用構造体"
    ''' <summary>
    ''' Holds one integer flag and an array of integer flags for a table update.
    ''' </summary>
    Private Structure DelF
        Public 複保F As Integer
        Public 削除F() As Integer
    End Structure
#End Region

#End Region

#Region "変数エリア"

#End Region

#Region "コントロール"

#End Region

#Region "有効な集計表か"
    'ValidateCheckState
    '機能：指定された集計表に対して、有効なデータかを評価する
    '引数：
    '　gNENDO      IN     Date      システム年度（日付型）
    '　gTCD        IN     Integer   都道府県コード（数値）
    '　gHCD        IN     Integer   保険者コード（数値）
    '戻値：True  = 有効な表
    '　　　False = 無効な表
    Private Function ValidateCheckState(ByVal gNENDO As Date,
                                        ByVal gTCD As Integer,
                                        ByVal gHCD As Integer) As Boolean
        Dim strSQL As String = String.Empty                         'SQL文格納域
        Dim OdbcDR As OdbcDataReader = Nothing                      'ODBCレコードセット
        Dim strFuncName As String = System.Reflection.MethodInfo.GetCurrentMethod.Name()
        Dim strMSG As String = String.Empty
        Dim intRecordCount As Integer = 0
        ' Starts as False so that any path that does not find a flagged row returns False.
        ValidateCheckState = False

        Try
            ' The date goes into the SQL in its default string form, while the log message below
            ' shows only the four-digit year.
            strSQL = String.Format("SELECT * FROM 実績有無表 WHERE NENDO='{0}' AND TCD='{1}' AND HCD='{2}';",
                                   gNENDO, gTCD, gHCD)
            OdbcDR = db.ExecuteSql2(strSQL, -1)
            If OdbcDR.HasRows() Then
                While OdbcDR.Read()
                    ' Counts only the rows read before the loop stops, so the value matters only
                    ' when it is zero.
                    intRecordCount += 1

                    'FLG38=1が過年度レセ・点検からの登録インフォメーションをしている
                    If OdbcDR("FLG38") = 1 Then
                        ' The first row with FLG38 = 1 decides the result, and the remaining rows
                        ' are not read.
                        ValidateCheckState = True
                        Exit While
                    End If
                End While
            End If
        Catch ex As Exception
            'エラーが発生した時の処理
            cm.LogWrite(String.Format("{0}  {1} ({2})", strFuncName, "例外が発生しました", ex.Message))
            ' Rethrows after logging, with the method name prefixed and the original exception
            ' kept as inner, so callers still see the failure.
            Throw New Exception(String.Format("{0} {1}", strFuncName, ex.Message), ex)
        Finally
            ' Runs on success and on error, so the reader is always released.
            If OdbcDR IsNot Nothing Then OdbcDR.Dispose()
        End Try

        ' With no rows, the method logs the missing year and codes and returns False. Rows that
        ' exist but have no FLG38 = 1 also return False, but without a log entry.
        If intRecordCount = 0 Then
            strMSG = String.Format("実績有無表テーブルに該当レコードがありませんでした。 (年度:{0} " +
                                   "都道府県コード:{1} 保険者コード:{2})",
                                   gNENDO.ToString("yyyy"), gTCD, gHCD)
            cm.LogWrite(String.Format("{0} {1}", strFuncName, strMSG))
            ValidateCheckState = False
            Exit Function
        End If

        Return ValidateCheckState
    End Function
#End Region

#Region "システムロック状態取得"
    '(機能)システムロック一覧から状態を取得
    Protected Function SysLock_Get() As Integer
        Dim dbKyo As New OdbcDbIf                           'データベース接続クラス
        Dim OdbcDr As OdbcDataReader = Nothing              'ODBCレコードセット
        Dim strSQL As String = ""                           'SQL文格納域
        Dim sysDate As String = ""                          'システムロック日付
        '-------- 初期処理 --------
        SysLock_Get = 0
        Try

            ' Uses a separate connection from the page's db object, and the Finally block disposes
            ' and disconnects it.
            dbKyo.ConnectKyo("klkyo", "kokuho", "YOUR_PASSWORD", -1)
            '1)旧データパラメータ取得
            strSQL = ""
            strSQL += " select"
            strSQL += " KLJIS_YM"                                       'X(20) 2013/09
            strSQL += " from KLSYSLOCK"
            strSQL += " where KLJIS = 1"
            strSQL += "   and TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ                   'Ｎ(02)
            ' Single quotes in the user ID are doubled so it stays inside the SQL string literal.
            strSQL += "   and HCD = (select HCD from KLUSER where ID = '" & Replace(guserid, "'", "''") & "')"
            strSQL += ";"
            OdbcDr = dbKyo.ExecuteSql2(strSQL, -1)

            If OdbcDr.HasRows Then
                ' Only the first matching row is read.
                OdbcDr.Read()
                If Not IsDBNull(OdbcDr("KLJIS_YM")) Then
                    ' For example, "2013" becomes "2013/01/01", which is then compared with gﾈﾝﾄﾞ.
                    sysDate = OdbcDr("KLJIS_YM") & "/01/01"         'Ｘ(08)　2013/09
                Else
                    sysDate = ""
                End If
                ' A null or unparsable value counts as unlocked (0).
                If Not IsDate(sysDate) Then
                    SysLock_Get = 0
                ElseIf Date.Parse(sysDate) >= gﾈﾝﾄﾞ Then
                    SysLock_Get = 1
                Else
                    SysLock_Get = 0
                End If
            Else
                SysLock_Get = 0
            End If
        Catch ex As Exception
            ' Any error reports the system as locked (1).
            SysLock_Get = 1
        Finally
            'ここに終了処理を記述します(例外が発生しようがしまいが実行されます)
            If OdbcDr IsNot Nothing Then OdbcDr.Dispose()
            dbKyo.Dispose()
            dbKyo.Disconnect()

        End Try

    End Function
#End Region


End Class
