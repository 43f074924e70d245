Option Explicit On

Imports System.Data.SqlClient
Imports System.Data.Odbc
Imports System.IO
Imports System.Text
Imports System.IO.Directory
Imports System.Security.Cryptography
Imports System.Security.AccessControl

Imports CHKIB.COMMON
Imports CHKIB.ClassCryptoStream
Imports CHKIB.Ca共通
Imports CHKIB.ClassSEJOHO


Partial Public Class FPDCLASSck

    '============================================== 2016/09/07 標準版 RESAPPURI高速化 ADD
    '============================================== 2016/09/07 標準版 RESAPPURI高速化 ADD

#Region "基本情報 : 続紙情報(H03〜H16)　国保統合組織へ送付ファイル 別(0B1 → 様式24HF013)"
    ''' <summary>
    ''' Pushes each loaded 様式24HF013WK row into 様式24HF013N as an UPDATE of the H037–H040, H077–H080,
    ''' H093–H096 and H113–H116 amounts for suffixes 01 to 04 and I. Returns False only when the
    ''' table was never loaded; otherwise it returns True after the loop, and any failure is
    ''' rethrown with the method name.
    ''' </summary>
    Public Function 基024F13続国入(pﾈﾝﾄﾞ As String) As Boolean

        Dim RS As OdbcDataReader = Nothing
        Dim SQL As String = ""
        Dim 年度 As String = ""
        Dim 都道府県番号 As String = ""
        Dim 保険者番号 As String = ""
        Dim KEY As String = ""
        Dim SK As String = ""
        Dim WK As String = ""
        Dim I As Integer = 0
        Dim CNT As Integer

        基024F13続国入 = False

        Try
            ' With no table loaded there is nothing to send, and the function leaves with its
            ' False result.
            If 様式24HF013WK Is Nothing Then
                Exit Function
            End If

            ' Dimension 1 indexes rows and dimension 0 indexes fields, so GetLength(1) is the row
            ' count.
            For I = 0 To 様式24HF013WK.GetLength(1) - 1
                ' The scan ends at the first row with no index 0 or an empty prefecture code at
                ' index 1; rows after such a gap are never updated.
                If 様式24HF013WK(0, I) Is Nothing Then Exit For
                If 様式24HF013WK(1, I) = "" Then Exit For
                SK = 様式24HF013WK(0, I)

                '超簡易トラン管理  2015/01/22
                If ワーク参照2("CONTL", "SEL", "NENDO='" & Date.Parse(pﾈﾝﾄﾞ).ToString("yyyyMMdd") & "'" _
                           & " AND TCD=" & 様式24HF013WK(1, I) & " AND HCD=" & 様式24HF013WK(2, I), 0) = 1 And 様式24HF013WK(3, I) = 2 Then

                    ' Reached only when the CONTL lookup for this year (pﾈﾝﾄﾞ as yyyyMMdd),
                    ' prefecture and insurer returns 1 and the category at index 3 equals 2. And,
                    ' not AndAlso, is used, so the lookup runs for every row whatever its
                    ' category.
                    WK = ""
                    WK = ""
                    SQL = ""
                    ' WK is empty before the first SET item and a comma after each one, so the
                    ' list is joined without a leading separator.
                    SQL = SQL & "UPDATE 様式24HF013N"
                    SQL = SQL & "   SET "
                    ' Every value goes through Val, so a blank or non-numeric field is written as
                    ' 0, and no column in this UPDATE is quoted as text.
                    SQL = SQL & WK & "H03701 = " & Val(様式24HF013WK(20, I))
                    WK = ","
                    SQL = SQL & WK & "H03801 = " & Val(様式24HF013WK(21, I))
                    WK = ","
                    SQL = SQL & WK & "H03901 = " & Val(様式24HF013WK(22, I))
                    WK = ","
                    SQL = SQL & WK & "H04001 = " & Val(様式24HF013WK(23, I))
                    WK = ","
                    SQL = SQL & WK & "H09301 = " & Val(様式24HF013WK(24, I))
                    WK = ","
                    SQL = SQL & WK & "H09401 = " & Val(様式24HF013WK(25, I))
                    WK = ","
                    SQL = SQL & WK & "H09501 = " & Val(様式24HF013WK(26, I))
                    WK = ","
                    SQL = SQL & WK & "H09601 = " & Val(様式24HF013WK(27, I))
                    WK = ","
                    SQL = SQL & WK & "H07701 = " & Val(様式24HF013WK(41, I))
                    WK = ","
                    SQL = SQL & WK & "H07801 = " & Val(様式24HF013WK(42, I))
                    WK = ","
                    SQL = SQL & WK & "H07901 = " & Val(様式24HF013WK(43, I))
                    WK = ","
                    SQL = SQL & WK & "H08001 = " & Val(様式24HF013WK(44, I))
                    WK = ","
                    SQL = SQL & WK & "H11301 = " & Val(様式24HF013WK(45, I))
                    WK = ","
                    SQL = SQL & WK & "H11401 = " & Val(様式24HF013WK(46, I))
                    WK = ","
                    SQL = SQL & WK & "H11501 = " & Val(様式24HF013WK(47, I))
                    WK = ","
                    SQL = SQL & WK & "H11601 = " & Val(様式24HF013WK(48, I))
                    WK = ","
                    ' Each suffix group starts 45 fields after the one before. H03701 reads index
                    ' 20, H03702 index 65 (20 + 45), H03703 index 110 and H03704 index 155. The
                    ' second half of each group follows the same stride from 41: 86, 131, 176.
                    SQL = SQL & WK & "H03702 = " & Val(様式24HF013WK(65, I))
                    WK = ","
                    SQL = SQL & WK & "H03802 = " & Val(様式24HF013WK(66, I))
                    WK = ","
                    SQL = SQL & WK & "H03902 = " & Val(様式24HF013WK(67, I))
                    WK = ","
                    SQL = SQL & WK & "H04002 = " & Val(様式24HF013WK(68, I))
                    WK = ","
                    SQL = SQL & WK & "H09302 = " & Val(様式24HF013WK(69, I))
                    WK = ","
                    SQL = SQL & WK & "H09402 = " & Val(様式24HF013WK(70, I))
                    WK = ","
                    SQL = SQL & WK & "H09502 = " & Val(様式24HF013WK(71, I))
                    WK = ","
                    SQL = SQL & WK & "H09602 = " & Val(様式24HF013WK(72, I))
                    WK = ","
                    SQL = SQL & WK & "H07702 = " & Val(様式24HF013WK(86, I))
                    WK = ","
                    SQL = SQL & WK & "H07802 = " & Val(様式24HF013WK(87, I))
                    WK = ","
                    SQL = SQL & WK & "H07902 = " & Val(様式24HF013WK(88, I))
                    WK = ","
                    SQL = SQL & WK & "H08002 = " & Val(様式24HF013WK(89, I))
                    WK = ","
                    SQL = SQL & WK & "H11302 = " & Val(様式24HF013WK(90, I))
                    WK = ","
                    SQL = SQL & WK & "H11402 = " & Val(様式24HF013WK(91, I))
                    WK = ","
                    SQL = SQL & WK & "H11502 = " & Val(様式24HF013WK(92, I))
                    WK = ","
                    SQL = SQL & WK & "H11602 = " & Val(様式24HF013WK(93, I))
                    WK = ","
                    SQL = SQL & WK & "H03703 = " & Val(様式24HF013WK(110, I))
                    WK = ","
                    SQL = SQL & WK & "H03803 = " & Val(様式24HF013WK(111, I))
                    WK = ","
                    SQL = SQL & WK & "H03903 = " & Val(様式24HF013WK(112, I))
                    WK = ","
                    SQL = SQL & WK & "H04003 = " & Val(様式24HF013WK(113, I))
                    WK = ","
                    SQL = SQL & WK & "H09303 = " & Val(様式24HF013WK(114, I))
                    WK = ","
                    SQL = SQL & WK & "H09403 = " & Val(様式24HF013WK(115, I))
                    WK = ","
                    SQL = SQL & WK & "H09503 = " & Val(様式24HF013WK(116, I))
                    WK = ","
                    SQL = SQL & WK & "H09603 = " & Val(様式24HF013WK(117, I))
                    WK = ","
                    SQL = SQL & WK & "H07703 = " & Val(様式24HF013WK(131, I))
                    WK = ","
                    SQL = SQL & WK & "H07803 = " & Val(様式24HF013WK(132, I))
                    WK = ","
                    SQL = SQL & WK & "H07903 = " & Val(様式24HF013WK(133, I))
                    WK = ","
                    SQL = SQL & WK & "H08003 = " & Val(様式24HF013WK(134, I))
                    WK = ","
                    SQL = SQL & WK & "H11303 = " & Val(様式24HF013WK(135, I))
                    WK = ","
                    SQL = SQL & WK & "H11403 = " & Val(様式24HF013WK(136, I))
                    WK = ","
                    SQL = SQL & WK & "H11503 = " & Val(様式24HF013WK(137, I))
                    WK = ","
                    SQL = SQL & WK & "H11603 = " & Val(様式24HF013WK(138, I))
                    WK = ","
                    SQL = SQL & WK & "H03704 = " & Val(様式24HF013WK(155, I))
                    WK = ","
                    SQL = SQL & WK & "H03804 = " & Val(様式24HF013WK(156, I))
                    WK = ","
                    SQL = SQL & WK & "H03904 = " & Val(様式24HF013WK(157, I))
                    WK = ","
                    SQL = SQL & WK & "H04004 = " & Val(様式24HF013WK(158, I))
                    WK = ","
                    SQL = SQL & WK & "H09304 = " & Val(様式24HF013WK(159, I))
                    WK = ","
                    SQL = SQL & WK & "H09404 = " & Val(様式24HF013WK(160, I))
                    WK = ","
                    SQL = SQL & WK & "H09504 = " & Val(様式24HF013WK(161, I))
                    WK = ","
                    SQL = SQL & WK & "H09604 = " & Val(様式24HF013WK(162, I))
                    WK = ","
                    SQL = SQL & WK & "H07704 = " & Val(様式24HF013WK(176, I))
                    WK = ","
                    SQL = SQL & WK & "H07804 = " & Val(様式24HF013WK(177, I))
                    WK = ","
                    SQL = SQL & WK & "H07904 = " & Val(様式24HF013WK(178, I))
                    WK = ","
                    SQL = SQL & WK & "H08004 = " & Val(様式24HF013WK(179, I))
                    WK = ","
                    SQL = SQL & WK & "H11304 = " & Val(様式24HF013WK(180, I))
                    WK = ","
                    SQL = SQL & WK & "H11404 = " & Val(様式24HF013WK(181, I))
                    WK = ","
                    SQL = SQL & WK & "H11504 = " & Val(様式24HF013WK(182, I))
                    WK = ","
                    SQL = SQL & WK & "H11604 = " & Val(様式24HF013WK(183, I))
                    WK = ","
                    SQL = SQL & WK & "H037I = " & Val(様式24HF013WK(199, I))
                    WK = ","
                    SQL = SQL & WK & "H038I = " & Val(様式24HF013WK(200, I))
                    WK = ","
                    SQL = SQL & WK & "H039I = " & Val(様式24HF013WK(201, I))
                    WK = ","
                    SQL = SQL & WK & "H040I = " & Val(様式24HF013WK(202, I))
                    WK = ","
                    SQL = SQL & WK & "H093I = " & Val(様式24HF013WK(203, I))
                    WK = ","
                    SQL = SQL & WK & "H094I = " & Val(様式24HF013WK(204, I))
                    WK = ","
                    SQL = SQL & WK & "H095I = " & Val(様式24HF013WK(205, I))
                    WK = ","
                    SQL = SQL & WK & "H096I = " & Val(様式24HF013WK(206, I))
                    WK = ","
                    SQL = SQL & WK & "H077I = " & Val(様式24HF013WK(219, I))
                    WK = ","
                    SQL = SQL & WK & "H078I = " & Val(様式24HF013WK(220, I))
                    WK = ","
                    SQL = SQL & WK & "H079I = " & Val(様式24HF013WK(221, I))
                    WK = ","
                    SQL = SQL & WK & "H080I = " & Val(様式24HF013WK(222, I))
                    WK = ","
                    SQL = SQL & WK & "H113I = " & Val(様式24HF013WK(223, I))
                    WK = ","
                    SQL = SQL & WK & "H114I = " & Val(様式24HF013WK(224, I))
                    WK = ","
                    SQL = SQL & WK & "H115I = " & Val(様式24HF013WK(225, I))
                    WK = ","
                    SQL = SQL & WK & "H116I = " & Val(様式24HF013WK(226, I))
                    WK = ","
                    ' The match uses year, prefecture and insurer, the same three codes the CONTL
                    ' lookup checked. 年度 takes pﾈﾝﾄﾞ as given while the lookup used its yyyyMMdd
                    ' form. Indexes 1 and 2 are inserted as held, without Val.
                    SQL = SQL & " WHERE "
                    SQL = SQL & "年度 = '" & pﾈﾝﾄﾞ & "'"
                    SQL = SQL & " AND 都道府県番号 = " & 様式24HF013WK(1, I)
                    SQL = SQL & " AND 保険者番号 = " & 様式24HF013WK(2, I)
                    ' Each row's UPDATE runs by itself as soon as it is built. If a later row
                    ' throws, the updates already run for earlier rows stay in place.
                    CNT = DBC.ExecuteSql5(SQL)
                End If
            Next

            基024F13続国入 = True

            Exit Function

        Catch ex As Exception
            ' The original exception is kept as the inner exception, with the method name prefixed
            ' to the message.
            Throw New Exception("基024F13続国入 " & ex.Message, ex)
        End Try

        Exit Function
    End Function
