' Writes fixed-layout CSV lines from 様式22HF32 to Shift_JIS text files and keeps the rows of
' 様式22HF32 and 様式22HF32N in step with the in-memory CONTL table. Each of the three export methods
' selects the rows for one year, prefecture number and insurer number, and appends one line per
' row to pPATH. The export methods share the class-level counters OUTCNT and CHKCNT. The 削 and 前
' methods walk CONTL row by row. They delete rows whose flag column is 0 and insert keys whose
' flag column is 1.
Option Strict Off
Option Explicit On

Imports System.IO

Partial Public Class FPDCLASSck

    '①**************************************************************************************************
    '　機能：基本FD22団体確認一覧表      FD22F303出力
    '　引数：戻り値  OK = True , NG = False
    '　備考：
    '***************************************************************************************************
    Public Function 基FD022F303(ByVal pPATH As String,
                               ByVal pINDX As Integer,
                               ByVal p行 As Integer,
                               ByVal pﾈﾝﾄﾞ As String,
                               ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String,
                               ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim strSQL As String
        Dim dbREAD As System.Data.Odbc.OdbcDataReader = Nothing

        Dim wk保険者 As String
        Dim wk保険者番号 As String

        Dim OutL As String = ""
        Dim FileOpenFlg As Boolean = False

        基FD022F303 = False

        ' The selected H columns are built from pINDX in two digits and aliased back to fixed
        ' names, so the reading code is the same for every index: pINDX 3 reads H09103 as
        ' tb1_H091. The year is quoted with its single quotes doubled. Prefecture and insurer pass
        ' through Val, so text such as "13x" becomes 13 and non-numeric text becomes 0.
        strSQL = ""
        strSQL &= "select "
        strSQL &= " tb1.年度 As tb1_年度"
        strSQL &= ",tb1.都道府県番号 As tb1_都道府県番号"
        strSQL &= ",tb1.保険者番号 As tb1_保険者番号"
        strSQL &= ",tb1.H091" & pINDX.ToString("00") & " As tb1_H091"
        strSQL &= ",tb1.H098" & pINDX.ToString("00") & " As tb1_H098"
        strSQL &= ",tb1.H099" & pINDX.ToString("00") & " As tb1_H099"
        strSQL &= ",tb1.H100" & pINDX.ToString("00") & " As tb1_H100"
        strSQL &= " from 様式22HF32 As tb1 "
        strSQL &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' "
        strSQL &= "  and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & " "
        strSQL &= "  and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ) & ""

        strSQL &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        ' The file is opened in append mode with code page 932 (Shift_JIS) before the Try.
        ' FileOpenFlg records that Finally must still close it if the body fails before the normal
        ' Close.
        Dim sw As New StreamWriter(pPATH, True, System.Text.Encoding.GetEncoding(932))
        FileOpenFlg = True

        Try

            ' OUTCNT is shared class state and is reset on each call, so the Finally test counts
            ' only the lines this call wrote.
            OUTCNT = 0
            dbREAD = DBC.ExecuteSql2(strSQL)
            If dbREAD.HasRows Then

                'FDforパラメ作成 前
                While dbREAD.Read
                    ' Option Strict Off lets the year column convert implicitly to DateTime. Only
                    ' the last two digits of its year reach the output key.
                    Dim y As DateTime = dbREAD("tb1_年度")

                    wk保険者 = dbREAD("tb1_年度")
                    wk保険者 = dbREAD("tb1_都道府県番号")

                    ' The value Refer returns for 保険者マスタ / OLDHCD, looked up by this row's HCD,
                    ' replaces the insurer number when present. A returned "0" counts as no value.
                    wk保険者番号 = Refer("保険者マスタ", "OLDHCD", "HCD=" & dbREAD("tb1_保険者番号"))
                    If wk保険者番号 = "0" Then wk保険者番号 = ""

                    ' Val followed by "000" pads to three digits. With no OLDHCD and insurer 7
                    ' this gives "007", OLDHCD "45" gives "045", and numbers above 999 keep all
                    ' their digits.
                    wk保険者番号 = Val(CStr(If(wk保険者番号 <> "", wk保険者番号, dbREAD("tb1_保険者番号")))).ToString("000")

                    Dim s行 As String = p行.ToString("00")
                    OutL = ""
                    ' The quoted key is "2F3", then p行 in two digits, the two-digit year, the
                    ' two-digit prefecture and the three-digit insurer. For p行 5, year 2021,
                    ' prefecture 13 and insurer 7 the key is "2F3052113007".
                    OutL &= """" & "2F3" & s行 & y.ToString("yyyy").Substring(2, 2) & Val(dbREAD("tb1_都道府県番号")).ToString("00") & wk保険者番号 & """" '20220801
                    ' A constant 0 always fills the second field, ahead of the four H values.
                    OutL &= "," & 0 '20220801
                    OutL &= ("," & dbREAD("tb1_H091"))
                    OutL &= ("," & dbREAD("tb1_H098"))
                    OutL &= ("," & dbREAD("tb1_H099"))
                    OutL &= ("," & dbREAD("tb1_H100"))

                    ' CNM_CUT is applied to the whole assembled line before it is written. Each
                    ' written line increments OUTCNT.
                    sw.WriteLine(CNM_CUT(OutL))
                    OUTCNT += 1

                End While     '-----> dbREAD.Read Loop End
            End If
            ' On the normal path the writer is closed here and the flag cleared, so Finally does
            ' not close it a second time.
            sw.Close()
            FileOpenFlg = False

        Catch ex As Exception
            ' Every failure is rethrown with the method name as a prefix, so the function never
            ' returns False. Callers see failure only as an exception.
            Throw New Exception("基FD022F303 " & ex.Message, ex)
        Finally
            ' This close runs only when the body threw before the normal Close.
            If FileOpenFlg = True Then
                sw.Close()
            End If
            ' Because the writer appends, a call that writes no rows deletes the file only while
            ' it is empty, keeping lines an earlier call wrote to pPATH. A failed query also lands here with
            ' OUTCNT at 0.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) = True AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                ' CHKCNT keeps a running total of lines across all export calls on this instance.
                ' It is not reset here.
                CHKCNT += OUTCNT
            End If
            ' dbREAD is still Nothing when ExecuteSql2 itself threw, so the test avoids disposing
            ' a missing reader.
            If dbREAD IsNot Nothing Then
                dbREAD.Dispose()        'データリーダー破棄
            End If
        End Try
        基FD022F303 = True
    End Function

    '②**************************************************************************************************
    '　機能：基本FD22団体確認一覧表      FD22F304出力
    '　引数：戻り値  OK = True , NG = False
    '　備考：
    '***************************************************************************************************
    Public Function 基FD022F304(ByVal pPATH As String,
                               ByVal pINDX As Integer,
                               ByVal p行 As Integer,
                               ByVal pﾈﾝﾄﾞ As String,
                               ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String,
                               ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim strSQL As String
        Dim dbREAD As System.Data.Odbc.OdbcDataReader = Nothing

        Dim wk保険者 As String
        Dim wk保険者番号 As String

        Dim OutL As String = ""
        Dim FileOpenFlg As Boolean = False

        基FD022F304 = False

        strSQL = ""
        strSQL &= "select "
        strSQL &= " tb1.年度 As tb1_年度"
        strSQL &= ",tb1.都道府県番号 As tb1_都道府県番号"
        strSQL &= ",tb1.保険者番号 As tb1_保険者番号"
        ' The columns are the same as in 基FD022F303, using H101, H108, H109 and H110 with the same
        ' pINDX suffix and fixed aliases.
        strSQL &= ",tb1.H101" & pINDX.ToString("00") & " As tb1_H101"
        strSQL &= ",tb1.H108" & pINDX.ToString("00") & " As tb1_H108"
        strSQL &= ",tb1.H109" & pINDX.ToString("00") & " As tb1_H109"
        strSQL &= ",tb1.H110" & pINDX.ToString("00") & " As tb1_H110"
        strSQL &= " from 様式22HF32 As tb1 "
        strSQL &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' "
        strSQL &= "  and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & " "
        strSQL &= "  and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ) & ""

        strSQL &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        Dim sw As New StreamWriter(pPATH, True, System.Text.Encoding.GetEncoding(932))
        FileOpenFlg = True

        Try

            OUTCNT = 0
            dbREAD = DBC.ExecuteSql2(strSQL)
            If dbREAD.HasRows Then

                'FDforパラメ作成 前
                While dbREAD.Read
                    Dim y As DateTime = dbREAD("tb1_年度")

                    wk保険者 = dbREAD("tb1_年度")
                    wk保険者 = dbREAD("tb1_都道府県番号")

                    wk保険者番号 = Refer("保険者マスタ", "OLDHCD", "HCD=" & dbREAD("tb1_保険者番号"))
                    If wk保険者番号 = "0" Then wk保険者番号 = ""

                    wk保険者番号 = Val(CStr(If(wk保険者番号 <> "", wk保険者番号, dbREAD("tb1_保険者番号")))).ToString("000")

                    Dim s行 As String = p行.ToString("00")
                    OutL = ""
                    ' The key layout matches 基FD022F303 exactly, including the "2F3" prefix and
                    ' the p行 number. Only the four value columns differ.
                    OutL &= """" & "2F3" & s行 & y.ToString("yyyy").Substring(2, 2) & Val(dbREAD("tb1_都道府県番号")).ToString("00") & wk保険者番号 & """" '20220801
                    OutL &= "," & 0 '20220801
                    OutL &= ("," & dbREAD("tb1_H101"))
                    OutL &= ("," & dbREAD("tb1_H108"))
                    OutL &= ("," & dbREAD("tb1_H109"))
                    OutL &= ("," & dbREAD("tb1_H110"))

                    sw.WriteLine(CNM_CUT(OutL))
                    OUTCNT += 1

                End While     '-----> dbREAD.Read Loop End
            End If
            sw.Close()
            FileOpenFlg = False

        Catch ex As Exception
            Throw New Exception("基FD022F304 " & ex.Message, ex)
        Finally
            If FileOpenFlg = True Then
                sw.Close()
            End If
            ' Keeps the same rule as 基FD022F303: a call with no rows deletes pPATH only while it
            ' is still empty. Otherwise this call's count is added to CHKCNT.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) = True AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            If dbREAD IsNot Nothing Then
                dbREAD.Dispose()        'データリーダー破棄
            End If
        End Try
        基FD022F304 = True
    End Function

    '③**************************************************************************************************
    '　機能：基本FD22団体確認一覧表      FD22F305出力
    '　引数：戻り値  OK = True , NG = False
    '　備考：
    '***************************************************************************************************
    Public Function 基FD022F305(ByVal pPATH As String,
                               ByVal pﾈﾝﾄﾞ As String,
                               ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String,
                               ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim strSQL As String
        Dim dbREAD As System.Data.Odbc.OdbcDataReader = Nothing

        Dim wk保険者 As String
        Dim wk保険者番号 As String

        Dim OutL As String = ""
        Dim FileOpenFlg As Boolean = False

        基FD022F305 = False

        strSQL = ""
        strSQL &= "select "
        strSQL &= " tb1.年度 As tb1_年度"
        strSQL &= ",tb1.都道府県番号 As tb1_都道府県番号"
        strSQL &= ",tb1.保険者番号 As tb1_保険者番号"
        ' No pINDX suffix is used here. The only value exported is the input flag column.
        strSQL &= ",tb1.入力フラグ As tb1_入力フラグ"
        strSQL &= " from 様式22HF32 As tb1 "
        strSQL &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' "
        strSQL &= "  and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & " "
        strSQL &= "  and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ) & ""

        strSQL &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        Dim sw As New StreamWriter(pPATH, True, System.Text.Encoding.GetEncoding(932))
        FileOpenFlg = True

        Try

            OUTCNT = 0
            dbREAD = DBC.ExecuteSql2(strSQL)
            If dbREAD.HasRows Then

                'FDforパラメ作成 前
                While dbREAD.Read
                    Dim y As DateTime = dbREAD("tb1_年度")

                    wk保険者 = dbREAD("tb1_年度")
                    wk保険者 = dbREAD("tb1_都道府県番号")

                    wk保険者番号 = Refer("保険者マスタ", "OLDHCD", "HCD=" & dbREAD("tb1_保険者番号"))
                    If wk保険者番号 = "0" Then wk保険者番号 = ""

                    wk保険者番号 = Val(CStr(If(wk保険者番号 <> "", wk保険者番号, dbREAD("tb1_保険者番号")))).ToString("000")

                    OutL = ""
                    ' A fixed "2F317" takes the place of "2F3" plus a row number. Year 2021,
                    ' prefecture 13 and insurer 7 give "2F3172113007".
                    OutL &= """" & "2F317" & y.ToString("yyyy").Substring(2, 2) & Val(dbREAD("tb1_都道府県番号")).ToString("00") & wk保険者番号 & """"
                    ' Unlike the other two exports there is no constant 0 field. The line is the
                    ' key followed by the flag alone.
                    OutL &= ("," & dbREAD("tb1_入力フラグ"))

                    sw.WriteLine(CNM_CUT(OutL))
                    OUTCNT += 1

                End While     '-----> dbREAD.Read Loop End
            End If
            sw.Close()
            FileOpenFlg = False

        Catch ex As Exception
            Throw New Exception("基FD022F305 " & ex.Message, ex)
        Finally
            If FileOpenFlg = True Then
                sw.Close()
            End If
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) = True AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            If dbREAD IsNot Nothing Then
                dbREAD.Dispose()        'データリーダー破棄
            End If
        End Try
        基FD022F305 = True
    End Function

    '***************************************************************************************************
    '　機能：FD22F32 SQL Server DB UPDATE 前
    '　引数：戻り値  正常 = True
    '　備考：
    '***************************************************************************************************
    Public Function 基FD022F32削() As Boolean
        Dim iwork As Integer
        Dim sSql As String

        基FD022F32削 = False

        Try

            sSql = ""
            ' CONTL is walked along its second dimension. The walk stops at the first row whose
            ' column 0 is empty, so rows after a blank row are never examined.
            For R As Integer = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, R) = "" Then
                    Exit For
                End If

                ' Only rows with column 106 equal to 1 and column 22 equal to 0 are deleted from
                ' 様式22HF32. 基FD022F32前 inserts the opposite case, where column 22 is 1.
                If CONTL(106, R) = 1 And CONTL(22, R) = 0 Then
                    Dim wYmd As String = CONTL(01, R)
                    ' Column 1 is read as yyyyMMdd text: "20210401" is parsed as 2021/04/01, and
                    ' the resulting Date is then turned into text by VB's implicit Date-to-String
                    ' conversion. Text shorter than eight characters throws, and the error is
                    ' rethrown with the method name.
                    Dim wnendo As String = DateTime.Parse(wYmd.Substring(0, 4) & "/" & wYmd.Substring(4, 2) & "/" & wYmd.Substring(6, 2))

                    sSql = ""
                    sSql &= "DELETE FROM 様式22HF32"
                    sSql &= " WHERE "
                    ' The year text is whatever the Date-to-String conversion produced, embedded
                    ' as a quoted literal.
                    sSql &= "年度 = '" & wnendo & "'"
                    sSql &= " AND 都道府県番号 = " & Val(CONTL(02, R))
                    sSql &= " AND 保険者番号 = " & Val(CONTL(03, R))

                    iwork = DBC.ExecuteSql5(sSql)

                End If

            Next  'R-Loop End

            基FD022F32削 = True
        Catch ex As Exception
            Throw New Exception("基FD022F32削 " & ex.Message, ex)
        End Try

    End Function

    '***************************************************************************************************
    '　機能：FD22F32 SQL Server DB INSERT 前
    '　引数：戻り値  正常 = True
    '　備考：
    '***************************************************************************************************
    Public Function 基FD022F32前(ByVal gﾈﾝﾄﾞ As String, ByVal gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim iwork As Integer = 0
        Dim sSql As String

        基FD022F32前 = False

        Try


            sSql = ""
            For R As Integer = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, R) = "" Then
                    Exit For
                End If

                ' A row is inserted only when four conditions hold. CONTL column 2 must equal the
                ' requested prefecture in two digits (gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ "7" compares as "07"), Exist
                ' must return true for this insurer under the year and prefecture filter, and
                ' columns 106 and 22 must both be 1. VB's And does not short-circuit, so Exist
                ' runs for every scanned row.
                If CONTL(2, R) = Val(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString("00") _
                And Exist(2, Decimal.Parse(CONTL(03, R)), "様式22HF32", "保険者番号", _
                          "年度 = '" & Replace(gﾈﾝﾄﾞ, "'", "''") & "'" _
                        & " AND 都道府県番号 = " & Val(CONTL(02, R))) _
                And CONTL(106, R) = 1 _
                And CONTL(22, R) = 1 Then

                    sSql = ""
                    sSql &= "Insert Into 様式22HF32"
                    sSql &= "  ("
                    sSql &= "年度"
                    sSql &= ",都道府県番号"
                    sSql &= ",保険者番号"
                    sSql &= ") Values  ("

                    ' A blank or all-space year is inserted as SQL null. Otherwise the year is
                    ' quoted with its single quotes doubled.
                    sSql &= If(gﾈﾝﾄﾞ.Trim = "", "null", "'" & Replace(gﾈﾝﾄﾞ, "'", "''") & "'")      '年度
                    ' Only the three key columns are written. The H columns and the input flag
                    ' that the exports read are not set by this insert.
                    sSql &= "," & Val(CONTL(02, R))              '2.都道府県番号
                    sSql &= "," & Val(CONTL(03, R))              '3.保険者番号

                    sSql &= ")"

                    iwork = DBC.ExecuteSql5(sSql)
                End If

            Next  'R-Loop End

            基FD022F32前 = True

        Catch ex As Exception
            Throw New Exception("基FD022F32前 " & ex.Message, ex)
        End Try

    End Function


    '***************************************************************************************************
    '　機能：FD22F32N SQL Server DB UPDATE 続前
    '　引数：戻り値  正常 = True
    '　備考：
    '***************************************************************************************************
    Public Function 基FD022F32続削() As Boolean
        Dim iwork As Integer
        Dim sSql As String

        基FD022F32続削 = False

        Try

            sSql = ""
            For R As Integer = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, R) = "" Then
                    Exit For
                End If

                ' Deletion from 様式22HF32N uses column 26 instead of column 22. Column 106 must
                ' still be 1, and the year comes from column 1 exactly as in 基FD022F32削.
                If CONTL(106, R) = 1 And CONTL(26, R) = 0 Then
                    Dim wYmd As String = CONTL(01, R)
                    Dim wnendo As String = DateTime.Parse(wYmd.Substring(0, 4) & "/" & wYmd.Substring(4, 2) & "/" & wYmd.Substring(6, 2))

                    sSql = ""
                    sSql &= "DELETE FROM 様式22HF32N"
                    sSql &= " WHERE "
                    sSql &= "年度 = '" & wnendo & "'"
                    sSql &= " AND 都道府県番号 = " & Val(CONTL(02, R))
                    sSql &= " AND 保険者番号 = " & Val(CONTL(03, R))

                    iwork = DBC.ExecuteSql5(sSql)

                End If

            Next  'R-Loop End

            基FD022F32続削 = True
        Catch ex As Exception
            Throw New Exception("基FD022F32続削 " & ex.Message, ex)
        End Try

    End Function

    '***************************************************************************************************
    '　機能：FD22F32N SQL Server DB INSERT 続前
    '　引数：戻り値  正常 = True
    '　備考：
    '***************************************************************************************************
    Public Function 基FD022F32続前(ByVal gﾈﾝﾄﾞ As String, ByVal gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim iwork As Integer = 0
        Dim sSql As String

        基FD022F32続前 = False

        Try

            sSql = ""
            For R As Integer = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, R) = "" Then
                    Exit For
                End If

                ' Uses the same four-part condition as 基FD022F32前, but Exist checks 様式22HF32N and
                ' the flag must be 1 in column 26.
                If CONTL(2, R) = Val(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString("00") _
                And Exist(2, Decimal.Parse(CONTL(03, R)), "様式22HF32N", "保険者番号", _
                          "年度 = '" & Replace(gﾈﾝﾄﾞ, "'", "''") & "'" _
                        & " AND 都道府県番号 = " & Val(CONTL(02, R))) _
                And CONTL(106, R) = 1 _
                And CONTL(26, R) = 1 Then

                    sSql = ""
                    sSql &= "Insert Into 様式22HF32N"
                    sSql &= "  ("
                    sSql &= "年度"
                    sSql &= ",都道府県番号"
                    sSql &= ",保険者番号"
                    sSql &= ") Values  ("

                    ' The year is written as null when blank and quoted with its single quotes
                    ' doubled otherwise, matching the 様式22HF32 insert.
                    sSql &= If(gﾈﾝﾄﾞ.Trim = "", "null", "'" & Replace(gﾈﾝﾄﾞ, "'", "''") & "'")      '年度
                    sSql &= "," & Val(CONTL(02, R))              '2.都道府県番号
                    sSql &= "," & Val(CONTL(03, R))              '3.保険者番号

                    sSql &= ")"

                    iwork = DBC.ExecuteSql5(sSql)
                End If

            Next  'R-Loop End

            基FD022F32続前 = True

        Catch ex As Exception
            Throw New Exception("基FD022F32続前 " & ex.Message, ex)
        End Try

    End Function
End Class
