' Five functions each append CSV lines for one fiscal year, prefecture and insurer to a Shift_JIS
' file. They read columns whose names end in the two-digit pINDX suffix through DBC.ExecuteSql2.
' Every line starts with a quoted key built from "2F8", the caller's row number p行, the two-digit
' year, the prefecture number and an insurer number, which can be replaced by the OLDHCD found in
' 保険者マスタ via Refer. 基FD022F4続01 and 基FD022F4続04 write per-item values, while 続02, 続03 and 続05
' write three groups made of two literal zeros and one selected column. All five share the class
' counters OUTCNT and CHKCNT, and the writer appends, so callers can run several of them in turn
' on one path.
Imports System.IO
Imports System.Text
Imports System.Web
Imports System.Data.Odbc

Partial Public Class FPDCLASSck

    '---------------------------------------------------------------------------------------------
    '　機能：CSV変換関数（基金：事業累積状況（様式２－２－Ｆ４－ノの続３）
    '　引数：保存パス
    '　戻値：なし
    '---------------------------------------------------------------------------------------------
    Public Function 基FD022F4続01(ByVal pPATH As String, ByVal pINDX As Integer, ByVal p行 As Integer, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        ' Declared outside the Try so the Finally block can dispose it; it stays Nothing if the
        ' query call throws before returning a reader.
        Dim RS As OdbcDataReader = Nothing

        Dim strSQL As String = ""
        Dim strWrite As String = ""
        ' Tracks whether the writer still needs closing: it is cleared after the normal close, so
        ' only an exception path leaves it set.
        Dim fOpenFlg As Boolean = False

        '抽出SQL作成
        strSQL = "select "
        strSQL &= " tb1.年度 As tb1_年度"
        strSQL &= ",tb1.都道府県番号 As tb1_都道府県番号"
        strSQL &= ",tb1.保険者番号 As tb1_保険者番号"
        ' Each column name is a fixed prefix plus pINDX padded to at least two digits, aliased to
        ' the bare prefix so the reads below don't depend on the index; pINDX=3 selects H01003 as
        ' tb1_H010, and pINDX=100 would select H010100.
        strSQL &= ",tb1.H010" & pINDX.ToString("00") & " As tb1_H010"
        strSQL &= ",tb1.H091" & pINDX.ToString("00") & " As tb1_H091"
        strSQL &= ",tb1.H092" & pINDX.ToString("00") & " As tb1_H092"
        strSQL &= ",tb1.H093" & pINDX.ToString("00") & " As tb1_H093"
        strSQL &= ",tb1.H094" & pINDX.ToString("00") & " As tb1_H094"
        strSQL &= ",tb1.H095" & pINDX.ToString("00") & " As tb1_H095"
        strSQL &= ",tb1.H096" & pINDX.ToString("00") & " As tb1_H096"
        strSQL &= ",tb1.H097" & pINDX.ToString("00") & " As tb1_H097"
        strSQL &= ",tb1.H098" & pINDX.ToString("00") & " As tb1_H098"
        strSQL &= ",tb1.H099" & pINDX.ToString("00") & " As tb1_H099"
        strSQL &= ",tb1.H100" & pINDX.ToString("00") & " As tb1_H100"
        strSQL &= " from 様式22HF4N As tb1 "
        ' The year is compared as a quoted string; a Nothing pﾈﾝﾄﾞ becomes an empty string, and
        ' each embedded single quote is doubled so the literal stays closed.
        strSQL &= "  where tb1.年度='" & If(pﾈﾝﾄﾞ, "").Replace("'", "''") & "'"
        ' Val compares the prefecture numerically, so "013" matches 13, while an empty string or
        ' text with no leading digits becomes 0.
        strSQL &= "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)
        strSQL &= "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        ' Returned rows must equal all three filter values, so every line this call writes is
        ' built from the same year, prefecture and insurer.
        strSQL &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD022F4続01 = False
        ' Opened before the Try in append mode with code page 932 (Shift_JIS), creating the file
        ' if absent; if opening fails, the exception leaves unwrapped and the Finally cleanup is
        ' never reached.
        Dim FILEstream As New System.IO.StreamWriter(pPATH, True, System.Text.Encoding.GetEncoding(932))

        fOpenFlg = True

        Try
            ' OUTCNT is a class-level counter reset here so the Finally block sees only the lines
            ' written by this call.
            OUTCNT = 0
            RS = DBC.ExecuteSql2(strSQL)

            ' With no matching rows the loop is skipped, OUTCNT stays 0 and the Finally block may
            ' remove the file.
            If RS.HasRows = True Then
                Do Until RS.Read = False
                    ' The year column is converted to a Date and only its four-digit year is used
                    ' in the key; a value that cannot convert throws and is wrapped by the Catch.
                    Dim nendo As Date = RS("tb1_年度")
                    Dim nendo2 As String = RS("tb1_年度")
                    Dim todouhukenNo As String = RS("tb1_都道府県番号")
                    ' Looks up the OLDHCD of the 保険者マスタ row whose HCD equals this row's insurer
                    ' number; a non-empty result replaces that number in the key.
                    Dim hokenshaNo As String = Refer("保険者マスタ",
                                                     "OLDHCD", "HCD=" & RS("tb1_保険者番号"))
                    ' A lookup result of "0" is handled as no result, so the key falls back to the
                    ' row's own insurer number.
                    If hokenshaNo = "0" Then hokenshaNo = ""
                    ' Val then "000" pads to three digits, so "12" gives "012"; a value above 999
                    ' keeps all its digits and widens the key.
                    Dim hokenshaNo2 As String = Val(CStr(If(hokenshaNo <> "", hokenshaNo, RS("tb1_保険者番号")))).ToString("000")
                    ' p行 is padded to two digits, so 3 gives "03".
                    Dim gyou As String = p行.ToString("00")

                    strWrite = ""
                    ' Key layout is "2F8" + row + year + prefecture + insurer: p行=3, year 2023,
                    ' prefecture 13 and insurer 5 give "2F8032313005".
                    strWrite &= """2F8" & gyou & nendo.ToString("yyyy").Substring(2, 2) & Val(RS("tb1_都道府県番号")).ToString("00") & hokenshaNo2 & """"

                    '事業内容
                    strWrite &= ",""" & RS("tb1_H010").ToString().Replace("""", """""") & """"
                    '事業名
                    strWrite &= "," & RS("tb1_H091")
                    '事業主体
                    strWrite &= "," & RS("tb1_H092")
                    '市町村の名称
                    strWrite &= "," & RS("tb1_H093")
                    '活動開始年月
                    strWrite &= "," & RS("tb1_H094")
                    '累計活動回数
                    strWrite &= "," & RS("tb1_H095")
                    '累計活動量
                    strWrite &= "," & RS("tb1_H096")
                    '累計延べ人数
                    strWrite &= "," & RS("tb1_H097")
                    '累計安否の確認人数
                    strWrite &= "," & RS("tb1_H098")
                    '累計相談援助の実施人数
                    strWrite &= "," & RS("tb1_H099")
                    '事業費（千円）
                    strWrite &= "," & RS("tb1_H100")

                    ' Only the H010 field is quoted, with inner quotes doubled; the ten H091 to
                    ' H100 values follow unquoted, and the whole line passes through CNM_CUT
                    ' before it is written.
                    FILEstream.WriteLine(CNM_CUT(strWrite))

                    ' Counted only after WriteLine returns, so a row whose write throws is not
                    ' included in OUTCNT.
                    OUTCNT = OUTCNT + 1
                Loop
            End If
            'ファイルクローズ
            FILEstream.Close()
            ' Cleared after the explicit close so the Finally block does not close the writer a
            ' second time.
            fOpenFlg = False

        Catch ex As Exception
            ' Rethrows with the method name prefixed to the message and the original kept as the
            ' inner exception; the Finally block runs before it leaves the method.
            Throw New Exception("基FD022F4続01 " & ex.Message, ex)
        Finally
            ' The writer must be closed before the size test: buffered text reaches the file only
            ' on flush or close, and an open writer would keep the file from being deleted.
            If fOpenFlg = True Then FILEstream.Close()
            ' This runs on success and on failure alike. When this call wrote no lines, the file
            ' is deleted only while it is empty, keeping any lines an earlier call appended. If an exception hits
            ' after some rows, the partial file is kept and its lines are still added to CHKCNT.
            If OUTCNT = 0 And File.Exists(pPATH) = True AndAlso New FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)
            Else
                ' CHKCNT is a running total kept across calls and never reset here; a call that
                ' wrote nothing into a non-empty file adds 0.
                CHKCNT += OUTCNT
            End If
            ' The False assigned before the Try is never returned: the method either throws or,
            ' after this block, returns True.
            If RS IsNot Nothing Then RS.Dispose()
        End Try

        基FD022F4続01 = True

    End Function

    '---------------------------------------------------------------------------------------------
    '　機能：CSV変換関数（基金：事業累積状況（様式２－２－Ｆ４－ノの続３）
    '　引数：保存パス
    '　戻値：なし
    '---------------------------------------------------------------------------------------------
    Public Function 基FD022F4続02(ByVal pPATH As String, ByVal pINDX As Integer, ByVal p行 As Integer, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim RS As OdbcDataReader = Nothing

        Dim strSQL As String = ""
        Dim strWrite As String = ""
        Dim fOpenFlg As Boolean = False

        '抽出SQL作成
        strSQL = "select "
        strSQL &= " tb1.年度 As tb1_年度"
        strSQL &= ",tb1.都道府県番号 As tb1_都道府県番号"
        strSQL &= ",tb1.保険者番号 As tb1_保険者番号"
        ' Reads three columns from 様式22HF42N, each a fixed prefix plus two-digit pINDX; they are
        ' the only table values this method writes, one per group.
        strSQL &= ",tb1.H112" & pINDX.ToString("00") & " As tb1_H112"       '事業費（千円）“０”
        strSQL &= ",tb1.H115" & pINDX.ToString("00") & " As tb1_H115"       '事業費（千円）“０”
        strSQL &= ",tb1.H118" & pINDX.ToString("00") & " As tb1_H118"       '事業費（千円）“０”
        strSQL &= " from 様式22HF42N As tb1 "
        strSQL &= "  where tb1.年度='" & If(pﾈﾝﾄﾞ, "").Replace("'", "''") & "'"
        strSQL &= "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)
        strSQL &= "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        strSQL &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD022F4続02 = False
        ' Appends the same way as 基FD022F4続01, so these methods can write one after another into
        ' one path without overwriting earlier lines.
        Dim FILEstream As New System.IO.StreamWriter(pPATH, True, System.Text.Encoding.GetEncoding(932))

        fOpenFlg = True

        Try
            ' Reset so this call's Finally block counts only its own lines, not those left by an
            ' earlier method.
            OUTCNT = 0
            RS = DBC.ExecuteSql2(strSQL)

            If RS.HasRows = True Then
                Do Until RS.Read = False
                    ' Same year conversion as in 基FD022F4続01; a year that cannot be read as a date
                    ' throws and is wrapped below.
                    Dim nendo As Date = RS("tb1_年度")
                    Dim nendo2 As String = RS("tb1_年度")
                    Dim todouhukenNo As String = RS("tb1_都道府県番号")
                    Dim hokenshaNo As String = Refer("保険者マスタ",
                                                     "OLDHCD", "HCD=" & RS("tb1_保険者番号"))
                    ' Same fallback rule: a "0" from the lookup means the row's own insurer number
                    ' is used.
                    If hokenshaNo = "0" Then hokenshaNo = ""
                    Dim hokenshaNo2 As String = Val(CStr(If(hokenshaNo <> "", hokenshaNo, RS("tb1_保険者番号")))).ToString("000")
                    Dim gyou As String = p行.ToString("00")

                    strWrite = ""
                    ' The key is built exactly as in 基FD022F4続01, so lines from both methods for
                    ' the same inputs start with the same key.
                    strWrite &= """2F8" & gyou & nendo.ToString("yyyy").Substring(2, 2) & Val(RS("tb1_都道府県番号")).ToString("00") & hokenshaNo2 & """"

                    '事業内容
                    strWrite &= "," & 0
                    '事業名
                    strWrite &= "," & 0
                    '事業費（千円）
                    strWrite &= "," & RS("tb1_H112")

                    '事業内容
                    strWrite &= "," & 0
                    '事業名
                    strWrite &= "," & 0
                    '事業費（千円）
                    strWrite &= "," & RS("tb1_H115")

                    '事業内容
                    strWrite &= "," & 0
                    '事業名
                    strWrite &= "," & 0
                    '事業費（千円）
                    strWrite &= "," & RS("tb1_H118")

                    ' Each line holds the key and nine fields in three groups of 0, 0 and one
                    ' value, in the order H112, H115, H118.
                    FILEstream.WriteLine(CNM_CUT(strWrite))

                    OUTCNT = OUTCNT + 1
                Loop
            End If
            'ファイルクローズ
            FILEstream.Close()
            fOpenFlg = False

        Catch ex As Exception
            ' Wrapped with this method's name so the caller can tell which of the five methods
            ' failed.
            Throw New Exception("基FD022F4続02 " & ex.Message, ex)
        Finally
            ' Closed here only when the exception path skipped the normal close; the size test
            ' that follows needs the writer closed.
            If fOpenFlg = True Then FILEstream.Close()
            ' Same empty-file rule as in 基FD022F4続01, applied to this call's own count.
            If OUTCNT = 0 And File.Exists(pPATH) = True AndAlso New FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            ' Disposed last; a reader is present only if the query call returned.
            If RS IsNot Nothing Then RS.Dispose()
        End Try

        基FD022F4続02 = True

    End Function

    '---------------------------------------------------------------------------------------------
    '　機能：CSV変換関数（基金：事業累積状況（様式２－２－Ｆ４－ノの続３）
    '　引数：保存パス
    '　戻値：なし
    '---------------------------------------------------------------------------------------------
    Public Function 基FD022F4続03(ByVal pPATH As String, ByVal pINDX As Integer, ByVal p行 As Integer, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim RS As OdbcDataReader = Nothing

        Dim strSQL As String = ""
        Dim strWrite As String = ""
        Dim fOpenFlg As Boolean = False

        '抽出SQL作成
        strSQL = "select "
        strSQL &= " tb1.年度 As tb1_年度"
        strSQL &= ",tb1.都道府県番号 As tb1_都道府県番号"
        strSQL &= ",tb1.保険者番号 As tb1_保険者番号"
        ' Same three-group shape as 基FD022F4続02, but the prefixes are H172, H175 and H178.
        strSQL &= ",tb1.H172" & pINDX.ToString("00") & " As tb1_H172"       '事業費（千円）“０”
        strSQL &= ",tb1.H175" & pINDX.ToString("00") & " As tb1_H175"       '事業費（千円）“０”
        strSQL &= ",tb1.H178" & pINDX.ToString("00") & " As tb1_H178"       '事業費（千円）“０”
        ' 様式22HF43N is read only by this method; 続02, 続04 and 続05 read 様式22HF42N.
        strSQL &= " from 様式22HF43N As tb1 "
        strSQL &= "  where tb1.年度='" & If(pﾈﾝﾄﾞ, "").Replace("'", "''") & "'"
        strSQL &= "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)
        strSQL &= "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        strSQL &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD022F4続03 = False
        ' Appends to pPATH with code page 932 like the other methods; a failure to open leaves the
        ' method before the Try.
        Dim FILEstream As New System.IO.StreamWriter(pPATH, True, System.Text.Encoding.GetEncoding(932))

        fOpenFlg = True

        Try
            ' Reset before the query so an empty result leaves it at 0.
            OUTCNT = 0
            RS = DBC.ExecuteSql2(strSQL)

            If RS.HasRows = True Then
                Do Until RS.Read = False
                    Dim nendo As Date = RS("tb1_年度")
                    Dim nendo2 As String = RS("tb1_年度")
                    Dim todouhukenNo As String = RS("tb1_都道府県番号")
                    ' Called once per row with that row's insurer number; the row number p行 does
                    ' not affect the lookup.
                    Dim hokenshaNo As String = Refer("保険者マスタ",
                                                     "OLDHCD", "HCD=" & RS("tb1_保険者番号"))
                    If hokenshaNo = "0" Then hokenshaNo = ""
                    Dim hokenshaNo2 As String = Val(CStr(If(hokenshaNo <> "", hokenshaNo, RS("tb1_保険者番号")))).ToString("000")
                    Dim gyou As String = p行.ToString("00")

                    strWrite = ""
                    ' Same key as the other methods, so rows from 様式22HF43N and 様式22HF42N for the
                    ' same inputs line up by key.
                    strWrite &= """2F8" & gyou & nendo.ToString("yyyy").Substring(2, 2) & Val(RS("tb1_都道府県番号")).ToString("00") & hokenshaNo2 & """"

                    '事業内容
                    strWrite &= "," & 0
                    '事業名
                    strWrite &= "," & 0
                    '事業費（千円）
                    strWrite &= "," & RS("tb1_H172")

                    '事業内容
                    strWrite &= "," & 0
                    '事業名
                    strWrite &= "," & 0
                    '事業費（千円）
                    strWrite &= "," & RS("tb1_H175")

                    '事業内容
                    strWrite &= "," & 0
                    '事業名
                    strWrite &= "," & 0
                    '事業費（千円）
                    strWrite &= "," & RS("tb1_H178")

                    ' The line is key plus 0, 0, H172, 0, 0, H175, 0, 0, H178, passed through
                    ' CNM_CUT.
                    FILEstream.WriteLine(CNM_CUT(strWrite))

                    OUTCNT = OUTCNT + 1
                Loop
            End If
            'ファイルクローズ
            FILEstream.Close()
            fOpenFlg = False

        Catch ex As Exception
            ' The original exception stays available as InnerException.
            Throw New Exception("基FD022F4続03 " & ex.Message, ex)
        Finally
            If fOpenFlg = True Then FILEstream.Close()
            ' Same deletion test as in 基FD022F4続01.
            If OUTCNT = 0 And File.Exists(pPATH) = True AndAlso New FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            ' The reader is disposed whether the loop finished or threw.
            If RS IsNot Nothing Then RS.Dispose()
        End Try

        基FD022F4続03 = True

    End Function

    '---------------------------------------------------------------------------------------------
    '　機能：CSV変換関数（基金：事業累積状況（様式２－２－Ｆ４－ノの続３）
    '　引数：保存パス
    '　戻値：なし
    '---------------------------------------------------------------------------------------------
    Public Function 基FD022F4続04(ByVal pPATH As String, ByVal pINDX As Integer, ByVal p行 As Integer, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim RS As OdbcDataReader = Nothing

        Dim strSQL As String = ""
        Dim strWrite As String = ""
        Dim fOpenFlg As Boolean = False

        '抽出SQL作成
        strSQL = "select "
        strSQL &= " tb1.年度 As tb1_年度"
        strSQL &= ",tb1.都道府県番号 As tb1_都道府県番号"
        strSQL &= ",tb1.保険者番号 As tb1_保険者番号"
        ' Ten columns from 様式22HF42N, the same table as 続02 and 続05 but with the prefixes H131 to
        ' H140, each with the pINDX suffix.
        strSQL &= ",tb1.H131" & pINDX.ToString("00") & " As tb1_H131"       '訪問回数
        strSQL &= ",tb1.H132" & pINDX.ToString("00") & " As tb1_H132"       '訪問延べ数
        strSQL &= ",tb1.H133" & pINDX.ToString("00") & " As tb1_H133"       '電話回数
        strSQL &= ",tb1.H134" & pINDX.ToString("00") & " As tb1_H134"       '電話延べ数
        strSQL &= ",tb1.H135" & pINDX.ToString("00") & " As tb1_H135"       '声掛け等回数
        strSQL &= ",tb1.H136" & pINDX.ToString("00") & " As tb1_H136"       '声掛け等延べ数
        strSQL &= ",tb1.H137" & pINDX.ToString("00") & " As tb1_H137"       '啓発回数
        strSQL &= ",tb1.H138" & pINDX.ToString("00") & " As tb1_H138"       '啓発延べ数
        strSQL &= ",tb1.H139" & pINDX.ToString("00") & " As tb1_H139"       '関係者協議の累計開催回数
        strSQL &= ",tb1.H140" & pINDX.ToString("00") & " As tb1_H140"       '事業費（千円）
        strSQL &= " from 様式22HF42N As tb1 "
        strSQL &= "  where tb1.年度='" & If(pﾈﾝﾄﾞ, "").Replace("'", "''") & "'"
        strSQL &= "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)
        strSQL &= "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        ' As in the other methods, all rows share the filtered year, prefecture and insurer.
        strSQL &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD022F4続04 = False
        ' Opened in append mode before the query runs, so even a call that finds no rows creates
        ' the file first, which the Finally block then removes while it is still empty.
        Dim FILEstream As New System.IO.StreamWriter(pPATH, True, System.Text.Encoding.GetEncoding(932))

        fOpenFlg = True

        Try
            OUTCNT = 0
            ' The reader comes from DBC.ExecuteSql2; an exception here is wrapped with this
            ' method's name.
            RS = DBC.ExecuteSql2(strSQL)

            If RS.HasRows = True Then
                Do Until RS.Read = False
                    Dim nendo As Date = RS("tb1_年度")
                    Dim nendo2 As String = RS("tb1_年度")
                    Dim todouhukenNo As String = RS("tb1_都道府県番号")
                    Dim hokenshaNo As String = Refer("保険者マスタ",
                                                     "OLDHCD", "HCD=" & RS("tb1_保険者番号"))
                    If hokenshaNo = "0" Then hokenshaNo = ""
                    Dim hokenshaNo2 As String = Val(CStr(If(hokenshaNo <> "", hokenshaNo, RS("tb1_保険者番号")))).ToString("000")
                    Dim gyou As String = p行.ToString("00")

                    strWrite = ""
                    ' The key is the same as in the other four methods.
                    strWrite &= """2F8" & gyou & nendo.ToString("yyyy").Substring(2, 2) & Val(RS("tb1_都道府県番号")).ToString("00") & hokenshaNo2 & """"

                    '事業内容
                    strWrite &= "," & 0
                    '訪問回数
                    strWrite &= "," & RS("tb1_H131")
                    '訪問延べ数
                    strWrite &= "," & RS("tb1_H132")
                    '電話回数
                    strWrite &= "," & RS("tb1_H133")
                    '電話延べ数
                    strWrite &= "," & RS("tb1_H134")
                    '声掛け等回数
                    strWrite &= "," & RS("tb1_H135")
                    '声掛け等延べ数
                    strWrite &= "," & RS("tb1_H136")
                    '啓発回数
                    strWrite &= "," & RS("tb1_H137")
                    '啓発延べ数
                    strWrite &= "," & RS("tb1_H138")
                    '関係者協議の累計開催回数
                    strWrite &= "," & RS("tb1_H139")
                    '事業費（千円）
                    strWrite &= "," & RS("tb1_H140")

                    ' Each line is the key, a literal 0, then the ten values in column order from
                    ' H131 to H140.
                    FILEstream.WriteLine(CNM_CUT(strWrite))

                    OUTCNT = OUTCNT + 1
                Loop
            End If
            'ファイルクローズ
            FILEstream.Close()
            fOpenFlg = False

        Catch ex As Exception
            ' Wrapped with this method's name; the Finally block closes the file and updates the
            ' counters first.
            Throw New Exception("基FD022F4続04 " & ex.Message, ex)
        Finally
            If fOpenFlg = True Then FILEstream.Close()
            ' Same empty-file rule as in 基FD022F4続01.
            If OUTCNT = 0 And File.Exists(pPATH) = True AndAlso New FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)
            Else
                ' The count is added even after a failure part way through, so CHKCNT includes
                ' rows written before the exception.
                CHKCNT += OUTCNT
            End If
            If RS IsNot Nothing Then RS.Dispose()
        End Try

        基FD022F4続04 = True

    End Function

    '---------------------------------------------------------------------------------------------
    '　機能：CSV変換関数（基金：事業累積状況（様式２－２－Ｆ４－ノの続３）
    '　引数：保存パス
    '　戻値：なし
    '---------------------------------------------------------------------------------------------
    Public Function 基FD022F4続05(ByVal pPATH As String, ByVal pINDX As Integer, ByVal p行 As Integer, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim RS As OdbcDataReader = Nothing

        Dim strSQL As String = ""
        Dim strWrite As String = ""
        Dim fOpenFlg As Boolean = False

        '抽出SQL作成
        strSQL = "select "
        strSQL &= " tb1.年度 As tb1_年度"
        strSQL &= ",tb1.都道府県番号 As tb1_都道府県番号"
        strSQL &= ",tb1.保険者番号 As tb1_保険者番号"
        ' Prefixes H152, H155 and H158 from 様式22HF42N, in the same three-group shape as 続02.
        strSQL &= ",tb1.H152" & pINDX.ToString("00") & " As tb1_H152"       '事業費（千円）“０”
        strSQL &= ",tb1.H155" & pINDX.ToString("00") & " As tb1_H155"       '事業費（千円）“０”
        strSQL &= ",tb1.H158" & pINDX.ToString("00") & " As tb1_H158"       '事業費（千円）“０”
        strSQL &= " from 様式22HF42N As tb1 "
        strSQL &= "  where tb1.年度='" & If(pﾈﾝﾄﾞ, "").Replace("'", "''") & "'"
        strSQL &= "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)
        strSQL &= "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        strSQL &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD022F4続05 = False
        ' Appends to the file left by any earlier method on the same path.
        Dim FILEstream As New System.IO.StreamWriter(pPATH, True, System.Text.Encoding.GetEncoding(932))

        fOpenFlg = True

        Try
            ' Reset per call, so CHKCNT below grows by this call's lines only.
            OUTCNT = 0
            RS = DBC.ExecuteSql2(strSQL)

            If RS.HasRows = True Then
                Do Until RS.Read = False
                    Dim nendo As Date = RS("tb1_年度")
                    Dim nendo2 As String = RS("tb1_年度")
                    Dim todouhukenNo As String = RS("tb1_都道府県番号")
                    Dim hokenshaNo As String = Refer("保険者マスタ",
                                                     "OLDHCD", "HCD=" & RS("tb1_保険者番号"))
                    If hokenshaNo = "0" Then hokenshaNo = ""
                    Dim hokenshaNo2 As String = Val(CStr(If(hokenshaNo <> "", hokenshaNo, RS("tb1_保険者番号")))).ToString("000")
                    Dim gyou As String = p行.ToString("00")

                    strWrite = ""
                    ' Same key layout as in the other methods; the year must convert to a Date for
                    ' the earlier step to succeed.
                    strWrite &= """2F8" & gyou & nendo.ToString("yyyy").Substring(2, 2) & Val(RS("tb1_都道府県番号")).ToString("00") & hokenshaNo2 & """"

                    '事業内容
                    strWrite &= "," & 0
                    '事業名
                    strWrite &= "," & 0
                    '事業費（千円）
                    strWrite &= "," & RS("tb1_H152")

                    '事業内容
                    strWrite &= "," & 0
                    '事業名
                    strWrite &= "," & 0
                    '事業費（千円）
                    strWrite &= "," & RS("tb1_H155")

                    '事業内容
                    strWrite &= "," & 0
                    '事業名
                    strWrite &= "," & 0
                    '事業費（千円）
                    strWrite &= "," & RS("tb1_H158")

                    ' Line holds the key and 0, 0, H152, 0, 0, H155, 0, 0, H158.
                    FILEstream.WriteLine(CNM_CUT(strWrite))

                    OUTCNT = OUTCNT + 1
                Loop
            End If
            'ファイルクローズ
            FILEstream.Close()
            fOpenFlg = False

        Catch ex As Exception
            ' Wrapped with this method's name and the original as the inner exception.
            Throw New Exception("基FD022F4続05 " & ex.Message, ex)
        Finally
            If fOpenFlg = True Then FILEstream.Close()
            ' Same empty-file test as the other methods; a file with lines from earlier calls is
            ' never deleted here.
            If OUTCNT = 0 And File.Exists(pPATH) = True AndAlso New FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            ' Disposed after the file handling; afterwards the method returns True unless an
            ' exception is propagating.
            If RS IsNot Nothing Then RS.Dispose()
        End Try

        基FD022F4続05 = True

    End Function

End Class
