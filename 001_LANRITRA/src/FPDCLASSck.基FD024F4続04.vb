' Each function reads the rows of one 様式24 table that match a year, a prefecture number and an
' insurer number through an OdbcDataReader. For each row it appends one comma-separated line to
' the Shift_JIS file at pPATH. Each line starts with a quoted key made of a prefix, the last two
' digits of the year, a two-digit prefecture number and an insurer number of at least three
' digits, followed by 0 and then the row's values. 続04 to 続06 use pINDX to pick the numbered
' columns to read and put p行 into the key. 続13 reads fixed columns under the prefix 4F825. Every
' function sets OUTCNT back to 0 on each call, adds it to CHKCNT, and deletes the file when it
' stays empty, so several calls can append to one path and share a running total.
Option Strict Off
Option Explicit On

Imports System.Web
Imports System.Web.HttpServerUtility
Imports System.Web.UI

Imports System.Data.Odbc

Imports System
Imports System.IO
Imports System.Text

Imports Microsoft.Reporting.WebForms

Partial Public Class FPDCLASSck
    ''' <summary>
    ''' Returns True when it finishes normally. Any failure after the writer is open comes back as
    ''' an exception whose message begins with the function name, so a caller never gets False from
    ''' this function.
    ''' </summary>
    Public Function 基FD024F4続04(pPATH As String, pINDX As Integer, p行 As Integer, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim dr As OdbcDataReader = Nothing
        Dim sql As String = ""
        Dim whereKey As String
        Dim 出力ﾃﾞｰﾀ行 As String = ""
        Dim 出力ﾃﾞｰﾀ As String

        Dim sw As StreamWriter
        Dim enc As Encoding
        Dim fileFlg As Boolean = False

        Dim 年度 As Date
        Dim 年度文字列 As String
        Dim 都道府県番号 As String
        Dim 保険者番号 As String

        'SQL作成
        sql = ""
        sql = "select "
        sql += " tb1.年度 As tb1_年度"
        sql += ",tb1.都道府県番号 As tb1_都道府県番号"
        sql += ",tb1.保険者番号 As tb1_保険者番号"
        ' The two-digit pINDX suffix selects one numbered column per base name. For example, pINDX
        ' 5 reads H13105 into the alias tb1_H131. Values of 100 or more give three digits, and the
        ' column name must exist in the table or the query fails.
        sql += ",tb1.H131" & pINDX.ToString("00") & " As tb1_H131"
        sql += ",tb1.H221" & pINDX.ToString("00") & " As tb1_H221"
        sql += ",tb1.H132" & pINDX.ToString("00") & " As tb1_H132"
        sql += ",tb1.H133" & pINDX.ToString("00") & " As tb1_H133"
        sql += ",tb1.H134" & pINDX.ToString("00") & " As tb1_H134"
        sql += ",tb1.H222" & pINDX.ToString("00") & " As tb1_H222"
        sql += ",tb1.H135" & pINDX.ToString("00") & " As tb1_H135"
        sql += ",tb1.H136" & pINDX.ToString("00") & " As tb1_H136"
        sql += ",tb1.H137" & pINDX.ToString("00") & " As tb1_H137"
        sql += ",tb1.H223" & pINDX.ToString("00") & " As tb1_H223"
        sql += ",tb1.H138" & pINDX.ToString("00") & " As tb1_H138"
        sql += ",tb1.H139" & pINDX.ToString("00") & " As tb1_H139"
        sql += ",tb1.H140" & pINDX.ToString("00") & " As tb1_H140"
        sql += " from 様式24HF042N As tb1 "

        ' The year is placed inside quotes with each single quote doubled. The prefecture and
        ' insurer numbers go through Val, so they become numeric literals: "13" gives 13, "13a"
        ' gives 13, and text with no leading digits gives 0.
        whereKey = "" _
               & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" _
               & "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString() & "" _
               & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ).ToString() & ""
        sql += whereKey

        ' The WHERE clause already fixes all three sort columns, so this ordering does not
        ' separate rows that share the same key.
        sql += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD024F4続04 = False

        enc = System.Text.Encoding.GetEncoding(932) 'シフトJIS（WindowsCodePage 932）を指定
        ' The writer is opened in append mode before Try. If the path cannot be opened, the
        ' exception propagates unwrapped, and neither the Finally cleanup nor the CHKCNT update
        ' runs.
        sw = New StreamWriter(pPATH, True, enc)

        ' fileFlg tells Finally whether the writer is still open. It is cleared after the normal
        ' Close so the writer is not closed a second time.
        fileFlg = True

        Try

            ' OUTCNT counts only the lines written by this call and is reset here. CHKCNT, in
            ' contrast, keeps accumulating across calls.
            OUTCNT = 0

            ' The reader is assigned inside Try so that Finally can dispose of it on both the
            ' success path and the error path.
            dr = DBC.ExecuteSql2(sql)
            If (dr.HasRows = True) Then

                Do Until dr.Read = False

                    ' 年度・都道府県番号・保険者番号
                    年度 = CDate(dr("tb1_年度"))
                    年度文字列 = CStr(dr("tb1_年度"))
                    都道府県番号 = CStr(dr("tb1_都道府県番号"))
                    保険者番号 = Refer("保険者マスタ", "OLDHCD", "HCD=" & dr("tb1_保険者番号"))
                    ' The insurer number printed is OLDHCD from 保険者マスタ for this row's HCD. A
                    ' result of "0" or "" falls back to the row's own 保険者番号. The chosen value is
                    ' then formatted with at least three digits: a lookup of "12" gives "012", a
                    ' fallback value of 7 gives "007", 1234 stays "1234", and non-numeric text
                    ' gives "000".
                    If 保険者番号 = "0" Then
                        保険者番号 = ""
                    End If
                    保険者番号 = Val(CStr(If(保険者番号 = "", dr("tb1_保険者番号"), 保険者番号))).ToString("000")

                    出力ﾃﾞｰﾀ行 = p行.ToString("00")

                    出力ﾃﾞｰﾀ = ""
                    出力ﾃﾞｰﾀ = 出力ﾃﾞｰﾀ & """" & "4F8" & 出力ﾃﾞｰﾀ行 & 年度.ToString("yyyy").Substring(2, 2) & Val(dr("tb1_都道府県番号")).ToString("00") & 保険者番号 & """" 'データ区分
                    出力ﾃﾞｰﾀ = 出力ﾃﾞｰﾀ & "," & 0 '基金番号
                    出力ﾃﾞｰﾀ = 出力ﾃﾞｰﾀ & "," & dr("tb1_H131")
                    出力ﾃﾞｰﾀ = 出力ﾃﾞｰﾀ & "," & dr("tb1_H221")
                    出力ﾃﾞｰﾀ = 出力ﾃﾞｰﾀ & "," & dr("tb1_H132")
                    出力ﾃﾞｰﾀ = 出力ﾃﾞｰﾀ & "," & dr("tb1_H133")
                    出力ﾃﾞｰﾀ = 出力ﾃﾞｰﾀ & "," & dr("tb1_H134")
                    出力ﾃﾞｰﾀ = 出力ﾃﾞｰﾀ & "," & dr("tb1_H222")
                    出力ﾃﾞｰﾀ = 出力ﾃﾞｰﾀ & "," & dr("tb1_H135")
                    出力ﾃﾞｰﾀ = 出力ﾃﾞｰﾀ & "," & dr("tb1_H136")
                    出力ﾃﾞｰﾀ = 出力ﾃﾞｰﾀ & "," & dr("tb1_H137")
                    出力ﾃﾞｰﾀ = 出力ﾃﾞｰﾀ & "," & dr("tb1_H223")
                    出力ﾃﾞｰﾀ = 出力ﾃﾞｰﾀ & "," & dr("tb1_H138")
                    出力ﾃﾞｰﾀ = 出力ﾃﾞｰﾀ & "," & dr("tb1_H139")
                    出力ﾃﾞｰﾀ = 出力ﾃﾞｰﾀ & "," & dr("tb1_H140")

                    ' Key example: with p行 3, a year ending in 23, prefecture 13 and insurer
                    ' "007", the quoted key is 4F8 + 03 + 23 + 13 + 007 = "4F8032313007". 年度 must
                    ' convert with CDate, or the row raises an exception that is wrapped below.
                    sw.WriteLine(CNM_CUT(出力ﾃﾞｰﾀ))
                    ' OUTCNT is incremented only after WriteLine returns, so it never counts a
                    ' line that failed to write.
                    OUTCNT = OUTCNT + 1
                Loop
            End If
            ' Closing before Finally flushes the buffered lines, so the empty-file check in
            ' Finally sees the real file length.
            sw.Close()
            fileFlg = False

            ' This jump skips past the End Try so that the function result is set to True only
            ' after Finally has run on the normal path.
            GoTo PROC_EXIT

        Catch ex As Exception
            ' The original exception is kept as InnerException, and its message is prefixed with
            ' the function name so callers can tell which of these functions failed.
            Throw New Exception("基FD024F4続04 " & ex.Message, ex)
        Finally
            If fileFlg = True Then sw.Close()
            ' With no lines from this call, the file is deleted only while it is empty, so lines
            ' earlier calls appended to the same path are kept. This also happens when an exception
            ' came before the first write.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                ' This runs whenever the file is not deleted, including when the file already held
                ' earlier lines and this call added nothing, in which case 0 is added.
                CHKCNT = CHKCNT + OUTCNT
            End If
            If dr IsNot Nothing Then dr.Dispose()
        End Try

PROC_EXIT:

        基FD024F4続04 = True

    End Function
    ''' <summary>
    ''' Reads only H152, H155 and H158 for the given pINDX. After the 0 in the 基金番号 field, those
    ''' three values fill the 3rd, 7th and 11th fields, and every other field is written as 0. The
    ''' key, file handling and counters work exactly as in 続04.
    ''' </summary>
    Public Function 基FD024F4続05(pPATH As String, pINDX As Integer, p行 As Integer, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim dr As OdbcDataReader = Nothing
        Dim sql As String = ""
        Dim whereKey As String
        Dim 出力ﾃﾞｰﾀ行 As String = ""
        Dim 出力ﾃﾞｰﾀ As String

        Dim sw As StreamWriter
        Dim enc As Encoding
        Dim fileFlg As Boolean = False

        Dim 年度 As Date
        Dim 年度文字列 As String
        Dim 都道府県番号 As String
        Dim 保険者番号 As String

        'SQL作成
        sql = ""
        sql = "select "
        sql += " tb1.年度 As tb1_年度"
        sql += ",tb1.都道府県番号 As tb1_都道府県番号"
        sql += ",tb1.保険者番号 As tb1_保険者番号"
        sql += ",tb1.H152" & pINDX.ToString("00") & " As tb1_H152"
        sql += ",tb1.H155" & pINDX.ToString("00") & " As tb1_H155"
        sql += ",tb1.H158" & pINDX.ToString("00") & " As tb1_H158"
        ' Reads the same 様式24HF042N table as 続04, but a different set of columns.
        sql += " from 様式24HF042N As tb1 "

        whereKey = "" _
               & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" _
               & "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString() & "" _
               & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ).ToString() & ""
        sql += whereKey

        sql += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD024F4続05 = False

        enc = System.Text.Encoding.GetEncoding(932) 'シフトJIS（WindowsCodePage 932）を指定
        sw = New StreamWriter(pPATH, True, enc)

        fileFlg = True

        Try

            OUTCNT = 0

            dr = DBC.ExecuteSql2(sql)
            If (dr.HasRows = True) Then

                Do Until dr.Read = False

                    ' 年度・都道府県番号・保険者番号
                    年度 = CDate(dr("tb1_年度"))
                    年度文字列 = CStr(dr("tb1_年度"))
                    都道府県番号 = CStr(dr("tb1_都道府県番号"))
                    保険者番号 = Refer("保険者マスタ", "OLDHCD", "HCD=" & dr("tb1_保険者番号"))
                    If 保険者番号 = "0" Then
                        保険者番号 = ""
                    End If
                    保険者番号 = Val(CStr(If(保険者番号 = "", dr("tb1_保険者番号"), 保険者番号))).ToString("000")

                    出力ﾃﾞｰﾀ行 = p行.ToString("00")

                    出力ﾃﾞｰﾀ = ""
                    出力ﾃﾞｰﾀ = 出力ﾃﾞｰﾀ & """" & "4F8" & 出力ﾃﾞｰﾀ行 & 年度.ToString("yyyy").Substring(2, 2) & Val(dr("tb1_都道府県番号")).ToString("00") & 保険者番号 & """" 'データ区分
                    出力ﾃﾞｰﾀ = 出力ﾃﾞｰﾀ & "," & 0 '基金番号
                    出力ﾃﾞｰﾀ = 出力ﾃﾞｰﾀ & "," & 0
                    出力ﾃﾞｰﾀ = 出力ﾃﾞｰﾀ & "," & 0
                    出力ﾃﾞｰﾀ = 出力ﾃﾞｰﾀ & "," & dr("tb1_H152")
                    出力ﾃﾞｰﾀ = 出力ﾃﾞｰﾀ & "," & 0
                    出力ﾃﾞｰﾀ = 出力ﾃﾞｰﾀ & "," & 0
                    出力ﾃﾞｰﾀ = 出力ﾃﾞｰﾀ & "," & 0
                    出力ﾃﾞｰﾀ = 出力ﾃﾞｰﾀ & "," & dr("tb1_H155")
                    出力ﾃﾞｰﾀ = 出力ﾃﾞｰﾀ & "," & 0
                    出力ﾃﾞｰﾀ = 出力ﾃﾞｰﾀ & "," & 0
                    出力ﾃﾞｰﾀ = 出力ﾃﾞｰﾀ & "," & 0
                    出力ﾃﾞｰﾀ = 出力ﾃﾞｰﾀ & "," & dr("tb1_H158")

                    sw.WriteLine(CNM_CUT(出力ﾃﾞｰﾀ))
                    OUTCNT = OUTCNT + 1
                Loop
            End If
            sw.Close()
            fileFlg = False

            GoTo PROC_EXIT

        Catch ex As Exception
            Throw New Exception("基FD024F4続05 " & ex.Message, ex)
        Finally
            If fileFlg = True Then sw.Close()
            ' And and AndAlso have equal precedence and are evaluated left to right, so both
            ' OUTCNT = 0 and File.Exists are evaluated first. A FileInfo is created only when both
            ' are true, which means Length is never read for a missing file.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            If dr IsNot Nothing Then dr.Dispose()
        End Try

