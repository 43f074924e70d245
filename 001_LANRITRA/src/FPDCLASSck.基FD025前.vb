' Adds 様式24H rows for one year and prefecture from CONTL, where each column is one insurer record.
' A column is inserted only when its prefecture matches, the Exist check passes, and rows 106 and
' 9 both hold 1.
Imports CHKIB.ModuleRECEIPT
Imports CHKIB.ModuleExcel
Imports CHKIB.ModuleGrid
Imports CHKIB.ModuleProc
Imports CHKIB.ModuleValidatecs
Imports System.Data.SqlClient

Partial Public Class FPDCLASSck

#Region "Ｆ共通 --------------------------------->"

    Public Function 基FD025前(ByVal gﾈﾝﾄﾞ As String _
                            , ByVal gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean

        基FD025前 = False
        Try

            Dim sql As String = ""

            ' Dimension 1 indexes records, so each pass reads one column of CONTL.
            For icount As Integer = 0 To CONTL.GetLength(1) - 1

                ' A blank row 0 ends the scan, so columns after it are never examined.
                If CONTL(0, icount) = "" Then Exit For

                ' `AndAlso` short-circuits, so Exist and Decimal.Parse run only for rows
                ' of this prefecture. A prefecture of "7" compares as "07".
                If CONTL(2, icount) = Val(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString("00") _
                    AndAlso Exist(2, Decimal.Parse(CONTL(3, icount)), "様式24H", "保険者番号", "年度 = '" & Replace(gﾈﾝﾄﾞ, "'", "''") & "' AND 都道府県番号 = " & CONTL(2, icount)) _
                    And CONTL(106, icount) = 1 _
                    And CONTL(9, icount) = 1 Then
                    'データの追加
                    '------------------------------------------------------
                    sql = ""
                    sql = sql & "Insert Into 様式24H"
                    sql = sql & "  ("
                    sql = sql & "年度"
                    sql = sql & ",都道府県番号"
                    sql = sql & ",保険者番号"
                    sql = sql & ",省令8条"
                    sql = sql & ") Values  ("
                    ' A blank or whitespace-only year becomes SQL null; otherwise single quotes
                    ' are doubled.
                    sql = sql & If(gﾈﾝﾄﾞ.Trim = "", "null", "'" & Replace(gﾈﾝﾄﾞ, "'", "''") & "'")             '年度
                    ' Prefecture and insurer numbers are written unquoted, straight from CONTL.
                    sql = sql & "," & CONTL(2, icount)
                    sql = sql & "," & CONTL(3, icount)
                    sql = sql & ",''"                                 '省令8条
                    sql = sql & ")"
                    Dim ret As Integer = DBC.ExecuteSql5(sql)
                End If

            Next
            基FD025前 = True
        Catch ex As Exception
            ' Keeps the original as InnerException, so a failure surfaces as an exception rather
            ' than a False result.
            Throw New Exception("基FD025前 " & ex.Message, ex)
        End Try
    End Function

#End Region


End Class
