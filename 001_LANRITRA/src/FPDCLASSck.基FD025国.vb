' Writes a comma-separated text file with one line per insurer, for one year and prefecture, from
' 様式24H rows whose insurer has 集計SEL01=1 in 県集計保険者. The query is built as a string and run through
' DBC.ExecuteSql2. Each row read becomes one line, with its insurer code swapped for an old code
' from 保険者マスタ when one is recorded. OUTCNT is reset at the start and counts this call's lines,
' while CHKCNT collects the counts of successful calls that wrote lines. A file that ends with no
' lines, or whose run threw, is deleted before the exception or result reaches the caller.
Option Strict Off
Option Explicit On
Imports System.IO
Imports System.Web
Imports System.Security.Cryptography
Imports System.Text
Imports System.Data.Odbc
Imports CLASSLIB
Partial Public Class FPDCLASSck
    '******************************************************************************
    '機能: 国保連提出データ作成 基本情報（ＦＤ０２５（保険者))
    '
    '返り: True=成功 , False=失敗
    '
    '引数: ByVal pPATH             AS String     '//出力ファイル
    '      ByVal pﾈﾝﾄﾞ             AS String     '//処理年度
    '      ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ     AS String     '//都道府県番号
    '**
    Public Function 基FD025国(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean
        基FD025国 = False

        Dim HDR As OdbcDataReader = Nothing
        Dim SQLSTR As String = ""
        Dim Line As String = ""
        ' Stays True while the writer is open and unclosed, so Finally knows whether it still has
        ' to close the file after an exception.
        Dim outFLAG As Boolean = False
        ' The column list is in the same order as the fields written per row below, so a column
        ' added here also needs its own field in the line, in the same position, to keep the
        ' output layout.
        SQLSTR = "select "
        SQLSTR &= " tb1.年度 As tb1_年度"
        SQLSTR &= ",tb1.都道府県番号 As tb1_都道府県番号"
        SQLSTR &= ",tb1.保険者番号 As tb1_保険者番号"
        SQLSTR &= ",tb1.H017 As tb1_H017"
        SQLSTR &= ",tb1.H018 As tb1_H018"
        SQLSTR &= ",tb1.H019 As tb1_H019"
        SQLSTR &= ",tb1.H014 As tb1_H014"
        SQLSTR &= ",tb1.H015 As tb1_H015"
        SQLSTR &= ",tb1.H016 As tb1_H016"
        SQLSTR &= ",tb1.H024 As tb1_H024"
        SQLSTR &= ",tb1.H025 As tb1_H025"
        SQLSTR &= ",tb1.H026 As tb1_H026"
        SQLSTR &= ",tb1.H174 As tb1_H174"
        SQLSTR &= ",tb1.H175 As tb1_H175"
        SQLSTR &= ",tb1.H176 As tb1_H176"
        SQLSTR &= ",tb1.H114 As tb1_H114"
        SQLSTR &= ",tb1.H115 As tb1_H115"
        SQLSTR &= ",tb1.H116 As tb1_H116"
        SQLSTR &= ",tb1.H124 As tb1_H124"
        SQLSTR &= ",tb1.H125 As tb1_H125"
        SQLSTR &= ",tb1.H126 As tb1_H126"
        SQLSTR &= ",tb1.H184 As tb1_H184"
        SQLSTR &= ",tb1.H185 As tb1_H185"
        SQLSTR &= ",tb1.H186 As tb1_H186"
        SQLSTR &= ",tb1.H034 As tb1_H034"
        SQLSTR &= ",tb1.H036 As tb1_H036"
        SQLSTR &= ",tb1.H087 As tb1_H087"
        SQLSTR &= ",tb1.H088 As tb1_H088"
        SQLSTR &= ",tb1.H089 As tb1_H089"
        SQLSTR &= ",tb1.H084 As tb1_H084"
        SQLSTR &= ",tb1.H085 As tb1_H085"
        SQLSTR &= ",tb1.H086 As tb1_H086"
        SQLSTR &= ",tb1.H094 As tb1_H094"
        SQLSTR &= ",tb1.H095 As tb1_H095"
        SQLSTR &= ",tb1.H096 As tb1_H096"
        SQLSTR &= ",tb1.H194 As tb1_H194"
        SQLSTR &= ",tb1.H195 As tb1_H195"
        SQLSTR &= ",tb1.H196 As tb1_H196"
        SQLSTR &= ",tb1.H134 As tb1_H134"
        SQLSTR &= ",tb1.H135 As tb1_H135"
        SQLSTR &= ",tb1.H136 As tb1_H136"
        SQLSTR &= ",tb1.H144 As tb1_H144"
        SQLSTR &= ",tb1.H145 As tb1_H145"
        SQLSTR &= ",tb1.H146 As tb1_H146"
        SQLSTR &= ",tb1.H204 As tb1_H204"
        SQLSTR &= ",tb1.H205 As tb1_H205"
        SQLSTR &= ",tb1.H206 As tb1_H206"
        SQLSTR &= ",tb1.H104 As tb1_H104"
        SQLSTR &= ",tb1.H106 As tb1_H106"
        SQLSTR &= ",tb1.H047 As tb1_H047"
        SQLSTR &= ",tb1.H048 As tb1_H048"
        SQLSTR &= ",tb1.H049 As tb1_H049"
        SQLSTR &= ",tb1.H044 As tb1_H044"
        SQLSTR &= ",tb1.H045 As tb1_H045"
        SQLSTR &= ",tb1.H046 As tb1_H046"
        SQLSTR &= ",tb1.H054 As tb1_H054"
        SQLSTR &= ",tb1.H055 As tb1_H055"
        SQLSTR &= ",tb1.H056 As tb1_H056"
        SQLSTR &= ",tb1.H214 As tb1_H214"
        SQLSTR &= ",tb1.H215 As tb1_H215"
        SQLSTR &= ",tb1.H216 As tb1_H216"
        SQLSTR &= ",tb1.H154 As tb1_H154"
        SQLSTR &= ",tb1.H155 As tb1_H155"
        SQLSTR &= ",tb1.H156 As tb1_H156"
        SQLSTR &= ",tb1.H164 As tb1_H164"
        SQLSTR &= ",tb1.H165 As tb1_H165"
        SQLSTR &= ",tb1.H166 As tb1_H166"
        SQLSTR &= ",tb1.H224 As tb1_H224"
        SQLSTR &= ",tb1.H225 As tb1_H225"
        SQLSTR &= ",tb1.H226 As tb1_H226"
        SQLSTR &= ",tb1.H064 As tb1_H064"
        SQLSTR &= ",tb1.H066 As tb1_H066"
        SQLSTR &= ",tb1.H237 As tb1_H237"
        SQLSTR &= ",tb1.H238 As tb1_H238"
        SQLSTR &= ",tb1.H239 As tb1_H239"
        SQLSTR &= ",tb1.H234 As tb1_H234"
        SQLSTR &= ",tb1.H235 As tb1_H235"
        SQLSTR &= ",tb1.H236 As tb1_H236"
        SQLSTR &= ",tb1.H244 As tb1_H244"
        SQLSTR &= ",tb1.H245 As tb1_H245"
        SQLSTR &= ",tb1.H246 As tb1_H246"
        SQLSTR &= ",tb1.H254 As tb1_H254"
        SQLSTR &= ",tb1.H255 As tb1_H255"
        SQLSTR &= ",tb1.H256 As tb1_H256"
        SQLSTR &= ",tb1.H264 As tb1_H264"
        SQLSTR &= ",tb1.H265 As tb1_H265"
        SQLSTR &= ",tb1.H266 As tb1_H266"
        SQLSTR &= ",tb1.H274 As tb1_H274"
        SQLSTR &= ",tb1.H275 As tb1_H275"
        SQLSTR &= ",tb1.H276 As tb1_H276"
        SQLSTR &= ",tb1.H284 As tb1_H284"
        SQLSTR &= ",tb1.H285 As tb1_H285"
        SQLSTR &= ",tb1.H286 As tb1_H286"
        SQLSTR &= ",tb1.H294 As tb1_H294"
        SQLSTR &= ",tb1.H296 As tb1_H296"
        SQLSTR &= ",tb1.H071 As tb1_H071"
        SQLSTR &= ",tb1.H072 As tb1_H072"
        SQLSTR &= ",tb1.H073 As tb1_H073"
        SQLSTR &= ",tb1.H074 As tb1_H074"
        SQLSTR &= ",tb1.H171 As tb1_H171"
        SQLSTR &= ",tb1.H172 As tb1_H172"
        SQLSTR &= ",tb1.H173 As tb1_H173"
        ' The input flag is selected last and is also written as the last field of each line.
        SQLSTR &= ",tb1.入力フラグ As tb1_入力フラグ"
        SQLSTR &= " from 様式24H As tb1 "
        ' The join keeps only 様式24H rows whose year and insurer number have a matching 県集計保険者 row
        ' (NENDO, HCD). Only insurers selected there with 集計SEL01=1 get a line.
        SQLSTR &= " inner join 県集計保険者 As tb2 On tb1.年度 = tb2.NENDO And tb1.保険者番号 = tb2.HCD"
        ' The year is embedded as a quoted literal with single quotes doubled. The prefecture goes
        ' in unquoted through Val, so non-numeric input becomes 0. Insurer number 0 is excluded.
        SQLSTR &= "  where " _
                & " DIV='K'" _
                & "  " _
                & " and" _
                & "  " & " tb2.集計SEL01=1" _
                & "  " _
                & " and" _
                & "  " & " tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" _
                & "  " _
                & " and" _
                & "  " & " tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "" _
                & "  " _
                & " and" _
                & "  " & " tb1.保険者番号<>0 "

        ' The output lines follow this order. Sorting uses the stored insurer number, not the old
        ' code that may be written in its place.
        SQLSTR &= " ORDER BY tb1.年度 ASC , tb1.都道府県番号 ASC , tb1.保険者番号 ASC "

        ' Code page 932 is the Japanese Shift_JIS encoding, so text fields are written in that
        ' encoding.
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        ' False means overwrite, so any earlier file at pPATH is replaced even if this call ends
        ' up writing nothing.
        Dim sw As New StreamWriter(pPATH, False, enc)
        outFLAG = True


        Try
            ' OUTCNT is shared class state. It is reset per call so that the delete-or-count
            ' decision in Finally reflects only this file.
            OUTCNT = 0

            HDR = DBC.ExecuteSql2(SQLSTR)

            ' With no rows, nothing is written and OUTCNT stays 0, so Finally deletes the empty
            ' file just created.
            If HDR.HasRows Then
                Do Until HDR.Read = False
                    ' The year string is implicitly converted to a Date here (Option Strict Off).
                    ' Only its two-digit year is used, below.
                    Dim nen As Date = pﾈﾝﾄﾞ
                    ' Looks up the old insurer code for this insurer in 保険者マスタ. A result of "0" is
                    ' treated the same as no old code.
                    Dim 旧 As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & HDR("tb1_保険者番号"))
                    If 旧 = "0" Then 旧 = ""
                    ' Falls back to the stored insurer number when there is no old code.
                    Dim 保険者番号 As String = If(旧 <> "", 旧, HDR("tb1_保険者番号"))

                    ' The line is rebuilt from empty for each row, so fields from the previous row
                    ' never carry over.
                    Line = ""

                    ' Two-digit year, zero-padded. For example, a year in 2023 gives "23", and
                    ' 2005 gives "05".
                    Line &= Val(nen.ToString("yy")).ToString("00")
                    Line &= "," & Val(HDR("tb1_都道府県番号")).ToString("00")
                    ' The insurer code is padded to at least three digits. 7 becomes "007", while
                    ' 1234 stays "1234" because the format does not truncate.
                    Line &= "," & Val(保険者番号).ToString("000")

                    ' Fields wrapped in Val are written as numbers, so text that does not start
                    ' with a number becomes 0. Fields without Val, such as H015 and the other ...5
                    ' columns, are written exactly as stored.
                    Line &= "," & Val(HDR("tb1_H017"))
                    Line &= "," & Val(HDR("tb1_H018"))
                    Line &= "," & Val(HDR("tb1_H019"))
                    Line &= "," & Val(HDR("tb1_H014"))
                    Line &= "," & HDR("tb1_H015")
                    Line &= "," & Val(HDR("tb1_H016"))
                    Line &= "," & Val(HDR("tb1_H024"))
                    Line &= "," & HDR("tb1_H025")
                    Line &= "," & Val(HDR("tb1_H026"))
                    Line &= "," & Val(HDR("tb1_H174"))
                    Line &= "," & HDR("tb1_H175")
                    Line &= "," & Val(HDR("tb1_H176"))
                    Line &= "," & Val(HDR("tb1_H114"))
                    Line &= "," & HDR("tb1_H115")
                    Line &= "," & Val(HDR("tb1_H116"))
                    Line &= "," & Val(HDR("tb1_H124"))
                    Line &= "," & HDR("tb1_H125")
                    Line &= "," & Val(HDR("tb1_H126"))
                    Line &= "," & Val(HDR("tb1_H184"))
                    Line &= "," & HDR("tb1_H185")
                    Line &= "," & Val(HDR("tb1_H186"))
                    Line &= "," & Val(HDR("tb1_H034"))
                    Line &= "," & Val(HDR("tb1_H036"))
                    Line &= "," & Val(HDR("tb1_H087"))
                    Line &= "," & Val(HDR("tb1_H088"))
                    Line &= "," & Val(HDR("tb1_H089"))
                    Line &= "," & Val(HDR("tb1_H084"))
                    Line &= "," & HDR("tb1_H085")
                    Line &= "," & Val(HDR("tb1_H086"))
                    Line &= "," & Val(HDR("tb1_H094"))
                    Line &= "," & HDR("tb1_H095")
                    Line &= "," & Val(HDR("tb1_H096"))
                    Line &= "," & Val(HDR("tb1_H194"))
                    Line &= "," & HDR("tb1_H195")
                    Line &= "," & Val(HDR("tb1_H196"))
                    Line &= "," & Val(HDR("tb1_H134"))
                    Line &= "," & HDR("tb1_H135")
                    Line &= "," & Val(HDR("tb1_H136"))
                    Line &= "," & Val(HDR("tb1_H144"))
                    Line &= "," & HDR("tb1_H145")
                    Line &= "," & Val(HDR("tb1_H146"))
                    Line &= "," & Val(HDR("tb1_H204"))
                    Line &= "," & HDR("tb1_H205")
                    Line &= "," & Val(HDR("tb1_H206"))
                    ' From here on, the pattern of numeric and as-stored fields continues through
                    ' the same groups as the select list.
                    Line &= "," & Val(HDR("tb1_H104"))
                    Line &= "," & Val(HDR("tb1_H106"))
                    Line &= "," & Val(HDR("tb1_H047"))
                    Line &= "," & Val(HDR("tb1_H048"))
                    Line &= "," & Val(HDR("tb1_H049"))
                    Line &= "," & Val(HDR("tb1_H044"))
                    Line &= "," & HDR("tb1_H045")
                    Line &= "," & Val(HDR("tb1_H046"))
                    Line &= "," & Val(HDR("tb1_H054"))
                    Line &= "," & HDR("tb1_H055")
                    Line &= "," & Val(HDR("tb1_H056"))
                    Line &= "," & Val(HDR("tb1_H214"))
                    Line &= "," & HDR("tb1_H215")
                    Line &= "," & Val(HDR("tb1_H216"))
                    Line &= "," & Val(HDR("tb1_H154"))
                    Line &= "," & HDR("tb1_H155")
                    Line &= "," & Val(HDR("tb1_H156"))
                    Line &= "," & Val(HDR("tb1_H164"))
                    Line &= "," & HDR("tb1_H165")
                    Line &= "," & Val(HDR("tb1_H166"))
                    Line &= "," & Val(HDR("tb1_H224"))
                    Line &= "," & HDR("tb1_H225")
                    Line &= "," & Val(HDR("tb1_H226"))
                    Line &= "," & Val(HDR("tb1_H064"))
                    Line &= "," & Val(HDR("tb1_H066"))
                    Line &= "," & Val(HDR("tb1_H237"))
                    Line &= "," & Val(HDR("tb1_H238"))
                    Line &= "," & Val(HDR("tb1_H239"))
                    Line &= "," & Val(HDR("tb1_H234"))
                    Line &= "," & HDR("tb1_H235")
                    Line &= "," & Val(HDR("tb1_H236"))
                    Line &= "," & Val(HDR("tb1_H244"))
                    Line &= "," & HDR("tb1_H245")
                    Line &= "," & Val(HDR("tb1_H246"))
                    Line &= "," & Val(HDR("tb1_H254"))
                    Line &= "," & HDR("tb1_H255")
                    Line &= "," & Val(HDR("tb1_H256"))
                    Line &= "," & Val(HDR("tb1_H264"))
                    Line &= "," & HDR("tb1_H265")
                    Line &= "," & Val(HDR("tb1_H266"))
                    Line &= "," & Val(HDR("tb1_H274"))
                    Line &= "," & HDR("tb1_H275")
                    Line &= "," & Val(HDR("tb1_H276"))
                    Line &= "," & Val(HDR("tb1_H284"))
                    Line &= "," & HDR("tb1_H285")
                    Line &= "," & Val(HDR("tb1_H286"))
                    Line &= "," & Val(HDR("tb1_H294"))
                    Line &= "," & Val(HDR("tb1_H296"))
                    Line &= "," & Val(HDR("tb1_H071"))
                    Line &= "," & Val(HDR("tb1_H072"))
                    Line &= "," & Val(HDR("tb1_H073"))
                    Line &= "," & Val(HDR("tb1_H074"))
                    Line &= "," & Val(HDR("tb1_H171"))
                    Line &= "," & Val(HDR("tb1_H172"))
                    Line &= "," & Val(HDR("tb1_H173"))

                    Line &= "," & Val(HDR("tb1_入力フラグ"))


                    ' The finished line goes through CNM_CUT before it is written, and OUTCNT is
                    ' increased only after the write succeeds.
                    sw.WriteLine(CNM_CUT(Line))

                    OUTCNT += 1
                Loop
            End If
            ' The writer is closed, and outFLAG cleared, before returning True, so Finally does
            ' not close it a second time.
            sw.Close()
            outFLAG = False
            ' Finally still runs after this return. A failure leaves through the rethrow in Catch,
            ' so the caller gets an exception instead of False.
            Return True
        Catch ex As Exception
            ' The method name is added to the message and the original exception is kept as the
            ' inner one. OUTCNT is set to 0, so Finally deletes the partial file.
            OUTCNT = 0
            ' Rethrowing here skips the normal close, so the writer is closed in Finally, where
            ' outFLAG is still True.
            Throw New Exception("基FD025国 " & ex.Message, ex)
        Finally
            ' outFLAG is still True only if an exception happened between opening the file and the
            ' normal close.
            If outFLAG = True Then
                sw.Close()
            End If
            ' If no line was written, or the call failed, the file is deleted. Otherwise this
            ' call's count is added to CHKCNT.
            If OUTCNT = 0 And File.Exists(pPATH) = True Then
                ' Deleting the file here means the caller finds no file at pPATH when there were
                ' no rows or the run threw.
                File.Delete(pPATH)
            Else
                ' Only runs when lines were written and no exception was thrown. For example, two
                ' calls writing 12 and 30 lines add 42 to CHKCNT.
                CHKCNT += OUTCNT
            End If
            ' The reader is disposed last, after the file has been handled. The Nothing check
            ' covers a query that failed before a reader was returned.
            If HDR IsNot Nothing Then
                HDR.Dispose()
            End If
        End Try


    End Function


End Class
