Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports System.Math
Imports CHKBASE.cBASE
Imports CHKIB.cIB
Imports Microsoft.SqlServer

Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Writes entered counts back into the three form tables. Each row of 入力WK runs along its
    ''' second dimension. Column 21 holds the year as eight digits, 22 the prefecture, 23 the
    ''' insurer, 24 a kind from 25 to 30 and 25 a form code. Kind 25 updates 様式24HF04N, kinds 26, 28
    ''' and 29 update 様式24HF042N, and kinds 27 and 30 update 様式24HF043N. An UPDATE changes only rows
    ''' that already exist, so the rows inserted by the 続前 methods must already be there.
    ''' </summary>
    Public Function 基FD024F4続入2() As Boolean

        基FD024F4続入2 = False

        Try

            ' With no input array there is nothing to write, and this is the only path that
            ' returns False. Every other path ends at True or throws.
            If 入力WK Is Nothing Then
                Return False
            End If

            Dim strSQL As String = ""
            ' Rows are scanned in order until the first one whose column 0 is Nothing or empty.
            ' Rows after that gap are never looked at.
            For pRow As Integer = 0 To 入力WK.GetLength(1) - 1

                If 入力WK(0, pRow) Is Nothing OrElse 入力WK(0, pRow) = "" Then
                    Exit For
                End If

                Dim intNENDO As String = 入力WK(21, pRow)
                ' The eight-digit year is re-punctuated as text, so yyyymmdd becomes yyyy/mm/dd
                ' without any date parsing. A value shorter than eight characters makes Substring
                ' throw, and the Catch rethrows it with the method name.
                Dim dtNENDO As String = intNENDO.Substring(0, 4) & "/" & intNENDO.Substring(4, 2) & "/" & intNENDO.Substring(6, 2)
                Dim intTDC As String = 入力WK(22, pRow)
                Dim intHSC As String = 入力WK(23, pRow)

                ' A row is written only when the form code is 4F8, the kind is 25 to 30, and a
                ' ワーク参照2 lookup on CONTL for the same year, prefecture and insurer returns 1. And
                ' does not short-circuit, so the lookup runs for every non-empty row, even when
                ' the code or kind has already failed.
                If 入力WK(25, pRow) = "4F8" And (入力WK(24, pRow) = 25 Or 入力WK(24, pRow) = 26 Or 入力WK(24, pRow) = 27 Or 入力WK(24, pRow) = 28 Or 入力WK(24, pRow) = 29 Or 入力WK(24, pRow) = 30) And ワーク参照2("CONTL", "SEL", "NENDO = " & 入力WK(21, pRow) & " AND TCD = " & 入力WK(22, pRow) & " AND HCD = " & 入力WK(23, pRow), 0) = 1 Then

                    Dim strCMM As String = ""

                    ' strCMM is empty until the first assignment is added and holds a comma
                    ' afterwards, so the SET list never starts with a comma.
                    strCMM = ""
                    strSQL = ""
                    strSQL = strSQL & "UPDATE 様式24HF04N"
                    strSQL = strSQL & "   SET "
                    ' For kind 25, input columns 2 to 14 go in order to the thirteen columns H091I
                    ' through H100I. Other kinds add nothing to this statement here.
                    If 入力WK(24, pRow) = 25 Then
                        strSQL = strSQL & strCMM & "H091I = " & 数値項目値(入力WK(2, pRow))
                        strCMM = ","
                    End If
                    If 入力WK(24, pRow) = 25 Then
                        strSQL = strSQL & strCMM & "H211I = " & 数値項目値(入力WK(3, pRow))
                        strCMM = ","
                    End If
                    If 入力WK(24, pRow) = 25 Then
                        strSQL = strSQL & strCMM & "H092I = " & 数値項目値(入力WK(4, pRow))
                        strCMM = ","
                    End If
                    If 入力WK(24, pRow) = 25 Then
                        strSQL = strSQL & strCMM & "H093I = " & 数値項目値(入力WK(5, pRow))
                        strCMM = ","
                    End If
                    If 入力WK(24, pRow) = 25 Then
                        strSQL = strSQL & strCMM & "H094I = " & 数値項目値(入力WK(6, pRow))
                        strCMM = ","
                    End If
                    If 入力WK(24, pRow) = 25 Then
                        strSQL = strSQL & strCMM & "H212I = " & 数値項目値(入力WK(7, pRow))
                        strCMM = ","
                    End If
                    If 入力WK(24, pRow) = 25 Then
                        strSQL = strSQL & strCMM & "H095I = " & 数値項目値(入力WK(8, pRow))
                        strCMM = ","
                    End If
                    If 入力WK(24, pRow) = 25 Then
                        strSQL = strSQL & strCMM & "H096I = " & 数値項目値(入力WK(9, pRow))
                        strCMM = ","
                    End If
                    If 入力WK(24, pRow) = 25 Then
                        strSQL = strSQL & strCMM & "H097I = " & 数値項目値(入力WK(10, pRow))
                        strCMM = ","
                    End If
                    If 入力WK(24, pRow) = 25 Then
                        strSQL = strSQL & strCMM & "H213I = " & 数値項目値(入力WK(11, pRow))
                        strCMM = ","
                    End If
                    If 入力WK(24, pRow) = 25 Then
                        strSQL = strSQL & strCMM & "H098I = " & 数値項目値(入力WK(12, pRow))
                        strCMM = ","
                    End If
                    If 入力WK(24, pRow) = 25 Then
                        strSQL = strSQL & strCMM & "H099I = " & 数値項目値(入力WK(13, pRow))
                        strCMM = ","
                    End If
                    If 入力WK(24, pRow) = 25 Then
                        strSQL = strSQL & strCMM & "H100I = " & 数値項目値(入力WK(14, pRow))
                        strCMM = ","
                    End If

                    ' 省令8条 is appended for every kind. Its value is taken from the 算定省令 field of
                    ' CONTL for this year, prefecture and insurer, and it is quoted as text.
                    strSQL = strSQL & strCMM & "省令8条 = " & "'" & ワーク参照2("CONTL", "算定省令", "NENDO=" & intNENDO & " AND TCD=" & intTDC & " AND HCD=" & intHSC, 0) & "'"
                    strCMM = ","
                    ' All three UPDATEs use the same key: the re-punctuated year plus the
                    ' prefecture and insurer from columns 22 and 23. Each statement can therefore
                    ' touch only this insurer's row in its table.
                    strSQL = strSQL & " WHERE "
                    strSQL = strSQL & "年度 = '" & dtNENDO & "'"
                    strSQL = strSQL & " AND 都道府県番号 = " & 数値項目値(入力WK(22, pRow))
                    strSQL = strSQL & " AND 保険者番号 = " & 数値項目値(入力WK(23, pRow))

                    ' The statement is built for every qualifying kind but sent only for kind 25,
                    ' so the 様式24HF04N row changes only for that kind.
                    If 入力WK(24, pRow) = 25 Then
                        Dim intCNT As Integer = DBC.ExecuteSql5(strSQL)
                    End If

                    ' strCMM and strSQL are reset so the second statement starts its SET list
                    ' fresh.
                    strCMM = ""
                    strSQL = ""
                    strSQL = strSQL & "UPDATE 様式24HF042N"
                    strSQL = strSQL & "   SET "
                    ' Kinds 26 and 29 carry only input columns 4, 8 and 12. Kind 26 maps them to
                    ' H112I, H115I and H118I, and kind 29 to H152I, H155I and H158I.
                    If 入力WK(24, pRow) = 26 Then
                        strSQL = strSQL & strCMM & "H112I = " & 数値項目値(入力WK(4, pRow))
                        strCMM = ","
                    End If
                    If 入力WK(24, pRow) = 26 Then
                        strSQL = strSQL & strCMM & "H115I = " & 数値項目値(入力WK(8, pRow))
                        strCMM = ","
                    End If
                    If 入力WK(24, pRow) = 26 Then
                        strSQL = strSQL & strCMM & "H118I = " & 数値項目値(入力WK(12, pRow))
                        strCMM = ","
                    End If
                    ' Kind 28 maps input columns 2 to 14 onto H131I through H140I. The H22xI
                    ' columns sit in the same positions that the H21xI columns take for kind 25.
                    If 入力WK(24, pRow) = 28 Then
                        strSQL = strSQL & strCMM & "H131I = " & 数値項目値(入力WK(2, pRow))
                        strCMM = ","
                    End If
                    If 入力WK(24, pRow) = 28 Then
                        strSQL = strSQL & strCMM & "H221I = " & 数値項目値(入力WK(3, pRow))
                        strCMM = ","
                    End If
                    If 入力WK(24, pRow) = 28 Then
                        strSQL = strSQL & strCMM & "H132I = " & 数値項目値(入力WK(4, pRow))
                        strCMM = ","
                    End If
                    If 入力WK(24, pRow) = 28 Then
                        strSQL = strSQL & strCMM & "H133I = " & 数値項目値(入力WK(5, pRow))
                        strCMM = ","
                    End If
                    If 入力WK(24, pRow) = 28 Then
                        strSQL = strSQL & strCMM & "H134I = " & 数値項目値(入力WK(6, pRow))
                        strCMM = ","
                    End If
                    If 入力WK(24, pRow) = 28 Then
                        strSQL = strSQL & strCMM & "H222I = " & 数値項目値(入力WK(7, pRow))
                        strCMM = ","
                    End If
                    If 入力WK(24, pRow) = 28 Then
                        strSQL = strSQL & strCMM & "H135I = " & 数値項目値(入力WK(8, pRow))
                        strCMM = ","
                    End If
                    If 入力WK(24, pRow) = 28 Then
                        strSQL = strSQL & strCMM & "H136I = " & 数値項目値(入力WK(9, pRow))
                        strCMM = ","
                    End If
                    If 入力WK(24, pRow) = 28 Then
                        strSQL = strSQL & strCMM & "H137I = " & 数値項目値(入力WK(10, pRow))
                        strCMM = ","
                    End If
                    If 入力WK(24, pRow) = 28 Then
                        strSQL = strSQL & strCMM & "H223I = " & 数値項目値(入力WK(11, pRow))
                        strCMM = ","
                    End If
                    If 入力WK(24, pRow) = 28 Then
                        strSQL = strSQL & strCMM & "H138I = " & 数値項目値(入力WK(12, pRow))
                        strCMM = ","
                    End If
                    If 入力WK(24, pRow) = 28 Then
                        strSQL = strSQL & strCMM & "H139I = " & 数値項目値(入力WK(13, pRow))
                        strCMM = ","
                    End If
                    If 入力WK(24, pRow) = 28 Then
                        strSQL = strSQL & strCMM & "H140I = " & 数値項目値(入力WK(14, pRow))
                        strCMM = ","
                    End If
                    If 入力WK(24, pRow) = 29 Then
                        strSQL = strSQL & strCMM & "H152I = " & 数値項目値(入力WK(4, pRow))
                        strCMM = ","
                    End If
                    If 入力WK(24, pRow) = 29 Then
                        strSQL = strSQL & strCMM & "H155I = " & 数値項目値(入力WK(8, pRow))
                        strCMM = ","
                    End If
                    If 入力WK(24, pRow) = 29 Then
                        strSQL = strSQL & strCMM & "H158I = " & 数値項目値(入力WK(12, pRow))
                        strCMM = ","
                    End If
                    strSQL = strSQL & " WHERE "
                    strSQL = strSQL & "年度 = '" & dtNENDO & "'"
                    strSQL = strSQL & " AND 都道府県番号 = " & 数値項目値(入力WK(22, pRow))
                    strSQL = strSQL & " AND 保険者番号 = " & 数値項目値(入力WK(23, pRow))

                    ' Only the kinds that added a SET item send this statement. For other kinds it
                    ' is built and then dropped.
                    If 入力WK(24, pRow) = 26 Or 入力WK(24, pRow) = 28 Or 入力WK(24, pRow) = 29 Then
                        Dim intCNT As Integer = DBC.ExecuteSql5(strSQL)
                    End If

                    strCMM = ""
                    strSQL = ""
                    strSQL = strSQL & "UPDATE 様式24HF043N"
                    strSQL = strSQL & "   SET "
                    ' 様式24HF043N takes input columns 4, 8 and 12. Kind 27 writes them as H172I,
                    ' H175I and H178I, and kind 30 as H192I, H195I and H198I.
                    If 入力WK(24, pRow) = 27 Then
                        strSQL = strSQL & strCMM & "H172I = " & 数値項目値(入力WK(4, pRow))
                        strCMM = ","
                    End If
                    If 入力WK(24, pRow) = 27 Then
                        strSQL = strSQL & strCMM & "H175I = " & 数値項目値(入力WK(8, pRow))
                        strCMM = ","
                    End If
                    If 入力WK(24, pRow) = 27 Then
                        strSQL = strSQL & strCMM & "H178I = " & 数値項目値(入力WK(12, pRow))
                        strCMM = ","
                    End If
                    If 入力WK(24, pRow) = 30 Then
                        strSQL = strSQL & strCMM & "H192I = " & 数値項目値(入力WK(4, pRow))
                        strCMM = ","
                    End If
                    If 入力WK(24, pRow) = 30 Then
                        strSQL = strSQL & strCMM & "H195I = " & 数値項目値(入力WK(8, pRow))
                        strCMM = ","
                    End If
                    If 入力WK(24, pRow) = 30 Then
                        strSQL = strSQL & strCMM & "H198I = " & 数値項目値(入力WK(12, pRow))
                        strCMM = ","
                    End If
                    strSQL = strSQL & " WHERE "
                    strSQL = strSQL & "年度 = '" & dtNENDO & "'"
                    strSQL = strSQL & " AND 都道府県番号 = " & 数値項目値(入力WK(22, pRow))
                    strSQL = strSQL & " AND 保険者番号 = " & 数値項目値(入力WK(23, pRow))

                    ' As above, the statement is sent only for the two kinds that fill its SET
                    ' list.
                    If 入力WK(24, pRow) = 27 Or 入力WK(24, pRow) = 30 Then
                        Dim intCNT As Integer = DBC.ExecuteSql5(strSQL)
                    End If


                End If

            Next

        Catch ex As Exception
            ' Any failure, including a conversion or database error, is rethrown with the method
            ' name prefixed and the original kept as InnerException. Statements already sent for
            ' earlier rows are not reversed by this method.
            Throw New Exception("基FD024F4続入2 " & ex.Message, ex)
        End Try

        ' Reached when the loop ends normally, whether or not any row qualified.
        Return True

    End Function

    ''' <summary>
    ''' Deletes the 様式24HF04N row for each CONTL entry with column 106 = 1 and column 47 = 0. The 続前
    ''' methods insert only where column 47 is 1, so in one pass an entry is either cleared here or
    ''' created there, never both.
    ''' </summary>
    Public Function 基FD024F4続削() As Boolean

        基FD024F4続削 = False

        Try

            Dim strSQL As String = ""
            ' CONTL is scanned along its second dimension until the first entry with an empty
            ' column 0.
            For pRow As Integer = 0 To CONTL.GetLength(1) - 1

                If CONTL(0, pRow) = "" Then
                    Exit For
                End If

                If CONTL(106, pRow) = 1 And CONTL(47, pRow) = 0 Then

                    ' DateTime.Parse checks that the eight-digit year in column 1 is a real date
                    ' and throws if it is not. Assigning the result to a String formats it again
                    ' through VB's implicit conversion, which follows the current culture. The
                    ' WHERE literal therefore matches the stored year only when that format agrees
                    ' with it.
                    Dim dtNENDO As String = DateTime.Parse(CONTL(1, pRow).Substring(0, 4) & "/" & CONTL(1, pRow).Substring(4, 2) & "/" & CONTL(1, pRow).Substring(6, 2))

                    strSQL = ""
                    strSQL = strSQL & "DELETE FROM 様式24HF04N"
                    strSQL = strSQL & " WHERE "
                    strSQL = strSQL & "年度 = '" & dtNENDO & "'"
                    ' The prefecture and insurer numbers from CONTL are written into the SQL
                    ' unquoted, as numbers.
                    strSQL = strSQL & " AND 都道府県番号 = " & CONTL(2, pRow)
                    strSQL = strSQL & " AND 保険者番号 = " & CONTL(3, pRow)

                    Dim intCNT As Integer = DBC.ExecuteSql5(strSQL)

                End If

            Next

            ' Returns True after the full scan. Errors are thrown rather than returned.
            Return True

        Catch ex As Exception
            Throw New Exception("基FD024F4続削 " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Creates a key-only 様式24HF04N row for each CONTL entry in the given prefecture that has
    ''' column 106 = 1 and column 47 = 1 and passes the Exist check on this year and prefecture. The
    ''' new row holds empty text in H01001 to H01004 and 省令8条, which gives 基FD024F4続入2 a row to
    ''' update.
    ''' </summary>
    Public Function 基FD024F4続前(ByVal gﾈﾝﾄﾞ As String, ByVal gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String
                                ) As Boolean

        基FD024F4続前 = False

        Try

            Dim strSQL As String = ""
            For pRow As Integer = 0 To CONTL.GetLength(1) - 1

                If CONTL(0, pRow) = "" Then
                    Exit For
                End If

                ' The prefecture parameter goes through Val and is padded to two digits, so "1"
                ' and "01" both become "01", and CONTL column 2 must hold that two-digit form to
                ' match. And does not short-circuit, so Decimal.Parse and Exist run for every
                ' non-empty entry. A non-numeric insurer number in column 3 therefore throws even
                ' for entries from other prefectures.
                If CONTL(2, pRow) = Val(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString("00") And
                        Exist(2, Decimal.Parse(CONTL(3, pRow)), "様式24HF04N", "保険者番号", "年度 = '" & gﾈﾝﾄﾞ & "' AND 都道府県番号 = " & CONTL(2, pRow)) _
                        And CONTL(106, pRow) = 1 And CONTL(47, pRow) = 1 Then

                    strSQL = ""
                    strSQL = strSQL & "Insert Into 様式24HF04N"
                    strSQL = strSQL & "  ("
                    strSQL = strSQL & "年度"
                    strSQL = strSQL & ",都道府県番号"
                    strSQL = strSQL & ",保険者番号"
                    strSQL = strSQL & ",H01001"
                    strSQL = strSQL & ",H01002"
                    strSQL = strSQL & ",H01003"
                    strSQL = strSQL & ",H01004"
                    strSQL = strSQL & ",省令8条"
                    strSQL = strSQL & ") Values  ("
                    ' A year that is blank after trimming is stored as SQL null. Otherwise the
                    ' year is inserted as given.
                    strSQL = strSQL & If(gﾈﾝﾄﾞ.Trim = "", "null", "'" & gﾈﾝﾄﾞ & "'")
                    strSQL = strSQL & "," & CONTL(2, pRow)
                    strSQL = strSQL & "," & CONTL(3, pRow)
                    ' H01001 to H01004 and 省令8条 start as empty text. 基FD024F4続国 writes the first
                    ' four of these as empty, unquoted fields.
                    strSQL = strSQL & ",''"
                    strSQL = strSQL & ",''"
                    strSQL = strSQL & ",''"
                    strSQL = strSQL & ",''"
                    strSQL = strSQL & ",''"
                    strSQL = strSQL & ")"

                    ' One INSERT is sent for each qualifying entry, each as a separate statement.
                    Dim intCNT As Integer = DBC.ExecuteSql5(strSQL)

                End If

            Next

            Return True

        Catch ex As Exception
            Throw New Exception("基FD024F4続前 " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Performs the same deletion as 基FD024F4続削, on 様式24HF042N and with the same flag test.
    ''' </summary>
    Public Function 基FD024F42続削() As Boolean

        基FD024F42続削 = False

        Try

            Dim strSQL As String = ""
            For pRow As Integer = 0 To CONTL.GetLength(1) - 1

                If CONTL(0, pRow) = "" Then
                    Exit For
                End If

                If CONTL(106, pRow) = 1 And CONTL(47, pRow) = 0 Then

                    ' The year is parsed and re-formatted exactly as in 基FD024F4続削, so all three
                    ' delete methods build the same WHERE literal for a given entry.
                    Dim dtNENDO As String = DateTime.Parse(CONTL(1, pRow).Substring(0, 4) & "/" & CONTL(1, pRow).Substring(4, 2) & "/" & CONTL(1, pRow).Substring(6, 2))

                    strSQL = ""
                    strSQL = strSQL & "DELETE FROM 様式24HF042N"
                    strSQL = strSQL & " WHERE "
                    strSQL = strSQL & "年度 = '" & dtNENDO & "'"
                    strSQL = strSQL & " AND 都道府県番号 = " & CONTL(2, pRow)
                    strSQL = strSQL & " AND 保険者番号 = " & CONTL(3, pRow)

                    Dim intCNT As Integer = DBC.ExecuteSql5(strSQL)

                End If

            Next

            Return True

        Catch ex As Exception
            Throw New Exception("基FD024F42続削 " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Inserts key-only rows into 様式24HF042N, selecting entries the same way as 基FD024F4続前. Columns
    ''' other than the key are not named in the INSERT. 基FD024F4続国 inner-joins 様式24HF04N, 様式24HF042N
    ''' and 様式24HF043N, so an insurer is exported only when all three 続前 methods have created its
    ''' row.
    ''' </summary>
    Public Function 基FD024F42続前(ByVal gﾈﾝﾄﾞ As String, ByVal gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String
                                  ) As Boolean

        基FD024F42続前 = False

        Try

            Dim strSQL As String = ""
            For pRow As Integer = 0 To CONTL.GetLength(1) - 1

                If CONTL(0, pRow) = "" Then
                    Exit For
                End If

                ' Applies the same prefecture, Exist and flag test as 基FD024F4続前, but Exist is
                ' checked against 様式24HF042N.
                If CONTL(2, pRow) = Val(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString("00") And
                        Exist(2, Decimal.Parse(CONTL(3, pRow)), "様式24HF042N", "保険者番号", "年度 = '" & gﾈﾝﾄﾞ & "' AND 都道府県番号 = " & CONTL(2, pRow)) _
                        And CONTL(106, pRow) = 1 And CONTL(47, pRow) = 1 Then

                    strSQL = ""
                    strSQL = strSQL & "Insert Into 様式24HF042N"
                    strSQL = strSQL & "  ("
                    strSQL = strSQL & "年度"
                    strSQL = strSQL & ",都道府県番号"
                    strSQL = strSQL & ",保険者番号"
                    strSQL = strSQL & ") Values  ("
                    ' The year is handled as in 基FD024F4続前: null when blank, otherwise quoted as
                    ' given.
                    strSQL = strSQL & If(gﾈﾝﾄﾞ.Trim = "", "null", "'" & gﾈﾝﾄﾞ & "'")
                    strSQL = strSQL & "," & CONTL(2, pRow)
                    strSQL = strSQL & "," & CONTL(3, pRow)
                    strSQL = strSQL & ")"

                    Dim intCNT As Integer = DBC.ExecuteSql5(strSQL)

                End If

            Next

            Return True

        Catch ex As Exception
            Throw New Exception("基FD024F42続前 " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Performs the same deletion as 基FD024F4続削, on 様式24HF043N.
    ''' </summary>
    Public Function 基FD024F43続削() As Boolean

        基FD024F43続削 = False

        Try

            Dim strSQL As String = ""
            For pRow As Integer = 0 To CONTL.GetLength(1) - 1

                If CONTL(0, pRow) = "" Then
                    Exit For
                End If

                If CONTL(106, pRow) = 1 And CONTL(47, pRow) = 0 Then

                    Dim dtNENDO As String = DateTime.Parse(CONTL(1, pRow).Substring(0, 4) & "/" & CONTL(1, pRow).Substring(4, 2) & "/" & CONTL(1, pRow).Substring(6, 2))

                    strSQL = ""
                    strSQL = strSQL & "DELETE FROM 様式24HF043N"
                    strSQL = strSQL & " WHERE "
                    strSQL = strSQL & "年度 = '" & dtNENDO & "'"
                    strSQL = strSQL & " AND 都道府県番号 = " & CONTL(2, pRow)
                    strSQL = strSQL & " AND 保険者番号 = " & CONTL(3, pRow)

                    Dim intCNT As Integer = DBC.ExecuteSql5(strSQL)

                End If

            Next

            Return True

        Catch ex As Exception
            Throw New Exception("基FD024F43続削 " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Inserts key-only rows into 様式24HF043N, in the same way as 基FD024F42続前.
    ''' </summary>
    Public Function 基FD024F43続前(ByVal gﾈﾝﾄﾞ As String, ByVal gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String
                                  ) As Boolean

        基FD024F43続前 = False

        Try

            Dim strSQL As String = ""
            For pRow As Integer = 0 To CONTL.GetLength(1) - 1

                If CONTL(0, pRow) = "" Then
                    Exit For
                End If

                ' Exist is checked against 様式24HF043N, so each table's insert is decided on its
                ' own, and one table can gain a row while another does not.
                If CONTL(2, pRow) = Val(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString("00") And
                        Exist(2, Decimal.Parse(CONTL(3, pRow)), "様式24HF043N", "保険者番号", "年度 = '" & gﾈﾝﾄﾞ & "' AND 都道府県番号 = " & CONTL(2, pRow)) _
                        And CONTL(106, pRow) = 1 And CONTL(47, pRow) = 1 Then

                    strSQL = ""
                    strSQL = strSQL & "Insert Into 様式24HF043N"
                    strSQL = strSQL & "  ("
                    strSQL = strSQL & "年度"
                    strSQL = strSQL & ",都道府県番号"
                    strSQL = strSQL & ",保険者番号"
                    strSQL = strSQL & ") Values  ("
                    strSQL = strSQL & If(gﾈﾝﾄﾞ.Trim = "", "null", "'" & gﾈﾝﾄﾞ & "'")
                    strSQL = strSQL & "," & CONTL(2, pRow)
                    strSQL = strSQL & "," & CONTL(3, pRow)
                    strSQL = strSQL & ")"

                    Dim intCNT As Integer = DBC.ExecuteSql5(strSQL)

                End If

            Next

            Return True

        Catch ex As Exception
            Throw New Exception("基FD024F43続前 " & ex.Message, ex)
        End Try

    End Function

End Class
