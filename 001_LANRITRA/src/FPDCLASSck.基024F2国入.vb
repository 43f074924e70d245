Imports System.Web
Imports System.Data.SqlClient
Imports System.Data.Odbc
Imports System.IO
Imports System.Text
Imports System.Math

Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Copies each qualifying row of the shared worksheet 様式24HF02WK into the 様式24HF02 table, one
    ''' UPDATE per row, keyed by year, prefecture and provider number. It returns False without
    ''' touching the database only when no worksheet is loaded. Otherwise it returns True after the
    ''' loop, and any failure is rethrown with the method name prefixed. The sibling 基024F2続国入
    ''' builds the same SET list but targets 様式24HF02N and selects rows whose field 3 is 2 rather
    ''' than 1.
    ''' </summary>
    Public Function 基024F2国入(ByVal pﾈﾝﾄﾞ As String) As Boolean
        Dim wIDO As String
        Dim wKEIDO As String
        Dim wCHK As Double
        Dim wRET As Integer

        基024F2国入 = False
        Try
            If IsNothing(様式24HF02WK) Then
                基024F2国入 = False
                Exit Function
            End If

            Dim wSQL As String = ""
            ' The array is indexed (field, row), so dimension 1 is the row count, and fields 0 to
            ' 38 are read for each row.
            For I = 0 To 様式24HF02WK.GetLength(1) - 1

                ' Processing ends at the first row whose field 0 is Nothing or whose field 1 is
                ' empty, so rows after such a gap are never written.
                If IsNothing(様式24HF02WK(0, I)) Then
                    Exit For
                End If
                If 様式24HF02WK(1, I) = "" Then
                    Exit For
                End If


                ' The CONTL lookup needs pﾈﾝﾄﾞ to parse as a date, which is then reformatted as
                ' yyyyMMdd; for example, "2019/04/01" becomes "20190401". A value that does not
                ' parse makes DateTime.Parse throw, which ends the whole loop. TCD and HCD take
                ' the raw worksheet cells 1 and 2, inserted without quoting.
                wCHK = ワーク参照2("CONTL", "SEL", "NENDO='" & DateTime.Parse(pﾈﾝﾄﾞ).ToString("yyyyMMdd") & "' AND TCD=" & 様式24HF02WK(1, I) & " AND HCD=" & 様式24HF02WK(2, I), 0)
                ' A row is updated only when the lookup returns 1 and field 3 equals 1. Field 3 is
                ' compared as a number, so it must convert to one.
                If wCHK = 1 And 様式24HF02WK(3, I) = 1 Then

                    wIDO = ""
                    wKEIDO = ""
                    wSQL = ""
                    wSQL = wSQL & "UPDATE 様式24HF02"
                    wSQL = wSQL & "   SET "
                    ' wIDO is empty only for the first assignment, so the SET list starts without
                    ' a comma and every later column is preceded by one. Val keeps only a leading
                    ' number, so a blank cell is stored as 0 and "12ab" as 12.
                    wSQL = wSQL & wIDO & "H001 = " & Val(様式24HF02WK(4, I))
                    wIDO = ","
                    ' Fields 5 to 32 form four blocks of seven, one block per two-digit suffix:
                    ' the text column H010xx, then H056xx, H066xx and H057xx to H060xx. For
                    ' example, fields 12 to 18 feed the 02 columns. Text cells go through
                    ' SQL文字_189 for quoting.
                    wSQL = wSQL & wIDO & "H01001 = " & SQL文字_189(様式24HF02WK(5, I))
                    wIDO = ","
                    wSQL = wSQL & wIDO & "H05601 = " & Val(様式24HF02WK(6, I))
                    wIDO = ","
                    wSQL = wSQL & wIDO & "H06601 = " & Val(様式24HF02WK(7, I))
                    wIDO = ","
                    wSQL = wSQL & wIDO & "H05701 = " & Val(様式24HF02WK(8, I))
                    wIDO = ","
                    wSQL = wSQL & wIDO & "H05801 = " & Val(様式24HF02WK(9, I))
                    wIDO = ","
                    wSQL = wSQL & wIDO & "H05901 = " & Val(様式24HF02WK(10, I))
                    wIDO = ","
                    wSQL = wSQL & wIDO & "H06001 = " & Val(様式24HF02WK(11, I))
                    wIDO = ","
                    wSQL = wSQL & wIDO & "H01002 = " & SQL文字_189(様式24HF02WK(12, I))
                    wIDO = ","
                    wSQL = wSQL & wIDO & "H05602 = " & Val(様式24HF02WK(13, I))
                    wIDO = ","
                    wSQL = wSQL & wIDO & "H06602 = " & Val(様式24HF02WK(14, I))
                    wIDO = ","
                    wSQL = wSQL & wIDO & "H05702 = " & Val(様式24HF02WK(15, I))
                    wIDO = ","
                    wSQL = wSQL & wIDO & "H05802 = " & Val(様式24HF02WK(16, I))
                    wIDO = ","
                    wSQL = wSQL & wIDO & "H05902 = " & Val(様式24HF02WK(17, I))
                    wIDO = ","
                    wSQL = wSQL & wIDO & "H06002 = " & Val(様式24HF02WK(18, I))
                    wIDO = ","
                    wSQL = wSQL & wIDO & "H01003 = " & SQL文字_189(様式24HF02WK(19, I))
                    wIDO = ","
                    wSQL = wSQL & wIDO & "H05603 = " & Val(様式24HF02WK(20, I))
                    wIDO = ","
                    wSQL = wSQL & wIDO & "H06603 = " & Val(様式24HF02WK(21, I))
                    wIDO = ","
                    wSQL = wSQL & wIDO & "H05703 = " & Val(様式24HF02WK(22, I))
                    wIDO = ","
                    wSQL = wSQL & wIDO & "H05803 = " & Val(様式24HF02WK(23, I))
                    wIDO = ","
                    wSQL = wSQL & wIDO & "H05903 = " & Val(様式24HF02WK(24, I))
                    wIDO = ","
                    wSQL = wSQL & wIDO & "H06003 = " & Val(様式24HF02WK(25, I))
                    wIDO = ","
                    wSQL = wSQL & wIDO & "H01004 = " & SQL文字_189(様式24HF02WK(26, I))
                    wIDO = ","
                    wSQL = wSQL & wIDO & "H05604 = " & Val(様式24HF02WK(27, I))
                    wIDO = ","
                    wSQL = wSQL & wIDO & "H06604 = " & Val(様式24HF02WK(28, I))
                    wIDO = ","
                    wSQL = wSQL & wIDO & "H05704 = " & Val(様式24HF02WK(29, I))
                    wIDO = ","
                    wSQL = wSQL & wIDO & "H05804 = " & Val(様式24HF02WK(30, I))
                    wIDO = ","
                    wSQL = wSQL & wIDO & "H05904 = " & Val(様式24HF02WK(31, I))
                    wIDO = ","
                    wSQL = wSQL & wIDO & "H06004 = " & Val(様式24HF02WK(32, I))
                    wIDO = ","
                    wSQL = wSQL & wIDO & "H056I = " & Val(様式24HF02WK(33, I))
                    wIDO = ","
                    wSQL = wSQL & wIDO & "H066I = " & Val(様式24HF02WK(34, I))
                    wIDO = ","
                    wSQL = wSQL & wIDO & "H057I = " & Val(様式24HF02WK(35, I))
                    wIDO = ","
                    wSQL = wSQL & wIDO & "H058I = " & Val(様式24HF02WK(36, I))
                    wIDO = ","
                    wSQL = wSQL & wIDO & "H059I = " & Val(様式24HF02WK(37, I))
                    wIDO = ","
                    wSQL = wSQL & wIDO & "H060I = " & Val(様式24HF02WK(38, I))
                    wIDO = ","
                    ' The WHERE clause uses pﾈﾝﾄﾞ exactly as passed, not the yyyyMMdd form used
                    ' for CONTL. SQL数値_189 throws a FormatException if field 1 or 2 is not
                    ' numeric, and that ends the loop for all remaining rows.
                    wSQL = wSQL & " WHERE "
                    wSQL = wSQL & "年度 = " & SQL文字_189(pﾈﾝﾄﾞ)
                    wSQL = wSQL & " AND 都道府県番号 = " & SQL数値_189(様式24HF02WK(1, I))
                    wSQL = wSQL & " AND 保険者番号 = " & SQL数値_189(様式24HF02WK(2, I))
                    ' The affected-row count is not checked, so a row with no matching record
                    ' updates nothing and raises no error.
                    wRET = DBC.ExecuteSql5(wSQL)
                End If
            Next

            基024F2国入 = True
        Catch ex As Exception
            Throw New Exception("基024F2国入 " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Appends one CSV line to pPATH for each 様式24HF02N row matching the year, prefecture and
    ''' provider. Each line holds a quoted key and the H001 value. OUTCNT is reset to this call's
    ''' line count, CHKCNT accumulates it, and a file left empty is deleted. It returns True on
    ''' success; every failure inside the Try is rethrown wrapped, so False is never returned.
    ''' </summary>
    Public Function 基FD024F2続01(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim wCmd As OdbcDataReader = Nothing
        Dim wSQL As String = ""
        Dim wREC As String = ""
        Dim wFlag As Boolean = False

        wSQL = "select "
        wSQL = wSQL & " tb1.年度 As tb1_年度"
        wSQL = wSQL & ",tb1.都道府県番号 As tb1_都道府県番号"
        wSQL = wSQL & ",tb1.保険者番号 As tb1_保険者番号"
        wSQL = wSQL & ",tb1.H001 As tb1_H001"

        wSQL = wSQL & " from 様式24HF02N As tb1 "

        ' The query is built before the file is opened. A non-numeric prefecture or provider
        ' number therefore makes SQL数値_189 throw here, unwrapped and before any file is created.
        wSQL = wSQL & "  where tb1.年度=" & SQL文字_189(pﾈﾝﾄﾞ) & "   and   tb1.都道府県番号=" & SQL数値_189(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   tb1.保険者番号=" & SQL数値_189(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        wSQL = wSQL & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD024F2続01 = False

        'CSV書込み
        Dim wENC As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        ' The writer appends in Shift-JIS (code page 932). It is created outside the Try, so an
        ' open failure propagates unwrapped and the Finally block does not run.
        Dim writer As New StreamWriter(pPATH, True, wENC)
        ' wFlag stays True while the writer is open and is cleared only after the normal Close, so
        ' the Finally block closes the writer only on the exception path.
        wFlag = True

        Try
            ' OUTCNT is a shared field and is reset here so that it counts only the lines this
            ' call writes.
            OUTCNT = 0
            wCmd = DBC.ExecuteSql2(wSQL)
            If wCmd.HasRows Then
                While wCmd.Read

                    Dim ftyp_Nen As Date
                    Dim ftyp_Tdfk As String
                    Dim ftyp_Hcd As String
                    Dim ftyp_wTok As String


                    ' 年度 must convert with CDate, because the key uses the last two digits of its
                    ' year.
                    ftyp_Nen = CDate(wCmd("tb1_年度"))
                    ftyp_Tdfk = wCmd("tb1_年度")
                    '都道府県
                    ftyp_Tdfk = wCmd("tb1_都道府県番号")
                    '保険者
                    ftyp_Hcd = Refer("保険者マスタ", "OLDHCD", "HCD=" & wCmd("tb1_保険者番号"))
                    ' An OLDHCD of "0" from the provider master counts as absent, so the provider
                    ' number from the row is used instead.
                    If ftyp_Hcd = "0" Then
                        ftyp_Hcd = ""
                    End If

                    ' Val followed by the "000" format pads the chosen number to three digits; for
                    ' example, 7 becomes "007".
                    ftyp_wTok = If(ftyp_Hcd <> "", ftyp_Hcd, wCmd("tb1_保険者番号"))
                    ftyp_wTok = Val(ftyp_wTok).ToString("000")


                    ' The key is "4F601", then the two-digit year, the two-digit prefecture and
                    ' the three-digit provider. For example, year 2019, prefecture 13 and provider
                    ' 7 give "4F6011913007".
                    wREC = ""
                    '都道府県
                    wREC &= """" & "4F601" & ftyp_Nen.ToString("yyyy").Substring(2, 2) & Val(wCmd("tb1_都道府県番号")).ToString("00") & ftyp_wTok & """"
                    ' H001 is written unquoted, as read from the reader.
                    wREC &= "," & wCmd("tb1_H001")
                    writer.WriteLine(CNM_CUT(wREC))
                    OUTCNT = OUTCNT + 1
                End While
            End If
            writer.Close()
            wFlag = False
        Catch ex As Exception
            Throw New Exception("基FD024F2続01 " & ex.Message, ex)
        Finally
            If wFlag = True Then
                writer.Close()
            End If
            ' The file is deleted only when this call wrote nothing and the file is still empty,
            ' so content written by earlier calls is kept. Otherwise OUTCNT is added to CHKCNT,
            ' which also happens on the exception path.
            If OUTCNT = 0 And File.Exists(pPATH) = True AndAlso New FileInfo(pPATH).Length = 0 Then
                'ファイル削除
                File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            If wCmd IsNot Nothing Then
                wCmd.Dispose()
            End If
        End Try

        基FD024F2続01 = True
    End Function

    ''' <summary>
    ''' Same flow as 基FD024F2続01, except that pINDX selects the two-digit column suffix and p行
    ''' becomes the two-digit code after "4F6" in the key. Each line holds the key, the quoted H010
    ''' text, and the H056, H066 and H057 to H060 values.
    ''' </summary>
    Public Function 基FD024F2続02(ByVal pPATH As String, ByVal pINDX As Integer, ByVal p行 As Integer, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim wCmd As OdbcDataReader = Nothing
        Dim wSQL As String = ""
        Dim wREC As String = ""
        Dim wFlag As Boolean = False

        wSQL = "select "
        wSQL = wSQL & " tb1.年度 As tb1_年度"
        wSQL = wSQL & ",tb1.都道府県番号 As tb1_都道府県番号"
        wSQL = wSQL & ",tb1.保険者番号 As tb1_保険者番号"
        ' pINDX is formatted with "00", so pINDX=3 reads H01003, H05603 and so on. A value of 100
        ' or more gives three digits and names a different column.
        wSQL = wSQL & ",tb1.H010" & pINDX.ToString("00") & " As tb1_H010"
        wSQL = wSQL & ",tb1.H056" & pINDX.ToString("00") & " As tb1_H056"
        wSQL = wSQL & ",tb1.H066" & pINDX.ToString("00") & " As tb1_H066"
        wSQL = wSQL & ",tb1.H057" & pINDX.ToString("00") & " As tb1_H057"
        wSQL = wSQL & ",tb1.H058" & pINDX.ToString("00") & " As tb1_H058"
        wSQL = wSQL & ",tb1.H059" & pINDX.ToString("00") & " As tb1_H059"
        wSQL = wSQL & ",tb1.H060" & pINDX.ToString("00") & " As tb1_H060"

        wSQL = wSQL & " from 様式24HF02N As tb1 "

        wSQL = wSQL & "  where tb1.年度=" & SQL文字_189(pﾈﾝﾄﾞ) & "   and   tb1.都道府県番号=" & SQL数値_189(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   tb1.保険者番号=" & SQL数値_189(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        wSQL = wSQL & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD024F2続02 = False

        'CSV書込み
        Dim wENC As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim writer As New StreamWriter(pPATH, True, wENC)
        wFlag = True

        Try
            OUTCNT = 0
            wCmd = DBC.ExecuteSql2(wSQL)
            If wCmd.HasRows Then
                While wCmd.Read

                    Dim ftyp_Nen As Date
                    Dim ftyp_Tdfk As String
                    Dim ftyp_Hcd As String
                    Dim ftyp_wTok As String
                    Dim ftyp_wTok2 As String

                    ftyp_Nen = CDate(wCmd("tb1_年度"))
                    ftyp_Tdfk = wCmd("tb1_年度")
                    '都道府県
                    ftyp_Tdfk = wCmd("tb1_都道府県番号")
                    '保険者
                    ftyp_Hcd = Refer("保険者マスタ", "OLDHCD", "HCD=" & wCmd("tb1_保険者番号"))
                    If ftyp_Hcd = "0" Then
                        ftyp_Hcd = ""
                    End If

                    ftyp_wTok = If(ftyp_Hcd <> "", ftyp_Hcd, wCmd("tb1_保険者番号"))
                    ftyp_wTok = Val(ftyp_wTok).ToString("000")
                    ftyp_wTok2 = p行.ToString("00")

                    ' For example, with p行=3, year 2019, prefecture 13 and provider 7, the key is
                    ' "4F6031913007". 基FD024F2続01 always uses "01" in this position.
                    wREC = ""
                    'グループ
                    wREC &= """" & "4F6" & ftyp_wTok2 & ftyp_Nen.ToString("yyyy").Substring(2, 2) & Val(wCmd("tb1_都道府県番号")).ToString("00") & ftyp_wTok & """"
                    ' H010 is the only value on the line that is written inside double quotes.
                    wREC &= ",""" & wCmd("tb1_H010") & """"
                    wREC &= "," & wCmd("tb1_H056")
                    wREC &= "," & wCmd("tb1_H066")
                    wREC &= "," & wCmd("tb1_H057")
                    wREC &= "," & wCmd("tb1_H058")
                    wREC &= "," & wCmd("tb1_H059")
                    wREC &= "," & wCmd("tb1_H060")
                    writer.WriteLine(CNM_CUT(wREC))
                    OUTCNT = OUTCNT + 1
                End While
            End If
            writer.Close()
            wFlag = False
        Catch ex As Exception
            Throw New Exception("基FD024F2続02 " & ex.Message, ex)
        Finally
            If wFlag = True Then
                writer.Close()
            End If
            If OUTCNT = 0 And File.Exists(pPATH) = True AndAlso New FileInfo(pPATH).Length = 0 Then
                'ファイル削除
                File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            If wCmd IsNot Nothing Then
                wCmd.Dispose()
            End If
        End Try

        基FD024F2続02 = True

    End Function

    Public Function 基FD024F2続03(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim wCmd As OdbcDataReader = Nothing
        Dim wSQL As String = ""
        Dim wREC As String = ""
        Dim wFlag As Boolean = False

        wSQL = "select "
        wSQL = wSQL & " tb1.年度 As tb1_年度"
        wSQL = wSQL & ",tb1.都道府県番号 As tb1_都道府県番号"
        wSQL = wSQL & ",tb1.保険者番号 As tb1_保険者番号"
        wSQL = wSQL & ",tb1.H056I As tb1_H056I"
        wSQL = wSQL & ",tb1.H066I As tb1_H066I"
        wSQL = wSQL & ",tb1.H057I As tb1_H057I"
        wSQL = wSQL & ",tb1.H058I As tb1_H058I"
        wSQL = wSQL & ",tb1.H059I As tb1_H059I"
        wSQL = wSQL & ",tb1.H060I As tb1_H060I"

        wSQL = wSQL & " from 様式24HF02N As tb1 "

        wSQL = wSQL & "  where tb1.年度=" & SQL文字_189(pﾈﾝﾄﾞ) & "   and   tb1.都道府県番号=" & SQL数値_189(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   tb1.保険者番号=" & SQL数値_189(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        wSQL = wSQL & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD024F2続03 = False

        'CSV書込み
        Dim wENC As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim writer As New StreamWriter(pPATH, True, wENC)
        wFlag = True

        Try
            OUTCNT = 0
            wCmd = DBC.ExecuteSql2(wSQL)
            If wCmd.HasRows Then
                While wCmd.Read

                    Dim ftyp_Nen As Date
                    Dim ftyp_Tdfk As String
                    Dim ftyp_Hcd As String
                    Dim ftyp_wTok As String

                    ftyp_Nen = CDate(wCmd("tb1_年度"))
                    ftyp_Tdfk = wCmd("tb1_年度")
                    '都道府県
                    ftyp_Tdfk = wCmd("tb1_都道府県番号")
                    '保険者
                    ftyp_Hcd = Refer("保険者マスタ", "OLDHCD", "HCD=" & wCmd("tb1_保険者番号"))
                    If ftyp_Hcd = "0" Then
                        ftyp_Hcd = ""
                    End If

                    ftyp_wTok = If(ftyp_Hcd <> "", ftyp_Hcd, wCmd("tb1_保険者番号"))
                    ftyp_wTok = Val(ftyp_wTok).ToString("000")

                    wREC = ""
                    'グループ
                    wREC &= """" & "4F606" & ftyp_Nen.ToString("yyyy").Substring(2, 2) & Val(wCmd("tb1_都道府県番号")).ToString("00") & ftyp_wTok & """"
                    ' The second field is a fixed 0, in the position where 基FD024F2続02 writes the
                    ' quoted H010 text.
                    wREC &= "," & 0
                    wREC &= "," & wCmd("tb1_H056I")
                    wREC &= "," & wCmd("tb1_H066I")
                    wREC &= "," & wCmd("tb1_H057I")
                    wREC &= "," & wCmd("tb1_H058I")
                    wREC &= "," & wCmd("tb1_H059I")
                    wREC &= "," & wCmd("tb1_H060I")
                    writer.WriteLine(CNM_CUT(wREC))
                    OUTCNT = OUTCNT + 1
                End While
            End If
            writer.Close()
            wFlag = False
        Catch ex As Exception
            Throw New Exception("基FD024F2続03 " & ex.Message, ex)
        Finally
            If wFlag = True Then
                writer.Close()
            End If
            If OUTCNT = 0 And File.Exists(pPATH) = True AndAlso New FileInfo(pPATH).Length = 0 Then
                'ファイル削除
                File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            If wCmd IsNot Nothing Then
                wCmd.Dispose()
            End If
        End Try

        基FD024F2続03 = True

    End Function

    ''' <summary>
    ''' Applies imported rows from the shared array 入力WK, indexed (field, row), to the H001 column
    ''' of 様式24HF02N, one UPDATE per qualifying row. It returns False only when no input is loaded.
    ''' Otherwise it returns True, even when no row qualifies, and failures are rethrown wrapped.
    ''' </summary>
    Public Function 基FD024F2続入1() As Boolean
        Dim wIDO As String
        Dim wKEIDO As String
        Dim wDATE As String
        Dim wRET As Integer

        基FD024F2続入1 = False
        Try
            If IsNothing(入力WK) Then
                基FD024F2続入1 = False
                Exit Function
            End If

            Dim wSQL As String = ""
            For I = 0 To 入力WK.GetLength(1) - 1

                ' Here the stop test is on field 0 alone: processing ends at the first row where
                ' it is Nothing or empty.
                If IsNothing(入力WK(0, I)) Then
                    Exit For
                End If
                If 入力WK(0, I) = "" Then
                    Exit For
                End If

                ' Field 21 must hold at least eight characters in yyyyMMdd form, or Substring
                ' throws. For example, "20190401" becomes "2019/04/01" for the WHERE clause.
                wDATE = 入力WK(21, I)
                Dim ftyp_Nd As String = wDATE.Substring(0, 4) & "/" & wDATE.Substring(4, 2) & "/" & wDATE.Substring(6, 2)

                ' A row qualifies only when field 25 is "4F6", field 24 is 1 and the CONTL lookup
                ' returns 1. NENDO is compared with the unquoted field 21, unlike the quoted form
                ' in 基024F2国入. Because And does not short-circuit, the lookup runs for every row.
                If 入力WK(25, I) = "4F6" And 入力WK(24, I) = 1 And ワーク参照2("CONTL", "SEL", "NENDO = " & 入力WK(21, I) & " AND TCD = " & 入力WK(22, I) & " AND HCD = " & 入力WK(23, I), 0) = 1 Then
                    '更新
                    wIDO = ""
                    wKEIDO = ""
                    wSQL = ""
                    wSQL = wSQL & "UPDATE 様式24HF02N"
                    wSQL = wSQL & "   SET "
                    ' This test repeats the outer condition on field 24, so inside this branch the
                    ' SET list always contains H001.
                    If 入力WK(24, I) = 1 Then
                        ' SQL数値_189 throws a FormatException when field 1 is not numeric, where
                        ' the Val calls in 基024F2国入 would store 0.
                        wSQL = wSQL & wIDO & "H001 = " & SQL数値_189(入力WK(1, I))
                        wIDO = ","
                    End If
                    wSQL = wSQL & " WHERE "
                    wSQL = wSQL & "年度 = " & SQL文字_189(ftyp_Nd)
                    wSQL = wSQL & " AND 都道府県番号 = " & SQL数値_189(入力WK(22, I))
                    wSQL = wSQL & " AND 保険者番号 = " & SQL数値_189(入力WK(23, I))

                    If 入力WK(24, I) = 1 Then
                        wRET = DBC.ExecuteSql5(wSQL)
                    End If
                End If
            Next
        Catch ex As Exception
            Throw New Exception("基FD024F2続入1 " & ex.Message, ex)
        End Try

        基FD024F2続入1 = True
    End Function

    ''' <summary>
    ''' Wraps the value in single quotes after doubling every quote inside it, and Nothing becomes
    ''' ''. For example, it's becomes 'it''s'.
    ''' </summary>
    Private Function SQL文字_189(ByVal pVal As String) As String
        Return "'" & If(pVal, "").Replace("'", "''") & "'"
    End Function

    Private Function SQL数値_189(ByVal pVal As String) As String
        Dim wVal As Decimal
        ' The invariant culture with NumberStyles.Number accepts surrounding spaces, a leading
        ' sign, thousands separators and a decimal point. For example, " 1,234.50" becomes
        ' "1234.50" and "007" becomes "7". An empty value, Nothing or other text raises a
        ' FormatException that includes the value in its message.
        If Not Decimal.TryParse(pVal, System.Globalization.NumberStyles.Number, System.Globalization.CultureInfo.InvariantCulture, wVal) Then
            Throw New FormatException("数値ではありません: " & pVal)
        End If
        Return wVal.ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

End Class
