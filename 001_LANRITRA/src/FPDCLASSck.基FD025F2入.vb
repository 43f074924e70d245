Option Strict Off
Option Explicit On

Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Walks each record of 入力WK and, for records marked "5F2" whose lookup count is 1, writes the
    ''' record's numeric fields into one row of 様式24HF2 with an UPDATE. It returns False only when
    ''' 入力WK is Nothing and True once the loop finishes, even if no record matched; any error is
    ''' rethrown by the Catch below.
    ''' </summary>
    Public Function 基FD025F2入() As Boolean

        ' The text of the UPDATE statement is rebuilt from scratch for each qualifying record and
        ' sent by itself, so there is never more than one record's statement in it.
        Dim SQL As String
        ' This is the separator placed before each SET assignment. It is empty before the first
        ' assignment and "," after it, so the list never starts with a comma whichever group wrote
        ' first.
        Dim C As String
        ' This receives the value returned by DBC.ExecuteSql5 for the latest statement. Nothing in
        ' this method reads it.
        Dim RCNT As Integer

        基FD025F2入 = False

        ' Every exception raised in the loop, from a bad substring to a failing SQL call, reaches
        ' the single Catch at the end.
        Try
            ' A missing array ends the call before any lookup or database work. It is the only
            ' path that returns False.
            If 入力WK Is Nothing Then Return False

            ' SQL is cleared here and again for each qualifying record, so text from one record
            ' cannot leak into the next.
            SQL = ""

            ' Records are the columns of 入力WK (dimension 1), and fields are its rows (dimension
            ' 0), the same layout 基FD025F2削 uses for CONTL. An array with zero columns skips the
            ' loop and returns True.
            For ACNT As Integer = 0 To 入力WK.GetLength(1) - 1
                ' The first column whose row 0 is Nothing or empty ends the scan, so any filled
                ' columns after a gap are never processed.
                If 入力WK(0, ACNT) Is Nothing OrElse 入力WK(0, ACNT) = "" Then Exit For

                ' Row 21 holds the year as compact yyyyMMdd text. The raw text is kept for the
                ' lookup conditions, and the slashed form is used for the WHERE clause.
                Dim 年度 As String = 入力WK(21, ACNT)
                ' yyyyMMdd becomes yyyy/MM/dd by plain substrings. Text shorter than 8 characters
                ' throws ArgumentOutOfRangeException, and Nothing throws NullReferenceException,
                ' both wrapped by the Catch. Unlike 基FD025F2削, nothing parses the result, so it is
                ' not checked as a real date.
                Dim 年度4 As String = 年度.Substring(0, 4) & "/" & 年度.Substring(4, 2) & "/" & 年度.Substring(6, 2)
                ' 都道府県 and 保険者 are used only in the 省令8条 lookup below. The WHERE clause reads rows
                ' 22 and 23 again through 数値項目値.
                Dim 都道府県 As String = 入力WK(22, ACNT)
                Dim 保険者 As String = 入力WK(23, ACNT)

                ' Both tests must hold: row 25 equals "5F2", and ワーク参照2 over "CONTL" with column
                ' "SEL" returns 1 for this year, prefecture and insurer. Because And does not
                ' short-circuit, the lookup runs for every record, even those that are not "5F2".
                ' The three values are pasted into the condition without quotes.
                If 入力WK(25, ACNT) = "5F2" And ワーク参照2("CONTL", "SEL", "NENDO = " & 入力WK(21, ACNT) & " AND TCD = " & 入力WK(22, ACNT) & " AND HCD = " & 入力WK(23, ACNT), 0) = 1 Then
                    ' C starts empty for each qualifying record, so the first assignment of this
                    ' record gets no leading comma.
                    C = ""

                    C = ""
                    SQL = ""
                    SQL = SQL & "UPDATE 様式24HF2"
                    SQL = SQL & "   SET "

                    ' Row 24 picks one of 44 groups, and each group decides which columns receive
                    ' rows 1 to 6. Under Option Strict Off the text in row 24 is converted to a
                    ' number for each comparison, so non-numeric text throws. Group 1 sends rows 1
                    ' to 3 to A411 to A413 and rows 4 to 6 to A014 to A016.
                    If 入力WK(24, ACNT) = 1 Then SQL = SQL & C & "A411 = " & 数値項目値(入力WK(1, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 1 Then SQL = SQL & C & "A412 = " & 数値項目値(入力WK(2, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 1 Then SQL = SQL & C & "A413 = " & 数値項目値(入力WK(3, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 1 Then SQL = SQL & C & "A014 = " & 数値項目値(入力WK(4, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 1 Then SQL = SQL & C & "A015 = " & 数値項目値(入力WK(5, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 1 Then SQL = SQL & C & "A016 = " & 数値項目値(入力WK(6, ACNT)) : C = ","

                    ' Group 2 is a three-column group: rows 4, 5 and 6 go to A024, A025 and A026,
                    ' and rows 1 to 3 are ignored. Most groups follow this pattern.
                    If 入力WK(24, ACNT) = 2 Then SQL = SQL & C & "A024 = " & 数値項目値(入力WK(4, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 2 Then SQL = SQL & C & "A025 = " & 数値項目値(入力WK(5, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 2 Then SQL = SQL & C & "A026 = " & 数値項目値(入力WK(6, ACNT)) : C = ","

                    If 入力WK(24, ACNT) = 3 Then SQL = SQL & C & "A284 = " & 数値項目値(入力WK(4, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 3 Then SQL = SQL & C & "A285 = " & 数値項目値(入力WK(5, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 3 Then SQL = SQL & C & "A286 = " & 数値項目値(入力WK(6, ACNT)) : C = ","

                    If 入力WK(24, ACNT) = 4 Then SQL = SQL & C & "A164 = " & 数値項目値(入力WK(4, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 4 Then SQL = SQL & C & "A165 = " & 数値項目値(入力WK(5, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 4 Then SQL = SQL & C & "A166 = " & 数値項目値(入力WK(6, ACNT)) : C = ","

                    If 入力WK(24, ACNT) = 5 Then SQL = SQL & C & "A174 = " & 数値項目値(入力WK(4, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 5 Then SQL = SQL & C & "A175 = " & 数値項目値(入力WK(5, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 5 Then SQL = SQL & C & "A176 = " & 数値項目値(入力WK(6, ACNT)) : C = ","

                    If 入力WK(24, ACNT) = 6 Then SQL = SQL & C & "A294 = " & 数値項目値(入力WK(4, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 6 Then SQL = SQL & C & "A295 = " & 数値項目値(入力WK(5, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 6 Then SQL = SQL & C & "A296 = " & 数値項目値(入力WK(6, ACNT)) : C = ","

                    ' Group 7 is one of the six-column groups, along with 1, 12, 18, 23, 29, 34
                    ' and 40. Rows 1 to 3 feed columns ending in 1 to 3, and rows 4 to 6 feed
                    ' columns ending in 4 to 6, here A421 to A423 and A034 to A036.
                    If 入力WK(24, ACNT) = 7 Then SQL = SQL & C & "A421 = " & 数値項目値(入力WK(1, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 7 Then SQL = SQL & C & "A422 = " & 数値項目値(入力WK(2, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 7 Then SQL = SQL & C & "A423 = " & 数値項目値(入力WK(3, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 7 Then SQL = SQL & C & "A034 = " & 数値項目値(入力WK(4, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 7 Then SQL = SQL & C & "A035 = " & 数値項目値(入力WK(5, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 7 Then SQL = SQL & C & "A036 = " & 数値項目値(入力WK(6, ACNT)) : C = ","

                    If 入力WK(24, ACNT) = 8 Then SQL = SQL & C & "A044 = " & 数値項目値(入力WK(4, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 8 Then SQL = SQL & C & "A045 = " & 数値項目値(入力WK(5, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 8 Then SQL = SQL & C & "A046 = " & 数値項目値(入力WK(6, ACNT)) : C = ","

                    If 入力WK(24, ACNT) = 9 Then SQL = SQL & C & "A184 = " & 数値項目値(入力WK(4, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 9 Then SQL = SQL & C & "A185 = " & 数値項目値(入力WK(5, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 9 Then SQL = SQL & C & "A186 = " & 数値項目値(入力WK(6, ACNT)) : C = ","

                    If 入力WK(24, ACNT) = 10 Then SQL = SQL & C & "A194 = " & 数値項目値(入力WK(4, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 10 Then SQL = SQL & C & "A195 = " & 数値項目値(入力WK(5, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 10 Then SQL = SQL & C & "A196 = " & 数値項目値(入力WK(6, ACNT)) : C = ","

                    ' Group 11 is one of four five-column groups, along with 22, 33 and 44. It
                    ' writes rows 1 to 4 and row 6, to A431 to A433, A054 and A056, and never
                    ' touches row 5.
                    If 入力WK(24, ACNT) = 11 Then SQL = SQL & C & "A431 = " & 数値項目値(入力WK(1, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 11 Then SQL = SQL & C & "A432 = " & 数値項目値(入力WK(2, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 11 Then SQL = SQL & C & "A433 = " & 数値項目値(入力WK(3, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 11 Then SQL = SQL & C & "A054 = " & 数値項目値(入力WK(4, ACNT)) : C = ","
                    ' No A055 assignment follows, so in group 11 row 5 is left out of the UPDATE
                    ' and the column keeps its stored value.
                    If 入力WK(24, ACNT) = 11 Then SQL = SQL & C & "A056 = " & 数値項目値(入力WK(6, ACNT)) : C = ","

                    If 入力WK(24, ACNT) = 12 Then SQL = SQL & C & "A441 = " & 数値項目値(入力WK(1, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 12 Then SQL = SQL & C & "A442 = " & 数値項目値(入力WK(2, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 12 Then SQL = SQL & C & "A443 = " & 数値項目値(入力WK(3, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 12 Then SQL = SQL & C & "A114 = " & 数値項目値(入力WK(4, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 12 Then SQL = SQL & C & "A115 = " & 数値項目値(入力WK(5, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 12 Then SQL = SQL & C & "A116 = " & 数値項目値(入力WK(6, ACNT)) : C = ","

                    If 入力WK(24, ACNT) = 13 Then SQL = SQL & C & "A124 = " & 数値項目値(入力WK(4, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 13 Then SQL = SQL & C & "A125 = " & 数値項目値(入力WK(5, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 13 Then SQL = SQL & C & "A126 = " & 数値項目値(入力WK(6, ACNT)) : C = ","

                    If 入力WK(24, ACNT) = 14 Then SQL = SQL & C & "A304 = " & 数値項目値(入力WK(4, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 14 Then SQL = SQL & C & "A305 = " & 数値項目値(入力WK(5, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 14 Then SQL = SQL & C & "A306 = " & 数値項目値(入力WK(6, ACNT)) : C = ","

                    If 入力WK(24, ACNT) = 15 Then SQL = SQL & C & "A204 = " & 数値項目値(入力WK(4, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 15 Then SQL = SQL & C & "A205 = " & 数値項目値(入力WK(5, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 15 Then SQL = SQL & C & "A206 = " & 数値項目値(入力WK(6, ACNT)) : C = ","

                    If 入力WK(24, ACNT) = 16 Then SQL = SQL & C & "A214 = " & 数値項目値(入力WK(4, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 16 Then SQL = SQL & C & "A215 = " & 数値項目値(入力WK(5, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 16 Then SQL = SQL & C & "A216 = " & 数値項目値(入力WK(6, ACNT)) : C = ","

                    If 入力WK(24, ACNT) = 17 Then SQL = SQL & C & "A314 = " & 数値項目値(入力WK(4, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 17 Then SQL = SQL & C & "A315 = " & 数値項目値(入力WK(5, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 17 Then SQL = SQL & C & "A316 = " & 数値項目値(入力WK(6, ACNT)) : C = ","

                    If 入力WK(24, ACNT) = 18 Then SQL = SQL & C & "A451 = " & 数値項目値(入力WK(1, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 18 Then SQL = SQL & C & "A452 = " & 数値項目値(入力WK(2, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 18 Then SQL = SQL & C & "A453 = " & 数値項目値(入力WK(3, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 18 Then SQL = SQL & C & "A134 = " & 数値項目値(入力WK(4, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 18 Then SQL = SQL & C & "A135 = " & 数値項目値(入力WK(5, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 18 Then SQL = SQL & C & "A136 = " & 数値項目値(入力WK(6, ACNT)) : C = ","

                    If 入力WK(24, ACNT) = 19 Then SQL = SQL & C & "A144 = " & 数値項目値(入力WK(4, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 19 Then SQL = SQL & C & "A145 = " & 数値項目値(入力WK(5, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 19 Then SQL = SQL & C & "A146 = " & 数値項目値(入力WK(6, ACNT)) : C = ","

                    If 入力WK(24, ACNT) = 20 Then SQL = SQL & C & "A224 = " & 数値項目値(入力WK(4, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 20 Then SQL = SQL & C & "A225 = " & 数値項目値(入力WK(5, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 20 Then SQL = SQL & C & "A226 = " & 数値項目値(入力WK(6, ACNT)) : C = ","

                    If 入力WK(24, ACNT) = 21 Then SQL = SQL & C & "A234 = " & 数値項目値(入力WK(4, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 21 Then SQL = SQL & C & "A235 = " & 数値項目値(入力WK(5, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 21 Then SQL = SQL & C & "A236 = " & 数値項目値(入力WK(6, ACNT)) : C = ","

                    ' Group 22 follows the same five-column shape as group 11: A461 to A463 from
                    ' rows 1 to 3, A154 from row 4, A156 from row 6, and row 5 unused.
                    If 入力WK(24, ACNT) = 22 Then SQL = SQL & C & "A461 = " & 数値項目値(入力WK(1, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 22 Then SQL = SQL & C & "A462 = " & 数値項目値(入力WK(2, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 22 Then SQL = SQL & C & "A463 = " & 数値項目値(入力WK(3, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 22 Then SQL = SQL & C & "A154 = " & 数値項目値(入力WK(4, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 22 Then SQL = SQL & C & "A156 = " & 数値項目値(入力WK(6, ACNT)) : C = ","

                    If 入力WK(24, ACNT) = 23 Then SQL = SQL & C & "A471 = " & 数値項目値(入力WK(1, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 23 Then SQL = SQL & C & "A472 = " & 数値項目値(入力WK(2, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 23 Then SQL = SQL & C & "A473 = " & 数値項目値(入力WK(3, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 23 Then SQL = SQL & C & "A064 = " & 数値項目値(入力WK(4, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 23 Then SQL = SQL & C & "A065 = " & 数値項目値(入力WK(5, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 23 Then SQL = SQL & C & "A066 = " & 数値項目値(入力WK(6, ACNT)) : C = ","

                    If 入力WK(24, ACNT) = 24 Then SQL = SQL & C & "A074 = " & 数値項目値(入力WK(4, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 24 Then SQL = SQL & C & "A075 = " & 数値項目値(入力WK(5, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 24 Then SQL = SQL & C & "A076 = " & 数値項目値(入力WK(6, ACNT)) : C = ","

                    If 入力WK(24, ACNT) = 25 Then SQL = SQL & C & "A324 = " & 数値項目値(入力WK(4, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 25 Then SQL = SQL & C & "A325 = " & 数値項目値(入力WK(5, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 25 Then SQL = SQL & C & "A326 = " & 数値項目値(入力WK(6, ACNT)) : C = ","

                    If 入力WK(24, ACNT) = 26 Then SQL = SQL & C & "A244 = " & 数値項目値(入力WK(4, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 26 Then SQL = SQL & C & "A245 = " & 数値項目値(入力WK(5, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 26 Then SQL = SQL & C & "A246 = " & 数値項目値(入力WK(6, ACNT)) : C = ","

                    If 入力WK(24, ACNT) = 27 Then SQL = SQL & C & "A254 = " & 数値項目値(入力WK(4, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 27 Then SQL = SQL & C & "A255 = " & 数値項目値(入力WK(5, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 27 Then SQL = SQL & C & "A256 = " & 数値項目値(入力WK(6, ACNT)) : C = ","

                    If 入力WK(24, ACNT) = 28 Then SQL = SQL & C & "A334 = " & 数値項目値(入力WK(4, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 28 Then SQL = SQL & C & "A335 = " & 数値項目値(入力WK(5, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 28 Then SQL = SQL & C & "A336 = " & 数値項目値(入力WK(6, ACNT)) : C = ","

                    If 入力WK(24, ACNT) = 29 Then SQL = SQL & C & "A481 = " & 数値項目値(入力WK(1, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 29 Then SQL = SQL & C & "A482 = " & 数値項目値(入力WK(2, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 29 Then SQL = SQL & C & "A483 = " & 数値項目値(入力WK(3, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 29 Then SQL = SQL & C & "A084 = " & 数値項目値(入力WK(4, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 29 Then SQL = SQL & C & "A085 = " & 数値項目値(入力WK(5, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 29 Then SQL = SQL & C & "A086 = " & 数値項目値(入力WK(6, ACNT)) : C = ","

                    If 入力WK(24, ACNT) = 30 Then SQL = SQL & C & "A094 = " & 数値項目値(入力WK(4, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 30 Then SQL = SQL & C & "A095 = " & 数値項目値(入力WK(5, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 30 Then SQL = SQL & C & "A096 = " & 数値項目値(入力WK(6, ACNT)) : C = ","

                    If 入力WK(24, ACNT) = 31 Then SQL = SQL & C & "A264 = " & 数値項目値(入力WK(4, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 31 Then SQL = SQL & C & "A265 = " & 数値項目値(入力WK(5, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 31 Then SQL = SQL & C & "A266 = " & 数値項目値(入力WK(6, ACNT)) : C = ","

                    If 入力WK(24, ACNT) = 32 Then SQL = SQL & C & "A274 = " & 数値項目値(入力WK(4, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 32 Then SQL = SQL & C & "A275 = " & 数値項目値(入力WK(5, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 32 Then SQL = SQL & C & "A276 = " & 数値項目値(入力WK(6, ACNT)) : C = ","

                    ' Group 33 is another five-column group: A491 to A493, A104 and A106, with row
                    ' 5 skipped.
                    If 入力WK(24, ACNT) = 33 Then SQL = SQL & C & "A491 = " & 数値項目値(入力WK(1, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 33 Then SQL = SQL & C & "A492 = " & 数値項目値(入力WK(2, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 33 Then SQL = SQL & C & "A493 = " & 数値項目値(入力WK(3, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 33 Then SQL = SQL & C & "A104 = " & 数値項目値(入力WK(4, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 33 Then SQL = SQL & C & "A106 = " & 数値項目値(入力WK(6, ACNT)) : C = ","

                    If 入力WK(24, ACNT) = 34 Then SQL = SQL & C & "A501 = " & 数値項目値(入力WK(1, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 34 Then SQL = SQL & C & "A502 = " & 数値項目値(入力WK(2, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 34 Then SQL = SQL & C & "A503 = " & 数値項目値(入力WK(3, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 34 Then SQL = SQL & C & "A344 = " & 数値項目値(入力WK(4, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 34 Then SQL = SQL & C & "A345 = " & 数値項目値(入力WK(5, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 34 Then SQL = SQL & C & "A346 = " & 数値項目値(入力WK(6, ACNT)) : C = ","

                    If 入力WK(24, ACNT) = 35 Then SQL = SQL & C & "A354 = " & 数値項目値(入力WK(4, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 35 Then SQL = SQL & C & "A355 = " & 数値項目値(入力WK(5, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 35 Then SQL = SQL & C & "A356 = " & 数値項目値(入力WK(6, ACNT)) : C = ","

                    If 入力WK(24, ACNT) = 36 Then SQL = SQL & C & "A364 = " & 数値項目値(入力WK(4, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 36 Then SQL = SQL & C & "A365 = " & 数値項目値(入力WK(5, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 36 Then SQL = SQL & C & "A366 = " & 数値項目値(入力WK(6, ACNT)) : C = ","

                    If 入力WK(24, ACNT) = 37 Then SQL = SQL & C & "A374 = " & 数値項目値(入力WK(4, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 37 Then SQL = SQL & C & "A375 = " & 数値項目値(入力WK(5, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 37 Then SQL = SQL & C & "A376 = " & 数値項目値(入力WK(6, ACNT)) : C = ","

                    If 入力WK(24, ACNT) = 38 Then SQL = SQL & C & "A384 = " & 数値項目値(入力WK(4, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 38 Then SQL = SQL & C & "A385 = " & 数値項目値(入力WK(5, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 38 Then SQL = SQL & C & "A386 = " & 数値項目値(入力WK(6, ACNT)) : C = ","

                    If 入力WK(24, ACNT) = 39 Then SQL = SQL & C & "A394 = " & 数値項目値(入力WK(4, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 39 Then SQL = SQL & C & "A395 = " & 数値項目値(入力WK(5, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 39 Then SQL = SQL & C & "A396 = " & 数値項目値(入力WK(6, ACNT)) : C = ","

                    If 入力WK(24, ACNT) = 40 Then SQL = SQL & C & "A511 = " & 数値項目値(入力WK(1, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 40 Then SQL = SQL & C & "A512 = " & 数値項目値(入力WK(2, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 40 Then SQL = SQL & C & "A513 = " & 数値項目値(入力WK(3, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 40 Then SQL = SQL & C & "A404 = " & 数値項目値(入力WK(4, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 40 Then SQL = SQL & C & "A405 = " & 数値項目値(入力WK(5, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 40 Then SQL = SQL & C & "A406 = " & 数値項目値(入力WK(6, ACNT)) : C = ","

                    If 入力WK(24, ACNT) = 41 Then SQL = SQL & C & "A414 = " & 数値項目値(入力WK(4, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 41 Then SQL = SQL & C & "A415 = " & 数値項目値(入力WK(5, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 41 Then SQL = SQL & C & "A416 = " & 数値項目値(入力WK(6, ACNT)) : C = ","

                    If 入力WK(24, ACNT) = 42 Then SQL = SQL & C & "A424 = " & 数値項目値(入力WK(4, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 42 Then SQL = SQL & C & "A425 = " & 数値項目値(入力WK(5, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 42 Then SQL = SQL & C & "A426 = " & 数値項目値(入力WK(6, ACNT)) : C = ","

                    If 入力WK(24, ACNT) = 43 Then SQL = SQL & C & "A434 = " & 数値項目値(入力WK(4, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 43 Then SQL = SQL & C & "A435 = " & 数値項目値(入力WK(5, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 43 Then SQL = SQL & C & "A436 = " & 数値項目値(入力WK(6, ACNT)) : C = ","

                    ' Group 44 is the last group in range and also has five columns: A521 to A523
                    ' from rows 1 to 3, A444 from row 4, and A446 from row 6.
                    If 入力WK(24, ACNT) = 44 Then SQL = SQL & C & "A521 = " & 数値項目値(入力WK(1, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 44 Then SQL = SQL & C & "A522 = " & 数値項目値(入力WK(2, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 44 Then SQL = SQL & C & "A523 = " & 数値項目値(入力WK(3, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 44 Then SQL = SQL & C & "A444 = " & 数値項目値(入力WK(4, ACNT)) : C = ","
                    If 入力WK(24, ACNT) = 44 Then SQL = SQL & C & "A446 = " & 数値項目値(入力WK(6, ACNT)) : C = ","

                    ' 省令8条 is always added, whatever the group. It is the value ワーク参照2 returns for
                    ' column "算定省令" with the same year, prefecture and insurer, wrapped in single
                    ' quotes as text. Because it comes last, the SET list is never empty even when
                    ' no group matched.
                    SQL = SQL & C & "省令8条 = '" & ワーク参照2("CONTL", "算定省令", "NENDO=" & 年度 & " AND TCD=" & 都道府県 & " AND HCD=" & 保険者, 0) & "'" : C = ","


                    ' The WHERE clause narrows the update to the row with this record's year,
                    ' prefecture and insurer. If no such row exists, for example when 基FD025F2前
                    ' has not inserted it, the UPDATE changes nothing and no error is raised here.
                    SQL = SQL & " WHERE "
                    ' The slashed date from 年度4 is compared as quoted text, and this must match
                    ' how 年度 was written, as 基FD025F2削 and 基FD025F2前 also write it.
                    SQL = SQL & "年度 = '" & 年度4 & "'"
                    ' Prefecture and insurer go through 数値項目値 and are appended without quotes,
                    ' unlike the year.
                    SQL = SQL & " AND 都道府県番号 = " & 数値項目値(入力WK(22, ACNT))
                    SQL = SQL & " AND 保険者番号 = " & 数値項目値(入力WK(23, ACNT))

                    ' The long Or chain accepts exactly the values 1 to 44. For any other value,
                    ' such as 0 or 45, the statement is still built, with only 省令8条 in its SET
                    ' list, but it is never sent. Each comparison converts the row-24 text to a
                    ' number again.
                    If 入力WK(24, ACNT) = 1 Or 入力WK(24, ACNT) = 2 Or 入力WK(24, ACNT) = 3 Or 入力WK(24, ACNT) = 4 _
                        Or 入力WK(24, ACNT) = 5 Or 入力WK(24, ACNT) = 6 Or 入力WK(24, ACNT) = 7 Or 入力WK(24, ACNT) = 8 _
                        Or 入力WK(24, ACNT) = 9 Or 入力WK(24, ACNT) = 10 Or 入力WK(24, ACNT) = 11 Or 入力WK(24, ACNT) = 12 _
                        Or 入力WK(24, ACNT) = 13 Or 入力WK(24, ACNT) = 14 Or 入力WK(24, ACNT) = 15 Or 入力WK(24, ACNT) = 16 _
                        Or 入力WK(24, ACNT) = 17 Or 入力WK(24, ACNT) = 18 Or 入力WK(24, ACNT) = 19 Or 入力WK(24, ACNT) = 20 _
                        Or 入力WK(24, ACNT) = 21 Or 入力WK(24, ACNT) = 22 Or 入力WK(24, ACNT) = 23 Or 入力WK(24, ACNT) = 24 _
                        Or 入力WK(24, ACNT) = 25 Or 入力WK(24, ACNT) = 26 Or 入力WK(24, ACNT) = 27 Or 入力WK(24, ACNT) = 28 _
                        Or 入力WK(24, ACNT) = 29 Or 入力WK(24, ACNT) = 30 Or 入力WK(24, ACNT) = 31 Or 入力WK(24, ACNT) = 32 _
                        Or 入力WK(24, ACNT) = 33 Or 入力WK(24, ACNT) = 34 Or 入力WK(24, ACNT) = 35 Or 入力WK(24, ACNT) = 36 _
                        Or 入力WK(24, ACNT) = 37 Or 入力WK(24, ACNT) = 38 Or 入力WK(24, ACNT) = 39 Or 入力WK(24, ACNT) = 40 _
                        Or 入力WK(24, ACNT) = 41 Or 入力WK(24, ACNT) = 42 Or 入力WK(24, ACNT) = 43 Or 入力WK(24, ACNT) = 44 Then
                        ' The statement runs immediately, so each qualifying record costs one
                        ' database call, and the database is changed record by record as the loop
                        ' goes.
                        RCNT = DBC.ExecuteSql5(SQL)
                    End If
                End If

            Next

        Catch ex As Exception
            ' Every failure is rethrown with the routine name at the front of the message and the
            ' original exception kept as the inner exception, so callers see either True or an
            ' exception, never False from an error.
            Throw New Exception("基FD025F2入 " & ex.Message, ex)
        End Try

        基FD025F2入 = True
    End Function

End Class