#End Region

#Region "基本情報 : ファイル１( 4F201.txt ) CSV"
    '２   [国・都道府県　システム標準レイアウト]　国保統合組織へ送付ファイル( ファイルNo : 12　：　4F201 )
    Public Function 基FD024F201(pPATH As String, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        ' Appends one CSV record per 様式24HF02 row for the given year, prefecture and insurer to
        ' pPATH, then adds the number written to CHKCNT. Every normal exit returns True, even when
        ' no rows match; failures reach the caller only as exceptions.
        Dim RS As OdbcDataReader = Nothing
        Dim SQL As String = ""
        Dim WW年度 As String = ""
        Dim WK行 As String = ""
        Dim wSW As Boolean = False
        Dim WK行数 As Integer

        SQL = "select "
        SQL = SQL & " tb1.年度 As tb1_年度"
        SQL = SQL & ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL = SQL & ",tb1.保険者番号 As tb1_保険者番号"
        SQL = SQL & ",tb1.H001 As tb1_H001"
        SQL = SQL & " from 様式24HF02 As tb1 "
        ' The year is quoted as text while the prefecture and insurer numbers go in bare, so
        ' callers must pass digits for those two.
        SQL = SQL & "  where tb1.年度='" & pﾈﾝﾄﾞ & "'" & "   and   tb1.都道府県番号=" & pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & "   and   tb1.保険者番号=" & pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        SQL = SQL & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        Dim wH003 As String

        基FD024F201 = False

        Dim cDESC As String = ""
        Dim 旧保険者番号 As String = ""

        Dim p世帯数 As Integer = 0

        Dim SJIS As System.Text.Encoding
        ' Code page 932 is Shift_JIS, so the file is written in that encoding.
        SJIS = System.Text.Encoding.GetEncoding(932)

        Dim Sw As StreamWriter
        ' The writer is opened in append mode before the Try block. An existing file keeps its
        ' content and a missing one is created. A failure to open it escapes without the
        ' method-name prefix and without the Finally cleanup.
        Sw = New StreamWriter(pPATH, True, SJIS)

        ' wSW stays True while the writer is open; Finally closes it only on paths that skipped
        ' the normal Close.
        wSW = True

        Try
            ' OUTCNT counts this call's records only. It is reset here and added to the running
            ' CHKCNT total in Finally.
            OUTCNT = 0
            RS = DBC.ExecuteSql2(SQL)

            If RS.HasRows Then
                Do While RS.Read

                    ' The 年度 value must convert to a Date, because its year gives the two-digit
                    ' part of the record key.
                    Dim nendo As Date = RS("tb1_年度")
                    Dim wNendo As String = RS("tb1_年度")
                    Dim wTodo As String = RS("tb1_都道府県番号")

                    ' When the insurer master holds an old code (OLDHCD) for this insurer, that
                    ' code replaces the current number in the key. A result of "0" counts as no
                    ' old code.
                    Dim wHnoo As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & RS("tb1_保険者番号"))
                    If wHnoo = "0" Then wHnoo = ""
                    ' Val then ToString("000") pads to three digits. An old code "7" gives "007",
                    ' and with no old code an insurer number 123 stays "123".
                    Dim wHnoN As String = Val(CStr(If(wHnoo <> "", wHnoo, RS("tb1_保険者番号")))).ToString("000")  '0追加

                    WK行 = ""
                    ' Key example: 年度 in 2016, prefecture 13 and insurer code 5 give the quoted
                    ' field "4F2011613005". H001 follows, unquoted, after a comma.
                    WK行 = WK行 & """4F201" & nendo.ToString("yyyy").Substring(2, 2) & Val(RS("tb1_都道府県番号")).ToString("00") & wHnoN & """"
                    WK行 = WK行 & "," & RS("tb1_H001")
                    Sw.WriteLine(CNM_CUT(WK行))

                    OUTCNT = OUTCNT + 1

                Loop

            End If
            Sw.Close()
            ' Cleared after the normal Close so that Finally does not close the writer a second
            ' time.
            wSW = False


        Catch ex As Exception
            Throw New Exception("基FD024F201 " & ex.Message, ex)
        Finally
            If wSW = True Then
                Sw.Close()
            End If
            ' If this call wrote nothing and the file is still empty, for example one just created
            ' by the append open, the file is deleted. A file that already held records is kept,
            ' and in that case OUTCNT is added to CHKCNT.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) = True AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            ' The reader is disposed whether or not the loop finished.
            If RS IsNot Nothing Then
                RS.Dispose()
            End If
        End Try

        基FD024F201 = True

    End Function
