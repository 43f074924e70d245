' Exports records from the 様式24HF042 and 様式24HF043 tables as comma-separated lines appended to a
' Shift_JIS text file, one line per row matching a given year, prefecture and insurer. Each of the
' four functions builds a query whose column names end in the two-digit pINDX, reads the rows
' through DBC.ExecuteSql2, maps the insurer number through 保険者マスタ with Refer, and writes a quoted
' key followed by numeric fields through CNM_CUT. They share the class fields OUTCNT, which each
' call resets and uses as its own line count, and CHKCNT, which each call adds to, so overlapping
' calls would mix their counts. Because several calls can target the same pPATH, the file is
' opened for appending and removed only when it is left empty.
Option Explicit On
Imports Microsoft.VisualBasic.FileIO
Imports System.IO

Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Appends the H112/H115/H118 values of 様式24HF042 for one year, prefecture and insurer to
    ''' pPATH, then counts them into CHKCNT. An empty result removes the file if it holds nothing.
    ''' </summary>
    Public Function 基FD024F402(ByVal pPATH As String, ByVal pINDX As Integer, ByVal p行 As Integer,
                                ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        基FD024F402 = False

        Dim DR As System.Data.Odbc.OdbcDataReader = Nothing
        Dim SQL As String = ""
        Dim WK_OUTSTR As String = ""
        Dim 書きかけ As Boolean = False
        Dim 年度 As DateTime
        Dim 年度文字 As String
        Dim 都道府県番号 As String
        Dim 保険者番号 As String

        Dim wkHCD As String
        Dim wkHCD_V As Double

        SQL = "select "
        SQL = SQL & " tb1.年度 As tb1_年度"
        SQL = SQL & ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL = SQL & ",tb1.保険者番号 As tb1_保険者番号"

        ' The column names carry pINDX as a two-digit suffix, so pINDX = 3 selects H11203, H11503
        ' and H11803; the aliases drop the suffix so the read loop uses the same names for any
        ' pINDX.
        SQL = SQL & ",tb1.H112" & pINDX.ToString("00") & " As tb1_H112"
        SQL = SQL & ",tb1.H115" & pINDX.ToString("00") & " As tb1_H115"
        SQL = SQL & ",tb1.H118" & pINDX.ToString("00") & " As tb1_H118"

        SQL = SQL & " from 様式24HF042 As tb1 "

        ' The year is embedded as a quoted literal with any single quote doubled. The prefecture
        ' and insurer numbers pass through Val and go in unquoted, so "013" becomes 13 and text
        ' with no leading digits becomes 0.
        SQL = SQL & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" &
                 "   and   tb1.都道府県番号=" & CStr(Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)) &
                 "   and   tb1.保険者番号=" & CStr(Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ))

        SQL = SQL & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD024F402 = False

        ' Code page 932 is Shift_JIS, so the Japanese text in the output is written in that
        ' encoding.
        Dim e As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)

        ' Opened in append mode, which creates the file if it is missing and keeps lines written
        ' by earlier calls to the same path. It is opened before the Try, so the Finally below is
        ' what closes it on failure.
        Dim sw As New IO.StreamWriter(pPATH, True, e)

        書きかけ = True
        Try
            ' OUTCNT is a class field, reset here so that it counts only this call's lines; the
            ' Finally block relies on it to decide between deleting the file and adding to CHKCNT.
            OUTCNT = 0
            DR = DBC.ExecuteSql2(SQL)
            If DR.HasRows Then

                Do Until DR.Read = False

                    年度 = DR("tb1_年度")

                    年度文字 = DR("tb1_年度")
                    都道府県番号 = DR("tb1_都道府県番号")

                    '保険者マスタの照会
                    wkHCD = Refer("保険者マスタ", "OLDHCD", "HCD=" & DR("tb1_保険者番号"))
                    ' A lookup result of "0" is treated the same as no result, so the row's own
                    ' insurer number is used instead.
                    If wkHCD = "0" Then
                        wkHCD = ""
                    End If

                    ' Val turns the chosen number into a Double and "000" pads it to at least
                    ' three digits: an old code "12" gives "012", while "1234" stays "1234".
                    wkHCD_V = Val(CStr(If(wkHCD <> "", wkHCD, DR("tb1_保険者番号"))))
                    保険者番号 = wkHCD_V.ToString("000")

                    Dim wk行 As String
                    wk行 = p行.ToString("00")

                    WK_OUTSTR = ""
                    ' The key is "4F4", the two-digit p行, the last two digits of the year, the
                    ' two-digit prefecture and the three-digit insurer, all inside double quotes.
                    ' For p行 = 3, year 2021, prefecture 1 and insurer 5 this gives "4F4032101005".
                    WK_OUTSTR = WK_OUTSTR & """" + "4F4" + wk行 + 年度.ToString("yyyy").Substring(2, 2) + Val(DR("tb1_都道府県番号")).ToString("00") + 保険者番号 + """" ' Ver01

                    ' Each value column is preceded by three zero fields, so the line has the key
                    ' and twelve fields, with the data in fields 4, 8 and 12.
                    WK_OUTSTR = WK_OUTSTR & "," & 0
                    WK_OUTSTR = WK_OUTSTR & "," & 0
                    WK_OUTSTR = WK_OUTSTR & "," & 0
                    WK_OUTSTR = WK_OUTSTR & "," & DR("tb1_H112") '介護給付費等単位数＿訪問介護（総数）

                    WK_OUTSTR = WK_OUTSTR & "," & 0
                    WK_OUTSTR = WK_OUTSTR & "," & 0
                    WK_OUTSTR = WK_OUTSTR & "," & 0
                    WK_OUTSTR = WK_OUTSTR & "," & DR("tb1_H115") '訪問介護_総合事業（総数）

                    WK_OUTSTR = WK_OUTSTR & "," & 0
                    WK_OUTSTR = WK_OUTSTR & "," & 0
                    WK_OUTSTR = WK_OUTSTR & "," & 0
                    WK_OUTSTR = WK_OUTSTR & "," & DR("tb1_H118")

                    ' The line passes through CNM_CUT before it is written, and only then does
                    ' OUTCNT go up, so the count matches the lines written.
                    sw.WriteLine(CNM_CUT(WK_OUTSTR))
                    OUTCNT = OUTCNT + 1

                Loop
            End If
            ' Closing here flushes the buffered lines; clearing 書きかけ afterwards stops the Finally
            ' block from closing the writer a second time.
            sw.Close()
            書きかけ = False
        Catch ex As Exception
            ' The exception is rethrown with the method name in front of its message and the
            ' original kept as the inner exception; the Finally block still runs first.
            Throw New Exception("基FD024F402 " & ex.Message, ex)
        Finally
            If 書きかけ = True Then
                sw.Close()
            End If
            ' Runs even after an exception, so a failed call keeps whatever rows were already
            ' written and still adds them to CHKCNT. The file is deleted only when this call
            ' wrote nothing and the file is empty, so lines appended by earlier calls are kept.
            If OUTCNT = 0 AndAlso File.Exists(pPATH) AndAlso New FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            ' The reader is disposed last, after the file decision, and only if the query returned
            ' one.
            If DR IsNot Nothing Then DR.Dispose()
        End Try

        ' The result is True whenever the method returns normally; a failure reaches the caller
        ' only as the exception thrown above.
        Return True
    End Function

    ''' <summary>
    ''' Follows the same flow as 基FD024F402, including the append, the OUTCNT reset, the insurer
    ''' lookup, the key format and the clean-up, but reads H172, H175 and H178 from 様式24HF043
    ''' instead.
    ''' </summary>
    Public Function 基FD024F403(ByVal pPATH As String, ByVal pINDX As Integer, ByVal p行 As Integer,
                ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        基FD024F403 = False

        Dim DR As System.Data.Odbc.OdbcDataReader = Nothing
        Dim SQL As String = ""
        Dim WK_OUTSTR As String = ""
        Dim 書きかけ As Boolean = False
        Dim 年度 As DateTime
        Dim 年度文字 As String
        Dim 都道府県番号 As String
        Dim 保険者番号 As String

        Dim wkHCD As String
        Dim wkHCD_V As Double

        SQL = "select "
        SQL = SQL & " tb1.年度 As tb1_年度"
        SQL = SQL & ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL = SQL & ",tb1.保険者番号 As tb1_保険者番号"

        SQL = SQL & ",tb1.H172" & pINDX.ToString("00") & " As tb1_H172"
        SQL = SQL & ",tb1.H175" & pINDX.ToString("00") & " As tb1_H175"
        SQL = SQL & ",tb1.H178" & pINDX.ToString("00") & " As tb1_H178"

        ' This is the one function here that reads 様式24HF043; the other three read 様式24HF042 with
        ' the same year, prefecture and insurer filter.
        SQL = SQL & " from 様式24HF043 As tb1 "

        SQL = SQL & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" &
                 "   and   tb1.都道府県番号=" & CStr(Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)) &
                 "   and   tb1.保険者番号=" & CStr(Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ))

        SQL = SQL & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD024F403 = False

        Dim e As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)

        Dim sw As New IO.StreamWriter(pPATH, True, e)

        書きかけ = True
        Try
            OUTCNT = 0
            DR = DBC.ExecuteSql2(SQL)
            If DR.HasRows Then

                Do Until DR.Read = False

                    年度 = DR("tb1_年度")

                    年度文字 = DR("tb1_年度")
                    都道府県番号 = DR("tb1_都道府県番号")

                    '保険者マスタの照会
                    wkHCD = Refer("保険者マスタ", "OLDHCD", "HCD=" & DR("tb1_保険者番号"))
                    If wkHCD = "0" Then
                        wkHCD = ""
                    End If

                    wkHCD_V = Val(CStr(If(wkHCD <> "", wkHCD, DR("tb1_保険者番号"))))
                    保険者番号 = wkHCD_V.ToString("000")

                    Dim wk行 As String
                    wk行 = p行.ToString("00")

                    WK_OUTSTR = ""
                    WK_OUTSTR = WK_OUTSTR & """" + "4F4" + wk行 + 年度.ToString("yyyy").Substring(2, 2) + Val(DR("tb1_都道府県番号")).ToString("00") + 保険者番号 + """" ' Ver01

                    ' Same layout as in 基FD024F402: three zero fields before each of the three
                    ' values, giving the key and twelve fields.
                    WK_OUTSTR = WK_OUTSTR & "," & 0
                    WK_OUTSTR = WK_OUTSTR & "," & 0
                    WK_OUTSTR = WK_OUTSTR & "," & 0
                    WK_OUTSTR = WK_OUTSTR & "," & DR("tb1_H172") '訪問介護_総合事業（規制等に係る適用を受けたもの）

                    WK_OUTSTR = WK_OUTSTR & "," & 0
                    WK_OUTSTR = WK_OUTSTR & "," & 0
                    WK_OUTSTR = WK_OUTSTR & "," & 0
                    WK_OUTSTR = WK_OUTSTR & "," & DR("tb1_H175") '介護給額等単位数＿訪問介護（うち、給付の制限を行ったもの）

                    WK_OUTSTR = WK_OUTSTR & "," & 0
                    WK_OUTSTR = WK_OUTSTR & "," & 0
                    WK_OUTSTR = WK_OUTSTR & "," & 0
                    WK_OUTSTR = WK_OUTSTR & "," & DR("tb1_H178") '訪問介護_総合事業（うち給付の制限を行ったもの）

                    sw.WriteLine(CNM_CUT(WK_OUTSTR))
                    OUTCNT = OUTCNT + 1

                Loop
            End If
            sw.Close()
            書きかけ = False
        Catch ex As Exception
            Throw New Exception("基FD024F403 " & ex.Message, ex)
        Finally
            If 書きかけ = True Then
                sw.Close()
            End If
            ' As in 基FD024F402, the file is removed only when this call wrote no line and the file
            ' is empty; otherwise this call's count is added to CHKCNT, even after a failure
            ' part-way through.
            If OUTCNT = 0 And File.Exists(pPATH) AndAlso New FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            If DR IsNot Nothing Then DR.Dispose()
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Follows the same flow as 基FD024F402 but selects thirteen columns from 様式24HF042 and writes
    ''' them side by side instead of padding each one with zeros.
    ''' </summary>
    Public Function 基FD024F404(ByVal pPATH As String, ByVal pINDX As Integer, ByVal p行 As Integer,
            ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        基FD024F404 = False

        Dim DR As System.Data.Odbc.OdbcDataReader = Nothing
        Dim SQL As String = ""
        Dim WK_OUTSTR As String = ""
        Dim 書きかけ As Boolean = False
        Dim 年度 As DateTime
        Dim 年度文字 As String
        Dim 都道府県番号 As String
        Dim 保険者番号 As String

        Dim wkHCD As String
        Dim wkHCD_V As Double

        SQL = "select "
        SQL = SQL & " tb1.年度 As tb1_年度"
        SQL = SQL & ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL = SQL & ",tb1.保険者番号 As tb1_保険者番号"

        ' The columns are selected in the order the line is written, not in numeric order: the
        ' H221, H222 and H223 columns sit among the H131–H140 ones. Each still takes the two-digit
        ' pINDX suffix.
        SQL = SQL & ",tb1.H131" & pINDX.ToString("00") & " As tb1_H131"
        SQL = SQL & ",tb1.H221" & pINDX.ToString("00") & " As tb1_H221"
        SQL = SQL & ",tb1.H132" & pINDX.ToString("00") & " As tb1_H132"
        SQL = SQL & ",tb1.H133" & pINDX.ToString("00") & " As tb1_H133"
        SQL = SQL & ",tb1.H134" & pINDX.ToString("00") & " As tb1_H134"
        SQL = SQL & ",tb1.H222" & pINDX.ToString("00") & " As tb1_H222"
        SQL = SQL & ",tb1.H135" & pINDX.ToString("00") & " As tb1_H135"
        SQL = SQL & ",tb1.H136" & pINDX.ToString("00") & " As tb1_H136"
        SQL = SQL & ",tb1.H137" & pINDX.ToString("00") & " As tb1_H137"
        SQL = SQL & ",tb1.H223" & pINDX.ToString("00") & " As tb1_H223"
        SQL = SQL & ",tb1.H138" & pINDX.ToString("00") & " As tb1_H138"
        SQL = SQL & ",tb1.H139" & pINDX.ToString("00") & " As tb1_H139"
        SQL = SQL & ",tb1.H140" & pINDX.ToString("00") & " As tb1_H140"

        SQL = SQL & " from 様式24HF042 As tb1 "

        SQL = SQL & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" &
                 "   and   tb1.都道府県番号=" & CStr(Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)) &
                 "   and   tb1.保険者番号=" & CStr(Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ))

        SQL = SQL & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD024F404 = False

        Dim e As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)

        Dim sw As New IO.StreamWriter(pPATH, True, e)

        書きかけ = True
        Try
            OUTCNT = 0
            DR = DBC.ExecuteSql2(SQL)
            If DR.HasRows Then

                Do Until DR.Read = False

                    年度 = DR("tb1_年度")

                    年度文字 = DR("tb1_年度")
                    都道府県番号 = DR("tb1_都道府県番号")

                    '保険者マスタの照会
                    wkHCD = Refer("保険者マスタ", "OLDHCD", "HCD=" & DR("tb1_保険者番号"))
                    If wkHCD = "0" Then
                        wkHCD = ""
                    End If

                    wkHCD_V = Val(CStr(If(wkHCD <> "", wkHCD, DR("tb1_保険者番号"))))
                    保険者番号 = wkHCD_V.ToString("000")

                    Dim wk行 As String
                    wk行 = p行.ToString("00")

                    WK_OUTSTR = ""
                    WK_OUTSTR = WK_OUTSTR & """" + "4F4" + wk行 + 年度.ToString("yyyy").Substring(2, 2) + Val(DR("tb1_都道府県番号")).ToString("00") + 保険者番号 + """" ' Ver01

                    ' One leading zero field, then the thirteen values in query order, gives the
                    ' key and fourteen fields, unlike the twelve-field layout of the other three
                    ' functions.
                    WK_OUTSTR = WK_OUTSTR & "," & 0
                    WK_OUTSTR = WK_OUTSTR & "," & DR("tb1_H131") '夜間対応型（オペレーター）

                    WK_OUTSTR = WK_OUTSTR & "," & DR("tb1_H221") '看護・介護職員
                    WK_OUTSTR = WK_OUTSTR & "," & DR("tb1_H132") '計画作成

                    WK_OUTSTR = WK_OUTSTR & "," & DR("tb1_H133") '地域密着型特定施設入居者生活介護（介護予防含む）（介護職員等）
                    WK_OUTSTR = WK_OUTSTR & "," & DR("tb1_H134") '地域密着型特定施設入居者生活介護（介護予防含む）（看護職員）
                    WK_OUTSTR = WK_OUTSTR & "," & DR("tb1_H222") '機能訓練指導員

                    WK_OUTSTR = WK_OUTSTR & "," & DR("tb1_H135") '地域密着型介護老人福祉施設入所者生活介護(生活相談員)
                    WK_OUTSTR = WK_OUTSTR & "," & DR("tb1_H136") '地域密着型介護老人福祉施設入所者生活介護（看護・介護職員）
                    WK_OUTSTR = WK_OUTSTR & "," & DR("tb1_H137") '地域密着型介護老人福祉施設入所者生活介護（うち、介護職員）
                    WK_OUTSTR = WK_OUTSTR & "," & DR("tb1_H223") '生活相談員

                    WK_OUTSTR = WK_OUTSTR & "," & DR("tb1_H138") '認知症対応型共同生活介護（予防含む）（うち、生活相談員）
                    WK_OUTSTR = WK_OUTSTR & "," & DR("tb1_H139") '認知症対応型共同生活介護（予防含む）（計画作成担当者）
                    WK_OUTSTR = WK_OUTSTR & "," & DR("tb1_H140") '計画作成担当者を配置している認知症対応型共同生活介護（予防含む）の事業所数

                    sw.WriteLine(CNM_CUT(WK_OUTSTR))
                    OUTCNT = OUTCNT + 1

                Loop
            End If
            sw.Close()
            書きかけ = False
        Catch ex As Exception
            Throw New Exception("基FD024F404 " & ex.Message, ex)
        Finally
            If 書きかけ = True Then
                sw.Close()
            End If
            ' Same delete-or-count decision as in the other functions: an empty file that this
            ' call did not write to is removed, otherwise OUTCNT is added to CHKCNT.
            If OUTCNT = 0 And File.Exists(pPATH) AndAlso New FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            If DR IsNot Nothing Then DR.Dispose()
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Follows the same flow as 基FD024F402 but reads H152, H155 and H158 from 様式24HF042.
    ''' </summary>
    Public Function 基FD024F405(ByVal pPATH As String, ByVal pINDX As Integer, ByVal p行 As Integer,
            ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        基FD024F405 = False

        Dim DR As System.Data.Odbc.OdbcDataReader = Nothing
        Dim SQL As String = ""
        Dim WK_OUTSTR As String = ""
        Dim 書きかけ As Boolean = False
        Dim 年度 As DateTime
        Dim 年度文字 As String
        Dim 都道府県番号 As String
        Dim 保険者番号 As String

        Dim wkHCD As String
        Dim wkHCD_V As Double

        SQL = "select "
        SQL = SQL & " tb1.年度 As tb1_年度"
        SQL = SQL & ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL = SQL & ",tb1.保険者番号 As tb1_保険者番号"

        ' With pINDX = 12 these become H15212, H15512 and H15812, aliased back to the unsuffixed
        ' names.
        SQL = SQL & ",tb1.H152" & pINDX.ToString("00") & " As tb1_H152"
        SQL = SQL & ",tb1.H155" & pINDX.ToString("00") & " As tb1_H155"
        SQL = SQL & ",tb1.H158" & pINDX.ToString("00") & " As tb1_H158"

        SQL = SQL & " from 様式24HF042 As tb1 "

        SQL = SQL & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" &
                 "   and   tb1.都道府県番号=" & CStr(Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)) &
                 "   and   tb1.保険者番号=" & CStr(Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ))

        SQL = SQL & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD024F405 = False

        Dim e As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)

        Dim sw As New IO.StreamWriter(pPATH, True, e)

        書きかけ = True
        Try
            OUTCNT = 0
            DR = DBC.ExecuteSql2(SQL)
            If DR.HasRows Then

                Do Until DR.Read = False

                    年度 = DR("tb1_年度")

                    年度文字 = DR("tb1_年度")
                    都道府県番号 = DR("tb1_都道府県番号")

                    '保険者マスタの照会
                    wkHCD = Refer("保険者マスタ", "OLDHCD", "HCD=" & DR("tb1_保険者番号"))
                    If wkHCD = "0" Then
                        wkHCD = ""
                    End If

                    wkHCD_V = Val(CStr(If(wkHCD <> "", wkHCD, DR("tb1_保険者番号"))))
                    保険者番号 = wkHCD_V.ToString("000")

                    Dim wk行 As String
                    wk行 = p行.ToString("00")

                    WK_OUTSTR = ""
                    WK_OUTSTR = WK_OUTSTR & """" + "4F4" + wk行 + 年度.ToString("yyyy").Substring(2, 2) + Val(DR("tb1_都道府県番号")).ToString("00") + 保険者番号 + """" ' Ver01

                    ' Same layout as in 基FD024F402: three zero fields before each value, with the
                    ' data in fields 4, 8 and 12 after the key.
                    WK_OUTSTR = WK_OUTSTR & "," & 0
                    WK_OUTSTR = WK_OUTSTR & "," & 0
                    WK_OUTSTR = WK_OUTSTR & "," & 0
                    WK_OUTSTR = WK_OUTSTR & "," & DR("tb1_H152") '地域密着型通所介護（看護職員）

                    WK_OUTSTR = WK_OUTSTR & "," & 0
                    WK_OUTSTR = WK_OUTSTR & "," & 0
                    WK_OUTSTR = WK_OUTSTR & "," & 0
                    WK_OUTSTR = WK_OUTSTR & "," & DR("tb1_H155") '療養通所介護（看護職員）

                    WK_OUTSTR = WK_OUTSTR & "," & 0
                    WK_OUTSTR = WK_OUTSTR & "," & 0
                    WK_OUTSTR = WK_OUTSTR & "," & 0
                    WK_OUTSTR = WK_OUTSTR & "," & DR("tb1_H158") '療養通所介護（機能訓練指導員）

                    sw.WriteLine(CNM_CUT(WK_OUTSTR))
                    OUTCNT = OUTCNT + 1

                Loop
            End If
            sw.Close()
            書きかけ = False
        Catch ex As Exception
            Throw New Exception("基FD024F405 " & ex.Message, ex)
        Finally
            If 書きかけ = True Then
                sw.Close()
            End If
            ' As in the other functions, a call that wrote nothing deletes the file only if it is
            ' empty, so lines appended by earlier calls stay.
            If OUTCNT = 0 And File.Exists(pPATH) AndAlso New FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            If DR IsNot Nothing Then DR.Dispose()
        End Try

        Return True
    End Function

End Class
