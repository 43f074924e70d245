Imports System.IO
Imports System.Data.Odbc
Imports System.Text

Partial Public Class FPDCLASSck


    ''' <summary>
    ''' Exports the H001 value of every 様式21HF2 row that matches the given 年度, prefecture number and
    ''' insurer number, appending one line per row to pPATH. It returns True on success; any failure
    ''' is rethrown with the method name prefixed, so callers never receive False.
    ''' </summary>
    Public Function 基FD021F201(pPATH As String, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim drc As OdbcDataReader = Nothing
        Dim strSQL As String = ""
        Dim strWK As String = ""
        Dim sw As StreamWriter
        Dim cSWF As Boolean = False

        ' pﾈﾝﾄﾞ goes into the WHERE clause as a quoted literal, while the prefecture and insurer
        ' numbers go in unquoted, so callers must pass them in forms the 様式21HF2 columns accept.
        strSQL = "select "
        strSQL = strSQL & " tb1.年度 As tb1_年度"
        strSQL = strSQL & ",tb1.都道府県番号 As tb1_都道府県番号"
        strSQL = strSQL & ",tb1.保険者番号 As tb1_保険者番号"
        strSQL = strSQL & ",tb1.H001 As tb1_H001"

        strSQL = strSQL & " from 様式21HF2 As tb1 "
        strSQL = strSQL & "  where tb1.年度='" & pﾈﾝﾄﾞ & "'"
        strSQL = strSQL & "   and   tb1.都道府県番号=" & pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        strSQL = strSQL & "   and   tb1.保険者番号=" & pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ

        strSQL = strSQL & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "
        Dim WR_年度 As Date
        Dim WR_TCD As String
        Dim WR_HCD As String
        Dim wkVAL As String
        Dim W34 As String
        Dim gyoINDX As Integer
        Dim i As Integer
        Dim j As Integer

        Dim W_WRLINE As String

        基FD021F201 = False

        ' The file is opened in append mode with code page 932 before the Try, so several export
        ' methods can add to the same file one after another. cSWF records that the writer is
        ' still open, so that Finally closes it only when the normal path did not.
        sw = New StreamWriter(pPATH, True, System.Text.Encoding.GetEncoding(932))
        cSWF = True
        Try
            ' OUTCNT is reset for this call only; Finally uses it to decide between deleting the
            ' file and adding to CHKCNT.
            OUTCNT = 0
            drc = DBC.ExecuteSql2(strSQL)

            If drc.HasRows = True Then
                Do Until drc.Read() = False
                    ' 年度 must convert to Date here, because only its year is used later, through
                    ' the yyyy format.
                    WR_年度 = drc("tb1_年度")
                    wkVAL = drc("tb1_年度")
                    WR_TCD = drc("tb1_都道府県番号")
                    ' An OLDHCD found in 保険者マスタ replaces the row's own insurer number in the
                    ' output key. A result of "0" counts as no replacement, so the row's own
                    ' number is used.
                    WR_HCD = Refer("保険者マスタ", "OLDHCD", "HCD=" & drc("tb1_保険者番号"))
                    If WR_HCD = "0" Then
                        WR_HCD = ""
                    End If
                    ' Val turns the chosen code into a number and pads it to three digits, for
                    ' example "5" becomes "005". A value with more than three digits keeps all its
                    ' digits.
                    W34 = Val(If(WR_HCD <> "", WR_HCD, drc("tb1_保険者番号"))).ToString("000")

                    W_WRLINE = ""
                    '-------------------------------------------------
                    '   請求書情報を編集する
                    '-------------------------------------------------
                    W_WRLINE = W_WRLINE & """" & "1F201"
                    ' The last two digits of the year are used, for example 2023/04/01 gives "23".
                    ' With prefecture 13 and insurer 5, the quoted key becomes "1F2012313005",
                    ' followed by a comma and H001.
                    W_WRLINE = W_WRLINE & WR_年度.ToString("yyyy").Substring(2, 2)
                    W_WRLINE = W_WRLINE & Val(drc("tb1_都道府県番号")).ToString("00")
                    W_WRLINE = W_WRLINE & W34 & """"
                    W_WRLINE = W_WRLINE & "," & drc("tb1_H001")

                    ' Each line passes through CNM_CUT before it is written, and OUTCNT counts
                    ' only the lines actually written.
                    sw.WriteLine(CNM_CUT(W_WRLINE))
                    OUTCNT = OUTCNT + 1
                Loop
            End If

            ' The normal path closes the writer here, and the flag is cleared so that Finally does
            ' not close it a second time.
            sw.Close()
            cSWF = False
        Catch ex As Exception
            Throw New Exception("基FD021F201 " & ex.Message, ex)
        Finally
            ' Finally runs on both success and failure. Creating the writer makes the file exist
            ' even when no rows match, so an empty file left after zero lines is deleted. A file
            ' that already held data from earlier appends is kept.
            If cSWF = True Then
                sw.Close()
            End If
            '対象データ０件の場合ファイルを削除する
            If OUTCNT = 0 And File.Exists(pPATH) = True AndAlso New FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)
            Else
                ' CHKCNT accumulates the line counts across export calls. It is skipped only when
                ' the empty file was deleted, where OUTCNT would add nothing anyway.
                CHKCNT = CHKCNT + OUTCNT
            End If
            If drc IsNot Nothing Then
                drc.Dispose()
            End If
        End Try

        基FD021F201 = True

    End Function
    ''' <summary>
    ''' Works like 基FD021F201, but exports one indexed group of columns. pINDX selects which set of
    ''' H010/H056–H060 columns is read, and p行 sets the record-type digits of each line.
    ''' </summary>
    Public Function 基FD021F202(pPATH As String, pINDX As Integer, p行 As Integer, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim drc As OdbcDataReader = Nothing
        Dim strSQL As String = ""
        Dim strWK As String = ""
        Dim sw As StreamWriter
        Dim cSWF As Boolean = False

        strSQL = "select "
        strSQL = strSQL & " tb1.年度 As tb1_年度"
        strSQL = strSQL & ",tb1.都道府県番号 As tb1_都道府県番号"
        strSQL = strSQL & ",tb1.保険者番号 As tb1_保険者番号"
        ' The column suffix comes from pINDX, so pINDX 3 reads H01003 and H05603. Each column is
        ' aliased to a fixed name, so the reading code below does not depend on the index.
        strSQL = strSQL & ",tb1.H010" & pINDX.ToString("00") & " As tb1_H010"
        strSQL = strSQL & ",tb1.H056" & pINDX.ToString("00") & " As tb1_H056"
        strSQL = strSQL & ",tb1.H057" & pINDX.ToString("00") & " As tb1_H057"
        strSQL = strSQL & ",tb1.H058" & pINDX.ToString("00") & " As tb1_H058"
        strSQL = strSQL & ",tb1.H059" & pINDX.ToString("00") & " As tb1_H059"
        strSQL = strSQL & ",tb1.H060" & pINDX.ToString("00") & " As tb1_H060"

        strSQL = strSQL & " from 様式21HF2 As tb1 "
        strSQL = strSQL & "  where tb1.年度='" & pﾈﾝﾄﾞ & "'"
        strSQL = strSQL & "   and   tb1.都道府県番号=" & pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        strSQL = strSQL & "   and   tb1.保険者番号=" & pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ

        strSQL = strSQL & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "
        Dim WR_年度 As Date
        Dim WR_TCD As String
        Dim WR_HCD As String
        Dim wkVAL As String
        Dim W34 As String
        Dim gyoINDX As String
        Dim i As Integer
        Dim j As Integer

        Dim W_WRLINE As String

        基FD021F202 = False

        sw = New StreamWriter(pPATH, True, System.Text.Encoding.GetEncoding(932))
        cSWF = True
        Try
            OUTCNT = 0
            drc = DBC.ExecuteSql2(strSQL)

            If drc.HasRows = True Then
                Do Until drc.Read() = False
                    WR_年度 = drc("tb1_年度")
                    wkVAL = drc("tb1_年度")
                    WR_TCD = drc("tb1_都道府県番号")
                    WR_HCD = Refer("保険者マスタ", "OLDHCD", "HCD=" & drc("tb1_保険者番号"))
                    If WR_HCD = "0" Then
                        WR_HCD = ""
                    End If
                    W34 = Val(If(WR_HCD <> "", WR_HCD, drc("tb1_保険者番号"))).ToString("000")
                    ' p行 becomes two digits after "1F2", so p行 2 gives the record type "1F202".
                    gyoINDX = p行.ToString("00")

                    W_WRLINE = ""
                    '-------------------------------------------------
                    '   請求書情報を編集する
                    '-------------------------------------------------
                    W_WRLINE = W_WRLINE & """" & "1F2" & gyoINDX
                    W_WRLINE = W_WRLINE & WR_年度.ToString("yyyy").Substring(2, 2)
                    W_WRLINE = W_WRLINE & Val(drc("tb1_都道府県番号")).ToString("00")
                    W_WRLINE = W_WRLINE & W34 & """"
                    ' H010 is written as a quoted text field, with each embedded double quote
                    ' doubled, so ab"c is written as "ab""c". The numeric fields that follow are
                    ' written without quotes.
                    W_WRLINE = W_WRLINE & ",""" & drc("tb1_H010").ToString().Replace("""", """""") & """"
                    W_WRLINE = W_WRLINE & "," & drc("tb1_H056")
                    W_WRLINE = W_WRLINE & "," & drc("tb1_H057")
                    W_WRLINE = W_WRLINE & "," & drc("tb1_H058")
                    W_WRLINE = W_WRLINE & "," & drc("tb1_H059")
                    W_WRLINE = W_WRLINE & "," & drc("tb1_H060")

                    sw.WriteLine(CNM_CUT(W_WRLINE))
                    OUTCNT = OUTCNT + 1
                Loop
            End If

            sw.Close()
            cSWF = False
        Catch ex As Exception
            Throw New Exception("基FD021F202 " & ex.Message, ex)
        Finally
            If cSWF = True Then
                sw.Close()
            End If
            '対象データ０件の場合ファイルを削除する
            If OUTCNT = 0 And File.Exists(pPATH) = True AndAlso New FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            If drc IsNot Nothing Then
                drc.Dispose()
            End If
        End Try

        基FD021F202 = True

    End Function
    ''' <summary>
    ''' Exports the H056I–H060I columns of the matching 様式21HF2 row in the same line layout. The
    ''' record type is fixed, and a constant zero is placed where the indexed exports put their text
    ''' field.
    ''' </summary>
    Public Function 基FD021F203(pPATH As String, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim drc As OdbcDataReader = Nothing
        Dim strSQL As String = ""
        Dim strWK As String = ""
        Dim sw As StreamWriter
        Dim cSWF As Boolean = False

        strSQL = "select "
        strSQL = strSQL & " tb1.年度 As tb1_年度"
        strSQL = strSQL & ",tb1.都道府県番号 As tb1_都道府県番号"
        strSQL = strSQL & ",tb1.保険者番号 As tb1_保険者番号"
        strSQL = strSQL & ",tb1.H056I As tb1_H056I"
        strSQL = strSQL & ",tb1.H057I As tb1_H057I"
        strSQL = strSQL & ",tb1.H058I As tb1_H058I"
        strSQL = strSQL & ",tb1.H059I As tb1_H059I"
        strSQL = strSQL & ",tb1.H060I As tb1_H060I"

        strSQL = strSQL & " from 様式21HF2 As tb1 "
        strSQL = strSQL & "  where tb1.年度='" & pﾈﾝﾄﾞ & "'"
        strSQL = strSQL & "   and   tb1.都道府県番号=" & pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        strSQL = strSQL & "   and   tb1.保険者番号=" & pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ

        strSQL = strSQL & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "
        Dim WR_年度 As Date
        Dim WR_TCD As String
        Dim WR_HCD As String
        Dim wkVAL As String
        Dim W34 As String
        Dim gyoINDX As Integer
        Dim i As Integer
        Dim j As Integer

        Dim W_WRLINE As String

        基FD021F203 = False

        sw = New StreamWriter(pPATH, True, System.Text.Encoding.GetEncoding(932))
        cSWF = True
        Try
            OUTCNT = 0
            drc = DBC.ExecuteSql2(strSQL)

            If drc.HasRows = True Then
                Do Until drc.Read() = False
                    WR_年度 = drc("tb1_年度")
                    wkVAL = drc("tb1_年度")
                    WR_TCD = drc("tb1_都道府県番号")
                    WR_HCD = Refer("保険者マスタ", "OLDHCD", "HCD=" & drc("tb1_保険者番号"))
                    If WR_HCD = "0" Then
                        WR_HCD = ""
                    End If
                    W34 = Val(If(WR_HCD <> "", WR_HCD, drc("tb1_保険者番号"))).ToString("000")

                    ' The record type here is always 1F206, whatever the caller passes; only the
                    ' year, prefecture and insurer parts of the key vary.
                    W_WRLINE = ""
                    '-------------------------------------------------
                    '   請求書情報を編集する
                    '-------------------------------------------------
                    W_WRLINE = W_WRLINE & """" & "1F206"
                    W_WRLINE = W_WRLINE & WR_年度.ToString("yyyy").Substring(2, 2)
                    W_WRLINE = W_WRLINE & Val(drc("tb1_都道府県番号")).ToString("00")
                    W_WRLINE = W_WRLINE & W34 & """"
                    ' A literal 0 fills the first data field, so the five I-columns line up with
                    ' the numeric positions used in 基FD021F202 lines.
                    W_WRLINE = W_WRLINE & "," & (0)
                    W_WRLINE = W_WRLINE & "," & drc("tb1_H056I")
                    W_WRLINE = W_WRLINE & "," & drc("tb1_H057I")
                    W_WRLINE = W_WRLINE & "," & drc("tb1_H058I")
                    W_WRLINE = W_WRLINE & "," & drc("tb1_H059I")
                    W_WRLINE = W_WRLINE & "," & drc("tb1_H060I")

                    sw.WriteLine(CNM_CUT(W_WRLINE))
                    OUTCNT = OUTCNT + 1
                Loop
            End If

            sw.Close()
            cSWF = False
        Catch ex As Exception
            Throw New Exception("基FD021F203 " & ex.Message, ex)
        Finally
            If cSWF = True Then
                sw.Close()
            End If
            '対象データ０件の場合ファイルを削除する
            If OUTCNT = 0 And File.Exists(pPATH) = True AndAlso New FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            If drc IsNot Nothing Then
                drc.Dispose()
            End If
        End Try

        基FD021F203 = True

    End Function

    ''' <summary>
    ''' Writes input values from 入力WK back into 様式21HF2 as H001. It uses only rows tagged 1F2 with
    ''' kind 1 whose 年度/TCD/HCD are marked selected in CONTL. It returns False only when 入力WK is
    ''' Nothing.
    ''' </summary>
    Public Function 基FD021F2入1() As Boolean
        基FD021F2入1 = False

        Try
            Dim strSQL As String
            Dim intRET As Integer
            If 入力WK Is Nothing Then
                Return False
            End If

            strSQL = ""

            ' 入力WK holds fields in the first dimension and rows in the second. Processing stops at
            ' the first row whose field 0 is Nothing or empty, so every row after a blank row is
            ' ignored.
            For i = 0 To 入力WK.GetLength(1) - 1
                If 入力WK(0, i) Is Nothing OrElse 入力WK(0, i) = "" Then
                    Exit For
                End If
                Dim strNENDO1 As String = 入力WK(21, i)
                ' Field 21 must be a date of at least eight characters such as "20230401", which
                ' becomes "2023/04/01" for the WHERE clause. A shorter value throws before the row
                ' filter is checked, and the error is rethrown with the method name.
                Dim strNENDO2 As String = strNENDO1.Substring(0, 4) & "/" & strNENDO1.Substring(4, 2) & "/" & strNENDO1.Substring(6, 2)
                ' A row is written only when all three conditions hold. The SEL value is looked up
                ' in CONTL with the raw eight-digit 年度, together with TCD and HCD taken from
                ' fields 22 and 23.
                If 入力WK(25, i) = "1F2" And 入力WK(24, i) = 1 And ワーク参照2("CONTL", "SEL", "NENDO = " & 入力WK(21, i) & " AND TCD = " & 入力WK(22, i) & " AND HCD = " & 入力WK(23, i), 0) = 1 Then
                    Dim wkStr As String = ""
                    wkStr = ""

                    strSQL = ""
                    strSQL = strSQL & "UPDATE 様式21HF2"
                    strSQL = strSQL & "   SET "

                    ' wkStr starts empty and becomes a comma after the first assignment, so the
                    ' pattern can chain several SET items. Here only H001 is set, from field 1.
                    If 入力WK(24, i) = 1 Then strSQL = strSQL & wkStr & "H001 = " & 数値項目値(入力WK(1, i)) : wkStr = ","

                    '  WHERE句
                    strSQL = strSQL & " WHERE "
                    strSQL = strSQL & "年度 = '" & strNENDO2 & "'"
                    strSQL = strSQL & " AND 都道府県番号 = " & 入力WK(22, i)
                    strSQL = strSQL & " AND 保険者番号 = " & 入力WK(23, i)

                    ' The UPDATE changes only existing rows that match 年度, prefecture and insurer;
                    ' no row is inserted when none match.
                    If 入力WK(24, i) = 1 Then intRET = DBC.ExecuteSql5(strSQL)

                End If
            Next
        Catch ex As Exception
            Throw New Exception("基FD021F2入1 " & ex.Message, ex)
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Writes one indexed column group from 入力WK into 様式21HF2. gNO1 selects which rows qualify by
    ''' field 24, and gINDX picks the column suffix, mirroring the pINDX columns read by 基FD021F202.
    ''' </summary>
    Public Function 基FD021F2入2(gINDX As Integer, gNO1 As Integer) As Boolean
        基FD021F2入2 = False

        Try
            Dim strSQL As String
            Dim intRET As Integer
            If 入力WK Is Nothing Then
                Return False
            End If

            strSQL = ""

            For i = 0 To 入力WK.GetLength(1) - 1
                If 入力WK(0, i) Is Nothing OrElse 入力WK(0, i) = "" Then
                    Exit For
                End If
                Dim strNENDO1 As String = 入力WK(21, i)
                Dim strNENDO2 As String = strNENDO1.Substring(0, 4) & "/" & strNENDO1.Substring(4, 2) & "/" & strNENDO1.Substring(6, 2)
                ' This uses the same filter as 基FD021F2入1, except that the required field-24 value
                ' is gNO1 instead of 1.
                If 入力WK(25, i) = "1F2" And 入力WK(24, i) = gNO1 And ワーク参照2("CONTL", "SEL", "NENDO = " & 入力WK(21, i) & " AND TCD = " & 入力WK(22, i) & " AND HCD = " & 入力WK(23, i), 0) = 1 Then
                    Dim wkStr As String = ""
                    wkStr = ""

                    strSQL = ""
                    strSQL = strSQL & "UPDATE 様式21HF2"
                    strSQL = strSQL & "   SET "

                    ' gINDX 3 targets H01003 and the matching H056–H060 columns. The text field
                    ' goes through ToSqlTextLiteral, and fields 2 to 6 go through 数値項目値 in the
                    ' order H056 to H060.
                    If 入力WK(24, i) = gNO1 Then strSQL = strSQL & wkStr & "H010" & Val(gINDX).ToString("00") & " = " & ToSqlTextLiteral(入力WK(1, i)) : wkStr = ","
                    If 入力WK(24, i) = gNO1 Then strSQL = strSQL & wkStr & "H056" & Val(gINDX).ToString("00") & " = " & 数値項目値(入力WK(2, i)) : wkStr = ","
                    If 入力WK(24, i) = gNO1 Then strSQL = strSQL & wkStr & "H057" & Val(gINDX).ToString("00") & " = " & 数値項目値(入力WK(3, i)) : wkStr = ","
                    If 入力WK(24, i) = gNO1 Then strSQL = strSQL & wkStr & "H058" & Val(gINDX).ToString("00") & " = " & 数値項目値(入力WK(4, i)) : wkStr = ","
                    If 入力WK(24, i) = gNO1 Then strSQL = strSQL & wkStr & "H059" & Val(gINDX).ToString("00") & " = " & 数値項目値(入力WK(5, i)) : wkStr = ","
                    If 入力WK(24, i) = gNO1 Then strSQL = strSQL & wkStr & "H060" & Val(gINDX).ToString("00") & " = " & 数値項目値(入力WK(6, i)) : wkStr = ","


                    '  WHERE句
                    strSQL = strSQL & " WHERE "
                    strSQL = strSQL & "年度 = '" & strNENDO2 & "'"
                    strSQL = strSQL & " AND 都道府県番号 = " & 入力WK(22, i)
                    strSQL = strSQL & " AND 保険者番号 = " & 入力WK(23, i)

                    ' The statement runs once per qualifying row; its return value is kept in
                    ' intRET but not checked.
                    If 入力WK(24, i) = gNO1 Then intRET = DBC.ExecuteSql5(strSQL)

                End If
            Next
        Catch ex As Exception
            Throw New Exception("基FD021F2入2 " & ex.Message, ex)
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Writes the H056I–H060I values from input fields 2 to 6 for rows with field-24 value 6. It
    ''' also copies the 算定省令 value from CONTL into 省令8条 on the same row.
    ''' </summary>
    Public Function 基FD021F2入3() As Boolean
        基FD021F2入3 = False

        Try
            Dim strSQL As String
            Dim intRET As Integer
            If 入力WK Is Nothing Then
                Return False
            End If

            strSQL = ""

            For i = 0 To 入力WK.GetLength(1) - 1
                If 入力WK(0, i) Is Nothing OrElse 入力WK(0, i) = "" Then
                    Exit For
                End If
                Dim strNENDO1 As String = 入力WK(21, i)
                Dim strNENDO2 As String = strNENDO1.Substring(0, 4) & "/" & strNENDO1.Substring(4, 2) & "/" & strNENDO1.Substring(6, 2)
                Dim strTCD As String = 入力WK(22, i)
                Dim strHCD As String = 入力WK(23, i)

                ' The same filter applies with kind 6, which pairs with the I-columns that
                ' 基FD021F203 exports.
                If 入力WK(25, i) = "1F2" And 入力WK(24, i) = 6 And ワーク参照2("CONTL", "SEL", "NENDO = " & 入力WK(21, i) & " AND TCD = " & 入力WK(22, i) & " AND HCD = " & 入力WK(23, i), 0) = 1 Then
                    Dim wkStr As String = ""
                    wkStr = ""

                    strSQL = ""
                    strSQL = strSQL & "UPDATE 様式21HF2"
                    strSQL = strSQL & "   SET "

                    If 入力WK(24, i) = 6 Then strSQL = strSQL & wkStr & "H056I = " & 数値項目値(入力WK(2, i)) : wkStr = ","
                    If 入力WK(24, i) = 6 Then strSQL = strSQL & wkStr & "H057I = " & 数値項目値(入力WK(3, i)) : wkStr = ","
                    If 入力WK(24, i) = 6 Then strSQL = strSQL & wkStr & "H058I = " & 数値項目値(入力WK(4, i)) : wkStr = ","
                    If 入力WK(24, i) = 6 Then strSQL = strSQL & wkStr & "H059I = " & 数値項目値(入力WK(5, i)) : wkStr = ","
                    If 入力WK(24, i) = 6 Then strSQL = strSQL & wkStr & "H060I = " & 数値項目値(入力WK(6, i)) : wkStr = ","

                    ' 省令8条 is looked up with the raw eight-digit 年度, while the WHERE clause below
                    ' uses the slash-separated form. The looked-up value is wrapped in single
                    ' quotes as a text literal.
                    strSQL = strSQL & wkStr & "省令8条 = '" &
                        ワーク参照2("CONTL", "算定省令", "NENDO=" & strNENDO1 & " AND TCD=" & strTCD & " AND HCD=" & strHCD, 0) & "'"
                    wkStr = ","

                    '  WHERE句
                    strSQL = strSQL & " WHERE "
                    strSQL = strSQL & "年度 = '" & strNENDO2 & "'"
                    strSQL = strSQL & " AND 都道府県番号 = " & 入力WK(22, i)
                    strSQL = strSQL & " AND 保険者番号 = " & 入力WK(23, i)

                    If 入力WK(24, i) = 6 Then intRET = DBC.ExecuteSql5(strSQL)

                End If
            Next
        Catch ex As Exception
            Throw New Exception("基FD021F2入3 " & ex.Message, ex)
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Deletes 様式21HF2 rows for each CONTL entry flagged for deletion. Processing stops at the
    ''' first CONTL row whose field 0 is empty, and any failure is rethrown with the method name.
    ''' </summary>
    Public Function 基FD021F2削() As Boolean
        Dim i As Integer
        Dim strSQL As String
        Dim intRET As Integer
        基FD021F2削 = False

        Try
            strSQL = ""
            For i = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, i) = "" Then
                    Exit For
                End If
                ' A CONTL row qualifies only when its field 106 is 1 and its field 13 is 0.
                If CONTL(106, i) = 1 And CONTL(13, i) = 0 Then
                    Dim strNENDO1 As String = CONTL(1, i)
                    ' The eight-digit 年度 is parsed into a DateTime and then implicitly converted
                    ' back to a String. The literal compared with 年度 therefore follows the current
                    ' culture's default date format, unlike the fixed yyyy/MM/dd text used by the
                    ' update methods.
                    Dim strNENDO2 As String = DateTime.Parse(strNENDO1.Substring(0, 4) & "/" & strNENDO1.Substring(4, 2) & "/" & strNENDO1.Substring(6, 2))

                    strSQL = ""
                    strSQL = strSQL & "DELETE FROM 様式21HF2"
                    '  WHERE句
                    strSQL = strSQL & " WHERE "
                    strSQL = strSQL & "年度 = '" & strNENDO2 & "'"
                    ' Fields 2 and 3 of the CONTL row supply the prefecture and insurer numbers
                    ' unquoted, matching how the update and export methods compare these columns.
                    strSQL = strSQL & " AND 都道府県番号 = " & CONTL(2, i)
                    strSQL = strSQL & " AND 保険者番号 = " & CONTL(3, i)
                    ' Every 様式21HF2 row matching the three keys is removed; zero matches is not
                    ' treated as an error.
                    intRET = DBC.ExecuteSql5(strSQL)

                End If
            Next
            ' True is returned only after all CONTL rows up to the first empty one have been
            ' processed without an exception.
            Return True

        Catch ex As Exception
            Throw New Exception("基FD021F2削 " & ex.Message, ex)
        End Try
    End Function
End Class
