Imports System.Data.OleDb
Imports System.Data.Odbc
Imports System.Data.SqlClient
Imports System.IO
Imports System.Text
Imports CHKIB.ClsReportMothod


Partial Public Class FPDCLASSck

    '共用

    '---------------------------------------------------------------------------------------------
    '基01～23関連
    '---------------------------------------------------------------------------------------------

    '---------------------------------------------------------------------------------------------
    '基額・件数関連
    '---------------------------------------------------------------------------------------------

    '********************************************************************************************
    '基03国入
    '********************************************************************************************
    Public Function 基03国入(pﾈﾝﾄﾞ As String) As Boolean
        ' RTN becomes True only when the loop finishes. A missing work array returns False, and
        ' any exception is rethrown with the method name as a prefix, so a failed update never
        ' comes back as False.
        Dim RTN As Boolean = False

        Try

            '●該当データが無ければ抜ける
            If 様式3HWK Is Nothing Then
                基03国入 = False
                Exit Function
            End If

            Dim sql As String = ""
            ' 様式3HWK is read by column: the second index is the record and the first is the field.
            ' Fields 1 and 2 supply the TCD/都道府県番号 and HCD/保険者番号 codes. The loop stops at the
            ' first column whose field 0 is Nothing or whose field 1 is empty, so columns after
            ' such a gap are not processed.
            For I = 0 To 様式3HWK.GetLength(1) - 1
                '○様式3Hに該当するデータがなければ抜け
                If 様式3HWK(0, I) Is Nothing OrElse 様式3HWK(1, I) = "" Then Exit For

                'データ存在チェック
                If CDbl(ワーク参照2("CONTL", "SEL", "NENDO='" & Date.Parse(pﾈﾝﾄﾞ).ToString("yyyyMMdd") & "'" &
                                      " AND TCD=" & Val(様式3HWK(1, I)) & " AND HCD=" & Val(様式3HWK(2, I)), 0)) <> 1 Then Continue For

                'UPDATE文を生成
                Dim iSep As String = "" : Const cSep = ","
                ' Only records whose CONTL lookup returns exactly 1 reach this point. That lookup
                ' is keyed by the year reparsed as a date and written as yyyyMMdd, plus the two
                ' numeric codes. Any other value skips the record. Year text that is not a date,
                ' or a lookup result that is not numeric, throws and is wrapped.
                sql = ""
                sql &= "UPDATE 様式3H"
                sql &= "   SET "
                ' iSep is empty before the first assignment and a comma afterwards, so the SET
                ' list never begins with a comma. Text fields pass through SQL文字列_61, so an
                ' apostrophe inside them is doubled instead of closing the literal.
                sql &= iSep & "H011 = '" & SQL文字列_61(様式3HWK(3, I)) & "'" : iSep = cSep
                sql &= iSep & "H012A = '" & SQL文字列_61(様式3HWK(5, I)) & "'" : iSep = cSep
                ' Fields 6, 7 and 8 form a date: a year number added to a looked-up base, then the
                ' month and the day. When this branch is taken, H013 gets eight digits; otherwise
                ' it is set to SQL null.
                If Val(様式3HWK(6, I) <> 0) Then '2019.02.13(府県要望:H012Bの和暦西暦対応)
                    ' A year value of 20 or more is added to the WORK変数 value 和暦西暦変換変数, and a
                    ' smaller one to 和暦西暦変数年. For example, with a base of 2000 and year 5, month 4
                    ' and day 1, the parts are 2005 (format "0000"), "04" and "01", written as
                    ' '20050401'.
                    If Val(様式3HWK(6, I)) >= 20 Then
                        sql &= iSep & "H013 = '" & (Convert.ToDouble(Refer2("WORK変数", "和暦西暦変換変数", "")) + 様式3HWK(6, I)).ToString("0000") &
                        Val(様式3HWK(7, I)).ToString("00") & Val(様式3HWK(8, I)).ToString("00") & "'"
                    Else
                        sql &= iSep & "H013 = '" & (Convert.ToDouble(Refer2("WORK変数", "和暦西暦変数年", "")) + 様式3HWK(6, I)).ToString("0000") &
                        Val(様式3HWK(7, I)).ToString("00") & Val(様式3HWK(8, I)).ToString("00") & "'"
                    End If
                    ' The separator is set again in both branches, so the H017 assignment is
                    ' preceded by a comma whichever form H013 took.
                    iSep = cSep '2018.09.16
                Else
                    sql &= iSep & "H013 = null"
                    iSep = cSep '2018.09.16
                End If
                sql &= iSep & "H017 = '" & SQL文字列_61(様式3HWK(9, I)) & "'" : iSep = cSep
                sql &= iSep & "H018 = '" & SQL文字列_61(様式3HWK(10, I)) & "'" : iSep = cSep
                sql &= iSep & "H019 = '" & SQL文字列_61(様式3HWK(11, I)) & "'" : iSep = cSep
                sql &= iSep & "H020 = '" & SQL文字列_61(様式3HWK(12, I)) & "'" : iSep = cSep
                sql &= iSep & "H021 = '" & SQL文字列_61(様式3HWK(13, I)) & "'" : iSep = cSep
                ' Fields 14, 15 and 16 build H031 exactly as fields 6 to 8 build H013, with the
                ' same threshold of 20 choosing the base.
                If Val(様式3HWK(14, I) <> 0) Then '2019.02.13(府県要望:H020Bの和暦西暦対応)
                    If Val(様式3HWK(14, I)) >= 20 Then
                        sql &= iSep & "H031 = '" & (Convert.ToDouble(Refer2("WORK変数", "和暦西暦変換変数", "")) + 様式3HWK(14, I)).ToString("0000") &
                        Val(様式3HWK(15, I)).ToString("00") & Val(様式3HWK(16, I)).ToString("00") & "'"
                    Else
                        sql &= iSep & "H031 = '" & (Convert.ToDouble(Refer2("WORK変数", "和暦西暦変数年", "")) + 様式3HWK(14, I)).ToString("0000") &
                        Val(様式3HWK(15, I)).ToString("00") & Val(様式3HWK(16, I)).ToString("00") & "'"
                    End If
                    iSep = cSep '2018.09.16
                Else
                    sql &= iSep & "H031 = null"
                    iSep = cSep '2018.09.16
                End If
                ' These four columns are written unquoted through Val, so blank or non-numeric
                ' text becomes 0 and only leading digits count; for example, "12a" gives 12.
                sql &= iSep & "H034 = " & Val(様式3HWK(17, I)) : iSep = cSep
                sql &= iSep & "H035 = " & Val(様式3HWK(18, I)) : iSep = cSep
                sql &= iSep & "H036 = " & Val(様式3HWK(19, I)) : iSep = cSep
                sql &= iSep & "H037 = " & Val(様式3HWK(20, I)) : iSep = cSep
                'WHERE
                sql &= " WHERE "
                ' Here the year is matched as the caller's text with apostrophes doubled, not in
                ' the yyyyMMdd form used for the CONTL check. The 年度 column therefore has to hold
                ' the year in the form the caller passes.
                sql &= "年度 = '" & SQL文字列_61(pﾈﾝﾄﾞ) & "'"
                sql &= " AND 都道府県番号 = " & Val(様式3HWK(1, I))
                sql &= " AND 保険者番号 = " & Val(様式3HWK(2, I))
                ' Each qualifying record is sent as a separate UPDATE statement, so records
                ' updated before a later failure stay updated when the exception is rethrown.
                Dim wRET As Integer = DBC.ExecuteSql5(sql)
            Next
            RTN = True
        Catch ex As Exception
            ' The original exception stays available as InnerException; only the message gains the
            ' method name.
            Throw New Exception("基03国入 " & ex.Message, ex)
        End Try
        Return RTN
    End Function

    'SQL文字列リテラル用に単一引用符を重ねる
    Private Function SQL文字列_61(ByVal pVal As String) As String
        ' Nothing is returned unchanged, and concatenated into the SQL it gives the empty literal
        ' ''. Other text has each apostrophe doubled, so O'Neil becomes O''Neil.
        If pVal Is Nothing Then Return pVal
        Return pVal.Replace("'", "''")
    End Function

    '********************************************************************************************
    '基CNT1(保険者状況)入力
    '********************************************************************************************
    Public Function 基CNT1入(ByVal gFILE As String) As Boolean
        基CNT1入 = False
        Dim objTFP As Microsoft.VisualBasic.FileIO.TextFieldParser = Nothing

        ' INDEXNO counts the CTL01 records found in this file, starting at -1 so that the first
        ' one gets 0. Added to CNT_FROM, it gives the CONTLWK column that record fills.
        Dim INDEXNO As Integer = -1                 'CONTLWK(0,INDEXNO)にｾｯﾄするｲﾝﾃﾞｯｸｽ           'INDEX=ｲﾝﾃﾞｯｸｽ

        ' CNT_FROM is the first column this file may fill; columns before it hold data already
        ' loaded, which is preserved.
        Dim CNT_FROM As Integer = 0                 '処理開始スタートアドレス

        Try
            '○入力ファイルが存在しないときは抜け
            If Not File.Exists(gFILE) Then
                基CNT1入 = False
                Exit Function
            End If

            '変数初期化
            INDEXNO = -1

            '○ファイル文字コードはSJISを指定（入力ファイルはすべてShift JISで出力されるので）

            '2020.07.14 Shift JISを指定
            Dim enc As Encoding = Encoding.GetEncoding(932)

            'CSVファイル読込み
            objTFP = New Microsoft.VisualBasic.FileIO.TextFieldParser(gFILE, enc)

            ' TextFieldParser honours quoted fields by default, so a comma inside quotes stays in
            ' its field until it is stripped below.
            objTFP.TextFieldType = Microsoft.VisualBasic.FileIO.FieldType.Delimited
            objTFP.SetDelimiters(",")               'デリミタをセット

            'ワーク開いてるくせに真っ更ならここよける
            If CONTLWK Is Nothing Then
                ' On first use the array has 301 rows by one column: rows are item positions and
                ' columns are records.
                ReDim CONTLWK(300, 0) '配列初期化 300:ｱｲﾃﾑｶｳﾝﾀｰMAX 0:ｶﾚﾝﾄﾌｧｲﾙ件数-1
                CNT_FROM = 0
            Else
                ' Otherwise one column is appended and CNT_FROM points at it. For example, with 3
                ' columns already present, the array becomes 4 wide and CNT_FROM is 3. This column
                ' is added before any line is read, so it remains even if the file has no CTL01
                ' record.
                ReDim Preserve CONTLWK(300, CONTLWK.GetLength(1))     '配列初期化 300:ｱｲﾃﾑｶｳﾝﾀｰMAX 0:ｶﾚﾝﾄﾌｧｲﾙ件数-1
                CNT_FROM = CONTLWK.GetLength(1) - 1
            End If

            'データ読込み
            Do While objTFP.EndOfData = False
                Dim top As String() = objTFP.ReadFields()    'データ

                '上記行数が不足する場合に備えて
                Dim HOZON(500) As String
                ' Up to the first 500 fields are copied with commas, apostrophes and semicolons
                ' removed, and missing positions become "", so indexed reads on short lines stay
                ' in range. The first field, with double quotes removed, is then cut to five
                ' characters; a first field shorter than five throws, and the whole read fails
                ' with the wrapped message.
                For I = 0 To 500 - 1
                    If I <= top.Length - 1 Then
                        '（半角セミコロン(;)、カンマと半角アポストロフィを除去してバックアップ）
                        HOZON(I) = top(I).Replace(",", "").Replace("'", "").Replace(";", "")
                    Else
                        HOZON(I) = ""
                    End If
                Next

                '○レコード識別子が基CNT1レコードであることを判定
                If HOZON(0).Replace(ChrW(&H22S), "").Substring(0, 5) = "CTL01" Then

                    '基CNT1レコードが複数件ある場合は複数件読み込みを行う
                    INDEXNO = INDEXNO + 1                         '２個目以降の基01レコードの

                    '【基CNT1レコードのフィールド数指定】：必要な項目が３つ並んでいるだけ
                    'レコードが複数件存在するので、CONTLWK配列のインデックスを
                    '２ついした基01レコードの場合先頭の０固定ではなく、最後尾にするためのIF文
                    If INDEXNO > 0 Then
                        ' The second and later matches each append a further column, while the
                        ' first match uses the column prepared before the loop. For example, with
                        ' CNT_FROM 3, the second record has INDEXNO 1 and fills column 4.
                        ReDim Preserve CONTLWK(300, CONTLWK.GetLength(1))     '配列初期化 300:ｱｲﾃﾑｶｳﾝﾀｰMAX 0:ｶﾚﾝﾄﾌｧｲﾙ件数-1
                    End If

                    ' All 301 rows of the record's column are blanked first, so positions this
                    ' record type does not set hold "" rather than Nothing.
                    For I As Integer = 0 To CONTLWK.GetLength(0) - 1
                        CONTLWK(I, INDEXNO + CNT_FROM) = ""       '基01レコードワーク初期化
                    Next
                    CONTLWK(0, INDEXNO + CNT_FROM) = HOZON(0).TrimEnd.Replace(ChrW(&H22S), "")
                    ' Only the identifier and field 5 are kept. In lines written by 基CNT1出, field
                    ' 5 is the 省令8条 value, so that value lands in row 6.
                    CONTLWK(6, INDEXNO + CNT_FROM) = HOZON(5).TrimEnd.Replace(ChrW(&H22S), "")
                End If
            Loop
            objTFP.Close()

            ' The result is True only if at least one CTL01 record was stored. A file with none
            ' returns False, although the column appended above stays in CONTLWK.
            If INDEXNO >= 0 Then
                基CNT1入 = True
            End If

            ' Exit Function still runs Finally, which closes the parser a second time.
            Exit Function

        Catch ex As Exception
            Throw New Exception("基CNT1入 " & ex.Message, ex)
        Finally
            If objTFP IsNot Nothing Then objTFP.Close()
        End Try
    End Function

    '***************************************************************************************
    '基CNT1(保険者数リスト)ファイル作成
    '***************************************************************************************
    Public Function 基CNT1出(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        '20180827 ODBC形式に変更-->
        Dim OdbcDataReader As System.Data.Odbc.OdbcDataReader = Nothing
        ' The query is built before the Try, with the two codes inserted unquoted as numbers; the
        ' year is used only in the lookups and the key.
        Dim SQL As String = ""
        '<--20180827

        Dim MAKE_CSV As String = ""


        SQL = "select "
        SQL = SQL & " tb1.OLDHCD As tb1_OLDHCD"
        SQL = SQL & ",tb1.HCD As tb1_HCD"
        SQL = SQL & ",tb1.TCD As tb1_TCD"
        SQL = SQL & ",tb1.TNM As tb1_TNM"
        SQL = SQL & ",tb1.HNM As tb1_HNM"
        SQL = SQL & " from 保険者マスタ As tb1 "
        SQL = SQL & "  where tb1.TCD=" & pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & "  " & _
                    "  and   tb1.HCD=" & pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ

        基CNT1出 = False

        'ファイルオープン
        Dim enc As Encoding = Encoding.GetEncoding(932)
        ' The writer is opened before the Try with append False, so any existing file is replaced.
        ' A failure to open it reaches the caller without the method-name prefix.
        Dim objSW As New StreamWriter(pPATH, False, enc)

        ' FileOpen stays True until the normal close, so Finally closes the writer only when an
        ' exception skipped that close.
        Dim FileOpen As Boolean = True
        Try
            ' OUTCNT is reset first; Finally uses it to choose between deleting the file and
            ' adding to CHKCNT.
            OUTCNT = 0

            '20180827 ODBC形式に変更-->
            OdbcDataReader = DBC.ExecuteSql2(SQL)
            '<--20180827

            If OdbcDataReader.HasRows() Then
                While OdbcDataReader.Read()
                    Dim wNENDO As DateTime
                    ' The year text is converted with CDate on every row; text that is not a date
                    ' throws and is wrapped.
                    wNENDO = CDate(pﾈﾝﾄﾞ)
                    ' OLDHCD is used when it is present and Val gives a nonzero number; otherwise
                    ' HCD is used. For example, OLDHCD "0" or "ABC" falls back to HCD. This number
                    ' goes only into the key and the number column, because the 様式1H lookups below
                    ' filter by HCD.
                    Dim wHNO As String = If(IsDBNull(OdbcDataReader("tb1_OLDHCD")) = False, If(Val(OdbcDataReader("tb1_OLDHCD")) <> 0, OdbcDataReader("tb1_OLDHCD"), OdbcDataReader("tb1_HCD")), OdbcDataReader("tb1_HCD"))
                    Dim wHNM As String = Convert.ToString(OdbcDataReader("tb1_TNM"))
                    Dim wCNM As String = Convert.ToString(OdbcDataReader("tb1_HNM"))
                    ' Five separate Refer calls read one 様式1H column each for the same year, TCD
                    ' and HCD.
                    Dim w省令_8条 As String = Refer("様式1H", "省令8条", "年度='" & pﾈﾝﾄﾞ & "' AND 都道府県番号=" & pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " AND 保険者番号=" & OdbcDataReader("tb1_HCD"))
                    Dim wH017 As String = Refer("様式1H", "H017", "年度='" & pﾈﾝﾄﾞ & "' AND 都道府県番号=" & pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " AND 保険者番号=" & OdbcDataReader("tb1_HCD"))
                    Dim wH018 As String = Refer("様式1H", "H018", "年度='" & pﾈﾝﾄﾞ & "' AND 都道府県番号=" & pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " AND 保険者番号=" & OdbcDataReader("tb1_HCD"))
                    Dim wH020 As String = Refer("様式1H", "H020", "年度='" & pﾈﾝﾄﾞ & "' AND 都道府県番号=" & pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " AND 保険者番号=" & OdbcDataReader("tb1_HCD"))
                    Dim wH021 As String = Refer("様式1H", "H021", "年度='" & pﾈﾝﾄﾞ & "' AND 都道府県番号=" & pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " AND 保険者番号=" & OdbcDataReader("tb1_HCD"))

                    'ﾚｺｰﾄﾞ作成
                    MAKE_CSV = "" : Const cSep As String = ","
                    ' The key is "CTL01", then the two-digit year, TCD padded to 2 and the number
                    ' padded to 3, all inside double quotes. For example, year 2005, TCD 13 and
                    ' number 7 give "CTL010513007". Values above 99 or 999 widen their part.
                    ' 基CNT1入 selects lines by this prefix.
                    MAKE_CSV = MAKE_CSV & """CTL01" & wNENDO.ToString("yy") & Val(OdbcDataReader("tb1_TCD")).ToString("00") & Val(wHNO).ToString("000") & """"
                    ' TCD and the insurer number are repeated as unquoted columns after the key.
                    MAKE_CSV = MAKE_CSV & cSep & Val(OdbcDataReader("tb1_TCD")).ToString("00")                '保険者都道府県番号
                    MAKE_CSV = MAKE_CSV & cSep & Val(wHNO).ToString("000")                                    '保険者番号
                    ' Each text column is quoted, with embedded double quotes doubled as CSV
                    ' requires. A value consisting of a single space is written as an empty field.
                    MAKE_CSV = MAKE_CSV & ",""" & If(IsDBNull(wHNM) Or wHNM = " ", "", wHNM).ToString().Replace("""", """""") & """"          '保険者名
                    MAKE_CSV = MAKE_CSV & ",""" & If(IsDBNull(wCNM) Or wCNM = " ", "", wCNM).ToString().Replace("""", """""") & """"          '現保険者名
                    MAKE_CSV = MAKE_CSV & ",""" & If(IsDBNull(w省令_8条) Or w省令_8条 = " ", "", w省令_8条).ToString().Replace("""", """""") & """"          '省令8条
                    MAKE_CSV = MAKE_CSV & ",""" & If(IsDBNull(wH017) Or wH017 = " ", "", wH017).ToString().Replace("""", """""") & """"         'H017
                    MAKE_CSV = MAKE_CSV & ",""" & If(IsDBNull(wH018) Or wH018 = " ", "", wH018).ToString().Replace("""", """""") & """"         'H018
                    MAKE_CSV = MAKE_CSV & ",""" & If(IsDBNull(wH020) Or wH020 = " ", "", wH020).ToString().Replace("""", """""") & """"         'H020
                    MAKE_CSV = MAKE_CSV & ",""" & If(IsDBNull(wH021) Or wH021 = " ", "", wH021).ToString().Replace("""", """""") & """"         'H021
                    objSW.WriteLine(CNM_CUT(MAKE_CSV))                      'ﾚｺｰﾄﾞの書込み
                    ' OUTCNT counts only lines actually written.
                    OUTCNT = OUTCNT + 1
                End While
            End If

            ' This is the normal close; setting FileOpen to False stops Finally from closing the
            ' writer again.
            objSW.Close()
            FileOpen = False

            基CNT1出 = True
        Catch ex As Exception
            Throw New Exception("基CNT1出 " & ex.Message, ex)
        Finally
            If OdbcDataReader IsNot Nothing Then OdbcDataReader.Close()
            If FileOpen Then
                objSW.Close()
            End If
            ' When nothing was written, the file the writer created is deleted so that no empty
            ' output remains. Otherwise the count is added to CHKCNT, which is not reset here and
            ' so totals lines across calls, including lines written before a failure.
            If OUTCNT = 0 And File.Exists(pPATH) Then
                File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
        End Try
    End Function


    '********************************************************************************************
    '基CNT2(住民税)入力
    '********************************************************************************************
    Public Function 基CNT2入(ByVal gFILE As String) As Boolean
        基CNT2入 = False
        ' Reading follows the same steps as 基CNT1入, except that CTL02 records are selected and 43
        ' fields are kept from each one.
        Dim objTFP As Microsoft.VisualBasic.FileIO.TextFieldParser = Nothing

        Dim INDEXNO As Integer = -1                 'CONTLWK(0,INDEXNO)にｾｯﾄするｲﾝﾃﾞｯｸｽ           'INDEX=ｲﾝﾃﾞｯｸｽ

        Dim CNT_FROM As Integer = 0                 '処理開始スタートアドレス

        Try
            '○入力ファイルが存在しないときは抜け
            If Not File.Exists(gFILE) Then
                基CNT2入 = False
                Exit Function
            End If

            '変数初期化
            INDEXNO = -1

            '○ファイル文字コードはSJISを指定（入力ファイルはすべてShift JISで出力されるので）
            '2020.07.14 Shift JISを指定
            Dim enc As Encoding = Encoding.GetEncoding(932)

            'CSVファイル読込み
            objTFP = New Microsoft.VisualBasic.FileIO.TextFieldParser(gFILE, enc)

            objTFP.TextFieldType = Microsoft.VisualBasic.FileIO.FieldType.Delimited
            objTFP.SetDelimiters(",")               'デリミタをセット

            'ワーク開いてるくせに真っ更ならここよける
            If CONTLWK Is Nothing Then
                ' The array shapes and the column appended before reading are the same as in
                ' 基CNT1入, so CTL01 and CTL02 records can share CONTLWK.
                ReDim CONTLWK(300, 0) '配列初期化 300:ｱｲﾃﾑｶｳﾝﾀｰMAX 0:ｶﾚﾝﾄﾌｧｲﾙ件数-1
                CNT_FROM = 0
            Else
                ReDim Preserve CONTLWK(300, CONTLWK.GetLength(1))     '配列初期化 300:ｱｲﾃﾑｶｳﾝﾀｰMAX 0:ｶﾚﾝﾄﾌｧｲﾙ件数-1
                CNT_FROM = CONTLWK.GetLength(1) - 1
            End If

            'データ読込み
            Do While objTFP.EndOfData = False
                Dim top As String() = objTFP.ReadFields()    'データ

                '上記行数が不足する場合に備えて
                Dim HOZON(500) As String
                ' As before, fields beyond the 500th are dropped, and absent ones read as "".
                For I = 0 To 500 - 1
                    If I <= top.Length - 1 Then
                        '（半角セミコロン(;)、カンマと半角アポストロフィを除去してバックアップ）
                        HOZON(I) = top(I).Replace(",", "").Replace("'", "").Replace(";", "")
                    Else
                        HOZON(I) = ""
                    End If
                Next

                '○レコード識別子が基CNT2レコードであることを判定
                If HOZON(0).Replace(ChrW(&H22S), "").Substring(0, 5) = "CTL02" Then

                    '基CNT2レコードが複数件ある場合は複数件読み込みを行う
                    INDEXNO = INDEXNO + 1                         '２個目以降の基01レコードの

                    '２ついした基01レコードの場合先頭の０固定ではなく、最後尾にするためのIF文
                    If INDEXNO > 0 Then
                        '【基CNT2レコードのフィールド数指定】
                        ReDim Preserve CONTLWK(300, CONTLWK.GetLength(1))     '配列初期化 300:ｱｲﾃﾑｶｳﾝﾀｰMAX 0:ｶﾚﾝﾄﾌｧｲﾙ件数-1
                    End If

                    ' The record's whole column is blanked first; the rows from 1 to 6 and above
                    ' 48 are left as "" for this record type.
                    For I As Integer = 0 To CONTLWK.GetLength(0) - 1
                        CONTLWK(I, INDEXNO + CNT_FROM) = ""       '基01レコードワーク初期化
                    Next

                    'レコードの内容をCONTLWK配列に格納
                    CONTLWK(0, INDEXNO + CNT_FROM) = HOZON(0).TrimEnd.Replace(ChrW(&H22S), "")'CTL-12 レコード識別子
                    ' Fields 1 to 42 go to rows 7 to 48, but not in order. Field 4 goes to row 40,
                    ' fields 32 to 39 to rows 41 to 48, fields 40 to 42 to rows 37 to 39, and the
                    ' rest run in sequence from row 7. A 基CNT2出 line has the key plus 42 lookup
                    ' values, the same 43 fields.
                    CONTLWK(7, INDEXNO + CNT_FROM) = HOZON(1).TrimEnd.Replace(ChrW(&H22S), "")'H001～(TCD)～ H038～(HCD)～
                    CONTLWK(8, INDEXNO + CNT_FROM) = HOZON(2).TrimEnd.Replace(ChrW(&H22S), "")'H008～(所得割調定額)～
                    CONTLWK(9, INDEXNO + CNT_FROM) = HOZON(3).TrimEnd.Replace(ChrW(&H22S), "")'H009～(所得割未納額)～
                    CONTLWK(40, INDEXNO + CNT_FROM) = HOZON(4).TrimEnd.Replace(ChrW(&H22S), "")'H155～(所得割不納欠損額)～
                    CONTLWK(10, INDEXNO + CNT_FROM) = HOZON(5).TrimEnd.Replace(ChrW(&H22S), "")'H010～(所得割徴収率)～ CTL-12はパーセント表記をそのままの「0」で送信
                    CONTLWK(11, INDEXNO + CNT_FROM) = HOZON(6).TrimEnd.Replace(ChrW(&H22S), "")'H011～(所得割現年調定額)～
                    CONTLWK(12, INDEXNO + CNT_FROM) = HOZON(7).TrimEnd.Replace(ChrW(&H22S), "")'H012～(所得割現年収入額)～
                    CONTLWK(13, INDEXNO + CNT_FROM) = HOZON(8).TrimEnd.Replace(ChrW(&H22S), "")'H013～(所得割現年不納額)～
                    CONTLWK(14, INDEXNO + CNT_FROM) = HOZON(9).TrimEnd.Replace(ChrW(&H22S), "")'H019～(所得割滞繰調定額)～
                    CONTLWK(15, INDEXNO + CNT_FROM) = HOZON(10).TrimEnd.Replace(ChrW(&H22S), "")'H020～(所得割滞繰収入額)～
                    CONTLWK(16, INDEXNO + CNT_FROM) = HOZON(11).TrimEnd.Replace(ChrW(&H22S), "")'H021～(所得割滞繰不納額)～
                    CONTLWK(17, INDEXNO + CNT_FROM) = HOZON(12).TrimEnd.Replace(ChrW(&H22S), "")'H030～(所得割滞繰ちゅう止分)～
                    CONTLWK(18, INDEXNO + CNT_FROM) = HOZON(13).TrimEnd.Replace(ChrW(&H22S), "")'H031～(所得割滞繰その他)～
                    CONTLWK(19, INDEXNO + CNT_FROM) = HOZON(14).TrimEnd.Replace(ChrW(&H22S), "")'H032～(所得割繰越収入等)～
                    CONTLWK(20, INDEXNO + CNT_FROM) = HOZON(15).TrimEnd.Replace(ChrW(&H22S), "")'H033～(所得割滞繰累積不納額)～
                    CONTLWK(21, INDEXNO + CNT_FROM) = HOZON(16).TrimEnd.Replace(ChrW(&H22S), "")'H038～(所得割公営住宅家賃)～
                    CONTLWK(22, INDEXNO + CNT_FROM) = HOZON(17).TrimEnd.Replace(ChrW(&H22S), "")'H040～(所得割その他調定額)～
                    CONTLWK(23, INDEXNO + CNT_FROM) = HOZON(18).TrimEnd.Replace(ChrW(&H22S), "")'H041～(所得割その他収入額)～
                    CONTLWK(24, INDEXNO + CNT_FROM) = HOZON(19).TrimEnd.Replace(ChrW(&H22S), "")'H042～(所得割その他不納額)～
                    CONTLWK(25, INDEXNO + CNT_FROM) = HOZON(20).TrimEnd.Replace(ChrW(&H22S), "")'H100～(所得割現年課税対象額)～
                    CONTLWK(26, INDEXNO + CNT_FROM) = HOZON(21).TrimEnd.Replace(ChrW(&H22S), "")'H101～(所得割現年課税対象調定額)～
                    CONTLWK(27, INDEXNO + CNT_FROM) = HOZON(22).TrimEnd.Replace(ChrW(&H22S), "")'H102～(所得課税標準額徴収率)～
                    CONTLWK(28, INDEXNO + CNT_FROM) = HOZON(23).TrimEnd.Replace(ChrW(&H22S), "")'H108～(所得割滞繰課税対象額)～
                    CONTLWK(29, INDEXNO + CNT_FROM) = HOZON(24).TrimEnd.Replace(ChrW(&H22S), "")'H109～(所得割滞繰課税対象調定額)～
                    CONTLWK(30, INDEXNO + CNT_FROM) = HOZON(25).TrimEnd.Replace(ChrW(&H22S), "")'H110～(所得割課税標準額合計)～
                    CONTLWK(31, INDEXNO + CNT_FROM) = HOZON(26).TrimEnd.Replace(ChrW(&H22S), "")'H111～(所得割課税標準額滞納繰越分)～
                    CONTLWK(32, INDEXNO + CNT_FROM) = HOZON(27).TrimEnd.Replace(ChrW(&H22S), "")'H112～(所得割課税標準額徴収率)～
                    CONTLWK(33, INDEXNO + CNT_FROM) = HOZON(28).TrimEnd.Replace(ChrW(&H22S), "")'H113～(所得割現年課税免税額)～
                    CONTLWK(34, INDEXNO + CNT_FROM) = HOZON(29).TrimEnd.Replace(ChrW(&H22S), "")'H114～(所得割滞繰課税免税額)～
                    CONTLWK(35, INDEXNO + CNT_FROM) = HOZON(30).TrimEnd.Replace(ChrW(&H22S), "")'H120～(所得割現年人数)～
                    CONTLWK(36, INDEXNO + CNT_FROM) = HOZON(31).TrimEnd.Replace(ChrW(&H22S), "")'H122～(所得割滞繰人数)～
                    ' Here the row sequence jumps from 36 to 41, because rows 37 to 40 are filled
                    ' by fields 4 and 40 to 42.
                    CONTLWK(41, INDEXNO + CNT_FROM) = HOZON(32).TrimEnd.Replace(ChrW(&H22S), "")'H126～(所得割納税義務者数)～
                    CONTLWK(42, INDEXNO + CNT_FROM) = HOZON(33).TrimEnd.Replace(ChrW(&H22S), "")'H130～(所得割現年課税世帯数)～
                    CONTLWK(43, INDEXNO + CNT_FROM) = HOZON(34).TrimEnd.Replace(ChrW(&H22S), "")'H131～(所得割現年世帯数)～
                    CONTLWK(44, INDEXNO + CNT_FROM) = HOZON(35).TrimEnd.Replace(ChrW(&H22S), "")'H150～(所得割滞繰不明額)～
                    CONTLWK(45, INDEXNO + CNT_FROM) = HOZON(36).TrimEnd.Replace(ChrW(&H22S), "")'H151～(所得割滞繰ちゅう止分収入額)～
                    CONTLWK(46, INDEXNO + CNT_FROM) = HOZON(37).TrimEnd.Replace(ChrW(&H22S), "")'H152～(所得割滞繰ちゅう止分不納額)～
                    CONTLWK(47, INDEXNO + CNT_FROM) = HOZON(38).TrimEnd.Replace(ChrW(&H22S), "")'H153～(所得割現年次期繰越額)～
                    CONTLWK(48, INDEXNO + CNT_FROM) = HOZON(39).TrimEnd.Replace(ChrW(&H22S), "")'H154～(所得割滞繰次期繰越額)～
                    ' The last three fields go back to rows 37, 38 and 39, just below the block
                    ' that starts at row 41.
                    CONTLWK(37, INDEXNO + CNT_FROM) = HOZON(40).TrimEnd.Replace(ChrW(&H22S), "")'H156～(所得割滞納不納欠損繰越額)～
                    CONTLWK(38, INDEXNO + CNT_FROM) = HOZON(41).TrimEnd.Replace(ChrW(&H22S), "")'H012B(和暦西暦変換)
                    CONTLWK(39, INDEXNO + CNT_FROM) = HOZON(42).TrimEnd.Replace(ChrW(&H22S), "")'H020B(和暦西暦変換)
                End If
            Loop
            objTFP.Close()

            ' As with CTL01, the result is True only if at least one CTL02 record was stored.
            If INDEXNO >= 0 Then
                基CNT2入 = True
            End If

            Exit Function

        Catch ex As Exception
            Throw New Exception("基CNT2入 " & ex.Message, ex)
        Finally
            ' Finally closes the parser on both the normal path and the failure path.
            If objTFP IsNot Nothing Then objTFP.Close()
        End Try
    End Function

End Class
