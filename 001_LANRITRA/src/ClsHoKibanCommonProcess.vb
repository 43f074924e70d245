''' <summary>
''' 保険基盤の様式テーブルの前処理と削除（基様選画の様式選択）。呼び出し側の接続とトランザクション（db）で行う。
''' 前処理は ClsMaek.KIB前 と同じく、その年度・保険者の行が無ければ追加する（様式1H は保険者マスタの住所・名称を写す）。
''' </summary>
Public Class ClsHoKibanCommonProcess

    Private db As OdbcDbIf

    Public Sub New(ByVal _db As OdbcDbIf)
        db = _db
    End Sub

    Private Shared Function キー条件(ByVal pﾈﾝﾄﾞ As Date, ByVal pTCD As Integer, ByVal pHCD As Integer) As String
        Return String.Format("年度 = '{0}' AND 都道府県番号 = {1} AND 保険者番号 = {2}", pﾈﾝﾄﾞ.ToString("yyyy/MM/dd"), pTCD, pHCD)
    End Function

    '前処理：pTable にその年度・保険者の行が無ければ追加する
    Public Function PreProcessingHoKiban(ByVal pTable As String, ByVal pﾈﾝﾄﾞ As Date, ByVal pTCD As Integer, ByVal pHCD As Integer) As Boolean
        Dim dr As OdbcDataReader = Nothing
        Try
            dr = db.ExecuteSql2("SELECT 保険者番号 FROM " & pTable & " WHERE " & キー条件(pﾈﾝﾄﾞ, pTCD, pHCD) & ";", -1)
            Dim exists As Boolean = dr.HasRows
            dr.Dispose()
            dr = Nothing
            If exists Then Return True

            Dim sql As String
            If pTable = "様式1H" Then
                sql = String.Format("INSERT INTO 様式1H (年度,都道府県番号,保険者番号,H017,H018,H019)" &
                                    " SELECT '{0}',TCD,HCD,COALESCE(ADD1,''),COALESCE(ADD2,''),COALESCE(HNM,'') FROM 保険者マスタ WHERE TCD = {1} AND HCD = {2};",
                                    pﾈﾝﾄﾞ.ToString("yyyy/MM/dd"), pTCD, pHCD)
            Else
                sql = String.Format("INSERT INTO {0} (年度,都道府県番号,保険者番号) VALUES ('{1}',{2},{3});",
                                    pTable, pﾈﾝﾄﾞ.ToString("yyyy/MM/dd"), pTCD, pHCD)
            End If
            db.ExecuteSql(sql, -1)
            Return True
        Catch ex As Exception
            Throw New Exception("PreProcessingHoKiban " & ex.Message, ex)
        Finally
            If dr IsNot Nothing Then dr.Dispose()
        End Try
    End Function

    '削除：pTable のその年度・保険者の行を全て削除する
    Public Function DeleteAll(ByVal pTable As String, ByVal pﾈﾝﾄﾞ As Date, ByVal pTCD As Integer, ByVal pHCD As Integer) As Boolean
        Try
            db.ExecuteSql5("DELETE FROM " & pTable & " WHERE " & キー条件(pﾈﾝﾄﾞ, pTCD, pHCD) & ";", -1)
            Return True
        Catch ex As Exception
            Throw New Exception("DeleteAll " & ex.Message, ex)
        End Try
    End Function

End Class
