' Updates the table 様式24HF013 from the shared two-dimensional work array 様式24HF013WK, and appends
' comma-separated lines read from 様式24HF01N to a text file. 基024F13国WK_DIV fills any empty column
' 3 of the array with a given value. 基024F13国入 then walks the same rows and sends one UPDATE per
' row that passes a check against CONTL and whose column 3 converts to 1. 基FD024F1続01 is
' independent of the array: it writes one line per matching 様式24HF01N row and keeps the shared
' counters OUTCNT and CHKCNT.
Option Strict Off
Imports System.Data.Odbc
Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Treats the array as column-major: the first index is the column and the second is the row.
    ''' Every row in the second dimension is visited, including those after the first blank row,
    ''' where 基024F13国入 stops. Column 3 must be filled before 基024F13国入 runs, because CDbl on an
    ''' empty string throws there.
    ''' </summary>
    Public Function 基024F13国WK_DIV(ByVal gDIV As String) As Boolean
        Dim ret As Boolean = False
        Try
            For i As Integer = 0 To 様式24HF013WK.GetLength(1) - 1
                If 様式24HF013WK(3, i) = "" Then
                    様式24HF013WK(3, i) = gDIV
                End If
            Next
            ret = True
        Catch ex As Exception
            ' Any failure, including a Nothing array reaching GetLength, is rethrown with the
            ' method name prefixed and the original kept as InnerException. The method therefore
            ' never returns False.
            Throw New Exception("基024F13国WK_DIV " & ex.Message, ex)
        End Try
        Return ret
    End Function

    Public Function 基024F13国入(ByVal pﾈﾝﾄﾞ As String) As Boolean
        Dim ret As Boolean = False
        Try
            ' Unlike 基024F13国WK_DIV, a Nothing array gives False here instead of an exception.
            If 様式24HF013WK Is Nothing Then
                Return False
            End If
            Dim sql As String = ""
            Dim rc As Integer
            For i As Integer = 0 To 様式24HF013WK.GetLength(1) - 1
                ' The first row with column 0 Nothing or column 1 empty ends the loop, so filled
                ' rows must be contiguous from index 0.
                If 様式24HF013WK(0, i) Is Nothing OrElse 様式24HF013WK(1, i) = "" Then
                    Exit For
                End If
                Dim sep As String
                ' The CONTL filter formats NENDO as yyyyMMdd from pﾈﾝﾄﾞ, so pﾈﾝﾄﾞ must parse with
                ' DateTime.Parse or the call throws. TCD and HCD take columns 1 and 2 as raw text.
                ' The operator is And, not AndAlso, so CDbl on column 3 runs even when the lookup
                ' is not 1.
                If CDbl(ワーク参照2("CONTL", "SEL", "NENDO='" & DateTime.Parse(pﾈﾝﾄﾞ).ToString("yyyyMMdd") & "' AND TCD=" & 様式24HF013WK(1, i) & " AND HCD=" & 様式24HF013WK(2, i), 0)) = 1 And CDbl(様式24HF013WK(3, i)) = 1 Then
                    sep = ""
                    ' Resetting sep to "" keeps a comma off the first SET assignment. Every later
                    ' assignment sets sep to "," first.
                    sep = ""
                    sql = ""
                    sql &= "UPDATE 様式24HF013"
                    sql &= "   SET "
                    ' Val reads only the leading numeric text, so "" becomes 0 and "12abc" becomes
                    ' 12. A blank cell therefore stores 0, not NULL. Array columns map in blocks
                    ' of eight. For suffix 01, columns 20–27 go to H037–H040 and H093–H096, and
                    ' columns 41–48 go to H077–H080 and H113–H116.
                    sql = sql & sep & "H03701 = " & Val(様式24HF013WK(20, i))
                    sep = ","
                    sql = sql & sep & "H03801 = " & Val(様式24HF013WK(21, i))
                    sep = ","
                    sql = sql & sep & "H03901 = " & Val(様式24HF013WK(22, i))
                    sep = ","
                    sql = sql & sep & "H04001 = " & Val(様式24HF013WK(23, i))
                    sep = ","
                    sql = sql & sep & "H09301 = " & Val(様式24HF013WK(24, i))
                    sep = ","
                    sql = sql & sep & "H09401 = " & Val(様式24HF013WK(25, i))
                    sep = ","
                    sql = sql & sep & "H09501 = " & Val(様式24HF013WK(26, i))
                    sep = ","
                    sql = sql & sep & "H09601 = " & Val(様式24HF013WK(27, i))
                    sep = ","
                    sql = sql & sep & "H07701 = " & Val(様式24HF013WK(41, i))
                    sep = ","
                    sql = sql & sep & "H07801 = " & Val(様式24HF013WK(42, i))
                    sep = ","
                    sql = sql & sep & "H07901 = " & Val(様式24HF013WK(43, i))
                    sep = ","
                    sql = sql & sep & "H08001 = " & Val(様式24HF013WK(44, i))
                    sep = ","
                    sql = sql & sep & "H11301 = " & Val(様式24HF013WK(45, i))
                    sep = ","
                    sql = sql & sep & "H11401 = " & Val(様式24HF013WK(46, i))
                    sep = ","
                    sql = sql & sep & "H11501 = " & Val(様式24HF013WK(47, i))
                    sep = ","
                    sql = sql & sep & "H11601 = " & Val(様式24HF013WK(48, i))
                    sep = ","
                    ' Suffix 02 follows the same layout 45 columns later: columns 65–72, then
                    ' 86–93.
                    sql = sql & sep & "H03702 = " & Val(様式24HF013WK(65, i))
                    sep = ","
                    sql = sql & sep & "H03802 = " & Val(様式24HF013WK(66, i))
                    sep = ","
                    sql = sql & sep & "H03902 = " & Val(様式24HF013WK(67, i))
                    sep = ","
                    sql = sql & sep & "H04002 = " & Val(様式24HF013WK(68, i))
                    sep = ","
                    sql = sql & sep & "H09302 = " & Val(様式24HF013WK(69, i))
                    sep = ","
                    sql = sql & sep & "H09402 = " & Val(様式24HF013WK(70, i))
                    sep = ","
                    sql = sql & sep & "H09502 = " & Val(様式24HF013WK(71, i))
                    sep = ","
                    sql = sql & sep & "H09602 = " & Val(様式24HF013WK(72, i))
                    sep = ","
                    sql = sql & sep & "H07702 = " & Val(様式24HF013WK(86, i))
                    sep = ","
                    sql = sql & sep & "H07802 = " & Val(様式24HF013WK(87, i))
                    sep = ","
                    sql = sql & sep & "H07902 = " & Val(様式24HF013WK(88, i))
                    sep = ","
                    sql = sql & sep & "H08002 = " & Val(様式24HF013WK(89, i))
                    sep = ","
                    sql = sql & sep & "H11302 = " & Val(様式24HF013WK(90, i))
                    sep = ","
                    sql = sql & sep & "H11402 = " & Val(様式24HF013WK(91, i))
                    sep = ","
                    sql = sql & sep & "H11502 = " & Val(様式24HF013WK(92, i))
                    sep = ","
                    sql = sql & sep & "H11602 = " & Val(様式24HF013WK(93, i))
                    sep = ","
                    ' Suffix 03 is a further 45 columns on: columns 110–117, then 131–138.
                    sql = sql & sep & "H03703 = " & Val(様式24HF013WK(110, i))
                    sep = ","
                    sql = sql & sep & "H03803 = " & Val(様式24HF013WK(111, i))
                    sep = ","
                    sql = sql & sep & "H03903 = " & Val(様式24HF013WK(112, i))
                    sep = ","
                    sql = sql & sep & "H04003 = " & Val(様式24HF013WK(113, i))
                    sep = ","
                    sql = sql & sep & "H09303 = " & Val(様式24HF013WK(114, i))
                    sep = ","
                    sql = sql & sep & "H09403 = " & Val(様式24HF013WK(115, i))
                    sep = ","
                    sql = sql & sep & "H09503 = " & Val(様式24HF013WK(116, i))
                    sep = ","
                    sql = sql & sep & "H09603 = " & Val(様式24HF013WK(117, i))
                    sep = ","
                    sql = sql & sep & "H07703 = " & Val(様式24HF013WK(131, i))
                    sep = ","
                    sql = sql & sep & "H07803 = " & Val(様式24HF013WK(132, i))
                    sep = ","
                    sql = sql & sep & "H07903 = " & Val(様式24HF013WK(133, i))
                    sep = ","
                    sql = sql & sep & "H08003 = " & Val(様式24HF013WK(134, i))
                    sep = ","
                    sql = sql & sep & "H11303 = " & Val(様式24HF013WK(135, i))
                    sep = ","
                    sql = sql & sep & "H11403 = " & Val(様式24HF013WK(136, i))
                    sep = ","
                    sql = sql & sep & "H11503 = " & Val(様式24HF013WK(137, i))
                    sep = ","
                    sql = sql & sep & "H11603 = " & Val(様式24HF013WK(138, i))
                    sep = ","
                    ' Suffix 04 uses columns 155–162, then 176–183.
                    sql = sql & sep & "H03704 = " & Val(様式24HF013WK(155, i))
                    sep = ","
                    sql = sql & sep & "H03804 = " & Val(様式24HF013WK(156, i))
                    sep = ","
                    sql = sql & sep & "H03904 = " & Val(様式24HF013WK(157, i))
                    sep = ","
                    sql = sql & sep & "H04004 = " & Val(様式24HF013WK(158, i))
                    sep = ","
                    sql = sql & sep & "H09304 = " & Val(様式24HF013WK(159, i))
                    sep = ","
                    sql = sql & sep & "H09404 = " & Val(様式24HF013WK(160, i))
                    sep = ","
                    sql = sql & sep & "H09504 = " & Val(様式24HF013WK(161, i))
                    sep = ","
                    sql = sql & sep & "H09604 = " & Val(様式24HF013WK(162, i))
                    sep = ","
                    sql = sql & sep & "H07704 = " & Val(様式24HF013WK(176, i))
                    sep = ","
                    sql = sql & sep & "H07804 = " & Val(様式24HF013WK(177, i))
                    sep = ","
                    sql = sql & sep & "H07904 = " & Val(様式24HF013WK(178, i))
                    sep = ","
                    sql = sql & sep & "H08004 = " & Val(様式24HF013WK(179, i))
                    sep = ","
                    sql = sql & sep & "H11304 = " & Val(様式24HF013WK(180, i))
                    sep = ","
                    sql = sql & sep & "H11404 = " & Val(様式24HF013WK(181, i))
                    sep = ","
                    sql = sql & sep & "H11504 = " & Val(様式24HF013WK(182, i))
                    sep = ","
                    sql = sql & sep & "H11604 = " & Val(様式24HF013WK(183, i))
                    sep = ","
                    sql = sql & sep & "H037I = " & Val(様式24HF013WK(199, i))
                    sep = ","
                    sql = sql & sep & "H038I = " & Val(様式24HF013WK(200, i))
                    sep = ","
                    sql = sql & sep & "H039I = " & Val(様式24HF013WK(201, i))
                    sep = ","
                    sql = sql & sep & "H040I = " & Val(様式24HF013WK(202, i))
                    sep = ","
                    sql = sql & sep & "H093I = " & Val(様式24HF013WK(203, i))
                    sep = ","
                    sql = sql & sep & "H094I = " & Val(様式24HF013WK(204, i))
                    sep = ","
                    sql = sql & sep & "H095I = " & Val(様式24HF013WK(205, i))
                    sep = ","
                    sql = sql & sep & "H096I = " & Val(様式24HF013WK(206, i))
                    sep = ","
                    sql = sql & sep & "H077I = " & Val(様式24HF013WK(219, i))
                    sep = ","
                    sql = sql & sep & "H078I = " & Val(様式24HF013WK(220, i))
                    sep = ","
                    sql = sql & sep & "H079I = " & Val(様式24HF013WK(221, i))
                    sep = ","
                    sql = sql & sep & "H080I = " & Val(様式24HF013WK(222, i))
                    sep = ","
                    sql = sql & sep & "H113I = " & Val(様式24HF013WK(223, i))
                    sep = ","
                    sql = sql & sep & "H114I = " & Val(様式24HF013WK(224, i))
                    sep = ","
                    sql = sql & sep & "H115I = " & Val(様式24HF013WK(225, i))
                    sep = ","
                    sql = sql & sep & "H116I = " & Val(様式24HF013WK(226, i))
                    sep = ","
                    sql &= " WHERE "
                    ' 年度 is matched on pﾈﾝﾄﾞ as passed, with single quotes doubled, not on the
                    ' yyyyMMdd form used for CONTL. Both formats must agree with the stored data.
                    sql = sql & "年度 = '" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
                    ' Val is applied to columns 1 and 2 here, while the CONTL lookup used their
                    ' raw text.
                    sql = sql & " AND 都道府県番号 = " & Val(様式24HF013WK(1, i))
                    sql = sql & " AND 保険者番号 = " & Val(様式24HF013WK(2, i))
                    ' The affected-row count in rc is not used afterwards, so an UPDATE that
                    ' matches nothing does not stop the loop.
                    rc = DBC.ExecuteSql5(sql)
                End If
            Next
            ' True means every eligible row up to the first blank row was sent. Any exception
            ' leaves the method through the wrapping Catch instead.
            ret = True
        Catch ex As Exception
            Throw New Exception("基024F13国入 " & ex.Message, ex)
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' pINDX picks one column per base name. For example, pINDX = 3 selects H01003 as tb1_H010,
    ''' H01103 as tb1_H011, and so on. The aliases stay the same for every pINDX, so the reading
    ''' code below never changes.
    ''' </summary>
    Public Function 基FD024F1続01(ByVal pPATH As String, ByVal pINDX As Integer, ByVal p行 As Integer, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim ret As Boolean
        Dim rdr As OdbcDataReader = Nothing
        Dim sql As String = ""
        Dim line As String = ""
        Dim isOpen As Boolean = False
        sql = "select "
        sql &= " tb1.年度 As tb1_年度"
        sql &= ",tb1.都道府県番号 As tb1_都道府県番号"
        sql &= ",tb1.保険者番号 As tb1_保険者番号"
        sql = sql & ",tb1.H010" & pINDX.ToString("00") & " As tb1_H010"
        sql = sql & ",tb1.H011" & pINDX.ToString("00") & " As tb1_H011"
        sql = sql & ",tb1.H012" & pINDX.ToString("00") & " As tb1_H012"
        sql = sql & ",tb1.H013" & pINDX.ToString("00") & " As tb1_H013"
        sql = sql & ",tb1.H014" & pINDX.ToString("00") & " As tb1_H014"
        sql = sql & ",tb1.H015" & pINDX.ToString("00") & " As tb1_H015"
        sql = sql & ",tb1.H016" & pINDX.ToString("00") & " As tb1_H016"
        sql = sql & ",tb1.H017" & pINDX.ToString("00") & " As tb1_H017"
        sql = sql & ",tb1.H018" & pINDX.ToString("00") & " As tb1_H018"
        sql = sql & ",tb1.H019" & pINDX.ToString("00") & " As tb1_H019"
        sql = sql & ",tb1.H020" & pINDX.ToString("00") & " As tb1_H020"
        sql = sql & ",tb1.H022" & pINDX.ToString("00") & " As tb1_H022"
        sql &= " from 様式24HF01N As tb1 "
        ' Year, prefecture and insurer number together filter the rows. The ORDER BY only matters
        ' if several rows share that key.
        sql = sql & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        sql &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "
        ret = False
        ' Code page 932 is Shift_JIS, so the output is written in that encoding.
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        ' Passing True appends to an existing file or creates a new one. The writer is opened
        ' before the Try, so an open failure is not wrapped and skips the Finally cleanup.
        Dim sw As New System.IO.StreamWriter(pPATH, True, enc)
        isOpen = True
        Try
            ' OUTCNT is a shared field reset on each call. After the call it holds the number of
            ' lines this call wrote.
            OUTCNT = 0
            rdr = DBC.ExecuteSql2(sql)
            If rdr.HasRows Then
                While rdr.Read()
                    ' 年度 must convert with CDate, because its year feeds the line key.
                    Dim nendo As Date = CDate(rdr("tb1_年度"))
                    Dim nendoStr As String = CStr(rdr("tb1_年度"))
                    Dim tdfkStr As String = CStr(rdr("tb1_都道府県番号"))
                    ' The value returned by Refer for OLDHCD replaces the insurer number. "0" is
                    ' treated the same as no value.
                    Dim oldHcd As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & rdr("tb1_保険者番号"))
                    If oldHcd = "0" Then
                        oldHcd = ""
                    End If
                    ' The number is padded to three digits, so 7 becomes "007". A number with more
                    ' than three digits is kept whole and makes the key longer.
                    Dim hcd As String = Val(CStr(If(oldHcd <> "", oldHcd, rdr("tb1_保険者番号")))).ToString("000")
                    Dim gyo As String = p行.ToString("00")
                    line = ""
                    ' The key is "4F5", then p行 as two digits, the last two year digits, the
                    ' prefecture as two digits, then hcd. For p行 = 2, prefecture 13 and hcd "007",
                    ' that gives "4F502yy13007", where yy is the two-digit year.
                    line = line & """4F5" & gyo & nendo.ToString("yyyy").Substring(2, 2) & Val(rdr("tb1_都道府県番号")).ToString("00") & hcd & """"
                    ' Only H010 is wrapped in double quotes. The remaining eleven values are
                    ' written bare, in select order.
                    line = line & ",""" & rdr("tb1_H010") & """"
                    line = line & "," & rdr("tb1_H011")
                    line = line & "," & rdr("tb1_H012")
                    line = line & "," & rdr("tb1_H013")
                    line = line & "," & rdr("tb1_H014")
                    line = line & "," & rdr("tb1_H015")
                    line = line & "," & rdr("tb1_H016")
                    line = line & "," & rdr("tb1_H017")
                    line = line & "," & rdr("tb1_H018")
                    line = line & "," & rdr("tb1_H019")
                    line = line & "," & rdr("tb1_H020")
                    line = line & "," & rdr("tb1_H022")
                    ' The line passes through CNM_CUT before it is written, and each written line
                    ' adds one to OUTCNT.
                    sw.WriteLine(CNM_CUT(line))
                    OUTCNT += 1
                End While
            End If
            ' Closing here and clearing isOpen stops the Finally block from closing the writer a
            ' second time.
            sw.Close()
            isOpen = False
        Catch ex As Exception
            Throw New Exception("基FD024F1続01 " & ex.Message, ex)
        Finally
            ' This is reached only when an exception skipped the normal close, so buffered lines
            ' are still flushed.
            If isOpen Then
                sw.Close()
            End If
            ' This also runs after an exception. A partial count is then added to CHKCNT. With
            ' zero rows, the file is deleted only when it holds no lines.
            If OUTCNT = 0 AndAlso System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            ' The reader is disposed whether or not rows were read or an exception occurred.
            If rdr IsNot Nothing Then
                rdr.Dispose()
            End If
        End Try
        ' Reached only when no exception escaped, so the method returns True on every normal exit.
        ret = True
        Return ret
    End Function

End Class