PROC_EXIT:

        基FD024F4続05 = True

    End Function
    ''' <summary>
    ''' Has the same layout as 続05, with H192, H195 and H198 in the 3rd, 7th and 11th fields after
    ''' 基金番号. The difference is that it reads from 様式24HF043N instead of 様式24HF042N.
    ''' </summary>
    Public Function 基FD024F4続06(pPATH As String, pINDX As Integer, p行 As Integer, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim dr As OdbcDataReader = Nothing
        Dim sql As String = ""
        Dim whereKey As String
        Dim 出力ﾃﾞｰﾀ行 As String = ""
        Dim 出力ﾃﾞｰﾀ As String

        Dim sw As StreamWriter
        Dim enc As Encoding
        Dim fileFlg As Boolean = False

        Dim 年度 As Date
        Dim 年度文字列 As String
        Dim 都道府県番号 As String
        Dim 保険者番号 As String

        'SQL作成
        sql = ""
        sql = "select "
        sql += " tb1.年度 As tb1_年度"
        sql += ",tb1.都道府県番号 As tb1_都道府県番号"
        sql += ",tb1.保険者番号 As tb1_保険者番号"
        sql += ",tb1.H192" & pINDX.ToString("00") & " As tb1_H192"
        sql += ",tb1.H195" & pINDX.ToString("00") & " As tb1_H195"
        sql += ",tb1.H198" & pINDX.ToString("00") & " As tb1_H198"
        ' This is the only function here that reads 様式24HF043N.
        sql += " from 様式24HF043N As tb1 "

        whereKey = "" _
               & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" _
               & "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString() & "" _
               & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ).ToString() & ""
        sql += whereKey

        sql += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD024F4続06 = False

        enc = System.Text.Encoding.GetEncoding(932) 'シフトJIS（WindowsCodePage 932）を指定
        sw = New StreamWriter(pPATH, True, enc)

        fileFlg = True

        Try

            OUTCNT = 0

            dr = DBC.ExecuteSql2(sql)
            If (dr.HasRows = True) Then

                Do Until dr.Read = False

                    ' 年度・都道府県番号・保険者番号
                    年度 = CDate(dr("tb1_年度"))
                    年度文字列 = CStr(dr("tb1_年度"))
                    都道府県番号 = CStr(dr("tb1_都道府県番号"))
                    保険者番号 = Refer("保険者マスタ", "OLDHCD", "HCD=" & dr("tb1_保険者番号"))
                    If 保険者番号 = "0" Then
                        保険者番号 = ""
                    End If
                    保険者番号 = Val(CStr(If(保険者番号 = "", dr("tb1_保険者番号"), 保険者番号))).ToString("000")

                    出力ﾃﾞｰﾀ行 = p行.ToString("00")

                    出力ﾃﾞｰﾀ = ""
                    出力ﾃﾞｰﾀ = 出力ﾃﾞｰﾀ & """" & "4F8" & 出力ﾃﾞｰﾀ行 & 年度.ToString("yyyy").Substring(2, 2) & Val(dr("tb1_都道府県番号")).ToString("00") & 保険者番号 & """" 'データ区分
                    出力ﾃﾞｰﾀ = 出力ﾃﾞｰﾀ & "," & 0 '基金番号
                    出力ﾃﾞｰﾀ = 出力ﾃﾞｰﾀ & "," & 0
                    出力ﾃﾞｰﾀ = 出力ﾃﾞｰﾀ & "," & 0
                    出力ﾃﾞｰﾀ = 出力ﾃﾞｰﾀ & "," & dr("tb1_H192")
                    出力ﾃﾞｰﾀ = 出力ﾃﾞｰﾀ & "," & 0
                    出力ﾃﾞｰﾀ = 出力ﾃﾞｰﾀ & "," & 0
                    出力ﾃﾞｰﾀ = 出力ﾃﾞｰﾀ & "," & 0
                    出力ﾃﾞｰﾀ = 出力ﾃﾞｰﾀ & "," & dr("tb1_H195")
                    出力ﾃﾞｰﾀ = 出力ﾃﾞｰﾀ & "," & 0
                    出力ﾃﾞｰﾀ = 出力ﾃﾞｰﾀ & "," & 0
                    出力ﾃﾞｰﾀ = 出力ﾃﾞｰﾀ & "," & 0
                    出力ﾃﾞｰﾀ = 出力ﾃﾞｰﾀ & "," & dr("tb1_H198")

                    sw.WriteLine(CNM_CUT(出力ﾃﾞｰﾀ))
                    OUTCNT = OUTCNT + 1
                Loop
            End If
            sw.Close()
            fileFlg = False

            GoTo PROC_EXIT

        Catch ex As Exception
            Throw New Exception("基FD024F4続06 " & ex.Message, ex)
        Finally
            If fileFlg = True Then sw.Close()
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            If dr IsNot Nothing Then dr.Dispose()
        End Try

