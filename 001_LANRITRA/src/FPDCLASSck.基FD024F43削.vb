Option Explicit On

Imports System.Data.SqlClient

Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Keeps table 様式24HF043 in step with the shared CONTL array, whose columns are entries and
    ''' whose rows are fields, stopping at the first column with an empty row 0. 基FD024F43削 deletes
    ''' the table row for each entry flagged 1 in row 106 and 0 in row 43. 基FD024F43前 inserts a row
    ''' for each entry flagged 1 in both rows, limited to the given prefecture and to entries
    ''' passing the Exist check. Each statement runs through DBC.ExecuteSql5, and any failure is
    ''' rethrown with the method name prefixed.
    ''' </summary>
    Public Function 基FD024F43削() As Boolean

        基FD024F43削 = False

        Try
            Dim SqlString As String = ""
            Dim wkDate1 As String = ""
            Dim wkRet As Integer
            For i As Integer = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, i) = "" Then Exit For
                If CONTL(106, i) = 1 And CONTL(43, i) = 0 Then
                    wkDate1 = CONTL(1, i)
                    ' Row 1 is read as yyyyMMdd text and round-tripped through Date, so the year
                    ' string takes the current culture's date format; text shorter than eight
                    ' characters throws and ends the whole loop.
                    wkDate1 = Date.Parse(wkDate1.Substring(0, 4) + "/" + wkDate1.Substring(4, 2) + "/" + wkDate1.Substring(6, 2))
                    SqlString = ""
                    SqlString += "DELETE FROM 様式24HF043"
                    SqlString += " WHERE "
                    SqlString += "年度 = '" + wkDate1 + "'"
                    ' Rows 2 and 3 are appended unquoted, so they must hold numeric text.
                    SqlString += " AND 都道府県番号 = " + CONTL(2, i)
                    SqlString += " AND 保険者番号 = " + CONTL(3, i)
                    wkRet = DBC.ExecuteSql5(SqlString)
                End If
            Next
            基FD024F43削 = True

        Catch ex As Exception
            Throw New Exception("基FD024F43削 " + ex.Message, ex)
        End Try
    End Function
    Public Function 基FD024F43前(ByVal gﾈﾝﾄﾞ As String, ByVal gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim SqlString As String
        Dim wkRet As Integer

        基FD024F43前 = False

        Try
            SqlString = ""
            For i As Integer = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, i) = "" Then Exit For
                ' The parameter is padded to two digits ("5" becomes "05"), so row 2 must be
                ' stored zero-padded. And does not short-circuit, so Exist and Decimal.Parse run
                ' for every entry.
                If CONTL(2, i) = Val(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString("00") And Exist(2, Decimal.Parse(CONTL(3, i)), "様式24HF043", "保険者番号", "年度 = '" + gﾈﾝﾄﾞ + "' AND 都道府県番号 = " + CONTL(2, i)) And CONTL(106, i) = 1 And CONTL(43, i) = 1 Then
                    SqlString = ""
                    SqlString += "Insert Into 様式24HF043"
                    SqlString += "  ("
                    SqlString += "年度"
                    SqlString += ",都道府県番号"
                    SqlString += ",保険者番号"
                    SqlString += ") Values  ("
                    ' A blank year is inserted as null.
                    SqlString += If(gﾈﾝﾄﾞ.Trim() = "", "null", "'" + gﾈﾝﾄﾞ + "'")
                    SqlString += "," + CONTL(2, i)
                    SqlString += "," + CONTL(3, i)
                    SqlString += ")"
                    wkRet = DBC.ExecuteSql5(SqlString)
                End If
            Next
            基FD024F43前 = True
        Catch ex As Exception
            Throw New Exception("基FD024F43前 " + ex.Message, ex)
        End Try
    End Function

End Class
