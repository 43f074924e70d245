' Code-behind for the 基FMENU2 page that prepares and clears data through a shared FPDCLASSck
' object and deletes matching rows from the 基盤安定表計 table. 入前処理 passes the same NENDO and TCD to a
' fixed sequence of FD routines, while 入力削除 calls the matching 削 routines with no arguments. 基安定国削
' looks TCD up in FD's in-memory arrays and issues at most one DELETE through FD.DBC. Each
' function returns True when it finishes; any exception is rethrown wrapped, so the caller never
' receives False.
Imports System.Data.SqlClient


Partial Public Class 基FMENU2
    Inherits System.Web.UI.Page

    '-------------------------------------
    '入前処理()
    '-------------------------------------
    Private Function 入前処理(ByVal FD As FPDCLASSck, ByVal NENDO As String, ByVal TCD As String) As Boolean

        入前処理 = False

        ' Every 前 routine gets the same NENDO and TCD, grouped as base 021–025, then 01 and 03,
        ' then the F variants per group, then the 続 variants. Reordering these lines changes the
        ' order in which FD's state is prepared.
        Try
            FD.基FD021前(NENDO, TCD)
            FD.基FD022前(NENDO, TCD)
            FD.基FD023前(NENDO, TCD)
            FD.基FD024前(NENDO, TCD)
            FD.基FD025前(NENDO, TCD)

            ' 01 and 03 run only after all five base routines 021–025 have run.
            FD.基FD01前(NENDO, TCD)
            FD.基FD03前(NENDO, TCD)

            FD.基FD021F1前(NENDO, TCD)
            FD.基FD021F12前(NENDO, TCD)
            FD.基FD021F13前(NENDO, TCD)
            FD.基FD021F2前(NENDO, TCD)
            FD.基FD021F3前(NENDO, TCD)
            FD.基FD021F32前(NENDO, TCD)
            FD.基FD021F4前(NENDO, TCD)
            FD.基FD021F42前(NENDO, TCD)
            FD.基FD021F43前(NENDO, TCD)

            FD.基FD022F1前(NENDO, TCD)
            FD.基FD022F12前(NENDO, TCD)
            FD.基FD022F13前(NENDO, TCD)
            FD.基FD022F2前(NENDO, TCD)
            FD.基FD022F3前(NENDO, TCD)
            FD.基FD022F32前(NENDO, TCD)
            FD.基FD022F4前(NENDO, TCD)
            FD.基FD022F42前(NENDO, TCD)
            FD.基FD022F43前(NENDO, TCD)

            FD.基FD023F1前(NENDO, TCD)
            FD.基FD023F12前(NENDO, TCD)
            FD.基FD023F2前(NENDO, TCD)
            FD.基FD023F3前(NENDO, TCD)
            FD.基FD023F4前(NENDO, TCD)
            FD.基FD023F42前(NENDO, TCD)

            FD.基FD024F1前(NENDO, TCD)
            FD.基FD024F12前(NENDO, TCD)
            FD.基FD024F13前(NENDO, TCD)
            FD.基FD024F2前(NENDO, TCD)
            FD.基FD024F3前(NENDO, TCD)
            FD.基FD024F32前(NENDO, TCD)
            FD.基FD024F4前(NENDO, TCD)
            FD.基FD024F42前(NENDO, TCD)
            FD.基FD024F43前(NENDO, TCD)

            FD.基FD025F1前(NENDO, TCD)
            FD.基FD025F2前(NENDO, TCD)

            ' The 続 routines mirror the F list above, except that 025 has only F1.
            FD.基FD021F1続前(NENDO, TCD)
            FD.基FD021F12続前(NENDO, TCD)
            FD.基FD021F13続前(NENDO, TCD)
            FD.基FD021F2続前(NENDO, TCD)
            FD.基FD021F3続前(NENDO, TCD)
            FD.基FD021F32続前(NENDO, TCD)
            FD.基FD021F4続前(NENDO, TCD)
            FD.基FD021F42続前(NENDO, TCD)
            FD.基FD021F43続前(NENDO, TCD)

            FD.基FD022F1続前(NENDO, TCD)
            FD.基FD022F12続前(NENDO, TCD)
            FD.基FD022F13続前(NENDO, TCD)
            FD.基FD022F2続前(NENDO, TCD)
            FD.基FD022F3続前(NENDO, TCD)
            FD.基FD022F32続前(NENDO, TCD)
            FD.基FD022F4続前(NENDO, TCD)
            FD.基FD022F42続前(NENDO, TCD)
            FD.基FD022F43続前(NENDO, TCD)

            FD.基FD023F1続前(NENDO, TCD)
            FD.基FD023F12続前(NENDO, TCD)
            FD.基FD023F2続前(NENDO, TCD)
            FD.基FD023F3続前(NENDO, TCD)
            FD.基FD023F4続前(NENDO, TCD)
            FD.基FD023F42続前(NENDO, TCD)

            FD.基FD024F1続前(NENDO, TCD)
            FD.基FD024F12続前(NENDO, TCD)
            FD.基FD024F13続前(NENDO, TCD)
            FD.基FD024F2続前(NENDO, TCD)
            FD.基FD024F3続前(NENDO, TCD)
            FD.基FD024F32続前(NENDO, TCD)
            FD.基FD024F4続前(NENDO, TCD)
            FD.基FD024F42続前(NENDO, TCD)
            FD.基FD024F43続前(NENDO, TCD)

            FD.基FD025F1続前(NENDO, TCD)
            '----------------------------------
            入前処理 = True
        Catch ex As Exception
            ' The function's name is prepended to the message and the original exception is kept
            ' as the inner exception, so the caller can tell which step failed.
            Throw New Exception("入前処理 " + ex.Message, ex)
        End Try
    End Function


    '-------------------------------------
    '入力削除()
    '-------------------------------------
    Private Function 入力削除(ByVal FD As FPDCLASSck, ByVal NENDO As String, ByVal TCD As String) As Boolean

        入力削除 = False

        ' The same structure as 入前処理, but the 削 routines take no arguments, so NENDO and TCD are
        ' unused here.
        Try
            FD.基FD021削()
            FD.基FD022削()
            FD.基FD023削()
            FD.基FD024削()
            FD.基FD025削()

            FD.基FD01削()
            FD.基FD03削()

            FD.基FD021F1削()
            FD.基FD021F12削()
            FD.基FD021F13削()
            FD.基FD021F2削()
            FD.基FD021F3削()
            FD.基FD021F32削()
            FD.基FD021F4削()
            FD.基FD021F42削()
            FD.基FD021F43削()

            FD.基FD022F1削()
            FD.基FD022F12削()
            FD.基FD022F13削()
            FD.基FD022F2削()
            FD.基FD022F3削()
            FD.基FD022F32削()
            FD.基FD022F4削()
            FD.基FD022F42削()
            FD.基FD022F43削()

            FD.基FD023F1削()
            FD.基FD023F12削()
            FD.基FD023F2削()
            FD.基FD023F3削()
            FD.基FD023F4削()
            FD.基FD023F42削()

            FD.基FD024F1削()
            FD.基FD024F12削()
            FD.基FD024F13削()
            FD.基FD024F2削()
            FD.基FD024F3削()
            FD.基FD024F32削()
            FD.基FD024F4削()
            FD.基FD024F42削()
            FD.基FD024F43削()

            FD.基FD025F1削()
            FD.基FD025F2削()

            FD.基FD021F1続削()
            FD.基FD021F12続削()
            FD.基FD021F13続削()
            FD.基FD021F2続削()
            FD.基FD021F3続削()
            FD.基FD021F32続削()
            FD.基FD021F4続削()
            FD.基FD021F42続削()
            FD.基FD021F43続削()

            FD.基FD022F1続削()
            FD.基FD022F12続削()
            FD.基FD022F13続削()
            FD.基FD022F2続削()
            FD.基FD022F3続削()
            FD.基FD022F32続削()
            FD.基FD022F4続削()
            FD.基FD022F42続削()
            FD.基FD022F43続削()

            FD.基FD023F1続削()
            FD.基FD023F12続削()
            FD.基FD023F2続削()
            FD.基FD023F3続削()
            FD.基FD023F4続削()
            FD.基FD023F42続削()

            FD.基FD024F1続削()
            FD.基FD024F12続削()
            FD.基FD024F13続削()
            FD.基FD024F2続削()
            FD.基FD024F3続削()
            FD.基FD024F32続削()
            FD.基FD024F4続削()
            FD.基FD024F42続削()
            FD.基FD024F43続削()

            FD.基FD025F1続削()
            '----------------------------------
            入力削除 = True
        Catch ex As Exception
            ' Failures are wrapped with this function's name, in the same way as in 入前処理.
            Throw New Exception("入力削除 " + ex.Message, ex)
        End Try
    End Function


    '-------------------------------------
    '基安定国削()
    '-------------------------------------
    Private Function 基安定国削(ByVal FD As FPDCLASSck, ByVal NENDO As String, ByVal TCD As String) As Boolean

        基安定国削 = False

        ' Finds TCD in 基盤安定表WK, then scans the columns of FD.CONTL for the first entry whose date,
        ' numeric code and flag all match. Only that entry's rows are deleted.
        Try
            Dim strSQL As String = ""
            ' CONTL dates are stored as eight-digit yyyyMMdd text, so NENDO is normalised to that
            ' form for the string comparison below. A NENDO that Date.Parse cannot read throws,
            ' and the exception is wrapped.
            Dim [cDate] As String = Date.Parse(NENDO).ToString("yyyyMMdd")

            ' Index 1 of the first dimension holds the code, and columns run along the second
            ' dimension.
            For i As Integer = 0 To FD.基盤安定表WK.GetLength(1) - 1
                ' The first empty code marks the end of the used columns.
                If FD.基盤安定表WK(1, i) = "" Then Exit For
                ' This is an exact string match, unlike the Val comparison against CONTL below.
                If FD.基盤安定表WK(1, i) = TCD Then
                    For j As Integer = 0 To FD.CONTL.GetLength(1) - 1
                        ' An empty CONTL(0, j) ends the data. The whole function then returns True
                        ' without deleting anything, so later 基盤安定表WK columns are not checked.
                        If FD.CONTL(0, j) = "" Then
                            '該当なし
                            基安定国削 = True
                            Exit Function
                        End If
                        ' Codes are compared numerically, so a TCD of "7" matches a stored "07".
                        ' CONTL(106, j) must also be exactly "1".
                        If FD.CONTL(1, j) = [cDate] And Val(FD.CONTL(2, j)) = Val(TCD) And FD.CONTL(106, j) = "1" Then
                            Dim wNenndo As String = FD.CONTL(1, j)
                            ' The yyyyMMdd text is split back into slash form and parsed.
                            ' Assigning the Date to a String converts it with the current
                            ' culture's format.
                            Dim wDate As String = Date.Parse(wNenndo.Substring(0, 4) & "/" & wNenndo.Substring(4, 2) & "/" & wNenndo.Substring(6, 2))
                            strSQL = ""
                            strSQL += "DELETE FROM 基盤安定表計"
                            ' Single quotes are doubled before the value is placed inside the SQL
                            ' literal.
                            strSQL = strSQL + " WHERE 年度 = '" + wDate.Replace("'", "''") + "'"
                            ' CStr(Val(...)) drops leading zeros, so "07" is written as 7.
                            strSQL = strSQL + "   AND 都道府県番号 = " + CStr(Val(FD.CONTL(2, j)))
                            Dim 件数 As Integer = FD.DBC.ExecuteSql5(strSQL)
                            基安定国削 = True
                            ' Only the first matching CONTL column triggers a delete. The returned
                            ' count is not checked.
                            Exit Function
                        End If
                    Next
                End If
            Next

            '該当なし
            基安定国削 = True

        Catch ex As Exception
            ' The function's name is prepended, and the original exception is kept as the inner
            ' exception.
            Throw New Exception("基安定国削 " + ex.Message, ex)
        End Try
    End Function

End Class
