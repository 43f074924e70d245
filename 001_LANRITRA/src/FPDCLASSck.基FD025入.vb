Imports System.Web.UI.WebControls
Imports System.Web
Imports CHKIB.COMMON
Imports System.Data.SqlClient


Partial Public Class FPDCLASSck

#Region "基本情報行追加 _FD025"
    ''' <summary>
    ''' 入力データ追加 _FD025
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function 基FD025入() As Boolean
        ' rtn stays False until the whole loop has finished, so a caller sees True only after
        ' every row was handled; a failure does not return False but leaves as an exception from
        ' the Catch below.
        Dim rtn As Boolean = False

        Try
            ' A Nothing array ends the call at once with False and no database work. This is the
            ' only path that returns False, because every later failure is rethrown.
            If 入力WK Is Nothing Then
                Return False
            End If

            ' Declared outside the loop but reset at the start of each statement below, so every
            ' UPDATE is built from scratch.
            Dim sSql As String = ""

            '存在テスト
            For i As Integer = 0 To 入力WK.GetLength(1) - 1
                ' Rows are walked along the array's second dimension. The first row whose field 0
                ' is Nothing or empty ends the loop, so rows after a blank one are never
                ' processed, even if they are filled.
                If (入力WK(0, i) Is Nothing) OrElse (入力WK(0, i) = "") Then
                    Exit For
                End If

                ' Field 21 holds the year key as at least eight characters in year, month and day
                ' order. Field 22 is the prefecture number and field 23 the insurer number. All
                ' three are kept as strings and placed straight into SQL text.
                Dim sNendoKey As String = 入力WK(21, i)  '年度（入力） 
                ' Characters 1 to 4, 5 to 6 and 7 to 8 of the key are joined with slashes for the
                ' WHERE clause. A key shorter than eight characters makes Substring throw, and the
                ' Catch then rethrows with this function's name.
                Dim sNendo As String = sNendoKey.Substring(0, 4) & "/" & sNendoKey.Substring(4, 2) & "/" & sNendoKey.Substring(6, 2)
                Dim sTcd As String = 入力WK(22, i)  '都道府県番号
                Dim sHcd As String = 入力WK(23, i)  '保険者番号

                ' A row is processed only when its form code in field 25 is exactly "025" and
                ' ワーク参照2 returns 1 for the CONTL lookup on the same year, prefecture and insurer.
                ' This lookup uses the raw year key, not the slashed form, and all three values go
                ' unquoted into the criteria. Because And does not short-circuit, the lookup runs
                ' for every non-blank row, even when the form code does not match. A row that
                ' fails either test produces no statement.
                If 入力WK(25, i) = "025" And ワーク参照2("CONTL", "SEL", "NENDO = " & 入力WK(21, i) & " AND TCD = " & 入力WK(22, i) & " AND HCD = " & 入力WK(23, i), 0) = 1 Then

                    ' csv is the separator placed before each SET assignment. It is empty before
                    ' the first assignment and a comma after it, so the clause never starts with a
                    ' comma, whichever group is chosen.
                    Dim csv As String = ""

                    csv = ""

                    ' Only the 様式24H columns named in the group chosen by field 24 are updated.
                    ' Every other column of the matched row keeps its stored value.
                    sSql = ""
                    sSql &= "UPDATE 様式24H"
                    sSql &= "   SET "

                    ' Field 24 selects one group of columns. For group 1, fields 1 to 3 go to H017
                    ' to H019 and fields 4 to 6 go to H014 to H016, giving six assignments. Each
                    ' value passes through Val, so it enters the SQL as a number, and text that
                    ' does not start with a number becomes 0.
                    If 入力WK(24, i) = 1 Then
                        sSql &= csv & "H017 = " & Val(入力WK(1, i))
                        csv = ","
                    End If
                    If 入力WK(24, i) = 1 Then
                        sSql &= csv & "H018 = " & Val(入力WK(2, i))
                        csv = ","
                    End If
                    If 入力WK(24, i) = 1 Then
                        sSql &= csv & "H019 = " & Val(入力WK(3, i))
                        csv = ","
                    End If
                    If 入力WK(24, i) = 1 Then
                        sSql &= csv & "H014 = " & Val(入力WK(4, i))
                        csv = ","
                    End If
                    If 入力WK(24, i) = 1 Then
                        sSql &= csv & "H015 = " & Val(入力WK(5, i))
                        csv = ","
                    End If
                    If 入力WK(24, i) = 1 Then
                        sSql &= csv & "H016 = " & Val(入力WK(6, i))
                        csv = ","
                    End If

                    ' Groups 2 to 6, and most later groups, set only three columns, taken from
                    ' fields 4, 5 and 6, and ignore fields 1 to 3. For example, group 2 writes
                    ' fields 4, 5 and 6 to H024, H025 and H026.
                    If 入力WK(24, i) = 2 Then
                        sSql &= csv & "H024 = " & Val(入力WK(4, i))
                        csv = ","
                    End If
                    If 入力WK(24, i) = 2 Then
                        sSql &= csv & "H025 = " & Val(入力WK(5, i))
                        csv = ","
                    End If
                    If 入力WK(24, i) = 2 Then
                        sSql &= csv & "H026 = " & Val(入力WK(6, i))
                        csv = ","
                    End If

                    If 入力WK(24, i) = 3 Then
                        sSql &= csv & "H174 = " & Val(入力WK(4, i))
                        csv = ","
                    End If
                    If 入力WK(24, i) = 3 Then
                        sSql &= csv & "H175 = " & Val(入力WK(5, i))
                        csv = ","
                    End If
                    If 入力WK(24, i) = 3 Then
                        sSql &= csv & "H176 = " & Val(入力WK(6, i))
                        csv = ","
                    End If

                    If 入力WK(24, i) = 4 Then
                        sSql &= csv & "H114 = " & Val(入力WK(4, i))
                        csv = ","
                    End If
                    If 入力WK(24, i) = 4 Then
                        sSql &= csv & "H115 = " & Val(入力WK(5, i))
                        csv = ","
                    End If
                    If 入力WK(24, i) = 4 Then
                        sSql &= csv & "H116 = " & Val(入力WK(6, i))
                        csv = ","
                    End If

                    If 入力WK(24, i) = 5 Then
                        sSql &= csv & "H124 = " & Val(入力WK(4, i))
                        csv = ","
                    End If
                    If 入力WK(24, i) = 5 Then
                        sSql &= csv & "H125 = " & Val(入力WK(5, i))
                        csv = ","
                    End If
                    If 入力WK(24, i) = 5 Then
                        sSql &= csv & "H126 = " & Val(入力WK(6, i))
                        csv = ","
                    End If

                    If 入力WK(24, i) = 6 Then
                        sSql &= csv & "H184 = " & Val(入力WK(4, i))
                        csv = ","
                    End If
                    If 入力WK(24, i) = 6 Then
                        sSql &= csv & "H185 = " & Val(入力WK(5, i))
                        csv = ","
                    End If
                    If 入力WK(24, i) = 6 Then
                        sSql &= csv & "H186 = " & Val(入力WK(6, i))
                        csv = ","
                    End If

                    ' Group 7 sets just two columns, H034 from field 4 and H036 from field 6, so
                    ' field 5 is not written for it. Groups 14, 21 and 28 follow the same
                    ' two-column pattern.
                    If 入力WK(24, i) = 7 Then
                        sSql &= csv & "H034 = " & Val(入力WK(4, i))
                        csv = ","
                    End If
                    If 入力WK(24, i) = 7 Then
                        sSql &= csv & "H036 = " & Val(入力WK(6, i))
                        csv = ","
                    End If


                    ' Group 8 is a six-column group like group 1: fields 1 to 3 go to H087 to H089
                    ' and fields 4 to 6 go to H084 to H086. Groups 15 and 22 have the same shape.
                    If 入力WK(24, i) = 8 Then
                        sSql &= csv & "H087 = " & Val(入力WK(1, i))
                        csv = ","
                    End If
                    If 入力WK(24, i) = 8 Then
                        sSql &= csv & "H088 = " & Val(入力WK(2, i))
                        csv = ","
                    End If
                    If 入力WK(24, i) = 8 Then
                        sSql &= csv & "H089 = " & Val(入力WK(3, i))
                        csv = ","
                    End If
                    If 入力WK(24, i) = 8 Then
                        sSql &= csv & "H084 = " & Val(入力WK(4, i))
                        csv = ","
                    End If
                    If 入力WK(24, i) = 8 Then
                        sSql &= csv & "H085 = " & Val(入力WK(5, i))
                        csv = ","
                    End If
                    If 入力WK(24, i) = 8 Then
                        sSql &= csv & "H086 = " & Val(入力WK(6, i))
                        csv = ","
                    End If

                    If 入力WK(24, i) = 9 Then
                        sSql &= csv & "H094 = " & Val(入力WK(4, i))
                        csv = ","
                    End If
                    If 入力WK(24, i) = 9 Then
                        sSql &= csv & "H095 = " & Val(入力WK(5, i))
                        csv = ","
                    End If
                    If 入力WK(24, i) = 9 Then
                        sSql &= csv & "H096 = " & Val(入力WK(6, i))
                        csv = ","
                    End If

                    If 入力WK(24, i) = 10 Then
                        sSql &= csv & "H194 = " & Val(入力WK(4, i))
                        csv = ","
                    End If
                    If 入力WK(24, i) = 10 Then
                        sSql &= csv & "H195 = " & Val(入力WK(5, i))
                        csv = ","
                    End If
                    If 入力WK(24, i) = 10 Then
                        sSql &= csv & "H196 = " & Val(入力WK(6, i))
                        csv = ","
                    End If

                    If 入力WK(24, i) = 11 Then
                        sSql &= csv & "H134 = " & Val(入力WK(4, i))
                        csv = ","
                    End If
                    If 入力WK(24, i) = 11 Then
                        sSql &= csv & "H135 = " & Val(入力WK(5, i))
                        csv = ","
                    End If
                    If 入力WK(24, i) = 11 Then
                        sSql &= csv & "H136 = " & Val(入力WK(6, i))
                        csv = ","
                    End If

                    If 入力WK(24, i) = 12 Then
                        sSql &= csv & "H144 = " & Val(入力WK(4, i))
                        csv = ","
                    End If
                    If 入力WK(24, i) = 12 Then
                        sSql &= csv & "H145 = " & Val(入力WK(5, i))
                        csv = ","
                    End If
                    If 入力WK(24, i) = 12 Then
                        sSql &= csv & "H146 = " & Val(入力WK(6, i))
                        csv = ","
                    End If

                    If 入力WK(24, i) = 13 Then
                        sSql &= csv & "H204 = " & Val(入力WK(4, i))
                        csv = ","
                    End If
                    If 入力WK(24, i) = 13 Then
                        sSql &= csv & "H205 = " & Val(入力WK(5, i))
                        csv = ","
                    End If
                    If 入力WK(24, i) = 13 Then
                        sSql &= csv & "H206 = " & Val(入力WK(6, i))
                        csv = ","
                    End If

                    If 入力WK(24, i) = 14 Then
                        sSql &= csv & "H104 = " & Val(入力WK(4, i))
                        csv = ","
                    End If
                    If 入力WK(24, i) = 14 Then
                        sSql &= csv & "H106 = " & Val(入力WK(6, i))
                        csv = ","
                    End If


                    If 入力WK(24, i) = 15 Then
                        sSql &= csv & "H047 = " & Val(入力WK(1, i))
                        csv = ","
                    End If
                    If 入力WK(24, i) = 15 Then
                        sSql &= csv & "H048 = " & Val(入力WK(2, i))
                        csv = ","
                    End If
                    If 入力WK(24, i) = 15 Then
                        sSql &= csv & "H049 = " & Val(入力WK(3, i))
                        csv = ","
                    End If
                    If 入力WK(24, i) = 15 Then
                        sSql &= csv & "H044 = " & Val(入力WK(4, i))
                        csv = ","
                    End If
                    If 入力WK(24, i) = 15 Then
                        sSql &= csv & "H045 = " & Val(入力WK(5, i))
                        csv = ","
                    End If
                    If 入力WK(24, i) = 15 Then
                        sSql &= csv & "H046 = " & Val(入力WK(6, i))
                        csv = ","
                    End If

                    ' Group 16 sets all three of H054, H055 and H056, unlike group 7, which skips
                    ' the middle column.
                    If 入力WK(24, i) = 16 Then
                        sSql &= csv & "H054 = " & Val(入力WK(4, i))
                        csv = ","
                    End If
                    If 入力WK(24, i) = 16 Then
                        sSql &= csv & "H055 = " & Val(入力WK(5, i))
                        csv = ","
                    End If
                    If 入力WK(24, i) = 16 Then
                        sSql &= csv & "H056 = " & Val(入力WK(6, i))
                        csv = ","
                    End If

                    If 入力WK(24, i) = 17 Then
                        sSql &= csv & "H214 = " & Val(入力WK(4, i))
                        csv = ","
                    End If
                    If 入力WK(24, i) = 17 Then
                        sSql &= csv & "H215 = " & Val(入力WK(5, i))
                        csv = ","
                    End If
                    If 入力WK(24, i) = 17 Then
                        sSql &= csv & "H216 = " & Val(入力WK(6, i))
                        csv = ","
                    End If

                    If 入力WK(24, i) = 18 Then
                        sSql &= csv & "H154 = " & Val(入力WK(4, i))
                        csv = ","
                    End If
                    If 入力WK(24, i) = 18 Then
                        sSql &= csv & "H155 = " & Val(入力WK(5, i))
                        csv = ","
                    End If
                    If 入力WK(24, i) = 18 Then
                        sSql &= csv & "H156 = " & Val(入力WK(6, i))
                        csv = ","
                    End If

                    If 入力WK(24, i) = 19 Then
                        sSql &= csv & "H164 = " & Val(入力WK(4, i))
                        csv = ","
                    End If
                    If 入力WK(24, i) = 19 Then
                        sSql &= csv & "H165 = " & Val(入力WK(5, i))
                        csv = ","
                    End If
                    If 入力WK(24, i) = 19 Then
                        sSql &= csv & "H166 = " & Val(入力WK(6, i))
                        csv = ","
                    End If

                    If 入力WK(24, i) = 20 Then
                        sSql &= csv & "H224 = " & Val(入力WK(4, i))
                        csv = ","
                    End If
                    If 入力WK(24, i) = 20 Then
                        sSql &= csv & "H225 = " & Val(入力WK(5, i))
                        csv = ","
                    End If
                    If 入力WK(24, i) = 20 Then
                        sSql &= csv & "H226 = " & Val(入力WK(6, i))
                        csv = ","
                    End If

                    If 入力WK(24, i) = 21 Then
                        sSql &= csv & "H064 = " & Val(入力WK(4, i))
                        csv = ","
                    End If
                    If 入力WK(24, i) = 21 Then
                        sSql &= csv & "H066 = " & Val(入力WK(6, i))
                        csv = ","
                    End If

                    If 入力WK(24, i) = 22 Then
                        sSql &= csv & "H237 = " & Val(入力WK(1, i))
                        csv = ","
                    End If
                    If 入力WK(24, i) = 22 Then
                        sSql &= csv & "H238 = " & Val(入力WK(2, i))
                        csv = ","
                    End If
                    If 入力WK(24, i) = 22 Then
                        sSql &= csv & "H239 = " & Val(入力WK(3, i))
                        csv = ","
                    End If
                    If 入力WK(24, i) = 22 Then
                        sSql &= csv & "H234 = " & Val(入力WK(4, i))
                        csv = ","
                    End If
                    If 入力WK(24, i) = 22 Then
                        sSql &= csv & "H235 = " & Val(入力WK(5, i))
                        csv = ","
                    End If
                    If 入力WK(24, i) = 22 Then
                        sSql &= csv & "H236 = " & Val(入力WK(6, i))
                        csv = ","
                    End If

                    If 入力WK(24, i) = 23 Then
                        sSql &= csv & "H244 = " & Val(入力WK(4, i))
                        csv = ","
                    End If
                    If 入力WK(24, i) = 23 Then
                        sSql &= csv & "H245 = " & Val(入力WK(5, i))
                        csv = ","
                    End If
                    If 入力WK(24, i) = 23 Then
                        sSql &= csv & "H246 = " & Val(入力WK(6, i))
                        csv = ","
                    End If

                    If 入力WK(24, i) = 24 Then
                        sSql &= csv & "H254 = " & Val(入力WK(4, i))
                        csv = ","
                    End If
                    If 入力WK(24, i) = 24 Then
                        sSql &= csv & "H255 = " & Val(入力WK(5, i))
                        csv = ","
                    End If
                    If 入力WK(24, i) = 24 Then
                        sSql &= csv & "H256 = " & Val(入力WK(6, i))
                        csv = ","
                    End If

                    If 入力WK(24, i) = 25 Then
                        sSql &= csv & "H264 = " & Val(入力WK(4, i))
                        csv = ","
                    End If
                    If 入力WK(24, i) = 25 Then
                        sSql &= csv & "H265 = " & Val(入力WK(5, i))
                        csv = ","
                    End If
                    If 入力WK(24, i) = 25 Then
                        sSql &= csv & "H266 = " & Val(入力WK(6, i))
                        csv = ","
                    End If

                    If 入力WK(24, i) = 26 Then
                        sSql &= csv & "H274 = " & Val(入力WK(4, i))
                        csv = ","
                    End If
                    If 入力WK(24, i) = 26 Then
                        sSql &= csv & "H275 = " & Val(入力WK(5, i))
                        csv = ","
                    End If
                    If 入力WK(24, i) = 26 Then
                        sSql &= csv & "H276 = " & Val(入力WK(6, i))
                        csv = ","
                    End If

                    If 入力WK(24, i) = 27 Then
                        sSql &= csv & "H284 = " & Val(入力WK(4, i))
                        csv = ","
                    End If
                    If 入力WK(24, i) = 27 Then
                        sSql &= csv & "H285 = " & Val(入力WK(5, i))
                        csv = ","
                    End If
                    If 入力WK(24, i) = 27 Then
                        sSql &= csv & "H286 = " & Val(入力WK(6, i))
                        csv = ","
                    End If

                    If 入力WK(24, i) = 28 Then
                        sSql &= csv & "H294 = " & Val(入力WK(4, i))
                        csv = ","
                    End If
                    If 入力WK(24, i) = 28 Then
                        sSql &= csv & "H296 = " & Val(入力WK(6, i))
                        csv = ","
                    End If

                    ' Group 29 differs from the others: fields 1 to 4 go to H071 to H074 in order,
                    ' and fields 5 and 6 are not used.
                    If 入力WK(24, i) = 29 Then
                        sSql &= csv & "H071 = " & Val(入力WK(1, i))
                        csv = ","
                    End If
                    If 入力WK(24, i) = 29 Then
                        sSql &= csv & "H072 = " & Val(入力WK(2, i))
                        csv = ","
                    End If
                    If 入力WK(24, i) = 29 Then
                        sSql &= csv & "H073 = " & Val(入力WK(3, i))
                        csv = ","
                    End If
                    If 入力WK(24, i) = 29 Then
                        sSql &= csv & "H074 = " & Val(入力WK(4, i))
                        csv = ","
                    End If

                    ' Group 30 sets H171 to H173 from fields 1 to 3 only.
                    If 入力WK(24, i) = 30 Then
                        sSql &= csv & "H171 = " & Val(入力WK(1, i))
                        csv = ","
                    End If
                    If 入力WK(24, i) = 30 Then
                        sSql &= csv & "H172 = " & Val(入力WK(2, i))
                        csv = ","
                    End If
                    If 入力WK(24, i) = 30 Then
                        sSql &= csv & "H173 = " & Val(入力WK(3, i))
                        csv = ","
                    End If

                    ' Group 31 updates no numbered column. It sets 入力フラグ from field 1 as a number.
                    If 入力WK(24, i) = 31 Then
                        sSql &= csv & "入力フラグ = " & Val(入力WK(1, i))
                        csv = ","
                    End If

                    ' 省令8条 is added to every built UPDATE, whatever the group. Its value comes
                    ' from a second CONTL lookup on column 算定省令 with the raw year key, and it is
                    ' written between quotes as text. When field 24 matched no group, csv is still
                    ' empty here, so this becomes the only assignment.
                    sSql &= csv & "省令8条 = '" & ワーク参照2("CONTL", "算定省令", "NENDO=" & sNendoKey & " AND TCD=" & sTcd & " AND HCD=" & sHcd, 0) & "'"
                    csv = ","

                    ' The row is matched by the slashed year as a quoted literal. The prefecture
                    ' and insurer numbers are unquoted values taken from the fields as they stand,
                    ' so they must be numeric text for the statement to be valid.
                    sSql &= " WHERE "
                    sSql &= "年度 = '" & sNendo & "'"
                    sSql &= " AND 都道府県番号 = " & sTcd
                    sSql &= " AND 保険者番号 = " & sHcd

                    ' The statement runs only when field 24 is one of 1 to 31, the same values
                    ' that add a column group above. Any other value leaves the built UPDATE
                    ' unexecuted, so a row with an unknown group changes nothing, not even 省令8条.
                    If 入力WK(24, i) = 1 Or 入力WK(24, i) = 2 Or 入力WK(24, i) = 3 Or 入力WK(24, i) = 4 Or 入力WK(24, i) = 5 Or 入力WK(24, i) = 6 _
                            Or 入力WK(24, i) = 7 Or 入力WK(24, i) = 8 Or 入力WK(24, i) = 9 Or 入力WK(24, i) = 10 Or 入力WK(24, i) = 11 Or 入力WK(24, i) = 12 _
                            Or 入力WK(24, i) = 13 Or 入力WK(24, i) = 14 Or 入力WK(24, i) = 15 Or 入力WK(24, i) = 16 Or 入力WK(24, i) = 17 Or 入力WK(24, i) = 18 _
                            Or 入力WK(24, i) = 19 Or 入力WK(24, i) = 20 Or 入力WK(24, i) = 21 Or 入力WK(24, i) = 22 Or 入力WK(24, i) = 23 Or 入力WK(24, i) = 24 _
                            Or 入力WK(24, i) = 25 Or 入力WK(24, i) = 26 Or 入力WK(24, i) = 27 Or 入力WK(24, i) = 28 Or 入力WK(24, i) = 29 Or 入力WK(24, i) = 30 _
                            Or 入力WK(24, i) = 31 Then

                        ' Statements are sent one per qualifying row, in array order.
                        Dim iCnt As Integer = DBC.ExecuteSql5(sSql)
                    End If

                End If

            Next

        Catch ex As Exception
            ' Any failure, including a short year key, a failed lookup or a database error, is
            ' rethrown with this function's name in front and the original as the inner exception.
            Throw New Exception("基FD025入 " & ex.Message, ex)
        End Try

        ' This is reached only when the loop ends without an exception, either at a blank row or
        ' at the end of the array.
        rtn = True
        Return rtn
    End Function
