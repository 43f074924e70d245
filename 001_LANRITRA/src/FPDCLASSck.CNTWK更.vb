Imports System.IO
Imports System.Text
Imports Microsoft.VisualBasic.FileIO

Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Fills columns 1–5 of each CONTLWk entry from the key in column 0. It has to run before CNT作,
    ''' which copies those columns into CONTL. Every entry in the second dimension is visited, with
    ''' no stop at an empty key. A key that is Nothing or shorter than 12 characters makes Substring
    ''' throw, and the error is rethrown with the "CNTWK更" prefix, so the method either returns True
    ''' or throws.
    ''' </summary>
    Public Function CNTWK更() As Boolean

        CNTWK更 = False

        Try

            For X1 As Integer = 0 To CONTLWk.GetLength(1) - 1

                ' IX1 and IX2 are the raw key characters 7–8 and 9–11, kept unpadded and
                ' unconverted, so the lookup conditions use them as written, for example "TCD=13
                ' And HCD=045".
                Dim IX1 As String = CONTLWk(0, X1).Substring(7, 2)
                Dim IX2 As String = CONTLWk(0, X1).Substring(9, 3)

                ' Characters 5–6 become an eight-digit January 1 date, with a century cut above
                ' 90: "95" gives "19950101" and "05" gives "20050101". Exactly "90" is not above
                ' 90, so it gives "20900101". Val turns non-numeric text into 0, so "ab" gives
                ' "20000101".
                CONTLWk(1, X1) =
                 If(Microsoft.VisualBasic.Val(CONTLWk(0, X1).Substring(5, 2)).ToString("00") > 90,
                  "19" + Microsoft.VisualBasic.Val(CONTLWk(0, X1).Substring(5, 2)).ToString("00") + "0101",
                  "20" + Microsoft.VisualBasic.Val(CONTLWk(0, X1).Substring(5, 2)).ToString("00") + "0101")

                ' Columns 2 and 3 keep the raw characters, such as "13" and "045". CNT作 carries
                ' them into CONTL slots 2 and 3, which FDCN変換 and FD算定更 use as TCD and HCD.
                CONTLWk(2, X1) = CONTLWk(0, X1).Substring(7, 2)

                CONTLWk(3, X1) = CONTLWk(0, X1).Substring(9, 3)

                ' Columns 4 and 5 take the TNM and HNM values that ワーク参照2 returns for the same
                ' TCD/HCD condition, with the numeric value of IX2 as the last argument.
                CONTLWk(4, X1) = ワーク参照2("保険者マスタ", "TNM", "TCD=" + IX1 + " And " + "HCD=" + IX2, Val(IX2))

                CONTLWk(5, X1) = ワーク参照2("保険者マスタ", "HNM", "TCD=" + IX1 + " And " + "HCD=" + IX2, Val(IX2))

            Next
            CNTWK更 = True

        Catch ex As Exception
            Throw New Exception("CNTWK更 " + ex.Message, ex)
        End Try

    End Function
    ''' <summary>
    ''' Appends one CONTL record of 108 slots (indexes 0–107) for each CONTLWk entry whose key
    ''' starts with "CTL02". Records already in CONTL are kept, so repeated calls accumulate
    ''' records.
    ''' </summary>
    Public Function CNT作() As Boolean

        Dim W_No As Integer = -1
        Dim XIBASE As Integer = 0

        ' One slot is added before the loop, and XIBASE points at it. The first CTL02 match fills
        ' that slot, and each later match grows the array by one more. If no entry matches, CONTL
        ' still ends with this added slot, whose key is Nothing.
        If CONTL Is Nothing Then
            ReDim CONTL(107, 0)
            XIBASE = 0
        Else
            ' With 3 existing records, the array grows to 4 columns and XIBASE becomes 3. The
            ' first match (W_No = 0) then lands at index 3, and the second lands at index 4 after
            ' another ReDim.
            ReDim Preserve CONTL(107, CONTL.GetLength(1))
            XIBASE = CONTL.GetLength(1) - 1
        End If

        CNT作 = False

        Try


            For X1 As Integer = 0 To CONTLWk.GetLength(1) - 1
                ' The scan ends at the first empty or Nothing key, so entries after a gap are
                ' never copied, even if they start with CTL02.
                If CONTLWk(0, X1) Is Nothing OrElse CONTLWk(0, X1) = "" Then
                    Exit For
                End If
                ' A key shorter than 5 characters makes Substring throw, which ends the whole
                ' call.
                If CONTLWk(0, X1).Substring(0, 5) = "CTL02" Then
                    ' W_No starts at -1 and counts matches, so W_No + XIBASE is the slot for the
                    ' current match.
                    W_No = W_No + 1

                    If W_No > 0 Then
                        ReDim Preserve CONTL(107, CONTL.GetLength(1))
                    End If
                    ' Slots 0–5 are copied one to one, including the date, codes and names that
                    ' CNTWK更 wrote.
                    CONTL(0, W_No + XIBASE) = CONTLWk(0, X1)
                    CONTL(1, W_No + XIBASE) = CONTLWk(1, X1)
                    CONTL(2, W_No + XIBASE) = CONTLWk(2, X1)
                    CONTL(3, W_No + XIBASE) = CONTLWk(3, X1)
                    CONTL(4, W_No + XIBASE) = CONTLWk(4, X1)
                    CONTL(5, W_No + XIBASE) = CONTLWk(5, X1)
                    ' Slot 105 takes the 算定省令 value that ワーク参照2 finds in CONTLWK for a KEY of
                    ' "CTL01" followed by the same seven key characters (5–11). For "CTL022413045"
                    ' the condition is "KEY=CTL012413045". FD算定更 writes this slot to the database.
                    CONTL(105, W_No + XIBASE) =
                    ワーク参照2("CONTLWK", "算定省令", "KEY=CTL01" + CONTLWk(0, X1).Substring(5, 7), 0)
                    ' From here the source index runs one ahead of the target: CONTL slots 6–104
                    ' take CONTLWk columns 7–105. As a result, CONTLWk column 6 is not carried
                    ' over, and slots 106 and 107 are left unset.
                    CONTL(6, W_No + XIBASE) = CONTLWk(7, X1)
                    CONTL(7, W_No + XIBASE) = CONTLWk(8, X1)
                    CONTL(8, W_No + XIBASE) = CONTLWk(9, X1)
                    CONTL(9, W_No + XIBASE) = CONTLWk(10, X1)
                    CONTL(10, W_No + XIBASE) = CONTLWk(11, X1)
                    CONTL(11, W_No + XIBASE) = CONTLWk(12, X1)
                    CONTL(12, W_No + XIBASE) = CONTLWk(13, X1)
                    CONTL(13, W_No + XIBASE) = CONTLWk(14, X1)
                    CONTL(14, W_No + XIBASE) = CONTLWk(15, X1)
                    CONTL(15, W_No + XIBASE) = CONTLWk(16, X1)
                    CONTL(16, W_No + XIBASE) = CONTLWk(17, X1)
                    CONTL(17, W_No + XIBASE) = CONTLWk(18, X1)
                    CONTL(18, W_No + XIBASE) = CONTLWk(19, X1)
                    CONTL(19, W_No + XIBASE) = CONTLWk(20, X1)
                    CONTL(20, W_No + XIBASE) = CONTLWk(21, X1)
                    CONTL(21, W_No + XIBASE) = CONTLWk(22, X1)
                    CONTL(22, W_No + XIBASE) = CONTLWk(23, X1)
                    CONTL(23, W_No + XIBASE) = CONTLWk(24, X1)
                    CONTL(24, W_No + XIBASE) = CONTLWk(25, X1)
                    CONTL(25, W_No + XIBASE) = CONTLWk(26, X1)
                    CONTL(26, W_No + XIBASE) = CONTLWk(27, X1)
                    CONTL(27, W_No + XIBASE) = CONTLWk(28, X1)
                    CONTL(28, W_No + XIBASE) = CONTLWk(29, X1)
                    CONTL(29, W_No + XIBASE) = CONTLWk(30, X1)
                    CONTL(30, W_No + XIBASE) = CONTLWk(31, X1)
                    CONTL(31, W_No + XIBASE) = CONTLWk(32, X1)
                    CONTL(32, W_No + XIBASE) = CONTLWk(33, X1)
                    CONTL(33, W_No + XIBASE) = CONTLWk(34, X1)
                    CONTL(34, W_No + XIBASE) = CONTLWk(35, X1)
                    CONTL(35, W_No + XIBASE) = CONTLWk(36, X1)
                    CONTL(36, W_No + XIBASE) = CONTLWk(37, X1)
                    CONTL(37, W_No + XIBASE) = CONTLWk(38, X1)
                    CONTL(38, W_No + XIBASE) = CONTLWk(39, X1)
                    CONTL(39, W_No + XIBASE) = CONTLWk(40, X1)
                    CONTL(40, W_No + XIBASE) = CONTLWk(41, X1)
                    CONTL(41, W_No + XIBASE) = CONTLWk(42, X1)
                    CONTL(42, W_No + XIBASE) = CONTLWk(43, X1)
                    CONTL(43, W_No + XIBASE) = CONTLWk(44, X1)
                    CONTL(44, W_No + XIBASE) = CONTLWk(45, X1)
                    CONTL(45, W_No + XIBASE) = CONTLWk(46, X1)
                    CONTL(46, W_No + XIBASE) = CONTLWk(47, X1)
                    CONTL(47, W_No + XIBASE) = CONTLWk(48, X1)
                    CONTL(48, W_No + XIBASE) = CONTLWk(49, X1)
                    CONTL(49, W_No + XIBASE) = CONTLWk(50, X1)
                    CONTL(50, W_No + XIBASE) = CONTLWk(51, X1)
                    CONTL(51, W_No + XIBASE) = CONTLWk(52, X1)
                    CONTL(52, W_No + XIBASE) = CONTLWk(53, X1)
                    CONTL(53, W_No + XIBASE) = CONTLWk(54, X1)
                    CONTL(54, W_No + XIBASE) = CONTLWk(55, X1)
                    CONTL(55, W_No + XIBASE) = CONTLWk(56, X1)
                    CONTL(56, W_No + XIBASE) = CONTLWk(57, X1)
                    CONTL(57, W_No + XIBASE) = CONTLWk(58, X1)
                    CONTL(58, W_No + XIBASE) = CONTLWk(59, X1)
                    CONTL(59, W_No + XIBASE) = CONTLWk(60, X1)
                    CONTL(60, W_No + XIBASE) = CONTLWk(61, X1)
                    CONTL(61, W_No + XIBASE) = CONTLWk(62, X1)
                    CONTL(62, W_No + XIBASE) = CONTLWk(63, X1)
                    CONTL(63, W_No + XIBASE) = CONTLWk(64, X1)
                    CONTL(64, W_No + XIBASE) = CONTLWk(65, X1)
                    CONTL(65, W_No + XIBASE) = CONTLWk(66, X1)
                    CONTL(66, W_No + XIBASE) = CONTLWk(67, X1)
                    CONTL(67, W_No + XIBASE) = CONTLWk(68, X1)
                    CONTL(68, W_No + XIBASE) = CONTLWk(69, X1)
                    CONTL(69, W_No + XIBASE) = CONTLWk(70, X1)
                    CONTL(70, W_No + XIBASE) = CONTLWk(71, X1)
                    CONTL(71, W_No + XIBASE) = CONTLWk(72, X1)
                    CONTL(72, W_No + XIBASE) = CONTLWk(73, X1)
                    CONTL(73, W_No + XIBASE) = CONTLWk(74, X1)
                    CONTL(74, W_No + XIBASE) = CONTLWk(75, X1)
                    CONTL(75, W_No + XIBASE) = CONTLWk(76, X1)
                    CONTL(76, W_No + XIBASE) = CONTLWk(77, X1)
                    CONTL(77, W_No + XIBASE) = CONTLWk(78, X1)
                    CONTL(78, W_No + XIBASE) = CONTLWk(79, X1)
                    CONTL(79, W_No + XIBASE) = CONTLWk(80, X1)
                    CONTL(80, W_No + XIBASE) = CONTLWk(81, X1)
                    CONTL(81, W_No + XIBASE) = CONTLWk(82, X1)
                    CONTL(82, W_No + XIBASE) = CONTLWk(83, X1)
                    CONTL(83, W_No + XIBASE) = CONTLWk(84, X1)
                    CONTL(84, W_No + XIBASE) = CONTLWk(85, X1)
                    CONTL(85, W_No + XIBASE) = CONTLWk(86, X1)
                    CONTL(86, W_No + XIBASE) = CONTLWk(87, X1)
                    CONTL(87, W_No + XIBASE) = CONTLWk(88, X1)
                    CONTL(88, W_No + XIBASE) = CONTLWk(89, X1)
                    CONTL(89, W_No + XIBASE) = CONTLWk(90, X1)
                    CONTL(90, W_No + XIBASE) = CONTLWk(91, X1)
                    CONTL(91, W_No + XIBASE) = CONTLWk(92, X1)
                    CONTL(92, W_No + XIBASE) = CONTLWk(93, X1)
                    CONTL(93, W_No + XIBASE) = CONTLWk(94, X1)
                    CONTL(94, W_No + XIBASE) = CONTLWk(95, X1)
                    CONTL(95, W_No + XIBASE) = CONTLWk(96, X1)
                    CONTL(96, W_No + XIBASE) = CONTLWk(97, X1)
                    CONTL(97, W_No + XIBASE) = CONTLWk(98, X1)
                    CONTL(98, W_No + XIBASE) = CONTLWk(99, X1)
                    CONTL(99, W_No + XIBASE) = CONTLWk(100, X1)
                    CONTL(100, W_No + XIBASE) = CONTLWk(101, X1)
                    CONTL(101, W_No + XIBASE) = CONTLWk(102, X1)
                    CONTL(102, W_No + XIBASE) = CONTLWk(103, X1)
                    CONTL(103, W_No + XIBASE) = CONTLWk(104, X1)
                    CONTL(104, W_No + XIBASE) = CONTLWk(105, X1)
                End If
            Next
            CNT作 = True

        Catch ex As Exception
            Throw New Exception("CNT作 " + ex.Message, ex)
        End Try

    End Function
    ''' <summary>
    ''' Handles each CONTL record whose OLDKBN value, looked up with "OLDHCD=" plus the code in slot
    ''' 3, converts to 1. For those records, the code in slot 3 and the name in slot 5 are replaced;
    ''' other records keep both values. Unlike FD算定更, the loop does not stop at an empty key.
    ''' </summary>
    Public Function FDCN変換() As Boolean

        FDCN変換 = False
        Try

            For X1 As Integer = 0 To CONTL.GetLength(1) - 1

                Dim wkval As Integer = Convert.ToInt32(Refer2("保険者マスタ", "OLDKBN", "OLDHCD=" + CONTL(3, X1)) + 0)

                ' The name is replaced before the code because both lookups put CONTL(3) in their
                ' condition. Swapping these two lines would look up the name with the new code
                ' instead of the old one.
                CONTL(5, X1) = If(wkval = 1, ワーク参照2("保険者マスタ", "HNM", "OLDHCD=" + CONTL(3, X1), Val(CONTL(3, X1))), CONTL(5, X1))
                CONTL(3, X1) = If(wkval = 1, ワーク参照2("保険者マスタ", "HCD", "OLDHCD=" + CONTL(3, X1), Val(CONTL(3, X1))), CONTL(3, X1))

            Next
            FDCN変換 = True

        Catch ex As Exception
            Throw New Exception("FDCN変換 " + ex.Message, ex)
        End Try

    End Function
    ''' <summary>
    ''' Derives columns 21–25 of every 入力WK record from the key in column 0, overwriting the CSV
    ''' fields that FD市IN stored there. For the key "KKK0724130450", column 21 becomes "20240101",
    ''' 22 becomes "13", 23 "045", 24 "07" and 25 "KKK".
    ''' </summary>
    Public Function FDKEYSET() As Boolean

        FDKEYSET = False


        Try

            '全てのレコードを1件1件ループする
            For X1 As Integer = 0 To 入力WK.GetLength(1) - 1

                ' Unlike CNTWK更, the year always gets the "20" prefix with no cutoff and keeps its
                ' raw characters, so "95" gives "20950101". Columns 22–24 go through Val and zero
                ' padding, so " 5" becomes "05" and non-numeric text becomes "00" or "000". A key
                ' shorter than 12 characters throws.
                Dim Keystr As String = 入力WK(0, X1)

                入力WK(0, X1) = 入力WK(0, X1)

                入力WK(21, X1) = "20" + Keystr.Substring(5, 2) + "0101"
                入力WK(22, X1) = Microsoft.VisualBasic.Val(Keystr.Substring(7, 2)).ToString("00")
                入力WK(23, X1) = Microsoft.VisualBasic.Val(Keystr.Substring(9, 3)).ToString("000")
                入力WK(24, X1) = Microsoft.VisualBasic.Val(Keystr.Substring(3, 2)).ToString("00")
                入力WK(25, X1) = Keystr.Substring(0, 3)

            Next
            FDKEYSET = True

        Catch ex As Exception
            Throw New Exception("FDKEYSET " + ex.Message, ex)
        End Try

    End Function
    ''' <summary>
    ''' Applies the same OLDKBN replacement as FDCN変換 to column 23 of every 入力WK record. It uses
    ''' whatever column 23 holds at the time: the padded code if FDKEYSET ran first, otherwise the
    ''' CSV field that FD市IN stored.
    ''' </summary>
    Public Function FDWK変換() As Boolean

        FDWK変換 = False
        Try

            For X1 As Integer = 0 To 入力WK.GetLength(1) - 1

                Dim wkval As Integer = Convert.ToInt32(Refer2("保険者マスタ", "OLDKBN", "OLDHCD=" + 入力WK(23, X1)) + 0)

                入力WK(23, X1) = If(wkval = 1, ワーク参照2("保険者マスタ", "HCD", "OLDHCD=" + 入力WK(23, X1), Val(入力WK(23, X1))), 入力WK(23, X1))

            Next


            FDWK変換 = True

        Catch ex As Exception
            Throw New Exception("FDWK変換 " + ex.Message, ex)
        End Try

    End Function
    ''' <summary>
    ''' Appends one 入力WK record per line of the CSV file gFILE, read with code page 932 (Shift_JIS).
    ''' It returns False without touching 入力WK when the file does not exist, and False when the file
    ''' has no lines. It returns True once at least one line is read. Read errors are rethrown with
    ''' the "FD市IN" prefix.
    ''' </summary>
    Public Function FD市IN(gFILE As String) As Boolean

        FD市IN = False
        Dim tfp As FileIO.TextFieldParser = Nothing

        Try

            If File.Exists(gFILE) = False Then
                Exit Function

            End If
            '■必要なものは以下の部分
            Dim W_No As Integer = -1
            Dim XIBASE As Integer = 0

            Dim enc As System.Text.Encoding =
               System.Text.Encoding.GetEncoding(932)

            'CSVファイルをOpenする
            tfp = New FileIO.TextFieldParser(gFILE, enc)
            '区切り形式であることを明示する
            tfp.TextFieldType = FieldType.Delimited
            'デリミタがカンマであることを明示する
            tfp.SetDelimiters(",")

            ' As in CNT作, one column of 301 slots (0–300) is added up front and XIBASE points at
            ' it. The first line fills that column, and each later line grows the array by one.
            If 入力WK Is Nothing Then
                ReDim 入力WK(300, 0)
                XIBASE = 0
            Else
                ReDim Preserve 入力WK(300, 入力WK.GetLength(1))
                XIBASE = 入力WK.GetLength(1) - 1
            End If


            'データを読み込む
            Do Until tfp.EndOfData

                '1行読み込む
                Dim instr_array As String() = tfp.ReadFields()

                Dim W_STRING() As String = Nothing
                ReDim W_STRING(500)
                ' Only fields 0–499 are taken, and missing ones become "", so a short line still
                ' yields 26 usable fields.
                For i As Integer = 0 To 499

                    If i <= instr_array.Length - 1 Then
                        ' Commas, single quotes and semicolons are removed from every field, so a
                        ' quoted CSV field "1,234" is stored as 1234.
                        W_STRING(i) = instr_array(i).Replace(",", "").Replace("'", "").Replace(";", "")
                    Else
                        W_STRING(i) = ""
                    End If

                Next

                W_No = W_No + 1

                If W_No > 0 Then
                    ReDim Preserve 入力WK(300, 入力WK.GetLength(1))
                End If

                ' Every slot of the new column is first set to "", so slots 26–300, which no field
                ' reaches, hold "" rather than Nothing. Fields 0–25 are then stored with trailing
                ' spaces and double quotes removed; later fields are dropped.
                For X1 As Integer = 0 To 入力WK.GetLength(0) - 1

                    入力WK(X1, W_No + XIBASE) = ""

                Next

                入力WK(0, W_No + XIBASE) = W_STRING(0).TrimEnd.Replace("""", "")
                入力WK(1, W_No + XIBASE) = W_STRING(1).TrimEnd.Replace("""", "")
                入力WK(2, W_No + XIBASE) = W_STRING(2).TrimEnd.Replace("""", "")
                入力WK(3, W_No + XIBASE) = W_STRING(3).TrimEnd.Replace("""", "")
                入力WK(4, W_No + XIBASE) = W_STRING(4).TrimEnd.Replace("""", "")
                入力WK(5, W_No + XIBASE) = W_STRING(5).TrimEnd.Replace("""", "")
                入力WK(6, W_No + XIBASE) = W_STRING(6).TrimEnd.Replace("""", "")
                入力WK(7, W_No + XIBASE) = W_STRING(7).TrimEnd.Replace("""", "")
                入力WK(8, W_No + XIBASE) = W_STRING(8).TrimEnd.Replace("""", "")
                入力WK(9, W_No + XIBASE) = W_STRING(9).TrimEnd.Replace("""", "")
                入力WK(10, W_No + XIBASE) = W_STRING(10).TrimEnd.Replace("""", "")
                入力WK(11, W_No + XIBASE) = W_STRING(11).TrimEnd.Replace("""", "")
                入力WK(12, W_No + XIBASE) = W_STRING(12).TrimEnd.Replace("""", "")
                入力WK(13, W_No + XIBASE) = W_STRING(13).TrimEnd.Replace("""", "")
                入力WK(14, W_No + XIBASE) = W_STRING(14).TrimEnd.Replace("""", "")
                入力WK(15, W_No + XIBASE) = W_STRING(15).TrimEnd.Replace("""", "")
                入力WK(16, W_No + XIBASE) = W_STRING(16).TrimEnd.Replace("""", "")
                入力WK(17, W_No + XIBASE) = W_STRING(17).TrimEnd.Replace("""", "")
                入力WK(18, W_No + XIBASE) = W_STRING(18).TrimEnd.Replace("""", "")
                入力WK(19, W_No + XIBASE) = W_STRING(19).TrimEnd.Replace("""", "")
                入力WK(20, W_No + XIBASE) = W_STRING(20).TrimEnd.Replace("""", "")
                入力WK(21, W_No + XIBASE) = W_STRING(21).TrimEnd.Replace("""", "")
                入力WK(22, W_No + XIBASE) = W_STRING(22).TrimEnd.Replace("""", "")
                入力WK(23, W_No + XIBASE) = W_STRING(23).TrimEnd.Replace("""", "")
                入力WK(24, W_No + XIBASE) = W_STRING(24).TrimEnd.Replace("""", "")
                入力WK(25, W_No + XIBASE) = W_STRING(25).TrimEnd.Replace("""", "")

            Loop

            '■始末
            If W_No < 0 Then ReDim Preserve 入力WK(300, XIBASE - 1)
            tfp.Close()

            ' W_No is still -1 when the file had no lines. In that case the column added up front
            ' has just been trimmed off again, which leaves zero columns if 入力WK started as
            ' Nothing, and the result stays False.
            If W_No >= 0 Then
                FD市IN = True
            End If

        Catch ex As Exception
            Throw New Exception("FD市IN " + ex.Message, ex)
        Finally
            ' The parser is also closed here, so it is released when a read throws.
            If tfp IsNot Nothing Then tfp.Close()
        End Try
    End Function
    ''' <summary>
    ''' Writes slot 105 of each CONTL record into 算定省令 for the row matching year, TCD and HCD. The
    ''' loop stops at the first empty key and writes only records whose slot 106 equals 1. gDIV
    ''' picks the target column: "T" for 追加, "K" for 基盤, "J" for 事業, "H" for 変更. The method returns
    ''' False without running any statement when CONTL is Nothing.
    ''' </summary>
    Public Function FD算定更(gDIV As String) As Boolean

        FD算定更 = False
        Dim W_YY As String

        Try

            If CONTL Is Nothing Then
                Exit Function
            End If

            Dim SQLSTR As String = ""
            Dim SQLcnt As Integer

            For X1 As Integer = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, X1) Is Nothing OrElse CONTL(0, X1) = "" Then
                    Exit For
                End If


                W_YY = CONTL(1, X1)
                ' Slot 1 holds an eight-digit date such as "20240101", which is rebuilt as
                ' "2024/01/01" for Date.Parse. The parsed Date is assigned back to the String
                ' W_YY, so NENDO is matched and filled with the Date's string form under the
                ' current culture, not with the eight digits.
                W_YY = Date.Parse(W_YY.Substring(0, 4) + "/" + W_YY.Substring(4, 2) + "/" + W_YY.Substring(6, 2))

                ' NET選択 sets this slot to 0 for every record, so after it runs nothing is written
                ' until the slot is set to 1 again.
                If CONTL(106, X1) = 1 Then

                    SQLSTR = ""
                    SQLSTR = SQLSTR & "UPDATE 算定省令"
                    SQLSTR = SQLSTR & "   SET "
                    If gDIV = "T" Then
                        ' A Nothing slot 105 is written as an empty string, and single quotes are
                        ' doubled so they stay inside the SQL literal.
                        SQLSTR = SQLSTR & "追加" & " = '" & If(CONTL(105, X1), "").Replace("'", "''") & "'"
                    End If
                    If gDIV = "K" Then
                        SQLSTR = SQLSTR & "基盤" & " = '" & If(CONTL(105, X1), "").Replace("'", "''") & "'"
                    End If
                    If gDIV = "J" Then
                        SQLSTR = SQLSTR & "事業" & " = '" & If(CONTL(105, X1), "").Replace("'", "''") & "'"
                    End If
                    If gDIV = "H" Then
                        SQLSTR = SQLSTR & "変更" & " = '" & If(CONTL(105, X1), "").Replace("'", "''") & "'"
                    End If
                    SQLSTR = SQLSTR & " WHERE "
                    SQLSTR = SQLSTR & "NENDO" & " = '" & W_YY & "'"
                    ' TCD and HCD go through 数値文字列_4, so "045" is matched as 45. Text that is not
                    ' an integer throws before any SQL runs for this record.
                    SQLSTR = SQLSTR & " AND TCD" & " = " & 数値文字列_4(CONTL(2, X1))
                    SQLSTR = SQLSTR & " AND HCD" & " = " & 数値文字列_4(CONTL(3, X1))

                    ' The UPDATE runs first, so a row already present for the year, TCD and HCD
                    ' changes only the column chosen by gDIV and keeps the other three.
                    SQLcnt = DBC.ExecuteSql5(SQLSTR)

                    ' An insert is attempted only when the count that DBC.ExecuteSql5 returns for
                    ' the UPDATE is zero or less.
                    If SQLcnt <= 0 Then

                        SQLSTR = ""
                        SQLSTR = SQLSTR & "Insert Into 算定省令"
                        SQLSTR = SQLSTR & "  ("
                        SQLSTR = SQLSTR & "NENDO"
                        SQLSTR = SQLSTR & ",TCD"
                        SQLSTR = SQLSTR & ",HCD"

                        SQLSTR = SQLSTR & ",追加"
                        SQLSTR = SQLSTR & ",基盤"
                        SQLSTR = SQLSTR & ",事業"
                        SQLSTR = SQLSTR & ",変更"

                        SQLSTR = SQLSTR & ") Values  ("

                        SQLSTR = SQLSTR & " '" & W_YY & "'"
                        SQLSTR = SQLSTR & "," & 数値文字列_4(CONTL(2, X1))
                        SQLSTR = SQLSTR & "," & 数値文字列_4(CONTL(3, X1))

                        ' Only the column chosen by gDIV gets slot 105; the other three are
                        ' inserted as ''. With gDIV = "K", the values are year, TCD, HCD, '',
                        ' value, '', ''.
                        SQLSTR = SQLSTR & ", '" & If(gDIV = "T", If(CONTL(105, X1), "").Replace("'", "''"), "") & "'"
                        SQLSTR = SQLSTR & ", '" & If(gDIV = "K", If(CONTL(105, X1), "").Replace("'", "''"), "") & "'"
                        SQLSTR = SQLSTR & ", '" & If(gDIV = "J", If(CONTL(105, X1), "").Replace("'", "''"), "") & "'"
                        SQLSTR = SQLSTR & ", '" & If(gDIV = "H", If(CONTL(105, X1), "").Replace("'", "''"), "") & "'"

                        SQLSTR = SQLSTR & ")"

                        SQLcnt = DBC.ExecuteSql5(SQLSTR)

                    End If

                End If

            Next
            FD算定更 = True

        Catch ex As Exception
            Throw New Exception("FD算定更 " + ex.Message, ex)
        End Try

    End Function
    ''' <summary>
    ''' Normalises a numeric code for SQL using the invariant culture. Leading zeros and surrounding
    ''' whitespace are dropped and a sign is kept, so "045" gives "45", " 7 " gives "7" and "-3"
    ''' stays "-3". Empty text or a value outside the Long range throws, and Nothing throws
    ''' ArgumentNullException.
    ''' </summary>
    Private Function 数値文字列_4(v As String) As String
        Return Long.Parse(v, Globalization.NumberStyles.Integer, Globalization.CultureInfo.InvariantCulture).ToString(Globalization.CultureInfo.InvariantCulture)
    End Function
    ''' <summary>
    ''' Visits every CONTL record, including empty ones. CONTL must not be Nothing here: unlike
    ''' FD算定更, there is no check, and GetLength would throw, which is rethrown with the "NET選択"
    ''' prefix.
    ''' </summary>
    Public Function NET選択() As Boolean

        NET選択 = False


        Try

            For X1 As Integer = 0 To CONTL.GetLength(1) - 1
                CONTL(0, X1) = CONTL(0, X1)
                CONTL(1, X1) = CONTL(1, X1)
                CONTL(2, X1) = CONTL(2, X1)
                CONTL(3, X1) = CONTL(3, X1)
                CONTL(4, X1) = CONTL(4, X1)
                CONTL(5, X1) = CONTL(5, X1)

                CONTL(6, X1) = CONTL(6, X1)
                CONTL(7, X1) = CONTL(7, X1)
                CONTL(8, X1) = CONTL(8, X1)
                CONTL(9, X1) = CONTL(9, X1)
                CONTL(10, X1) = CONTL(10, X1)
                CONTL(11, X1) = CONTL(11, X1)
                CONTL(12, X1) = CONTL(12, X1)
                CONTL(13, X1) = CONTL(13, X1)
                CONTL(14, X1) = CONTL(14, X1)
                CONTL(15, X1) = CONTL(15, X1)
                CONTL(16, X1) = CONTL(16, X1)
                CONTL(17, X1) = CONTL(17, X1)
                CONTL(18, X1) = CONTL(18, X1)
                CONTL(19, X1) = CONTL(19, X1)

                CONTL(20, X1) = CONTL(20, X1)
                CONTL(21, X1) = CONTL(21, X1)
                CONTL(22, X1) = CONTL(22, X1)
                CONTL(23, X1) = CONTL(23, X1)
                CONTL(24, X1) = CONTL(24, X1)
                CONTL(25, X1) = CONTL(25, X1)
                CONTL(26, X1) = CONTL(26, X1)
                CONTL(27, X1) = CONTL(27, X1)
                CONTL(28, X1) = CONTL(28, X1)
                CONTL(29, X1) = CONTL(29, X1)
                CONTL(30, X1) = CONTL(30, X1)
                CONTL(31, X1) = CONTL(31, X1)
                CONTL(32, X1) = CONTL(32, X1)
                CONTL(33, X1) = CONTL(33, X1)
                CONTL(34, X1) = CONTL(34, X1)
                CONTL(35, X1) = CONTL(35, X1)
                CONTL(36, X1) = CONTL(36, X1)
                CONTL(37, X1) = CONTL(37, X1)
                CONTL(38, X1) = CONTL(38, X1)
                CONTL(39, X1) = CONTL(39, X1)

                CONTL(40, X1) = CONTL(40, X1)
                CONTL(41, X1) = CONTL(41, X1)
                CONTL(42, X1) = CONTL(42, X1)
                CONTL(43, X1) = CONTL(43, X1)
                CONTL(44, X1) = CONTL(44, X1)
                CONTL(45, X1) = CONTL(45, X1)
                CONTL(46, X1) = CONTL(46, X1)
                CONTL(47, X1) = CONTL(47, X1)
                CONTL(48, X1) = CONTL(48, X1)
                CONTL(49, X1) = CONTL(49, X1)
                CONTL(50, X1) = CONTL(50, X1)
                CONTL(51, X1) = CONTL(51, X1)
                CONTL(52, X1) = CONTL(52, X1)
                CONTL(53, X1) = CONTL(53, X1)
                CONTL(54, X1) = CONTL(54, X1)
                CONTL(55, X1) = CONTL(55, X1)
                CONTL(56, X1) = CONTL(56, X1)
                CONTL(57, X1) = CONTL(57, X1)
                CONTL(58, X1) = CONTL(58, X1)
                CONTL(59, X1) = CONTL(59, X1)

                CONTL(60, X1) = CONTL(60, X1)
                CONTL(61, X1) = CONTL(61, X1)
                CONTL(62, X1) = CONTL(62, X1)
                CONTL(63, X1) = CONTL(63, X1)
                CONTL(64, X1) = CONTL(64, X1)
                CONTL(65, X1) = CONTL(65, X1)
                CONTL(66, X1) = CONTL(66, X1)
                CONTL(67, X1) = CONTL(67, X1)
                CONTL(68, X1) = CONTL(68, X1)
                CONTL(69, X1) = CONTL(69, X1)
                CONTL(70, X1) = CONTL(70, X1)
                CONTL(71, X1) = CONTL(71, X1)
                CONTL(72, X1) = CONTL(72, X1)
                CONTL(73, X1) = CONTL(73, X1)
                CONTL(74, X1) = CONTL(74, X1)
                CONTL(75, X1) = CONTL(75, X1)
                CONTL(76, X1) = CONTL(76, X1)
                CONTL(77, X1) = CONTL(77, X1)
                CONTL(78, X1) = CONTL(78, X1)
                CONTL(79, X1) = CONTL(79, X1)

                CONTL(80, X1) = CONTL(80, X1)
                CONTL(81, X1) = CONTL(81, X1)
                CONTL(82, X1) = CONTL(82, X1)
                CONTL(83, X1) = CONTL(83, X1)
                CONTL(84, X1) = CONTL(84, X1)
                CONTL(85, X1) = CONTL(85, X1)
                CONTL(86, X1) = CONTL(86, X1)
                CONTL(87, X1) = CONTL(87, X1)
                CONTL(88, X1) = CONTL(88, X1)
                CONTL(89, X1) = CONTL(89, X1)
                CONTL(90, X1) = CONTL(90, X1)
                CONTL(91, X1) = CONTL(91, X1)
                CONTL(92, X1) = CONTL(92, X1)
                CONTL(93, X1) = CONTL(93, X1)
                CONTL(94, X1) = CONTL(94, X1)
                CONTL(95, X1) = CONTL(95, X1)
                CONTL(96, X1) = CONTL(96, X1)
                CONTL(97, X1) = CONTL(97, X1)
                CONTL(98, X1) = CONTL(98, X1)
                CONTL(99, X1) = CONTL(99, X1)

                CONTL(100, X1) = CONTL(100, X1)
                CONTL(101, X1) = CONTL(101, X1)
                CONTL(102, X1) = CONTL(102, X1)
                CONTL(103, X1) = CONTL(103, X1)
                CONTL(104, X1) = CONTL(104, X1)
                CONTL(105, X1) = CONTL(105, X1)
                ' Clearing slot 106 is the only change this loop makes, and it makes FD算定更 skip
                ' the record.
                CONTL(106, X1) = 0

            Next
            NET選択 = True

        Catch ex As Exception
            Throw New Exception("NET選択 " + ex.Message, ex)
        End Try

    End Function
End Class
