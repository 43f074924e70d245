' Exports rows of the 様式2H and 様式21HF1 tables for one 年度, prefecture number and insurer number as
' comma-separated lines, appended to a Shift_JIS (code page 932) file. Each function queries the
' table, builds a quoted key from a fixed prefix, a record code, the year's last two digits, the
' prefecture and an insurer identifier, then appends that function's own field layout. They share
' the class-level counters OUTCNT and CHKCNT. OUTCNT is reset and counted per call, and each call
' adds it to CHKCNT. Any number of calls can target the same path, because the writer appends and
' a zero-row call removes the file only while it is still empty.
Option Strict Off
Imports Microsoft.VisualBasic
Imports System
Imports System.IO
Imports System.Web
Imports System.Data.SqlClient
Imports System.Text
Imports System.Web.HttpContext
Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Appends one line per matching 様式2H row with record code 2114 and thirteen numeric A-columns,
    ''' and returns True when it finishes without an exception.
    ''' </summary>
    Function 基FD02114(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim SQLTEXT As String
        Dim dbReader As System.Data.Odbc.OdbcDataReader = Nothing

        Dim strDATA As String = ""

        '抽出

        Dim WW_NENDO As DateTime

        SQLTEXT = ""
        SQLTEXT = "select "
        SQLTEXT += " tb1.年度 As tb1_年度"
        SQLTEXT += ",tb1.都道府県番号 As tb1_都道府県番号"
        SQLTEXT += ",tb1.保険者番号 As tb1_保険者番号"
        SQLTEXT += ",tb1.A111 As tb1_A111"
        SQLTEXT += ",tb1.A112 As tb1_A112"
        SQLTEXT += ",tb1.A112A As tb1_A112A"
        SQLTEXT += ",tb1.A112B As tb1_A112B"
        SQLTEXT += ",tb1.A114 As tb1_A114"
        SQLTEXT += ",tb1.A115 As tb1_A115"
        SQLTEXT += ",tb1.A115A As tb1_A115A"
        SQLTEXT += ",tb1.A115B As tb1_A115B"
        SQLTEXT += ",tb1.A117 As tb1_A117"
        SQLTEXT += ",tb1.A118 As tb1_A118"
        SQLTEXT += ",tb1.A118A As tb1_A118A"
        SQLTEXT += ",tb1.A118B As tb1_A118B"
        SQLTEXT += ",tb1.A120 As tb1_A120"
        SQLTEXT += " from " & "様式2H" & " As tb1 "
        ' The year is embedded as a quoted literal with single quotes doubled. The prefecture and
        ' insurer arguments go through Val, so they are embedded as numbers, and a non-numeric
        ' argument becomes 0.
        SQLTEXT += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " & "  and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString() & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ).ToString()
        SQLTEXT += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD02114 = False
        Dim enc As Encoding = System.Text.Encoding.GetEncoding(932)
        ' The writer is opened before the Try, so a failure to open the file propagates unwrapped
        ' and bypasses the Finally cleanup and counter update.
        Dim fi As IO.StreamWriter = New StreamWriter(pPATH, True, enc)

        Dim SW_Strat As Boolean = False    'ファイル開いているかどうか
        SW_Strat = True
        Try
            Dim WK_SIKIBETU As String
            Dim WK_NENDO As String
            Dim WK_PREFNO As String
            Dim WK_HOKENNO As String
            Const TCD1 As String = "0"


            ' OUTCNT is reset before the query runs, so if ExecuteSql2 throws, the Finally block
            ' sees zero rows for this call.
            OUTCNT = 0
            dbReader = DBC.ExecuteSql2(SQLTEXT)

            If dbReader.HasRows = True Then
                While dbReader.Read = True
                    ' Under Option Strict Off, the year column is converted implicitly to DateTime
                    ' here, so a stored value that cannot be read as a date raises an exception
                    ' inside the Try.
                    WW_NENDO = dbReader("tb1_年度")
                    WK_NENDO = dbReader("tb1_年度")
                    WK_PREFNO = dbReader("tb1_都道府県番号")
                    ' Looks up the insurer's OLDHCD in 保険者マスタ by HCD. A result of "0" is treated
                    ' as no old code, and the row's own insurer number is used instead.
                    WK_HOKENNO = Refer("保険者マスタ", "OLDHCD", "HCD=" & dbReader("tb1_保険者番号"))
                    If WK_HOKENNO = "0" Then
                        WK_HOKENNO = ""
                    End If
                    ' Val and the "000" format pad to at least three digits without truncating.
                    ' With no old code and an insurer number of 5, this gives "005". An old code
                    ' of 1234 stays "1234", which lengthens the key.
                    WK_SIKIBETU = (Val(CStr(If(WK_HOKENNO = "", dbReader("tb1_保険者番号"), WK_HOKENNO))).ToString("000"))

                    strDATA = ""
                    ' Key example: year 2019, prefecture 13, identifier "005" gives "0" & "2114" &
                    ' "19" & "13" & "005", written with its quotes as "021141913005".
                    strDATA = """" & TCD1 & "2114" & WW_NENDO.ToString("yyyy").Substring(2, 2) & Val(dbReader("tb1_都道府県番号")).ToString("00") & WK_SIKIBETU & """"
                    strDATA = strDATA & "," & dbReader("tb1_A111")
                    strDATA = strDATA & "," & dbReader("tb1_A112")
                    strDATA = strDATA & "," & dbReader("tb1_A112A")
                    strDATA = strDATA & "," & dbReader("tb1_A112B")
                    strDATA = strDATA & "," & dbReader("tb1_A114")
                    strDATA = strDATA & "," & dbReader("tb1_A115")
                    strDATA = strDATA & "," & dbReader("tb1_A115A")
                    strDATA = strDATA & "," & dbReader("tb1_A115B")
                    strDATA = strDATA & "," & dbReader("tb1_A117")
                    strDATA = strDATA & "," & dbReader("tb1_A118")
                    strDATA = strDATA & "," & dbReader("tb1_A118A")
                    strDATA = strDATA & "," & dbReader("tb1_A118B")
                    strDATA = strDATA & "," & dbReader("tb1_A120")

                    ' Each assembled line passes through CNM_CUT before it is written, and the
                    ' count advances only after the write returns.
                    fi.WriteLine(CNM_CUT(strDATA))
                    OUTCNT = OUTCNT + 1

                End While
            End If
            ' Closing here and clearing SW_Strat keeps the Finally block from closing the writer a
            ' second time on the normal path.
            fi.Close()
            SW_Strat = False

            ' The jump out of the Try still runs the Finally block before reaching Step_end.
            GoTo Step_end
        Catch ex As Exception
            ' Rethrows with the function name prefixed and the original exception kept as the
            ' inner exception, so the caller never receives False. The Finally block runs first,
            ' so the file may already be deleted or CHKCNT already updated.
            Throw New Exception("基FD02114 " & ex.Message, ex)
        Finally
            If SW_Strat = True Then
                fi.Close()
            End If
            ' Because the file is opened for append, a call that writes no rows deletes the file
            ' only while it is empty, keeping records earlier calls appended to it. This block also runs when an
            ' exception is thrown, so rows written before a failure are kept and still added to
            ' CHKCNT.
            If OUTCNT = 0 And IO.File.Exists(pPATH) AndAlso New IO.FileInfo(pPATH).Length = 0 Then
                IO.File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            If dbReader IsNot Nothing Then
                dbReader.Dispose()
            End If
        End Try