#End Region

#Region "基本情報行削除 _FD025"
    ''' <summary>
    ''' 入力データ削除 _FD025
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function 基FD025削() As Boolean
        ' As in 基FD025入, rtn becomes True only after every row has been checked, and errors
        ' surface as exceptions rather than as a False result.
        Dim rtn As Boolean = False

        Try
            Dim sSql As String = ""

            ' CONTL is walked along its second dimension, and each index i is one row of control
            ' data.
            For i As Integer = 0 To CONTL.GetLength(1) - 1
                ' The first row with an empty field 0 ends the scan, and later rows are not
                ' examined.
                If CONTL(0, i) = "" Then
                    Exit For
                End If
                ' A row leads to a delete only when field 106 equals 1 and field 9 equals 0. Every
                ' other row leaves 様式24H untouched.
                If CONTL(106, i) = 1 And CONTL(9, i) = 0 Then

                    Dim sNendo As String = CONTL(1, i)
                    ' Field 1 holds the year as eight characters in year, month and day order.
                    ' These are joined with slashes and parsed as a Date, so an impossible value
                    ' such as month 13 throws and is rethrown below. Assigning the Date back to
                    ' the String sNendo converts it in the current culture's date format, and that
                    ' text is what the SQL compares.
                    sNendo = Date.Parse(sNendo.Substring(0, 4) & "/" & sNendo.Substring(4, 2) & "/" & sNendo.Substring(6, 2))

                    sSql = ""
                    ' Every 様式24H row that matches the year, prefecture and insurer is deleted as
                    ' a whole, not just one column group as in the update above.
                    sSql &= "DELETE FROM 様式24H"
                    sSql &= " WHERE "
                    ' The converted year text is compared as a quoted literal, while the
                    ' prefecture and insurer numbers from fields 2 and 3 go in unquoted.
                    sSql &= "年度 = '" & sNendo & "'"
                    sSql &= " AND 都道府県番号 = " & CONTL(2, i)
                    sSql &= " AND 保険者番号 = " & CONTL(3, i)

                    ' Deletes are sent one per qualifying row, in array order.
                    Dim iCnt As Integer = DBC.ExecuteSql5(sSql)

                End If
            Next

            rtn = True

        Catch ex As Exception
            ' A failure carries this function's name as a prefix and keeps the original exception
            ' as the inner one.
            Throw New Exception("基FD025削 " & ex.Message, ex)
        End Try

        ' The result is always True when this line is reached, because the only way past the Try
        ' without setting rtn is an exception, and that exception is rethrown.
        Return rtn
    End Function
#End Region

End Class
