Imports System.Web.UI.WebControls
Imports System.Web
Imports CHKIB.COMMON
Imports System.Data.SqlClient


Partial Public Class FPDCLASSck

#Region "基本情報行追加 _FD025"
    ''' <summary>
    ''' 入力データ追加 _FD025
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function 基FD025入() As Boolean
        Dim rtn As Boolean = False

        Try
            If 入力WK Is Nothing Then
                Return False
            End If

            Dim sSql As String = ""

            '存在テスト
            For i As Integer = 0 To 入力WK.GetLength(1) - 1
                If (入力WK(0, i) Is Nothing) OrElse (入力WK(0, i) = "") Then
                    Exit For
                End If

                Dim sNendoKey As String = 入力WK(21, i)  '年度（入力） 
                Dim sNendo As String = sNendoKey.Substring(0, 4) & "/" & sNendoKey.Substring(4, 2) & "/" & sNendoKey.Substring(6, 2)
                Dim sTcd As String = 入力WK(22, i)  '都道府県番号
                Dim sHcd As String = 入力WK(23, i)  '保険者番号

                If 入力WK(25, i) = "025" And ワーク参照2("CONTL", "SEL", "NENDO = " & 入力WK(21, i) & " AND TCD = " & 入力WK(22, i) & " AND HCD = " & 入力WK(23, i), 0) = 1 Then

                    Dim csv As String = ""

                    csv = ""

                    sSql = ""
                    sSql &= "UPDATE 様式24H"
                    sSql &= "   SET "

                    If 入力WK(24, i) = 1 Then
                        sSql &= csv & "H017 = " & 入力WK(1, i)
                        csv = ","
                    End If
                    If 入力WK(24, i) = 1 Then
                        sSql &= csv & "H018 = " & 入力WK(2, i)
                        csv = ","
                    End If
                    If 入力WK(24, i) = 1 Then
                        sSql &= csv & "H019 = " & 入力WK(3, i)
                        csv = ","
                    End If
                    If 入力WK(24, i) = 1 Then
                        sSql &= csv & "H014 = " & 入力WK(4, i)
                        csv = ","
                    End If
                    If 入力WK(24, i) = 1 Then
                        sSql &= csv & "H015 = " & 入力WK(5, i)
                        csv = ","
                    End If
                    If 入力WK(24, i) = 1 Then
                        sSql &= csv & "H016 = " & 入力WK(6, i)
                        csv = ","
                    End If

                    If 入力WK(24, i) = 2 Then
                        sSql &= csv & "H024 = " & 入力WK(4, i)
                        csv = ","
                    End If
                    If 入力WK(24, i) = 2 Then
                        sSql &= csv & "H025 = " & 入力WK(5, i)
                        csv = ","
                    End If
                    If 入力WK(24, i) = 2 Then
                        sSql &= csv & "H026 = " & 入力WK(6, i)
                        csv = ","
                    End If

                    If 入力WK(24, i) = 3 Then
                        sSql &= csv & "H174 = " & 入力WK(4, i)
                        csv = ","
                    End If
                    If 入力WK(24, i) = 3 Then
                        sSql &= csv & "H175 = " & 入力WK(5, i)
                        csv = ","
                    End If
                    If 入力WK(24, i) = 3 Then
                        sSql &= csv & "H176 = " & 入力WK(6, i)
                        csv = ","
                    End If

                    If 入力WK(24, i) = 4 Then
                        sSql &= csv & "H114 = " & 入力WK(4, i)
                        csv = ","
                    End If
                    If 入力WK(24, i) = 4 Then
                        sSql &= csv & "H115 = " & 入力WK(5, i)
                        csv = ","
                    End If
                    If 入力WK(24, i) = 4 Then
                        sSql &= csv & "H116 = " & 入力WK(6, i)
                        csv = ","
                    End If

                    If 入力WK(24, i) = 5 Then
                        sSql &= csv & "H124 = " & 入力WK(4, i)
                        csv = ","
                    End If
                    If 入力WK(24, i) = 5 Then
                        sSql &= csv & "H125 = " & 入力WK(5, i)
                        csv = ","
                    End If
                    If 入力WK(24, i) = 5 Then
                        sSql &= csv & "H126 = " & 入力WK(6, i)
                        csv = ","
                    End If

                    If 入力WK(24, i) = 6 Then
                        sSql &= csv & "H184 = " & 入力WK(4, i)
                        csv = ","
                    End If
                    If 入力WK(24, i) = 6 Then
                        sSql &= csv & "H185 = " & 入力WK(5, i)
                        csv = ","
                    End If
                    If 入力WK(24, i) = 6 Then
                        sSql &= csv & "H186 = " & 入力WK(6, i)
                        csv = ","
                    End If

                    If 入力WK(24, i) = 7 Then
                        sSql &= csv & "H034 = " & 入力WK(4, i)
                        csv = ","
                    End If
                    If 入力WK(24, i) = 7 Then
                        sSql &= csv & "H036 = " & 入力WK(6, i)
                        csv = ","
                    End If


                    If 入力WK(24, i) = 8 Then
                        sSql &= csv & "H087 = " & 入力WK(1, i)
                        csv = ","
                    End If
                    If 入力WK(24, i) = 8 Then
                        sSql &= csv & "H088 = " & 入力WK(2, i)
                        csv = ","
                    End If
                    If 入力WK(24, i) = 8 Then
                        sSql &= csv & "H089 = " & 入力WK(3, i)
                        csv = ","
                    End If
                    If 入力WK(24, i) = 8 Then
                        sSql &= csv & "H084 = " & 入力WK(4, i)
                        csv = ","
                    End If
                    If 入力WK(24, i) = 8 Then
                        sSql &= csv & "H085 = " & 入力WK(5, i)
                        csv = ","
                    End If
                    If 入力WK(24, i) = 8 Then
                        sSql &= csv & "H086 = " & 入力WK(6, i)
                        csv = ","
                    End If

                    If 入力WK(24, i) = 9 Then
                        sSql &= csv & "H094 = " & 入力WK(4, i)
                        csv = ","
                    End If
                    If 入力WK(24, i) = 9 Then
                        sSql &= csv & "H095 = " & 入力WK(5, i)
                        csv = ","
                    End If
                    If 入力WK(24, i) = 9 Then
                        sSql &= csv & "H096 = " & 入力WK(6, i)
                        csv = ","
                    End If

                    If 入力WK(24, i) = 10 Then
                        sSql &= csv & "H194 = " & 入力WK(4, i)
                        csv = ","
                    End If
                    If 入力WK(24, i) = 10 Then
                        sSql &= csv & "H195 = " & 入力WK(5, i)
                        csv = ","
                    End If
                    If 入力WK(24, i) = 10 Then
                        sSql &= csv & "H196 = " & 入力WK(6, i)
                        csv = ","
                    End If

                    If 入力WK(24, i) = 11 Then
                        sSql &= csv & "H134 = " & 入力WK(4, i)
                        csv = ","
                    End If
                    If 入力WK(24, i) = 11 Then
                        sSql &= csv & "H135 = " & 入力WK(5, i)
                        csv = ","
                    End If
                    If 入力WK(24, i) = 11 Then
                        sSql &= csv & "H136 = " & 入力WK(6, i)
                        csv = ","
                    End If

                    If 入力WK(24, i) = 12 Then
                        sSql &= csv & "H144 = " & 入力WK(4, i)
                        csv = ","
                    End If
                    If 入力WK(24, i) = 12 Then
                        sSql &= csv & "H145 = " & 入力WK(5, i)
                        csv = ","
                    End If
                    If 入力WK(24, i) = 12 Then
                        sSql &= csv & "H146 = " & 入力WK(6, i)
                        csv = ","
                    End If

                    If 入力WK(24, i) = 13 Then
                        sSql &= csv & "H204 = " & 入力WK(4, i)
                        csv = ","
                    End If
                    If 入力WK(24, i) = 13 Then
                        sSql &= csv & "H205 = " & 入力WK(5, i)
                        csv = ","
                    End If
                    If 入力WK(24, i) = 13 Then
                        sSql &= csv & "H206 = " & 入力WK(6, i)
                        csv = ","
                    End If

                    If 入力WK(24, i) = 14 Then
                        sSql &= csv & "H104 = " & 入力WK(4, i)
                        csv = ","
                    End If
                    If 入力WK(24, i) = 14 Then
                        sSql &= csv & "H106 = " & 入力WK(6, i)
                        csv = ","
                    End If


                    If 入力WK(24, i) = 15 Then
                        sSql &= csv & "H047 = " & 入力WK(1, i)
                        csv = ","
                    End If
                    If 入力WK(24, i) = 15 Then
                        sSql &= csv & "H048 = " & 入力WK(2, i)
                        csv = ","
                    End If
                    If 入力WK(24, i) = 15 Then
                        sSql &= csv & "H049 = " & 入力WK(3, i)
                        csv = ","
                    End If
                    If 入力WK(24, i) = 15 Then
                        sSql &= csv & "H044 = " & 入力WK(4, i)
                        csv = ","
                    End If
                    If 入力WK(24, i) = 15 Then
                        sSql &= csv & "H045 = " & 入力WK(5, i)
                        csv = ","
                    End If
                    If 入力WK(24, i) = 15 Then
                        sSql &= csv & "H046 = " & 入力WK(6, i)
                        csv = ","
                    End If

                    If 入力WK(24, i) = 16 Then
                        sSql &= csv & "H054 = " & 入力WK(4, i)
                        csv = ","
                    End If
                    If 入力WK(24, i) = 16 Then
                        sSql &= csv & "H055 = " & 入力WK(5, i)
                        csv = ","
                    End If
                    If 入力WK(24, i) = 16 Then
                        sSql &= csv & "H056 = " & 入力WK(6, i)
                        csv = ","
                    End If

                    If 入力WK(24, i) = 17 Then
                        sSql &= csv & "H214 = " & 入力WK(4, i)
                        csv = ","
                    End If
                    If 入力WK(24, i) = 17 Then
                        sSql &= csv & "H215 = " & 入力WK(5, i)
                        csv = ","
                    End If
                    If 入力WK(24, i) = 17 Then
                        sSql &= csv & "H216 = " & 入力WK(6, i)
                        csv = ","
                    End If

                    If 入力WK(24, i) = 18 Then
                        sSql &= csv & "H154 = " & 入力WK(4, i)
                        csv = ","
                    End If
                    If 入力WK(24, i) = 18 Then
                        sSql &= csv & "H155 = " & 入力WK(5, i)
                        csv = ","
                    End If
                    If 入力WK(24, i) = 18 Then
                        sSql &= csv & "H156 = " & 入力WK(6, i)
                        csv = ","
                    End If

                    If 入力WK(24, i) = 19 Then
                        sSql &= csv & "H164 = " & 入力WK(4, i)
                        csv = ","
                    End If
                    If 入力WK(24, i) = 19 Then
                        sSql &= csv & "H165 = " & 入力WK(5, i)
                        csv = ","
                    End If
                    If 入力WK(24, i) = 19 Then
                        sSql &= csv & "H166 = " & 入力WK(6, i)
                        csv = ","
                    End If

                    If 入力WK(24, i) = 20 Then
                        sSql &= csv & "H224 = " & 入力WK(4, i)
                        csv = ","
                    End If
                    If 入力WK(24, i) = 20 Then
                        sSql &= csv & "H225 = " & 入力WK(5, i)
                        csv = ","
                    End If
                    If 入力WK(24, i) = 20 Then
                        sSql &= csv & "H226 = " & 入力WK(6, i)
                        csv = ","
                    End If

                    If 入力WK(24, i) = 21 Then
                        sSql &= csv & "H064 = " & 入力WK(4, i)
                        csv = ","
                    End If
                    If 入力WK(24, i) = 21 Then
                        sSql &= csv & "H066 = " & 入力WK(6, i)
                        csv = ","
                    End If

                    If 入力WK(24, i) = 22 Then
                        sSql &= csv & "H237 = " & 入力WK(1, i)
                        csv = ","
                    End If
                    If 入力WK(24, i) = 22 Then
                        sSql &= csv & "H238 = " & 入力WK(2, i)
                        csv = ","
                    End If
                    If 入力WK(24, i) = 22 Then
                        sSql &= csv & "H239 = " & 入力WK(3, i)
                        csv = ","
                    End If
                    If 入力WK(24, i) = 22 Then
                        sSql &= csv & "H234 = " & 入力WK(4, i)
                        csv = ","
                    End If
                    If 入力WK(24, i) = 22 Then
                        sSql &= csv & "H235 = " & 入力WK(5, i)
                        csv = ","
                    End If
                    If 入力WK(24, i) = 22 Then
                        sSql &= csv & "H236 = " & 入力WK(6, i)
                        csv = ","
                    End If

                    If 入力WK(24, i) = 23 Then
                        sSql &= csv & "H244 = " & 入力WK(4, i)
                        csv = ","
                    End If
                    If 入力WK(24, i) = 23 Then
                        sSql &= csv & "H245 = " & 入力WK(5, i)
                        csv = ","
                    End If
                    If 入力WK(24, i) = 23 Then
                        sSql &= csv & "H246 = " & 入力WK(6, i)
                        csv = ","
                    End If

                    If 入力WK(24, i) = 24 Then
                        sSql &= csv & "H254 = " & 入力WK(4, i)
                        csv = ","
                    End If
                    If 入力WK(24, i) = 24 Then
                        sSql &= csv & "H255 = " & 入力WK(5, i)
                        csv = ","
                    End If
                    If 入力WK(24, i) = 24 Then
                        sSql &= csv & "H256 = " & 入力WK(6, i)
                        csv = ","
                    End If

                    If 入力WK(24, i) = 25 Then
                        sSql &= csv & "H264 = " & 入力WK(4, i)
                        csv = ","
                    End If
                    If 入力WK(24, i) = 25 Then
                        sSql &= csv & "H265 = " & 入力WK(5, i)
                        csv = ","
                    End If
                    If 入力WK(24, i) = 25 Then
                        sSql &= csv & "H266 = " & 入力WK(6, i)
                        csv = ","
                    End If

                    If 入力WK(24, i) = 26 Then
                        sSql &= csv & "H274 = " & 入力WK(4, i)
                        csv = ","
                    End If
                    If 入力WK(24, i) = 26 Then
                        sSql &= csv & "H275 = " & 入力WK(5, i)
                        csv = ","
                    End If
                    If 入力WK(24, i) = 26 Then
                        sSql &= csv & "H276 = " & 入力WK(6, i)
                        csv = ","
                    End If

                    If 入力WK(24, i) = 27 Then
                        sSql &= csv & "H284 = " & 入力WK(4, i)
                        csv = ","
                    End If
                    If 入力WK(24, i) = 27 Then
                        sSql &= csv & "H285 = " & 入力WK(5, i)
                        csv = ","
                    End If
                    If 入力WK(24, i) = 27 Then
                        sSql &= csv & "H286 = " & 入力WK(6, i)
                        csv = ","
                    End If

                    If 入力WK(24, i) = 28 Then
                        sSql &= csv & "H294 = " & 入力WK(4, i)
                        csv = ","
                    End If
                    If 入力WK(24, i) = 28 Then
                        sSql &= csv & "H296 = " & 入力WK(6, i)
                        csv = ","
                    End If

                    If 入力WK(24, i) = 29 Then
                        sSql &= csv & "H071 = " & 入力WK(1, i)
                        csv = ","
                    End If
                    If 入力WK(24, i) = 29 Then
                        sSql &= csv & "H072 = " & 入力WK(2, i)
                        csv = ","
                    End If
                    If 入力WK(24, i) = 29 Then
                        sSql &= csv & "H073 = " & 入力WK(3, i)
                        csv = ","
                    End If
                    If 入力WK(24, i) = 29 Then
                        sSql &= csv & "H074 = " & 入力WK(4, i)
                        csv = ","
                    End If

                    If 入力WK(24, i) = 30 Then
                        sSql &= csv & "H171 = " & 入力WK(1, i)
                        csv = ","
                    End If
                    If 入力WK(24, i) = 30 Then
                        sSql &= csv & "H172 = " & 入力WK(2, i)
                        csv = ","
                    End If
                    If 入力WK(24, i) = 30 Then
                        sSql &= csv & "H173 = " & 入力WK(3, i)
                        csv = ","
                    End If

                    If 入力WK(24, i) = 31 Then
                        sSql &= csv & "入力フラグ = " & 入力WK(1, i)
                        csv = ","
                    End If

                    sSql &= csv & "省令8条 = '" & ワーク参照2("CONTL", "算定省令", "NENDO=" & sNendoKey & " AND TCD=" & sTcd & " AND HCD=" & sHcd, 0) & "'"
                    csv = ","

                    sSql &= " WHERE "
                    sSql &= "年度 = '" & sNendo & "'"
                    sSql &= " AND 都道府県番号 = " & sTcd
                    sSql &= " AND 保険者番号 = " & sHcd

                    If 入力WK(24, i) = 1 Or 入力WK(24, i) = 2 Or 入力WK(24, i) = 3 Or 入力WK(24, i) = 4 Or 入力WK(24, i) = 5 Or 入力WK(24, i) = 6 _
                            Or 入力WK(24, i) = 7 Or 入力WK(24, i) = 8 Or 入力WK(24, i) = 9 Or 入力WK(24, i) = 10 Or 入力WK(24, i) = 11 Or 入力WK(24, i) = 12 _
                            Or 入力WK(24, i) = 13 Or 入力WK(24, i) = 14 Or 入力WK(24, i) = 15 Or 入力WK(24, i) = 16 Or 入力WK(24, i) = 17 Or 入力WK(24, i) = 18 _
                            Or 入力WK(24, i) = 19 Or 入力WK(24, i) = 20 Or 入力WK(24, i) = 21 Or 入力WK(24, i) = 22 Or 入力WK(24, i) = 23 Or 入力WK(24, i) = 24 _
                            Or 入力WK(24, i) = 25 Or 入力WK(24, i) = 26 Or 入力WK(24, i) = 27 Or 入力WK(24, i) = 28 Or 入力WK(24, i) = 29 Or 入力WK(24, i) = 30 _
                            Or 入力WK(24, i) = 31 Then

                        Dim iCnt As Integer = DBC.ExecuteSql5(sSql)
                    End If

                End If

            Next

        Catch ex As Exception
            Throw New Exception("基FD025入 " & ex.Message, ex)
        End Try

        rtn = True
        Return rtn
    End Function
#End Region

#Region "基本情報行削除 _FD025"
    ''' <summary>
    ''' 入力データ削除 _FD025
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function 基FD025削() As Boolean
        Dim rtn As Boolean = False

        Try
            Dim sSql As String = ""

            For i As Integer = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, i) = "" Then
                    Exit For
                End If
                If CONTL(106, i) = 1 And CONTL(9, i) = 0 Then

                    Dim sNendo As String = CONTL(1, i)
                    sNendo = Date.Parse(sNendo.Substring(0, 4) & "/" & sNendo.Substring(4, 2) & "/" & sNendo.Substring(6, 2))

                    sSql = ""
                    sSql &= "DELETE FROM 様式24H"
                    sSql &= " WHERE "
                    sSql &= "年度 = '" & sNendo & "'"
                    sSql &= " AND 都道府県番号 = " & CONTL(2, i)
                    sSql &= " AND 保険者番号 = " & CONTL(3, i)

                    Dim iCnt As Integer = DBC.ExecuteSql5(sSql)

                End If
            Next

            rtn = True

        Catch ex As Exception
            Throw New Exception("基FD025削 " & ex.Message, ex)
        End Try

        Return rtn
    End Function
#End Region

End Class