' Reached only after a successful pass, including a pass where the query returned no rows.
Step_end:
        基FD02114 = True
    End Function
    ''' <summary>
    ''' Uses the same query filter, key and file handling as 基FD02114 but record code 2115, and
    ''' writes twelve numeric fields.
    ''' </summary>
    Function 基FD02115(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim SQLTEXT As String
        Dim dbReader As System.Data.Odbc.OdbcDataReader = Nothing

        Dim strDATA As String = ""

        '抽出

        Dim WW_NENDO As DateTime

        SQLTEXT = ""
        SQLTEXT = "select "
        SQLTEXT += " tb1.年度 As tb1_年度"
        SQLTEXT += ",tb1.都道府県番号 As tb1_都道府県番号"
        SQLTEXT += ",tb1.保険者番号 As tb1_保険者番号"
        SQLTEXT += ",tb1.A113 As tb1_A113"
        SQLTEXT += ",tb1.A116 As tb1_A116"
        SQLTEXT += ",tb1.A119 As tb1_A119"
        SQLTEXT += " from " & "様式2H" & " As tb1 "
        SQLTEXT += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " & "  and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString() & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ).ToString()
        SQLTEXT += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD02115 = False
        Dim enc As Encoding = System.Text.Encoding.GetEncoding(932)
        Dim fi As IO.StreamWriter = New StreamWriter(pPATH, True, enc)

        Dim SW_Strat As Boolean = False    'ファイル開いているかどうか
        SW_Strat = True
        Try
            Dim WK_SIKIBETU As String
            Dim WK_NENDO As String
            Dim WK_PREFNO As String
            Dim WK_HOKENNO As String
            Const TCD1 As String = "0"


            OUTCNT = 0
            dbReader = DBC.ExecuteSql2(SQLTEXT)

            If dbReader.HasRows = True Then
                While dbReader.Read = True
                    WW_NENDO = dbReader("tb1_年度")
                    WK_NENDO = dbReader("tb1_年度")
                    WK_PREFNO = dbReader("tb1_都道府県番号")
                    WK_HOKENNO = Refer("保険者マスタ", "OLDHCD", "HCD=" & dbReader("tb1_保険者番号"))
                    If WK_HOKENNO = "0" Then
                        WK_HOKENNO = ""
                    End If
                    WK_SIKIBETU = (Val(CStr(If(WK_HOKENNO = "", dbReader("tb1_保険者番号"), WK_HOKENNO))).ToString("000"))

                    strDATA = ""
                    ' In each group of four fields, the first three are written as 0 and the
                    ' fourth carries A113, A116 or A119, so those values land in positions 4, 8
                    ' and 12.
                    strDATA = """" & TCD1 & "2115" & WW_NENDO.ToString("yyyy").Substring(2, 2) & Val(dbReader("tb1_都道府県番号")).ToString("00") & WK_SIKIBETU & """"
                    strDATA = strDATA & "," & 0
                    strDATA = strDATA & "," & 0
                    strDATA = strDATA & "," & 0
                    strDATA = strDATA & "," & dbReader("tb1_A113")
                    strDATA = strDATA & "," & 0
                    strDATA = strDATA & "," & 0
                    strDATA = strDATA & "," & 0
                    strDATA = strDATA & "," & dbReader("tb1_A116")
                    strDATA = strDATA & "," & 0
                    strDATA = strDATA & "," & 0
                    strDATA = strDATA & "," & 0
                    strDATA = strDATA & "," & dbReader("tb1_A119")

                    fi.WriteLine(CNM_CUT(strDATA))
                    OUTCNT = OUTCNT + 1

                End While
            End If
            fi.Close()
            SW_Strat = False

            GoTo Step_end
        Catch ex As Exception
            Throw New Exception("基FD02115 " & ex.Message, ex)
        Finally
            If SW_Strat = True Then
                fi.Close()
            End If
            ' A zero-row call deletes the appended file only while empty, keeping earlier records; otherwise this
            ' call's count is added to the running total.
            If OUTCNT = 0 And IO.File.Exists(pPATH) AndAlso New IO.FileInfo(pPATH).Length = 0 Then
                IO.File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            If dbReader IsNot Nothing Then
                dbReader.Dispose()
            End If
        End Try
