Option Strict Off

Partial Public Class FPDCLASSck

    '==========================================================================================================================
    '   様式22H（機能評価係数ⅠＢの内訳）
    '==========================================================================================================================
    Public Function 基FD022入() As Boolean
        基FD022入 = False
        ' The whole row loop sits inside one Try, so a failure on any row stops processing of
        ' every later row, and the caller gets the wrapped exception below instead of a False
        ' result.
        Try
            ' Without a work array there is nothing to apply, so False is returned rather than an
            ' exception.
            If 入力WK Is Nothing Then
                基FD022入 = False
                Exit Function
            End If
            Dim sql As String = ""
            ' Rows are the second dimension of 入力WK and the first index picks a field, so 入力WK(21,
            ' RI) is field 21 of row RI.
            For RI As Integer = 0 To 入力WK.GetLength(1) - 1
                ' A row whose field 0 is Nothing or empty ends the scan, so rows after the first
                ' blank one are ignored even when they are filled.
                If 入力WK(0, RI) Is Nothing Then Exit For
                If 入力WK(0, RI) = "" Then Exit For
                Dim 年度 As String = 入力WK(21, RI)
                ' Field 21 must hold at least eight characters in yyyymmdd form; 20190401 becomes
                ' 2019/04/01 for the WHERE clause below. Shorter text makes Substring throw, and
                ' the Catch wraps that error.
                Dim wNEN As String = 年度.Substring(0, 4) & "/" & 年度.Substring(4, 2) & "/" & 年度.Substring(6, 2)
                ' Fields 22 and 23 are the prefecture and insurer numbers. They key both the CONTL
                ' lookups and the WHERE clause.
                Dim wTCD As String = 入力WK(22, RI)
                Dim wHCD As String = 入力WK(23, RI)

                ' A row is applied only when field 25 is "022" and ワーク参照2 on CONTL, column SEL,
                ' returns 1 for this year, prefecture and insurer. VB's And does not
                ' short-circuit, so that lookup runs for every row whatever field 25 holds. The
                ' year goes into the lookup in its raw eight-digit form.
                If 入力WK(25, RI) = "022" And ワーク参照2("CONTL", "SEL", "NENDO = " & 入力WK(21, RI) & " AND TCD = " & 入力WK(22, RI) & " AND HCD = " & 入力WK(23, RI), 0) = 1 Then
                    ' kanma starts empty so the first assignment gets no leading comma; each
                    ' appended assignment sets it to "," for the next one.
                    Dim kanma As String = ""
                    kanma = ""
                    sql = ""
                    sql = sql & "UPDATE 様式22H"
                    sql = sql & "   SET "
                    ' Field 24 picks which group of columns the row fills. Code 1 maps input
                    ' fields 1 to 10 onto H011 to H020 and field 11 onto H022; no code here sets
                    ' H021.
                    If 入力WK(24, RI) = 1 Then sql = sql & kanma & "H011 = " & 数値項目値(入力WK(1, RI)) : kanma = ","
                    If 入力WK(24, RI) = 1 Then sql = sql & kanma & "H012 = " & 数値項目値(入力WK(2, RI)) : kanma = ","
                    If 入力WK(24, RI) = 1 Then sql = sql & kanma & "H013 = " & 数値項目値(入力WK(3, RI)) : kanma = ","
                    If 入力WK(24, RI) = 1 Then sql = sql & kanma & "H014 = " & 数値項目値(入力WK(4, RI)) : kanma = ","
                    If 入力WK(24, RI) = 1 Then sql = sql & kanma & "H015 = " & 数値項目値(入力WK(5, RI)) : kanma = ","
                    If 入力WK(24, RI) = 1 Then sql = sql & kanma & "H016 = " & 数値項目値(入力WK(6, RI)) : kanma = ","
                    If 入力WK(24, RI) = 1 Then sql = sql & kanma & "H017 = " & 数値項目値(入力WK(7, RI)) : kanma = ","
                    If 入力WK(24, RI) = 1 Then sql = sql & kanma & "H018 = " & 数値項目値(入力WK(8, RI)) : kanma = ","
                    If 入力WK(24, RI) = 1 Then sql = sql & kanma & "H019 = " & 数値項目値(入力WK(9, RI)) : kanma = ","
                    If 入力WK(24, RI) = 1 Then sql = sql & kanma & "H020 = " & 数値項目値(入力WK(10, RI)) : kanma = ","
                    If 入力WK(24, RI) = 1 Then sql = sql & kanma & "H022 = " & 数値項目値(入力WK(11, RI)) : kanma = ","
                    ' Codes 2 and 3 share one layout: input fields 3 to 6 go to H013 to H016, with
                    ' suffix A for code 2 and B for code 3.
                    If 入力WK(24, RI) = 2 Then sql = sql & kanma & "H013A = " & 数値項目値(入力WK(3, RI)) : kanma = ","
                    If 入力WK(24, RI) = 2 Then sql = sql & kanma & "H014A = " & 数値項目値(入力WK(4, RI)) : kanma = ","
                    If 入力WK(24, RI) = 2 Then sql = sql & kanma & "H015A = " & 数値項目値(入力WK(5, RI)) : kanma = ","
                    If 入力WK(24, RI) = 2 Then sql = sql & kanma & "H016A = " & 数値項目値(入力WK(6, RI)) : kanma = ","
                    If 入力WK(24, RI) = 3 Then sql = sql & kanma & "H013B = " & 数値項目値(入力WK(3, RI)) : kanma = ","
                    If 入力WK(24, RI) = 3 Then sql = sql & kanma & "H014B = " & 数値項目値(入力WK(4, RI)) : kanma = ","
                    If 入力WK(24, RI) = 3 Then sql = sql & kanma & "H015B = " & 数値項目値(入力WK(5, RI)) : kanma = ","
                    If 入力WK(24, RI) = 3 Then sql = sql & kanma & "H016B = " & 数値項目値(入力WK(6, RI)) : kanma = ","
                    ' Code 4 takes field 11 into H041 and fields 3 to 10 into H023 to H030; fields
                    ' 1 and 2 are not used by this code.
                    If 入力WK(24, RI) = 4 Then sql = sql & kanma & "H041 = " & 数値項目値(入力WK(11, RI)) : kanma = ","
                    If 入力WK(24, RI) = 4 Then sql = sql & kanma & "H023 = " & 数値項目値(入力WK(3, RI)) : kanma = ","
                    If 入力WK(24, RI) = 4 Then sql = sql & kanma & "H024 = " & 数値項目値(入力WK(4, RI)) : kanma = ","
                    If 入力WK(24, RI) = 4 Then sql = sql & kanma & "H025 = " & 数値項目値(入力WK(5, RI)) : kanma = ","
                    If 入力WK(24, RI) = 4 Then sql = sql & kanma & "H026 = " & 数値項目値(入力WK(6, RI)) : kanma = ","
                    If 入力WK(24, RI) = 4 Then sql = sql & kanma & "H027 = " & 数値項目値(入力WK(7, RI)) : kanma = ","
                    If 入力WK(24, RI) = 4 Then sql = sql & kanma & "H028 = " & 数値項目値(入力WK(8, RI)) : kanma = ","
                    If 入力WK(24, RI) = 4 Then sql = sql & kanma & "H029 = " & 数値項目値(入力WK(9, RI)) : kanma = ","
                    If 入力WK(24, RI) = 4 Then sql = sql & kanma & "H030 = " & 数値項目値(入力WK(10, RI)) : kanma = ","
                    ' Codes 5 and 6 repeat the pattern of codes 2 and 3 for H023 to H026, with
                    ' suffixes A and B.
                    If 入力WK(24, RI) = 5 Then sql = sql & kanma & "H023A = " & 数値項目値(入力WK(3, RI)) : kanma = ","
                    If 入力WK(24, RI) = 5 Then sql = sql & kanma & "H024A = " & 数値項目値(入力WK(4, RI)) : kanma = ","
                    If 入力WK(24, RI) = 5 Then sql = sql & kanma & "H025A = " & 数値項目値(入力WK(5, RI)) : kanma = ","
                    If 入力WK(24, RI) = 5 Then sql = sql & kanma & "H026A = " & 数値項目値(入力WK(6, RI)) : kanma = ","
                    If 入力WK(24, RI) = 6 Then sql = sql & kanma & "H023B = " & 数値項目値(入力WK(3, RI)) : kanma = ","
                    If 入力WK(24, RI) = 6 Then sql = sql & kanma & "H024B = " & 数値項目値(入力WK(4, RI)) : kanma = ","
                    If 入力WK(24, RI) = 6 Then sql = sql & kanma & "H025B = " & 数値項目値(入力WK(5, RI)) : kanma = ","
                    If 入力WK(24, RI) = 6 Then sql = sql & kanma & "H026B = " & 数値項目値(入力WK(6, RI)) : kanma = ","
                    ' Code 7 fills H056 to H060 from fields 1 to 5.
                    If 入力WK(24, RI) = 7 Then sql = sql & kanma & "H056 = " & 数値項目値(入力WK(1, RI)) : kanma = ","
                    If 入力WK(24, RI) = 7 Then sql = sql & kanma & "H057 = " & 数値項目値(入力WK(2, RI)) : kanma = ","
                    If 入力WK(24, RI) = 7 Then sql = sql & kanma & "H058 = " & 数値項目値(入力WK(3, RI)) : kanma = ","
                    If 入力WK(24, RI) = 7 Then sql = sql & kanma & "H059 = " & 数値項目値(入力WK(4, RI)) : kanma = ","
                    If 入力WK(24, RI) = 7 Then sql = sql & kanma & "H060 = " & 数値項目値(入力WK(5, RI)) : kanma = ","
                    ' Codes 8 to 11 each read fields 1 to 4. Field 1 goes to H071 or H081, and
                    ' fields 2 to 4 go to H078 to H080 or H088 to H090. Codes 10 and 11 add suffix
                    ' A or B to the H081 set.
                    If 入力WK(24, RI) = 8 Then sql = sql & kanma & "H071 = " & 数値項目値(入力WK(1, RI)) : kanma = ","
                    If 入力WK(24, RI) = 8 Then sql = sql & kanma & "H078 = " & 数値項目値(入力WK(2, RI)) : kanma = ","
                    If 入力WK(24, RI) = 8 Then sql = sql & kanma & "H079 = " & 数値項目値(入力WK(3, RI)) : kanma = ","
                    If 入力WK(24, RI) = 8 Then sql = sql & kanma & "H080 = " & 数値項目値(入力WK(4, RI)) : kanma = ","
                    If 入力WK(24, RI) = 9 Then sql = sql & kanma & "H081 = " & 数値項目値(入力WK(1, RI)) : kanma = ","
                    If 入力WK(24, RI) = 9 Then sql = sql & kanma & "H088 = " & 数値項目値(入力WK(2, RI)) : kanma = ","
                    If 入力WK(24, RI) = 9 Then sql = sql & kanma & "H089 = " & 数値項目値(入力WK(3, RI)) : kanma = ","
                    If 入力WK(24, RI) = 9 Then sql = sql & kanma & "H090 = " & 数値項目値(入力WK(4, RI)) : kanma = ","
                    If 入力WK(24, RI) = 10 Then sql = sql & kanma & "H081A = " & 数値項目値(入力WK(1, RI)) : kanma = ","
                    If 入力WK(24, RI) = 10 Then sql = sql & kanma & "H088A = " & 数値項目値(入力WK(2, RI)) : kanma = ","
                    If 入力WK(24, RI) = 10 Then sql = sql & kanma & "H089A = " & 数値項目値(入力WK(3, RI)) : kanma = ","
                    If 入力WK(24, RI) = 10 Then sql = sql & kanma & "H090A = " & 数値項目値(入力WK(4, RI)) : kanma = ","
                    If 入力WK(24, RI) = 11 Then sql = sql & kanma & "H081B = " & 数値項目値(入力WK(1, RI)) : kanma = ","
                    If 入力WK(24, RI) = 11 Then sql = sql & kanma & "H088B = " & 数値項目値(入力WK(2, RI)) : kanma = ","
                    If 入力WK(24, RI) = 11 Then sql = sql & kanma & "H089B = " & 数値項目値(入力WK(3, RI)) : kanma = ","
                    If 入力WK(24, RI) = 11 Then sql = sql & kanma & "H090B = " & 数値項目値(入力WK(4, RI)) : kanma = ","
                    ' Code 12 reads fields 1 to 13 and fills H091 to H100 except H093, H096 and
                    ' H099. Within it, fields 3 and 4, 7 and 8, and 11 and 12 are the A and B
                    ' variants.
                    If 入力WK(24, RI) = 12 Then sql = sql & kanma & "H091 = " & 数値項目値(入力WK(1, RI)) : kanma = ","
                    If 入力WK(24, RI) = 12 Then sql = sql & kanma & "H092 = " & 数値項目値(入力WK(2, RI)) : kanma = ","
                    If 入力WK(24, RI) = 12 Then sql = sql & kanma & "H092A = " & 数値項目値(入力WK(3, RI)) : kanma = ","
                    If 入力WK(24, RI) = 12 Then sql = sql & kanma & "H092B = " & 数値項目値(入力WK(4, RI)) : kanma = ","
                    If 入力WK(24, RI) = 12 Then sql = sql & kanma & "H094 = " & 数値項目値(入力WK(5, RI)) : kanma = ","
                    If 入力WK(24, RI) = 12 Then sql = sql & kanma & "H095 = " & 数値項目値(入力WK(6, RI)) : kanma = ","
                    If 入力WK(24, RI) = 12 Then sql = sql & kanma & "H095A = " & 数値項目値(入力WK(7, RI)) : kanma = ","
                    If 入力WK(24, RI) = 12 Then sql = sql & kanma & "H095B = " & 数値項目値(入力WK(8, RI)) : kanma = ","
                    If 入力WK(24, RI) = 12 Then sql = sql & kanma & "H097 = " & 数値項目値(入力WK(9, RI)) : kanma = ","
                    If 入力WK(24, RI) = 12 Then sql = sql & kanma & "H098 = " & 数値項目値(入力WK(10, RI)) : kanma = ","
                    If 入力WK(24, RI) = 12 Then sql = sql & kanma & "H098A = " & 数値項目値(入力WK(11, RI)) : kanma = ","
                    If 入力WK(24, RI) = 12 Then sql = sql & kanma & "H098B = " & 数値項目値(入力WK(12, RI)) : kanma = ","
                    If 入力WK(24, RI) = 12 Then sql = sql & kanma & "H100 = " & 数値項目値(入力WK(13, RI)) : kanma = ","
                    ' Code 13 reuses field positions 4, 8 and 12, which code 12 gives to B
                    ' variants, for H093, H096 and H099.
                    If 入力WK(24, RI) = 13 Then sql = sql & kanma & "H093 = " & 数値項目値(入力WK(4, RI)) : kanma = ","
                    If 入力WK(24, RI) = 13 Then sql = sql & kanma & "H096 = " & 数値項目値(入力WK(8, RI)) : kanma = ","
                    If 入力WK(24, RI) = 13 Then sql = sql & kanma & "H099 = " & 数値項目値(入力WK(12, RI)) : kanma = ","
                    ' Code 14 mirrors code 12 for the A111 to A120 columns, and code 15 mirrors
                    ' code 13 with A113, A116 and A119.
                    If 入力WK(24, RI) = 14 Then sql = sql & kanma & "A111 = " & 数値項目値(入力WK(1, RI)) : kanma = ","
                    If 入力WK(24, RI) = 14 Then sql = sql & kanma & "A112 = " & 数値項目値(入力WK(2, RI)) : kanma = ","
                    If 入力WK(24, RI) = 14 Then sql = sql & kanma & "A112A = " & 数値項目値(入力WK(3, RI)) : kanma = ","
                    If 入力WK(24, RI) = 14 Then sql = sql & kanma & "A112B = " & 数値項目値(入力WK(4, RI)) : kanma = ","
                    If 入力WK(24, RI) = 14 Then sql = sql & kanma & "A114 = " & 数値項目値(入力WK(5, RI)) : kanma = ","
                    If 入力WK(24, RI) = 14 Then sql = sql & kanma & "A115 = " & 数値項目値(入力WK(6, RI)) : kanma = ","
                    If 入力WK(24, RI) = 14 Then sql = sql & kanma & "A115A = " & 数値項目値(入力WK(7, RI)) : kanma = ","
                    If 入力WK(24, RI) = 14 Then sql = sql & kanma & "A115B = " & 数値項目値(入力WK(8, RI)) : kanma = ","
                    If 入力WK(24, RI) = 14 Then sql = sql & kanma & "A117 = " & 数値項目値(入力WK(9, RI)) : kanma = ","
                    If 入力WK(24, RI) = 14 Then sql = sql & kanma & "A118 = " & 数値項目値(入力WK(10, RI)) : kanma = ","
                    If 入力WK(24, RI) = 14 Then sql = sql & kanma & "A118A = " & 数値項目値(入力WK(11, RI)) : kanma = ","
                    If 入力WK(24, RI) = 14 Then sql = sql & kanma & "A118B = " & 数値項目値(入力WK(12, RI)) : kanma = ","
                    If 入力WK(24, RI) = 14 Then sql = sql & kanma & "A120 = " & 数値項目値(入力WK(13, RI)) : kanma = ","
                    If 入力WK(24, RI) = 15 Then sql = sql & kanma & "A113 = " & 数値項目値(入力WK(4, RI)) : kanma = ","
                    If 入力WK(24, RI) = 15 Then sql = sql & kanma & "A116 = " & 数値項目値(入力WK(8, RI)) : kanma = ","
                    If 入力WK(24, RI) = 15 Then sql = sql & kanma & "A119 = " & 数値項目値(入力WK(12, RI)) : kanma = ","
                    ' Code 16 writes the three input flags from fields 1 to 3.
                    If 入力WK(24, RI) = 16 Then sql = sql & kanma & "入力フラグ = " & 数値項目値(入力WK(1, RI)) : kanma = ","
                    If 入力WK(24, RI) = 16 Then sql = sql & kanma & "入力フラグ２ = " & 数値項目値(入力WK(2, RI)) : kanma = ","
                    If 入力WK(24, RI) = 16 Then sql = sql & kanma & "入力フラグ３ = " & 数値項目値(入力WK(3, RI)) : kanma = ","
                    ' 省令8条 is appended for every code, taken from the CONTL 算定省令 value for this
                    ' row's year, prefecture and insurer, with its quotes doubled. If field 24
                    ' matched no code, kanma is still empty and the SET holds only this column.
                    ' That statement is never run because of the check below.
                    sql = sql & kanma & "省令8条 = '" & Replace(CStr(ワーク参照2("CONTL", "算定省令", "NENDO=" & 年度 & " AND TCD=" & wTCD & " AND HCD=" & wHCD, 0)), "'", "''") & "'" : kanma = ","
                    sql = sql & " WHERE "
                    ' The year is compared as the slashed text built from field 21, for example
                    ' '2019/04/01'. The prefecture and insurer go through 数値項目値 and are not
                    ' quoted.
                    sql = sql & "年度 = '" & Replace(wNEN, "'", "''") & "'"
                    sql = sql & " AND 都道府県番号 = " & 数値項目値(入力WK(22, RI))
                    sql = sql & " AND 保険者番号 = " & 数値項目値(入力WK(23, RI))
                    ' Only codes 1 to 16 reach the database. Or, unlike OrElse, evaluates all
                    ' sixteen comparisons each time.
                    If 入力WK(24, RI) = 1 Or 入力WK(24, RI) = 2 Or 入力WK(24, RI) = 3 Or 入力WK(24, RI) = 4 Or 入力WK(24, RI) = 5 Or 入力WK(24, RI) = 6 Or 入力WK(24, RI) = 7 Or 入力WK(24, RI) = 8 Or 入力WK(24, RI) = 9 Or 入力WK(24, RI) = 10 Or 入力WK(24, RI) = 11 Or 入力WK(24, RI) = 12 Or 入力WK(24, RI) = 13 Or 入力WK(24, RI) = 14 Or 入力WK(24, RI) = 15 Or 入力WK(24, RI) = 16 Then
                        ' An UPDATE changes only existing rows, and in this document 基FD022前 is
                        ' the method that inserts them. A key that has no 様式22H row is therefore
                        ' not written.
                        Dim ret As Integer = DBC.ExecuteSql5(sql)
                    End If
                End If
            Next
        Catch ex As Exception
            ' The function name is put in front of the message and the original exception is kept
            ' as InnerException. The True below is reached only when the loop has finished.
            Throw New Exception("基FD022入 " & ex.Message, ex)
        End Try

        基FD022入 = True
    End Function

    '==========================================================================================================================
    '   様式22H（機能評価係数ⅠＢの内訳）
    '==========================================================================================================================
    Public Function 基FD022削() As Boolean
        基FD022削 = False
        Try
            Dim sql As String = ""
            ' CONTL is scanned like 入力WK: the second index is the row, and the first row with an
            ' empty field 0 ends the scan.
            For RI As Integer = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, RI) = "" Then Exit For
                ' Rows are deleted only when field 106 is 1 and field 7 is 0. 基FD022前 inserts for
                ' field 106 equal to 1 with field 7 equal to 1, so no CONTL row is handled by
                ' both.
                If CONTL(106, RI) = 1 And CONTL(7, RI) = 0 Then
                    Dim 年度 As String = CONTL(1, RI)
                    ' Here the slashed year goes through Date.Parse and back to String by implicit
                    ' conversion, which Option Strict Off allows. The text in the WHERE clause
                    ' therefore follows the current culture's date format, and a value that is not
                    ' a valid date throws here.
                    Dim wNEN As String = Date.Parse(年度.Substring(0, 4) & "/" & 年度.Substring(4, 2) & "/" & 年度.Substring(6, 2))
                    sql = ""
                    sql = sql & "DELETE FROM 様式22H"
                    sql = sql & " WHERE "
                    sql = sql & "年度 = '" & wNEN & "'"
                    ' Prefecture and insurer come straight from CONTL fields 2 and 3 without
                    ' quotes, so they must hold numeric text for the statement to run.
                    sql = sql & " AND 都道府県番号 = " & CONTL(2, RI)
                    sql = sql & " AND 保険者番号 = " & CONTL(3, RI)
                    ' A key that has no row deletes nothing and raises no error.
                    Dim ret As Integer = DBC.ExecuteSql5(sql)
                End If
            Next

            基FD022削 = True
        Catch ex As Exception
            ' The message gets the function name in front, as in the other methods, and the
            ' original exception stays inner.
            Throw New Exception("基FD022削 " & ex.Message, ex)
        End Try
    End Function

    '==========================================================================================================================
    '   様式22H（機能評価係数ⅠＢの内訳）
    '==========================================================================================================================
    Public Function 基FD022前(ByVal gﾈﾝﾄﾞ As String, ByVal gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean
        基FD022前 = False
        Try
            Dim sql As String = ""
            For RI As Integer = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, RI) = "" Then Exit For
                ' A row gets an insert when its field 2 equals the prefecture argument padded to
                ' two digits (1 and "01" both give "01"), the Exist check on 様式22H for this year
                ' and prefecture holds, and fields 106 and 7 are both 1. And evaluates all parts,
                ' so Exist runs for every row. Decimal.Parse of field 3 also runs for every row,
                ' so a non-numeric insurer throws even for another prefecture.
                If CONTL(2, RI) = Val(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString("00") And Exist(2, Decimal.Parse(CONTL(3, RI)), "様式22H", "保険者番号", "年度 = '" & Replace(gﾈﾝﾄﾞ, "'", "''") & "' AND 都道府県番号 = " & CONTL(2, RI)) And CONTL(106, RI) = 1 And CONTL(7, RI) = 1 Then
                    sql = ""
                    sql = sql & "Insert Into 様式22H"
                    sql = sql & "  ("
                    sql = sql & "年度"
                    sql = sql & ",都道府県番号"
                    sql = sql & ",保険者番号"
                    sql = sql & ",省令8条"
                    sql = sql & ") Values  ("
                    ' A blank or all-space year is inserted as null; any other year is quoted with
                    ' its quotes doubled.
                    sql = sql & If(gﾈﾝﾄﾞ.Trim() = "", "null", "'" & Replace(gﾈﾝﾄﾞ, "'", "''") & "'")
                    ' Prefecture and insurer are copied from CONTL fields 2 and 3 without quotes.
                    sql = sql & "," & CONTL(2, RI)
                    sql = sql & "," & CONTL(3, RI)
                    ' 省令8条 starts as an empty string, and 基FD022入 is what sets it from CONTL 算定省令.
                    ' Columns not listed take the table's defaults.
                    sql = sql & ",''"
                    sql = sql & ")"
                    Dim ret As Integer = DBC.ExecuteSql5(sql)
                End If
            Next

            基FD022前 = True
        Catch ex As Exception
            ' The function name goes in front of the message, and the original exception is kept
            ' as inner.
            Throw New Exception("基FD022前 " & ex.Message, ex)
        End Try
    End Function

End Class
