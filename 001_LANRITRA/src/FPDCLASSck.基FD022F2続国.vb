' Writes CSV exports from the 様式22HF2N and 様式22HF3 tables for one year and prefecture. Each
' function runs one query, turns every returned row into one line, and writes it through CNM_CUT
' into a Shift_JIS (code page 932) file. 基FD022F2続国 creates or overwrites its file, while
' 基FD022F301 and 基FD022F302 append, so repeated calls build one file in the caller's order. All
' three use the insurer's OLDHCD from Refer when one exists. They share the class-level OUTCNT,
' reset on every call, and CHKCNT, which keeps adding rows written across calls.
Option Strict Off
Option Explicit On
Imports System.Data.OleDb
Imports System.Data.Odbc
Imports System.Math
Imports System.IO

Partial Public Class FPDCLASSck

    '基FD022F2続国
    Public Function 基FD022F2続国(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim RS As System.Data.Odbc.OdbcDataReader = Nothing
        Dim wHCD As String

        Dim wSQL As String = ""
        Dim wSTR As String = ""

        'WHERE区の設定（絞込用）
        '西暦は頭２桁を落とします
        Dim wDATE As DateTime

        Dim oFile As StreamWriter
        Dim oEncode As System.Text.Encoding
        ' wFLAG stays True while oFile is open and not yet closed on the normal path, so Finally
        ' can close the writer after an exception.
        Dim wFLAG As Boolean = False

        'SQL文の設定
        wSQL = "select "
        wSQL &= " tb1.年度 As tb1_年度"
        wSQL &= ",tb1.都道府県番号 As tb1_都道府県番号"
        wSQL &= ",tb1.保険者番号 As tb1_保険者番号"
        wSQL &= ",tb1.H001 As tb1_H001"

        ' Columns come in four groups with suffixes 01 to 04: a text field H010nn, then five
        ' numeric fields H056nn to H060nn; the CSV keeps this order.
        wSQL &= ",tb1.H01001 As tb1_H01001"
        wSQL &= ",tb1.H05601 As tb1_H05601"
        wSQL &= ",tb1.H05701 As tb1_H05701"
        wSQL &= ",tb1.H05801 As tb1_H05801"
        wSQL &= ",tb1.H05901 As tb1_H05901"
        wSQL &= ",tb1.H06001 As tb1_H06001"

        wSQL &= ",tb1.H01002 As tb1_H01002"
        wSQL &= ",tb1.H05602 As tb1_H05602"
        wSQL &= ",tb1.H05702 As tb1_H05702"
        wSQL &= ",tb1.H05802 As tb1_H05802"
        wSQL &= ",tb1.H05902 As tb1_H05902"
        wSQL &= ",tb1.H06002 As tb1_H06002"

        wSQL &= ",tb1.H01003 As tb1_H01003"
        wSQL &= ",tb1.H05603 As tb1_H05603"
        wSQL &= ",tb1.H05703 As tb1_H05703"
        wSQL &= ",tb1.H05803 As tb1_H05803"
        wSQL &= ",tb1.H05903 As tb1_H05903"
        wSQL &= ",tb1.H06003 As tb1_H06003"

        wSQL &= ",tb1.H01004 As tb1_H01004"
        wSQL &= ",tb1.H05604 As tb1_H05604"
        wSQL &= ",tb1.H05704 As tb1_H05704"
        wSQL &= ",tb1.H05804 As tb1_H05804"
        wSQL &= ",tb1.H05904 As tb1_H05904"
        wSQL &= ",tb1.H06004 As tb1_H06004"

        ' The five I-suffixed columns come after the four groups and end each line.
        wSQL &= ",tb1.H056I As tb1_H056I"
        wSQL &= ",tb1.H057I As tb1_H057I"
        wSQL &= ",tb1.H058I As tb1_H058I"
        wSQL &= ",tb1.H059I As tb1_H059I"
        wSQL &= ",tb1.H060I As tb1_H060I"

        wSQL &= " from 様式22HF2N As tb1 "
        ' The join keeps only insurers listed in 県集計保険者 for the same year; the WHERE clause
        ' doubles quotes in the year and passes the prefecture through Val, so non-numeric input
        ' becomes 0.
        wSQL &= " inner join 県集計保険者 As tb2 On tb1.年度 = tb2.NENDO And tb1.保険者番号 = tb2.HCD"
        '県集計のデータを取得
        wSQL &= "  where  tb2.DIV='K'   and   tb2.集計SEL01=1   and   tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   tb1.保険者番号<>0 "
        wSQL &= " ORDER BY tb1.年度 ASC , tb1.都道府県番号 ASC , tb1.保険者番号 ASC "

        基FD022F2続国 = False

        'CSVファイルオープン
        oEncode = System.Text.Encoding.GetEncoding(932)
        ' False overwrites any existing file. The writer is created before Try, so a failure to
        ' open it is not prefixed with the function name and skips Finally.
        oFile = New StreamWriter(pPATH, False, oEncode)
        wFLAG = True

        Try
            ' OUTCNT is reset here and read in Finally to choose between deleting the file and
            ' adding to CHKCNT.
            OUTCNT = 0
            RS = DBC.ExecuteSql2(wSQL)

            If RS.HasRows = True Then
                Do While RS.Read
                    ' pﾈﾝﾄﾞ is converted implicitly to DateTime, so it must parse as a date; only
                    ' its year is used, e.g. a date in 2005 gives "05", Val 5, written "05".
                    wDATE = pﾈﾝﾄﾞ
                    ' Refer runs once per row; an OLDHCD of "0" counts as none, and the current
                    ' insurer number is used instead.
                    wHCD = Refer("保険者マスタ", "OLDHCD", "HCD=" & RS("tb1_保険者番号"))
                    If wHCD = "0" Then wHCD = ""
                    Dim wHCD2 As String = If(wHCD <> "", wHCD, RS("tb1_保険者番号"))

                    wSTR = ""
                    ' 2022/02/07 連携仕様書_検診計画.xlsxの発行
                    '西暦は頭２桁を落とす
                    wSTR &= Val(wDATE.ToString("yy")).ToString("00")
                    ' Val pads the prefecture to two digits and the insurer to three, so 13 and 7
                    ' give "13" and "007"; a non-numeric value gives 0.
                    wSTR &= "," & Val(RS("tb1_都道府県番号")).ToString("00")
                    wSTR &= "," & Val(wHCD2).ToString("000")

                    '障害一覧2-71, 2-72 保険者が未入力の場合、空データでcsv出力
                    wSTR &= "," & RS("tb1_H001")
                    ' A text column is quoted with inner quotes doubled only when non-empty, so
                    ' a"b becomes "a""b"; an empty value leaves nothing between the commas.
                    wSTR &= "," & If(RS("tb1_H01001") <> "", """" & RS("tb1_H01001").ToString().Replace("""", """""") & """", "")
                    ' Val keeps a leading number and writes 0 for text that does not start with
                    ' one, e.g. "12abc" gives 12.
                    wSTR &= "," & CStr(Val(RS("tb1_H05601")))
                    wSTR &= "," & CStr(Val(RS("tb1_H05701")))
                    wSTR &= "," & CStr(Val(RS("tb1_H05801")))
                    wSTR &= "," & CStr(Val(RS("tb1_H05901")))
                    wSTR &= "," & CStr(Val(RS("tb1_H06001")))

                    wSTR &= "," & If(RS("tb1_H01002") <> "", """" & RS("tb1_H01002").ToString().Replace("""", """""") & """", "")
                    wSTR &= "," & CStr(Val(RS("tb1_H05602")))
                    wSTR &= "," & CStr(Val(RS("tb1_H05702")))
                    wSTR &= "," & CStr(Val(RS("tb1_H05802")))
                    wSTR &= "," & CStr(Val(RS("tb1_H05902")))
                    wSTR &= "," & CStr(Val(RS("tb1_H06002")))

                    wSTR &= "," & If(RS("tb1_H01003") <> "", """" & RS("tb1_H01003").ToString().Replace("""", """""") & """", "")
                    wSTR &= "," & CStr(Val(RS("tb1_H05603")))
                    wSTR &= "," & CStr(Val(RS("tb1_H05703")))
                    wSTR &= "," & CStr(Val(RS("tb1_H05803")))
                    wSTR &= "," & CStr(Val(RS("tb1_H05903")))
                    wSTR &= "," & CStr(Val(RS("tb1_H06003")))

                    wSTR &= "," & If(RS("tb1_H01004") <> "", """" & RS("tb1_H01004").ToString().Replace("""", """""") & """", "")
                    wSTR &= "," & CStr(Val(RS("tb1_H05604")))
                    wSTR &= "," & CStr(Val(RS("tb1_H05704")))
                    wSTR &= "," & CStr(Val(RS("tb1_H05804")))
                    wSTR &= "," & CStr(Val(RS("tb1_H05904")))
                    wSTR &= "," & CStr(Val(RS("tb1_H06004")))

                    wSTR &= "," & CStr(Val(RS("tb1_H056I")))
                    wSTR &= "," & CStr(Val(RS("tb1_H057I")))
                    wSTR &= "," & CStr(Val(RS("tb1_H058I")))
                    wSTR &= "," & CStr(Val(RS("tb1_H059I")))
                    wSTR &= "," & CStr(Val(RS("tb1_H060I")))

                    oFile.WriteLine(CNM_CUT(wSTR))
                    OUTCNT += 1
                Loop
            End If

            ' Closing here and clearing wFLAG keeps Finally from closing the writer a second time.
            oFile.Close()
            wFLAG = False

            基FD022F2続国 = True

        Catch ex As Exception
            ' The original exception is kept as InnerException; since it is rethrown, a caller
            ' never sees the False return.
            Throw New Exception("基FD022F2続国 " & ex.Message, ex)
        Finally

            If wFLAG = True Then
                oFile.Close()
            End If
            ' After an overwrite open, no rows means an empty file, which is deleted. Otherwise
            ' CHKCNT grows by OUTCNT, even when an exception came after some rows were written.
            If OUTCNT = 0 And
                   System.IO.File.Exists(pPATH) = True Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            ' The reader is disposed whatever the outcome.
            If RS IsNot Nothing Then RS.Dispose()
            RS = Nothing

        End Try


    End Function
    '基FD022F301
    Public Function 基FD022F301(ByVal pPATH As String, ByVal pINDX As Integer, ByVal p行 As Integer, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim RS As System.Data.Odbc.OdbcDataReader = Nothing
        Dim wHCD As String

        Dim wSQL As String = ""
        Dim wSTR As String = ""

        'WHERE区の設定（絞込用）
        '西暦は頭２桁を落とします
        Dim wDATE As DateTime

        Dim oFile As StreamWriter
        Dim oEncode As System.Text.Encoding
        Dim wFLAG As Boolean = False

        'SQL文の設定
        wSQL = "select "
        wSQL &= " tb1.年度 As tb1_年度"
        wSQL &= ",tb1.都道府県番号 As tb1_都道府県番号"
        wSQL &= ",tb1.保険者番号 As tb1_保険者番号"
        ' pINDX picks the column set by a two-digit suffix, e.g. 3 reads H01003 and H07103. Fixed
        ' aliases keep the loop independent of the index.
        wSQL &= ",tb1.H010" & pINDX.ToString("00") & " As tb1_H010"
        wSQL &= ",tb1.H071" & pINDX.ToString("00") & " As tb1_H071"
        wSQL &= ",tb1.H078" & pINDX.ToString("00") & " As tb1_H078"
        wSQL &= ",tb1.H079" & pINDX.ToString("00") & " As tb1_H079"
        wSQL &= ",tb1.H080" & pINDX.ToString("00") & " As tb1_H080"
        wSQL &= " from 様式22HF3 As tb1 "
        ' Filtered to one insurer: quotes in the year are doubled, and the prefecture and insurer
        ' go through Val.
        wSQL &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        wSQL &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD022F301 = False

        'CSVファイルオープン
        oEncode = System.Text.Encoding.GetEncoding(932)
        ' True appends, so rows from calls with different pINDX or p行 collect in one file.
        oFile = New StreamWriter(pPATH, True, oEncode)
        wFLAG = True

        Try
            OUTCNT = 0
            RS = DBC.ExecuteSql2(wSQL)

            If RS.HasRows = True Then
                Do While RS.Read
                    ' Here the 年度 column, not the parameter, is converted implicitly to DateTime.
                    wDATE = RS("tb1_年度")
                    Dim wNENDO As String = RS("tb1_年度")
                    Dim wPREFCD As String = RS("tb1_都道府県番号")
                    wHCD = Refer("保険者マスタ", "OLDHCD", "HCD=" & RS("tb1_保険者番号"))
                    If wHCD = "0" Then wHCD = ""
                    ' The insurer code is padded to three digits here, after the OLDHCD fallback.
                    Dim wHCD2 As String = Val(CStr(If(wHCD <> "", wHCD, RS("tb1_保険者番号")))).ToString("000")
                    Dim wKEY_ As String = p行.ToString("00")

                    wSTR = ""
                    ' Quoted key: "2F3", p行 in two digits, last two year digits, prefecture,
                    ' insurer. For example p行 1, year 2021, prefecture 13, insurer 7 give
                    ' "2F3012113007".
                    wSTR &= """2F3" & wKEY_ & wDATE.ToString("yyyy").Substring(2, 2) & Val(RS("tb1_都道府県番号")).ToString("00") & wHCD2 & """"
                    ' Unlike 基FD022F2続国, the text column is always quoted, even when empty.
                    wSTR &= ",""" & RS("tb1_H010").ToString().Replace("""", """""") & """"
                    ' Fix drops the fraction toward zero, so 3.7 gives 3 and -3.7 gives -3.
                    wSTR &= "," & Fix(RS("tb1_H071"))
                    wSTR &= "," & Fix(RS("tb1_H078"))
                    wSTR &= "," & Fix(RS("tb1_H079"))
                    wSTR &= "," & Fix(RS("tb1_H080"))

                    oFile.WriteLine(CNM_CUT(wSTR))
                    OUTCNT += 1
                Loop
            End If

            oFile.Close()
            wFLAG = False

        Catch ex As Exception
            ' Because the exception is rethrown, the True set after End Try is reached only on
            ' success.
            Throw New Exception("基FD022F301 " & ex.Message, ex)
        Finally

            If wFLAG = True Then
                oFile.Close()
            End If
            ' Lines from earlier appending calls may already be in the file, so it is deleted only
            ' when it exists and is still empty. And and AndAlso share precedence, so the length
            ' is read only once the file is known to exist.
            If OUTCNT = 0 And
                   System.IO.File.Exists(pPATH) = True AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            If RS IsNot Nothing Then RS.Dispose()
            RS = Nothing

        End Try

        基FD022F301 = True

    End Function

    '基FD022F302
    Public Function 基FD022F302(ByVal pPATH As String, ByVal pINDX As Integer, ByVal p行 As Integer, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim RS As System.Data.Odbc.OdbcDataReader = Nothing
        Dim wHCD As String

        Dim wSQL As String = ""
        Dim wSTR As String = ""

        'WHERE区の設定（絞込用）
        '西暦は頭２桁を落とします
        Dim wDATE As DateTime

        Dim oFile As StreamWriter
        Dim oEncode As System.Text.Encoding
        Dim wFLAG As Boolean = False

        'SQL文の設定
        wSQL = "select "
        wSQL &= " tb1.年度 As tb1_年度"
        wSQL &= ",tb1.都道府県番号 As tb1_都道府県番号"
        wSQL &= ",tb1.保険者番号 As tb1_保険者番号"
        ' Same query shape as 基FD022F301, but it reads the H081 and H088 to H090 columns chosen by
        ' pINDX.
        wSQL &= ",tb1.H081" & pINDX.ToString("00") & " As tb1_H081"
        wSQL &= ",tb1.H088" & pINDX.ToString("00") & " As tb1_H088"
        wSQL &= ",tb1.H089" & pINDX.ToString("00") & " As tb1_H089"
        wSQL &= ",tb1.H090" & pINDX.ToString("00") & " As tb1_H090"
        wSQL &= " from 様式22HF3 As tb1 "
        wSQL &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        wSQL &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD022F302 = False

        'CSVファイルオープン
        oEncode = System.Text.Encoding.GetEncoding(932)
        oFile = New StreamWriter(pPATH, True, oEncode)
        wFLAG = True

        Try
            OUTCNT = 0
            RS = DBC.ExecuteSql2(wSQL)

            If RS.HasRows = True Then
                Do While RS.Read
                    wDATE = RS("tb1_年度")
                    Dim wNENDO As String = RS("tb1_年度")
                    Dim wPREFCD As String = RS("tb1_都道府県番号")
                    wHCD = Refer("保険者マスタ", "OLDHCD", "HCD=" & RS("tb1_保険者番号"))
                    If wHCD = "0" Then wHCD = ""
                    Dim wHCD2 As String = Val(CStr(If(wHCD <> "", wHCD, RS("tb1_保険者番号")))).ToString("000")
                    Dim wKEY_ As String = p行.ToString("00")
                    wSTR = ""
                    ' The key layout matches 基FD022F301, so lines from both functions share one
                    ' key format in the appended file.
                    wSTR &= """2F3" & wKEY_ & wDATE.ToString("yyyy").Substring(2, 2) & Val(RS("tb1_都道府県番号")).ToString("00") & wHCD2 & """"
                    ' 2022/02/07 連携仕様書_検診計画.xlsxの発行
                    '在宅・訪問診療等に関する様式（５）の内容を連携仕様に含めないため、空データ（0）で出力
                    wSTR &= "," & "0"
                    '医療機関訪問に関する項目1   (H082)医療機関訪問等で実施した項目名1の項目に対しての回答(H081)が含まれるように。
                    wSTR &= "," & Fix(RS("tb1_H081"))
                    ' Fix truncates toward zero as in 基FD022F301.
                    wSTR &= "," & Fix(RS("tb1_H088"))
                    wSTR &= "," & Fix(RS("tb1_H089"))
                    wSTR &= "," & Fix(RS("tb1_H090"))

                    oFile.WriteLine(CNM_CUT(wSTR))
                    OUTCNT += 1
                Loop
            End If

            oFile.Close()
            wFLAG = False

        Catch ex As Exception
            Throw New Exception("基FD022F302 " & ex.Message, ex)
        Finally

            If wFLAG = True Then
                oFile.Close()
            End If
            ' The same empty-file rule as 基FD022F301 protects lines appended by earlier calls.
            If OUTCNT = 0 And
                   System.IO.File.Exists(pPATH) = True AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            ' The reader is disposed on every path, including after an exception.
            If RS IsNot Nothing Then RS.Dispose()
            RS = Nothing

        End Try

        基FD022F302 = True

    End Function

End Class
