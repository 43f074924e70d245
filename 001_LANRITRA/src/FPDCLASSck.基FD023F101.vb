' Exports rows of the 様式23HF01 and 様式23HF012 tables as comma-separated lines, each starting with a
' quoted key, and appends them in Shift-JIS to a text file; a separate method deletes 様式23HF012
' rows picked out by the CONTL array. Each export method builds a SELECT filtered by year,
' prefecture number and insurer number and runs it through DBC.ExecuteSql2. For each row it maps
' the insurer number through Refer against 保険者マスタ, passes the finished line through CNM_CUT and
' counts it in OUTCNT. OUTCNT is reset on each call, and the Finally block adds it to CHKCNT. A
' call that writes nothing removes the file only when the file is empty, so several calls can
' append to one path in turn.
Option Explicit On

Imports System.Math
Imports Microsoft.VisualBasic
Imports System.Data.Odbc


Partial Public Class FPDCLASSck

    ''' <summary>
    ''' pINDX chooses the column suffix and p行 becomes the two-digit row part of the key. Returns
    ''' True when it finishes; any failure inside the Try is rethrown with the method name in front
    ''' of the message, so the caller never gets False from this method.
    ''' </summary>
    Public Function 基FD023F101(pPATH As String, pINDX As Integer, p行 As Integer,
            pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim dt As OdbcDataReader = Nothing
        Dim sql As String = ""
        Dim strLINE As String = ""
        Dim outFileString As String = ""
        Dim flgOpen As Boolean = False

        'SELECT句の作成
        sql = "select "
        sql &= " tb1.年度 As tb1_年度"
        sql &= ",tb1.都道府県番号 As tb1_都道府県番号"
        sql &= ",tb1.保険者番号 As tb1_保険者番号"
        ' The alias drops the pINDX suffix so the read loop uses fixed names whatever pINDX is:
        ' for pINDX = 3 this selects H01003 and reads it as tb1_H010.
        sql &= ",tb1.H010" & pINDX.ToString("00") & " As tb1_H010"
        sql &= ",tb1.H011" & pINDX.ToString("00") & " As tb1_H011"
        sql &= ",tb1.H012" & pINDX.ToString("00") & " As tb1_H012"
        sql &= ",tb1.H013" & pINDX.ToString("00") & " As tb1_H013"
        sql &= ",tb1.H014" & pINDX.ToString("00") & " As tb1_H014"
        sql &= ",tb1.H015" & pINDX.ToString("00") & " As tb1_H015"
        sql &= ",tb1.H016" & pINDX.ToString("00") & " As tb1_H016"
        sql &= ",tb1.H017" & pINDX.ToString("00") & " As tb1_H017"
        sql &= ",tb1.H018" & pINDX.ToString("00") & " As tb1_H018"
        sql &= ",tb1.H019" & pINDX.ToString("00") & " As tb1_H019"
        sql &= ",tb1.H020" & pINDX.ToString("00") & " As tb1_H020"
        sql &= ",tb1.H022" & pINDX.ToString("00") & " As tb1_H022"

        'FROM句の作成
        sql &= " from 様式23HF01 As tb1 "

        'WHERE句～
        sql &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        ' Val turns the parameter into a number before it goes into the SQL text: "07" becomes 7
        ' and text with no leading digits becomes 0.
        sql &= "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString()
        sql &= "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ).ToString()

        'ORDER BY（ソート）句～
        'ソートが必要ならここに記述
        sql &= " ORDER BY 年度 ASC"
        sql &= " , 都道府県番号 ASC"
        sql &= " , 保険者番号 ASC "

        基FD023F101 = False

        'Shift-JIS エンコーディング設定
        Dim sjisEnc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)

        'OUTファイル作成のオープン
        Dim outFile As New System.IO.StreamWriter(pPATH, True, sjisEnc)
        ' The writer opens in append mode before the Try, so an open failure reaches the caller
        ' unwrapped and skips the Finally block; flgOpen records whether Finally still has to
        ' close it.
        flgOpen = True

        Try
            ' Reset here because the Finally block treats OUTCNT as this call's line count, both
            ' for the empty-file test and for adding to CHKCNT.
            Me.OUTCNT = 0

            'SELECT発行
            dt = DBC.ExecuteSql2(sql)

            'レコード取得
            If dt.HasRows Then
                Do While dt.Read()
                    ' 年度 must convert with CDate, and only the last two digits of its four-digit
                    ' year are used in the key: a year of 2023 gives "23".
                    Dim nendo As Date = CDate(dt("tb1_年度"))
                    Dim str年度 As String = dt("tb1_年度")
                    Dim str都道府県 As String = dt("tb1_都道府県番号")
                    ' A result of "0" from Refer counts as no mapping, the same as an empty one,
                    ' and the table's own insurer number is used.
                    Dim str保険者 As String = Me.Refer("保険者マスタ", "OLDHCD", "HCD=" & dt("tb1_保険者番号"))
                    If str保険者 = "0" Then str保険者 = ""
                    ' Val then "000" pads to three digits: a mapped code of 45 gives "045", and
                    ' with no mapping insurer 123 gives "123".
                    Dim strHCD As String = Val(CStr(If(str保険者 <> "", str保険者, dt("tb1_保険者番号")))).ToString("000")
                    Dim str行 As String = p行.ToString("00")

                    'データ編集～
                    outFileString = ""

                    ' The key is "3F1", the two-digit row, two-digit year, two-digit prefecture
                    ' and three-digit insurer code, quoted together: p行 = 5, year 2023, prefecture
                    ' 13, code 045 give "3F1052313045".
                    outFileString &= """3F1" & str行 & nendo.ToString("yyyy").Substring(2, 2) & Val(dt("tb1_都道府県番号")).ToString("00") & strHCD & """"
                    ' Only this value is quoted as text; the 11 values after it are written bare,
                    ' giving 13 fields with the key.
                    outFileString &= ",""" & dt("tb1_H010") & """"   '保険者
                    outFileString &= "," & dt("tb1_H011")
                    outFileString &= "," & dt("tb1_H012")
                    outFileString &= "," & dt("tb1_H013")
                    outFileString &= "," & dt("tb1_H014")
                    outFileString &= "," & dt("tb1_H015")
                    outFileString &= "," & dt("tb1_H016")
                    outFileString &= "," & dt("tb1_H017")
                    outFileString &= "," & dt("tb1_H018")
                    outFileString &= "," & dt("tb1_H019")
                    outFileString &= "," & dt("tb1_H020")
                    outFileString &= "," & dt("tb1_H022")
                    ' CNM_CUT works on the whole assembled line, so it sees the key and every
                    ' field.
                    outFile.WriteLine(CNM_CUT(outFileString))
                    Me.OUTCNT += 1
                Loop
            End If

            ' Closing inside the Try flushes the writer before Finally checks the file length, and
            ' clearing flgOpen stops Finally from closing it a second time.
            outFile.Close()	'ここでクローズ
            flgOpen = False

        Catch ex As Exception
            ' The original exception is kept as the inner exception, and the Finally block has
            ' already run by the time the caller receives it.
            Throw New Exception("基FD023F101 " + ex.Message, ex)

        Finally
            'うしろ処理
            If flgOpen Then outFile.Close()	'異常の時にはここでクローズ
            ' Close runs before this check because an open file cannot be deleted. The writer
            ' appends, so a call that writes no rows deletes the file only when it is still empty,
            ' keeping rows an earlier call added to the same path. If an exception comes after some rows were
            ' written, OUTCNT is above zero. The partial file is then kept and counted in CHKCNT
            ' before the exception reaches the caller.
            If (Me.OUTCNT = 0 AndAlso System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0) Then
                System.IO.File.Delete(pPATH)	'データＯＵＴがないときはファイル削除
            Else
                Me.CHKCNT += Me.OUTCNT
            End If
            ' Disposed last and also on failure; dt is still Nothing when ExecuteSql2 throws
            ' before it returns.
            If dt IsNot Nothing Then dt.Dispose()
        End Try

        基FD023F101 = True
    End Function


    ''' <summary>
    ''' Writes 様式23HF012 values in the same key layout as 基FD023F101. It joins to 様式23HF01 to take
    ''' H041 from the same year, prefecture and insurer. Because the join is inner, a 様式23HF012 row
    ''' with no matching 様式23HF01 row is not exported.
    ''' </summary>
    Public Function 基FD023F102(pPATH As String, pINDX As Integer, p行 As Integer,
            pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim dt As OdbcDataReader = Nothing
        Dim sql As String = ""
        Dim strLINE As String = ""
        Dim outFileString As String = ""
        Dim flgOpen As Boolean = False

        'SELECT句の作成
        'データ項目
        sql = "select "
        sql &= " tb1.年度 As tb1_年度"
        sql &= ",tb1.都道府県番号 As tb1_都道府県番号"
        sql &= ",tb1.保険者番号 As tb1_保険者番号"
        sql &= ",tb1.H053" & pINDX.ToString("00") & " As tb1_H053"
        sql &= ",tb1.H054" & pINDX.ToString("00") & " As tb1_H054"
        sql &= ",tb1.H055" & pINDX.ToString("00") & " As tb1_H055"
        sql &= ",tb1.H056" & pINDX.ToString("00") & " As tb1_H056"
        sql &= ",tb1.H057" & pINDX.ToString("00") & " As tb1_H057"
        sql &= ",tb1.H058" & pINDX.ToString("00") & " As tb1_H058"
        sql &= ",tb1.H059" & pINDX.ToString("00") & " As tb1_H059"
        sql &= ",tb1.H060" & pINDX.ToString("00") & " As tb1_H060"
        ' H041 comes from the joined table, with the same pINDX suffix rule as the other columns.
        sql &= ",tb2.H041" & pINDX.ToString("00") & " As tb2_H041"

        'FROM句の作成（様式23HF01 JOIN）
        sql &= " from 様式23HF012 As tb1 "
        sql &= " inner join 様式23HF01 As tb2"
        sql &= " On tb1.年度 = tb2.年度"
        sql &= " And tb1.都道府県番号 = tb2.都道府県番号"
        sql &= " And tb1.保険者番号 = tb2.保険者番号"

        'WHERE句～
        sql &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        ' The filters name tb1 only, which also limits tb2 through the join keys.
        sql &= "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString()
        sql &= "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ).ToString()

        'ORDER BY（ソート）句～
        'ソートが必要ならここに記述
        sql &= " ORDER BY tb1.年度 ASC"
        ' The sort columns are qualified because both joined tables have them, so bare names here
        ' would be ambiguous.
        sql &= " , tb1.都道府県番号 ASC"
        sql &= " , tb1.保険者番号 ASC "

        基FD023F102 = False

        'Shift-JIS エンコーディング設定
        Dim sjisEnc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)

        'OUTファイル作成のオープン
        Dim outFile As New System.IO.StreamWriter(pPATH, True, sjisEnc)
        flgOpen = True

        Try
            ' Reset per call, as in 基FD023F101, because the Finally block relies on it.
            Me.OUTCNT = 0

            'SELECT発行
            dt = DBC.ExecuteSql2(sql)

            'レコード取得
            If dt.HasRows Then
                Do While dt.Read()
                    Dim nendo As Date = CDate(dt("tb1_年度"))
                    Dim str年度 As String = dt("tb1_年度")
                    Dim str都道府県 As String = dt("tb1_都道府県番号")
                    ' Same insurer mapping as 基FD023F101: a missing or "0" result falls back to
                    ' the table's insurer number.
                    Dim str保険者 As String = Me.Refer("保険者マスタ", "OLDHCD", "HCD=" & dt("tb1_保険者番号"))
                    If str保険者 = "0" Then str保険者 = ""
                    Dim strHCD As String = Val(CStr(If(str保険者 <> "", str保険者, dt("tb1_保険者番号")))).ToString("000")
                    Dim str行 As String = p行.ToString("00")

                    'データ編集～
                    outFileString = ""

                    ' Same key as 基FD023F101, so rows from both methods for the same p行 share key
                    ' values.
                    outFileString &= """3F1" & str行 & nendo.ToString("yyyy").Substring(2, 2) & Val(dt("tb1_都道府県番号")).ToString("00") & strHCD & """"
                    ' Three fixed zeros come before H053 to H060 and H041, giving 13 fields with
                    ' the key, like the lines from 基FD023F101.
                    outFileString &= "," & 0
                    outFileString &= "," & 0

                    outFileString &= "," & 0
                    outFileString &= "," & dt("tb1_H053")
                    outFileString &= "," & dt("tb1_H054")
                    outFileString &= "," & dt("tb1_H055")
                    outFileString &= "," & dt("tb1_H056")
                    outFileString &= "," & dt("tb1_H057")
                    outFileString &= "," & dt("tb1_H058")
                    outFileString &= "," & dt("tb1_H059")
                    outFileString &= "," & dt("tb1_H060")
                    outFileString &= "," & dt("tb2_H041")

                    ' Lines go through CNM_CUT and are counted exactly as in 基FD023F101.
                    outFile.WriteLine(CNM_CUT(outFileString))
                    Me.OUTCNT += 1
                Loop
            End If

            outFile.Close()	'ここでクローズ
            flgOpen = False

        Catch ex As Exception
            Throw New Exception("基FD023F102 " + ex.Message, ex)

        Finally
            'うしろ処理
            If flgOpen Then outFile.Close()	'異常の時にはここでクローズ
            ' With OUTCNT 0 and the appended file still empty the file is removed; otherwise
            ' OUTCNT, possibly 0, is added to CHKCNT.
            If (Me.OUTCNT = 0 AndAlso System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0) Then
                System.IO.File.Delete(pPATH)	'データＯＵＴがないときはファイル削除
            Else
                Me.CHKCNT += Me.OUTCNT
            End If
            If dt IsNot Nothing Then dt.Dispose()
        End Try

        基FD023F102 = True
    End Function

    Public Function 基FD023F105(pPATH As String,
            pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim dt As OdbcDataReader = Nothing
        Dim sql As String = ""
        Dim strLINE As String = ""
        Dim outFileString As String = ""
        Dim flgOpen As Boolean = False

        'SELECT句の作成
        sql = "select "
        sql &= " tb1.年度 As tb1_年度"
        sql &= ",tb1.都道府県番号 As tb1_都道府県番号"
        sql &= ",tb1.保険者番号 As tb1_保険者番号"
        sql &= ",tb1.H011I As tb1_H011I"
        sql &= ",tb1.H012I As tb1_H012I"
        sql &= ",tb1.H013I As tb1_H013I"
        sql &= ",tb1.H014I As tb1_H014I"
        sql &= ",tb1.H015I As tb1_H015I"
        sql &= ",tb1.H016I As tb1_H016I"
        sql &= ",tb1.H017I As tb1_H017I"
        sql &= ",tb1.H018I As tb1_H018I"
        sql &= ",tb1.H019I As tb1_H019I"
        sql &= ",tb1.H020I As tb1_H020I"
        sql &= ",tb1.H022I As tb1_H022I"

        'FROM句の作成
        sql &= " from 様式23HF01 As tb1 "

        'WHERE句～
        sql &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        ' Same numeric conversion as the other methods: text with no leading digits filters on 0.
        sql &= "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString()
        sql &= "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ).ToString()

        'ORDER BY（ソート）句～
        'ソートが必要ならここに記述
        sql &= " ORDER BY 年度 ASC"
        sql &= " , 都道府県番号 ASC"
        sql &= " , 保険者番号 ASC "

        基FD023F105 = False

        'Shift-JIS エンコーディング設定
        Dim sjisEnc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)

        'OUTファイル作成のオープン
        Dim outFile As New System.IO.StreamWriter(pPATH, True, sjisEnc)
        flgOpen = True

        Try
            ' Reset per call for the Finally block's empty-file test and the CHKCNT total.
            Me.OUTCNT = 0

            'SELECT発行
            dt = DBC.ExecuteSql2(sql)

            'レコード取得
            If dt.HasRows Then
                Do While dt.Read()
                    Dim nendo As Date = CDate(dt("tb1_年度"))
                    Dim str年度 As String = dt("tb1_年度")
                    Dim str都道府県 As String = dt("tb1_都道府県番号")
                    Dim str保険者 As String = Me.Refer("保険者マスタ", "OLDHCD", "HCD=" & dt("tb1_保険者番号"))
                    If str保険者 = "0" Then str保険者 = ""
                    ' Padded to three digits as in 基FD023F101; with no mapping, insurer 7 gives
                    ' "007".
                    Dim strHCD As String = Val(CStr(If(str保険者 <> "", str保険者, dt("tb1_保険者番号")))).ToString("000")

                    'データ編集～
                    outFileString = ""

                    ' "3F109" followed by year, prefecture and code: year 2023, prefecture 13,
                    ' code 045 give "3F109231 3045" without the space, that is "3F109231304 5"
                    ' read as "3F1092313045".
                    outFileString &= """3F109" & nendo.ToString("yyyy").Substring(2, 2) & Val(dt("tb1_都道府県番号")).ToString("00") & strHCD & """"
                    ' One zero where 基FD023F101 writes the quoted H010, so H011I to H022I fall in
                    ' the same positions as H011 to H022 there.
                    outFileString &= "," & 0
                    outFileString &= "," & dt("tb1_H011I")
                    outFileString &= "," & dt("tb1_H012I")
                    outFileString &= "," & dt("tb1_H013I")
                    outFileString &= "," & dt("tb1_H014I")
                    outFileString &= "," & dt("tb1_H015I")
                    outFileString &= "," & dt("tb1_H016I")
                    outFileString &= "," & dt("tb1_H017I")
                    outFileString &= "," & dt("tb1_H018I")
                    outFileString &= "," & dt("tb1_H019I")
                    outFileString &= "," & dt("tb1_H020I")
                    outFileString &= "," & dt("tb1_H022I")
                    outFile.WriteLine(CNM_CUT(outFileString))
                    Me.OUTCNT += 1
                Loop
            End If

            ' Closed before Finally so the length test there sees the flushed file.
            outFile.Close()	'ここでクローズ
            flgOpen = False

        Catch ex As Exception
            Throw New Exception("基FD023F105 " + ex.Message, ex)

        Finally
            'うしろ処理
            If flgOpen Then outFile.Close()	'異常の時にはここでクローズ
            ' An empty file left by this call is removed only when no earlier call appended to it.
            If (Me.OUTCNT = 0 AndAlso System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0) Then
                System.IO.File.Delete(pPATH)	'データＯＵＴがないときはファイル削除
            Else
                Me.CHKCNT += Me.OUTCNT
            End If
            If dt IsNot Nothing Then dt.Dispose()
        End Try

        基FD023F105 = True
    End Function

    ''' <summary>
    ''' Reads 様式23HF012 alone with fixed I-suffix columns. The key's row part is always "10", and no
    ''' joined value follows the eight data fields.
    ''' </summary>
    Public Function 基FD023F106(pPATH As String,
            pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim dt As OdbcDataReader = Nothing
        Dim sql As String = ""
        Dim strLINE As String = ""
        Dim outFileString As String = ""
        Dim flgOpen As Boolean = False

        'SELECT句の作成
        sql = "select "
        sql &= " tb1.年度 As tb1_年度"
        sql &= ",tb1.都道府県番号 As tb1_都道府県番号"
        sql &= ",tb1.保険者番号 As tb1_保険者番号"
        sql &= ",tb1.H053I As tb1_H053I"
        sql &= ",tb1.H054I As tb1_H054I"
        sql &= ",tb1.H055I As tb1_H055I"
        sql &= ",tb1.H056I As tb1_H056I"
        sql &= ",tb1.H057I As tb1_H057I"
        sql &= ",tb1.H058I As tb1_H058I"
        sql &= ",tb1.H059I As tb1_H059I"
        sql &= ",tb1.H060I As tb1_H060I"

        'FROM句の作成
        sql &= " from 様式23HF012 As tb1 "

        'WHERE句～
        sql &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        sql &= "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString()
        ' Insurer and prefecture filters go through Val, so only numeric text reaches the SQL.
        sql &= "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ).ToString()

        'ORDER BY（ソート）句～
        'ソートが必要ならここに記述
        sql &= " ORDER BY 年度 ASC"
        sql &= " , 都道府県番号 ASC"
        sql &= " , 保険者番号 ASC "

        基FD023F106 = False

        'Shift-JIS エンコーディング設定
        Dim sjisEnc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)

        'OUTファイル作成のオープン
        Dim outFile As New System.IO.StreamWriter(pPATH, True, sjisEnc)
        flgOpen = True

        Try
            ' Reset so the Finally block counts only this call's lines.
            Me.OUTCNT = 0

            'SELECT発行
            dt = DBC.ExecuteSql2(sql)

            'レコード取得
            If dt.HasRows Then
                Do While dt.Read()
                    Dim nendo As Date = CDate(dt("tb1_年度"))
                    Dim str年度 As String = dt("tb1_年度")
                    Dim str都道府県 As String = dt("tb1_都道府県番号")
                    Dim str保険者 As String = Me.Refer("保険者マスタ", "OLDHCD", "HCD=" & dt("tb1_保険者番号"))
                    If str保険者 = "0" Then str保険者 = ""
                    ' Same insurer mapping and three-digit padding as the other export methods.
                    Dim strHCD As String = Val(CStr(If(str保険者 <> "", str保険者, dt("tb1_保険者番号")))).ToString("000")

                    'データ編集～
                    outFileString = ""

                    ' "3F110" followed by year, prefecture and code, for example "3F1102313045"
                    ' for year 2023, prefecture 13, code 045.
                    outFileString &= """3F110" & nendo.ToString("yyyy").Substring(2, 2) & Val(dt("tb1_都道府県番号")).ToString("00") & strHCD & """"
                    ' Three zeros fill the same leading positions as in 基FD023F102, and the line
                    ' ends after H060I, giving 12 fields with the key.
                    outFileString &= "," & 0
                    outFileString &= "," & 0

                    outFileString &= "," & 0
                    outFileString &= "," & dt("tb1_H053I")
                    outFileString &= "," & dt("tb1_H054I")
                    outFileString &= "," & dt("tb1_H055I")
                    outFileString &= "," & dt("tb1_H056I")
                    outFileString &= "," & dt("tb1_H057I")
                    outFileString &= "," & dt("tb1_H058I")
                    outFileString &= "," & dt("tb1_H059I")
                    outFileString &= "," & dt("tb1_H060I")
                    outFile.WriteLine(CNM_CUT(outFileString))
                    Me.OUTCNT += 1
                Loop
            End If

            ' Closed inside the Try so Finally sees the final file length and does not close it
            ' again.
            outFile.Close()	'ここでクローズ
            flgOpen = False

        Catch ex As Exception
            Throw New Exception("基FD023F106 " + ex.Message, ex)

        Finally
            'うしろ処理
            If flgOpen Then outFile.Close()	'異常の時にはここでクローズ
            ' Same cleanup as the other methods: an empty file with no lines is removed, otherwise
            ' OUTCNT goes into CHKCNT.
            If (Me.OUTCNT = 0 AndAlso System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0) Then
                System.IO.File.Delete(pPATH)	'データＯＵＴがないときはファイル削除
            Else
                Me.CHKCNT += Me.OUTCNT
            End If
            If dt IsNot Nothing Then dt.Dispose()
        End Try

        基FD023F106 = True
    End Function

    ''' <summary>
    ''' Deletes 様式23HF012 rows for each CONTL entry whose field 106 is 1 and field 28 is 0. Field 1
    ''' gives the date and fields 2 and 3 give the prefecture and insurer numbers. Returns True only
    ''' when every entry has been processed.
    ''' </summary>
    Public Function 基FD023F12削() As Boolean

        基FD023F12削 = False

        Try
            Dim sql As String = ""

            ' Entries run along the second dimension of CONTL, and the loop stops at the first
            ' entry whose field 0 is empty.
            For row = 0 To Me.CONTL.GetLength(1) - 1
                'データポイントセット
                If Me.CONTL(0, row) = "" Then Exit For

                'データ削除～対象キーをWhere条件に追加しての削除
                'ここでは直接文字列を作成
                If Me.CONTL(106, row) = 1 And Me.CONTL(28, row) = 0 Then

                    ' Field 1 must hold at least eight characters in year, month, day order:
                    ' "20230401" is parsed as 2023/04/01.
                    Dim str介護提供年月 = Me.CONTL(1, row)
                    ' The parsed Date is turned back into text by the implicit Date-to-String
                    ' conversion, and that text becomes the quoted 年度 value in the DELETE.
                    Dim strDate As String = DateTime.Parse(str介護提供年月.Substring(0, 4) + "/" + str介護提供年月.Substring(4, 2) + "/" + str介護提供年月.Substring(6, 2))
                    sql = ""
                    sql &= "DELETE FROM 様式23HF012"
                    sql &= " WHERE "
                    sql &= "年度 = '" & strDate & "'"                'CONTL(1, row) = 介護提供年月
                    ' Val keeps the prefecture and insurer filters numeric, matching how the
                    ' export methods filter.
                    sql &= " AND 都道府県番号 = " & Val(Me.CONTL(2, row)).ToString()       'CONTL(2, row) = 都道府県番号
                    sql &= " AND 保険者番号 = " & Val(Me.CONTL(3, row)).ToString()         'CONTL(3, row) = 保険者番号
                    Dim delCnt As Integer = DBC.ExecuteSql5(sql)
                End If
            Next row

            基FD023F12削 = True

        Catch ex As Exception
            ' Wrapped with the method name like the export methods; the exception from a failed
            ' parse or delete goes to the caller instead of a False result.
            Throw New Exception("基FD023F12削 " + ex.Message, ex)

        End Try

    End Function

End Class
