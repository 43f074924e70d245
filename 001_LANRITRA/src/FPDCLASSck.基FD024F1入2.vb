' Writes rows of the work array 入力WK into three form tables, and adds or removes those tables' key
' rows according to the control array CONTL. 基FD024F1入2 takes rows of form "4F1" and routes each
' section number from 25 to 30 to column updates in 様式24HF01, 様式24HF012 and 様式24HF013. Each update
' is keyed by year, prefecture number and insurer number. The 削 methods delete key rows, and the 前
' methods insert them, depending on flags in CONTL columns 106 and 40. 入2 issues only UPDATEs, so
' a key row must already exist for its values to land. All SQL is built by concatenation, with
' numbers passed through 数値SQL_173 and text through 文字SQL.
Imports System.Data.SqlClient
Imports System.Math

Partial Public Class FPDCLASSck
#Region "★★★　基FD024F1入2　★★★"
    ''' <summary>
    ''' 基FD024F1入2
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function 基FD024F1入2() As Boolean
        基FD024F1入2 = False
        Try
            ' A Nothing array leaves the result False. Otherwise the loop stops at the first row
            ' whose column 0 is Nothing or empty, and the method returns True.
            If 入力WK Is Nothing Then Exit Function
            Dim SQLSTRING As String = ""
            ' Rows run along the second dimension, so cells are addressed as 入力WK(column, row).
            For i As Integer = 0 To 入力WK.GetLength(1) - 1
                If 入力WK(0, i) Is Nothing OrElse 入力WK(0, i) = "" Then Exit For
                Dim nendo As String = 入力WK(21, i)
                ' Column 21 must hold at least eight characters in the form yyyymmdd, e.g.
                ' "20240401" becomes "2024/04/01". Shorter text makes Substring throw, and the
                ' exception is rewrapped below.
                Dim 年度 As String = nendo.Substring(0, 4) & "/" & nendo.Substring(4, 2) & "/" & nendo.Substring(6, 2)
                Dim 都道府県番号 As String = 入力WK(22, i)
                Dim 保険者番号 As String = 入力WK(23, i)
                ' A string compared with 25–30 is converted to a number, so a non-numeric section
                ' cell on a "4F1" row throws. Only rows where the form is "4F1" and ワーク参照2 on SEL returns 1 are
                ' written.
                If 入力WK(25, i) = "4F1" AndAlso
            (入力WK(24, i) = 25 Or 入力WK(24, i) = 26 Or 入力WK(24, i) = 27 Or 入力WK(24, i) = 28 Or 入力WK(24, i) = 29 Or 入力WK(24, i) = 30) AndAlso
            ワーク参照2("CONTL", "SEL", "NENDO = " & 入力WK(21, i) & " AND TCD = " & 入力WK(22, i) & " AND HCD = " & 入力WK(23, i), 0) = 1 Then
                    ' カンマ is empty until the first assignment is appended and then becomes ",".
                    ' This puts commas only between the items of each SET list.
                    Dim カンマ As String = ""

                    カンマ = "" : SQLSTRING = ""
                    ' For section 25, columns 2–12 go to H011I–H020I and H022I. The 省令8条
                    ' assignment below is added for every qualifying row, so this statement is
                    ' built for all sections but sent only for 25.
                    SQLSTRING &= "UPDATE 様式24HF01"
                    SQLSTRING &= "   SET "
                    If 入力WK(24, i) = 25 Then SQLSTRING &= カンマ & "H011I = " & 数値SQL_173(入力WK(2, i)) : カンマ = ","
                    If 入力WK(24, i) = 25 Then SQLSTRING &= カンマ & "H012I = " & 数値SQL_173(入力WK(3, i)) : カンマ = ","
                    If 入力WK(24, i) = 25 Then SQLSTRING &= カンマ & "H013I = " & 数値SQL_173(入力WK(4, i)) : カンマ = ","
                    If 入力WK(24, i) = 25 Then SQLSTRING &= カンマ & "H014I = " & 数値SQL_173(入力WK(5, i)) : カンマ = ","
                    If 入力WK(24, i) = 25 Then SQLSTRING &= カンマ & "H015I = " & 数値SQL_173(入力WK(6, i)) : カンマ = ","
                    If 入力WK(24, i) = 25 Then SQLSTRING &= カンマ & "H016I = " & 数値SQL_173(入力WK(7, i)) : カンマ = ","
                    If 入力WK(24, i) = 25 Then SQLSTRING &= カンマ & "H017I = " & 数値SQL_173(入力WK(8, i)) : カンマ = ","
                    If 入力WK(24, i) = 25 Then SQLSTRING &= カンマ & "H018I = " & 数値SQL_173(入力WK(9, i)) : カンマ = ","
                    If 入力WK(24, i) = 25 Then SQLSTRING &= カンマ & "H019I = " & 数値SQL_173(入力WK(10, i)) : カンマ = ","
                    If 入力WK(24, i) = 25 Then SQLSTRING &= カンマ & "H020I = " & 数値SQL_173(入力WK(11, i)) : カンマ = ","
                    If 入力WK(24, i) = 25 Then SQLSTRING &= カンマ & "H022I = " & 数値SQL_173(入力WK(12, i)) : カンマ = ","
                    ' The 省令8条 value is looked up through ワーク参照2 in CONTL with the raw eight-digit
                    ' year rather than the slashed form. It is escaped with 文字SQL because it is
                    ' written as a quoted literal.
                    SQLSTRING &= カンマ & "省令8条 = '" & 文字SQL(ワーク参照2("CONTL", "算定省令", "NENDO=" & nendo & " AND TCD=" & 都道府県番号 & " AND HCD=" & 保険者番号, 0)) & "'" : カンマ = ","
                    SQLSTRING &= " WHERE "
                    SQLSTRING &= "年度 = '" & 文字SQL(年度) & "'"
                    SQLSTRING &= " AND 都道府県番号 = " & 数値SQL_173(入力WK(22, i))
                    SQLSTRING &= " AND 保険者番号 = " & 数値SQL_173(入力WK(23, i))
                    If 入力WK(24, i) = 25 Then DBC.ExecuteSql5(SQLSTRING)
                    カンマ = "" : SQLSTRING = ""
                    ' Section 26 maps columns 4–7 to H023I–H026I, section 28 maps columns 4–11 to
                    ' H053I–H060I, and section 29 maps columns 4–7 to H063I–H066I. Sections 25, 27
                    ' and 30 add nothing here, which leaves the SET list empty.
                    SQLSTRING &= "UPDATE 様式24HF012"
                    SQLSTRING &= "   SET "
                    If 入力WK(24, i) = 26 Then SQLSTRING &= カンマ & "H023I = " & 数値SQL_173(入力WK(4, i)) : カンマ = ","
                    If 入力WK(24, i) = 26 Then SQLSTRING &= カンマ & "H024I = " & 数値SQL_173(入力WK(5, i)) : カンマ = ","
                    If 入力WK(24, i) = 26 Then SQLSTRING &= カンマ & "H025I = " & 数値SQL_173(入力WK(6, i)) : カンマ = ","
                    If 入力WK(24, i) = 26 Then SQLSTRING &= カンマ & "H026I = " & 数値SQL_173(入力WK(7, i)) : カンマ = ","
                    If 入力WK(24, i) = 28 Then SQLSTRING &= カンマ & "H053I = " & 数値SQL_173(入力WK(4, i)) : カンマ = ","
                    If 入力WK(24, i) = 28 Then SQLSTRING &= カンマ & "H054I = " & 数値SQL_173(入力WK(5, i)) : カンマ = ","
                    If 入力WK(24, i) = 28 Then SQLSTRING &= カンマ & "H055I = " & 数値SQL_173(入力WK(6, i)) : カンマ = ","
                    If 入力WK(24, i) = 28 Then SQLSTRING &= カンマ & "H056I = " & 数値SQL_173(入力WK(7, i)) : カンマ = ","
                    If 入力WK(24, i) = 28 Then SQLSTRING &= カンマ & "H057I = " & 数値SQL_173(入力WK(8, i)) : カンマ = ","
                    If 入力WK(24, i) = 28 Then SQLSTRING &= カンマ & "H058I = " & 数値SQL_173(入力WK(9, i)) : カンマ = ","
                    If 入力WK(24, i) = 28 Then SQLSTRING &= カンマ & "H059I = " & 数値SQL_173(入力WK(10, i)) : カンマ = ","
                    If 入力WK(24, i) = 28 Then SQLSTRING &= カンマ & "H060I = " & 数値SQL_173(入力WK(11, i)) : カンマ = ","
                    If 入力WK(24, i) = 29 Then SQLSTRING &= カンマ & "H063I = " & 数値SQL_173(入力WK(4, i)) : カンマ = ","
                    If 入力WK(24, i) = 29 Then SQLSTRING &= カンマ & "H064I = " & 数値SQL_173(入力WK(5, i)) : カンマ = ","
                    If 入力WK(24, i) = 29 Then SQLSTRING &= カンマ & "H065I = " & 数値SQL_173(入力WK(6, i)) : カンマ = ","
                    If 入力WK(24, i) = 29 Then SQLSTRING &= カンマ & "H066I = " & 数値SQL_173(入力WK(7, i)) : カンマ = ","
                    SQLSTRING &= " WHERE "
                    SQLSTRING &= "年度 = '" & 文字SQL(年度) & "'"
                    SQLSTRING &= " AND 都道府県番号 = " & 数値SQL_173(入力WK(22, i))
                    SQLSTRING &= " AND 保険者番号 = " & 数値SQL_173(入力WK(23, i))
                    ' The sections in this guard are exactly those that add a column above. Adding
                    ' a section to one list without the other would send "SET  WHERE" to the
                    ' database.
                    If 入力WK(24, i) = 26 Or 入力WK(24, i) = 28 Or 入力WK(24, i) = 29 Then DBC.ExecuteSql5(SQLSTRING)
                    カンマ = "" : SQLSTRING = ""
                    ' Section 26 maps columns 8–11 to H037I–H040I, section 27 maps columns 4–7 to
                    ' H093I–H096I, section 29 maps columns 8–11 to H077I–H080I, and section 30
                    ' maps columns 4–7 to H113I–H116I. Sections 26 and 29 therefore split one
                    ' input row over two tables: columns 4–7 go to 様式24HF012 and columns 8–11 go
                    ' here.
                    SQLSTRING &= "UPDATE 様式24HF013"
                    SQLSTRING &= "   SET "
                    If 入力WK(24, i) = 26 Then SQLSTRING &= カンマ & "H037I = " & 数値SQL_173(入力WK(8, i)) : カンマ = ","
                    If 入力WK(24, i) = 26 Then SQLSTRING &= カンマ & "H038I = " & 数値SQL_173(入力WK(9, i)) : カンマ = ","
                    If 入力WK(24, i) = 26 Then SQLSTRING &= カンマ & "H039I = " & 数値SQL_173(入力WK(10, i)) : カンマ = ","
                    If 入力WK(24, i) = 26 Then SQLSTRING &= カンマ & "H040I = " & 数値SQL_173(入力WK(11, i)) : カンマ = ","
                    If 入力WK(24, i) = 27 Then SQLSTRING &= カンマ & "H093I = " & 数値SQL_173(入力WK(4, i)) : カンマ = ","
                    If 入力WK(24, i) = 27 Then SQLSTRING &= カンマ & "H094I = " & 数値SQL_173(入力WK(5, i)) : カンマ = ","
                    If 入力WK(24, i) = 27 Then SQLSTRING &= カンマ & "H095I = " & 数値SQL_173(入力WK(6, i)) : カンマ = ","
                    If 入力WK(24, i) = 27 Then SQLSTRING &= カンマ & "H096I = " & 数値SQL_173(入力WK(7, i)) : カンマ = ","
                    If 入力WK(24, i) = 29 Then SQLSTRING &= カンマ & "H077I = " & 数値SQL_173(入力WK(8, i)) : カンマ = ","
                    If 入力WK(24, i) = 29 Then SQLSTRING &= カンマ & "H078I = " & 数値SQL_173(入力WK(9, i)) : カンマ = ","
                    If 入力WK(24, i) = 29 Then SQLSTRING &= カンマ & "H079I = " & 数値SQL_173(入力WK(10, i)) : カンマ = ","
                    If 入力WK(24, i) = 29 Then SQLSTRING &= カンマ & "H080I = " & 数値SQL_173(入力WK(11, i)) : カンマ = ","
                    If 入力WK(24, i) = 30 Then SQLSTRING &= カンマ & "H113I = " & 数値SQL_173(入力WK(4, i)) : カンマ = ","
                    If 入力WK(24, i) = 30 Then SQLSTRING &= カンマ & "H114I = " & 数値SQL_173(入力WK(5, i)) : カンマ = ","
                    If 入力WK(24, i) = 30 Then SQLSTRING &= カンマ & "H115I = " & 数値SQL_173(入力WK(6, i)) : カンマ = ","
                    If 入力WK(24, i) = 30 Then SQLSTRING &= カンマ & "H116I = " & 数値SQL_173(入力WK(7, i)) : カンマ = ","
                    SQLSTRING &= " WHERE "
                    SQLSTRING &= "年度 = '" & 文字SQL(年度) & "'"
                    SQLSTRING &= " AND 都道府県番号 = " & 数値SQL_173(入力WK(22, i))
                    SQLSTRING &= " AND 保険者番号 = " & 数値SQL_173(入力WK(23, i))
                    ' This guard matches the sections that add a column to this SET list, for the
                    ' same reason as the guard on the 様式24HF012 statement.
                    If 入力WK(24, i) = 26 Or 入力WK(24, i) = 27 Or 入力WK(24, i) = 29 Or 入力WK(24, i) = 30 Then DBC.ExecuteSql5(SQLSTRING)
                End If
            Next i
        Catch ex As Exception
            ' The method name is prefixed to the message, and the original exception is kept as
            ' InnerException. Statements already executed for earlier rows are not undone here.
            Throw New Exception("基FD024F1入2 " & ex.Message, ex)
        End Try
        ' Reached only after the loop finishes without an exception.
        Return True
    End Function