Step_end:
        基FD02115 = True
    End Function
    ''' <summary>
    ''' Writes record code 2115's sibling layout, 2116, which has three input-flag fields per 様式2H
    ''' row, using the same key, file and counter handling as 基FD02114.
    ''' </summary>
    Function 基FD02116(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim SQLTEXT As String
        Dim dbReader As System.Data.Odbc.OdbcDataReader = Nothing

        Dim strDATA As String = ""

        '抽出

        Dim WW_NENDO As DateTime

        SQLTEXT = ""
        SQLTEXT = "select "
        SQLTEXT += " tb1.年度 As tb1_年度"
        SQLTEXT += ",tb1.都道府県番号 As tb1_都道府県番号"
        SQLTEXT += ",tb1.保険者番号 As tb1_保険者番号"
        SQLTEXT += ",tb1.入力フラグ As tb1_入力フラグ"
        SQLTEXT += ",tb1.入力フラグ２ As tb1_入力フラグ２"
        SQLTEXT += ",tb1.入力フラグ３ As tb1_入力フラグ３"
        SQLTEXT += " from " & "様式2H" & " As tb1 "
        SQLTEXT += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " & "  and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString() & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ).ToString()
        SQLTEXT += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD02116 = False
        Dim enc As Encoding = System.Text.Encoding.GetEncoding(932)
        Dim fi As IO.StreamWriter = New StreamWriter(pPATH, True, enc)

        Dim SW_Strat As Boolean = False    'ファイル開いているかどうか
        SW_Strat = True
        Try
            Dim WK_SIKIBETU As String
            Dim WK_NENDO As String
            Dim WK_PREFNO As String
            Dim WK_HOKENNO As String
            Const TCD1 As String = "0"


            OUTCNT = 0
            dbReader = DBC.ExecuteSql2(SQLTEXT)

            If dbReader.HasRows = True Then
                While dbReader.Read = True
                    WW_NENDO = dbReader("tb1_年度")
                    WK_NENDO = dbReader("tb1_年度")
                    WK_PREFNO = dbReader("tb1_都道府県番号")
                    WK_HOKENNO = Refer("保険者マスタ", "OLDHCD", "HCD=" & dbReader("tb1_保険者番号"))
                    If WK_HOKENNO = "0" Then
                        WK_HOKENNO = ""
                    End If
                    WK_SIKIBETU = (Val(CStr(If(WK_HOKENNO = "", dbReader("tb1_保険者番号"), WK_HOKENNO))).ToString("000"))

                    strDATA = ""
                    strDATA = """" & TCD1 & "2116" & WW_NENDO.ToString("yyyy").Substring(2, 2) & Val(dbReader("tb1_都道府県番号")).ToString("00") & WK_SIKIBETU & """"
                    ' The + binds tighter than &, so each flag is added to 0 numerically through
                    ' late binding before being concatenated. A flag value that cannot take part
                    ' in numeric addition raises an exception, which is wrapped by the Catch.
                    strDATA = strDATA & "," & dbReader("tb1_入力フラグ") + 0
                    strDATA = strDATA & "," & dbReader("tb1_入力フラグ２") + 0
                    strDATA = strDATA & "," & dbReader("tb1_入力フラグ３") + 0

                    fi.WriteLine(CNM_CUT(strDATA))
                    OUTCNT = OUTCNT + 1

                End While
            End If
            fi.Close()
            SW_Strat = False

            GoTo Step_end
        Catch ex As Exception
            Throw New Exception("基FD02116 " & ex.Message, ex)
        Finally
            If SW_Strat = True Then
                fi.Close()
            End If
            ' A zero-row call deletes the appended file only while empty, keeping earlier records; otherwise this
            ' call's count is added to the running total.
            If OUTCNT = 0 And IO.File.Exists(pPATH) AndAlso New IO.FileInfo(pPATH).Length = 0 Then
                IO.File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            If dbReader IsNot Nothing Then
                dbReader.Dispose()
            End If
        End Try
