Option Strict Off
Option Explicit On

Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Pushes each record in 入力WK into the matching 様式2H row as one UPDATE, choosing which columns
    ''' to set from the section number in row 24. Returns False when 入力WK is Nothing and True after
    ''' all records are processed, and rethrows any error with the method name prepended.
    ''' </summary>
    Public Function 基FD021入() As Boolean
        基FD021入 = False
        Try
            ' With no input array there is nothing to write, so the method returns False rather
            ' than True, which lets a caller tell "no data" apart from success.
            If 入力WK Is Nothing Then
                Return False
            End If
            Dim wkSQL As String = ""
            ' Each column of the second dimension is one input record, and the first dimension
            ' holds its fields: rows 1 to 13 are values, 21 is the year as yyyymmdd, 22 the
            ' prefecture number, 23 the insurer number, 24 the section number and 25 the form ID.
            For ICNT301 As Integer = 0 To 入力WK.GetLength(1) - 1
                ' The first column with an empty row 0 ends the data, so later columns are never
                ' read even if they are filled.
                If 入力WK(0, ICNT301) Is Nothing OrElse 入力WK(0, ICNT301) = "" Then
                    Exit For
                End If
                '>>>2015/11/18 負担を入れる22-->23へ、юLｺｼを入れる23-->24へ
                Dim WK年度 As String = 入力WK(21, ICNT301)
                ' The year text needs at least eight characters, or Substring throws and the whole
                ' call fails through the Catch. "yyyymmdd" becomes "yyyy/mm/dd" for the WHERE
                ' clause, while the raw form is kept for the CONTL lookups.
                Dim WK年度2 As String = WK年度.Substring(0, 4) & "/" & WK年度.Substring(4, 2) & "/" & WK年度.Substring(6, 2)
                ' Prefecture and insurer are kept as raw text for the 省令8条 lookup, and the WHERE
                ' clause reads the same cells again directly.
                Dim WK都道府県 As String = 入力WK(22, ICNT301)
                Dim WK保険者 As String = 入力WK(23, ICNT301)
                ' A record is written only if it is tagged "021" and ワーク参照2 returns 1 from the SEL
                ' column of CONTL for its year, prefecture and insurer. And does not
                ' short-circuit, so this lookup runs for every record even when the ID differs.
                ' The key values are concatenated unquoted, so they are compared as numbers there.
                If 入力WK(25, ICNT301) = "021" And ワーク参照2("CONTL", "SEL", "NENDO = " & 入力WK(21, ICNT301) & " AND " & _
                    "TCD = " & 入力WK(22, ICNT301) & " AND " & _
                    "HCD = " & 入力WK(23, ICNT301), 0) = 1 Then
                    '>>>2015/11/18
                    '>>>2015/11/18
                    Dim WKSyou8jyo As String = ""
                    ' WKSyou8jyo is the separator for the SET list. It is empty before the first
                    ' assignment and a comma after it, so each block below can append without
                    ' knowing whether an earlier block already did.
                    WKSyou8jyo = ""
                    wkSQL = ""
                    wkSQL &= "UPDATE 様式2H"
                    wkSQL &= "   SET "
                    ' Section 1 maps value rows 1 to 11 onto H011 to H020 and then H022, and no
                    ' section sets H021. Each value goes through Val, so a blank cell becomes 0
                    ' and "12abc" becomes 12, which keeps the literal numeric in the SQL. With
                    ' Option Strict Off, the section cell is converted for each numeric
                    ' comparison, so a non-numeric section throws and aborts the call.
                    If 入力WK(24, ICNT301) = 1 Then
                        wkSQL &= WKSyou8jyo & "H011 = " & Val(入力WK(1, ICNT301))
                        WKSyou8jyo = ","
                    End If
                    If 入力WK(24, ICNT301) = 1 Then
                        wkSQL &= WKSyou8jyo & "H012 = " & Val(入力WK(2, ICNT301))
                        WKSyou8jyo = ","
                    End If
                    If 入力WK(24, ICNT301) = 1 Then
                        wkSQL &= WKSyou8jyo & "H013 = " & Val(入力WK(3, ICNT301))
                        WKSyou8jyo = ","
                    End If
                    If 入力WK(24, ICNT301) = 1 Then
                        wkSQL &= WKSyou8jyo & "H014 = " & Val(入力WK(4, ICNT301))
                        WKSyou8jyo = ","
                    End If
                    If 入力WK(24, ICNT301) = 1 Then
                        wkSQL &= WKSyou8jyo & "H015 = " & Val(入力WK(5, ICNT301))
                        WKSyou8jyo = ","
                    End If
                    If 入力WK(24, ICNT301) = 1 Then
                        wkSQL &= WKSyou8jyo & "H016 = " & Val(入力WK(6, ICNT301))
                        WKSyou8jyo = ","
                    End If
                    If 入力WK(24, ICNT301) = 1 Then
                        wkSQL &= WKSyou8jyo & "H017 = " & Val(入力WK(7, ICNT301))
                        WKSyou8jyo = ","
                    End If
                    If 入力WK(24, ICNT301) = 1 Then
                        wkSQL &= WKSyou8jyo & "H018 = " & Val(入力WK(8, ICNT301))
                        WKSyou8jyo = ","
                    End If
                    If 入力WK(24, ICNT301) = 1 Then
                        wkSQL &= WKSyou8jyo & "H019 = " & Val(入力WK(9, ICNT301))
                        WKSyou8jyo = ","
                    End If
                    If 入力WK(24, ICNT301) = 1 Then
                        wkSQL &= WKSyou8jyo & "H020 = " & Val(入力WK(10, ICNT301))
                        WKSyou8jyo = ","
                    End If
                    If 入力WK(24, ICNT301) = 1 Then
                        wkSQL &= WKSyou8jyo & "H022 = " & Val(入力WK(11, ICNT301))
                        WKSyou8jyo = ","
                    End If
                    ' Sections 2 and 3 reuse value rows 3 to 6, writing them to the A-suffixed or
                    ' B-suffixed variants of H013 to H016.
                    If 入力WK(24, ICNT301) = 2 Then
                        wkSQL &= WKSyou8jyo & "H013A = " & Val(入力WK(3, ICNT301))
                        WKSyou8jyo = ","
                    End If
                    If 入力WK(24, ICNT301) = 2 Then
                        wkSQL &= WKSyou8jyo & "H014A = " & Val(入力WK(4, ICNT301))
                        WKSyou8jyo = ","
                    End If
                    If 入力WK(24, ICNT301) = 2 Then
                        wkSQL &= WKSyou8jyo & "H015A = " & Val(入力WK(5, ICNT301))
                        WKSyou8jyo = ","
                    End If
                    If 入力WK(24, ICNT301) = 2 Then
                        wkSQL &= WKSyou8jyo & "H016A = " & Val(入力WK(6, ICNT301))
                        WKSyou8jyo = ","
                    End If
                    If 入力WK(24, ICNT301) = 3 Then
                        wkSQL &= WKSyou8jyo & "H013B = " & Val(入力WK(3, ICNT301))
                        WKSyou8jyo = ","
                    End If
                    If 入力WK(24, ICNT301) = 3 Then
                        wkSQL &= WKSyou8jyo & "H014B = " & Val(入力WK(4, ICNT301))
                        WKSyou8jyo = ","
                    End If
                    If 入力WK(24, ICNT301) = 3 Then
                        wkSQL &= WKSyou8jyo & "H015B = " & Val(入力WK(5, ICNT301))
                        WKSyou8jyo = ","
                    End If
                    If 入力WK(24, ICNT301) = 3 Then
                        wkSQL &= WKSyou8jyo & "H016B = " & Val(入力WK(6, ICNT301))
                        WKSyou8jyo = ","
                    End If
                    ' Section 4 writes row 11 to H041 and rows 3 to 10 to H023 to H030, and it
                    ' ignores rows 1 and 2. Sections 5 and 6 then repeat rows 3 to 6 into the A
                    ' and B variants of H023 to H026.
                    If 入力WK(24, ICNT301) = 4 Then
                        wkSQL &= WKSyou8jyo & "H041 = " & Val(入力WK(11, ICNT301))
                        WKSyou8jyo = ","
                    End If
                    If 入力WK(24, ICNT301) = 4 Then
                        wkSQL &= WKSyou8jyo & "H023 = " & Val(入力WK(3, ICNT301))
                        WKSyou8jyo = ","
                    End If
                    If 入力WK(24, ICNT301) = 4 Then
                        wkSQL &= WKSyou8jyo & "H024 = " & Val(入力WK(4, ICNT301))
                        WKSyou8jyo = ","
                    End If
                    If 入力WK(24, ICNT301) = 4 Then
                        wkSQL &= WKSyou8jyo & "H025 = " & Val(入力WK(5, ICNT301))
                        WKSyou8jyo = ","
                    End If
                    If 入力WK(24, ICNT301) = 4 Then
                        wkSQL &= WKSyou8jyo & "H026 = " & Val(入力WK(6, ICNT301))
                        WKSyou8jyo = ","
                    End If
                    If 入力WK(24, ICNT301) = 4 Then
                        wkSQL &= WKSyou8jyo & "H027 = " & Val(入力WK(7, ICNT301))
                        WKSyou8jyo = ","
                    End If
                    If 入力WK(24, ICNT301) = 4 Then
                        wkSQL &= WKSyou8jyo & "H028 = " & Val(入力WK(8, ICNT301))
                        WKSyou8jyo = ","
                    End If
                    If 入力WK(24, ICNT301) = 4 Then
                        wkSQL &= WKSyou8jyo & "H029 = " & Val(入力WK(9, ICNT301))
                        WKSyou8jyo = ","
                    End If
                    If 入力WK(24, ICNT301) = 4 Then
                        wkSQL &= WKSyou8jyo & "H030 = " & Val(入力WK(10, ICNT301))
                        WKSyou8jyo = ","
                    End If
                    If 入力WK(24, ICNT301) = 5 Then
                        wkSQL &= WKSyou8jyo & "H023A = " & Val(入力WK(3, ICNT301))
                        WKSyou8jyo = ","
                    End If
                    If 入力WK(24, ICNT301) = 5 Then
                        wkSQL &= WKSyou8jyo & "H024A = " & Val(入力WK(4, ICNT301))
                        WKSyou8jyo = ","
                    End If
                    If 入力WK(24, ICNT301) = 5 Then
                        wkSQL &= WKSyou8jyo & "H025A = " & Val(入力WK(5, ICNT301))
                        WKSyou8jyo = ","
                    End If
                    If 入力WK(24, ICNT301) = 5 Then
                        wkSQL &= WKSyou8jyo & "H026A = " & Val(入力WK(6, ICNT301))
                        WKSyou8jyo = ","
                    End If
                    If 入力WK(24, ICNT301) = 6 Then
                        wkSQL &= WKSyou8jyo & "H023B = " & Val(入力WK(3, ICNT301))
                        WKSyou8jyo = ","
                    End If
                    If 入力WK(24, ICNT301) = 6 Then
                        wkSQL &= WKSyou8jyo & "H024B = " & Val(入力WK(4, ICNT301))
                        WKSyou8jyo = ","
                    End If
                    If 入力WK(24, ICNT301) = 6 Then
                        wkSQL &= WKSyou8jyo & "H025B = " & Val(入力WK(5, ICNT301))
                        WKSyou8jyo = ","
                    End If
                    If 入力WK(24, ICNT301) = 6 Then
                        wkSQL &= WKSyou8jyo & "H026B = " & Val(入力WK(6, ICNT301))
                        WKSyou8jyo = ","
                    End If
                    ' Section 7 uses rows 1 to 5 for H056 to H060. Sections 8 to 11 each take rows
                    ' 1 to 4. For example, section 8 with rows 1 to 4 holding 5, 6, 7 and 8 yields
                    ' "H071 = 5,H078 = 6,H079 = 7,H080 = 8".
                    If 入力WK(24, ICNT301) = 7 Then
                        wkSQL &= WKSyou8jyo & "H056 = " & Val(入力WK(1, ICNT301))
                        WKSyou8jyo = ","
                    End If
                    If 入力WK(24, ICNT301) = 7 Then
                        wkSQL &= WKSyou8jyo & "H057 = " & Val(入力WK(2, ICNT301))
                        WKSyou8jyo = ","
                    End If
                    If 入力WK(24, ICNT301) = 7 Then
                        wkSQL &= WKSyou8jyo & "H058 = " & Val(入力WK(3, ICNT301))
                        WKSyou8jyo = ","
                    End If
                    If 入力WK(24, ICNT301) = 7 Then
                        wkSQL &= WKSyou8jyo & "H059 = " & Val(入力WK(4, ICNT301))
                        WKSyou8jyo = ","
                    End If
                    If 入力WK(24, ICNT301) = 7 Then
                        wkSQL &= WKSyou8jyo & "H060 = " & Val(入力WK(5, ICNT301))
                        WKSyou8jyo = ","
                    End If
                    If 入力WK(24, ICNT301) = 8 Then
                        wkSQL &= WKSyou8jyo & "H071 = " & Val(入力WK(1, ICNT301))
                        WKSyou8jyo = ","
                    End If
                    If 入力WK(24, ICNT301) = 8 Then
                        wkSQL &= WKSyou8jyo & "H078 = " & Val(入力WK(2, ICNT301))
                        WKSyou8jyo = ","
                    End If
                    If 入力WK(24, ICNT301) = 8 Then
                        wkSQL &= WKSyou8jyo & "H079 = " & Val(入力WK(3, ICNT301))
                        WKSyou8jyo = ","
                    End If
                    If 入力WK(24, ICNT301) = 8 Then
                        wkSQL &= WKSyou8jyo & "H080 = " & Val(入力WK(4, ICNT301))
                        WKSyou8jyo = ","
                    End If
                    ' Sections 9, 10 and 11 share the target pattern H081, H088, H089 and H090,
                    ' with no suffix, suffix A and suffix B respectively.
                    If 入力WK(24, ICNT301) = 9 Then
                        wkSQL &= WKSyou8jyo & "H081 = " & Val(入力WK(1, ICNT301))
                        WKSyou8jyo = ","
                    End If
                    If 入力WK(24, ICNT301) = 9 Then
                        wkSQL &= WKSyou8jyo & "H088 = " & Val(入力WK(2, ICNT301))
                        WKSyou8jyo = ","
                    End If
                    If 入力WK(24, ICNT301) = 9 Then
                        wkSQL &= WKSyou8jyo & "H089 = " & Val(入力WK(3, ICNT301))
                        WKSyou8jyo = ","
                    End If
                    If 入力WK(24, ICNT301) = 9 Then
                        wkSQL &= WKSyou8jyo & "H090 = " & Val(入力WK(4, ICNT301))
                        WKSyou8jyo = ","
                    End If
                    If 入力WK(24, ICNT301) = 10 Then
                        wkSQL &= WKSyou8jyo & "H081A = " & Val(入力WK(1, ICNT301))
                        WKSyou8jyo = ","
                    End If
                    If 入力WK(24, ICNT301) = 10 Then
                        wkSQL &= WKSyou8jyo & "H088A = " & Val(入力WK(2, ICNT301))
                        WKSyou8jyo = ","
                    End If
                    If 入力WK(24, ICNT301) = 10 Then
                        wkSQL &= WKSyou8jyo & "H089A = " & Val(入力WK(3, ICNT301))
                        WKSyou8jyo = ","
                    End If
                    If 入力WK(24, ICNT301) = 10 Then
                        wkSQL &= WKSyou8jyo & "H090A = " & Val(入力WK(4, ICNT301))
                        WKSyou8jyo = ","
                    End If
                    If 入力WK(24, ICNT301) = 11 Then
                        wkSQL &= WKSyou8jyo & "H081B = " & Val(入力WK(1, ICNT301))
                        WKSyou8jyo = ","
                    End If
                    If 入力WK(24, ICNT301) = 11 Then
                        wkSQL &= WKSyou8jyo & "H088B = " & Val(入力WK(2, ICNT301))
                        WKSyou8jyo = ","
                    End If
                    If 入力WK(24, ICNT301) = 11 Then
                        wkSQL &= WKSyou8jyo & "H089B = " & Val(入力WK(3, ICNT301))
                        WKSyou8jyo = ","
                    End If
                    If 入力WK(24, ICNT301) = 11 Then
                        wkSQL &= WKSyou8jyo & "H090B = " & Val(入力WK(4, ICNT301))
                        WKSyou8jyo = ","
                    End If
                    ' Section 12 is the widest block, taking rows 1 to 13 in order into H091 to
                    ' H100 with their A and B variants.
                    If 入力WK(24, ICNT301) = 12 Then
                        wkSQL &= WKSyou8jyo & "H091 = " & Val(入力WK(1, ICNT301))
                        WKSyou8jyo = ","
                    End If
                    If 入力WK(24, ICNT301) = 12 Then
                        wkSQL &= WKSyou8jyo & "H092 = " & Val(入力WK(2, ICNT301))
                        WKSyou8jyo = ","
                    End If
                    If 入力WK(24, ICNT301) = 12 Then
                        wkSQL &= WKSyou8jyo & "H092A = " & Val(入力WK(3, ICNT301))
                        WKSyou8jyo = ","
                    End If
                    If 入力WK(24, ICNT301) = 12 Then
                        wkSQL &= WKSyou8jyo & "H092B = " & Val(入力WK(4, ICNT301))
                        WKSyou8jyo = ","
                    End If
                    If 入力WK(24, ICNT301) = 12 Then
                        wkSQL &= WKSyou8jyo & "H094 = " & Val(入力WK(5, ICNT301))
                        WKSyou8jyo = ","
                    End If
                    If 入力WK(24, ICNT301) = 12 Then
                        wkSQL &= WKSyou8jyo & "H095 = " & Val(入力WK(6, ICNT301))
                        WKSyou8jyo = ","
                    End If
                    If 入力WK(24, ICNT301) = 12 Then
                        wkSQL &= WKSyou8jyo & "H095A = " & Val(入力WK(7, ICNT301))
                        WKSyou8jyo = ","
                    End If
                    If 入力WK(24, ICNT301) = 12 Then
                        wkSQL &= WKSyou8jyo & "H095B = " & Val(入力WK(8, ICNT301))
                        WKSyou8jyo = ","
                    End If

                    If 入力WK(24, ICNT301) = 12 Then
                        wkSQL &= WKSyou8jyo & "H097 = " & Val(入力WK(9, ICNT301))
                        WKSyou8jyo = ","
                    End If
                    If 入力WK(24, ICNT301) = 12 Then
                        wkSQL &= WKSyou8jyo & "H098 = " & Val(入力WK(10, ICNT301))
                        WKSyou8jyo = ","
                    End If
                    If 入力WK(24, ICNT301) = 12 Then
                        wkSQL &= WKSyou8jyo & "H098A = " & Val(入力WK(11, ICNT301))
                        WKSyou8jyo = ","
                    End If
                    If 入力WK(24, ICNT301) = 12 Then
                        wkSQL &= WKSyou8jyo & "H098B = " & Val(入力WK(12, ICNT301))
                        WKSyou8jyo = ","
                    End If
                    If 入力WK(24, ICNT301) = 12 Then
                        wkSQL &= WKSyou8jyo & "H100 = " & Val(入力WK(13, ICNT301))
                        WKSyou8jyo = ","
                    End If
                    ' Section 13 fills only H093, H096 and H099, from rows 4, 8 and 12, which are
                    ' the positions that section 12 sends to H092B, H095B and H098B.
                    If 入力WK(24, ICNT301) = 13 Then
                        wkSQL &= WKSyou8jyo & "H093 = " & Val(入力WK(4, ICNT301))
                        WKSyou8jyo = ","
                    End If
                    If 入力WK(24, ICNT301) = 13 Then
                        wkSQL &= WKSyou8jyo & "H096 = " & Val(入力WK(8, ICNT301))
                        WKSyou8jyo = ","
                    End If
                    If 入力WK(24, ICNT301) = 13 Then
                        wkSQL &= WKSyou8jyo & "H099 = " & Val(入力WK(12, ICNT301))
                        WKSyou8jyo = ","
                    End If
                    ' Sections 14 and 15 follow the same layout as 12 and 13 but target the A111
                    ' to A120 columns: section 14 uses rows 1 to 13, and section 15 uses rows 4, 8
                    ' and 12.
                    If 入力WK(24, ICNT301) = 14 Then
                        wkSQL &= WKSyou8jyo & "A111 = " & Val(入力WK(1, ICNT301))
                        WKSyou8jyo = ","
                    End If
                    If 入力WK(24, ICNT301) = 14 Then
                        wkSQL &= WKSyou8jyo & "A112 = " & Val(入力WK(2, ICNT301))
                        WKSyou8jyo = ","
                    End If
                    If 入力WK(24, ICNT301) = 14 Then
                        wkSQL &= WKSyou8jyo & "A112A = " & Val(入力WK(3, ICNT301))
                        WKSyou8jyo = ","
                    End If
                    If 入力WK(24, ICNT301) = 14 Then
                        wkSQL &= WKSyou8jyo & "A112B = " & Val(入力WK(4, ICNT301))
                        WKSyou8jyo = ","
                    End If
                    If 入力WK(24, ICNT301) = 14 Then
                        wkSQL &= WKSyou8jyo & "A114 = " & Val(入力WK(5, ICNT301))
                        WKSyou8jyo = ","
                    End If
                    If 入力WK(24, ICNT301) = 14 Then
                        wkSQL &= WKSyou8jyo & "A115 = " & Val(入力WK(6, ICNT301))
                        WKSyou8jyo = ","
                    End If
                    If 入力WK(24, ICNT301) = 14 Then
                        wkSQL &= WKSyou8jyo & "A115A = " & Val(入力WK(7, ICNT301))
                        WKSyou8jyo = ","
                    End If
                    If 入力WK(24, ICNT301) = 14 Then
                        wkSQL &= WKSyou8jyo & "A115B = " & Val(入力WK(8, ICNT301))
                        WKSyou8jyo = ","
                    End If

                    If 入力WK(24, ICNT301) = 14 Then
                        wkSQL &= WKSyou8jyo & "A117 = " & Val(入力WK(9, ICNT301))
                        WKSyou8jyo = ","
                    End If
                    If 入力WK(24, ICNT301) = 14 Then
                        wkSQL &= WKSyou8jyo & "A118 = " & Val(入力WK(10, ICNT301))
                        WKSyou8jyo = ","
                    End If
                    If 入力WK(24, ICNT301) = 14 Then
                        wkSQL &= WKSyou8jyo & "A118A = " & Val(入力WK(11, ICNT301))
                        WKSyou8jyo = ","
                    End If
                    If 入力WK(24, ICNT301) = 14 Then
                        wkSQL &= WKSyou8jyo & "A118B = " & Val(入力WK(12, ICNT301))
                        WKSyou8jyo = ","
                    End If
                    If 入力WK(24, ICNT301) = 14 Then
                        wkSQL &= WKSyou8jyo & "A120 = " & Val(入力WK(13, ICNT301))
                        WKSyou8jyo = ","
                    End If


                    If 入力WK(24, ICNT301) = 15 Then
                        wkSQL &= WKSyou8jyo & "A113 = " & Val(入力WK(4, ICNT301))
                        WKSyou8jyo = ","
                    End If
                    If 入力WK(24, ICNT301) = 15 Then
                        wkSQL &= WKSyou8jyo & "A116 = " & Val(入力WK(8, ICNT301))
                        WKSyou8jyo = ","
                    End If
                    If 入力WK(24, ICNT301) = 15 Then
                        wkSQL &= WKSyou8jyo & "A119 = " & Val(入力WK(12, ICNT301))
                        WKSyou8jyo = ","
                    End If
                    ' Section 16 sets the three input flag columns from rows 1 to 3 and touches no
                    ' value columns.
                    If 入力WK(24, ICNT301) = 16 Then
                        wkSQL &= WKSyou8jyo & "入力フラグ = " & Val(入力WK(1, ICNT301))
                        WKSyou8jyo = ","
                    End If
                    If 入力WK(24, ICNT301) = 16 Then
                        wkSQL &= WKSyou8jyo & "入力フラグ２ = " & Val(入力WK(2, ICNT301))
                        WKSyou8jyo = ","
                    End If
                    If 入力WK(24, ICNT301) = 16 Then
                        wkSQL &= WKSyou8jyo & "入力フラグ３ = " & Val(入力WK(3, ICNT301))
                        WKSyou8jyo = ","
                    End If
                    ' 省令8条 is appended for every record, after any section columns, from the 算定省令
                    ' column of CONTL for the same year, prefecture and insurer, and the result is
                    ' wrapped in single quotes. If the section matched no block, this is the only
                    ' assignment and its leading separator is empty, so the statement still has
                    ' valid form.
                    wkSQL &= WKSyou8jyo & "省令8条 = '" & ワーク参照2("CONTL", "算定省令", "NENDO=" & WK年度 & " AND " & "TCD=" & WK都道府県 & " AND " & "HCD=" & WK保険者, 0) & "'"
                    WKSyou8jyo = ","
                    wkSQL &= " WHERE "
                    ' The year is compared as slash-formatted text in quotes, while the prefecture
                    ' and insurer numbers are inserted unquoted, exactly as they appear in the
                    ' input.
                    wkSQL &= "年度 = '" & WK年度2 & "'"
                    wkSQL &= " AND 都道府県番号 = " & 入力WK(22, ICNT301)
                    wkSQL &= " AND 保険者番号 = " & 入力WK(23, ICNT301)
                    ' The statement runs only for sections 1 to 16, so a record with any other
                    ' section value is skipped silently. An UPDATE changes only existing rows, so
                    ' a record whose key has no 様式2H row writes nothing. In this class, 基FD021前 is
                    ' the method that inserts such rows.
                    If 入力WK(24, ICNT301) = 1 Or _
                        入力WK(24, ICNT301) = 2 Or _
                        入力WK(24, ICNT301) = 3 Or _
                        入力WK(24, ICNT301) = 4 Or _
                        入力WK(24, ICNT301) = 5 Or _
                        入力WK(24, ICNT301) = 6 Or _
                        入力WK(24, ICNT301) = 7 Or _
                        入力WK(24, ICNT301) = 8 Or _
                        入力WK(24, ICNT301) = 9 Or _
                        入力WK(24, ICNT301) = 10 Or _
                        入力WK(24, ICNT301) = 11 Or _
                        入力WK(24, ICNT301) = 12 Or _
                        入力WK(24, ICNT301) = 13 Or _
                        入力WK(24, ICNT301) = 14 Or _
                        入力WK(24, ICNT301) = 15 Or _
                        入力WK(24, ICNT301) = 16 Then
                        ' Each record is sent on its own through DBC.ExecuteSql5, so when a later
                        ' record fails, the updates for earlier records in this loop have already
                        ' been sent.
                        Dim wkRET As Integer = DBC.ExecuteSql5(wkSQL)
                    End If
                    '>>>2015/11/18
                End If
            Next
            '<<<2015/11/18
        Catch ex As Exception
            ' The caught exception is kept as InnerException, and the method name is prefixed to
            ' the message so the failing step can be found in a chained message.
            Throw New Exception("基FD021入 " & ex.Message, ex)
        End Try
        基FD021入 = True
    End Function

    ''' <summary>
    ''' Deletes the 様式2H row for each CONTL column whose row 106 is 1 and row 6 is 0, keyed by the
    ''' year, prefecture and insurer in rows 1 to 3. Returns True once every column up to the first
    ''' empty one has been handled.
    ''' </summary>
    Public Function 基FD021削() As Boolean
        '様式2-3 上部(ID="021")
        基FD021削 = False

        Try
            Dim wkSQL As String = ""
            ' CONTL is walked column by column, as 入力WK is above, and the walk ends at the first
            ' column with an empty row 0.
            For ICNT301 As Integer = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, ICNT301) = "" Then
                    Exit For
                End If
                ' Row 6 equal to 0 selects deletion here, while 基FD021前 inserts only when row 6 is
                ' 1, so a column is acted on by at most one of the two. Both methods also require
                ' row 106 to be 1.
                If CONTL(106, ICNT301) = 1 And CONTL(6, ICNT301) = 0 Then
                    Dim WK年度 As String = CONTL(1, ICNT301)
                    ' Unlike 基FD021入, the year goes through Date.Parse and back through CStr, so
                    ' the literal follows the current culture's short date format rather than a
                    ' fixed yyyy/mm/dd. Date.Parse also depends on that culture and throws if the
                    ' text is not a valid date.
                    WK年度 = CStr(Date.Parse(WK年度.Substring(0, 4) & "/" & WK年度.Substring(4, 2) & "/" & WK年度.Substring(6, 2)))
                    wkSQL = ""
                    wkSQL &= "DELETE FROM 様式2H"
                    wkSQL &= " WHERE "
                    wkSQL &= "年度 = '" & WK年度 & "'"
                    wkSQL &= " AND 都道府県番号 = " & CONTL(2, ICNT301)
                    wkSQL &= " AND 保険者番号 = " & CONTL(3, ICNT301)
                    ' Each DELETE runs immediately, and a column whose key has no 様式2H row simply
                    ' deletes nothing.
                    Dim wkRET As Integer = DBC.ExecuteSql5(wkSQL)
                End If
            Next
            基FD021削 = True
        Catch ex As Exception
            Throw New Exception("基FD021削 " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Creates a 様式2H row holding only the key and a blank 省令8条 for each CONTL column that matches
    ''' the given prefecture, passes the Exist check, and has rows 106 and 6 both equal to 1. gﾈﾝﾄﾞ
    ''' goes into both the Exist condition and the insert exactly as given, with no reformatting.
    ''' </summary>
    Public Function 基FD021前(ByVal gﾈﾝﾄﾞ As String, ByVal gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean

        基FD021前 = False

        Try
            Dim wkSQL As String = ""
            For ICNT301 As Integer = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, ICNT301) = "" Then
                    Exit For
                End If
                ' The prefecture argument is normalised through Val and "00", so "5" and "05" both
                ' match a stored "05", but the stored cell must itself be two digits to match. The
                ' terms are joined with And, so Exist and Decimal.Parse run for every column, and
                ' a non-numeric insurer cell throws even when the prefecture differs.
                If CONTL(2, ICNT301) = Val(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString("00") And Exist(2, Decimal.Parse(CONTL(3, ICNT301)), "様式2H", "保険者番号", "年度 = '" & gﾈﾝﾄﾞ & "'" & " AND 都道府県番号 = " & CONTL(2, ICNT301)) And CONTL(106, ICNT301) = 1 And CONTL(6, ICNT301) = 1 Then
                    wkSQL = ""
                    wkSQL &= "Insert Into 様式2H"
                    wkSQL &= "  ("
                    wkSQL &= "年度"
                    wkSQL &= ",都道府県番号"
                    wkSQL &= ",保険者番号"
                    wkSQL &= ",省令8条"
                    wkSQL &= ") Values  ("
                    ' A blank year is stored as SQL null rather than an empty string, and any
                    ' other year is quoted verbatim.
                    wkSQL &= If(gﾈﾝﾄﾞ.Trim = "", "null", "'" & gﾈﾝﾄﾞ & "'")
                    wkSQL &= "," & CONTL(2, ICNT301)
                    wkSQL &= "," & CONTL(3, ICNT301)
                    ' 省令8条 starts as an empty string, and 基FD021入 overwrites it with the CONTL
                    ' lookup value when it updates this key.
                    wkSQL &= ",''"
                    wkSQL &= ")"
                    ' One row is inserted for each column that matches, and each insert is sent
                    ' separately, as in the other two methods.
                    Dim wkRET As Integer = DBC.ExecuteSql5(wkSQL)
                End If
            Next
            基FD021前 = True
        Catch ex As Exception
            Throw New Exception("基FD021前 " & ex.Message, ex)
        End Try
    End Function


End Class
