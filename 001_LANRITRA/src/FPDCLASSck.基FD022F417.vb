Imports System.Data.Odbc

Partial Public Class FPDCLASSck
    ''' <summary>
    ''' Appends one CSV line for each 様式22HF42 row that matches the given year, prefecture and
    ''' insurer to the file at pPATH, in code page 932, and adds the count written to CHKCNT. Rows
    ''' are selected on that full key, so only rows for one key are read, and the ORDER BY matters
    ''' only if that key has several rows.
    ''' </summary>
    Public Function 基FD022F417(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim objReader As OdbcDataReader = Nothing
        Dim strsql As String = ""
        Dim sDATA As String = ""
        Dim FileWriteON As Boolean = False

        '---基金　様式22-17 関連
        strsql = "select "
        strsql &= " tb1.年度 As tb1_年度"
        strsql &= ",tb1.都道府県番号 As tb1_都道府県番号"
        strsql &= ",tb1.保険者番号 As tb1_保険者番号"
        strsql &= ",tb1.H152I As tb1_H152I"
        strsql &= ",tb1.H155I As tb1_H155I"
        strsql &= ",tb1.H158I As tb1_H158I"
        strsql &= " from 様式22HF42 As tb1 "
        strsql &= "  where tb1.年度='" & pﾈﾝﾄﾞ & "'"
        strsql &= "   and   tb1.都道府県番号=" & pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        strsql &= "   and   tb1.保険者番号=" & pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        strsql &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD022F417 = False
        '以下２行追加 2012/03/15 データリ0件でも出力
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        ' The writer opens in append mode before the query runs, so the file is created even when
        ' no row matches, and new lines go after any existing content. FileWriteON records that
        ' Finally still has to close it.
        Dim objWriter As New System.IO.StreamWriter(pPATH, True, enc)
        FileWriteON = True
        Try
            ' OUTCNT is shared state reset here. It counts only the lines written by this call and
            ' feeds both the empty-file check and CHKCNT in Finally.
            OUTCNT = 0

            objReader = DBC.ExecuteSql2(strsql)
            If objReader.HasRows = True Then
                ' Read is called before each record, and the loop ends as soon as it returns
                ' False.
                Do Until objReader.Read <> True
                    ' The year column must convert to Date. If it cannot, the Catch below wraps
                    ' the exception with the method name.
                    Dim t年度 As Date = CType(objReader.Item("tb1_年度"), Date)
                    Dim t年度文字 As String = objReader.Item("tb1_年度")
                    Dim t都道府県番号 As String = objReader.Item("tb1_都道府県番号")

                    '２−２）保険者番号の変換
                    Dim H新保険者番号 As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & objReader.Item("tb1_保険者番号"))
                    ' Refer looks up OLDHCD in 保険者マスタ for this insurer. A result of "0" is cleared
                    ' so that the row's own insurer number is used instead.
                    If H新保険者番号 = "0" Then
                        H新保険者番号 = ""
                    End If
                    ' The chosen number passes through Val and is padded to three digits. "7" or
                    ' "007" becomes "007" and 12 becomes "012", while a value above 999 keeps all
                    ' its digits and makes the key longer.
                    Dim t保険者番号 As String = Val(CStr(If(H新保険者番号 <> "", H新保険者番号, objReader.Item("tb1_保険者番号")))).ToString("000")

                    ' Each record starts with a quoted key: a fixed code, the last two digits of
                    ' the year, the prefecture padded to two digits and the three-digit insurer.
                    ' For a 2023 year date, prefecture 1 and insurer 5, the part after the fixed
                    ' code reads "2301005".
                    sDATA = ""
                    '提出年月日
                    sDATA &= """" & "2" & "F" & "4" & "2" & "9" & t年度.ToString("yyyy").Substring(2, 2) & Val(objReader.Item("tb1_都道府県番号")).ToString("00") & t保険者番号 & """"

                    '37　様式22-17【上段】　出演する被保険者数　ア要介護者　　計 ※持込
                    sDATA &= "," & 0
                    '37　様式22-17【上段】　出演する被保険者数　ア要介護者　　うち申請中又は認定済 ※持込
                    sDATA &= "," & 0
                    '37　様式22-17【上段】　出演する被保険者数　ア要介護者　　うち申請中又は認定済
                    sDATA &= "," & objReader.Item("tb1_H152I")
                    '37　様式22-17【上段】　出演する被保険者数　イ要支援者　計 ※持込
                    sDATA &= "," & 0
                    '37　様式22-17【上段】　出演する被保険者数　イ要支援者　　うち申請中又は認定済 ※持込
                    sDATA &= "," & 0
                    '37　様式22-17【上段】　出演する被保険者数　イ要支援者　　うち申請中又は認定済
                    sDATA &= "," & objReader.Item("tb1_H155I")
                    ' These two constant zeros keep the record at ten fields, the key plus nine
                    ' values, so the total from H158I stays in the last position.
                    sDATA &= "," & 0
                    sDATA &= "," & 0
                    '41　様式22-17　出演する被保険者数 総数
                    sDATA &= "," & objReader.Item("tb1_H158I")

                    ' Each record goes through CNM_CUT before it is written as one line, and
                    ' OUTCNT counts it only after the write returns.
                    objWriter.WriteLine(CNM_CUT(sDATA))
                    OUTCNT += 1
                Loop
            End If
            ' Closing here and clearing FileWriteON keeps Finally from closing the writer a second
            ' time on the normal path.
            objWriter.Close()
            FileWriteON = False
        Catch ex As Exception
            ' Finally still runs after this rethrow, so on failure the writer is closed and the
            ' reader disposed as well.
            Throw New Exception("基FD022F417 " & ex.Message, ex)

        Finally
            If FileWriteON = True Then objWriter.Close()
            ' And binds tighter than AndAlso, so the file size is read only once OUTCNT is 0 and
            ' the file exists. An empty file left by a query with no matches is deleted. A file
            ' that already held lines from earlier calls is kept, and CHKCNT then gets OUTCNT,
            ' which is 0.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) = True AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            If objReader IsNot Nothing Then objReader.Dispose()
        End Try
        ' Every path that does not throw returns True, whether or not any line was written.
        Return True
    End Function
    ''' <summary>
    ''' Works like 基FD022F417 but reads 様式22HF43 columns H192I, H195I and H198I and puts a different
    ''' fixed code in the record key. The field layout, append mode, empty-file deletion and
    ''' counters are the same.
    ''' </summary>
    Public Function 基FD022F418(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim objReader As OdbcDataReader = Nothing
        Dim strsql As String = ""
        Dim sDATA As String = ""
        Dim FileWriteON As Boolean = False

        '---基金　様式22-18 関連

        strsql = "select "
        strsql &= " tb1.年度 As tb1_年度"
        strsql &= ",tb1.都道府県番号 As tb1_都道府県番号"
        strsql &= ",tb1.保険者番号 As tb1_保険者番号"
        strsql &= ",tb1.H192I As tb1_H192I"
        strsql &= ",tb1.H195I As tb1_H195I"
        strsql &= ",tb1.H198I As tb1_H198I"
        strsql &= " from 様式22HF43 As tb1 "
        strsql &= "  where tb1.年度='" & pﾈﾝﾄﾞ & "'"
        strsql &= "   and   tb1.都道府県番号=" & pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        strsql &= "   and   tb1.保険者番号=" & pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        strsql &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD022F418 = False
        '以下２行追加 2012/03/15 データリ0件でも出力
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim objWriter As New System.IO.StreamWriter(pPATH, True, enc)
        FileWriteON = True
        Try
            OUTCNT = 0

            objReader = DBC.ExecuteSql2(strsql)
            If objReader.HasRows = True Then
                Do Until objReader.Read <> True
                    Dim t年度 As Date = CType(objReader.Item("tb1_年度"), Date)
                    Dim t年度文字 As String = objReader.Item("tb1_年度")
                    Dim t都道府県番号 As String = objReader.Item("tb1_都道府県番号")

                    '２−２）保険者番号の変換
                    Dim H新保険者番号 As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & objReader.Item("tb1_保険者番号"))
                    If H新保険者番号 = "0" Then
                        H新保険者番号 = ""
                    End If
                    Dim t保険者番号 As String = Val(CStr(If(H新保険者番号 <> "", H新保険者番号, objReader.Item("tb1_保険者番号")))).ToString("000")

                    sDATA = ""
                    '提出年月日
                    sDATA &= """" & "2" & "F" & "4" & "3" & "0" & t年度.ToString("yyyy").Substring(2, 2) & Val(objReader.Item("tb1_都道府県番号")).ToString("00") & t保険者番号 & """"

                    '38　様式22-18【上段】　出演する被保険者数　ウ要介護者　　計 ※持込
                    sDATA &= "," & 0
                    '38　様式22-18【上段】　出演する被保険者数　ウ要介護者　　うち申請中又は認定済 ※持込
                    sDATA &= "," & 0
                    '38　様式22-18【上段】　出演する被保険者数　ウ要介護者　　うち申請中又は認定済
                    sDATA &= "," & objReader.Item("tb1_H192I")
                    '38　様式22-18【上段】　出演する被保険者数　エ要支援者　計 ※持込
                    sDATA &= "," & 0
                    '38　様式22-18【上段】　出演する被保険者数　エ要支援者　　うち申請中又は認定済 ※持込
                    sDATA &= "," & 0
                    '38　様式22-18【上段】　出演する被保険者数　エ要支援者　　うち申請中又は認定済
                    sDATA &= "," & objReader.Item("tb1_H195I")
                    sDATA &= "," & 0
                    sDATA &= "," & 0
                    '42　様式22-18　出演する被保険者数 総数
                    sDATA &= "," & objReader.Item("tb1_H198I")

                    objWriter.WriteLine(CNM_CUT(sDATA))
                    OUTCNT += 1
                Loop
            End If
            objWriter.Close()
            FileWriteON = False
        Catch ex As Exception
            Throw New Exception("基FD022F418 " & ex.Message, ex)

        Finally
            If FileWriteON = True Then objWriter.Close()
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) = True AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            If objReader IsNot Nothing Then objReader.Dispose()
        End Try

        Return True

    End Function
    ''' <summary>
    ''' Walks CONTL along its second dimension until the first entry whose cell 0 is blank. For each
    ''' entry whose cell 106 is 1 and cell 23 is 0, it deletes the 様式22HF42 row for that year,
    ''' prefecture (cell 2) and insurer (cell 3). 基FD022F42前 inserts rows for the opposite flag,
    ''' cell 23 equal to 1.
    ''' </summary>
    Public Function 基FD022F42削() As Boolean

        基FD022F42削 = False
        Try
            Dim strsql As String = ""
            For i As Integer = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, i) = "" Then Exit For
                If CONTL(106, i) = 1 And CONTL(23, i) = 0 Then

                    '年度
                    Dim wﾈﾝﾄﾞ As String = CONTL(1, i)
                    ' Cell 1 needs at least eight characters such as "20230401", read as year,
                    ' month and day, and a shorter value throws into the Catch. The parsed Date is
                    ' stored back into a String, so the WHERE clause gets the date's text in the
                    ' current culture, not the eight raw digits.
                    Dim wﾈﾝﾄﾞ2 As String = DateTime.Parse(wﾈﾝﾄﾞ.Substring(0, 4) & "/" & wﾈﾝﾄﾞ.Substring(4, 2) & "/" & wﾈﾝﾄﾞ.Substring(6, 2))

                    strsql = ""
                    strsql &= "DELETE FROM 様式22HF42"
                    strsql &= " WHERE "
                    strsql &= "年度 = '" & wﾈﾝﾄﾞ2 & "'"
                    strsql &= " AND 都道府県番号 = " & CONTL(2, i)
                    strsql &= " AND 保険者番号 = " & CONTL(3, i)

                    ' ExecuteSql5 runs once for each matching entry. A failure ends the loop, and
                    ' this method does not undo the deletions already run for earlier entries.
                    Dim iRet As Integer = DBC.ExecuteSql5(strsql)

                End If
            Next
            Return True

        Catch ex As Exception
            Throw New Exception("基FD022F42削 " & ex.Message, ex)

        End Try

    End Function
    ''' <summary>
    ''' Inserts a row holding only the key into 様式22HF42 for each CONTL entry in the requested
    ''' prefecture whose cell 106 is 1 and cell 23 is 1, and for which the Exist call on insurer
    ''' number, year and prefecture is true. gﾈﾝﾄﾞ goes into the SQL as given, unlike the
    ''' reformatted date in 基FD022F42削.
    ''' </summary>
    Public Function 基FD022F42前(ByVal gﾈﾝﾄﾞ As String, ByVal gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean
        基FD022F42前 = False
        'CONTLをHfNo順に登録
        Try
            Dim strsql As String = ""
            For i As Integer = 0 To CONTL.GetLength(1) - 1
                ' The conditions below use And, not AndAlso, so Decimal.Parse and Exist run for
                ' every entry, even outside the prefecture, and a non-numeric cell 3 throws. The
                ' prefecture argument is padded with Val and "00", so "1" is compared as "01".
                If CONTL(0, i) = "" Then Exit For
                '都道府県番号が保存している県ならば
                If CONTL(2, i) = Val(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString("00") And
                    Exist(2, Decimal.Parse(CONTL(3, i)), "様式22HF42", "保険者番号", "年度 = '" & gﾈﾝﾄﾞ & "' AND 都道府県番号 = " & CONTL(2, i)) And
                    CONTL(106, i) = 1 And CONTL(23, i) = 1 Then

                    strsql = ""
                    strsql &= "Insert Into 様式22HF42"
                    strsql &= "  ("
                    'Insert対象ﾌｨｰﾙﾄﾞ名(e.g. 基本区分)--------------
                    strsql &= "年度"
                    strsql &= ",都道府県番号"
                    strsql &= ",保険者番号"
                    ' Only the three key columns are listed. A blank or whitespace-only year
                    ' becomes SQL null, and any other value is wrapped in single quotes as given.
                    strsql &= ") Values  ("
                    '内容----------------------------------------
                    'Insert内容(e.g. 11)----------------------------
                    strsql &= If(gﾈﾝﾄﾞ.Trim = "", "null", "'" & gﾈﾝﾄﾞ & "'")
                    strsql &= "," & CONTL(2, i)
                    strsql &= "," & CONTL(3, i)
                    strsql &= ")"

                    Dim iRet As Integer = DBC.ExecuteSql5(strsql)
                End If
            Next
            Return True
        Catch ex As Exception
            Throw New Exception("基FD022F42前 " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Same as 基FD022F42削, but deletes from 様式22HF42N and tests cell 27 instead of cell 23.
    ''' </summary>
    Public Function 基FD022F42続削() As Boolean

        基FD022F42続削 = False
        Try
            Dim strsql As String = ""
            For i As Integer = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, i) = "" Then Exit For
                If CONTL(106, i) = 1 And CONTL(27, i) = 0 Then

                    '年度
                    Dim wﾈﾝﾄﾞ As String = CONTL(1, i)
                    Dim wﾈﾝﾄﾞ2 As String = DateTime.Parse(wﾈﾝﾄﾞ.Substring(0, 4) & "/" & wﾈﾝﾄﾞ.Substring(4, 2) & "/" & wﾈﾝﾄﾞ.Substring(6, 2))

                    strsql = ""
                    strsql &= "DELETE FROM 様式22HF42N"
                    strsql &= " WHERE "
                    strsql &= "年度 = '" & wﾈﾝﾄﾞ2 & "'"
                    strsql &= " AND 都道府県番号 = " & CONTL(2, i)
                    strsql &= " AND 保険者番号 = " & CONTL(3, i)

                    Dim iRet As Integer = DBC.ExecuteSql5(strsql)

                End If
            Next
            Return True

        Catch ex As Exception
            Throw New Exception("基FD022F42続削 " & ex.Message, ex)

        End Try

    End Function
    ''' <summary>
    ''' Same as 基FD022F42前, but checks and inserts into 様式22HF42N and requires cell 27 to be 1.
    ''' </summary>
    Public Function 基FD022F42続前(ByVal gﾈﾝﾄﾞ As String, ByVal gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean
        基FD022F42続前 = False
        'CONTLをHfNo順に登録
        Try
            Dim strsql As String = ""
            For i As Integer = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, i) = "" Then Exit For
                '都道府県番号が保存している県ならば
                If CONTL(2, i) = Val(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString("00") And
                    Exist(2, Decimal.Parse(CONTL(3, i)), "様式22HF42N", "保険者番号", "年度 = '" & gﾈﾝﾄﾞ & "' AND 都道府県番号 = " & CONTL(2, i)) And
                    CONTL(106, i) = 1 And CONTL(27, i) = 1 Then

                    strsql = ""
                    strsql &= "Insert Into 様式22HF42N"
                    strsql &= "  ("
                    'Insert対象ﾌｨｰﾙﾄﾞ名(e.g. 基本区分)--------------
                    strsql &= "年度"
                    strsql &= ",都道府県番号"
                    strsql &= ",保険者番号"
                    strsql &= ") Values  ("
                    '内容----------------------------------------
                    'Insert内容(e.g. 11)----------------------------
                    strsql &= If(gﾈﾝﾄﾞ.Trim = "", "null", "'" & gﾈﾝﾄﾞ & "'")
                    strsql &= "," & CONTL(2, i)
                    strsql &= "," & CONTL(3, i)
                    strsql &= ")"

                    Dim iRet As Integer = DBC.ExecuteSql5(strsql)
                End If
            Next
            Return True
        Catch ex As Exception
            Throw New Exception("基FD022F42続前 " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Same steps as 基FD022F42削, applied to 様式22HF43 with the cell 23 flag at 0.
    ''' </summary>
    Public Function 基FD022F43削() As Boolean

        基FD022F43削 = False
        Try
            Dim strsql As String = ""
            For i As Integer = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, i) = "" Then Exit For
                If CONTL(106, i) = 1 And CONTL(23, i) = 0 Then

                    '年度
                    Dim wﾈﾝﾄﾞ As String = CONTL(1, i)
                    Dim wﾈﾝﾄﾞ2 As String = DateTime.Parse(wﾈﾝﾄﾞ.Substring(0, 4) & "/" & wﾈﾝﾄﾞ.Substring(4, 2) & "/" & wﾈﾝﾄﾞ.Substring(6, 2))

                    strsql = ""
                    strsql &= "DELETE FROM 様式22HF43"
                    strsql &= " WHERE "
                    strsql &= "年度 = '" & wﾈﾝﾄﾞ2 & "'"
                    strsql &= " AND 都道府県番号 = " & CONTL(2, i)
                    strsql &= " AND 保険者番号 = " & CONTL(3, i)

                    Dim iRet As Integer = DBC.ExecuteSql5(strsql)

                End If
            Next
            Return True

        Catch ex As Exception
            Throw New Exception("基FD022F43削 " & ex.Message, ex)

        End Try

    End Function
    ''' <summary>
    ''' Same steps as 基FD022F42前, applied to 様式22HF43 with cell 23 equal to 1.
    ''' </summary>
    Public Function 基FD022F43前(ByVal gﾈﾝﾄﾞ As String, ByVal gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean
        基FD022F43前 = False
        'CONTLをHfNo順に登録
        Try
            Dim strsql As String = ""
            For i As Integer = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, i) = "" Then Exit For
                '都道府県番号が保存している県ならば
                If CONTL(2, i) = Val(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString("00") And
                    Exist(2, Decimal.Parse(CONTL(3, i)), "様式22HF43", "保険者番号", "年度 = '" & gﾈﾝﾄﾞ & "' AND 都道府県番号 = " & CONTL(2, i)) And
                    CONTL(106, i) = 1 And CONTL(23, i) = 1 Then

                    strsql = ""
                    strsql &= "Insert Into 様式22HF43"
                    strsql &= "  ("
                    'Insert対象ﾌｨｰﾙﾄﾞ名(e.g. 基本区分)--------------
                    strsql &= "年度"
                    strsql &= ",都道府県番号"
                    strsql &= ",保険者番号"
                    strsql &= ") Values  ("
                    '内容----------------------------------------
                    'Insert内容(e.g. 11)----------------------------
                    strsql &= If(gﾈﾝﾄﾞ.Trim = "", "null", "'" & gﾈﾝﾄﾞ & "'")
                    strsql &= "," & CONTL(2, i)
                    strsql &= "," & CONTL(3, i)
                    strsql &= ")"

                    Dim iRet As Integer = DBC.ExecuteSql5(strsql)
                End If
            Next
            Return True
        Catch ex As Exception
            Throw New Exception("基FD022F43前 " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Deletes from 様式22HF43N for each entry whose cell 106 is 1 and cell 27 is 0.
    ''' </summary>
    Public Function 基FD022F43続削() As Boolean

        基FD022F43続削 = False
        Try
            Dim strsql As String = ""
            For i As Integer = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, i) = "" Then Exit For
                If CONTL(106, i) = 1 And CONTL(27, i) = 0 Then

                    '年度
                    Dim wﾈﾝﾄﾞ As String = CONTL(1, i)
                    Dim wﾈﾝﾄﾞ2 As String = DateTime.Parse(wﾈﾝﾄﾞ.Substring(0, 4) & "/" & wﾈﾝﾄﾞ.Substring(4, 2) & "/" & wﾈﾝﾄﾞ.Substring(6, 2))

                    strsql = ""
                    strsql &= "DELETE FROM 様式22HF43N"
                    strsql &= " WHERE "
                    strsql &= "年度 = '" & wﾈﾝﾄﾞ2 & "'"
                    strsql &= " AND 都道府県番号 = " & CONTL(2, i)
                    strsql &= " AND 保険者番号 = " & CONTL(3, i)

                    Dim iRet As Integer = DBC.ExecuteSql5(strsql)

                End If
            Next
            Return True

        Catch ex As Exception
            Throw New Exception("基FD022F43続削 " & ex.Message, ex)

        End Try

    End Function
    ''' <summary>
    ''' Inserts key rows into 様式22HF43N under the same rules as 基FD022F42前, but tests cell 27.
    ''' </summary>
    Public Function 基FD022F43続前(ByVal gﾈﾝﾄﾞ As String, ByVal gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean
        基FD022F43続前 = False
        'CONTLをHfNo順に登録
        Try
            Dim strsql As String = ""
            For i As Integer = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, i) = "" Then Exit For
                '都道府県番号が保存している県ならば
                If CONTL(2, i) = Val(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString("00") And
                    Exist(2, Decimal.Parse(CONTL(3, i)), "様式22HF43N", "保険者番号", "年度 = '" & gﾈﾝﾄﾞ & "' AND 都道府県番号 = " & CONTL(2, i)) And
                    CONTL(106, i) = 1 And CONTL(27, i) = 1 Then

                    strsql = ""
                    strsql &= "Insert Into 様式22HF43N"
                    strsql &= "  ("
                    'Insert対象ﾌｨｰﾙﾄﾞ名(e.g. 基本区分)--------------
                    strsql &= "年度"
                    strsql &= ",都道府県番号"
                    strsql &= ",保険者番号"
                    strsql &= ") Values  ("
                    '内容----------------------------------------
                    'Insert内容(e.g. 11)----------------------------
                    strsql &= If(gﾈﾝﾄﾞ.Trim = "", "null", "'" & gﾈﾝﾄﾞ & "'")
                    strsql &= "," & CONTL(2, i)
                    strsql &= "," & CONTL(3, i)
                    strsql &= ")"

                    Dim iRet As Integer = DBC.ExecuteSql5(strsql)
                End If
            Next
            Return True
        Catch ex As Exception
            Throw New Exception("基FD022F43続前 " & ex.Message, ex)
        End Try
    End Function

End Class