#End Region

#Region "★★★　基FD024F1削　★★★"
    ''' <summary>
    ''' 基FD024F1削
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function 基FD024F1削() As Boolean
        基FD024F1削 = False
        Try
            Dim SQLSTRING As String = ""
            ' CONTL is read column-first like 入力WK, and the loop ends at the first row whose
            ' column 0 is empty.
            For i As Integer = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, i) = "" Then Exit For
                ' Both operands are evaluated. A row is deleted when column 106 is 1 and column 40
                ' is 0, while the 前 methods insert when column 40 is 1. Column 40 thus chooses
                ' between removing and creating a key row.
                If CONTL(106, i) = 1 And CONTL(40, i) = 0 Then
                    Dim nendo As String = CONTL(1, i)
                    ' DateTime.Parse throws on text that is not a valid date. CStr formats the
                    ' result with the current culture's date and time pattern, so the text
                    ' compared against 年度 depends on the machine's settings.
                    Dim 年度 As String = CStr(DateTime.Parse(nendo.Substring(0, 4) & "/" & nendo.Substring(4, 2) & "/" & nendo.Substring(6, 2)))
                    SQLSTRING = ""
                    SQLSTRING &= "DELETE FROM 様式24HF01"
                    SQLSTRING &= " WHERE "
                    SQLSTRING &= "年度 = '" & 文字SQL(年度) & "'"
                    SQLSTRING &= " AND 都道府県番号 = " & 数値SQL_173(CONTL(2, i))
                    SQLSTRING &= " AND 保険者番号 = " & 数値SQL_173(CONTL(3, i))
                    ' One DELETE is sent per qualifying CONTL row, and each removes every row
                    ' matching the three key values.
                    DBC.ExecuteSql5(SQLSTRING)
                End If
            Next i
            Return True
        Catch ex As Exception
            Throw New Exception("基FD024F1削 " & ex.Message, ex)
        End Try
    End Function
