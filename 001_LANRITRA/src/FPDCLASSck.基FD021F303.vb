' Exports rows of table 様式21HF32 for one year, prefecture and insurer as comma-separated lines
' appended to a code page 932 (Japanese Shift-JIS) text file, and adds or removes key-only rows in
' 様式21HF32 and 様式21HF32N according to the shared CONTL array. The three export functions share the
' field OUTCNT: each resets it, counts its own written lines, and in Finally either deletes a
' still-empty output file or adds the count to CHKCNT. The maintenance functions walk CONTL
' entries (second index) until one has an empty field 0, and pick entries by the flags in fields
' 106, 14 and 18. Errors are rethrown with the function name prefixed.
Imports System.Data.SqlClient
Imports System.Data.Odbc

Imports CHKIB.common
Imports CHKIB.ErrorCls
Imports System.IO.IsolatedStorage
Imports System.IO
Imports System.Text

Partial Public Class FPDCLASSck
    ''' <summary>
    ''' Writes one line per matching row: a quoted key of "1F3", two-digit row number, two-digit
    ''' year, two-digit prefecture and three-digit insurer, then a literal 0 and four H columns
    ''' chosen by pINDX. Returns True unless an exception escapes.
    ''' </summary>
    Public Function 基FD021F303(ByVal pPATH As String, ByVal pINDX As Integer, ByVal p行 As Integer,
                                 ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        'データ無し時は、ファイルを削除し、正常終了する

        Dim DR As OdbcDataReader = Nothing
        Dim SQL As String = ""
        Dim sWrite As String = ""
        Dim bOPEN As Boolean = False


        SQL = "select "
        SQL &= " tb1.年度 As tb1_年度"
        SQL &= ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL &= ",tb1.保険者番号 As tb1_保険者番号"
        ' pINDX is formatted to two digits and appended to the column prefix, so pINDX 3 selects
        ' H09103, H09803, H09903 and H10003. It must name columns that exist, or the query fails.
        SQL &= ",tb1.H091" & pINDX.ToString("00") & " As tb1_H091"
        SQL &= ",tb1.H098" & pINDX.ToString("00") & " As tb1_H098"
        SQL &= ",tb1.H099" & pINDX.ToString("00") & " As tb1_H099"
        SQL &= ",tb1.H100" & pINDX.ToString("00") & " As tb1_H100"

        SQL &= " from 様式21HF32 As tb1 "
        ' The year is quoted with single quotes doubled. Prefecture and insurer pass through Val,
        ' so only a number reaches the SQL: "12ab" becomes 12 and "abc" becomes 0.
        SQL &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        SQL &= "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)
        SQL &= "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)

        SQL &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD021F303 = False

        Dim enc As Encoding = Encoding.GetEncoding(932)
        ' Append mode (True) adds to any existing file. The writer is opened before Try, so a
        ' failure to open propagates without the Finally cleanup; bOPEN tells Finally whether it
        ' still has to close the writer.
        Dim sw As StreamWriter = New StreamWriter(pPATH, True, enc)
        bOPEN = True
        Try
            ' Reset per call because Finally reads OUTCNT to choose between deleting the file and
            ' adding to CHKCNT.
            OUTCNT = 0

            DR = DBC.ExecuteSql2(SQL)
            If DR.HasRows = True Then
                While DR.Read
                    ' 年度 is converted implicitly to a Date, and only its year is used in the key;
                    ' a value that cannot be converted throws and ends the loop.
                    Dim w_date As Date = DR("tb1_年度")

                    Dim w_年度 As String = DR("tb1_年度")
                    Dim w_市町村No As String = DR("tb1_都道府県番号")
                    ' The OLDHCD of 保険者マスタ is looked up by this HCD; a result of "0" is treated
                    ' like no result, so the row's own insurer number is used instead.
                    Dim w_保険者番号 As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & DR("tb1_保険者番号"))
                    If w_保険者番号 = "0" Then
                        w_保険者番号 = ""
                    End If
                    ' Val keeps only the leading number, and "000" pads it, e.g. an empty OLDHCD
                    ' and insurer 45 give "045".
                    Dim w_保険者番号3 As String = Val((If(w_保険者番号 <> "", w_保険者番号, DR("tb1_保険者番号")))).ToString("000")

                    Dim w_行Ｎｏ As String = p行.ToString("00")

                    sWrite = ""
                    '"1F3" &行Ｎｏ& 年度 & 都道府県番号 & 保険者番号 
                    sWrite &= """1F3" & w_行Ｎｏ & w_date.ToString("yyyy").Substring(2, 2) & Val(DR("tb1_都道府県番号")).ToString("00") & w_保険者番号3 & """"


                    sWrite &= "," & 0
                    sWrite &= "," & DR("tb1_H091")
                    sWrite &= "," & DR("tb1_H098")
                    sWrite &= "," & DR("tb1_H099")
                    sWrite &= "," & DR("tb1_H100")

                    ' CNM_CUT is applied to the whole assembled line before it is written.
                    sw.WriteLine(CNM_CUT(sWrite))
                    OUTCNT += 1
                End While
            End If
            ' Closing here and clearing bOPEN keeps Finally from closing the writer a second time.
            sw.Close()
            bOPEN = False

            'データ無し時は、ファイルを削除し、正常終了する

        Catch ex As System.Exception
            ' The original exception is kept as the inner exception; because of the throw, the
            ' return value is not set to True.
            Throw New System.Exception("基FD021F303 " & ex.Message, ex)
        Finally
            If bOPEN = True Then
                sw.Close()
            End If
            ' This runs on errors too. If no row was written in this call, the file is deleted
            ' only while it is empty, so lines appended to it earlier stay. Otherwise this call's rows are
            ' added to CHKCNT, even when an error stopped the loop partway.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) = True AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT

            End If
            If DR IsNot Nothing Then
                DR.Dispose()
            End If
        End Try

        基FD021F303 = True
        Exit Function
    End Function
    ''' <summary>
    ''' Same flow, key and cleanup as 基FD021F303, but the four value columns are H101, H108, H109
    ''' and H110 with the pINDX suffix.
    ''' </summary>
    Public Function 基FD021F304(ByVal pPATH As String, ByVal pINDX As Integer, ByVal p行 As Integer,
                                 ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        'データ無し時は、ファイルを削除し、正常終了する

        Dim DR As OdbcDataReader = Nothing
        Dim SQL As String = ""
        Dim sWrite As String = ""
        Dim bOPEN As Boolean = False


        SQL = "select "
        SQL &= " tb1.年度 As tb1_年度"
        SQL &= ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL &= ",tb1.保険者番号 As tb1_保険者番号"

        ' For example, pINDX 12 selects H10112, H10812, H10912 and H11012.
        SQL &= ",tb1.H101" & pINDX.ToString("00") & " As tb1_H101"
        SQL &= ",tb1.H108" & pINDX.ToString("00") & " As tb1_H108"
        SQL &= ",tb1.H109" & pINDX.ToString("00") & " As tb1_H109"
        SQL &= ",tb1.H110" & pINDX.ToString("00") & " As tb1_H110"

        SQL &= " from 様式21HF32 As tb1 "
        SQL &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        SQL &= "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)
        SQL &= "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)

        SQL &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD021F304 = False

        Dim enc As Encoding = Encoding.GetEncoding(932)
        Dim sw As StreamWriter = New StreamWriter(pPATH, True, enc)
        bOPEN = True
        Try
            OUTCNT = 0

            DR = DBC.ExecuteSql2(SQL)
            If DR.HasRows = True Then
                While DR.Read
                    Dim w_date As Date = DR("tb1_年度")

                    Dim w_年度 As String = DR("tb1_年度")
                    Dim w_市町村No As String = DR("tb1_都道府県番号")
                    Dim w_保険者番号 As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & DR("tb1_保険者番号"))
                    If w_保険者番号 = "0" Then
                        w_保険者番号 = ""
                    End If
                    ' Same insurer rule: a non-"0" OLDHCD wins; otherwise the row's insurer is
                    ' used, padded to three digits.
                    Dim w_保険者番号3 As String = Val((If(w_保険者番号 <> "", w_保険者番号, DR("tb1_保険者番号")))).ToString("000")

                    Dim w_行Ｎｏ As String = p行.ToString("00")

                    sWrite = ""
                    '"1F3" & 行Ｎｏ & 年度 & 都道府県番号 & 保険者番号 
                    sWrite &= """1F3" & w_行Ｎｏ & w_date.ToString("yyyy").Substring(2, 2) & Val(DR("tb1_都道府県番号")).ToString("00") & w_保険者番号3 & """"

                    sWrite &= "," & 0
                    sWrite &= "," & DR("tb1_H101")
                    sWrite &= "," & DR("tb1_H108")
                    sWrite &= "," & DR("tb1_H109")
                    sWrite &= "," & DR("tb1_H110")

                    sw.WriteLine(CNM_CUT(sWrite))
                    OUTCNT += 1
                End While
            End If
            sw.Close()
            bOPEN = False

            'データ無し時は、ファイルを削除し、正常終了する

        Catch ex As System.Exception
            Throw New System.Exception("基FD021F304 " & ex.Message, ex)
        Finally
            If bOPEN = True Then
                sw.Close()
            End If
            ' And and AndAlso share precedence and group left to right, so FileInfo is only
            ' created after File.Exists has returned True.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) = True AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT

            End If
            If DR IsNot Nothing Then
                DR.Dispose()
            End If
        End Try

        基FD021F304 = True
        Exit Function
    End Function
    ''' <summary>
    ''' Writes one line per matching row with a fixed key prefix "1F317" in place of "1F3" plus a
    ''' row number, and 入力フラグ as the only value field.
    ''' </summary>
    Public Function 基FD021F305(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        'データ無し時は、ファイルを削除し、正常終了する

        Dim DR As OdbcDataReader = Nothing
        Dim SQL As String = ""
        Dim sWrite As String = ""
        Dim bOPEN As Boolean = False

        SQL = "select "
        SQL &= " tb1.年度 As tb1_年度"
        SQL &= ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL &= ",tb1.保険者番号 As tb1_保険者番号"

        SQL &= ",tb1.入力フラグ As tb1_入力フラグ"

        SQL &= " from 様式21HF32 As tb1 "
        SQL &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        SQL &= "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)
        SQL &= "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)

        SQL &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD021F305 = False

        Dim enc As Encoding = Encoding.GetEncoding(932)
        Dim sw As StreamWriter = New StreamWriter(pPATH, True, enc)
        bOPEN = True
        Try
            OUTCNT = 0

            DR = DBC.ExecuteSql2(SQL)
            If DR.HasRows = True Then
                While DR.Read
                    Dim w_date As Date = DR("tb1_年度")

                    Dim w_年度 As String = DR("tb1_年度")
                    Dim w_市町村No As String = DR("tb1_都道府県番号")
                    Dim w_保険者番号 As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & DR("tb1_保険者番号"))
                    If w_保険者番号 = "0" Then
                        w_保険者番号 = ""
                    End If
                    Dim w_保険者番号3 As String = Val((If(w_保険者番号 <> "", w_保険者番号, DR("tb1_保険者番号")))).ToString("000")

                    sWrite = ""
                    '"1F317" & 年度 & 都道府県番号 & 保険者番号 
                    sWrite &= """1F317" & w_date.ToString("yyyy").Substring(2, 2) & Val(DR("tb1_都道府県番号")).ToString("00") & w_保険者番号3 & """"

                    sWrite &= "," & DR("tb1_入力フラグ")

                    sw.WriteLine(CNM_CUT(sWrite))
                    OUTCNT += 1
                End While
            End If
            sw.Close()
            bOPEN = False

            'データ無し時は、ファイルを削除し、正常終了する

        Catch ex As System.Exception
            Throw New System.Exception("基FD021F305 " & ex.Message, ex)
        Finally
            If bOPEN = True Then
                sw.Close()
            End If
            ' The same cleanup rule as the other export functions: an empty file is removed only
            ' when this call wrote nothing.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) = True AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT

            End If
            If DR IsNot Nothing Then
                DR.Dispose()
            End If
        End Try

        基FD021F305 = True
        Exit Function
    End Function
    ''' <summary>
    ''' For each CONTL entry with field 106 equal to 1 and field 14 equal to 0, deletes the 様式21HF32
    ''' rows matching that entry's date, prefecture and insurer.
    ''' </summary>
    Public Function 基FD021F32削() As Boolean
        Dim Wsql As String
        Dim i As Integer
        Dim iUpdCnt As Integer

        基FD021F32削 = False
        Try
            Wsql = ""
            For i = 0 To CONTL.GetLength(1) - 1
                ' The loop ends at the first entry with an empty field 0, so any entries after it
                ' are ignored.
                If CONTL(0, i) = "" Then Exit For
                If CONTL(106, i) = 1 And CONTL(14, i) = 0 Then
                    Dim w_歯科診療年月 As String = CONTL(1, i)

                    ' Field 1 must start with yyyyMMdd, or Substring or Parse throws. "20230401"
                    ' is parsed as 2023/04/01, and the Date is then turned back into a String in
                    ' the current culture's date form, which is what the 年度 comparison uses.
                    Dim w_歯科診療延月 As String = DateTime.Parse(w_歯科診療年月.Substring(0, 4) & "/" & w_歯科診療年月.Substring(4, 2) & "/" & w_歯科診療年月.Substring(6, 2))
                    Wsql = ""
                    Wsql &= "DELETE FROM 様式21HF32"
                    Wsql &= " WHERE "
                    Wsql &= "年度 = '" & w_歯科診療延月 & "'"
                    Wsql &= " AND 都道府県番号 = " & Val(CONTL(2, i))
                    Wsql &= " AND 保険者番号 = " & Val(CONTL(3, i))

                    ' The affected-row count is not checked, so an entry with no matching rows
                    ' passes silently.
                    iUpdCnt = DBC.ExecuteSql5(Wsql)
                End If
            Next
            基FD021F32削 = True
            Exit Function
        Catch ex As System.Exception
            Throw New System.Exception("基FD021F32削 " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Inserts a row holding only year, prefecture and insurer into 様式21HF32 for each CONTL entry
    ''' in the given prefecture with fields 106 and 14 both equal to 1, when Exist returns True for
    ''' that insurer under the year and prefecture condition.
    ''' </summary>
    Public Function 基FD021F32前(ByVal gﾈﾝﾄﾞ As String, ByVal gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim Wsql As String
        Dim i As Integer
        Dim iUpdCnt As Integer

        基FD021F32前 = False
        Try
            Wsql = ""
            For i = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, i) = "" Then Exit For
                ' The prefecture is compared as two-digit text, so "1" matches only a stored "01".
                ' And evaluates every term, so Decimal.Parse and Exist run for each non-empty
                ' entry, and a non-numeric insurer throws even when it belongs to another
                ' prefecture.
                If CONTL(2, i) = Val(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString("00") And Exist(2, Decimal.Parse(CONTL(3, i)), "様式21HF32", "保険者番号", "年度 = '" & Replace(gﾈﾝﾄﾞ, "'", "''") & "' AND 都道府県番号 = " & Val(CONTL(2, i))) = True And CONTL(106, i) = 1 And CONTL(14, i) = 1 Then

                    Wsql = ""
                    Wsql &= "Insert Into 様式21HF32"
                    Wsql &= "  ("
                    Wsql &= "年度"
                    Wsql &= ",都道府県番号"
                    Wsql &= ",保険者番号"
                    Wsql &= ") " & "Values " & " ("
                    ' A blank or all-space year is inserted as NULL; otherwise it is quoted with
                    ' single quotes doubled.
                    Wsql &= If(gﾈﾝﾄﾞ.Trim() = "", "null", "'" & Replace(gﾈﾝﾄﾞ, "'", "''") & "'")
                    Wsql &= "," & Val(CONTL(2, i))
                    Wsql &= "," & Val(CONTL(3, i))
                    Wsql &= ")"

                    iUpdCnt = DBC.ExecuteSql5(Wsql)
                End If
            Next
            基FD021F32前 = True
            Exit Function
        Catch ex As System.Exception
            Throw New System.Exception("基FD021F32前 " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Same as 基FD021F32削, but it deletes from 様式21HF32N and selects entries by field 18 equal to
    ''' 0.
    ''' </summary>
    Public Function 基FD021F32続削() As Boolean
        Dim Wsql As String
        Dim i As Integer
        Dim iUpdCnt As Integer

        基FD021F32続削 = False
        Try
            Wsql = ""
            For i = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, i) = "" Then Exit For
                If CONTL(106, i) = 1 And CONTL(18, i) = 0 Then
                    Dim w_歯科診療年月 As String = CONTL(1, i)

                    Dim w_歯科診療延月 As String = DateTime.Parse(w_歯科診療年月.Substring(0, 4) & "/" & w_歯科診療年月.Substring(4, 2) & "/" & w_歯科診療年月.Substring(6, 2))
                    Wsql = ""
                    Wsql &= "DELETE FROM 様式21HF32N"
                    Wsql &= " WHERE "
                    Wsql &= "年度 = '" & w_歯科診療延月 & "'"
                    Wsql &= " AND 都道府県番号 = " & Val(CONTL(2, i))
                    Wsql &= " AND 保険者番号 = " & Val(CONTL(3, i))

                    iUpdCnt = DBC.ExecuteSql5(Wsql)
                End If
            Next
            基FD021F32続削 = True
            Exit Function
        Catch ex As System.Exception
            Throw New System.Exception("基FD021F32続削 " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Same as 基FD021F32前, but it inserts into 様式21HF32N, checks Exist against that table, and
    ''' requires field 18 equal to 1.
    ''' </summary>
    Public Function 基FD021F32続前(ByVal gﾈﾝﾄﾞ As String, ByVal gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim Wsql As String
        Dim i As Integer
        Dim iUpdCnt As Integer

        Try
            Wsql = ""
            For i = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, i) = "" Then Exit For
                ' As in 基FD021F32前, every term is evaluated, so Decimal.Parse of field 3 runs for
                ' each non-empty entry.
                If CONTL(2, i) = Val(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString("00") And Exist(2, Decimal.Parse(CONTL(3, i)), "様式21HF32N", "保険者番号", "年度 = '" & Replace(gﾈﾝﾄﾞ, "'", "''") & "' AND 都道府県番号 = " & Val(CONTL(2, i))) = True And CONTL(106, i) = 1 And CONTL(18, i) = 1 Then

                    Wsql = ""
                    Wsql &= "Insert Into 様式21HF32N"
                    Wsql &= "  ("
                    Wsql &= "年度"
                    Wsql &= ",都道府県番号"
                    Wsql &= ",保険者番号"
                    Wsql &= ") " & "Values " & " ("
                    Wsql &= If(gﾈﾝﾄﾞ.Trim() = "", "null", "'" & Replace(gﾈﾝﾄﾞ, "'", "''") & "'")
                    Wsql &= "," & Val(CONTL(2, i))
                    Wsql &= "," & Val(CONTL(3, i))
                    Wsql &= ")"

                    iUpdCnt = DBC.ExecuteSql5(Wsql)
                End If
            Next
            基FD021F32続前 = True
            Exit Function
        Catch ex As System.Exception
            Throw New System.Exception("基FD021F32続前 " & ex.Message, ex)
        End Try
    End Function
End Class
