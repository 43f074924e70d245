Option Strict Off
Option Explicit On

Imports System.Data.Odbc

Partial Public Class FPDCLASSck

    '年度 + 都道府県番号 + 保険者番号
    Public Function 基FD021F1続16(ByVal pPATH As String,
                                ByVal pﾈﾝﾄﾞ As String,
                                ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String,
                                ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String
                                ) As Boolean
        ' Appends one record per 様式21HF12N row that matches the year, prefecture and insurer to
        ' pPATH in Shift-JIS. Failures surface as exceptions, so a normal return is always True.
        Const cFuncName As String = "基FD021F1続16"

        ' The reader stays Nothing until ExecuteSql2 returns, so when the query itself throws, the
        ' Dispose check in Finally skips it.
        Dim wreader As OdbcDataReader = Nothing
        Dim wSqlText As String = ""
        Dim strText As String = ""

        Dim OutDo As Boolean = False

        ' Each column gets a tb1_ alias, and the loop reads fields only by these alias names, so a
        ' renamed alias must be renamed in the reads too.
        wSqlText = "select "
        wSqlText &= " tb1.年度 As tb1_年度"
        wSqlText &= ",tb1.都道府県番号 As tb1_都道府県番号"
        wSqlText &= ",tb1.保険者番号 As tb1_保険者番号"
        wSqlText &= ",tb1.H053I As tb1_H053I"
        wSqlText &= ",tb1.H054I As tb1_H054I"
        wSqlText &= ",tb1.H055I As tb1_H055I"
        wSqlText &= ",tb1.H056I As tb1_H056I"
        wSqlText &= ",tb1.H057I As tb1_H057I"
        wSqlText &= ",tb1.H058I As tb1_H058I"
        wSqlText &= ",tb1.H059I As tb1_H059I"
        wSqlText &= ",tb1.H060I As tb1_H060I"
        wSqlText &= " from 様式21HF12N As tb1 "
        ' Only the year is quoted, with its single quotes doubled. Prefecture and insurer numbers
        ' go through Val, so non-numeric text becomes 0.
        wSqlText &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" &
                   "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) &
                   "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        ' The WHERE clause fixes year, prefecture and insurer, so every returned row has the same
        ' values in all three keys, and this ordering does not decide the order between several
        ' matching rows.
        wSqlText &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD021F1続16 = False
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        ' Opened in append mode before Try, so a failure here skips the Finally cleanup.
        Dim objBufStreamWriter As New System.IO.StreamWriter(pPATH, True, enc)
        ' Tells Finally the writer is still open, so an exception inside the loop still closes it.
        OutDo = True

        Try
            ' OUTCNT is a class field reset on each call. Finally reads it to choose between
            ' deleting the file and adding to CHKCNT, so a failing query leaves it at 0.
            OUTCNT = 0
            wreader = DBC.ExecuteSql2(wSqlText)
            ' With no rows the loop is skipped and OUTCNT stays 0, which leads to deletion of the
            ' file when it is empty.
            If wreader.HasRows = True Then
                ' With Option Strict Off, each row's year value is implicitly converted to Date
                ' below. A value that cannot convert throws and leaves the loop through the Catch,
                ' keeping the lines already written.
                Do While wreader.Read()
                    ' 対象データの取得
                    Dim w_年度 As Date = wreader("tb1_年度")
                    Dim w_年度_str As String = wreader("tb1_年度")
                    Dim w_都道府県番号_str As String = wreader("tb1_都道府県番号")
                    ' The lookup condition is built by plain concatenation; for example, insurer
                    ' 42 gives "HCD=42". A returned old code replaces the row's insurer number in
                    ' the key.
                    Dim hcd As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & wreader("tb1_保険者番号"))
                    ' An old code of "0" counts as no mapping, so the row's own insurer number is
                    ' used instead.
                    If hcd = "0" Then hcd = ""
                    ' Val and then "000" padding, e.g. 5 becomes "005". Numbers above 999 keep all
                    ' their digits.
                    Dim w_保険者番号 As String = Val(CStr(If(hcd <> "", hcd, wreader("tb1_保険者番号")))).ToString("000")

                    ' Cleared for each row, so each output line holds only the current row's
                    ' fields.
                    strText = ""
                    ' Key example: year 2023, prefecture 13, insurer 5 gives "1F5282313005".
                    strText = strText & """1F528" & w_年度.ToString("yyyy").Substring(2, 2) & Val(wreader("tb1_都道府県番号")).ToString("00") & w_保険者番号 &
                        """"

                    ' Three fixed zero fields always come before the figures.
                    strText = strText & "," & 0
                    strText = strText & "," & 0
                    strText = strText & "," & 0

                    ' The eight figures follow in column order H053I to H060I, so strText holds
                    ' twelve comma-separated fields: the key, three zeros and eight values.
                    strText = strText & "," & wreader("tb1_H053I")
                    strText = strText & "," & wreader("tb1_H054I")
                    strText = strText & "," & wreader("tb1_H055I")
                    strText = strText & "," & wreader("tb1_H056I")
                    strText = strText & "," & wreader("tb1_H057I")
                    strText = strText & "," & wreader("tb1_H058I")
                    strText = strText & "," & wreader("tb1_H059I")
                    strText = strText & "," & wreader("tb1_H060I")

                    ' OUTCNT is raised only after WriteLine returns, so a row whose write throws
                    ' is not counted.
                    objBufStreamWriter.WriteLine(CNM_CUT(strText))
                    OUTCNT += 1
                Loop
            End If

            ' Closing flushes the buffered lines to pPATH. Until then, appended text may still sit
            ' in the writer's buffer.
            objBufStreamWriter.Close()
            ' Cleared only after a normal close, so Finally does not close the writer a second
            ' time.
            OutDo = False

        Catch ex As Exception
            ' The original exception is kept as InnerException, and the message gets the method
            ' name in front, as "基FD021F1続16 " plus the original text. Finally still runs before
            ' it leaves.
            Throw New Exception(cFuncName & " " & ex.Message, ex)

        Finally
            ' OutDo is still True here only when the Try block failed before its own Close.
            ' Closing here flushes the rows already written, so they stay in the file.
            If OutDo = True Then
                objBufStreamWriter.Close()
            End If
            ' With no records, the file is deleted only while it is empty, so lines appended by
            ' earlier calls stay. Otherwise this call's count is added to CHKCNT, even when a failure happens
            ' after some rows were written.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) = True AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                ' FileInfo.Length is read only when both earlier tests are True, because AndAlso
                ' stops early. The And between the first two tests evaluates both sides.
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            ' The reader is disposed after the file handling, on both normal and failed runs.
            If wreader IsNot Nothing Then wreader.Dispose()
        End Try

        Return True
    End Function
    ''' <summary>
    ''' Takes no column index or row number, because the four columns and the key prefix are fixed.
    ''' </summary>
    Public Function 基FD021F1続17(ByVal pPATH As String,
                                ByVal pﾈﾝﾄﾞ As String,
                                ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String,
                                ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String
                                ) As Boolean
        ' Same steps as 基FD021F1続16, but writes columns H063I to H066I with key prefix 1F529.
        Const cFuncName As String = "基FD021F1続17"

        Dim wreader As OdbcDataReader = Nothing
        Dim wSqlText As String = ""
        Dim strText As String = ""

        Dim OutDo As Boolean = False

        wSqlText = "select "
        wSqlText &= " tb1.年度 As tb1_年度"
        wSqlText &= ",tb1.都道府県番号 As tb1_都道府県番号"
        wSqlText &= ",tb1.保険者番号 As tb1_保険者番号"
        wSqlText &= ",tb1.H063I As tb1_H063I"
        wSqlText &= ",tb1.H064I As tb1_H064I"
        wSqlText &= ",tb1.H065I As tb1_H065I"
        wSqlText &= ",tb1.H066I As tb1_H066I"
        wSqlText &= " from 様式21HF12N As tb1 "
        wSqlText &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" &
                   "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) &
                   "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        wSqlText &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD021F1続17 = False
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim objBufStreamWriter As New System.IO.StreamWriter(pPATH, True, enc)
        OutDo = True

        Try
            ' Same per-call reset as in 基FD021F1続16. CHKCNT receives this call's count in Finally.
            OUTCNT = 0
            wreader = DBC.ExecuteSql2(wSqlText)
            If wreader.HasRows = True Then
                Do While wreader.Read()
                    ' 対象データの取得
                    Dim w_年度 As Date = wreader("tb1_年度")
                    Dim w_年度_str As String = wreader("tb1_年度")
                    Dim w_都道府県番号_str As String = wreader("tb1_都道府県番号")
                    Dim hcd As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & wreader("tb1_保険者番号"))
                    If hcd = "0" Then hcd = ""
                    Dim w_保険者番号 As String = Val(CStr(If(hcd <> "", hcd, wreader("tb1_保険者番号")))).ToString("000")

                    strText = ""
                    ' Key example: year 2023, prefecture 13 and insurer 5 give "1F5292313005", the
                    ' layout of 基FD021F1続16 with only the prefix changed.
                    strText = strText & """1F529" & w_年度.ToString("yyyy").Substring(2, 2) & Val(wreader("tb1_都道府県番号")).ToString("00") & w_保険者番号 &
                        """"

                    strText = strText & "," & 0
                    strText = strText & "," & 0
                    ' The three zeros and four figures give eight fields per line, counting the
                    ' key.
                    strText = strText & "," & 0

                    strText = strText & "," & wreader("tb1_H063I")
                    strText = strText & "," & wreader("tb1_H064I")
                    strText = strText & "," & wreader("tb1_H065I")
                    strText = strText & "," & wreader("tb1_H066I")

                    objBufStreamWriter.WriteLine(CNM_CUT(strText))
                    OUTCNT += 1
                Loop
            End If

            objBufStreamWriter.Close()
            OutDo = False

        Catch ex As Exception
            ' The message prefix "基FD021F1続17 " tells this method's failures apart from those of
            ' the other exports in the class.
            Throw New Exception(cFuncName & " " & ex.Message, ex)

        Finally
            If OutDo = True Then
                objBufStreamWriter.Close()
            End If
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) = True AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                ' When OUTCNT is 0 but the file already held text, this adds 0, so CHKCNT is
                ' unchanged.
                CHKCNT += OUTCNT
            End If
            If wreader IsNot Nothing Then wreader.Dispose()
        End Try

        Return True
    End Function
    Public Function 基FD021F1続18(ByVal pPATH As String,
                                ByVal pﾈﾝﾄﾞ As String,
                                ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String,
                                ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String
                                ) As Boolean
        ' Same steps as 基FD021F1続16, but reads 様式21HF13N columns H113I to H116I with key prefix
        ' 1F530.
        Const cFuncName As String = "基FD021F1続18"

        Dim wreader As OdbcDataReader = Nothing
        Dim wSqlText As String = ""
        Dim strText As String = ""

        Dim OutDo As Boolean = False

        wSqlText = "select "
        wSqlText &= " tb1.年度 As tb1_年度"
        wSqlText &= ",tb1.都道府県番号 As tb1_都道府県番号"
        wSqlText &= ",tb1.保険者番号 As tb1_保険者番号"
        wSqlText &= ",tb1.H113I As tb1_H113I"
        wSqlText &= ",tb1.H114I As tb1_H114I"
        wSqlText &= ",tb1.H115I As tb1_H115I"
        wSqlText &= ",tb1.H116I As tb1_H116I"
        wSqlText &= " from 様式21HF13N As tb1 "
        wSqlText &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" &
                   "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) &
                   "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        wSqlText &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD021F1続18 = False
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim objBufStreamWriter As New System.IO.StreamWriter(pPATH, True, enc)
        OutDo = True

        Try
            ' Reset before the query runs, so a failed ExecuteSql2 leaves OUTCNT at 0 and an empty
            ' file is removed in Finally.
            OUTCNT = 0
            wreader = DBC.ExecuteSql2(wSqlText)
            If wreader.HasRows = True Then
                Do While wreader.Read()
                    ' 対象データの取得
                    Dim w_年度 As Date = wreader("tb1_年度")
                    Dim w_年度_str As String = wreader("tb1_年度")
                    Dim w_都道府県番号_str As String = wreader("tb1_都道府県番号")
                    Dim hcd As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & wreader("tb1_保険者番号"))
                    If hcd = "0" Then hcd = ""
                    Dim w_保険者番号 As String = Val(CStr(If(hcd <> "", hcd, wreader("tb1_保険者番号")))).ToString("000")

                    strText = ""
                    ' Key example: year 2023, prefecture 13 and insurer 5 give "1F5302313005".
                    strText = strText & """1F530" & w_年度.ToString("yyyy").Substring(2, 2) & Val(wreader("tb1_都道府県番号")).ToString("00") & w_保険者番号 &
                        """"

                    strText = strText & "," & 0
                    strText = strText & "," & 0
                    strText = strText & "," & 0

                    strText = strText & "," & wreader("tb1_H113I")
                    strText = strText & "," & wreader("tb1_H114I")
                    strText = strText & "," & wreader("tb1_H115I")
                    ' Four figures follow the three zeros, the same field count as 基FD021F1続17.
                    strText = strText & "," & wreader("tb1_H116I")

                    objBufStreamWriter.WriteLine(CNM_CUT(strText))
                    OUTCNT += 1
                Loop
            End If

            ' A successful close followed by clearing OutDo is the only path where Finally skips
            ' its own Close.
            objBufStreamWriter.Close()
            OutDo = False

        Catch ex As Exception
            Throw New Exception(cFuncName & " " & ex.Message, ex)

        Finally
            If OutDo = True Then
                objBufStreamWriter.Close()
            End If
            ' The empty-file rule is the same in all three methods here, so several of them can
            ' append to one pPATH in turn without losing earlier lines.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) = True AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            If wreader IsNot Nothing Then wreader.Dispose()
        End Try

        ' Reached only when no exception was thrown, so the False assigned to the function name
        ' before Try is never returned.
        Return True
    End Function

End Class