#End Region
#Region "★★★　基FD024F1前　★★★"
    ''' <summary>
    ''' 基FD024F1前
    ''' </summary>
    ''' <param name="gﾈﾝﾄﾞ"></param>
    ''' <param name="gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function 基FD024F1前(ByVal gﾈﾝﾄﾞ As String, ByVal gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean
        基FD024F1前 = False
        Try
            Dim SQLSTRING As String = ""
            For i As Integer = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, i) = "" Then Exit For
                ' Val("7").ToString("00") gives "07", so the argument "7" or "07" matches a
                ' CONTL(2, i) of "07", and Val("") gives "00". Because And evaluates every
                ' operand, Exist and Decimal.Parse(CONTL(3, i)) run on every row. A non-numeric
                ' insurer number therefore throws even on rows for other prefectures. A row is
                ' inserted only when Exist returns True and both flags equal 1.
                If CONTL(2, i) = Val(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString("00") And Exist(2, Decimal.Parse(CONTL(3, i)), "様式24HF01", "保険者番号", "年度 = '" & 文字SQL(gﾈﾝﾄﾞ) & "' AND 都道府県番号 = " & 数値SQL_173(CONTL(2, i))) And
            CONTL(106, i) = 1 And CONTL(40, i) = 1 Then
                    SQLSTRING = ""
                    SQLSTRING &= "Insert Into 様式24HF01"
                    SQLSTRING &= "  ("
                    SQLSTRING &= "年度"
                    SQLSTRING &= ",都道府県番号"
                    SQLSTRING &= ",保険者番号"
                    SQLSTRING &= ",H01001"
                    SQLSTRING &= ",H01002"
                    SQLSTRING &= ",H01003"
                    SQLSTRING &= ",H01004"
                    SQLSTRING &= ",省令8条"
                    SQLSTRING &= ") Values  ("
                    ' A blank year is stored as SQL null; any other year is stored as an escaped
                    ' quoted literal exactly as passed in.
                    SQLSTRING &= If(gﾈﾝﾄﾞ.Trim = "", "null", "'" & 文字SQL(gﾈﾝﾄﾞ) & "'")
                    SQLSTRING &= "," & 数値SQL_173(CONTL(2, i))
                    SQLSTRING &= "," & 数値SQL_173(CONTL(3, i))
                    ' H01001–H01004 and 省令8条 start as empty strings. 基FD024F1入2 later overwrites
                    ' 省令8条 for section 25 rows.
                    SQLSTRING &= ",''"
                    SQLSTRING &= ",''"
                    SQLSTRING &= ",''"
                    SQLSTRING &= ",''"
                    SQLSTRING &= ",''"
                    SQLSTRING &= ")"
                    DBC.ExecuteSql5(SQLSTRING)
                End If
            Next i
            Return True
        Catch ex As Exception
            Throw New Exception("基FD024F1前 " & ex.Message, ex)
        End Try
    End Function
#End Region

#Region "★★★　基FD024F12削　★★★"
    ''' <summary>
    ''' 基FD024F12削
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function 基FD024F12削() As Boolean
        基FD024F12削 = False
        Try
            Dim SQLSTRING As String = ""
            For i As Integer = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, i) = "" Then Exit For
                ' Uses the same flag test as 基FD024F1削, here deleting from 様式24HF012.
                If CONTL(106, i) = 1 And CONTL(40, i) = 0 Then
                    Dim nendo As String = CONTL(1, i)
                    ' As in 基FD024F1削, the year text comes from the current culture's formatting,
                    ' and an invalid date throws.
                    Dim 年度 As String = CStr(DateTime.Parse(nendo.Substring(0, 4) & "/" & nendo.Substring(4, 2) & "/" & nendo.Substring(6, 2)))
                    SQLSTRING = ""
                    SQLSTRING &= "DELETE FROM 様式24HF012"
                    SQLSTRING &= " WHERE "
                    SQLSTRING &= "年度 = '" & 文字SQL(年度) & "'"
                    SQLSTRING &= " AND 都道府県番号 = " & 数値SQL_173(CONTL(2, i))
                    SQLSTRING &= " AND 保険者番号 = " & 数値SQL_173(CONTL(3, i))
                    DBC.ExecuteSql5(SQLSTRING)
                End If
            Next i
            Return True
        Catch ex As Exception
            Throw New Exception("基FD024F12削 " & ex.Message, ex)
        End Try
    End Function
#End Region
#Region "★★★　基FD024F12前　★★★"
    ''' <summary>
    ''' 基FD024F12前
    ''' </summary>
    ''' <param name="gﾈﾝﾄﾞ"></param>
    ''' <param name="gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function 基FD024F12前(ByVal gﾈﾝﾄﾞ As String, ByVal gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean
        基FD024F12前 = False
        Try
            Dim SQLSTRING As String = ""
            For i As Integer = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, i) = "" Then Exit For
                ' Same prefecture, Exist and flag test as 基FD024F1前, checked against 様式24HF012.
                ' Only the three key columns are inserted, so the value columns take whatever the
                ' table supplies.
                If CONTL(2, i) = Val(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString("00") And Exist(2, Decimal.Parse(CONTL(3, i)), "様式24HF012", "保険者番号", "年度 = '" & 文字SQL(gﾈﾝﾄﾞ) & "' AND 都道府県番号 = " & 数値SQL_173(CONTL(2, i))) And
            CONTL(106, i) = 1 And CONTL(40, i) = 1 Then
                    SQLSTRING = ""
                    SQLSTRING &= "Insert Into 様式24HF012"
                    SQLSTRING &= "  ("
                    SQLSTRING &= "年度"
                    SQLSTRING &= ",都道府県番号"
                    SQLSTRING &= ",保険者番号"
                    SQLSTRING &= ") Values  ("
                    SQLSTRING &= If(gﾈﾝﾄﾞ.Trim = "", "null", "'" & 文字SQL(gﾈﾝﾄﾞ) & "'")
                    SQLSTRING &= "," & 数値SQL_173(CONTL(2, i))
                    SQLSTRING &= "," & 数値SQL_173(CONTL(3, i))
                    SQLSTRING &= ")"
                    DBC.ExecuteSql5(SQLSTRING)
                End If
            Next i
            Return True
        Catch ex As Exception
            Throw New Exception("基FD024F12前 " & ex.Message, ex)
        End Try
    End Function
#End Region

#Region "★★★　基FD024F13削　★★★"
    ''' <summary>
    ''' 基FD024F13削
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function 基FD024F13削() As Boolean
        基FD024F13削 = False
        Try
            Dim SQLSTRING As String = ""
            For i As Integer = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, i) = "" Then Exit For
                ' Uses the same flag test as the other 削 methods, here deleting from 様式24HF013.
                If CONTL(106, i) = 1 And CONTL(40, i) = 0 Then
                    Dim nendo As String = CONTL(1, i)
                    Dim 年度 As String = CStr(DateTime.Parse(nendo.Substring(0, 4) & "/" & nendo.Substring(4, 2) & "/" & nendo.Substring(6, 2)))
                    SQLSTRING = ""
                    SQLSTRING &= "DELETE FROM 様式24HF013"
                    SQLSTRING &= " WHERE "
                    SQLSTRING &= "年度 = '" & 文字SQL(年度) & "'"
                    SQLSTRING &= " AND 都道府県番号 = " & 数値SQL_173(CONTL(2, i))
                    SQLSTRING &= " AND 保険者番号 = " & 数値SQL_173(CONTL(3, i))
                    DBC.ExecuteSql5(SQLSTRING)
                End If
            Next i
            Return True
        Catch ex As Exception
            Throw New Exception("基FD024F13削 " & ex.Message, ex)
        End Try
    End Function
