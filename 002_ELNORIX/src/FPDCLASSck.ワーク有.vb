' Looks up, reads, updates and sorts in-memory work tables held as two-dimensional arrays indexed
' (field, row), and loads or resets the 保険者マスタ table through DBC. Each lookup, update and sort
' method first finds the table's entry in FDWFLD. Column 0 of that entry holds the table name,
' column 1 a comma-separated list of quoted field names and, for ワーク参照1, column 3 the matching
' field lengths. A field's position in that list is the first index into the array that OBJ_SET
' returns. Conditions arrive as text such as HCD='12' AND TCD='3'. They are split into name/value
' pairs in KEY, and a row matches only when every pair equals its field.
Imports System.IO.Compression
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports Microsoft.Reporting.WebForms
Imports System.Data.Odbc
Imports VB = Microsoft.VisualBasic
Imports System.Text.Encoding

Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Returns True when at least one row of the work table has 項目 equal to 値 and also meets every
    ''' extra pair in 条件. It returns False when no row matches or OBJ_SET gives Nothing.
    ''' </summary>
    Public Function ワーク有(ByVal 値 As String, ByVal テーブル As String, ByVal 項目 As String, Optional 条件 As String = "") As Boolean
        Dim rtn As Boolean = False
        Dim IX1 As Integer = 0
        Dim IX2 As Integer = 0
        Dim WX() As String = Nothing
        Dim wRet1() As String = Nothing
        Dim wcnt As Integer = 0
        Dim ST_POS As Integer = 0

        ' KEY holds one condition per row: column 0 is the field name, column 1 the expected value
        ' and column 2 the field's position in the FDWFLD list. It has eleven rows, so more than
        ' ten pairs in 条件 raise an exception that is rethrown with the method name.
        Dim KEY(10, 3) As String
        Dim TBL As Object
        Dim Wx1() As String = Nothing
        Dim wcnt1 As Integer = 0
        Dim fl As Boolean = False
        Dim P_Jyouken As String = 条件
        ' Only lower-case and capitalised "and" are turned into AND before the split; other
        ' spellings such as "aNd" stay inside one part.
        P_Jyouken = P_Jyouken.Replace("and", "AND")
        P_Jyouken = P_Jyouken.Replace("And", "AND")

        Try

            ' The main key always sits in KEY row 0, so the pairs from 条件 start at row 1 and wcnt
            ' counts both.
            KEY(0, 0) = 項目 'キーセット
            KEY(0, 1) = 値
            wcnt = 1

            If 条件 <> "" Then
                '条件数によりキーセット
                WX = VB.Split(P_Jyouken, "AND")

                For IX1 = 0 To WX.Length - 1
                    wRet1 = VB.Split(WX(IX1), "=")
                    ' Double quotes and single quotes are stripped, so A='01' and A="01" both
                    ' compare as the text 01.
                    KEY(IX1 + 1, 0) = wRet1(0).Replace(ControlChars.Quote, "").Replace("'", "").Trim
                    KEY(IX1 + 1, 1) = wRet1(1).Replace(ControlChars.Quote, "").Replace("'", "").Trim
                    If KEY(IX1 + 1, 0) = "HCD" Then
                        Dim W_HCD As Integer
                        W_HCD = Val(KEY(IX1 + 1, 1))
                    End If
                    wcnt = wcnt + 1
                Next
            End If

            'キーから場所セット
            For IX1 = 0 To FDWFLD.GetLength(0) - 1
                ' If the table name is missing from FDWFLD, ST_POS keeps 0 and the field list of
                ' the first entry is used.
                If FDWFLD(IX1, 0) = テーブル Then
                    ST_POS = IX1
                    Exit For
                End If
            Next
            Wx1 = VB.Split(FDWFLD(ST_POS, 1), ",")
            For IX1 = 0 To KEY.GetLength(0) - 1
                ' An empty name marks the end of the filled KEY rows, so only the keys actually
                ' set are mapped.
                If KEY(IX1, 0) = "" Then Exit For
                For IX2 = 0 To Wx1.Length - 1
                    Wx1(IX2) = Wx1(IX2).Replace(ControlChars.Quote, "")
                    If KEY(IX1, 0) = Wx1(IX2) Then
                        ' The position is stored as text in a String array and is used later as an
                        ' array index through late binding on TBL.
                        KEY(IX1, 2) = IX2
                        Exit For
                    End If
                Next
            Next

            TBL = OBJ_SET(テーブル)

            If TBL Is Nothing Then
                rtn = False
                Exit Try
            End If

            ' Rows run along the second dimension of TBL, so GetLength(1) is the row count.
            For IX1 = 0 To TBL.GetLength(1) - 1
                ' The other pairs are checked only after the main key matches. wcnt1 starts at 1
                ' to count that match.
                If TBL(KEY(0, 2), IX1) = KEY(0, 1) Then
                    wcnt1 = 1
                    For IX2 = 1 To wcnt - 1
                        If TBL(KEY(IX2, 2), IX1) = KEY(IX2, 1) Then
                            wcnt1 = wcnt1 + 1
                        End If
                    Next
                    ' Example: 項目 plus two conditions gives wcnt 3, and only a row where all three
                    ' fields match reaches 3 and ends the search.
                    If wcnt1 = wcnt Then
                        fl = True
                        Exit For
                    End If
                End If
            Next
            rtn = fl

        Catch ex As Exception
            Throw New Exception("ワーク有 " + ex.Message, ex)
        Finally

        End Try
        Return rtn
    End Function
    ''' <summary>
    ''' Returns a run of consecutive field values from the first row at or after row ST_POS that
    ''' meets every pair in 条件. Here ST_POS is a starting row, unlike the FDWFLD position of the
    ''' same name in ワーク有.
    ''' </summary>
    Public Function ワーク参照1(ByVal テーブル As String, ByVal 項目 As String, ByVal 条件 As String, ByVal ST_POS As Integer) As String()
        Dim rtn() As String
        Dim IX1 As Integer = 0
        Dim IX2 As Integer = 0
        Dim JX As Integer = 0
        Dim WX() As String = Nothing
        Dim wRet1() As String = Nothing
        Dim wcnt As Integer = 0
        Dim wst As Integer = 0

        Dim KEY(10, 3) As String
        Dim TBL As Object
        Dim wkey As String = ""
        Dim KOMK As Integer = 0
        Dim WX1() As String = Nothing
        Dim wcnt1 As Integer = 0
        Dim wlen As Integer = 0
        Dim RET() As String = Nothing
        Dim WCNT2 As Integer = -1
        ReDim RET(0)

        Try
            ' Unlike ワーク有, the condition text is not normalised, so only upper-case AND separates
            ' pairs, and KEY starts at row 0.
            WX = VB.Split(条件, "AND")
            For IX1 = 0 To WX.Length - 1
                wRet1 = VB.Split(WX(IX1), "=")
                KEY(IX1, 0) = wRet1(0).Replace(ControlChars.Quote, "").Replace("'", "").Trim
                KEY(IX1, 1) = wRet1(1).Replace(ControlChars.Quote, "").Replace("'", "").Trim
                wcnt = wcnt + 1
            Next
            'キーから場所セット
            For IX1 = 0 To FDWFLD.GetLength(0) - 1
                If FDWFLD(IX1, 0) = テーブル Then
                    wst = IX1
                    Exit For
                End If
            Next
            WX1 = VB.Split(FDWFLD(wst, 1), ",")
            For IX1 = 0 To KEY.GetLength(0) - 1
                If KEY(IX1, 0) = "" Then Exit For
                For IX2 = 0 To WX1.Length - 1
                    WX1(IX2) = WX1(IX2).Replace(ControlChars.Quote, "")
                    If KEY(IX1, 0) = WX1(IX2) Then
                        KEY(IX1, 2) = IX2 'キーにデータバインドの項目名項番をセットする
                        Exit For
                    End If
                Next
            Next

            'データバインドの項目名項番と列数をセットする()
            wkey = 項目.Replace("[]", "01")
            ' Example: 項目 "AMT[]" becomes "AMT01", the first field of a repeated group. If its
            ' entry in FDWFLD column 3 is 12, then twelve consecutive fields starting at AMT01 are
            ' returned.
            For IX1 = 0 To WX1.Length - 1
                If wkey = WX1(IX1) Then
                    KOMK = IX1
                    WX = Nothing
                    ' Column 3 of FDWFLD is a comma-separated list of lengths in the same order as
                    ' the field names of column 1.
                    WX = VB.Split(FDWFLD(wst, 3), ",")
                    WX(IX1) = WX(IX1).Replace(ControlChars.Quote, "")
                    wlen = Integer.Parse(WX(IX1))
                    Exit For
                End If
            Next

            ' If 項目 is not found, wlen stays 0 and RET becomes an empty array.
            ReDim RET(wlen - 1)
            TBL = OBJ_SET(テーブル)
            For IX1 = ST_POS To TBL.GetLength(1) - 1
                wcnt1 = 0
                For IX2 = 0 To wcnt - 1
                    If TBL(KEY(IX2, 2), IX1) = KEY(IX2, 1) Then
                        wcnt1 = wcnt1 + 1
                    End If
                Next
                If wcnt1 = wcnt Then
                    WCNT2 = -1
                    ' WCNT2 restarts at -1 so RET is filled from index 0 for the matched row.
                    For JX = KOMK To KOMK + wlen - 1
                        WCNT2 = WCNT2 + 1
                        RET(WCNT2) = TBL(JX, IX1)
                    Next
                    rtn = RET
                    Exit Try
                End If
            Next
            ' When no row matches, RET is returned with wlen empty elements rather than Nothing.
            rtn = RET
        Catch ex As Exception
            Throw New Exception("ワーク参照1 " + ex.Message, ex)
        Finally
        End Try
        Return rtn
    End Function
    ''' <summary>
    ''' Returns one field of the first row at or after row ST_POS that meets every pair in 条件. It
    ''' returns an empty string when no row matches.
    ''' </summary>
    Public Function ワーク参照2(ByVal テーブル As String, ByVal 項目 As String, ByVal 条件 As String, ByVal ST_POS As Integer) As String
        Dim rtn As String
        Dim IX1 As Integer = 0
        Dim IX2 As Integer = 0
        Dim WX() As String = Nothing
        Dim wRet1() As String = Nothing
        Dim wcnt As Integer = 0
        Dim wst As Integer = 0

        Dim KEY(10, 3) As String
        Dim TBL As Object
        Dim wkey As String = ""
        Dim KOMK As Integer = 0
        Dim WX1() As String = Nothing
        Dim wcnt1 As Integer = 0
        Dim WRET As String = ""

        Try

            WX = VB.Split(条件, "AND")
            For IX1 = 0 To WX.Length - 1
                wRet1 = VB.Split(WX(IX1), "=")
                KEY(IX1, 0) = wRet1(0).Replace(ControlChars.Quote, "").Replace("'", "").Trim
                KEY(IX1, 1) = wRet1(1).Replace(ControlChars.Quote, "").Replace("'", "").Trim
                wcnt = wcnt + 1
            Next
            'キーから場所セット
            For IX1 = 0 To FDWFLD.GetLength(0) - 1
                If FDWFLD(IX1, 0) = テーブル Then
                    wst = IX1
                    Exit For
                End If
            Next
            WX1 = VB.Split(FDWFLD(wst, 1), ",")
            For IX1 = 0 To KEY.GetLength(0) - 1
                If KEY(IX1, 0) = "" Then Exit For
                For IX2 = 0 To WX1.Length - 1
                    WX1(IX2) = WX1(IX2).Replace(ControlChars.Quote, "")
                    If KEY(IX1, 0) = WX1(IX2) Then
                        KEY(IX1, 2) = IX2 'キーにデータバインドの項目名項番をセットする
                        Exit For
                    End If
                Next
            Next
            ' Unlike ワーク参照1, 項目 is used as given, with no "[]" substitution. If it is not in the
            ' field list, KOMK stays 0 and the first field is read.
            wkey = 項目
            For IX1 = 0 To WX1.Length - 1
                If wkey = WX1(IX1) Then
                    KOMK = IX1
                    Exit For
                End If
            Next

            TBL = OBJ_SET(テーブル)
            For IX1 = ST_POS To TBL.GetLength(1) - 1
                wcnt1 = 0
                For IX2 = 0 To wcnt - 1
                    If TBL(KEY(IX2, 2), IX1) = KEY(IX2, 1) Then
                        wcnt1 = wcnt1 + 1
                    End If
                Next
                If wcnt1 = wcnt Then
                    WRET = TBL(KOMK, IX1)
                    rtn = WRET
                    Exit Try
                End If
            Next
            rtn = WRET
        Catch ex As Exception
            Throw New Exception("ワーク参照2 " + ex.Message, ex)
        Finally
        End Try
        Return rtn
    End Function

    ''' <summary>
    ''' Sorts the rows of a work table in ascending order on up to six field names, empty names
    ''' being skipped. It writes the sorted rows back into the array from OBJ_SET.
    ''' </summary>
    Public Function SORT_TBL(ByVal テーブル As String, ByVal KEY1 As String, ByVal KEY2 As String, ByVal KEY3 As String, ByVal KEY4 As String, ByVal KEY5 As String, ByVal KEY6 As String) As Boolean
        Dim rtn As Boolean
        Dim IX1 As Integer = 0
        Dim TBL As Object
        Dim St_Pos As Integer = 0
        Dim Wx() As String = Nothing

        Dim dt As New DataTable("wTable")
        Dim dr As DataRow
        Dim dv As DataView

        Dim u As String
        Dim ix As Integer

        rtn = False
        Try
            TBL = OBJ_SET(テーブル)

            'キーから場所セット
            For IX1 = 0 To FDWFLD.GetLength(0) - 1
                If FDWFLD(IX1, 0) = テーブル Then
                    St_Pos = IX1
                    Exit For
                End If
            Next
            Wx = VB.Split(FDWFLD(St_Pos, 1), ",")

            For IX1 = 0 To Wx.GetLength(0) - 1
                Wx(IX1) = Wx(IX1).Replace(ControlChars.Quote, "")
                ' Columns.Add with only a name creates String columns, so the sort compares text:
                ' "10" comes before "9".
                dt.Columns.Add(Wx(IX1)) '空のカラム作成
            Next

            ' Each array row becomes one DataRow, and the field position in the list supplies the
            ' column name.
            For IX1 = 0 To TBL.getlength(1) - 1
                dr = dt.NewRow
                For ix = 0 To Wx.Length - 1
                    dr(Wx(ix)) = TBL(ix, IX1)
                Next
                dt.Rows.Add(dr)
            Next
            dt.AcceptChanges()

            dv = New DataView(dt)
            ' Example: KEY1 "TCD" and KEY2 "HCD" give the sort text "TCD ASC ,HCD ASC ".
            u = ""
            If KEY1 <> "" Then
                u = u + KEY1 + " ASC "
            End If
            If KEY2 <> "" Then
                u = u + "," + KEY2 + " ASC "
            End If
            If KEY3 <> "" Then
                u = u + "," + KEY3 + " ASC "
            End If
            If KEY4 <> "" Then
                u = u + "," + KEY4 + " ASC "
            End If
            If KEY5 <> "" Then
                u = u + "," + KEY5 + " ASC "
            End If
            If KEY6 <> "" Then
                u = u + "," + KEY6 + " ASC "
            End If

            dv.Sort = u

            ' ffg is the target row in TBL and advances once per sorted row. The row count is
            ' unchanged, so every original row slot is overwritten.
            Dim ffg As Integer = 0
            For Each drv As DataRowView In dv
                For ix = 0 To Wx.Length - 1
                    ' Null cells are written back as empty strings so later comparisons against
                    ' text still work.
                    If Not IsDBNull(drv(Wx(ix))) Then
                        TBL(ix, ffg) = drv(Wx(ix))
                    Else
                        TBL(ix, ffg) = ""
                    End If
                Next
                ffg = ffg + 1
            Next

            dv = Nothing
            rtn = True

        Catch ex As Exception
            Throw New Exception("SORT_TBL " + ex.Message, ex)
        Finally

        End Try
        Return rtn
    End Function


    ''' <summary>
    ''' Returns True without touching any table.
    ''' </summary>
    Public Function ワーク削除() As Boolean
        ワーク削除 = True
    End Function
    ''' <summary>
    ''' Sets one field of the first row at or after row ST_POS that meets every pair in 条件 to the
    ''' integer 値. It returns whether a row was changed.
    ''' </summary>
    Public Function ワーク更新(ByVal テーブル As String, ByVal 項目 As String, ByVal 条件 As String, ByVal ST_POS As Integer, ByVal 値 As Integer) As Boolean
        Dim rtn As Boolean
        Dim IX1 As Integer = 0
        Dim IX2 As Integer = 0
        Dim WX() As String = Nothing
        Dim wRet1() As String = Nothing
        Dim wcnt As Integer = 0
        Dim wst As Integer = 0

        Dim KEY(10, 3) As String
        Dim TBL As Object
        Dim wkey As String = ""
        Dim KOMK As Integer = 0
        Dim WX1() As String = Nothing
        Dim wcnt1 As Integer = 0
        Dim wupd As Boolean = False

        Try
            WX = VB.Split(条件, "AND")
            For IX1 = 0 To WX.Length - 1
                wRet1 = VB.Split(WX(IX1), "=")
                KEY(IX1, 0) = wRet1(0).Replace(ControlChars.Quote, "").Replace("'", "").Trim
                KEY(IX1, 1) = wRet1(1).Replace(ControlChars.Quote, "").Replace("'", "").Trim
                wcnt = wcnt + 1
            Next
            'キーから場所セット
            For IX1 = 0 To FDWFLD.GetLength(0) - 1
                If FDWFLD(IX1, 0) = テーブル Then
                    wst = IX1
                    Exit For
                End If
            Next
            WX1 = VB.Split(FDWFLD(wst, 1), ",")
            For IX1 = 0 To KEY.GetLength(0) - 1
                If KEY(IX1, 0) = "" Then Exit For
                For IX2 = 0 To WX1.Length - 1
                    WX1(IX2) = WX1(IX2).Replace(ControlChars.Quote, "")
                    If KEY(IX1, 0) = WX1(IX2) Then
                        KEY(IX1, 2) = IX2 'キーにデータバインドの項目名項番をセットする
                        Exit For
                    End If
                Next
            Next
            wkey = 項目
            For IX1 = 0 To WX1.Length - 1
                If wkey = WX1(IX1) Then
                    KOMK = IX1
                    Exit For
                End If
            Next

            TBL = OBJ_SET(テーブル)
            For IX1 = ST_POS To TBL.GetLength(1) - 1
                wcnt1 = 0
                For IX2 = 0 To wcnt - 1
                    If TBL(KEY(IX2, 2), IX1) = KEY(IX2, 1) Then
                        wcnt1 = wcnt1 + 1
                    End If
                Next
                If wcnt1 = wcnt Then
                    ' Only the first matching row is changed; the loop stops right after it.
                    TBL(KOMK, IX1) = 値
                    wupd = True
                    Exit For
                End If
            Next
            rtn = wupd

        Catch ex As Exception
            Throw New Exception("ワーク更新 " + ex.Message, ex)
        Finally
        End Try
        Return rtn
    End Function

    ''' <summary>
    ''' Sets SEL to 0 on every row of 保険者マスタ. It returns True only if ExecuteSql5's result,
    ''' converted with CLng, is above zero, so an empty table gives False.
    ''' </summary>
    Public Function 選択解除() As Boolean
        Dim rtn As Boolean

        Dim Sql_txt As String = ""

        rtn = False
        Try
            Sql_txt = ""
            Sql_txt = Sql_txt & "UPDATE 保険者マスタ"
            Sql_txt = Sql_txt & " SET SEL = 0"

            If CLng(DBC.ExecuteSql5(Sql_txt)) > 0 Then rtn = True

        Catch ex As Exception
            Throw New Exception("選択解除エラー " + ex.Message, ex)
        Finally
        End Try
        Return rtn
    End Function

    ''' <summary>
    ''' 保険者マスタ_READ
    ''' </summary>
    Public Function 保険者マスタ_READ() As Boolean
        ' ReDim without Preserve discards any earlier contents. Each HCD gets its own column, so
        ' HCD values outside 0 to 1000 raise an exception.
        ReDim 保険者マスタ(20, 1000)

        Dim Sql_txt As String = ""
        Dim Dr4 As OdbcDataReader = Nothing
        Dim Hcd As Integer = 0

        保険者マスタ_READ = True
        Try
            Sql_txt = "SELECT * FROM 保険者マスタ"
            Dr4 = DBC.ExecuteSql2(Sql_txt)
            If Dr4.HasRows Then
                While Dr4.Read
                    ' The insurer code is the column index, so a later row with the same HCD
                    ' overwrites the earlier one. Codes with no row leave their column Nothing.
                    Hcd = Dr4("HCD")
                    保険者マスタ(0, Hcd) = Decimal.Parse(Dr4("TCD")).ToString("00")
                    保険者マスタ(1, Hcd) = Decimal.Parse(Dr4("HCD")).ToString("000")
                    保険者マスタ(2, Hcd) = 0
                    保険者マスタ(3, Hcd) = 0
                    保険者マスタ(4, Hcd) = Dr4("DIV")
                    保険者マスタ(5, Hcd) = 0
                    保険者マスタ(6, Hcd) = Dr4("TNM")
                    保険者マスタ(7, Hcd) = Dr4("HNM")
                    保険者マスタ(8, Hcd) = ""
                    保険者マスタ(9, Hcd) = ""
                    保険者マスタ(10, Hcd) = ""
                    保険者マスタ(11, Hcd) = Dr4("SEL")
                    保険者マスタ(12, Hcd) = 0
                    保険者マスタ(13, Hcd) = 0
                    保険者マスタ(14, Hcd) = 0
                    ' OLDHCD and NEWHCD are stored only when not null, so for null values slots 15
                    ' and 16 keep the Nothing set by the ReDim.
                    If Not IsDBNull(Dr4("OLDHCD")) Then 保険者マスタ(15, Hcd) = Dr4("OLDHCD")
                    If Not IsDBNull(Dr4("NEWHCD")) Then 保険者マスタ(16, Hcd) = Dr4("NEWHCD")
                End While
            End If
            Exit Try

        Catch ex As Exception
            Throw New Exception("保険者マスタ取得エラー " + ex.Message, ex)
        Finally
            ' The reader is disposed whether the read succeeds or fails; the function returns True
            ' whenever no exception escapes.
            If Dr4 IsNot Nothing Then Dr4.Dispose()
        End Try
    End Function
End Class
