Option Strict Off
Option Explicit On

Partial Public Class FPDCLASSck

#Region " 基金 入力WK 続入 "

    ''' <summary>
    ''' Writes the rows of 入力WK whose form code is 1F8 and whose item number is 25 to 30 into three
    ''' tables, one UPDATE per table per row. The column names are fixed and end in I, unlike the
    ''' gINDX-based names that 基FD021F4続入1 builds. Items 29 and 30 fill the H152I–H158I and
    ''' H192I–H198I columns that 基FD021F4続17 and 基FD021F4続18 export.
    ''' </summary>
    Public Function 基FD021F4続入2() As Boolean
        基FD021F4続入2 = False

        Try
            ' Returns False only when there is no input array. Once rows are being processed it
            ' returns True or throws, and UPDATEs already run for earlier rows stay in place.
            If 入力WK Is Nothing Then
                Return False
            End If

            Dim buf As String = ""
            Dim rtn As Integer
            ' Rows are read along the second dimension, and the loop ends at the first row whose
            ' column 0 is empty, so later rows are never written.
            For i As Integer = 0 To 入力WK.GetLength(1) - 1
                If 入力WK(0, i) Is Nothing OrElse 入力WK(0, i) = "" Then
                    Exit For
                End If

                Dim wk As String
                ' Column 21 is expected as eight digits, so "20230401" becomes "2023/04/01".
                ' Shorter text throws, even for rows that will not match below.
                wk = 入力WK(21, i)
                Dim 年度 As String
                年度 = wk.Substring(0, 4) + "/" + wk.Substring(4, 2) + "/" + wk.Substring(6, 2)

                Dim 都道府県番号 As String = 入力WK(22, i)
                Dim 保険者番号 As String = 入力WK(23, i)

                ' Because And does not short-circuit, the CONTL lookup runs for every row. Columns
                ' 21 to 23 go into its filter as raw text. Its result goes through CDbl, so a
                ' non-numeric result throws, and only a result of exactly 1 lets the row through.
                If 入力WK(25, i) = "1F8" And (入力WK(24, i) = 25 Or 入力WK(24, i) = 26 Or 入力WK(24, i) = 27 Or 入力WK(24, i) = 28 Or 入力WK(24, i) = 29 Or 入力WK(24, i) = 30) And CDbl(ワーク参照2("CONTL", "SEL", "NENDO = " + 入力WK(21, i) + " AND TCD = " + 入力WK(22, i) + " AND HCD = " + 入力WK(23, i), 0)) = 1 Then
                    Dim dlm As String = ""
                    dlm = ""
                    buf = ""
                    buf += "UPDATE 様式21HF4N"
                    buf += "   SET "
                    If 入力WK(24, i) = 25 Then
                        ' Values pass through Val rather than 数値項目_97, so bad input is written
                        ' instead of rejected: "12abc" becomes 12 and "1,234" becomes 1.
                        buf += dlm + "H091I = " + CStr(Val(入力WK(2, i))) : dlm = ","
                    End If
                    If 入力WK(24, i) = 25 Then
                        buf += dlm + "H092I = " + CStr(Val(入力WK(3, i))) : dlm = ","
                    End If
                    If 入力WK(24, i) = 25 Then
                        buf += dlm + "H093I = " + CStr(Val(入力WK(4, i))) : dlm = ","
                    End If
                    If 入力WK(24, i) = 25 Then
                        buf += dlm + "H094I = " + CStr(Val(入力WK(5, i))) : dlm = ","
                    End If
                    If 入力WK(24, i) = 25 Then
                        buf += dlm + "H095I = " + CStr(Val(入力WK(6, i))) : dlm = ","
                    End If
                    If 入力WK(24, i) = 25 Then
                        buf += dlm + "H096I = " + CStr(Val(入力WK(7, i))) : dlm = ","
                    End If
                    If 入力WK(24, i) = 25 Then
                        buf += dlm + "H097I = " + CStr(Val(入力WK(8, i))) : dlm = ","
                    End If
                    If 入力WK(24, i) = 25 Then
                        buf += dlm + "H098I = " + CStr(Val(入力WK(9, i))) : dlm = ","
                    End If
                    If 入力WK(24, i) = 25 Then
                        buf += dlm + "H099I = " + CStr(Val(入力WK(10, i))) : dlm = ","
                    End If
                    If 入力WK(24, i) = 25 Then
                        buf += dlm + "H100I = " + CStr(Val(入力WK(11, i))) : dlm = ","
                    End If
                    ' This is added to the statement whatever the item number, but the statement
                    ' runs only for item 25. The lookup still runs for each matching row, and its
                    ' result is placed between quotes exactly as returned.
                    buf += dlm + "省令8条 = '" + ワーク参照2("CONTL", "算定省令", "NENDO=" + wk + " AND TCD=" + 都道府県番号 + " AND HCD=" + 保険者番号, 0) + "'" : dlm = ","

                    buf += " WHERE "
                    buf += "年度 = '" + 年度 + "'"
                    buf += " AND 都道府県番号 = " + 入力WK(22, i)
                    buf += " AND 保険者番号 = " + 入力WK(23, i)
                    ' Without this guard, items other than 25 would run an UPDATE that sets 省令8条
                    ' alone.
                    If 入力WK(24, i) = 25 Then
                        rtn = DBC.ExecuteSql5(buf)
                    End If

                    dlm = ""
                    buf = ""
                    buf += "UPDATE 様式21HF42N"
                    buf += "   SET "
                    ' Items 26, 28 and 29 share this table. Items 26 and 29 carry only columns 3,
                    ' 6 and 9, while 28 carries columns 2 through 11.
                    If 入力WK(24, i) = 26 Then
                        buf += dlm + "H112I = " + CStr(Val(入力WK(3, i))) : dlm = ","
                    End If
                    If 入力WK(24, i) = 26 Then
                        buf += dlm + "H115I = " + CStr(Val(入力WK(6, i))) : dlm = ","
                    End If
                    If 入力WK(24, i) = 26 Then
                        buf += dlm + "H118I = " + CStr(Val(入力WK(9, i))) : dlm = ","
                    End If
                    If 入力WK(24, i) = 28 Then
                        buf += dlm + "H131I = " + CStr(Val(入力WK(2, i))) : dlm = ","
                    End If
                    If 入力WK(24, i) = 28 Then
                        buf += dlm + "H132I = " + CStr(Val(入力WK(3, i))) : dlm = ","
                    End If
                    If 入力WK(24, i) = 28 Then
                        buf += dlm + "H133I = " + CStr(Val(入力WK(4, i))) : dlm = ","
                    End If
                    If 入力WK(24, i) = 28 Then
                        buf += dlm + "H134I = " + CStr(Val(入力WK(5, i))) : dlm = ","
                    End If
                    If 入力WK(24, i) = 28 Then
                        buf += dlm + "H135I = " + CStr(Val(入力WK(6, i))) : dlm = ","
                    End If
                    If 入力WK(24, i) = 28 Then
                        buf += dlm + "H136I = " + CStr(Val(入力WK(7, i))) : dlm = ","
                    End If
                    If 入力WK(24, i) = 28 Then
                        buf += dlm + "H137I = " + CStr(Val(入力WK(8, i))) : dlm = ","
                    End If
                    If 入力WK(24, i) = 28 Then
                        buf += dlm + "H138I = " + CStr(Val(入力WK(9, i))) : dlm = ","
                    End If
                    If 入力WK(24, i) = 28 Then
                        buf += dlm + "H139I = " + CStr(Val(入力WK(10, i))) : dlm = ","
                    End If
                    If 入力WK(24, i) = 28 Then
                        buf += dlm + "H140I = " + CStr(Val(入力WK(11, i))) : dlm = ","
                    End If
                    If 入力WK(24, i) = 29 Then
                        buf += dlm + "H152I = " + CStr(Val(入力WK(3, i))) : dlm = ","
                    End If
                    If 入力WK(24, i) = 29 Then
                        buf += dlm + "H155I = " + CStr(Val(入力WK(6, i))) : dlm = ","
                    End If
                    If 入力WK(24, i) = 29 Then
                        buf += dlm + "H158I = " + CStr(Val(入力WK(9, i))) : dlm = ","
                    End If

                    buf += " WHERE "
                    buf += "年度 = '" + 年度 + "'"
                    buf += " AND 都道府県番号 = " + 入力WK(22, i)
                    buf += " AND 保険者番号 = " + 入力WK(23, i)
                    ' An item not listed here but tested above would be skipped, and a listed item
                    ' with no SET condition would send an UPDATE with nothing after SET.
                    If 入力WK(24, i) = 26 Or 入力WK(24, i) = 28 Or 入力WK(24, i) = 29 Then
                        rtn = DBC.ExecuteSql5(buf)
                    End If

                    dlm = ""
                    buf = ""
                    buf += "UPDATE 様式21HF43N"
                    buf += "   SET "
                    ' Items 27 and 30 share the third table, and each writes columns 3, 6 and 9
                    ' into three of its columns.
                    If 入力WK(24, i) = 27 Then
                        buf += dlm + "H172I = " + CStr(Val(入力WK(3, i))) : dlm = ","
                    End If
                    If 入力WK(24, i) = 27 Then
                        buf += dlm + "H175I = " + CStr(Val(入力WK(6, i))) : dlm = ","
                    End If
                    If 入力WK(24, i) = 27 Then
                        buf += dlm + "H178I = " + CStr(Val(入力WK(9, i))) : dlm = ","
                    End If
                    If 入力WK(24, i) = 30 Then
                        buf += dlm + "H192I = " + CStr(Val(入力WK(3, i))) : dlm = ","
                    End If
                    If 入力WK(24, i) = 30 Then
                        buf += dlm + "H195I = " + CStr(Val(入力WK(6, i))) : dlm = ","
                    End If
                    If 入力WK(24, i) = 30 Then
                        buf += dlm + "H198I = " + CStr(Val(入力WK(9, i))) : dlm = ","
                    End If

                    buf += " WHERE "
                    buf += "年度 = '" + 年度 + "'"
                    buf += " AND 都道府県番号 = " + 入力WK(22, i)
                    buf += " AND 保険者番号 = " + 入力WK(23, i)
                    If 入力WK(24, i) = 27 Or 入力WK(24, i) = 30 Then
                        rtn = DBC.ExecuteSql5(buf)
                    End If

                End If
            Next
        Catch ex As Exception
            ' Keeps the first exception as inner and puts the method name in front of its message.
            Throw New Exception("基FD021F4続入2 " + ex.Message, ex)
        End Try

        Return True
    End Function