#End Region
#Region "★★★　基FD024F13前　★★★"
    ''' <summary>
    ''' 基FD024F13前
    ''' </summary>
    ''' <param name="gﾈﾝﾄﾞ"></param>
    ''' <param name="gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function 基FD024F13前(ByVal gﾈﾝﾄﾞ As String, ByVal gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean
        基FD024F13前 = False
        Try
            Dim SQLSTRING As String = ""
            For i As Integer = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, i) = "" Then Exit For
                ' Same test as the other 前 methods against 様式24HF013, and again only the key
                ' columns are written.
                If CONTL(2, i) = Val(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString("00") And Exist(2, Decimal.Parse(CONTL(3, i)), "様式24HF013", "保険者番号", "年度 = '" & 文字SQL(gﾈﾝﾄﾞ) & "' AND 都道府県番号 = " & 数値SQL_173(CONTL(2, i))) And
            CONTL(106, i) = 1 And CONTL(40, i) = 1 Then
                    SQLSTRING = ""
                    SQLSTRING &= "Insert Into 様式24HF013"
                    SQLSTRING &= "  ("
                    SQLSTRING &= "年度"
                    SQLSTRING &= ",都道府県番号"
                    SQLSTRING &= ",保険者番号"
                    SQLSTRING &= ") Values  ("
                    SQLSTRING &= If(gﾈﾝﾄﾞ.Trim = "", "null", "'" & 文字SQL(gﾈﾝﾄﾞ) & "'")
                    SQLSTRING &= "," & 数値SQL_173(CONTL(2, i))
                    SQLSTRING &= "," & 数値SQL_173(CONTL(3, i))
                    SQLSTRING &= ")"
                    DBC.ExecuteSql5(SQLSTRING)
                End If
            Next i
            Return True
        Catch ex As Exception
            Throw New Exception("基FD024F13前 " & ex.Message, ex)
        End Try
    End Function
#End Region

    Private Function 数値SQL_173(ByVal 値 As String) As String
        ' Text such as "NULL" or " null " becomes the unquoted SQL keyword null. Nothing skips
        ' this test and reaches Decimal.Parse, which throws ArgumentNullException.
        If 値 IsNot Nothing AndAlso String.Equals(値.Trim(), "null", StringComparison.OrdinalIgnoreCase) Then Return "null"
        ' Parsing uses the invariant culture and accepts surrounding spaces, a sign, thousands
        ' separators and an exponent. For example, " 1,234.50 " gives "1234.50" and "1E3" gives
        ' "1000". Empty or non-numeric text throws FormatException, so the output is digits with
        ' an optional sign and period, written unquoted.
        Return Decimal.Parse(値, System.Globalization.NumberStyles.Number Or System.Globalization.NumberStyles.AllowExponent, System.Globalization.CultureInfo.InvariantCulture).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

    Private Function 文字SQL(ByVal 値 As String) As String
        ' Nothing becomes "" and each single quote is doubled, e.g. "a'b" becomes "a''b", so the
        ' value stays inside the surrounding '...' literal.
        Return If(値, "").Replace("'", "''")
    End Function
End Class
