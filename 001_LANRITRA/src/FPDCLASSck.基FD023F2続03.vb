' Exports rows of table 様式23HF02N to a CSV file and keeps that table in step with two class-level
' arrays. The export function appends Shift-JIS lines for one year, prefecture and insurer,
' counting them in the class fields OUTCNT and CHKCNT. Three update functions read the shared
' input array 入力WK and update only rows tagged form "3F6" for one item number: item 1, a
' caller-chosen item, or item 6. The delete and insert functions instead walk the shared CONTL
' array. Every numeric piece of SQL passes through 数値項目_149, which throws FormatException on
' non-numeric text, so one bad cell stops a whole loop.
Option Strict Off
Option Explicit On
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Data.Odbc

Partial Public Class FPDCLASSck

#Region " 様式23HF02N CSV出力 "
    ''' <summary>
    ''' Appends one CSV line per matching row to pPATH and returns True; on any failure it throws
    ''' instead, so a caller never receives False.
    ''' </summary>
    Public Function 基FD023F2続03(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim odrFD As OdbcDataReader = Nothing
        Dim SqlSTRfd As String = ""
        Dim wSTR As String = ""
        ' HEN03 stays True while the writer is open, so the Finally block closes it only when the
        ' Try block did not reach its own Close.
        Dim HEN03 As Boolean = False

        SqlSTRfd = "select "
        SqlSTRfd = SqlSTRfd & " tb1.年度 As tb1_年度"
        SqlSTRfd = SqlSTRfd & ",tb1.都道府県番号 As tb1_都道府県番号"
        SqlSTRfd = SqlSTRfd & ",tb1.保険者番号 As tb1_保険者番号"
        SqlSTRfd = SqlSTRfd & ",tb1.H056I As tb1_H056I"
        SqlSTRfd = SqlSTRfd & ",tb1.H057I As tb1_H057I"
        SqlSTRfd = SqlSTRfd & ",tb1.H058I As tb1_H058I"
        SqlSTRfd = SqlSTRfd & ",tb1.H059I As tb1_H059I"
        SqlSTRfd = SqlSTRfd & ",tb1.H060I As tb1_H060I"
        SqlSTRfd = SqlSTRfd & " from 様式23HF02N As tb1 "
        ' Single quotes in the year are doubled. Prefecture and insurer go through 数値項目_149, so only
        ' numeric text reaches this SQL.
        SqlSTRfd = SqlSTRfd & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        SqlSTRfd = SqlSTRfd & "   and   tb1.都道府県番号=" & 数値項目_149(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)
        SqlSTRfd = SqlSTRfd & "   and   tb1.保険者番号=" & 数値項目_149(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        SqlSTRfd = SqlSTRfd & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD023F2続03 = False

        ' Code page 932 is Shift-JIS. The True argument opens pPATH for appending, so repeated
        ' calls with the same path add lines to one file.
        Dim uenc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim sw As New System.IO.StreamWriter(pPATH, True, uenc)
        HEN03 = True

        Try
            ' OUTCNT is a class field, reset on each call; the Finally block reads it to choose
            ' between deleting the file and adding to CHKCNT.
            OUTCNT = 0
            odrFD = DBC.ExecuteSql2(SqlSTRfd)
            If odrFD.HasRows Then
                ' 読込データがある場合
                While odrFD.Read

                    ' With Option Strict Off the year column is converted to Date implicitly, and
                    ' a value that cannot be read as a date throws here.
                    Dim dtNendo As Date = odrFD("tb1_年度")

                    wSTR = odrFD("tb1_年度")
                    wSTR = odrFD("tb1_都道府県番号")

                    ' When the OLDHCD lookup gives a value other than "" or "0", that value
                    ' replaces the insurer number in the output key.
                    Dim wOLDHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & odrFD("tb1_保険者番号"))
                    If wOLDHCD = "0" Then
                        wOLDHCD = ""
                    End If
                    ' Val drops any non-digit tail, and "000" only pads. For example, insurer 12
                    ' with no old code gives "012", while an old code of 1234 stays "1234".
                    Dim wHCD As String = Val(CStr(If(wOLDHCD <> "", wOLDHCD, odrFD("tb1_保険者番号")))).ToString("000")

                    wSTR = ""
                    ' The quoted key is "3F606", the two-digit year, the two-digit prefecture and
                    ' the insurer code. For example, year 2023/04/01, prefecture 1 and insurer 12
                    ' give "3F6062301012".
                    wSTR = wSTR & """" & "3F606" & dtNendo.ToString("yyyy").Substring(2, 2) & Val(odrFD("tb1_都道府県番号")).ToString("00") & wHCD & """"

                    ' The second CSV field is always the constant 0, ahead of the five H0xxI
                    ' values.
                    wSTR = wSTR & "," & 0

                    ' H056I
                    wSTR = wSTR & "," & odrFD("tb1_H056I")
                    ' H057I
                    wSTR = wSTR & "," & odrFD("tb1_H057I")
                    ' H058I
                    wSTR = wSTR & "," & odrFD("tb1_H058I")
                    ' H059I
                    wSTR = wSTR & "," & odrFD("tb1_H059I")
                    ' H060I
                    wSTR = wSTR & "," & odrFD("tb1_H060I")

                    sw.WriteLine(CNM_CUT(wSTR))
                    OUTCNT = OUTCNT + 1
                End While
            End If
            ' Closing inside Try flushes buffered lines before the Finally block measures the file
            ' length; setting HEN03 False then prevents a second Close.
            sw.Close()
            HEN03 = False
        Catch ex As Exception
            ' The original exception is kept as the inner exception, and the Finally block still
            ' runs before it propagates.
            Throw New Exception("基FD023F2続03 " & ex.Message, ex)
        Finally
            If HEN03 = True Then
                sw.Close()
            End If
            ' This also runs after a failure. With no rows written, the file at pPATH is deleted
            ' only while it is still empty, so lines that earlier calls appended are kept. Otherwise
            ' the rows written are added to CHKCNT, which this class never resets.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            ' odrFD is still Nothing if ExecuteSql2 threw before returning, hence the check before
            ' Dispose.
            If odrFD IsNot Nothing Then
                odrFD.Dispose()
            End If
        End Try

        基FD023F2続03 = True
    End Function
#End Region

#Region " 様式23HF02N 入力データ更新（項目１） "
    ''' <summary>
    ''' Sets H001 from column 1 for each qualifying input row. It returns False only when 入力WK is
    ''' Nothing; otherwise it returns True or throws.
    ''' </summary>
    Public Function 基FD023F2続入1() As Boolean

        基FD023F2続入1 = False

        Try

            If 入力WK Is Nothing Then
                基FD023F2続入1 = False
                Exit Function
            End If

            Dim SqlSTR As String = ""

            ' Columns of 入力WK used here: 0 marks a filled row, 1 to 6 hold values, 21 is the year
            ' as yyyyMMdd digits, 22 the prefecture, 23 the insurer, 24 the item number and 25 the
            ' form code. The loop stops at the first row whose column 0 is Nothing or "".
            For wCNT As Integer = 0 To 入力WK.GetLength(1) - 1

                If 入力WK(0, wCNT) Is Nothing Then Exit For
                If 入力WK(0, wCNT) = "" Then Exit For

                Dim wNendo As String = 入力WK(21, wCNT)
                ' For example, "20230401" becomes "2023/04/01". A year under eight characters
                ' throws here for every row, before the form check.
                Dim dtNendo As String = wNendo.Substring(0, 4) & "/" & wNendo.Substring(4, 2) & "/" & wNendo.Substring(6, 2)

                ' VB "And" does not short-circuit, so the CONTL lookup and its three 数値項目_149 checks
                ' run for every input row. A non-numeric year, prefecture or insurer in any row
                ' therefore throws, even when that row is not form 3F6. Under Option Strict Off
                ' the item column is compared to 1 as a number, so "01" also matches.
                If 入力WK(25, wCNT) = "3F6" And 入力WK(24, wCNT) = 1 _
                And ワーク参照2("CONTL", "SEL", "NENDO = " & 数値項目_149(入力WK(21, wCNT)) & " AND TCD = " & 数値項目_149(入力WK(22, wCNT)) & " AND HCD = " & 数値項目_149(入力WK(23, wCNT)), 0) = 1 Then

                    ' Sql項目 holds the separator for the SET list: empty before the first
                    ' assignment and a comma after it.
                    Dim Sql項目 As String = ""

                    Sql項目 = ""

                    SqlSTR = ""
                    SqlSTR = SqlSTR & "UPDATE 様式23HF02N"
                    SqlSTR = SqlSTR & "   SET "

                    ' The outer test already required item 1, so this branch and the one before
                    ' ExecuteSql5 are taken for every matching row.
                    If 入力WK(24, wCNT) = 1 Then
                        SqlSTR = SqlSTR & Sql項目 & "H001 = " & 数値項目_149(入力WK(1, wCNT))
                        Sql項目 = ","
                    End If

                    SqlSTR = SqlSTR & " WHERE "
                    ' The year is compared as "yyyy/MM/dd" text, and the database converts it for
                    ' the comparison.
                    SqlSTR = SqlSTR & "年度 = '" & dtNendo & "'"
                    SqlSTR = SqlSTR & " AND 都道府県番号 = " & 数値項目_149(入力WK(22, wCNT))
                    SqlSTR = SqlSTR & " AND 保険者番号 = " & 数値項目_149(入力WK(23, wCNT))

                    If 入力WK(24, wCNT) = 1 Then
                        ' A key with no existing row updates nothing; rows for new keys are
                        ' created by 基FD023F2続前.
                        Dim wRET As Integer = DBC.ExecuteSql5(SqlSTR)
                    End If

                End If

            Next

        Catch ex As Exception
            Throw New Exception("基FD023F2続入1 " & ex.Message, ex)
        End Try

        基FD023F2続入1 = True

    End Function
#End Region
#Region " 様式23HF02N 入力データ更新（項目２〜項目６） "
    ''' <summary>
    ''' gNO1 is the item number matched in column 24, and gINDX gives the two-digit column suffix.
    ''' For example, gINDX 3 writes column 1 to H01003 and columns 2 to 6 to H05603 through H06003.
    ''' </summary>
    Public Function 基FD023F2続入2(ByVal gINDX As Integer, ByVal gNO1 As Integer) As Boolean

        基FD023F2続入2 = False

        Try

            If 入力WK Is Nothing Then
                基FD023F2続入2 = False
                Exit Function
            End If

            Dim SqlSTR As String = ""

            For wCNT As Integer = 0 To 入力WK.GetLength(1) - 1

                If 入力WK(0, wCNT) Is Nothing Then Exit For
                If 入力WK(0, wCNT) = "" Then Exit For

                Dim wNendo As String = 入力WK(21, wCNT)
                Dim dtNendo As String = wNendo.Substring(0, 4) & "/" & wNendo.Substring(4, 2) & "/" & wNendo.Substring(6, 2)

                ' As in the item-1 update, the CONTL lookup and its numeric checks run for every
                ' input row, whatever its form or item.
                If 入力WK(25, wCNT) = "3F6" And 入力WK(24, wCNT) = gNO1 _
                And ワーク参照2("CONTL", "SEL", "NENDO = " & 数値項目_149(入力WK(21, wCNT)) & " AND TCD = " & 数値項目_149(入力WK(22, wCNT)) & " AND HCD = " & 数値項目_149(入力WK(23, wCNT)), 0) = 1 Then

                    Dim Sql項目 As String = ""

                    Sql項目 = ""

                    SqlSTR = ""
                    SqlSTR = SqlSTR & "UPDATE 様式23HF02N"
                    SqlSTR = SqlSTR & "   SET "

                    If 入力WK(24, wCNT) = gNO1 Then
                        ' Column 1 is stored as quoted text with single quotes doubled, so an
                        ' empty cell writes '' rather than NULL.
                        SqlSTR = SqlSTR & Sql項目 & "H010" & Val(gINDX).ToString("00") & " = '" & Replace(入力WK(1, wCNT), "'", "''") & "'"
                        Sql項目 = ","
                    End If
                    If 入力WK(24, wCNT) = gNO1 Then
                        ' 数値項目_149 rejects empty text, so an empty cell in columns 2 to 6 throws,
                        ' and the loop ends at that row.
                        SqlSTR = SqlSTR & Sql項目 & "H056" & Val(gINDX).ToString("00") & " = " & 数値項目_149(入力WK(2, wCNT))
                        Sql項目 = ","
                    End If
                    If 入力WK(24, wCNT) = gNO1 Then
                        SqlSTR = SqlSTR & Sql項目 & "H057" & Val(gINDX).ToString("00") & " = " & 数値項目_149(入力WK(3, wCNT))
                        Sql項目 = ","
                    End If
                    If 入力WK(24, wCNT) = gNO1 Then
                        SqlSTR = SqlSTR & Sql項目 & "H058" & Val(gINDX).ToString("00") & " = " & 数値項目_149(入力WK(4, wCNT))
                        Sql項目 = ","
                    End If
                    If 入力WK(24, wCNT) = gNO1 Then
                        SqlSTR = SqlSTR & Sql項目 & "H059" & Val(gINDX).ToString("00") & " = " & 数値項目_149(入力WK(5, wCNT))
                        Sql項目 = ","
                    End If
                    If 入力WK(24, wCNT) = gNO1 Then
                        SqlSTR = SqlSTR & Sql項目 & "H060" & Val(gINDX).ToString("00") & " = " & 数値項目_149(入力WK(6, wCNT))
                        Sql項目 = ","
                    End If

                    SqlSTR = SqlSTR & " WHERE "
                    SqlSTR = SqlSTR & "年度 = '" & dtNendo & "'"
                    SqlSTR = SqlSTR & " AND 都道府県番号 = " & 数値項目_149(入力WK(22, wCNT))
                    SqlSTR = SqlSTR & " AND 保険者番号 = " & 数値項目_149(入力WK(23, wCNT))

                    If 入力WK(24, wCNT) = gNO1 Then
                        Dim wRET As Integer = DBC.ExecuteSql5(SqlSTR)
                    End If

                End If

            Next

        Catch ex As Exception
            Throw New Exception("基FD023F2続入2 " & ex.Message, ex)
        End Try

        基FD023F2続入2 = True

    End Function
#End Region

#Region " 様式23HF02N 入力データ更新（項目７以降） "
    ''' <summary>
    ''' Handles item 6 only: H056I to H060I come from columns 2 to 6, and 省令8条 comes from CONTL for
    ''' the same key.
    ''' </summary>
    Public Function 基FD023F2続入3() As Boolean

        基FD023F2続入3 = False

        Try

            If 入力WK Is Nothing Then
                基FD023F2続入3 = False
                Exit Function
            End If

            Dim SqlSTR As String = ""

            For wCNT As Integer = 0 To 入力WK.GetLength(1) - 1

                If 入力WK(0, wCNT) Is Nothing Then Exit For
                If 入力WK(0, wCNT) = "" Then Exit For

                Dim wNendo As String = 入力WK(21, wCNT)
                Dim dtNendo As String = wNendo.Substring(0, 4) & "/" & wNendo.Substring(4, 2) & "/" & wNendo.Substring(6, 2)
                ' treNO and HknNO keep the raw prefecture and insurer text for the second CONTL
                ' lookup below.
                Dim treNO As String = 入力WK(22, wCNT)
                Dim HknNO As String = 入力WK(23, wCNT)

                If 入力WK(25, wCNT) = "3F6" And 入力WK(24, wCNT) = 6 _
                And ワーク参照2("CONTL", "SEL", "NENDO = " & 数値項目_149(入力WK(21, wCNT)) & " AND TCD = " & 数値項目_149(入力WK(22, wCNT)) & " AND HCD = " & 数値項目_149(入力WK(23, wCNT)), 0) = 1 Then

                    Dim Sql項目 As String = ""

                    Sql項目 = ""

                    SqlSTR = ""
                    SqlSTR = SqlSTR & "UPDATE 様式23HF02N"
                    SqlSTR = SqlSTR & "   SET "

                    If 入力WK(24, wCNT) = 6 Then
                        SqlSTR = SqlSTR & Sql項目 & "H056I = " & 数値項目_149(入力WK(2, wCNT))
                        Sql項目 = ","
                    End If
                    If 入力WK(24, wCNT) = 6 Then
                        SqlSTR = SqlSTR & Sql項目 & "H057I = " & 数値項目_149(入力WK(3, wCNT))
                        Sql項目 = ","
                    End If
                    If 入力WK(24, wCNT) = 6 Then
                        SqlSTR = SqlSTR & Sql項目 & "H058I = " & 数値項目_149(入力WK(4, wCNT))
                        Sql項目 = ","
                    End If
                    If 入力WK(24, wCNT) = 6 Then
                        SqlSTR = SqlSTR & Sql項目 & "H059I = " & 数値項目_149(入力WK(5, wCNT))
                        Sql項目 = ","
                    End If
                    If 入力WK(24, wCNT) = 6 Then
                        SqlSTR = SqlSTR & Sql項目 & "H060I = " & 数値項目_149(入力WK(6, wCNT))
                        Sql項目 = ","
                    End If

                    ' 算定省令 is read for the same year, prefecture and insurer, converted with CStr,
                    ' quote-doubled and stored as text. Sql項目 is already a comma after the H060I
                    ' assignment.
                    SqlSTR = SqlSTR & Sql項目 & "省令8条 = '" & Replace(CStr(ワーク参照2("CONTL", "算定省令", "NENDO=" & 数値項目_149(wNendo) & " AND TCD=" & 数値項目_149(treNO) & " AND HCD=" & 数値項目_149(HknNO), 0)), "'", "''") & "'"
                    Sql項目 = ","

                    SqlSTR = SqlSTR & " WHERE "
                    SqlSTR = SqlSTR & "年度 = '" & dtNendo & "'"
                    SqlSTR = SqlSTR & " AND 都道府県番号 = " & 数値項目_149(入力WK(22, wCNT))
                    SqlSTR = SqlSTR & " AND 保険者番号 = " & 数値項目_149(入力WK(23, wCNT))

                    If 入力WK(24, wCNT) = 6 Then
                        Dim wRET As Integer = DBC.ExecuteSql5(SqlSTR)
                    End If

                End If

            Next

        Catch ex As Exception
            Throw New Exception("基FD023F2続入3 " & ex.Message, ex)
        End Try

        基FD023F2続入3 = True

    End Function
#End Region

#Region " 様式23HF02N 削除チェックフラグ更新（項目なし） "
    ''' <summary>
    ''' Deletes the 様式23HF02N row for each CONTL entry whose column 106 is 1 and column 33 is 0. It
    ''' returns True after the loop or throws.
    ''' </summary>
    Public Function 基FD023F2続削() As Boolean

        基FD023F2続削 = False

        Try

            Dim SqlSTR As String = ""

            For wCNT As Integer = 0 To CONTL.GetLength(1) - 1

                ' The loop stops at the first CONTL row with an empty column 0. Column 1 holds the
                ' year as yyyyMMdd, column 2 the prefecture and column 3 the insurer.
                If CONTL(0, wCNT) = "" Then Exit For

                '削除チェックなし　and　他テーブルにも存在しない
                If CONTL(106, wCNT) = 1 And CONTL(33, wCNT) = 0 Then

                    Dim wNendo As String = CONTL(1, wCNT)
                    ' The parsed Date is turned back into a String by implicit conversion, which
                    ' follows the current culture. Year text that is not a valid date throws here.
                    Dim dtNendo As String = Date.Parse(wNendo.Substring(0, 4) & "/" & wNendo.Substring(4, 2) & "/" & wNendo.Substring(6, 2))

                    SqlSTR = ""
                    SqlSTR = SqlSTR & "DELETE FROM 様式23HF02N"
                    SqlSTR = SqlSTR & " WHERE "
                    SqlSTR = SqlSTR & "年度 = '" & dtNendo & "'"
                    SqlSTR = SqlSTR & " AND 都道府県番号 = " & 数値項目_149(CONTL(2, wCNT))
                    SqlSTR = SqlSTR & " AND 保険者番号 = " & 数値項目_149(CONTL(3, wCNT))

                    Dim wRET As Integer = DBC.ExecuteSql5(SqlSTR)

                End If

            Next

            基FD023F2続削 = True

        Catch ex As Exception
            Throw New Exception("基FD023F2続削 " & ex.Message, ex)
        End Try

    End Function
#End Region

#Region " 様式23HF02N 追加データ書込（項目なし） "
    ''' <summary>
    ''' For each CONTL entry of the given prefecture whose columns 106 and 33 are both 1 and whose
    ''' Exist check returns True, inserts a row keyed by gﾈﾝﾄﾞ with empty H01001 to H01009 and 省令8条.
    ''' </summary>
    Public Function 基FD023F2続前(ByVal gﾈﾝﾄﾞ As String, ByVal gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean

        基FD023F2続前 = False

        Try

            Dim SqlSTR As String = ""

            For wCNT As Integer = 0 To CONTL.GetLength(1) - 1

                If CONTL(0, wCNT) = "" Then Exit For

                ' The prefecture is compared as two-digit text; for example, "1" becomes "01", so
                ' CONTL column 2 must include the leading zero to match. Because And does not
                ' short-circuit, Decimal.Parse and Exist run for every CONTL row, so a non-numeric
                ' insurer column throws even in another prefecture's row.
                If CONTL(2, wCNT) = Val(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString("00") _
                And Exist(2, Decimal.Parse(CONTL(3, wCNT)), "様式23HF02N", "保険者番号", "年度 = '" & Replace(gﾈﾝﾄﾞ, "'", "''") & "' AND 都道府県番号 = " & 数値項目_149(CONTL(2, wCNT))) = True _
                And CONTL(106, wCNT) = 1 _
                And CONTL(33, wCNT) = 1 Then

                    SqlSTR = ""
                    SqlSTR = SqlSTR & "Insert Into 様式23HF02N"
                    SqlSTR = SqlSTR & "  ("
                    SqlSTR = SqlSTR & "年度"
                    SqlSTR = SqlSTR & ",都道府県番号"
                    SqlSTR = SqlSTR & ",保険者番号"
                    SqlSTR = SqlSTR & ",H01001"
                    SqlSTR = SqlSTR & ",H01002"
                    SqlSTR = SqlSTR & ",H01003"
                    SqlSTR = SqlSTR & ",H01004"
                    SqlSTR = SqlSTR & ",H01005"
                    SqlSTR = SqlSTR & ",H01006"
                    SqlSTR = SqlSTR & ",H01007"
                    SqlSTR = SqlSTR & ",H01008"
                    SqlSTR = SqlSTR & ",H01009"
                    SqlSTR = SqlSTR & ",省令8条"
                    SqlSTR = SqlSTR & ") Values  ("
                    ' A blank year inserts NULL; otherwise the year is quoted with single quotes
                    ' doubled. The Exist filter above uses gﾈﾝﾄﾞ unchanged either way.
                    SqlSTR = SqlSTR & If(gﾈﾝﾄﾞ.Trim = "", "null", "'" & Replace(gﾈﾝﾄﾞ, "'", "''") & "'")
                    SqlSTR = SqlSTR & "," & 数値項目_149(CONTL(2, wCNT))
                    SqlSTR = SqlSTR & "," & 数値項目_149(CONTL(3, wCNT))
                    ' The ten empty strings match the nine H010xx columns plus 省令8条 in the column
                    ' list.
                    SqlSTR = SqlSTR & ",''"
                    SqlSTR = SqlSTR & ",''"
                    SqlSTR = SqlSTR & ",''"
                    SqlSTR = SqlSTR & ",''"
                    SqlSTR = SqlSTR & ",''"
                    SqlSTR = SqlSTR & ",''"
                    SqlSTR = SqlSTR & ",''"
                    SqlSTR = SqlSTR & ",''"
                    SqlSTR = SqlSTR & ",''"
                    SqlSTR = SqlSTR & ",''"
                    SqlSTR = SqlSTR & ")"

                    Dim wRET As Integer = DBC.ExecuteSql5(SqlSTR)

                End If

            Next

            基FD023F2続前 = True

        Catch ex As Exception
            Throw New Exception("基FD023F2続前 " & ex.Message, ex)
        End Try

    End Function
#End Region

    ''' <summary>
    ''' Checks that text is a plain decimal number and returns the trimmed text rather than the
    ''' parsed value, so leading zeros survive. For example, " 007 " returns "007".
    ''' </summary>
    Private Function 数値項目_149(ByVal pVAL As String) As String
        Dim wVAL As Decimal
        Dim wSTR As String = If(pVAL Is Nothing, "", pVAL.Trim)
        ' Accepts only an optional leading sign and a decimal point in invariant culture. For
        ' example, "-1.5" passes, while "1,000", "" and Nothing throw, with the raw value appended
        ' to the message.
        If Not Decimal.TryParse(wSTR, System.Globalization.NumberStyles.AllowLeadingSign Or System.Globalization.NumberStyles.AllowDecimalPoint, System.Globalization.CultureInfo.InvariantCulture, wVAL) Then
            Throw New FormatException("数値項目が不正です: " & pVAL)
        End If
        Return wSTR
    End Function

End Class
