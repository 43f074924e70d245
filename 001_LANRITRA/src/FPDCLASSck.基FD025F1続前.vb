' Builds the FD025 file for one year and prefecture in two steps. 基FD025F1続前 walks the CONTL table
' and inserts a blank row into 様式24HF1N for each qualifying insurer of the prefecture that has no
' row yet. 基FD025F1続国 reads 様式24HF1N joined with 県集計保険者 and writes one comma-separated Shift-JIS
' line per insurer to pPATH. Both methods use the shared DBC connection. The export also updates
' the shared OUTCNT and CHKCNT counters. When the insert runs first, insurers with no figures
' still get a row, and the export picks it up if 県集計保険者 selects them.
Option Strict Off
Option Explicit On

Imports System.Data.Odbc
Imports VALDAVEX.FAIWS
Imports System.IO

Partial Public Class FPDCLASSck

        '★FD025F1続前
    '-------------------------------------------------------------------------------
    '　処理概要：管内市区町村別１号保険者数・要介護（要支援）認定者数(FD025)のファイル
    '　()
    '-------------------------------------------------------------------------------
    Public Function 基FD025F1続前(ByVal gﾈﾝﾄﾞ As String, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean
        ' RTN becomes True only after the whole loop finishes, and any failure is rethrown, so
        ' callers get either True or an exception, never False.
        Dim RTN As Boolean = False
        Try
            Dim tmpSQL As String = ""
            ' CONTL is indexed as (field, entry), and the loop walks the second dimension; it
            ' stops at the first entry whose field 0 is empty, so entries after a blank one are
            ' never examined.
            For i As Integer = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, i) = "" Then Exit For

                ' AndAlso short-circuits, so Exist and Decimal.Parse run only for rows of this
                ' prefecture. Exist(2, ...) is True when no row exists yet. The prefecture test pads to
                ' two digits, e.g. "7" becomes "07" and non-numeric input becomes "00". CONTL(106,
                ' i) = 1 converts the cell to a number under Option Strict Off, so text that is
                ' not a number throws.
                If CONTL(2, i) = Val(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString("00") AndAlso Exist(2, Decimal.Parse(CONTL(3, i)), "様式24HF1N", "保険者番号", "年度 = '" & Replace(gﾈﾝﾄﾞ, "'", "''") & "' AND 都道府県番号 = " & CONTL(2, i)) = True And CONTL(106, i) = 1 And CONTL(38, i) = 1 Then
                    'CONTL(106, i) = 1　：　都道府県が成立している
                    'CONTL(38, i) = 1　：　団体コードがある（独立保険者である）
                    tmpSQL = ""
                    ' The column list has 年度, 都道府県番号, 保険者番号 and then 32 data columns
                    ' (A01001–A01009, A01301–A01309, A01601–A01609, A01901–A01904, 省令8条); the
                    ' VALUES part below must keep exactly the same count and order.
                    tmpSQL &= "Insert Into 様式24HF1N"
                    tmpSQL &= "  ("
                    tmpSQL &= "年度"
                    tmpSQL &= ",都道府県番号"
                    tmpSQL &= ",保険者番号"
                    tmpSQL &= ",A01001"
                    tmpSQL &= ",A01002"
                    tmpSQL &= ",A01003"
                    tmpSQL &= ",A01004"
                    tmpSQL &= ",A01005"
                    tmpSQL &= ",A01006"
                    tmpSQL &= ",A01007"
                    tmpSQL &= ",A01008"
                    tmpSQL &= ",A01009"
                    tmpSQL &= ",A01301"
                    tmpSQL &= ",A01302"
                    tmpSQL &= ",A01303"
                    tmpSQL &= ",A01304"
                    tmpSQL &= ",A01305"
                    tmpSQL &= ",A01306"
                    tmpSQL &= ",A01307"
                    tmpSQL &= ",A01308"
                    tmpSQL &= ",A01309"
                    tmpSQL &= ",A01601"
                    tmpSQL &= ",A01602"
                    tmpSQL &= ",A01603"
                    tmpSQL &= ",A01604"
                    tmpSQL &= ",A01605"
                    tmpSQL &= ",A01606"
                    tmpSQL &= ",A01607"
                    tmpSQL &= ",A01608"
                    tmpSQL &= ",A01609"
                    tmpSQL &= ",A01901"
                    tmpSQL &= ",A01902"
                    tmpSQL &= ",A01903"
                    tmpSQL &= ",A01904"
                    tmpSQL &= ",省令8条"
                    tmpSQL &= ") Values  ("
                    ' A blank or whitespace-only year is stored as SQL null; otherwise it is
                    ' quoted with embedded single quotes doubled, e.g. R1's becomes 'R1''s'.
                    tmpSQL &= If(gﾈﾝﾄﾞ.Trim = "", "null", "'" & Replace(gﾈﾝﾄﾞ, "'", "''") & "'")
                    ' CONTL(2, i) and CONTL(3, i) are appended without quotes, so the database
                    ' reads them as numeric literals; "07" from the prefecture test is stored as
                    ' 7.
                    tmpSQL &= "," & CONTL(2, i) 'gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                    tmpSQL &= "," & CONTL(3, i) '都道府県番号と同じにしておく
                    ' Every one of the 32 data columns starts as an empty string, not null, so the
                    ' export's non-empty checks leave these fields unquoted and empty.
                    tmpSQL &= ",''"
                    tmpSQL &= ",''"
                    tmpSQL &= ",''"
                    tmpSQL &= ",''"
                    tmpSQL &= ",''"
                    tmpSQL &= ",''"
                    tmpSQL &= ",''"
                    tmpSQL &= ",''"
                    tmpSQL &= ",''"
                    tmpSQL &= ",''"
                    tmpSQL &= ",''"
                    tmpSQL &= ",''"
                    tmpSQL &= ",''"
                    tmpSQL &= ",''"
                    tmpSQL &= ",''"
                    tmpSQL &= ",''"
                    tmpSQL &= ",''"
                    tmpSQL &= ",''"
                    tmpSQL &= ",''"
                    tmpSQL &= ",''"
                    tmpSQL &= ",''"
                    tmpSQL &= ",''"
                    tmpSQL &= ",''"
                    tmpSQL &= ",''"
                    tmpSQL &= ",''"
                    tmpSQL &= ",''"
                    tmpSQL &= ",''"
                    tmpSQL &= ",''"
                    tmpSQL &= ",''"
                    tmpSQL &= ",''"
                    tmpSQL &= ",''"
                    tmpSQL &= ",''"
                    tmpSQL &= ")"
                    ' Each row is executed on its own, and rows inserted before a failing one are
                    ' not undone by this method.
                    Call DBC.ExecuteSql5(tmpSQL)
                End If
            Next
            RTN = True
        Catch ex As Exception
            ' The method name is prefixed to the message and the original exception is kept as the
            ' inner exception.
            Throw New Exception("基FD025F1続前 " & ex.Message, ex)
        End Try
        Return RTN
    End Function

    '-------------------------------------------------------------------------------
    '　処理概要：管内市区町村別１号保険者数・要介護（要支援）認定者数(FD025)のファイル
    '　()
    '-------------------------------------------------------------------------------
    Public Function 基FD025F1続国(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim RTN As Boolean = False
        Dim RS As OdbcDataReader = Nothing
        Dim tmpSQL As String = ""
        Dim tmpWS As String = ""
        ' OpenFg records whether the writer still needs closing, so the Finally block closes it
        ' only if the normal path did not.
        Dim OpenFg As Boolean = False
        '県集計保険者
        tmpSQL = "select "
        ' Columns come in four groups with suffixes 01 to 04; each group has four text columns
        ' (A010xx, A016xx, A013xx, A019xx), each followed by its two counts (A031/A032, A037/A038,
        ' A034/A035, A039/A040). Eight extra counts end the list; the line built below follows
        ' this same order.
        tmpSQL &= " tb1.年度 As tb1_年度"
        tmpSQL &= ",tb1.都道府県番号 As tb1_都道府県番号"
        tmpSQL &= ",tb1.保険者番号 As tb1_保険者番号"
        tmpSQL &= ",tb1.A01001 As tb1_A01001"
        tmpSQL &= ",tb1.A03101 As tb1_A03101"
        tmpSQL &= ",tb1.A03201 As tb1_A03201"
        tmpSQL &= ",tb1.A01601 As tb1_A01601"
        tmpSQL &= ",tb1.A03701 As tb1_A03701"
        tmpSQL &= ",tb1.A03801 As tb1_A03801"
        tmpSQL &= ",tb1.A01301 As tb1_A01301"
        tmpSQL &= ",tb1.A03401 As tb1_A03401"
        tmpSQL &= ",tb1.A03501 As tb1_A03501"
        tmpSQL &= ",tb1.A01901 As tb1_A01901"
        tmpSQL &= ",tb1.A03901 As tb1_A03901"
        tmpSQL &= ",tb1.A04001 As tb1_A04001"
        tmpSQL &= ",tb1.A01002 As tb1_A01002"
        tmpSQL &= ",tb1.A03102 As tb1_A03102"
        tmpSQL &= ",tb1.A03202 As tb1_A03202"
        tmpSQL &= ",tb1.A01602 As tb1_A01602"
        tmpSQL &= ",tb1.A03702 As tb1_A03702"
        tmpSQL &= ",tb1.A03802 As tb1_A03802"
        tmpSQL &= ",tb1.A01302 As tb1_A01302"
        tmpSQL &= ",tb1.A03402 As tb1_A03402"
        tmpSQL &= ",tb1.A03502 As tb1_A03502"
        tmpSQL &= ",tb1.A01902 As tb1_A01902"
        tmpSQL &= ",tb1.A03902 As tb1_A03902"
        tmpSQL &= ",tb1.A04002 As tb1_A04002"
        tmpSQL &= ",tb1.A01003 As tb1_A01003"
        tmpSQL &= ",tb1.A03103 As tb1_A03103"
        tmpSQL &= ",tb1.A03203 As tb1_A03203"
        tmpSQL &= ",tb1.A01603 As tb1_A01603"
        tmpSQL &= ",tb1.A03703 As tb1_A03703"
        tmpSQL &= ",tb1.A03803 As tb1_A03803"
        tmpSQL &= ",tb1.A01303 As tb1_A01303"
        tmpSQL &= ",tb1.A03403 As tb1_A03403"
        tmpSQL &= ",tb1.A03503 As tb1_A03503"
        tmpSQL &= ",tb1.A01903 As tb1_A01903"
        tmpSQL &= ",tb1.A03903 As tb1_A03903"
        tmpSQL &= ",tb1.A04003 As tb1_A04003"
        tmpSQL &= ",tb1.A01004 As tb1_A01004"
        tmpSQL &= ",tb1.A03104 As tb1_A03104"
        tmpSQL &= ",tb1.A03204 As tb1_A03204"
        tmpSQL &= ",tb1.A01604 As tb1_A01604"
        tmpSQL &= ",tb1.A03704 As tb1_A03704"
        tmpSQL &= ",tb1.A03804 As tb1_A03804"
        tmpSQL &= ",tb1.A01304 As tb1_A01304"
        tmpSQL &= ",tb1.A03404 As tb1_A03404"
        tmpSQL &= ",tb1.A03504 As tb1_A03504"
        tmpSQL &= ",tb1.A01904 As tb1_A01904"
        tmpSQL &= ",tb1.A03904 As tb1_A03904"
        tmpSQL &= ",tb1.A04004 As tb1_A04004"
        tmpSQL &= ",tb1.A041 As tb1_A041"
        tmpSQL &= ",tb1.A042 As tb1_A042"
        tmpSQL &= ",tb1.A047 As tb1_A047"
        tmpSQL &= ",tb1.A048 As tb1_A048"
        tmpSQL &= ",tb1.A044 As tb1_A044"
        tmpSQL &= ",tb1.A045 As tb1_A045"
        tmpSQL &= ",tb1.A049 As tb1_A049"
        tmpSQL &= ",tb1.A050 As tb1_A050"
        tmpSQL &= " from 様式24HF1N As tb1 "
        ' The inner join keeps only insurers that 県集計保険者 lists for the same year, and the WHERE
        ' clause further restricts them to DIV 'K' with 集計SEL01 = 1.
        tmpSQL &= " inner join 県集計保険者 As tb2 On tb1.年度 = tb2.NENDO And tb1.保険者番号 = tb2.HCD"
        tmpSQL &= "  where " _
             & " tb2.DIV='K'" _
             & "   and  " _
             & " tb2.集計SEL01=1" _
             & "   and  " _
             & " tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" _
             & "   and  " _
             & " tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) _
             & "   and  " _
             & " tb1.保険者番号<>0 "
        ' The sort fixes the output line order: ascending insurer number within the year and
        ' prefecture.
        tmpSQL &= " ORDER BY tb1.年度 ASC , tb1.都道府県番号 ASC , tb1.保険者番号 ASC "
        RTN = False
        ' Code page 932 is Shift-JIS, and append = False overwrites any existing file. The writer
        ' is opened before the Try, so a failure to open it reaches the caller without the
        ' method-name prefix and skips the cleanup.
        Dim ENCODE As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim LWTR As New System.IO.StreamWriter(pPATH, False, ENCODE)
        OpenFg = True
        Try
            ' OUTCNT counts the lines written by this call; the Finally block uses it to decide
            ' whether to keep the file.
            OUTCNT = 0
            RS = DBC.ExecuteSql2(tmpSQL)
            ' With no rows, the file is created empty here and then deleted in Finally because
            ' OUTCNT is still 0.
            If RS.HasRows = True Then
                While RS.Read()
                    ' pﾈﾝﾄﾞ must be text CDate can parse as a date, or the first row throws; it is
                    ' parsed again for every row.
                    Dim pNEN As Date = CDate(pﾈﾝﾄﾞ)
                    Dim wOLDHCD As String
                    ' The old insurer code from 保険者マスタ is preferred when present. A value of "0"
                    ' counts as none, and then the current insurer number is used instead.
                    wOLDHCD = Refer("保険者マスタ", "OLDHCD", "HCD=" & RS("tb1_保険者番号"))


                    If wOLDHCD = "0" Then
                        wOLDHCD = ""
                    End If
                    ' Example: OLDHCD "0" with insurer 205 gives 205; OLDHCD "12" gives 12,
                    ' written as "012" below.
                    Dim OldHcd As String = If(wOLDHCD <> "", wOLDHCD, RS("tb1_保険者番号"))


                    tmpWS = ""
                    ' "yy" keeps the last two digits of the year, e.g. a date in 2019 gives "19".
                    ' ToString("00") keeps a leading zero, e.g. "05".
                    tmpWS &= Val(pNEN.ToString("yy")).ToString("00")                                    '処理年度
                    tmpWS &= "," & Val(RS("tb1_都道府県番号")).ToString("00")                                            '都道府県番号
                    ' ToString("000") pads to at least three digits but does not truncate: 12
                    ' becomes "012" and 1234 stays "1234".
                    tmpWS &= "," & Val(OldHcd).ToString("000")             '保険者番号（3桁）
                    ' Text fields are wrapped in double quotes only when not empty, so the blank
                    ' values from the insert step appear as nothing between two commas.
                    tmpWS &= "," & If(RS("tb1_A01001") <> "", """" & RS("tb1_A01001") & """", "")                 'A01001
                    ' Count fields go through Val, so numeric text is written as a plain number
                    ' and empty text as 0.
                    tmpWS &= "," & Val(RS("tb1_A03101"))                                                '省令8条内                  人数
                    tmpWS &= "," & Val(RS("tb1_A03201"))                                                '国が定める以外の区分        人数
                    tmpWS &= "," & If(RS("tb1_A01601") <> "", """" & RS("tb1_A01601") & """", "")                 'A01601
                    tmpWS &= "," & Val(RS("tb1_A03701"))                                                '省令8条内                  人数
                    tmpWS &= "," & Val(RS("tb1_A03801"))                                                '国が定める以外の区分        人数
                    tmpWS &= "," & If(RS("tb1_A01301") <> "", """" & RS("tb1_A01301") & """", "")                 'A01301
                    tmpWS &= "," & Val(RS("tb1_A03401"))                                                '省令8条内                  人数
                    tmpWS &= "," & Val(RS("tb1_A03501"))                                                '国が定める以外の区分        人数
                    tmpWS &= "," & If(RS("tb1_A01901") <> "", """" & RS("tb1_A01901") & """", "")                 'A01901
                    tmpWS &= "," & Val(RS("tb1_A03901"))                                                '省令8条内                  人数
                    tmpWS &= "," & Val(RS("tb1_A04001"))                                                '国が定める以外の区分        人数
                    tmpWS &= "," & If(RS("tb1_A01002") <> "", """" & RS("tb1_A01002") & """", "")                 'A01002
                    tmpWS &= "," & Val(RS("tb1_A03102"))                                                '省令8条内                  人数
                    tmpWS &= "," & Val(RS("tb1_A03202"))                                                '国が定める以外の区分        人数
                    tmpWS &= "," & If(RS("tb1_A01602") <> "", """" & RS("tb1_A01602") & """", "")                 'A01602
                    tmpWS &= "," & Val(RS("tb1_A03702"))                                                '省令8条内                  人数
                    tmpWS &= "," & Val(RS("tb1_A03802"))                                                '国が定める以外の区分        人数
                    tmpWS &= "," & If(RS("tb1_A01302") <> "", """" & RS("tb1_A01302") & """", "")                 'A01302
                    tmpWS &= "," & Val(RS("tb1_A03402"))                                                '省令8条内                  人数
                    tmpWS &= "," & Val(RS("tb1_A03502"))                                                '国が定める以外の区分        人数
                    tmpWS &= "," & If(RS("tb1_A01902") <> "", """" & RS("tb1_A01902") & """", "")                 'A01902
                    tmpWS &= "," & Val(RS("tb1_A03902"))                                                '省令8条内                  人数
                    tmpWS &= "," & Val(RS("tb1_A04002"))                                                '国が定める以外の区分        人数

                    ' The third group (suffix 03) repeats the same text-plus-two-counts layout.
                    tmpWS &= "," & If(RS("tb1_A01003") <> "", """" & RS("tb1_A01003") & """", "")                 'A01003
                    tmpWS &= "," & Val(RS("tb1_A03103"))                                                '省令8条内                  人数
                    tmpWS &= "," & Val(RS("tb1_A03203"))                                                '国が定める以外の区分        人数
                    tmpWS &= "," & If(RS("tb1_A01603") <> "", """" & RS("tb1_A01603") & """", "")                 'A01603
                    tmpWS &= "," & Val(RS("tb1_A03703"))                                                '省令8条内                  人数
                    tmpWS &= "," & Val(RS("tb1_A03803"))                                                '国が定める以外の区分        人数
                    tmpWS &= "," & If(RS("tb1_A01303") <> "", """" & RS("tb1_A01303") & """", "")                 'A01303
                    tmpWS &= "," & Val(RS("tb1_A03403"))                                                '省令8条内                  人数
                    tmpWS &= "," & Val(RS("tb1_A03503"))                                                '国が定める以外の区分        人数
                    tmpWS &= "," & If(RS("tb1_A01903") <> "", """" & RS("tb1_A01903") & """", "")                 'A01903
                    tmpWS &= "," & Val(RS("tb1_A03903"))                                                '省令8条内                  人数
                    tmpWS &= "," & Val(RS("tb1_A04003"))                                                '国が定める以外の区分        人数

                    ' The fourth group (suffix 04) has the same layout and is the last per-group
                    ' block.
                    tmpWS &= "," & If(RS("tb1_A01004") <> "", """" & RS("tb1_A01004") & """", "")                 'A01004
                    tmpWS &= "," & Val(RS("tb1_A03104"))                                                '省令8条内                  人数
                    tmpWS &= "," & Val(RS("tb1_A03204"))                                                '国が定める以外の区分        人数
                    tmpWS &= "," & If(RS("tb1_A01604") <> "", """" & RS("tb1_A01604") & """", "")                 'A01604
                    tmpWS &= "," & Val(RS("tb1_A03704"))                                                '省令8条内                  人数
                    tmpWS &= "," & Val(RS("tb1_A03804"))                                                '国が定める以外の区分        人数
                    tmpWS &= "," & If(RS("tb1_A01304") <> "", """" & RS("tb1_A01304") & """", "")                 'A01304
                    tmpWS &= "," & Val(RS("tb1_A03404"))                                                '省令8条内                  人数
                    tmpWS &= "," & Val(RS("tb1_A03504"))                                                '国が定める以外の区分        人数
                    tmpWS &= "," & If(RS("tb1_A01904") <> "", """" & RS("tb1_A01904") & """", "")                 'A01904
                    tmpWS &= "," & Val(RS("tb1_A03904"))                                                '省令8条内                  人数
                    tmpWS &= "," & Val(RS("tb1_A04004"))                                                '国が定める以外の区分        人数

                    ' The eight extra counts are written in the SELECT order, so A047 and A048
                    ' come before A044 and A045, not in numeric order.
                    tmpWS &= "," & Val(RS("tb1_A041"))
                    tmpWS &= "," & Val(RS("tb1_A042"))
                    tmpWS &= "," & Val(RS("tb1_A047"))
                    tmpWS &= "," & Val(RS("tb1_A048"))
                    tmpWS &= "," & Val(RS("tb1_A044"))
                    tmpWS &= "," & Val(RS("tb1_A045"))
                    tmpWS &= "," & Val(RS("tb1_A049"))
                    tmpWS &= "," & Val(RS("tb1_A050"))

                    ' CNM_CUT is applied to the whole finished line before it is written. OUTCNT
                    ' is incremented only after a successful write.
                    LWTR.WriteLine(CNM_CUT(tmpWS))
                    OUTCNT += 1
                End While
            End If
            ' On the normal path the writer is closed here and OpenFg is cleared, so Finally does
            ' not close it a second time.
            LWTR.Close()
            OpenFg = False
            RTN = True
        Catch ex As Exception
            Throw New Exception("基FD025F1続国 " & ex.Message, ex)
        Finally
            ' On the error path the writer is still open, and it is closed here before the file
            ' check.
            If OpenFg = True Then LWTR.Close()
            ' A file with no lines is deleted. Otherwise this call's count is added to the shared
            ' CHKCNT total, including after an exception if some lines were already written.
            If OUTCNT = 0 And File.Exists(pPATH) = True Then
                File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            ' The reader is disposed whether or not the query or the writing failed.
            If RS IsNot Nothing Then RS.Dispose()
        End Try

        ' The normal path reaches this line with RTN set to True; every failure is rethrown
        ' instead.
        Return RTN
    End Function

End Class