PROC_EXIT:

        基FD024F4続06 = True

    End Function
    Public Function 基FD024F4続13(pPATH As String, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim dr As OdbcDataReader = Nothing
        Dim sql As String = ""
        Dim whereKey As String
        Dim 出力ﾃﾞｰﾀ As String

        Dim sw As StreamWriter
        Dim enc As Encoding
        Dim fileFlg As Boolean = False

        Dim 年度 As Date
        Dim 年度文字列 As String
        Dim 都道府県番号 As String
        Dim 保険者番号 As String

        'SQL作成
        sql = ""
        sql = "select "
        sql += " tb1.年度 As tb1_年度"
        sql += ",tb1.都道府県番号 As tb1_都道府県番号"
        sql += ",tb1.保険者番号 As tb1_保険者番号"
        sql += ",tb1.H091I As tb1_H091I"
        sql += ",tb1.H211I As tb1_H211I"
        sql += ",tb1.H092I As tb1_H092I"
        sql += ",tb1.H093I As tb1_H093I"
        sql += ",tb1.H094I As tb1_H094I"
        sql += ",tb1.H212I As tb1_H212I"
        sql += ",tb1.H095I As tb1_H095I"
        sql += ",tb1.H096I As tb1_H096I"
        sql += ",tb1.H097I As tb1_H097I"
        sql += ",tb1.H213I As tb1_H213I"
        sql += ",tb1.H098I As tb1_H098I"
        sql += ",tb1.H099I As tb1_H099I"
        sql += ",tb1.H100I As tb1_H100I"
        ' The table is 様式24HF04N, which is not one of the 042N or 043N tables used by the other
        ' three functions.
        sql += " from 様式24HF04N As tb1 "

        whereKey = "" _
               & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" _
               & "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString() & "" _
               & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ).ToString() & ""
        sql += whereKey

        sql += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD024F4続13 = False

        enc = System.Text.Encoding.GetEncoding(932) 'シフトJIS（WindowsCodePage 932）を指定
        sw = New StreamWriter(pPATH, True, enc)

        fileFlg = True

        Try

            OUTCNT = 0

            dr = DBC.ExecuteSql2(sql)
            If (dr.HasRows = True) Then

                Do Until dr.Read = False

                    ' 年度・都道府県番号・保険者番号
                    年度 = CDate(dr("tb1_年度"))
                    年度文字列 = CStr(dr("tb1_年度"))
                    都道府県番号 = CStr(dr("tb1_都道府県番号"))
                    保険者番号 = Refer("保険者マスタ", "OLDHCD", "HCD=" & dr("tb1_保険者番号"))
                    If 保険者番号 = "0" Then
                        保険者番号 = ""
                    End If
                    保険者番号 = Val(CStr(If(保険者番号 = "", dr("tb1_保険者番号"), 保険者番号))).ToString("000")

                    出力ﾃﾞｰﾀ = ""
                    出力ﾃﾞｰﾀ = 出力ﾃﾞｰﾀ & """" & "4F825" & 年度.ToString("yyyy").Substring(2, 2) & Val(dr("tb1_都道府県番号")).ToString("00") & 保険者番号 & """" 'データ区分
                    出力ﾃﾞｰﾀ = 出力ﾃﾞｰﾀ & "," & 0 '基金番号
                    出力ﾃﾞｰﾀ = 出力ﾃﾞｰﾀ & "," & dr("tb1_H091I")
                    出力ﾃﾞｰﾀ = 出力ﾃﾞｰﾀ & "," & dr("tb1_H211I")
                    出力ﾃﾞｰﾀ = 出力ﾃﾞｰﾀ & "," & dr("tb1_H092I")
                    出力ﾃﾞｰﾀ = 出力ﾃﾞｰﾀ & "," & dr("tb1_H093I")
                    出力ﾃﾞｰﾀ = 出力ﾃﾞｰﾀ & "," & dr("tb1_H094I")
                    出力ﾃﾞｰﾀ = 出力ﾃﾞｰﾀ & "," & dr("tb1_H212I")
                    出力ﾃﾞｰﾀ = 出力ﾃﾞｰﾀ & "," & dr("tb1_H095I")
                    出力ﾃﾞｰﾀ = 出力ﾃﾞｰﾀ & "," & dr("tb1_H096I")
                    出力ﾃﾞｰﾀ = 出力ﾃﾞｰﾀ & "," & dr("tb1_H097I")
                    出力ﾃﾞｰﾀ = 出力ﾃﾞｰﾀ & "," & dr("tb1_H213I")
                    出力ﾃﾞｰﾀ = 出力ﾃﾞｰﾀ & "," & dr("tb1_H098I")
                    出力ﾃﾞｰﾀ = 出力ﾃﾞｰﾀ & "," & dr("tb1_H099I")
                    出力ﾃﾞｰﾀ = 出力ﾃﾞｰﾀ & "," & dr("tb1_H100I")

                    ' Key example: with a year ending in 23, prefecture 13 and insurer "007", the
                    ' key is 4F825 + 23 + 13 + 007 = "4F825231300 7" without the space, that is
                    ' "4F8252313007". It has the same length as a 4F8 key whose p行 is two digits.
                    sw.WriteLine(CNM_CUT(出力ﾃﾞｰﾀ))
                    OUTCNT = OUTCNT + 1
                Loop
            End If
            sw.Close()
            fileFlg = False

            GoTo PROC_EXIT

        Catch ex As Exception
            Throw New Exception("基FD024F4続13 " & ex.Message, ex)
        Finally
            If fileFlg = True Then sw.Close()
            ' As in the other functions, this deletes the file at pPATH when this call wrote
            ' nothing and the file is still empty.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                ' As in the other functions, the running total counts only lines written to files
                ' that were kept.
                CHKCNT = CHKCNT + OUTCNT
            End If
            If dr IsNot Nothing Then dr.Dispose()
        End Try

PROC_EXIT:

        基FD024F4続13 = True

    End Function
End Class
