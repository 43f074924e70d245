' Builds an in-memory control table in FD.CONTL and then writes selections from it to database
' tables over ODBC. 基FCNTL2 creates one column of 201 string rows for each distinct code in row 2
' of FD.様式2HWK. 基FCNTL3 then sets presence flags in those columns, and CNTLフラグ copies the
' selection flag from the first column of FD.読込選択表 into row 106. 基AN国作 resets or inserts 基盤有無表
' rows for columns whose row 106 is "1". Because these methods share FD.CONTL, they must run in
' that order, while 基SKFD works on 調状県Ｆ alone; each method rethrows errors with its own name
' prefixed to the message.
Imports System.Data.Odbc

Partial Public Class 基FMENU2
    Inherits System.Web.UI.Page

    '２次CTL作成
    Private Function 基FCNTL2(ByRef FD As FPDCLASSck) As Boolean
        ' Turns the rows of FD.様式2HWK into control columns, one per distinct code. FD.CONTL is
        ' rebuilt from scratch on each call, and 年度_SV.Value must parse as a date or the
        ' Date.Parse calls below throw.
        Dim RtnVal As Boolean
        Dim I, cd, ZAI As Integer
        ' Holds the row-2 codes seen so far. An unused slot is Nothing, which VB string comparison
        ' treats as equal to "", so the search stops at the first unused slot and stores the new
        ' code there.
        Dim SAKU(500) As String
        RtnVal = False
        ' Cleared so that the first new code takes the ReDim branch below and starts the table
        ' with a single column.
        FD.CONTL = Nothing
        ' Index of the column being written. It stays 0 for the first column and grows by one with
        ' each ReDim Preserve, so it always points at the last column.
        ZAI = 0
        Try
            ' Walks the input columns until the first one whose row 1 is empty; if no row 1 is
            ' blank, it stops after the last column.
            For X = 0 To FD.様式2HWK.GetLength(1) - 1
                If FD.様式2HWK(1, X) = Nothing OrElse FD.様式2HWK(1, X) = "" Then
                    Exit For
                End If
                Dim 登録済 As Boolean = False
                cd = 0
                ' Linear search over up to 501 slots. Codes are deduplicated by row 2 alone, so a
                ' code seen again under a different row 1 adds no column and keeps the first row
                ' 1. If all 501 slots hold other codes, the loop ends with 登録済 False and the code
                ' is still added, though it is not remembered.
                Do Until cd > 500
                    If SAKU(cd) = FD.様式2HWK(2, X) Then
                        登録済 = True
                        Exit Do
                    End If
                    If SAKU(cd) = "" Then
                        SAKU(cd) = FD.様式2HWK(2, X)
                        Exit Do
                    End If
                    cd += 1
                Loop
                If Not 登録済 Then
                    If FD.CONTL Is Nothing Then
                        ' ReDim Preserve can only grow the last dimension, so columns are the
                        ' records and rows 0 to 200 are their fields.
                        ReDim FD.CONTL(200, 0)
                    Else
                        ReDim Preserve FD.CONTL(200, FD.CONTL.GetLength(1))
                        ZAI += 1
                    End If
                    ' Key example: 年度_SV "2023/04/01" with row 1 "13" and row 2 "5" gives "CTL01"
                    ' & "23" & "13" & "005" = "CTL012313005". Val returns 0 for non-numeric text,
                    ' so such a code becomes "00" or "000".
                    FD.CONTL(0, ZAI) = "CTL01" & Date.Parse(年度_SV.Value).ToString("yy") & Val(FD.様式2HWK(1, X)).ToString("00") & Val(FD.様式2HWK(2, X)).ToString("000")
                    ' Row 1 holds the full date as yyyyMMdd, for example "20230401". CNTLフラグ and
                    ' 基AN国作 match on this exact text, and 基FCNTL3 stops at any column where it is
                    ' empty.
                    FD.CONTL(1, ZAI) = Date.Parse(年度_SV.Value).ToString("yyyyMMdd")
                    FD.CONTL(2, ZAI) = Val(FD.様式2HWK(1, X)).ToString("00")
                    FD.CONTL(3, ZAI) = Val(FD.様式2HWK(2, X)).ToString("000")
                    FD.CONTL(4, ZAI) = ""
                    FD.CONTL(5, ZAI) = ""
                    ' Rows 6 to 104 start as "0", so 基FCNTL3 only needs to write "1"; rows 107 to
                    ' 200 stay Nothing.
                    For i = 6 To 104
                        FD.CONTL(i, ZAI) = "0"
                    Next
                    FD.CONTL(105, ZAI) = ""
                    ' Row 106 is the selection flag: CNTLフラグ overwrites it and 基AN国作 tests it for
                    ' "1".
                    FD.CONTL(106, ZAI) = "0"
                End If
            Next
            Exit Try
        Catch ex As Exception
            'エラー処理
            Throw New Exception("基FCNTL2 " & ex.Message, ex)
        Finally
            'ここに必ず実行する処理を記述します
            'エラーが発生しても、必ず実行される部分です
        End Try
        Return RtnVal
    End Function

    ''' <summary>
    ''' Needs FD.CONTL from 基FCNTL2; if it is Nothing, GetLength fails and the error is rethrown
    ''' under this method's name. For each column, the 3-digit code in row 3 and the 2-digit code in
    ''' row 2 go to FD.ワーク有 together with a table name, the column 保険者番号 and a filter, and each True
    ''' result sets one row to "1". Flags are only ever raised here, never cleared.
    ''' </summary>
    Private Function 基FCNTL3(ByRef FD As FPDCLASSck) As Boolean
        Dim RtnVal As Boolean
        RtnVal = False
        Try
            For ix = 0 To FD.CONTL.GetLength(1) - 1
                If FD.CONTL(1, ix) = Nothing OrElse FD.CONTL(1, ix) = "" Then
                    Exit For
                End If

                ' Filter example: row 2 "13" gives "都道府県番号=13", and a leading zero such as in "03"
                ' is kept in the text.
                If FD.ワーク有(FD.CONTL(3, ix), "様式2HWK", "保険者番号", "都道府県番号=" & FD.CONTL(2, ix)) = True Then
                    FD.CONTL(6, ix) = "1"
                End If
                If FD.ワーク有(FD.CONTL(3, ix), "様式22HWK", "保険者番号", "都道府県番号=" & FD.CONTL(2, ix)) = True Then
                    FD.CONTL(7, ix) = "1"
                End If
                If FD.ワーク有(FD.CONTL(3, ix), "様式23H0WK", "保険者番号", "都道府県番号=" & FD.CONTL(2, ix)) = True Then
                    FD.CONTL(8, ix) = "1"
                End If

                ' Rows do not follow call order: 様式24H0WK maps to row 39, the 様式24HF0x tables to
                ' rows 40 to 47, and 様式24HF1WK and 様式24HF2WK to rows 36 to 38.
                If FD.ワーク有(FD.CONTL(3, ix), "様式24H0WK", "保険者番号", "都道府県番号=" & FD.CONTL(2, ix)) = True Then
                    FD.CONTL(39, ix) = "1"
                End If

                If FD.ワーク有(FD.CONTL(3, ix), "様式24HWK", "保険者番号", "都道府県番号=" & FD.CONTL(2, ix)) = True Then
                    ' The Integer 1 is converted to the string "1" on assignment, matching the
                    ' other flags.
                    FD.CONTL(9, ix) = 1
                End If
                If FD.ワーク有(FD.CONTL(3, ix), "様式1HWK", "保険者番号", "都道府県番号=" & FD.CONTL(2, ix)) = True Then
                    FD.CONTL(10, ix) = "1"
                End If
                If FD.ワーク有(FD.CONTL(3, ix), "様式3HWK", "保険者番号", "都道府県番号=" & FD.CONTL(2, ix)) = True Then
                    FD.CONTL(11, ix) = "1"
                End If
                ' From here, each family of tables is checked once with DIV=1 and once with DIV=2.
                ' For 様式21HF, the four tables take rows 12 to 15 with DIV=1 and rows 16 to 19 with
                ' DIV=2, and the 22 and 23 families follow the same layout in rows 20 to 35.
                If FD.ワーク有(FD.CONTL(3, ix), "様式21HF1WK", "保険者番号", "都道府県番号=" & FD.CONTL(2, ix) & " AND DIV=1") = True Then
                    FD.CONTL(12, ix) = "1"
                End If
                If FD.ワーク有(FD.CONTL(3, ix), "様式21HF2WK", "保険者番号", "都道府県番号=" & FD.CONTL(2, ix) & " AND DIV=1") = True Then
                    FD.CONTL(13, ix) = "1"
                End If
                If FD.ワーク有(FD.CONTL(3, ix), "様式21HF3WK", "保険者番号", "都道府県番号=" & FD.CONTL(2, ix) & " AND DIV=1") = True Then
                    FD.CONTL(14, ix) = "1"
                End If
                If FD.ワーク有(FD.CONTL(3, ix), "様式21HF4WK", "保険者番号", "都道府県番号=" & FD.CONTL(2, ix) & " AND DIV=1") = True Then
                    FD.CONTL(15, ix) = "1"
                End If
                If FD.ワーク有(FD.CONTL(3, ix), "様式21HF1WK", "保険者番号", "都道府県番号=" & FD.CONTL(2, ix) & " AND DIV=2") = True Then
                    FD.CONTL(16, ix) = "1"
                End If
                If FD.ワーク有(FD.CONTL(3, ix), "様式21HF2WK", "保険者番号", "都道府県番号=" & FD.CONTL(2, ix) & " AND DIV=2") = True Then
                    FD.CONTL(17, ix) = "1"
                End If
                If FD.ワーク有(FD.CONTL(3, ix), "様式21HF3WK", "保険者番号", "都道府県番号=" & FD.CONTL(2, ix) & " AND DIV=2") = True Then
                    FD.CONTL(18, ix) = "1"
                End If
                If FD.ワーク有(FD.CONTL(3, ix), "様式21HF4WK", "保険者番号", "都道府県番号=" & FD.CONTL(2, ix) & " AND DIV=2") = True Then
                    FD.CONTL(19, ix) = "1"
                End If

                If FD.ワーク有(FD.CONTL(3, ix), "様式22HF1WK", "保険者番号", "都道府県番号=" & FD.CONTL(2, ix) & " AND DIV=1") = True Then
                    FD.CONTL(20, ix) = "1"
                End If
                If FD.ワーク有(FD.CONTL(3, ix), "様式22HF2WK", "保険者番号", "都道府県番号=" & FD.CONTL(2, ix) & " AND DIV=1") = True Then
                    FD.CONTL(21, ix) = "1"
                End If
                If FD.ワーク有(FD.CONTL(3, ix), "様式22HF3WK", "保険者番号", "都道府県番号=" & FD.CONTL(2, ix) & " AND DIV=1") = True Then
                    FD.CONTL(22, ix) = "1"
                End If
                If FD.ワーク有(FD.CONTL(3, ix), "様式22HF4WK", "保険者番号", "都道府県番号=" & FD.CONTL(2, ix) & " AND DIV=1") = True Then
                    FD.CONTL(23, ix) = "1"
                End If
                If FD.ワーク有(FD.CONTL(3, ix), "様式22HF1WK", "保険者番号", "都道府県番号=" & FD.CONTL(2, ix) & " AND DIV=2") = True Then
                    FD.CONTL(24, ix) = "1"
                End If
                If FD.ワーク有(FD.CONTL(3, ix), "様式22HF2WK", "保険者番号", "都道府県番号=" & FD.CONTL(2, ix) & " AND DIV=2") = True Then
                    FD.CONTL(25, ix) = "1"
                End If
                If FD.ワーク有(FD.CONTL(3, ix), "様式22HF3WK", "保険者番号", "都道府県番号=" & FD.CONTL(2, ix) & " AND DIV=2") = True Then
                    FD.CONTL(26, ix) = "1"
                End If
                If FD.ワーク有(FD.CONTL(3, ix), "様式22HF4WK", "保険者番号", "都道府県番号=" & FD.CONTL(2, ix) & " AND DIV=2") = True Then
                    FD.CONTL(27, ix) = "1"
                End If

                If FD.ワーク有(FD.CONTL(3, ix), "様式23HF01WK", "保険者番号", "都道府県番号=" & FD.CONTL(2, ix) & " AND DIV=1") = True Then
                    FD.CONTL(28, ix) = "1"
                End If
                If FD.ワーク有(FD.CONTL(3, ix), "様式23HF02WK", "保険者番号", "都道府県番号=" & FD.CONTL(2, ix) & " AND DIV=1") = True Then
                    FD.CONTL(29, ix) = "1"
                End If
                If FD.ワーク有(FD.CONTL(3, ix), "様式23HF03WK", "保険者番号", "都道府県番号=" & FD.CONTL(2, ix) & " AND DIV=1") = True Then
                    FD.CONTL(30, ix) = "1"
                End If
                If FD.ワーク有(FD.CONTL(3, ix), "様式23HF04WK", "保険者番号", "都道府県番号=" & FD.CONTL(2, ix) & " AND DIV=1") = True Then
                    FD.CONTL(31, ix) = "1"
                End If
                If FD.ワーク有(FD.CONTL(3, ix), "様式23HF01WK", "保険者番号", "都道府県番号=" & FD.CONTL(2, ix) & " AND DIV=2") = True Then
                    FD.CONTL(32, ix) = "1"
                End If
                If FD.ワーク有(FD.CONTL(3, ix), "様式23HF02WK", "保険者番号", "都道府県番号=" & FD.CONTL(2, ix) & " AND DIV=2") = True Then
                    FD.CONTL(33, ix) = "1"
                End If
                If FD.ワーク有(FD.CONTL(3, ix), "様式23HF03WK", "保険者番号", "都道府県番号=" & FD.CONTL(2, ix) & " AND DIV=2") = True Then
                    FD.CONTL(34, ix) = "1"
                End If
                If FD.ワーク有(FD.CONTL(3, ix), "様式23HF04WK", "保険者番号", "都道府県番号=" & FD.CONTL(2, ix) & " AND DIV=2") = True Then
                    FD.CONTL(35, ix) = "1"
                End If

                If FD.ワーク有(FD.CONTL(3, ix), "様式24HF01WK", "保険者番号", "都道府県番号=" & FD.CONTL(2, ix) & " AND DIV=1") = True Then
                    FD.CONTL(40, ix) = "1"
                End If
                If FD.ワーク有(FD.CONTL(3, ix), "様式24HF02WK", "保険者番号", "都道府県番号=" & FD.CONTL(2, ix) & " AND DIV=1") = True Then
                    FD.CONTL(41, ix) = "1"
                End If
                If FD.ワーク有(FD.CONTL(3, ix), "様式24HF03WK", "保険者番号", "都道府県番号=" & FD.CONTL(2, ix) & " AND DIV=1") = True Then
                    FD.CONTL(42, ix) = "1"
                End If
                If FD.ワーク有(FD.CONTL(3, ix), "様式24HF04WK", "保険者番号", "都道府県番号=" & FD.CONTL(2, ix) & " AND DIV=1") = True Then
                    FD.CONTL(43, ix) = "1"
                End If
                If FD.ワーク有(FD.CONTL(3, ix), "様式24HF01WK", "保険者番号", "都道府県番号=" & FD.CONTL(2, ix) & " AND DIV=2") = True Then
                    FD.CONTL(44, ix) = "1"
                End If
                If FD.ワーク有(FD.CONTL(3, ix), "様式24HF02WK", "保険者番号", "都道府県番号=" & FD.CONTL(2, ix) & " AND DIV=2") = True Then
                    FD.CONTL(45, ix) = "1"
                End If
                If FD.ワーク有(FD.CONTL(3, ix), "様式24HF03WK", "保険者番号", "都道府県番号=" & FD.CONTL(2, ix) & " AND DIV=2") = True Then
                    FD.CONTL(46, ix) = "1"
                End If
                If FD.ワーク有(FD.CONTL(3, ix), "様式24HF04WK", "保険者番号", "都道府県番号=" & FD.CONTL(2, ix) & " AND DIV=2") = True Then
                    FD.CONTL(47, ix) = "1"
                End If


                If FD.ワーク有(FD.CONTL(3, ix), "様式24HF1WK", "保険者番号", "都道府県番号=" & FD.CONTL(2, ix) & " AND DIV=1") = True Then
                    FD.CONTL(36, ix) = "1"
                End If

                ' Unlike its neighbours, this check adds no DIV condition to the filter.
                If FD.ワーク有(FD.CONTL(3, ix), "様式24HF2WK", "保険者番号", "都道府県番号=" & FD.CONTL(2, ix)) = True Then
                    FD.CONTL(37, ix) = "1"
                End If
                If FD.ワーク有(FD.CONTL(3, ix), "様式24HF1WK", "保険者番号", "都道府県番号=" & FD.CONTL(2, ix) & " AND DIV=2") = True Then
                    FD.CONTL(38, ix) = "1"
                End If

            Next
            ' Reached only when every column has been checked without an exception.
            RtnVal = True
            Exit Try
        Catch ex As Exception
            'エラー処理
            Throw New Exception("基FCNTL3 " & ex.Message, ex)
        Finally
            'ここに必ず実行する処理を記述します
            'エラーが発生しても、必ず実行される部分です
        End Try
        Return RtnVal
    End Function

    ''' <summary>
    ''' Reads only the first column of FD.読込選択表. Its row 0 must equal CONTL row 1 (the yyyyMMdd
    ''' date), its row 1 must equal CONTL row 2 (the 2-digit code), and its row 2 is written into
    ''' CONTL row 106. Matching is on exact text, so "13" does not match "013", and 処理件数 is reset
    ''' first so it holds only this call's count.
    ''' </summary>
    Private Function CNTLフラグ(ByRef FD As FPDCLASSck, ByRef 処理件数 As Integer) As Boolean
        Dim RtnVal As Boolean
        Dim 全TCD As String = FD.読込選択表(0, 0)
        Dim 選択TCD As String = FD.読込選択表(1, 0)
        Dim 選択HCD As String = FD.読込選択表(2, 0)
        処理件数 = 0
        RtnVal = False
        Try
            For ix = 0 To FD.CONTL.GetLength(1) - 1
                ' Several columns can match, since columns differ only in row 3, and all of them
                ' receive the same flag.
                If FD.CONTL(1, ix) = 全TCD And FD.CONTL(2, ix) = 選択TCD Then
                    FD.CONTL(106, ix) = 選択HCD
                End If
                ' The count grows once per CONTL column that matched above when the selection
                ' is "1".
                If FD.CONTL(1, ix) = 全TCD And FD.CONTL(2, ix) = 選択TCD And 選択HCD = "1" Then
                    処理件数 += 1
                End If
            Next
            RtnVal = True
            Exit Try
        Catch ex As Exception
            'エラー処理
            Throw New Exception("CNTLフラグ " & ex.Message, ex)
        Finally
            'ここに必ず実行する処理を記述します
            'エラーが発生しても、必ず実行される部分です
        End Try
        Return RtnVal
    End Function

    ''' <summary>
    ''' Reads every 調状県Ｆ row with the given NENDO, numeric TCD, HCD 0 and DIV 'K', and sets 完了Ｆ on
    ''' each one to that row's own ﾌﾛｯﾋﾟｨＦ value. FD.CONTL is not used; FD only supplies the
    ''' connection.
    ''' </summary>
    Private Function 基SKFD(ByVal FD As FPDCLASSck, NENDO As String, ByVal TCD As String) As Boolean
        Dim SQLtxt As String = ""
        Dim cmd As OdbcCommand
        Dim DR As OdbcDataReader = Nothing
        Dim cmdU As Integer
        Dim 取得Ｆ As String
        Dim RtnVal As Boolean
        RtnVal = False
        Dim 本日日付 As String = Date.Now.ToString("yyyy/MM/dd")
        Dim 現在時刻 As String = Date.Now.ToString("HH:mm:ss")
        '
        Try
            '
            SQLtxt = ""
            SQLtxt = SQLtxt & "SELECT * FROM 調状県Ｆ"
            ' Single quotes in NENDO are doubled so the value stays inside the SQL string literal.
            SQLtxt = SQLtxt & " WHERE NENDO = '" & Replace(NENDO, "'", "''") & "'"
            ' Val makes TCD numeric, so "07" becomes 7 and non-numeric text becomes 0.
            SQLtxt = SQLtxt & "   AND TCD   =  " & Val(TCD)
            SQLtxt = SQLtxt & "   AND HCD   =  0"
            SQLtxt = SQLtxt & "   AND DIV   =  'K'"
            DR = FD.DBC.ExecuteSql2(SQLtxt)
            If DR.HasRows = True Then
                ' Key values come from the row just read, so each UPDATE targets the same NENDO,
                ' TCD and HCD that the SELECT returned.
                While DR.Read
                    SQLtxt = ""
                    SQLtxt = SQLtxt & "UPDATE 調状県Ｆ SET "
                    ' The flag value is inserted without quotes, so it must be text that SQL
                    ' accepts as a literal.
                    SQLtxt = SQLtxt & " 完了Ｆ   = " & DR("ﾌﾛｯﾋﾟｨＦ")         '完了Ｆ
                    SQLtxt = SQLtxt & " WHERE NENDO = '" & Replace(DR("NENDO").ToString(), "'", "''") & "'" '年度
                    SQLtxt = SQLtxt & "   AND TCD   =  " & DR("TCD")         '保険者
                    SQLtxt = SQLtxt & "   AND HCD   =  " & DR("HCD")         '保険者枝番
                    SQLtxt = SQLtxt & "   AND DIV   =  'K'"            '処理区分(K)
                    cmdU = FD.DBC.ExecuteSql5(SQLtxt)
                End While
            End If
            RtnVal = True
            Exit Try
        Catch ex As Exception
            Throw New Exception("基SKFD " & ex.Message, ex)
        Finally
            ' The reader is disposed whether the loop finishes or throws.
            If DR IsNot Nothing Then
                DR.Dispose()
            End If
        End Try
        Return RtnVal
    End Function

    ''' <summary>
    ''' Needs CONTL row 106 set by CNTLフラグ. For each selection column whose date year matches NENDO
    ''' and whose flag is "1", every CONTL column with the same date, the same 2-digit code and row
    ''' 106 "1" has its 基盤有無表 row zeroed, and the row is inserted when it does not exist.
    ''' </summary>
    Private Function 基AN国作(ByVal FD As FPDCLASSck, NENDO As String, ByVal TCD As String) As Boolean
        Dim SQLtxt As String = ""
        Dim cmdU As Integer
        Dim RtnVal As Boolean
        RtnVal = False
        Dim 本日日付 As String = Date.Now.ToString("yyyy/MM/dd")
        Dim 現在時刻 As String = Date.Now.ToString("HH:mm:ss")
        Try
            '
            For J = 0 To FD.読込選択表.GetLength(1) - 1
                If FD.読込選択表(0, J) = Nothing OrElse FD.読込選択表(0, J) = "" Then
                    Exit For
                End If
                ' Year example: NENDO "2023/04/01" gives "2023", and selection date "20230401"
                ' gives Substring(0, 4) "2023", so they match. A selection value shorter than four
                ' characters makes Substring throw, which ends the whole run through the Catch.
                If FD.読込選択表(0, J).Substring(0, 4) = Date.Parse(NENDO).ToString("yyyy") And FD.読込選択表(2, J) = "1" Then
                    For i = 0 To FD.CONTL.GetLength(1) - 1
                        If FD.読込選択表(0, J) = Nothing OrElse FD.読込選択表(0, J) = "" Then
                            Exit For
                        End If
                        If FD.読込選択表(0, J) = FD.CONTL(1, i) And FD.読込選択表(1, J) = FD.CONTL(2, i) And FD.CONTL(106, i) = "1" Then
                            SQLtxt = ""
                            SQLtxt = SQLtxt & "UPDATE 基盤有無表 SET"
                            SQLtxt = SQLtxt & " FLG01 = 0"
                            For II = 2 To 50
                                SQLtxt = SQLtxt & ",FLG" & II.ToString("00") & "=0"
                            Next
                            SQLtxt = SQLtxt & ",TOTAL = 0"
                            SQLtxt = SQLtxt & " WHERE NENDO = '" & NENDO & "'"
                            ' Decimal.Parse drops leading zeros, so "005" is written as 5 and "13"
                            ' as 13; a non-numeric code throws.
                            SQLtxt = SQLtxt & "   AND tcd   = " & Decimal.Parse(FD.CONTL(2, i))        '都道府県番号
                            SQLtxt = SQLtxt & "   AND hcd   = " & Decimal.Parse(FD.CONTL(3, i))        '保険者番号

                            cmdU = FD.DBC.ExecuteSql5(SQLtxt)

                            ' The method tries the UPDATE first and inserts only when ExecuteSql5
                            ' reports no affected row, so a repeat of the same key zeroes the row
                            ' already written instead of adding another.
                            If cmdU <= 0 Then
                                SQLtxt = ""
                                SQLtxt = SQLtxt & "INSERT INTO 基盤有無表("
                                SQLtxt = SQLtxt & "nendo"           '年度
                                SQLtxt = SQLtxt & ",tcd"            '自治体コード
                                SQLtxt = SQLtxt & ",hcd"
                                ' The column list and the value list both run from FLG01 to FLG50
                                ' plus TOTAL, so their counts must stay equal if either one
                                ' changes.
                                For II = 1 To 50
                                    SQLtxt = SQLtxt & ",FLG" & II.ToString("00")
                                Next
                                SQLtxt = SQLtxt & ",TOTAL"

                                SQLtxt = SQLtxt & ") Values ("
                                SQLtxt = SQLtxt & "'" & NENDO & "'"            '年度
                                SQLtxt = SQLtxt & "," & Decimal.Parse(FD.CONTL(2, i))        '都道府県番号
                                SQLtxt = SQLtxt & "," & Decimal.Parse(FD.CONTL(3, i))
                                For II = 1 To 50
                                    SQLtxt = SQLtxt & ",0"
                                Next
                                SQLtxt = SQLtxt & ",0)"

                                cmdU = FD.DBC.ExecuteSql5(SQLtxt)
                            End If
                        End If
                    Next
                End If
            Next
            RtnVal = True
            Exit Try
        Catch ex As Exception
            Throw New Exception("基AN国作 " & ex.Message, ex)
        Finally

        End Try
        Return RtnVal
    End Function


End Class
