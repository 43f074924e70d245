Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Data.SqlClient
Imports Microsoft.Reporting.WebForms
Imports System.Diagnostics.Debug
Imports System.Security.Cryptography


Partial Public Class FPDCLASSck

#Region "帳票"

#Region "契約情報"

    ''' <summary>
    ''' 基本情報
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function 基FD024入() As Boolean
        Dim msSQL As String = ""

        基FD024入 = False

        Try
            ' With no 入力WK array there is nothing to write, so the method returns False without
            ' touching the database. It returns True only after every row has been walked without
            ' an exception.
            If 入力WK Is Nothing Then
                基FD024入 = False
                Exit Function
            End If

            ' These hold values from the row being processed. Because they are declared outside
            ' the loop, they keep the last row's values between iterations.
            Dim wk年度 As String = ""
            Dim wk都道府県 As String = ""
            Dim wk保険者 As String = ""

            ' Rows are the second dimension of 入力WK, so index i picks a column of the array. The
            ' first index selects a field within that row: 1 to 11 are values, 21 to 23 are keys,
            ' 24 is the group selector and 25 is the form code.
            For i As Integer = 0 To 入力WK.GetLength(1) - 1

                ' The first row whose field 0 is Nothing or empty ends the whole pass. Any filled
                ' rows after a blank one are never written.
                If 入力WK(0, i) Is Nothing OrElse 入力WK(0, i) = "" Then
                    Exit For
                End If

                ' Field 21 is expected as an eight-character yyyyMMdd string. A shorter value
                ' makes the Substring calls below throw ArgumentOutOfRangeException, which the
                ' Catch wraps and rethrows.
                Dim wk基準年月日_Year As String = 入力WK(21, i)

                ' Re-slices yyyyMMdd into yyyy/MM/dd text. That text is compared against the 年度
                ' column in the WHERE clause, while the two ワーク参照2 lookups use the raw unsliced
                ' field 21.
                wk年度 = wk基準年月日_Year.Substring(0, 4) + "/" + wk基準年月日_Year.Substring(4, 2) + "/" + wk基準年月日_Year.Substring(6, 2)
                wk都道府県 = 入力WK(22, i)
                wk保険者 = 入力WK(23, i)

                ' A row is written only when its form code is "024" and the CONTL lookup on year,
                ' prefecture and insurer returns 1. VB And evaluates both sides, so the lookup
                ' runs for every row, even ones with a different form code.
                If 入力WK(25, i) = "024" And ワーク参照2("CONTL", "SEL", "NENDO = " & 入力WK(21, i) & " AND TCD = " & 入力WK(22, i) & " AND HCD = " & 入力WK(23, i), 0) = 1 Then

                    Dim strFD As String = ""

                    'SQL文の設定
                    strFD = ""
                    ' strFD is the separator placed before each assignment. It is empty before the
                    ' first one and a comma afterwards, so the SET list never starts with a comma
                    ' regardless of which group is chosen.
                    msSQL = ""

                    ' Example for group 3 with fields 3 to 6 of "5", "", "1,000" and "2x": the
                    ' result is "UPDATE 様式24H0   SET H013B = 5,H014B = 0,H015B = 1,H016B = 2,省令8条
                    ' = '…' WHERE …". Val reads only the leading numeric part and gives 0 for
                    ' empty text.
                    msSQL &= "UPDATE 様式24H0"
                    msSQL &= "   SET "
                    ' Field 24 selects one group of target columns, and exactly one group applies
                    ' per row. Each If in a group repeats the same test, so a group's assignments
                    ' are emitted together in the order written.
                    If 入力WK(24, i) = 1 Then
                        ' Group 1 maps value fields 1 through 11 one-to-one onto H011 to H020 and
                        ' then H022. Val makes each value a bare number, so no quotes are added
                        ' around it.
                        msSQL &= strFD & "H011 = " & Val(入力WK(1, i))
                        strFD = ","
                    End If
                    If 入力WK(24, i) = 1 Then
                        msSQL &= strFD & "H012 = " & Val(入力WK(2, i))
                        strFD = ","
                    End If
                    If 入力WK(24, i) = 1 Then
                        msSQL &= strFD & "H013 = " & Val(入力WK(3, i))
                        strFD = ","
                    End If
                    If 入力WK(24, i) = 1 Then
                        msSQL &= strFD & "H014 = " & Val(入力WK(4, i))
                        strFD = ","
                    End If
                    If 入力WK(24, i) = 1 Then
                        msSQL &= strFD & "H015 = " & Val(入力WK(5, i))
                        strFD = ","
                    End If
                    If 入力WK(24, i) = 1 Then
                        msSQL &= strFD & "H016 = " & Val(入力WK(6, i))
                        strFD = ","
                    End If
                    If 入力WK(24, i) = 1 Then
                        msSQL &= strFD & "H017 = " & Val(入力WK(7, i))
                        strFD = ","
                    End If
                    If 入力WK(24, i) = 1 Then
                        msSQL &= strFD & "H018 = " & Val(入力WK(8, i))
                        strFD = ","
                    End If
                    If 入力WK(24, i) = 1 Then
                        msSQL &= strFD & "H019 = " & Val(入力WK(9, i))
                        strFD = ","
                    End If
                    If 入力WK(24, i) = 1 Then
                        msSQL &= strFD & "H020 = " & Val(入力WK(10, i))
                        strFD = ","
                    End If
                    If 入力WK(24, i) = 1 Then
                        ' The eleventh value field goes to H022, not H021. Only groups 1 and 4
                        ' read field 11.
                        msSQL &= strFD & "H022 = " & Val(入力WK(11, i))
                        strFD = ","
                    End If

                    ' Groups 2 to 6 start at value field 3 and ignore fields 1 and 2. Group 2
                    ' writes the A-suffixed H013 to H016 columns and then H037 to H040 from fields
                    ' 7 to 10.
                    If 入力WK(24, i) = 2 Then
                        msSQL &= strFD & "H013A = " & Val(入力WK(3, i))
                        strFD = ","
                    End If
                    If 入力WK(24, i) = 2 Then
                        msSQL &= strFD & "H014A = " & Val(入力WK(4, i))
                        strFD = ","
                    End If
                    If 入力WK(24, i) = 2 Then
                        msSQL &= strFD & "H015A = " & Val(入力WK(5, i))
                        strFD = ","
                    End If
                    If 入力WK(24, i) = 2 Then
                        msSQL &= strFD & "H016A = " & Val(入力WK(6, i))
                        strFD = ","
                    End If
                    If 入力WK(24, i) = 2 Then
                        msSQL &= strFD & "H037 = " & Val(入力WK(7, i))
                        strFD = ","
                    End If
                    If 入力WK(24, i) = 2 Then
                        msSQL &= strFD & "H038 = " & Val(入力WK(8, i))
                        strFD = ","
                    End If
                    If 入力WK(24, i) = 2 Then
                        msSQL &= strFD & "H039 = " & Val(入力WK(9, i))
                        strFD = ","
                    End If
                    If 入力WK(24, i) = 2 Then
                        msSQL &= strFD & "H040 = " & Val(入力WK(10, i))
                        strFD = ","
                    End If

                    ' Group 3 writes only the B-suffixed H013 to H016 columns, taken from value
                    ' fields 3 to 6.
                    If 入力WK(24, i) = 3 Then
                        msSQL &= strFD & "H013B = " & Val(入力WK(3, i))
                        strFD = ","
                    End If
                    If 入力WK(24, i) = 3 Then
                        msSQL &= strFD & "H014B = " & Val(入力WK(4, i))
                        strFD = ","
                    End If
                    If 入力WK(24, i) = 3 Then
                        msSQL &= strFD & "H015B = " & Val(入力WK(5, i))
                        strFD = ","
                    End If
                    If 入力WK(24, i) = 3 Then
                        msSQL &= strFD & "H016B = " & Val(入力WK(6, i))
                        strFD = ","
                    End If

                    ' Group 4 maps value fields 3 to 11 onto H023 to H030 and H041. Its pattern
                    ' mirrors group 1 but skips the first two fields.
                    If 入力WK(24, i) = 4 Then
                        msSQL &= strFD & "H023 = " & Val(入力WK(3, i))
                        strFD = ","
                    End If
                    If 入力WK(24, i) = 4 Then
                        msSQL &= strFD & "H024 = " & Val(入力WK(4, i))
                        strFD = ","
                    End If
                    If 入力WK(24, i) = 4 Then
                        msSQL &= strFD & "H025 = " & Val(入力WK(5, i))
                        strFD = ","
                    End If
                    If 入力WK(24, i) = 4 Then
                        msSQL &= strFD & "H026 = " & Val(入力WK(6, i))
                        strFD = ","
                    End If
                    If 入力WK(24, i) = 4 Then
                        msSQL &= strFD & "H027 = " & Val(入力WK(7, i))
                        strFD = ","
                    End If
                    If 入力WK(24, i) = 4 Then
                        msSQL &= strFD & "H028 = " & Val(入力WK(8, i))
                        strFD = ","
                    End If
                    If 入力WK(24, i) = 4 Then
                        msSQL &= strFD & "H029 = " & Val(入力WK(9, i))
                        strFD = ","
                    End If
                    If 入力WK(24, i) = 4 Then
                        msSQL &= strFD & "H030 = " & Val(入力WK(10, i))
                        strFD = ","
                    End If
                    If 入力WK(24, i) = 4 Then
                        msSQL &= strFD & "H041 = " & Val(入力WK(11, i))
                        strFD = ","
                    End If

                    ' Group 5 is the A-suffixed counterpart of group 4 for fields 3 to 6. It adds
                    ' H047 to H050 from fields 7 to 10, the same shape as group 2.
                    If 入力WK(24, i) = 5 Then
                        msSQL &= strFD & "H023A = " & Val(入力WK(3, i))
                        strFD = ","
                    End If
                    If 入力WK(24, i) = 5 Then
                        msSQL &= strFD & "H024A = " & Val(入力WK(4, i))
                        strFD = ","
                    End If
                    If 入力WK(24, i) = 5 Then
                        msSQL &= strFD & "H025A = " & Val(入力WK(5, i))
                        strFD = ","
                    End If
                    If 入力WK(24, i) = 5 Then
                        msSQL &= strFD & "H026A = " & Val(入力WK(6, i))
                        strFD = ","
                    End If
                    If 入力WK(24, i) = 5 Then
                        msSQL &= strFD & "H047 = " & Val(入力WK(7, i))
                        strFD = ","
                    End If
                    If 入力WK(24, i) = 5 Then
                        msSQL &= strFD & "H048 = " & Val(入力WK(8, i))
                        strFD = ","
                    End If
                    If 入力WK(24, i) = 5 Then
                        msSQL &= strFD & "H049 = " & Val(入力WK(9, i))
                        strFD = ","
                    End If
                    If 入力WK(24, i) = 5 Then
                        msSQL &= strFD & "H050 = " & Val(入力WK(10, i))
                        strFD = ","
                    End If

                    ' Group 6 mirrors group 3 with the B-suffixed H023 to H026 columns.
                    If 入力WK(24, i) = 6 Then
                        msSQL &= strFD & "H023B = " & Val(入力WK(3, i))
                        strFD = ","
                    End If
                    If 入力WK(24, i) = 6 Then
                        msSQL &= strFD & "H024B = " & Val(入力WK(4, i))
                        strFD = ","
                    End If
                    If 入力WK(24, i) = 6 Then
                        msSQL &= strFD & "H025B = " & Val(入力WK(5, i))
                        strFD = ","
                    End If
                    If 入力WK(24, i) = 6 Then
                        msSQL &= strFD & "H026B = " & Val(入力WK(6, i))
                        strFD = ","
                    End If

                    ' Groups 7 to 13 start reading at value field 1 again. Group 7 uses fields 1
                    ' to 6.
                    If 入力WK(24, i) = 7 Then
                        msSQL &= strFD & "H056 = " & Val(入力WK(1, i))
                        strFD = ","
                    End If
                    If 入力WK(24, i) = 7 Then
                        msSQL &= strFD & "H056A = " & Val(入力WK(2, i))
                        strFD = ","
                    End If
                    If 入力WK(24, i) = 7 Then
                        msSQL &= strFD & "H057 = " & Val(入力WK(3, i))
                        strFD = ","
                    End If
                    If 入力WK(24, i) = 7 Then
                        msSQL &= strFD & "H058 = " & Val(入力WK(4, i))
                        strFD = ","
                    End If
                    If 入力WK(24, i) = 7 Then
                        msSQL &= strFD & "H059 = " & Val(入力WK(5, i))
                        strFD = ","
                    End If
                    If 入力WK(24, i) = 7 Then
                        msSQL &= strFD & "H060 = " & Val(入力WK(6, i))
                        strFD = ","
                    End If

                    ' Groups 8 to 12 each write four columns from value fields 1 to 4. Groups 9,
                    ' 11 and 12 use the A and B suffixed variants of the same column numbers.
                    If 入力WK(24, i) = 8 Then
                        msSQL &= strFD & "H071 = " & Val(入力WK(1, i))
                        strFD = ","
                    End If
                    If 入力WK(24, i) = 8 Then
                        msSQL &= strFD & "H078 = " & Val(入力WK(2, i))
                        strFD = ","
                    End If
                    If 入力WK(24, i) = 8 Then
                        msSQL &= strFD & "H079 = " & Val(入力WK(3, i))
                        strFD = ","
                    End If
                    If 入力WK(24, i) = 8 Then
                        msSQL &= strFD & "H080 = " & Val(入力WK(4, i))
                        strFD = ","
                    End If

                    If 入力WK(24, i) = 9 Then
                        msSQL &= strFD & "H071A = " & Val(入力WK(1, i))
                        strFD = ","
                    End If
                    If 入力WK(24, i) = 9 Then
                        msSQL &= strFD & "H078A = " & Val(入力WK(2, i))
                        strFD = ","
                    End If
                    If 入力WK(24, i) = 9 Then
                        msSQL &= strFD & "H079A = " & Val(入力WK(3, i))
                        strFD = ","
                    End If
                    If 入力WK(24, i) = 9 Then
                        msSQL &= strFD & "H080A = " & Val(入力WK(4, i))
                        strFD = ","
                    End If

                    If 入力WK(24, i) = 10 Then
                        msSQL &= strFD & "H081 = " & Val(入力WK(1, i))
                        strFD = ","
                    End If
                    If 入力WK(24, i) = 10 Then
                        msSQL &= strFD & "H088 = " & Val(入力WK(2, i))
                        strFD = ","
                    End If
                    If 入力WK(24, i) = 10 Then
                        msSQL &= strFD & "H089 = " & Val(入力WK(3, i))
                        strFD = ","
                    End If
                    If 入力WK(24, i) = 10 Then
                        msSQL &= strFD & "H090 = " & Val(入力WK(4, i))
                        strFD = ","
                    End If

                    If 入力WK(24, i) = 11 Then
                        msSQL &= strFD & "H081A = " & Val(入力WK(1, i))
                        strFD = ","
                    End If
                    If 入力WK(24, i) = 11 Then
                        msSQL &= strFD & "H088A = " & Val(入力WK(2, i))
                        strFD = ","
                    End If
                    If 入力WK(24, i) = 11 Then
                        msSQL &= strFD & "H089A = " & Val(入力WK(3, i))
                        strFD = ","
                    End If
                    If 入力WK(24, i) = 11 Then
                        msSQL &= strFD & "H090A = " & Val(入力WK(4, i))
                        strFD = ","
                    End If

                    If 入力WK(24, i) = 12 Then
                        msSQL &= strFD & "H081B = " & Val(入力WK(1, i))
                        strFD = ","
                    End If
                    If 入力WK(24, i) = 12 Then
                        msSQL &= strFD & "H088B = " & Val(入力WK(2, i))
                        strFD = ","
                    End If
                    If 入力WK(24, i) = 12 Then
                        msSQL &= strFD & "H089B = " & Val(入力WK(3, i))
                        strFD = ","
                    End If
                    If 入力WK(24, i) = 12 Then
                        msSQL &= strFD & "H090B = " & Val(入力WK(4, i))
                        strFD = ","
                    End If

                    ' Group 13 maps fields 1 to 10 onto ten H09x/H100 columns, interleaving
                    ' A-suffixed columns among the plain ones.
                    If 入力WK(24, i) = 13 Then
                        msSQL &= strFD & "H091 = " & Val(入力WK(1, i))
                        strFD = ","
                    End If
                    If 入力WK(24, i) = 13 Then
                        msSQL &= strFD & "H091A = " & Val(入力WK(2, i))
                        strFD = ","
                    End If
                    If 入力WK(24, i) = 13 Then
                        msSQL &= strFD & "H092 = " & Val(入力WK(3, i))
                        strFD = ","
                    End If
                    If 入力WK(24, i) = 13 Then
                        msSQL &= strFD & "H094 = " & Val(入力WK(4, i))
                        strFD = ","
                    End If
                    If 入力WK(24, i) = 13 Then
                        msSQL &= strFD & "H094A = " & Val(入力WK(5, i))
                        strFD = ","
                    End If
                    If 入力WK(24, i) = 13 Then
                        msSQL &= strFD & "H095 = " & Val(入力WK(6, i))
                        strFD = ","
                    End If
                    If 入力WK(24, i) = 13 Then
                        msSQL &= strFD & "H097 = " & Val(入力WK(7, i))
                        strFD = ","
                    End If
                    If 入力WK(24, i) = 13 Then
                        msSQL &= strFD & "H097A = " & Val(入力WK(8, i))
                        strFD = ","
                    End If
                    If 入力WK(24, i) = 13 Then
                        msSQL &= strFD & "H098 = " & Val(入力WK(9, i))
                        strFD = ","
                    End If
                    If 入力WK(24, i) = 13 Then
                        msSQL &= strFD & "H100 = " & Val(入力WK(10, i))
                        strFD = ","
                    End If

                    ' Groups 14 to 16 read only value fields 3, 6 and 9. Fields 1, 2, 4, 5, 7, 8,
                    ' 10 and 11 of such rows are not written.
                    If 入力WK(24, i) = 14 Then
                        msSQL &= strFD & "H092A = " & Val(入力WK(3, i))
                        strFD = ","
                    End If
                    If 入力WK(24, i) = 14 Then
                        msSQL &= strFD & "H095A = " & Val(入力WK(6, i))
                        strFD = ","
                    End If
                    If 入力WK(24, i) = 14 Then
                        msSQL &= strFD & "H098A = " & Val(入力WK(9, i))
                        strFD = ","
                    End If

                    If 入力WK(24, i) = 15 Then
                        msSQL &= strFD & "H092B = " & Val(入力WK(3, i))
                        strFD = ","
                    End If
                    If 入力WK(24, i) = 15 Then
                        msSQL &= strFD & "H095B = " & Val(入力WK(6, i))
                        strFD = ","
                    End If
                    If 入力WK(24, i) = 15 Then
                        msSQL &= strFD & "H098B = " & Val(入力WK(9, i))
                        strFD = ","
                    End If

                    If 入力WK(24, i) = 16 Then
                        msSQL &= strFD & "H093 = " & Val(入力WK(3, i))
                        strFD = ","
                    End If
                    If 入力WK(24, i) = 16 Then
                        msSQL &= strFD & "H096 = " & Val(入力WK(6, i))
                        strFD = ","
                    End If
                    If 入力WK(24, i) = 16 Then
                        msSQL &= strFD & "H099 = " & Val(入力WK(9, i))
                        strFD = ","
                    End If


                    ' Group 17 repeats group 13's layout for the A11x/A120 columns, taking fields
                    ' 1 to 10.
                    If 入力WK(24, i) = 17 Then
                        msSQL &= strFD & "A111 = " & Val(入力WK(1, i))
                        strFD = ","
                    End If
                    If 入力WK(24, i) = 17 Then
                        msSQL &= strFD & "A111A = " & Val(入力WK(2, i))
                        strFD = ","
                    End If
                    If 入力WK(24, i) = 17 Then
                        msSQL &= strFD & "A112 = " & Val(入力WK(3, i))
                        strFD = ","
                    End If
                    If 入力WK(24, i) = 17 Then
                        msSQL &= strFD & "A114 = " & Val(入力WK(4, i))
                        strFD = ","
                    End If
                    If 入力WK(24, i) = 17 Then
                        msSQL &= strFD & "A114A = " & Val(入力WK(5, i))
                        strFD = ","
                    End If
                    If 入力WK(24, i) = 17 Then
                        msSQL &= strFD & "A115 = " & Val(入力WK(6, i))
                        strFD = ","
                    End If
                    If 入力WK(24, i) = 17 Then
                        msSQL &= strFD & "A117 = " & Val(入力WK(7, i))
                        strFD = ","
                    End If
                    If 入力WK(24, i) = 17 Then
                        msSQL &= strFD & "A117A = " & Val(入力WK(8, i))
                        strFD = ","
                    End If
                    If 入力WK(24, i) = 17 Then
                        msSQL &= strFD & "A118 = " & Val(入力WK(9, i))
                        strFD = ","
                    End If
                    If 入力WK(24, i) = 17 Then
                        msSQL &= strFD & "A120 = " & Val(入力WK(10, i))
                        strFD = ","
                    End If

                    ' Groups 18 to 20 follow the same fields 3, 6, 9 pattern as groups 14 to 16,
                    ' but for A-prefixed columns.
                    If 入力WK(24, i) = 18 Then
                        msSQL &= strFD & "A112A = " & Val(入力WK(3, i))
                        strFD = ","
                    End If
                    If 入力WK(24, i) = 18 Then
                        msSQL &= strFD & "A115A = " & Val(入力WK(6, i))
                        strFD = ","
                    End If
                    If 入力WK(24, i) = 18 Then
                        msSQL &= strFD & "A118A = " & Val(入力WK(9, i))
                        strFD = ","
                    End If

                    If 入力WK(24, i) = 19 Then
                        msSQL &= strFD & "A112B = " & Val(入力WK(3, i))
                        strFD = ","
                    End If
                    If 入力WK(24, i) = 19 Then
                        msSQL &= strFD & "A115B = " & Val(入力WK(6, i))
                        strFD = ","
                    End If
                    If 入力WK(24, i) = 19 Then
                        msSQL &= strFD & "A118B = " & Val(入力WK(9, i))
                        strFD = ","
                    End If

                    If 入力WK(24, i) = 20 Then
                        msSQL &= strFD & "A113 = " & Val(入力WK(3, i))
                        strFD = ","
                    End If
                    If 入力WK(24, i) = 20 Then
                        msSQL &= strFD & "A116 = " & Val(入力WK(6, i))
                        strFD = ","
                    End If
                    If 入力WK(24, i) = 20 Then
                        msSQL &= strFD & "A119 = " & Val(入力WK(9, i))
                        strFD = ","
                    End If

                    ' Group 21 writes the three input flag columns from value fields 1 to 3.
                    ' Because of Val, a non-numeric flag is stored as 0.
                    If 入力WK(24, i) = 21 Then
                        msSQL &= strFD & "入力フラグ = " & Val(入力WK(1, i))
                        strFD = ","
                    End If
                    If 入力WK(24, i) = 21 Then
                        msSQL &= strFD & "入力フラグ２ = " & Val(入力WK(2, i))
                        strFD = ","
                    End If
                    If 入力WK(24, i) = 21 Then
                        msSQL &= strFD & "入力フラグ３ = " & Val(入力WK(3, i))
                        strFD = ","
                    End If

                    ' Whatever group is chosen, the statement also sets 省令8条 from a CONTL lookup
                    ' keyed by the raw year, prefecture and insurer. The result is wrapped in
                    ' single quotes as text. Since strFD may still be empty here, this can be the
                    ' only assignment.
                    msSQL &= strFD & "省令8条 = '" & ワーク参照2("CONTL", "算定省令", "NENDO=" & wk基準年月日_Year & " AND TCD=" & wk都道府県 & " AND HCD=" & wk保険者, 0) & "'"
                    strFD = ","

                    ' The target row is found by the yyyy/MM/dd text year plus the prefecture and
                    ' insurer numbers from fields 22 and 23. These are inserted without quotes, so
                    ' they must be numeric text.
                    msSQL &= " WHERE "
                    msSQL &= "年度 = '" & wk年度 & "'"
                    msSQL &= " AND 都道府県番号 = " & 入力WK(22, i)
                    msSQL &= " AND 保険者番号 = " & 入力WK(23, i)

                    ' The statement is sent only when field 24 is one of the 21 known groups. Any
                    ' other value produces a SET holding just 省令8条, and the row is skipped without
                    ' running it.
                    If 入力WK(24, i) = 1 Or
                       入力WK(24, i) = 2 Or
                       入力WK(24, i) = 3 Or
                       入力WK(24, i) = 4 Or
                       入力WK(24, i) = 5 Or
                       入力WK(24, i) = 6 Or
                       入力WK(24, i) = 7 Or
                       入力WK(24, i) = 8 Or
                       入力WK(24, i) = 9 Or
                       入力WK(24, i) = 10 Or
                       入力WK(24, i) = 11 Or
                       入力WK(24, i) = 12 Or
                       入力WK(24, i) = 13 Or
                       入力WK(24, i) = 14 Or
                       入力WK(24, i) = 15 Or
                       入力WK(24, i) = 16 Or
                       入力WK(24, i) = 17 Or
                       入力WK(24, i) = 18 Or
                       入力WK(24, i) = 19 Or
                       入力WK(24, i) = 20 Or
                       入力WK(24, i) = 21 Then

                        ' Each qualifying row is updated by its own ExecuteSql5 call as the loop
                        ' goes. If a later row fails, the earlier updates are not undone by this
                        ' method.
                        Dim ret As Integer = DBC.ExecuteSql5(msSQL)
                    End If

                End If

            Next

        Catch ex As Exception
            ' Prefixes the method name to the message and keeps the original as InnerException.
            ' Because the exception propagates, the caller gets no False result on failure.
            Throw New Exception("基FD024入 " & ex.Message, ex)

        End Try
        基FD024入 = True
    End Function

    ''' <summary>
    ''' 基本情報削除
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function 基FD024削() As Boolean
        Dim i As Integer
        Dim msSQL As String = ""

        基FD024削 = False

        Try

            ' Walks the CONTL array column by column in the same layout style as 入力WK. Processing
            ' stops at the first entry whose field 0 is empty text.
            For i = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, i) = "" Then
                    Exit For
                End If

                ' A 様式24H0 row is deleted only for entries where field 106 equals 1 and field 39
                ' equals 0. All other entries are passed over.
                If CONTL(106, i) = 1 And CONTL(39, i) = 0 Then
                    ' Field 1 must be eight-character yyyyMMdd text. A shorter value throws in
                    ' Substring, and an impossible date throws in DateTime.Parse; both are caught
                    ' below.
                    Dim 基準年月日_Year As String = CONTL(1, i)
                    ' The value is parsed as a date but stored in a String. The implicit
                    ' DateTime-to-String conversion follows the current culture's default
                    ' date-and-time format, not the slash text handed to Parse. That format is
                    ' what the WHERE clause matches against 年度.
                    Dim wk基準年月日 As String = System.DateTime.Parse((基準年月日_Year.Substring(0, 4) & "/" & 基準年月日_Year.Substring(4, 2) & "/" & 基準年月日_Year.Substring(6, 2)))

                    'SQL文の設定
                    msSQL = ""
                    ' Removes every 様式24H0 row matching the year, prefecture field 2 and insurer
                    ' field 3. A match of several rows deletes them all; no match deletes nothing
                    ' and raises no error.
                    msSQL &= "DELETE FROM 様式24H0"
                    msSQL &= " WHERE "
                    msSQL &= "年度 = '" & wk基準年月日 & "'"
                    msSQL &= " AND 都道府県番号 = " & CONTL(2, i)
                    msSQL &= " AND 保険者番号 = " & CONTL(3, i)

                    ' Deletes run one entry at a time. Deletions made before an exception remain
                    ' in place when the exception is rethrown.
                    Dim ret As Integer = DBC.ExecuteSql5(msSQL)
                End If
            Next

            基FD024削 = True

        Catch ex As Exception
            ' As in 基FD024入, a failure surfaces as a wrapped exception carrying the method name.
            ' The function never returns False once the loop has started.
            Throw New Exception("基FD024削 " & ex.Message, ex)

        End Try

    End Function

#End Region
#End Region

End Class