#End Region

#Region "基本情報 : 続紙ファイル( 4F20201.txt ) CSV"
    '２  [国・都道府県　システム標準レイアウト]　（ファイルNo : 13　：　4F20201 ）
    Public Function 基FD024F202(pPATH As String, pINDX As Integer, p行 As Integer, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        ' Follows the same flow as 基FD024F201, but for one continuation slot. pINDX picks which
        ' numbered column set of 様式24HF02 is read, and p行 sets the record number in the key.
        Dim RS As OdbcDataReader = Nothing
        Dim SQL As String = ""
        Dim WW年度 As String = ""
        Dim WK行 As String = ""
        Dim wSW As Boolean = False
        Dim WK行数 As Integer

        SQL = "select "
        SQL = SQL & " tb1.年度 As tb1_年度"
        SQL = SQL & ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL = SQL & ",tb1.保険者番号 As tb1_保険者番号"
        ' pINDX becomes a two-digit column suffix. pINDX 3 reads H01003, H05603 and so on, and
        ' each column is aliased without the suffix, so the reading code stays the same for every
        ' slot.
        SQL = SQL & ",tb1.H010" & pINDX.ToString("00") & " As tb1_H010"
        SQL = SQL & ",tb1.H056" & pINDX.ToString("00") & " As tb1_H056"
        SQL = SQL & ",tb1.H066" & pINDX.ToString("00") & " As tb1_H066"
        SQL = SQL & ",tb1.H057" & pINDX.ToString("00") & " As tb1_H057"
        SQL = SQL & ",tb1.H058" & pINDX.ToString("00") & " As tb1_H058"
        SQL = SQL & ",tb1.H059" & pINDX.ToString("00") & " As tb1_H059"
        SQL = SQL & ",tb1.H060" & pINDX.ToString("00") & " As tb1_H060"
        SQL = SQL & " from 様式24HF02 As tb1 "
        SQL = SQL & "  where tb1.年度='" & pﾈﾝﾄﾞ & "'" & "   and   tb1.都道府県番号=" & pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & "   and   tb1.保険者番号=" & pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        SQL = SQL & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        Dim wH003 As String

        基FD024F202 = False

        Dim cDESC As String = ""
        Dim 旧保険者番号 As String = ""

        Dim p世帯数 As Integer = 0

        Dim SJIS As System.Text.Encoding
        SJIS = System.Text.Encoding.GetEncoding(932)

        Dim Sw As StreamWriter
        Sw = New StreamWriter(pPATH, True, SJIS)

        wSW = True

        Try
            OUTCNT = 0
            RS = DBC.ExecuteSql2(SQL)

            If RS.HasRows Then
                Do While RS.Read

                    Dim nendo As Date = RS("tb1_年度")
                    Dim wNendo As String = RS("tb1_年度")
                    Dim wTodo As String = RS("tb1_都道府県番号")

                    Dim wHnoo As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & RS("tb1_保険者番号"))
                    If wHnoo = "0" Then wHnoo = ""
                    Dim wHnoN As String = Val(CStr(If(wHnoo <> "", wHnoo, RS("tb1_保険者番号")))).ToString("000")  '0追加
                    ' p行 is padded to two digits and placed after "4F2" in the key.
                    Dim w行 As String = p行.ToString("00")

                    WK行 = ""
                    ' Key example: p行 2, 年度 in 2016, prefecture 13 and insurer code 5 give
                    ' "4F2021613005".
                    WK行 = WK行 & """4F2" & w行 & nendo.ToString("yyyy").Substring(2, 2) & Val(RS("tb1_都道府県番号")).ToString("00") & wHnoN & """"
                    ' H010 is written inside double quotes as text; the six amount columns after
                    ' it are written bare.
                    WK行 = WK行 & ",""" & RS("tb1_H010") & """"
                    WK行 = WK行 & "," & RS("tb1_H056")
                    WK行 = WK行 & "," & RS("tb1_H066")
                    WK行 = WK行 & "," & RS("tb1_H057")
                    WK行 = WK行 & "," & RS("tb1_H058")
                    WK行 = WK行 & "," & RS("tb1_H059")
                    WK行 = WK行 & "," & RS("tb1_H060")

                    Sw.WriteLine(CNM_CUT(WK行))

                    OUTCNT = OUTCNT + 1

                Loop

            End If
            Sw.Close()
            wSW = False

        Catch ex As Exception
            Throw New Exception("基FD024F202 " & ex.Message, ex)
        Finally
            If wSW = True Then
                Sw.Close()
            End If
            ' As in 基FD024F201, an empty file left by a call with no records is deleted. Otherwise
            ' OUTCNT is added to CHKCNT.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) = True AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            If RS IsNot Nothing Then
                RS.Dispose()
            End If
        End Try

        基FD024F202 = True

    End Function
#End Region


End Class