#End Region
#Region " 基金 CONTL 削 "
    ''' <summary>
    ''' Deletes the 様式21HF4N row for each CONTL entry that has 1 in column 106 and 0 in column 19.
    ''' Rows in 様式21HF42N and 様式21HF43N are left as they are.
    ''' </summary>
    Public Function 基FD021F4続削() As Boolean
        基FD021F4続削 = False

        Try

            Dim buf As String = ""
            Dim rtn As Integer
            For i = 0 To CONTL.GetLength(1) - 1
                ' CONTL is scanned along its second dimension until the first entry with an empty
                ' column 0.
                If CONTL(0, i) = "" Then Exit For

                If CONTL(106, i) = 1 And CONTL(19, i) = 0 Then

                    Dim 年度 As String
                    Dim wk As String
                    ' The eight-digit year goes through DateTime.Parse, which throws on text that
                    ' is not a valid date such as "20230231". The result is stored back in a
                    ' String, so the year in the WHERE clause follows the current culture's
                    ' Date-to-String conversion rather than the slash form built here.
                    wk = CONTL(1, i)
                    wk = wk.Substring(0, 4) + "/" + wk.Substring(4, 2) + "/" + wk.Substring(6, 2)
                    年度 = DateTime.Parse(wk)

                    buf = ""
                    buf += "DELETE FROM 様式21HF4N"
                    buf += " WHERE "
                    buf += "年度 = '" + 年度 + "'"
                    buf += " AND 都道府県番号 = " + CONTL(2, i)
                    buf += " AND 保険者番号 = " + CONTL(3, i)
                    rtn = DBC.ExecuteSql5(buf)

                End If
            Next

            Return True
        Catch ex As Exception
            Throw New Exception("基FD021F4続削 " + ex.Message, ex)
        End Try
    End Function
