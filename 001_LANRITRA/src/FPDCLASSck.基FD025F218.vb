' Exports rows of table 様式24HF2 for one year, prefecture number and insurer number to a Shift-JIS
' (code page 932) text file as comma-separated lines. Each of the five functions builds its own
' query, appends to the file at pPATH and writes, per row, a quoted key (record type 5F2xx,
' two-digit year, two-digit prefecture, three-digit insurer code) followed by six values taken
' from the row or fixed at 0. The insurer code comes from OLDHCD in 保険者マスタ when one is set,
' otherwise from the row. Each function resets the shared OUTCNT, adds its count to the shared
' CHKCNT and deletes the file while it is still empty, so several calls against one path build one
' file and CHKCNT keeps the running total.
Option Strict Off
Option Explicit On

Imports System.Data.Odbc

Partial Public Class FPDCLASSck

#Region "クラス変数"

#End Region

#Region "支給送付頭初期設定"
    ''' <summary>
    ''' Writes 5F218 records: the key, then A451, A452, A453, A134, A135 and A136. It returns True
    ''' whenever it returns at all, because any failure inside the Try is rethrown, so callers must
    ''' catch exceptions rather than test for False.
    ''' </summary>
    Public Function 基FD025F218(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim rsw As OdbcDataReader = Nothing

        Dim wSQL As String = ""
        Dim wStr As String = ""
        Dim oFile As System.IO.StreamWriter
        Dim appendFlg As Boolean = False

        'テーブルを読む
        wSQL = "select "
        wSQL &= " tb1.年度 As tb1_年度"
        wSQL &= ",tb1.都道府県番号 As tb1_都道府県番号"
        wSQL &= ",tb1.保険者番号 As tb1_保険者番号"

        wSQL &= ",tb1.A451 As tb1_A451"
        wSQL &= ",tb1.A452 As tb1_A452"
        wSQL &= ",tb1.A453 As tb1_A453"
        wSQL &= ",tb1.A134 As tb1_A134"
        wSQL &= ",tb1.A135 As tb1_A135"
        wSQL &= ",tb1.A136 As tb1_A136"
        wSQL &= " from 様式24HF2 As tb1 "

        ' The year is sent as quoted text with single quotes doubled. The prefecture and insurer
        ' numbers go through Val and appear as bare numbers, so "13" gives =13 and text not
        ' starting with digits, such as "abc", gives =0.
        wSQL &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        wSQL &= "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & ""
        wSQL &= "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ) & ""
        wSQL &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "
        基FD025F218 = False

        ' The writer is opened in append mode before the Try, so an existing file is extended, not
        ' replaced. A failure to open the path is thrown unwrapped, and the Finally does not run
        ' for it.
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        oFile = New System.IO.StreamWriter(pPATH, True, enc)
        ' Marks the writer as open so the Finally closes it if anything below throws. It is
        ' cleared after the normal Close so the Finally skips a second Close.
        appendFlg = True

        Try

            ' OUTCNT is class state shared by all five functions and is reset here. It counts only
            ' the lines this call writes, and the Finally reads it for the delete check and for
            ' CHKCNT.
            OUTCNT = 0

            'SJISでファイルへ書き込む
            rsw = DBC.ExecuteSql2(wSQL)
            ' With no rows OUTCNT stays 0, and the Finally deletes the file if it is empty.
            If (rsw.HasRows = True) Then
                Do While (rsw.Read())

                    Dim wWork As Date

                    ' With Option Strict Off the year value is converted to Date implicitly. A
                    ' value that cannot be converted raises an exception, which stops the export
                    ' through the Catch below.
                    wWork = rsw.Item("tb1_年度")
                    Dim wNENDO As String = rsw.Item("tb1_年度")
                    Dim wTODOKECD As String = rsw.Item("tb1_都道府県番号")

                    ' Looks up OLDHCD in 保険者マスタ where HCD equals the row's insurer number, placed
                    ' unquoted in the condition.
                    Dim wHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & rsw.Item("tb1_保険者番号"))

                    ' A stored OLDHCD of "0" is treated as no old code and blanked, so the row's
                    ' own insurer number is used instead.
                    If wHCD = "0" Then
                        wHCD = ""
                    End If

                    ' Takes the old code when it is not empty, otherwise the row's insurer number,
                    ' and pads it to three digits: 5 gives "005" and 42 gives "042". A value of
                    ' four or more digits keeps all of them, e.g. 1234 stays "1234", which makes
                    ' the key longer.
                    Dim wSHOKCD As String = Val(CStr(If(wHCD <> "", wHCD, rsw.Item("tb1_保険者番号")))).ToString("000")

                    '出力形式にする
                    wStr = ""
                    ' Key example: year 2023, prefecture 1 and insurer code "005" give "5F218" &
                    ' "23" & "01" & "005" = "5F2182301005", written inside double quotes.
                    wStr &= """" & "5F218" & wWork.ToString("yyyy").Substring(2, 2) & Val(rsw.Item("tb1_都道府県番号")).ToString("00") & wSHOKCD & """"

                    ' Row values are appended in the reader's column order with VB's default
                    ' string conversion, and no quoting is added.
                    wStr &= "," & rsw.Item("tb1_A451")
                    wStr &= "," & rsw.Item("tb1_A452")
                    wStr &= "," & rsw.Item("tb1_A453")

                    wStr &= "," & rsw.Item("tb1_A134")
                    wStr &= "," & rsw.Item("tb1_A135")
                    wStr &= "," & rsw.Item("tb1_A136")
                    '出力 (行末ｶﾝﾏを削除）
                    oFile.WriteLine(CNM_CUT(wStr))
                    ' The count rises only after WriteLine succeeds, so a failed write leaves that
                    ' line out of OUTCNT.
                    OUTCNT = OUTCNT + 1

                Loop
            End If

            'STREAMを閉じる.
            oFile.Close()
            appendFlg = False

        Catch ex As Exception
            ' The original exception stays as InnerException, and the function name is put at the
            ' front of the message to show which record type failed.
            Throw New Exception("基FD025F218 " & ex.Message, ex)
        Finally

            If (appendFlg = True) Then
                oFile.Close()
            End If

            ' This runs even after an exception. If no line was written this call, the file is
            ' deleted only while it is empty, so lines appended by earlier calls are kept. Otherwise
            ' any partial count is still added to CHKCNT.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If

            ' rsw is still Nothing when ExecuteSql2 throws, hence the check before Dispose.
            If rsw IsNot Nothing Then
                rsw.Dispose()
            End If

        End Try

        基FD025F218 = True

    End Function

    ''' <summary>
    ''' Writes 5F219 records with the same query filters, file handling and counters as 基FD025F218,
    ''' but reads only A144, A145 and A146.
    ''' </summary>
    Public Function 基FD025F219(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim rsw As OdbcDataReader = Nothing
        Dim wSQL As String = ""
        Dim wStr As String = ""
        Dim oFile As System.IO.StreamWriter
        Dim appendFlg As Boolean = False

        'テーブルを読む
        wSQL = "select "
        wSQL &= " tb1.年度 As tb1_年度"
        wSQL &= ",tb1.都道府県番号 As tb1_都道府県番号"
        wSQL &= ",tb1.保険者番号 As tb1_保険者番号"

        wSQL &= ",tb1.A144 As tb1_A144"
        wSQL &= ",tb1.A145 As tb1_A145"
        wSQL &= ",tb1.A146 As tb1_A146"
        wSQL &= " from 様式24HF2 As tb1 "

        wSQL &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        wSQL &= "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & ""
        wSQL &= "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ) & ""
        wSQL &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "
        基FD025F219 = False

        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        oFile = New System.IO.StreamWriter(pPATH, True, enc)
        appendFlg = True

        Try

            OUTCNT = 0

            'SJISでファイルへ書き込む
            rsw = DBC.ExecuteSql2(wSQL)
            If (rsw.HasRows = True) Then
                Do While (rsw.Read())

                    Dim wWork As Date

                    wWork = rsw.Item("tb1_年度")
                    Dim wNENDO As String = rsw.Item("tb1_年度")
                    Dim wTODOKECD As String = rsw.Item("tb1_都道府県番号")

                    ' Same OLDHCD substitution as in 基FD025F218: a "0" or empty result falls back
                    ' to the row's insurer number.
                    Dim wHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & rsw.Item("tb1_保険者番号"))

                    If wHCD = "0" Then
                        wHCD = ""
                    End If

                    Dim wSHOKCD As String = Val(CStr(If(wHCD <> "", wHCD, rsw.Item("tb1_保険者番号")))).ToString("000")

                    '出力形式にする
                    wStr = ""
                    ' Key example: year 2023, prefecture 13 and insurer code "005" give
                    ' "5F2192313005".
                    wStr &= """" & "5F219" & wWork.ToString("yyyy").Substring(2, 2) & Val(rsw.Item("tb1_都道府県番号")).ToString("00") & wSHOKCD & """"
                    ' The first three data fields are fixed at 0 for this record type, so every
                    ' line still carries six values, with the three read columns last.
                    wStr &= "," & 0 '40FD
                    wStr &= "," & 0 'offFD
                    wStr &= "," & 0 '20FD
                    wStr &= "," & rsw.Item("tb1_A144")
                    wStr &= "," & rsw.Item("tb1_A145")
                    wStr &= "," & rsw.Item("tb1_A146")
                    '出力 (行末ｶﾝﾏを削除）
                    oFile.WriteLine(CNM_CUT(wStr))
                    OUTCNT = OUTCNT + 1

                Loop
            End If

            'STREAMを閉じる.
            oFile.Close()
            appendFlg = False

        Catch ex As Exception
            Throw New Exception("基FD025F219 " & ex.Message, ex)
        Finally

            If (appendFlg = True) Then
                oFile.Close()
            End If

            ' The file is deleted only when it is zero bytes long. So if an earlier call already
            ' wrote lines to this path, a call here with no rows leaves the file in place and adds
            ' 0 to CHKCNT.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If

            If rsw IsNot Nothing Then
                rsw.Dispose()
            End If

        End Try

        基FD025F219 = True

    End Function

    ''' <summary>
    ''' Writes 5F220 records in the same layout as 5F219: three fixed zeros, then A224, A225 and
    ''' A226 from the same table and filters.
    ''' </summary>
    Public Function 基FD025F220(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim rsw As OdbcDataReader = Nothing

        Dim wSQL As String = ""
        Dim wStr As String = ""
        Dim oFile As System.IO.StreamWriter
        Dim appendFlg As Boolean = False

        'テーブルを読む
        wSQL = "select "
        wSQL &= " tb1.年度 As tb1_年度"
        wSQL &= ",tb1.都道府県番号 As tb1_都道府県番号"
        wSQL &= ",tb1.保険者番号 As tb1_保険者番号"

        wSQL &= ",tb1.A224 As tb1_A224"
        wSQL &= ",tb1.A225 As tb1_A225"
        wSQL &= ",tb1.A226 As tb1_A226"
        wSQL &= " from 様式24HF2 As tb1 "

        wSQL &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        wSQL &= "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & ""
        wSQL &= "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ) & ""
        wSQL &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "
        基FD025F220 = False

        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        oFile = New System.IO.StreamWriter(pPATH, True, enc)
        appendFlg = True

        Try

            OUTCNT = 0

            'SJISでファイルへ書き込む
            rsw = DBC.ExecuteSql2(wSQL)
            If (rsw.HasRows = True) Then
                Do While (rsw.Read())

                    Dim wWork As Date

                    wWork = rsw.Item("tb1_年度")
                    Dim wNENDO As String = rsw.Item("tb1_年度")
                    Dim wTODOKECD As String = rsw.Item("tb1_都道府県番号")

                    Dim wHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & rsw.Item("tb1_保険者番号"))

                    If wHCD = "0" Then
                        wHCD = ""
                    End If

                    ' Insurer code padding as in 基FD025F218, e.g. 7 becomes "007".
                    Dim wSHOKCD As String = Val(CStr(If(wHCD <> "", wHCD, rsw.Item("tb1_保険者番号")))).ToString("000")

                    '出力形式にする
                    wStr = ""
                    wStr &= """" & "5F220" & wWork.ToString("yyyy").Substring(2, 2) & Val(rsw.Item("tb1_都道府県番号")).ToString("00") & wSHOKCD & """"
                    wStr &= "," & 0 '40FD
                    wStr &= "," & 0 '60FD
                    wStr &= "," & 0 '20FD
                    ' The three values read for this record type fill the fourth to sixth data
                    ' fields.
                    wStr &= "," & rsw.Item("tb1_A224")
                    wStr &= "," & rsw.Item("tb1_A225")
                    wStr &= "," & rsw.Item("tb1_A226")
                    '出力 (行末ｶﾝﾏを削除）
                    oFile.WriteLine(CNM_CUT(wStr))
                    OUTCNT = OUTCNT + 1

                Loop
            End If

            'STREAMを閉じる.
            oFile.Close()
            appendFlg = False

        Catch ex As Exception
            Throw New Exception("基FD025F220 " & ex.Message, ex)
        Finally

            If (appendFlg = True) Then
                oFile.Close()
            End If

            ' Apart from the zero-byte delete, the count written here, including a partial count
            ' after an exception, is added to CHKCNT.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If

            If rsw IsNot Nothing Then
                rsw.Dispose()
            End If

        End Try

        基FD025F220 = True

    End Function

    ''' <summary>
    ''' Writes 5F221 records: three fixed zeros, then A234, A235 and A236, with the same query
    ''' filters, file handling and counters as the other functions.
    ''' </summary>
    Public Function 基FD025F221(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim rsw As OdbcDataReader = Nothing

        Dim wSQL As String = ""
        Dim wStr As String = ""
        Dim oFile As System.IO.StreamWriter
        Dim appendFlg As Boolean = False

        'テーブルを読む
        wSQL = "select "
        wSQL &= " tb1.年度 As tb1_年度"
        wSQL &= ",tb1.都道府県番号 As tb1_都道府県番号"
        wSQL &= ",tb1.保険者番号 As tb1_保険者番号"

        wSQL &= ",tb1.A234 As tb1_A234"
        wSQL &= ",tb1.A235 As tb1_A235"
        wSQL &= ",tb1.A236 As tb1_A236"
        wSQL &= " from 様式24HF2 As tb1 "

        wSQL &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        wSQL &= "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & ""
        wSQL &= "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ) & ""
        wSQL &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "
        基FD025F221 = False

        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        oFile = New System.IO.StreamWriter(pPATH, True, enc)
        appendFlg = True

        Try

            OUTCNT = 0

            'SJISでファイルへ書き込む
            rsw = DBC.ExecuteSql2(wSQL)
            If (rsw.HasRows = True) Then
                Do While (rsw.Read())

                    Dim wWork As Date

                    wWork = rsw.Item("tb1_年度")
                    Dim wNENDO As String = rsw.Item("tb1_年度")
                    Dim wTODOKECD As String = rsw.Item("tb1_都道府県番号")

                    Dim wHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & rsw.Item("tb1_保険者番号"))

                    If wHCD = "0" Then
                        wHCD = ""
                    End If

                    Dim wSHOKCD As String = Val(CStr(If(wHCD <> "", wHCD, rsw.Item("tb1_保険者番号")))).ToString("000")

                    '出力形式にする
                    wStr = ""
                    ' Key example: year 2022, prefecture 27 and insurer code "130" give
                    ' "5F2212227130".
                    wStr &= """" & "5F221" & wWork.ToString("yyyy").Substring(2, 2) & Val(rsw.Item("tb1_都道府県番号")).ToString("00") & wSHOKCD & """"
                    wStr &= "," & 0 '40FD
                    wStr &= "," & 0 '60FD
                    wStr &= "," & 0 '20FD
                    wStr &= "," & rsw.Item("tb1_A234")
                    wStr &= "," & rsw.Item("tb1_A235")
                    wStr &= "," & rsw.Item("tb1_A236")
                    '出力 (行末ｶﾝﾏを削除）
                    oFile.WriteLine(CNM_CUT(wStr))
                    OUTCNT = OUTCNT + 1

                Loop
            End If

            'STREAMを閉じる.
            oFile.Close()
            appendFlg = False

        Catch ex As Exception
            Throw New Exception("基FD025F221 " & ex.Message, ex)
        Finally

            If (appendFlg = True) Then
                oFile.Close()
            End If

            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If

            If rsw IsNot Nothing Then
                rsw.Dispose()
            End If

        End Try

        基FD025F221 = True

    End Function

    ''' <summary>
    ''' Writes 5F222 records: A461, A462, A463 and A154, then a fixed 0, then A156. A155 is not
    ''' selected.
    ''' </summary>
    Public Function 基FD025F222(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim rsw As OdbcDataReader = Nothing

        Dim wSQL As String = ""
        Dim wStr As String = ""
        Dim oFile As System.IO.StreamWriter
        Dim appendFlg As Boolean = False

        'テーブルを読む
        wSQL = "select "
        wSQL &= " tb1.年度 As tb1_年度"
        wSQL &= ",tb1.都道府県番号 As tb1_都道府県番号"
        wSQL &= ",tb1.保険者番号 As tb1_保険者番号"

        wSQL &= ",tb1.A461 As tb1_A461"
        wSQL &= ",tb1.A462 As tb1_A462"
        wSQL &= ",tb1.A463 As tb1_A463"
        wSQL &= ",tb1.A154 As tb1_A154"
        wSQL &= ",tb1.A156 As tb1_A156"
        wSQL &= " from 様式24HF2 As tb1 "

        wSQL &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        wSQL &= "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & ""
        wSQL &= "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ) & ""
        wSQL &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "
        基FD025F222 = False

        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        oFile = New System.IO.StreamWriter(pPATH, True, enc)
        appendFlg = True

        Try

            OUTCNT = 0
            'SJISでファイルへ書き込む

            rsw = DBC.ExecuteSql2(wSQL)
            If (rsw.HasRows = True) Then
                Do While (rsw.Read())

                    Dim wWork As Date

                    wWork = rsw.Item("tb1_年度")
                    Dim wNENDO As String = rsw.Item("tb1_年度")
                    Dim wTODOKECD As String = rsw.Item("tb1_都道府県番号")

                    Dim wHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & rsw.Item("tb1_保険者番号"))

                    If wHCD = "0" Then
                        wHCD = ""
                    End If

                    Dim wSHOKCD As String = Val(CStr(If(wHCD <> "", wHCD, rsw.Item("tb1_保険者番号")))).ToString("000")

                    '出力形式にする
                    wStr = ""
                    ' Key example: year 2024, prefecture 47 and insurer code "123" give
                    ' "5F2222447123".
                    wStr &= """" & "5F222" & wWork.ToString("yyyy").Substring(2, 2) & Val(rsw.Item("tb1_都道府県番号")).ToString("00") & wSHOKCD & """"

                    wStr &= "," & rsw.Item("tb1_A461")
                    wStr &= "," & rsw.Item("tb1_A462")
                    wStr &= "," & rsw.Item("tb1_A463")

                    wStr &= "," & rsw.Item("tb1_A154")
                    ' The fifth data field is fixed at 0 in place of a column, which keeps six
                    ' values per line as in the other record types.
                    wStr &= "," & 0
                    wStr &= "," & rsw.Item("tb1_A156")
                    '出力 (行末ｶﾝﾏを削除）
                    oFile.WriteLine(CNM_CUT(wStr))
                    OUTCNT = OUTCNT + 1

                Loop
            End If

            'STREAMを閉じる.
            oFile.Close()
            appendFlg = False

        Catch ex As Exception
            Throw New Exception("基FD025F222 " & ex.Message, ex)
        Finally

            If (appendFlg = True) Then
                oFile.Close()
            End If

            ' As in the other functions, the new FileInfo is created only when the file exists,
            ' and CHKCNT grows by whatever OUTCNT reached before any failure.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If

            If rsw IsNot Nothing Then
                rsw.Dispose()
            End If

        End Try

        基FD025F222 = True

    End Function

#End Region
End Class
