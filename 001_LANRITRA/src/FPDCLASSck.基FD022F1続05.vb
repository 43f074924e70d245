' Writes comma-separated lines of yearly insurer amounts from the 様式22HF1N, 様式22HF12N and
' 様式22HF13N tables into a Shift-JIS text file, one method per output record type. Each method
' builds a SELECT filtered by year, prefecture number and insurer number, appends one line per
' matching row to the file at pPATH, and keeps the class-level counters OUTCNT and CHKCNT in step
' with what it wrote. Each line begins with a quoted key made from a record prefix, the last two
' digits of the year, the prefecture number and an insurer code that prefers the old code found in
' 保険者マスタ. The file is opened for append, so several calls can share one path, and a call that
' finds nothing removes the file only while it is still empty. OUTCNT is reset at the start of
' each call and so holds only the latest call's row count, while CHKCNT accumulates across calls.
Option Strict Off
Imports System.Data.SqlClient
Imports CHKIB.ExtensionMethods
Imports System.Web
Imports System.Data.Odbc
Imports Microsoft.VisualBasic

Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Reads the four amount columns of group pINDX from 様式22HF12N and writes one 8-field line per
    ''' row, with p行 as the two-digit line number inside the key. Example: pINDX = 3 selects H06303,
    ''' H06403, H06503 and H06603, each aliased to the unsuffixed name, so the row-reading code
    ''' below is the same for any index. The method returns True whenever no exception escapes; a
    ''' failure reaches the caller as a wrapped exception, not as False.
    ''' </summary>
    Public Function 基FD022F1続05(ByVal pPATH As String, ByVal pINDX As Integer, ByVal p行 As Integer,
                                   ByVal pﾈﾝﾄﾞ As String,
                                   ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String,
                                   ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        ' RS1 starts as Nothing so the Finally block can tell whether the query ran before
        ' disposing it.
        Dim RS1 As OdbcDataReader = Nothing
        Dim SQL As String = ""
        Dim s As String = ""
        ' ERRNO is set True just before the Try and cleared only after a normal close, so while it
        ' is True the Finally block still owns closing the writer.
        Dim ERRNO As Boolean = False


        'FD022F1続05
        '様式22HF12N 
        '　都道府県番号　数値　２バイト　※必須
        '　保険者番号　数値　８バイト　※必須
        SQL = "select "
        '01	年度	数値	4バイト	(西暦で入力)　　                <== 年度
        SQL += " tb1.年度 As tb1_年度"
        ' Every selected column gets a tb1_ alias because the loop reads each value by alias, not
        ' by its table name.
        SQL += ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL += ",tb1.保険者番号 As tb1_保険者番号"
        '73	一部負担還元額	数値	9バイト	                        <== FDSEQ 幅　1\
        SQL += ",tb1.H063" & pINDX.ToString("00") & " As tb1_H063"
        '74	標準負担額控除額	数値	9バイト	                    <== FDSEQ 幅　2\
        SQL += ",tb1.H064" & pINDX.ToString("00") & " As tb1_H064"
        '75	高額療養費（限度額適用分）基礎額	数値	9バイト	    <== FDSEQ 幅　3=高額療養費（現物給付）基礎額(7375)\
        SQL += ",tb1.H065" & pINDX.ToString("00") & " As tb1_H065"
        '76	食事療養・生活療養標準負担額	数値	9バイト	        <== FDSEQ 幅　4\
        SQL += ",tb1.H066" & pINDX.ToString("00") & " As tb1_H066"

        SQL += " from 様式22HF12N As tb1 "

        ' The year is compared as quoted text, with single quotes doubled so a year containing an
        ' apostrophe still forms a valid literal.
        SQL += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        ' Val turns the prefecture text into a number, so "13" and "013" both match 13, and text
        ' that does not begin with digits becomes 0.
        SQL += "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString() & ""
        SQL += "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ).ToString() & ""
        ' The WHERE clause fixes all three sort columns, so any rows returned share the same key
        ' values.
        SQL += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD022F1続05 = False
        ' Opened in append mode with code page 932 (Shift-JIS) before the query runs; an existing
        ' file keeps its earlier lines and a missing one is created here.
        Dim sw As New System.IO.StreamWriter(pPATH, True, System.Text.Encoding.GetEncoding(932))
        ERRNO = True
        Try
            ' OUTCNT is a class-level field, reset here so the Finally block sees only the rows
            ' this call wrote.
            OUTCNT = 0
            RS1 = DBC.ExecuteSql2(SQL)
            With RS1
                If .HasRows Then
                    Do Until .Read = False
                        '01	年度	数値	4バイト	(西暦で入力)　　                <== 年度
                        Dim wDATE As DateTime = .Item("tb1_年度")
                        Dim wNenLast2 As String = .Item("tb1_年度")
                        Dim wTODOKECD As String = .Item("tb1_都道府県番号")
                        ' The insurer's old code is looked up in 保険者マスタ; a result of "0" is
                        ' treated as no old code, so the insurer number from the row is used
                        ' instead.
                        Dim wHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & .Item("tb1_保険者番号"))
                        If wHCD = "0" Then
                            wHCD = ""
                        End If
                        '04	保険者番号	数値	8バイト	別添　保険者名簿　保険者コード<= 保険者番号
                        Dim wHKNJACD As String = Val(CStr(If(wHCD <> "", wHCD, .Item("tb1_保険者番号")))).ToString("000")
                        ' p行 is padded to two digits; a value of 100 or more gives three digits
                        ' and lengthens the key.
                        Dim wGYONO As String = p行.ToString("00")

                        ' The quoted key is 2F5 + line number + two-digit year + two-digit
                        ' prefecture + insurer code. Example: p行 = 7, year 2019, prefecture 13,
                        ' insurer 12 gives "2F5071913012". Val drops leading zeros from the code
                        ' and "000" pads only up to three digits, so a code such as 06130012
                        ' appears as 6130012.
                        s = ""
                        '社保	市町村	番号	年度	月	保険者番号
                        '社保用009対応
                        s += """" & "2F5" & _
                            wGYONO & _
                            wDATE.ToString("yyyy").Substring(2, 2) & _
                            Val(.Item("tb1_都道府県番号")).ToString("00") & _
                            wHKNJACD & """"

                        '05	制度区分	数値	2バイト	01：後期
                        s += "," & "0"
                        '06	件数   	数値	9バイト	 該当件数
                        s += "," & "0"
                        '07	点数	数値	13バイト	請求点数
                        s += "," & "0"
                        ' After the three constant zero fields, the four amounts are appended in
                        ' the order they were selected, giving 8 fields in all.
                        s = s & "," & .Item("tb1_H063")
                        s = s & "," & .Item("tb1_H064")
                        s = s & "," & .Item("tb1_H065")
                        s = s & "," & .Item("tb1_H066")
                        ' Each finished line passes through CNM_CUT before it is written, so the
                        ' file holds what CNM_CUT returns rather than s itself.
                        sw.WriteLine(CNM_CUT(s))
                        ' OUTCNT counts only lines actually written, which the Finally block
                        ' relies on to decide whether to delete the file.
                        OUTCNT += 1 '件数
                    Loop
                End If
            End With
            ' Closing inside the Try flushes the appended lines before ERRNO is cleared; if
            ' anything above throws, ERRNO stays True and the Finally block closes the writer
            ' instead.
            sw.Close() : ERRNO = False
        Catch ex As Exception
            ' The message is prefixed with the method name and the original exception is kept as
            ' the inner exception, so a caller can tell which record type failed.
            Throw New Exception("基FD022F1続05 " & ex.Message, ex)
        Finally
            If ERRNO = True Then
                sw.Close()
            End If
            ' When this call wrote no rows and the file is empty, it is deleted; lines that
            ' earlier calls appended to the same path are kept. Otherwise this call's rows are added to
            ' CHKCNT.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) = True AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            ' The reader is disposed last, after the file checks; it is still Nothing if the query
            ' itself threw.
            If RS1 IsNot Nothing Then RS1.Dispose()
        End Try

        ' True is returned on every path that reaches here, since this Return replaces the False
        ' assigned to the function name earlier.
        Return True
    End Function

    '2-6	一部負担還元額集計表(２枚目)	500005001902	様式22HF13N	２	高額療養費（限度額適用分）基礎額	9	数値	0000	Ｂ－Ｂ'
    Public Function 基FD022F1続06(ByVal pPATH As String, ByVal pINDX As Integer, ByVal p行 As Integer,
                                   ByVal pﾈﾝﾄﾞ As String,
                                   ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String,
                                   ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        ' Same flow as 基FD022F1続05, but the source is the H113–H116 column group of 様式22HF13N for
        ' the given pINDX; the key keeps the 2F5 prefix and the p行 line number, and the line again
        ' has 8 fields.
        Dim RS1 As OdbcDataReader = Nothing
        Dim SQL As String = ""
        Dim s As String = ""
        Dim ERRNO As Boolean = False

        'FD022F1続06
        '様式22HF13N 
        '　都道府県番号　数値　２バイト　※必須
        '　保険者番号　数値　８バイト　※必須
        SQL = "select "
        '01	年度	数値	4バイト	(西暦で入力)　　                <== 年度
        SQL += " tb1.年度 As tb1_年度"
        SQL += ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL += ",tb1.保険者番号 As tb1_保険者番号"
        ' Example: pINDX = 12 selects H11312 through H11612, and ToString("00") keeps a
        ' single-digit index at two characters, so pINDX = 1 selects H11301.
        SQL += ",tb1.H113" & pINDX.ToString("00") & " As tb1_H113"
        SQL += ",tb1.H114" & pINDX.ToString("00") & " As tb1_H114"
        SQL += ",tb1.H115" & pINDX.ToString("00") & " As tb1_H115"
        SQL += ",tb1.H116" & pINDX.ToString("00") & " As tb1_H116"

        SQL += " from 様式22HF13N As tb1 "

        SQL += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        SQL += "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString() & ""
        SQL += "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ).ToString() & ""
        SQL += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD022F1続06 = False
        ' Appends to pPATH in Shift-JIS, so these lines follow any written earlier to the same
        ' path.
        Dim sw As New System.IO.StreamWriter(pPATH, True, System.Text.Encoding.GetEncoding(932))
        ERRNO = True
        Try
            ' Reset per call, so a row count left by another method in this class does not leak
            ' into this call's delete-or-count decision.
            OUTCNT = 0
            RS1 = DBC.ExecuteSql2(SQL)
            With RS1
                If .HasRows Then
                    Do Until .Read = False
                        '01	年度	数値	4バイト	(西暦で入力)　　                <== 年度
                        Dim wDATE As DateTime = .Item("tb1_年度")
                        Dim wNenLast2 As String = .Item("tb1_年度")
                        Dim wTODOKECD As String = .Item("tb1_都道府県番号")
                        ' A "0" from the 保険者マスタ lookup means no old code, and the row's insurer
                        ' number is used.
                        Dim wHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & .Item("tb1_保険者番号"))
                        If wHCD = "0" Then
                            wHCD = ""
                        End If

                        '04	保険者番号	数値	8バイト	別添　保険者名簿　保険者コード<= 保険者番号
                        Dim wHKNJACD As String = Val(CStr(If(wHCD <> "", wHCD, .Item("tb1_保険者番号")))).ToString("000")
                        ' The same p行 value goes into every line this call writes.
                        Dim wGYONO As String = p行.ToString("00")

                        s = ""
                        '社保	市町村	番号	年度	月	保険者番号
                        '社保用009対応
                        s += """" & "2F5" & _
                            wGYONO & _
                            wDATE.ToString("yyyy").Substring(2, 2) & _
                            Val(.Item("tb1_都道府県番号")).ToString("00") & _
                            wHKNJACD & """"

                        '05	制度区分	数値	2バイト	01：後期
                        s += "," & "0"
                        '06	件数   	数値	9バイト	 該当件数
                        s += "," & "0"
                        '07	点数	数値	13バイト	請求点数
                        s += "," & "0"
                        s = s & "," & .Item("tb1_H113")
                        s = s & "," & .Item("tb1_H114")
                        s = s & "," & .Item("tb1_H115")
                        s = s & "," & .Item("tb1_H116")
                        ' Fields are the key, three zeros and the four amounts.
                        sw.WriteLine(CNM_CUT(s))
                        OUTCNT += 1 '件数
                    Loop
                End If
            End With
            ' A normal close clears ERRNO; on an exception the Finally block closes the writer
            ' instead.
            sw.Close() : ERRNO = False
        Catch ex As Exception
            ' The method name is prepended to the message and the original exception is kept as
            ' the inner exception.
            Throw New Exception("基FD022F1続06 " & ex.Message, ex)
        Finally
            If ERRNO = True Then
                sw.Close()
            End If
            ' Same rule as above: no rows deletes the appended file only while empty, otherwise CHKCNT grows
            ' by this call's rows.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) = True AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            ' Disposed after the file checks; still Nothing if the query threw.
            If RS1 IsNot Nothing Then RS1.Dispose()
        End Try

        Return True
    End Function


    'FD022F1続13
    'FD022F1続14
    'FD022F1続15


    '2-13	一部負担還元額(突合用)	500001301902	様式22HF1N	11〜20	療養の給付等（入院）	9	数値	0000	Ｇ－Ｂ-B'
    Public Function 基FD022F1続13(ByVal pPATH As String,
                                   ByVal pﾈﾝﾄﾞ As String,
                                   ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String,
                                   ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        ' Reads the amount columns H011I–H020I plus H022I from 様式22HF1N and writes one 13-field
        ' line per row: the key, one zero field, then the eleven amounts in selection order.
        ' Unlike 続05 and 続06 it takes no column index or line number, and the key prefix 2F525 is
        ' fixed.
        Dim RS1 As OdbcDataReader = Nothing
        Dim SQL As String = ""
        Dim s As String = ""
        Dim ERRNO As Boolean = False

        SQL = "select "
        '01	年度	数値	4バイト	(西暦で入力)　　                <== 年度
        SQL += " tb1.年度 As tb1_年度"
        SQL += ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL += ",tb1.保険者番号 As tb1_保険者番号"
        SQL += ",tb1.H011I As tb1_H011I"
        SQL += ",tb1.H012I As tb1_H012I"
        SQL += ",tb1.H013I As tb1_H013I"
        SQL += ",tb1.H014I As tb1_H014I"
        SQL += ",tb1.H015I As tb1_H015I"
        SQL += ",tb1.H016I As tb1_H016I"
        SQL += ",tb1.H017I As tb1_H017I"
        SQL += ",tb1.H018I As tb1_H018I"
        SQL += ",tb1.H019I As tb1_H019I"
        SQL += ",tb1.H020I As tb1_H020I"
        ' H021I is not selected, so H022I follows H020I directly and the line has eleven amount
        ' fields.
        SQL += ",tb1.H022I As tb1_H022I"
        SQL += " from 様式22HF1N As tb1 "
        ' The year literal has its single quotes doubled; the prefecture and insurer numbers go
        ' through Val, so non-numeric text compares as 0.
        SQL += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        SQL += "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString() & ""
        SQL += "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ).ToString() & ""
        SQL += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD022F1続13 = False
        ' Append mode and code page 932, as in the other methods, so these lines can join a file
        ' other calls have written.
        Dim sw As New System.IO.StreamWriter(pPATH, True, System.Text.Encoding.GetEncoding(932))
        ERRNO = True
        Try
            OUTCNT = 0
            RS1 = DBC.ExecuteSql2(SQL)
            With RS1
                If .HasRows Then
                    Do Until .Read = False
                        '01	年度	数値	4バイト	(西暦で入力)　　                <== 年度
                        Dim wDATE As DateTime = .Item("tb1_年度")
                        Dim wNenLast2 As String = .Item("tb1_年度")
                        Dim wTODOKECD As String = .Item("tb1_都道府県番号")
                        ' A "0" from the old-code lookup counts as none, and the insurer number
                        ' from the row is used.
                        Dim wHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & .Item("tb1_保険者番号"))
                        If wHCD = "0" Then
                            wHCD = ""
                        End If

                        '04	保険者番号	数値	8バイト	別添　保険者名簿　保険者コード<= 保険者番号
                        Dim wHKNJACD As String = Val(CStr(If(wHCD <> "", wHCD, .Item("tb1_保険者番号")))).ToString("000")

                        ' The key is "2F525" + two-digit year + two-digit prefecture + insurer
                        ' code, the same layout 続05 produces with p行 = 25. Example: year 2019,
                        ' prefecture 13, insurer 12 gives "2F5251913012".
                        s = ""
                        '社保	市町村	番号	年度	月	保険者番号
                        '社保用009対応
                        s += """" & "2F525" & _
                            wDATE.ToString("yyyy").Substring(2, 2) & _
                            Val(.Item("tb1_都道府県番号")).ToString("00") & _
                            wHKNJACD & """"
                        '05	制度区分	数値	2バイト	01：後期
                        s += "," & "0"
                        '11	療養の給付等（入院）	数値	9バイト		<== 11幅(H011)-21幅(H021)入院金額
                        s = s & "," & .Item("tb1_H011I")
                        s = s & "," & .Item("tb1_H012I")
                        s = s & "," & .Item("tb1_H013I")
                        s = s & "," & .Item("tb1_H014I")
                        s = s & "," & .Item("tb1_H015I")
                        s = s & "," & .Item("tb1_H016I")
                        s = s & "," & .Item("tb1_H017I")
                        s = s & "," & .Item("tb1_H018I")
                        s = s & "," & .Item("tb1_H019I")
                        s = s & "," & .Item("tb1_H020I")
                        '入院外
                        s = s & "," & .Item("tb1_H022I")

                        ' Unlike the other methods, the line carries only one zero field before
                        ' the amounts.
                        sw.WriteLine(CNM_CUT(s))
                        OUTCNT += 1 '件数
                    Loop
                End If
            End With
            ' ERRNO is cleared only after this close succeeds, so the Finally block closes the
            ' writer on any earlier exception.
            sw.Close() : ERRNO = False
        Catch ex As Exception
            ' The method name is prepended so a caller can tell which record type failed.
            Throw New Exception("基FD022F1続13 " & ex.Message, ex)
        Finally
            If ERRNO = True Then
                sw.Close()
            End If
            ' Same rule as above: no rows deletes the appended file only while empty, otherwise CHKCNT grows
            ' by this call's rows.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) = True AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            If RS1 IsNot Nothing Then RS1.Dispose()
        End Try

        ' Returns True whenever no exception escapes, including when no rows matched.
        Return True
    End Function

    '2-14	一部負担還元額(突合用)	500001401902	様式22HF12N	６	療養の給付等（入院外）&lt;?&gt;	9	数値	0000	Ｈ－Ｂ-B'
    Public Function 基FD022F1続14(ByVal pPATH As String,
                                   ByVal pﾈﾝﾄﾞ As String,
                                   ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String,
                                   ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        ' Reads H023I–H026I from 様式22HF12N and writes one 8-field line per row: key, three zero
        ' fields, then the four amounts. The key prefix 2F526 matches what 続05 produces with p行 =
        ' 26.
        Dim RS1 As OdbcDataReader = Nothing
        Dim SQL As String = ""
        Dim s As String = ""
        Dim ERRNO As Boolean = False

        SQL = "select "
        '01	年度	数値	4バイト	(西暦で入力)　　                <== 年度
        SQL += " tb1.年度 As tb1_年度"
        SQL += ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL += ",tb1.保険者番号 As tb1_保険者番号"
        SQL += ",tb1.H023I As tb1_H023I"
        SQL += ",tb1.H024I As tb1_H024I"
        SQL += ",tb1.H025I As tb1_H025I"
        SQL += ",tb1.H026I As tb1_H026I"
        SQL += " from 様式22HF12N As tb1 "
        ' Same filter as the other methods: quoted year with doubled single quotes, and Val on the
        ' prefecture and insurer numbers.
        SQL += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        SQL += "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString() & ""
        SQL += "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ).ToString() & ""
        SQL += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD022F1続14 = False
        Dim sw As New System.IO.StreamWriter(pPATH, True, System.Text.Encoding.GetEncoding(932))
        ERRNO = True
        Try
            OUTCNT = 0
            RS1 = DBC.ExecuteSql2(SQL)
            With RS1
                If .HasRows Then
                    Do Until .Read = False
                        '01	年度	数値	4バイト	(西暦で入力)　　                <== 年度
                        Dim wDATE As DateTime = .Item("tb1_年度")
                        Dim wNenLast2 As String = .Item("tb1_年度")
                        Dim wTODOKECD As String = .Item("tb1_都道府県番号")
                        ' A "0" result from 保険者マスタ is treated as no old code, and the insurer
                        ' number from the row is used.
                        Dim wHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & .Item("tb1_保険者番号"))
                        If wHCD = "0" Then
                            wHCD = ""
                        End If

                        '04	保険者番号	数値	8バイト	別添　保険者名簿　保険者コード<= 保険者番号
                        Dim wHKNJACD As String = Val(CStr(If(wHCD <> "", wHCD, .Item("tb1_保険者番号")))).ToString("000")

                        ' Example: year 2019, prefecture 13, insurer 12 gives the key
                        ' "2F5261913012".
                        s = ""
                        '社保	市町村	番号	年度	月	保険者番号
                        '社保用009対応
                        s += """" & "2F526" & _
                            wDATE.ToString("yyyy").Substring(2, 2) & _
                            Val(.Item("tb1_都道府県番号")).ToString("00") & _
                            wHKNJACD & """"
                        '05	制度区分	数値	2バイト	01：後期
                        s += "," & "0"
                        '06	件数   	数値	9バイト
                        s += "," & "0"
                        '07	点数	数値	13バイト	請求点数
                        s += "," & "0"
                        '入院外
                        s = s & "," & .Item("tb1_H023I")
                        '通院外訪問看護
                        s = s & "," & .Item("tb1_H024I")
                        'かかりつけ
                        s = s & "," & .Item("tb1_H025I")
                        '歯科外来
                        s = s & "," & .Item("tb1_H026I")
                        ' Each line goes through CNM_CUT before it is written.
                        sw.WriteLine(CNM_CUT(s))
                        OUTCNT += 1 '件数
                    Loop
                End If
            End With
            ' A normal close clears ERRNO; if an exception occurs first, the Finally block closes
            ' the writer.
            sw.Close() : ERRNO = False
        Catch ex As Exception
            Throw New Exception("基FD022F1続14 " & ex.Message, ex)
        Finally
            If ERRNO = True Then
                sw.Close()
            End If
            ' Same rule as above: no rows deletes the appended file only while empty, otherwise CHKCNT grows
            ' by this call's rows.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) = True AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            ' Disposed after the file checks; still Nothing if the query threw.
            If RS1 IsNot Nothing Then RS1.Dispose()
        End Try

        Return True
    End Function

    '2-15	一部負担還元額(突合用)	500001501902	様式22HF13N	８	高額療養費（現物給付）基礎額	9	数値	0000	Ｉ－Ｂ-B'
    Public Function 基FD022F1続15(ByVal pPATH As String,
                                   ByVal pﾈﾝﾄﾞ As String,
                                   ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String,
                                   ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        ' Reads H093I–H096I from 様式22HF13N and writes one 8-field line per row: key, three zero
        ' fields, then the four amounts. The key prefix 2F527 matches what 続05 produces with p行 =
        ' 27.
        Dim RS1 As OdbcDataReader = Nothing
        Dim SQL As String = ""
        Dim s As String = ""
        Dim ERRNO As Boolean = False

        SQL = "select "
        '01	年度	数値	4バイト	(西暦で入力)　　                <== 年度
        SQL += " tb1.年度 As tb1_年度"
        SQL += ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL += ",tb1.保険者番号 As tb1_保険者番号"
        SQL += ",tb1.H093I As tb1_H093I"
        SQL += ",tb1.H094I As tb1_H094I"
        SQL += ",tb1.H095I As tb1_H095I"
        SQL += ",tb1.H096I As tb1_H096I"
        SQL += " from 様式22HF13N As tb1 "
        ' The year literal has its single quotes doubled; Val reduces the prefecture and insurer
        ' numbers to numbers before they are appended.
        SQL += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        SQL += "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString() & ""
        SQL += "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ).ToString() & ""
        SQL += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD022F1続15 = False
        Dim sw As New System.IO.StreamWriter(pPATH, True, System.Text.Encoding.GetEncoding(932))
        ERRNO = True
        Try
            OUTCNT = 0
            RS1 = DBC.ExecuteSql2(SQL)
            With RS1
                If .HasRows Then
                    Do Until .Read = False
                        '01	年度	数値	4バイト	(西暦で入力)　　                <== 年度
                        Dim wDATE As DateTime = .Item("tb1_年度")
                        Dim wNenLast2 As String = .Item("tb1_年度")
                        Dim wTODOKECD As String = .Item("tb1_都道府県番号")
                        ' A "0" from the lookup means no old code, so the row's insurer number is
                        ' used for the key.
                        Dim wHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & .Item("tb1_保険者番号"))
                        If wHCD = "0" Then
                            wHCD = ""
                        End If

                        '04	保険者番号	数値	8バイト	別添　保険者名簿　保険者コード<= 保険者番号
                        Dim wHKNJACD As String = Val(CStr(If(wHCD <> "", wHCD, .Item("tb1_保険者番号")))).ToString("000")

                        ' Example: year 2019, prefecture 13, insurer 12 gives the key
                        ' "2F5271913012".
                        s = ""
                        '社保	市町村	番号	年度	月	保険者番号
                        '社保用009対応
                        s += """" & "2F527" & _
                            wDATE.ToString("yyyy").Substring(2, 2) & _
                            Val(.Item("tb1_都道府県番号")).ToString("00") & _
                            wHKNJACD & """"
                        '05	制度区分	数値	2バイト	01：後期
                        s += "," & "0"
                        '06	件数   	数値	9バイト
                        s += "," & "0"
                        '07	点数	数値	13バイト	請求点数
                        s += "," & "0"
                        '入院
                        s = s & "," & .Item("tb1_H093I")
                        '外来診療
                        s = s & "," & .Item("tb1_H094I")
                        '保険調剤
                        s = s & "," & .Item("tb1_H095I")
                        '歯科外来
                        s = s & "," & .Item("tb1_H096I")
                        sw.WriteLine(CNM_CUT(s))
                        OUTCNT += 1 '件数
                    Loop
                End If
            End With
            ' ERRNO is cleared only after this close; on an exception the Finally block closes the
            ' writer.
            sw.Close() : ERRNO = False
        Catch ex As Exception
            ' The method name is prepended and the original exception kept inside, matching the
            ' other record types.
            Throw New Exception("基FD022F1続15 " & ex.Message, ex)
        Finally
            If ERRNO = True Then
                sw.Close()
            End If
            ' Same rule as above: no rows deletes the appended file only while empty, otherwise CHKCNT grows
            ' by this call's rows.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) = True AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            ' Disposed after the file checks; still Nothing if the query threw.
            If RS1 IsNot Nothing Then RS1.Dispose()
        End Try

        ' True whenever no exception escapes; an empty result is not reported as failure.
        Return True
    End Function

End Class