#End Region
#Region " 基金 CONTL 前 "
    ''' <summary>
    ''' Adds an empty 様式21HF4N row for each CONTL entry of the given prefecture that has 1 in both
    ''' column 106 and column 19. This gives the UPDATEs of 基FD021F4続入1 and 基FD021F4続入2 a row to
    ''' change, since an UPDATE that matches no row changes nothing.
    ''' </summary>
    Public Function 基FD021F4続前(ByVal gﾈﾝﾄﾞ As String, ByVal gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean
        基FD021F4続前 = False

        Try

            Dim buf As String = ""
            Dim rtn As Integer
            For i As Integer = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, i) = "" Then Exit For
                ' The prefecture argument is padded to two digits before it is compared with
                ' column 2, so an argument of "7" is compared as "07". Column 3 must parse as a
                ' Decimal. Because And does not short-circuit, Decimal.Parse and the Exist call
                ' run for every entry, including entries for other prefectures.
                If CONTL(2, i) = Val(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString("00") And Exist(2, Decimal.Parse(CONTL(3, i)), "様式21HF4N", "保険者番号", "年度 = '" + gﾈﾝﾄﾞ + "' AND 都道府県番号 = " + CONTL(2, i)) And CONTL(106, i) = 1 And CONTL(19, i) = 1 Then

                    buf = ""
                    buf += "Insert Into 様式21HF4N"
                    buf += "  ("
                    buf += "年度"
                    buf += ",都道府県番号"
                    buf += ",保険者番号"
                    buf += ",H01001"
                    buf += ",H01002"
                    buf += ",H01003"
                    buf += ",H01004"
                    buf += ",H01005"
                    buf += ",H01006"
                    buf += ",H01007"
                    buf += ",H01008"
                    buf += ",H01009"
                    buf += ",省令8条"
                    buf += ") Values  ("
                    ' A blank year is inserted as null; otherwise the year text goes in quoted as
                    ' given.
                    buf += If(gﾈﾝﾄﾞ.Trim = "", "null", "'" + gﾈﾝﾄﾞ + "'")
                    buf += "," + CONTL(2, i)
                    buf += "," + CONTL(3, i)
                    ' Ten empty strings fill H01001–H01009 and 省令8条 in the order listed, so the
                    ' column and value lists must keep the same length. H01001–H01009 are the
                    ' names 基FD021F4続入1 builds from H010 with gINDX 1 to 9.
                    buf += ",''"
                    buf += ",''"
                    buf += ",''"
                    buf += ",''"
                    buf += ",''"
                    buf += ",''"
                    buf += ",''"
                    buf += ",''"
                    buf += ",''"
                    buf += ",''"
                    buf += ")"
                    rtn = DBC.ExecuteSql5(buf)

                End If
            Next

            ' Returns True once all entries are processed; any failure throws instead of returning
            ' False.
            Return True
        Catch ex As Exception
            Throw New Exception("基FD021F4続前 " + ex.Message, ex)
        End Try
    End Function
#End Region
End Class