Step_end:
        基FD02116 = True
    End Function
    ''' <summary>
    ''' Exports one indexed column set of 様式21HF1. pINDX picks the two-digit column suffix, and p行
    ''' becomes the two-digit row number in the key. A caller therefore invokes it once per index
    ''' and row pair, usually on the same path so the lines accumulate.
    ''' </summary>
    Function 基FD021F101(ByVal pPATH As String, ByVal pINDX As Integer, ByVal p行 As Integer, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim SQLTEXT As String
        Dim dbReader As System.Data.Odbc.OdbcDataReader = Nothing

        Dim strDATA As String = ""

        '抽出

        Dim WW_NENDO As DateTime

        SQLTEXT = ""
        SQLTEXT = "select "
        SQLTEXT += " tb1.年度 As tb1_年度"
        SQLTEXT += ",tb1.都道府県番号 As tb1_都道府県番号"
        SQLTEXT += ",tb1.保険者番号 As tb1_保険者番号"

        ' The "00" format pads the index to two digits, so pINDX 3 selects H01003. Every indexed
        ' column is aliased without its suffix, so the row-reading code below works for any index.
        SQLTEXT += ",tb1.H010" & pINDX.ToString("00") & " As tb1_H010"
        SQLTEXT += ",tb1.H011" & pINDX.ToString("00") & " As tb1_H011"
        SQLTEXT += ",tb1.H012" & pINDX.ToString("00") & " As tb1_H012"
        SQLTEXT += ",tb1.H013" & pINDX.ToString("00") & " As tb1_H013"
        SQLTEXT += ",tb1.H014" & pINDX.ToString("00") & " As tb1_H014"
        SQLTEXT += ",tb1.H015" & pINDX.ToString("00") & " As tb1_H015"
        SQLTEXT += ",tb1.H016" & pINDX.ToString("00") & " As tb1_H016"
        SQLTEXT += ",tb1.H017" & pINDX.ToString("00") & " As tb1_H017"
        SQLTEXT += ",tb1.H018" & pINDX.ToString("00") & " As tb1_H018"
        SQLTEXT += ",tb1.H019" & pINDX.ToString("00") & " As tb1_H019"
        SQLTEXT += ",tb1.H020" & pINDX.ToString("00") & " As tb1_H020"
        SQLTEXT += ",tb1.H022" & pINDX.ToString("00") & " As tb1_H022"

        SQLTEXT += " from " & "様式21HF1" & " As tb1 "
        SQLTEXT += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " & "  and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString() & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ).ToString()
        SQLTEXT += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD021F101 = False
        Dim enc As Encoding = System.Text.Encoding.GetEncoding(932)
        Dim fi As IO.StreamWriter = New StreamWriter(pPATH, True, enc)

        Dim SW_Strat As Boolean = False    'ファイル開いているかどうか
        SW_Strat = True
        Try
            Dim WK_SIKIBETU As String
            Dim WK_NENDO As String
            Dim WK_PREFNO As String
            Dim WK_HOKENNO As String
            ' The three-character prefix "1F1" replaces the single "0" used by the 211x exports,
            ' so these keys are two characters longer.
            Const TCD1 As String = "1F1"


            OUTCNT = 0
            dbReader = DBC.ExecuteSql2(SQLTEXT)

            If dbReader.HasRows = True Then
                While dbReader.Read = True
                    WW_NENDO = dbReader("tb1_年度")
                    WK_NENDO = dbReader("tb1_年度")
                    WK_PREFNO = dbReader("tb1_都道府県番号")
                    WK_HOKENNO = Refer("保険者マスタ", "OLDHCD", "HCD=" & dbReader("tb1_保険者番号"))
                    If WK_HOKENNO = "0" Then
                        WK_HOKENNO = ""
                    End If
                    WK_SIKIBETU = (Val(CStr(If(WK_HOKENNO = "", dbReader("tb1_保険者番号"), WK_HOKENNO))).ToString("000"))
                    ' Like the index, the row number is padded to two digits but not truncated. A
                    ' value of 100 or more lengthens the key.
                    Dim wkR As String = p行.ToString("00")

                    strDATA = ""
                    ' Key example: p行 4, year 2019, prefecture 13, identifier "005" gives "1F1" &
                    ' "04" & "19" & "13" & "005", or "1F104191 3005" without the space, that is
                    ' "1F10419130 05" joined as "1F1041913005".
                    strDATA = """" & TCD1 & wkR & WW_NENDO.ToString("yyyy").Substring(2, 2) & Val(dbReader("tb1_都道府県番号")).ToString("00") & WK_SIKIBETU & """"
                    ' H010 is the only column written as a quoted text field. Embedded double
                    ' quotes are doubled so the field stays intact, while the remaining columns
                    ' are written unquoted.
                    strDATA = strDATA & ",""" & dbReader("tb1_H010").ToString().Replace("""", """""") & """"
                    strDATA = strDATA & "," & dbReader("tb1_H011")
                    strDATA = strDATA & "," & dbReader("tb1_H012")
                    strDATA = strDATA & "," & dbReader("tb1_H013")
                    strDATA = strDATA & "," & dbReader("tb1_H014")
                    strDATA = strDATA & "," & dbReader("tb1_H015")
                    strDATA = strDATA & "," & dbReader("tb1_H016")
                    strDATA = strDATA & "," & dbReader("tb1_H017")
                    strDATA = strDATA & "," & dbReader("tb1_H018")
                    strDATA = strDATA & "," & dbReader("tb1_H019")
                    strDATA = strDATA & "," & dbReader("tb1_H020")
                    strDATA = strDATA & "," & dbReader("tb1_H022")

                    fi.WriteLine(CNM_CUT(strDATA))
                    OUTCNT = OUTCNT + 1

                End While
            End If
            fi.Close()
            SW_Strat = False

            GoTo Step_end
        Catch ex As Exception
            ' Wrapped like the other exports. The message names this function but not the index or
            ' row, so a caller that needs them must add them itself.
            Throw New Exception("基FD021F101 " & ex.Message, ex)
        Finally
            If SW_Strat = True Then
                fi.Close()
            End If
            ' A zero-row call deletes the appended file only while empty, keeping earlier records; otherwise this
            ' call's count is added to the running total.
            If OUTCNT = 0 And IO.File.Exists(pPATH) AndAlso New IO.FileInfo(pPATH).Length = 0 Then
                IO.File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            ' The reader is disposed last, after the file decision. This also covers the case
            ' where the query threw and the reader stayed Nothing.
            If dbReader IsNot Nothing Then
                dbReader.Dispose()
            End If
        End Try
Step_end:
        基FD021F101 = True
    End Function



End Class
