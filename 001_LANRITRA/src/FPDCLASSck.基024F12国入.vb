' Two members of the class each work on a class-level two-dimensional work array in which the
' second index selects a record and the first index selects a field slot. 基024F13国WKIN reads a
' comma-separated file in code page 932 and appends one column to 様式24HF013WK per record, copying
' chosen fields into fixed slots. 基024F12国入 walks 様式24HF012WK column by column and, for each
' record that passes a control lookup and has slot 3 equal to 1, runs an UPDATE on table 様式24HF012
' built from fixed slots of that column. The two methods use different arrays and share no state
' in the shown code. Each returns False when its input array or file is absent, and rethrows any
' exception with its own name in front of the message.
Imports System.IO

Partial Public Class FPDCLASSck

    '***********************************************
    '    基024F12国入()
    '***********************************************
    Public Function 基024F12国入(ByVal pﾈﾝﾄﾞ As String) As Boolean
        ' Holds the UPDATE statement text, rebuilt from empty for every record that qualifies.
        Dim strEXE As String = ""
        ' Separator placed before each SET item: empty for the first item and a comma afterwards,
        ' so the list has no leading comma.
        Dim strEXEA As String = ""
        Dim i As Integer
        Dim intRtn As Integer

        Try

            ' With no array there is nothing to write, so the method returns False without
            ' touching the database.
            If 様式24HF012WK Is Nothing Then        '配列がない場合
                基024F12国入 = False
                Exit Function
            End If

            ' The loop runs over the record dimension (dimension 1); dimension 0 holds the field
            ' slots of one record.
            For i = 0 To 様式24HF012WK.GetLength(1) - 1
                ' The first column whose slot 0 is Nothing ends the scan, so columns after it are
                ' never written, even if they hold data.
                If 様式24HF012WK(0, i) Is Nothing = True Then Exit For
                ' An empty slot 1 also ends the scan, so the records are expected to sit packed at
                ' the front of the array.
                If 様式24HF012WK(1, i) = "" Then Exit For

                ' Asks ワーク参照2 about the CONTL table, keyed by pﾈﾝﾄﾞ reformatted through Date.Parse
                ' as yyyyMMdd plus the numeric slots 1 and 2, and updates only when the result is
                ' 1 and slot 3 equals 1. Because And does not short-circuit, the lookup runs for
                ' every scanned record, even when slot 3 is not 1. A year string that Date.Parse
                ' rejects throws here and leaves through the Catch below.
                If ワーク参照2("CONTL", "SEL", "NENDO='" & Date.Parse(pﾈﾝﾄﾞ).ToString("yyyyMMdd") & "' AND TCD=" & Val(様式24HF012WK(1, i)) & " AND HCD=" & Val(様式24HF012WK(2, i)), 0) = 1 And 様式24HF012WK(3, i) = 1 Then
                    strEXEA = ""
                    strEXEA = ""
US:
                    '***マスタデータ変更判定
                    'ＳＱＬ文作成（マスタ参照）
                    strEXE = ""
                    ' The statement has the form UPDATE 様式24HF012 SET col = n, ... WHERE ...; each
                    ' value passes through Val, so it goes in as a bare number with no quotes.
                    strEXE = strEXE & "UPDATE 様式24HF012"
                    strEXE = strEXE & "   SET "
                    ' Val reads the leading number of the slot: "125" gives 125, "12a" gives 12,
                    ' and an empty or non-numeric slot gives 0, which overwrites the column with
                    ' zero.
                    strEXE = strEXE & strEXEA & "H02301 = " & Val(様式24HF012WK(16, i))
                    strEXEA = ","
                    strEXE = strEXE & strEXEA & "H02401 = " & Val(様式24HF012WK(17, i))
                    strEXEA = ","
                    strEXE = strEXE & strEXEA & "H02501 = " & Val(様式24HF012WK(18, i))
                    strEXEA = ","
                    strEXE = strEXE & strEXEA & "H02601 = " & Val(様式24HF012WK(19, i))
                    strEXEA = ","
                    strEXE = strEXE & strEXEA & "H05301 = " & Val(様式24HF012WK(28, i))
                    strEXEA = ","
                    strEXE = strEXE & strEXEA & "H05401 = " & Val(様式24HF012WK(29, i))
                    strEXEA = ","
                    strEXE = strEXE & strEXEA & "H05501 = " & Val(様式24HF012WK(30, i))
                    strEXEA = ","
                    strEXE = strEXE & strEXEA & "H05601 = " & Val(様式24HF012WK(31, i))
                    strEXEA = ","
                    strEXE = strEXE & strEXEA & "H05701 = " & Val(様式24HF012WK(32, i))
                    strEXEA = ","
                    strEXE = strEXE & strEXEA & "H05801 = " & Val(様式24HF012WK(33, i))
                    strEXEA = ","
                    strEXE = strEXE & strEXEA & "H05901 = " & Val(様式24HF012WK(34, i))
                    strEXEA = ","
                    strEXE = strEXE & strEXEA & "H06001 = " & Val(様式24HF012WK(35, i))
                    strEXEA = ","
                    strEXE = strEXE & strEXEA & "H06301 = " & Val(様式24HF012WK(37, i))
                    strEXEA = ","
                    strEXE = strEXE & strEXEA & "H06401 = " & Val(様式24HF012WK(38, i))
                    strEXEA = ","
                    strEXE = strEXE & strEXEA & "H06501 = " & Val(様式24HF012WK(39, i))
                    strEXEA = ","
                    strEXE = strEXE & strEXEA & "H06601 = " & Val(様式24HF012WK(40, i))
                    strEXEA = ","
                    ' Columns ending 02 repeat the 01 group with slot numbers 45 higher: slot 16
                    ' for H02301 becomes 61 for H02302, and 37 for H06301 becomes 82 for H06302.
                    strEXE = strEXE & strEXEA & "H02302 = " & Val(様式24HF012WK(61, i))
                    strEXEA = ","
                    strEXE = strEXE & strEXEA & "H02402 = " & Val(様式24HF012WK(62, i))
                    strEXEA = ","
                    strEXE = strEXE & strEXEA & "H02502 = " & Val(様式24HF012WK(63, i))
                    strEXEA = ","
                    strEXE = strEXE & strEXEA & "H02602 = " & Val(様式24HF012WK(64, i))
                    strEXEA = ","
                    strEXE = strEXE & strEXEA & "H05302 = " & Val(様式24HF012WK(73, i))
                    strEXEA = ","
                    strEXE = strEXE & strEXEA & "H05402 = " & Val(様式24HF012WK(74, i))
                    strEXEA = ","
                    strEXE = strEXE & strEXEA & "H05502 = " & Val(様式24HF012WK(75, i))
                    strEXEA = ","
                    strEXE = strEXE & strEXEA & "H05602 = " & Val(様式24HF012WK(76, i))
                    strEXEA = ","
                    strEXE = strEXE & strEXEA & "H05702 = " & Val(様式24HF012WK(77, i))
                    strEXEA = ","
                    strEXE = strEXE & strEXEA & "H05802 = " & Val(様式24HF012WK(78, i))
                    strEXEA = ","
                    strEXE = strEXE & strEXEA & "H05902 = " & Val(様式24HF012WK(79, i))
                    strEXEA = ","
                    strEXE = strEXE & strEXEA & "H06002 = " & Val(様式24HF012WK(80, i))
                    strEXEA = ","
                    strEXE = strEXE & strEXEA & "H06302 = " & Val(様式24HF012WK(82, i))
                    strEXEA = ","
                    strEXE = strEXE & strEXEA & "H06402 = " & Val(様式24HF012WK(83, i))
                    strEXEA = ","
                    strEXE = strEXE & strEXEA & "H06502 = " & Val(様式24HF012WK(84, i))
                    strEXEA = ","
                    strEXE = strEXE & strEXEA & "H06602 = " & Val(様式24HF012WK(85, i))
                    strEXEA = ","
                    ' The 03 group adds another 45 (106 to 130) and the 04 group another 45 (151
                    ' to 175), so a column's slot number depends on both its column name and its
                    ' group suffix.
                    strEXE = strEXE & strEXEA & "H02303 = " & Val(様式24HF012WK(106, i))
                    strEXEA = ","
                    strEXE = strEXE & strEXEA & "H02403 = " & Val(様式24HF012WK(107, i))
                    strEXEA = ","
                    strEXE = strEXE & strEXEA & "H02503 = " & Val(様式24HF012WK(108, i))
                    strEXEA = ","
                    strEXE = strEXE & strEXEA & "H02603 = " & Val(様式24HF012WK(109, i))
                    strEXEA = ","
                    strEXE = strEXE & strEXEA & "H05303 = " & Val(様式24HF012WK(118, i))
                    strEXEA = ","
                    strEXE = strEXE & strEXEA & "H05403 = " & Val(様式24HF012WK(119, i))
                    strEXEA = ","
                    strEXE = strEXE & strEXEA & "H05503 = " & Val(様式24HF012WK(120, i))
                    strEXEA = ","
                    strEXE = strEXE & strEXEA & "H05603 = " & Val(様式24HF012WK(121, i))
                    strEXEA = ","
                    strEXE = strEXE & strEXEA & "H05703 = " & Val(様式24HF012WK(122, i))
                    strEXEA = ","
                    strEXE = strEXE & strEXEA & "H05803 = " & Val(様式24HF012WK(123, i))
                    strEXEA = ","
                    strEXE = strEXE & strEXEA & "H05903 = " & Val(様式24HF012WK(124, i))
                    strEXEA = ","
                    strEXE = strEXE & strEXEA & "H06003 = " & Val(様式24HF012WK(125, i))
                    strEXEA = ","
                    strEXE = strEXE & strEXEA & "H06303 = " & Val(様式24HF012WK(127, i))
                    strEXEA = ","
                    strEXE = strEXE & strEXEA & "H06403 = " & Val(様式24HF012WK(128, i))
                    strEXEA = ","
                    strEXE = strEXE & strEXEA & "H06503 = " & Val(様式24HF012WK(129, i))
                    strEXEA = ","
                    strEXE = strEXE & strEXEA & "H06603 = " & Val(様式24HF012WK(130, i))
                    strEXEA = ","
                    strEXE = strEXE & strEXEA & "H02304 = " & Val(様式24HF012WK(151, i))
                    strEXEA = ","
                    strEXE = strEXE & strEXEA & "H02404 = " & Val(様式24HF012WK(152, i))
                    strEXEA = ","
                    strEXE = strEXE & strEXEA & "H02504 = " & Val(様式24HF012WK(153, i))
                    strEXEA = ","
                    strEXE = strEXE & strEXEA & "H02604 = " & Val(様式24HF012WK(154, i))
                    strEXEA = ","
                    strEXE = strEXE & strEXEA & "H05304 = " & Val(様式24HF012WK(163, i))
                    strEXEA = ","
                    strEXE = strEXE & strEXEA & "H05404 = " & Val(様式24HF012WK(164, i))
                    strEXEA = ","
                    strEXE = strEXE & strEXEA & "H05504 = " & Val(様式24HF012WK(165, i))
                    strEXEA = ","
                    strEXE = strEXE & strEXEA & "H05604 = " & Val(様式24HF012WK(166, i))
                    strEXEA = ","
                    strEXE = strEXE & strEXEA & "H05704 = " & Val(様式24HF012WK(167, i))
                    strEXEA = ","
                    strEXE = strEXE & strEXEA & "H05804 = " & Val(様式24HF012WK(168, i))
                    strEXEA = ","
                    strEXE = strEXE & strEXEA & "H05904 = " & Val(様式24HF012WK(169, i))
                    strEXEA = ","
                    strEXE = strEXE & strEXEA & "H06004 = " & Val(様式24HF012WK(170, i))
                    strEXEA = ","
                    strEXE = strEXE & strEXEA & "H06304 = " & Val(様式24HF012WK(172, i))
                    strEXEA = ","
                    strEXE = strEXE & strEXEA & "H06404 = " & Val(様式24HF012WK(173, i))
                    strEXEA = ","
                    strEXE = strEXE & strEXEA & "H06504 = " & Val(様式24HF012WK(174, i))
                    strEXEA = ","
                    strEXE = strEXE & strEXEA & "H06604 = " & Val(様式24HF012WK(175, i))
                    strEXEA = ","
                    strEXE = strEXE & strEXEA & "H023I = " & Val(様式24HF012WK(195, i))
                    strEXEA = ","
                    strEXE = strEXE & strEXEA & "H024I = " & Val(様式24HF012WK(196, i))
                    strEXEA = ","
                    strEXE = strEXE & strEXEA & "H025I = " & Val(様式24HF012WK(197, i))
                    strEXEA = ","
                    strEXE = strEXE & strEXEA & "H026I = " & Val(様式24HF012WK(198, i))
                    strEXEA = ","
                    strEXE = strEXE & strEXEA & "H053I = " & Val(様式24HF012WK(207, i))
                    strEXEA = ","
                    strEXE = strEXE & strEXEA & "H054I = " & Val(様式24HF012WK(208, i))
                    strEXEA = ","
                    strEXE = strEXE & strEXEA & "H055I = " & Val(様式24HF012WK(209, i))
                    strEXEA = ","
                    strEXE = strEXE & strEXEA & "H056I = " & Val(様式24HF012WK(210, i))
                    strEXEA = ","
                    strEXE = strEXE & strEXEA & "H057I = " & Val(様式24HF012WK(211, i))
                    strEXEA = ","
                    strEXE = strEXE & strEXEA & "H058I = " & Val(様式24HF012WK(212, i))
                    strEXEA = ","
                    strEXE = strEXE & strEXEA & "H059I = " & Val(様式24HF012WK(213, i))
                    strEXEA = ","
                    strEXE = strEXE & strEXEA & "H060I = " & Val(様式24HF012WK(214, i))
                    strEXEA = ","
                    strEXE = strEXE & strEXEA & "H063I = " & Val(様式24HF012WK(215, i))
                    strEXEA = ","
                    strEXE = strEXE & strEXEA & "H064I = " & Val(様式24HF012WK(216, i))
                    strEXEA = ","
                    strEXE = strEXE & strEXEA & "H065I = " & Val(様式24HF012WK(217, i))
                    strEXEA = ","
                    strEXE = strEXE & strEXEA & "H066I = " & Val(様式24HF012WK(218, i))
                    strEXEA = ","
                    ' The trailing comma stored in strEXEA after the last SET item is never
                    ' appended, so WHERE directly follows the last value.
                    strEXE = strEXE & " WHERE "
                    ' The year is matched against the raw pﾈﾝﾄﾞ text with single quotes doubled,
                    ' not against the yyyyMMdd form used in the control lookup, so the table must
                    ' store the year in the caller's format.
                    strEXE = strEXE & "年度 = '" & pﾈﾝﾄﾞ.Replace("'", "''") & "'"
                    ' 都道府県番号 and 保険者番号 come from the same slots 1 and 2 used in the lookup, so the
                    ' updated row is the one that passed the check. If no row matches, the UPDATE
                    ' simply affects no rows.
                    strEXE = strEXE & " AND 都道府県番号 = " & Val(様式24HF012WK(1, i))
                    strEXE = strEXE & " AND 保険者番号 = " & Val(様式24HF012WK(2, i))

                    ' The return value is stored but not examined, so the method reports True
                    ' whatever ExecuteSql5 returns. Each record is sent as its own statement, and
                    ' the shown code opens no transaction around the loop.
                    intRtn = DBC.ExecuteSql5(strEXE)

                End If
            Next i

            基024F12国入 = True

        Catch ex As Exception
            ' The original exception is kept as InnerException, and the message gains the method
            ' name as a prefix for the caller.
            Throw New Exception("基024F12国入 " & ex.Message, ex)
        End Try
    End Function

    '***********************************************
    '    基024F13国WKIN()
    '***********************************************
    Public Function 基024F13国WKIN(ByVal gFILE As String) As Boolean
        ' The parser is declared outside Try so that Finally can close it after a failure part way
        ' through the file.
        Dim objCSV As Microsoft.VisualBasic.FileIO.TextFieldParser = Nothing
        ' Index of the current record within this file, starting at -1 so the first record read
        ' becomes 0.
        Dim j As Integer = -1
        ' Column at which this file's records begin in 様式24HF013WK, so that earlier loads are kept
        ' and new records go after them.
        Dim mCnt As Integer = 0
        Dim i As Integer
        ' Code page 932 is Shift_JIS on Windows; files in other encodings give garbled field text
        ' but do not fail.
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)

        Try


            ' A missing file returns False before the array is touched, so no empty column is
            ' added.
            If System.IO.File.Exists(gFILE) = False Then
                基024F13国WKIN = False
                Exit Function
            End If

            objCSV = New Microsoft.VisualBasic.FileIO.TextFieldParser(gFILE, enc)

            ' Delimited mode with a comma delimiter lets TextFieldParser split fields and strip
            ' enclosing double quotes; the Replace calls below remove any quotes still left inside
            ' a field.
            objCSV.TextFieldType = FileIO.FieldType.Delimited
            objCSV.SetDelimiters(",")

            ' One empty column is prepared before reading, ready to take the first record.
            If 様式24HF013WK Is Nothing = True Then
                ' Slots 0 to 300 give 301 field positions; column 0 starts as the single record
                ' column.
                ReDim 様式24HF013WK(300, 0)
                mCnt = 0
            Else
                ' ReDim Preserve may only grow the last dimension, which is why records run along
                ' dimension 1. Example: an array with 3 columns (0 to 2) grows to 4, and mCnt
                ' becomes 3, the index of the new column.
                ReDim Preserve 様式24HF013WK(300, 様式24HF013WK.GetLength(1))
                mCnt = 様式24HF013WK.GetLength(1) - 1
            End If

            ' Each pass of this loop stores one parsed line in one column, at index j + mCnt.
            While Not objCSV.EndOfData
                Dim stコピー() As String = objCSV.ReadFields()
                Dim st() As String = Nothing
                ' st has indexes 0 to 500, but only 0 to 499 are filled below; index 500 stays
                ' Nothing and is never read.
                ReDim st(500)

                ' Padding short lines with "" lets the fixed field indexes read below work on a
                ' line with fewer fields. Fields after the 500th are dropped.
                For i = 0 To 499
                    If i <= stコピー.Length - 1 Then
                        ' Commas, apostrophes and semicolons are removed from every field, so a
                        ' value such as "1,234" is stored as "1234".
                        st(i) = stコピー(i).Replace(",", "").Replace("'", "").Replace(";", "")
                    Else
                        st(i) = ""
                    End If
                Next i

                ' After j is incremented, the first record uses the column already added before
                ' the loop, and every later record adds one column first. Continuing the example
                ' with mCnt = 3, record 0 goes to column 3, and record 1 grows the array to 5
                ' columns and goes to column 4.
                j = j + 1
                If j > 0 Then
                    ReDim Preserve 様式24HF013WK(300, 様式24HF013WK.GetLength(1))
                End If
                ' Every slot of the new column is set to "" first, so slots that receive no field
                ' read as empty rather than Nothing. Slots 1 and 2 take fields 1 and 2 directly.
                ' All other filled slots take the field one index lower, in runs of eight: slots
                ' 20 to 27 from fields 19 to 26, 41 to 48 from 40 to 47, and so on up to 219 to
                ' 226 from 218 to 225. Slots 0 and 3 are left empty.
                For i = 0 To 様式24HF013WK.GetLength(0) - 1
                    様式24HF013WK(i, j + mCnt) = ""
                Next i

                様式24HF013WK(1, j + mCnt) = st(1).TrimEnd().Replace("""", "")
                様式24HF013WK(2, j + mCnt) = st(2).TrimEnd().Replace("""", "")
                様式24HF013WK(20, j + mCnt) = st(19).TrimEnd().Replace("""", "")
                様式24HF013WK(21, j + mCnt) = st(20).TrimEnd().Replace("""", "")
                様式24HF013WK(22, j + mCnt) = st(21).TrimEnd().Replace("""", "")
                様式24HF013WK(23, j + mCnt) = st(22).TrimEnd().Replace("""", "")
                様式24HF013WK(24, j + mCnt) = st(23).TrimEnd().Replace("""", "")
                様式24HF013WK(25, j + mCnt) = st(24).TrimEnd().Replace("""", "")
                様式24HF013WK(26, j + mCnt) = st(25).TrimEnd().Replace("""", "")
                様式24HF013WK(27, j + mCnt) = st(26).TrimEnd().Replace("""", "")
                様式24HF013WK(41, j + mCnt) = st(40).TrimEnd().Replace("""", "")
                様式24HF013WK(42, j + mCnt) = st(41).TrimEnd().Replace("""", "")
                様式24HF013WK(43, j + mCnt) = st(42).TrimEnd().Replace("""", "")
                様式24HF013WK(44, j + mCnt) = st(43).TrimEnd().Replace("""", "")
                様式24HF013WK(45, j + mCnt) = st(44).TrimEnd().Replace("""", "")
                様式24HF013WK(46, j + mCnt) = st(45).TrimEnd().Replace("""", "")
                様式24HF013WK(47, j + mCnt) = st(46).TrimEnd().Replace("""", "")
                様式24HF013WK(48, j + mCnt) = st(47).TrimEnd().Replace("""", "")
                様式24HF013WK(65, j + mCnt) = st(64).TrimEnd().Replace("""", "")
                様式24HF013WK(66, j + mCnt) = st(65).TrimEnd().Replace("""", "")
                様式24HF013WK(67, j + mCnt) = st(66).TrimEnd().Replace("""", "")
                様式24HF013WK(68, j + mCnt) = st(67).TrimEnd().Replace("""", "")
                様式24HF013WK(69, j + mCnt) = st(68).TrimEnd().Replace("""", "")
                様式24HF013WK(70, j + mCnt) = st(69).TrimEnd().Replace("""", "")
                様式24HF013WK(71, j + mCnt) = st(70).TrimEnd().Replace("""", "")
                様式24HF013WK(72, j + mCnt) = st(71).TrimEnd().Replace("""", "")
                様式24HF013WK(86, j + mCnt) = st(85).TrimEnd().Replace("""", "")
                様式24HF013WK(87, j + mCnt) = st(86).TrimEnd().Replace("""", "")
                様式24HF013WK(88, j + mCnt) = st(87).TrimEnd().Replace("""", "")
                様式24HF013WK(89, j + mCnt) = st(88).TrimEnd().Replace("""", "")
                様式24HF013WK(90, j + mCnt) = st(89).TrimEnd().Replace("""", "")
                様式24HF013WK(91, j + mCnt) = st(90).TrimEnd().Replace("""", "")
                様式24HF013WK(92, j + mCnt) = st(91).TrimEnd().Replace("""", "")
                様式24HF013WK(93, j + mCnt) = st(92).TrimEnd().Replace("""", "")
                様式24HF013WK(110, j + mCnt) = st(109).TrimEnd().Replace("""", "")
                様式24HF013WK(111, j + mCnt) = st(110).TrimEnd().Replace("""", "")
                様式24HF013WK(112, j + mCnt) = st(111).TrimEnd().Replace("""", "")
                様式24HF013WK(113, j + mCnt) = st(112).TrimEnd().Replace("""", "")
                様式24HF013WK(114, j + mCnt) = st(113).TrimEnd().Replace("""", "")
                様式24HF013WK(115, j + mCnt) = st(114).TrimEnd().Replace("""", "")
                様式24HF013WK(116, j + mCnt) = st(115).TrimEnd().Replace("""", "")
                様式24HF013WK(117, j + mCnt) = st(116).TrimEnd().Replace("""", "")
                様式24HF013WK(131, j + mCnt) = st(130).TrimEnd().Replace("""", "")
                様式24HF013WK(132, j + mCnt) = st(131).TrimEnd().Replace("""", "")
                様式24HF013WK(133, j + mCnt) = st(132).TrimEnd().Replace("""", "")
                様式24HF013WK(134, j + mCnt) = st(133).TrimEnd().Replace("""", "")
                様式24HF013WK(135, j + mCnt) = st(134).TrimEnd().Replace("""", "")
                様式24HF013WK(136, j + mCnt) = st(135).TrimEnd().Replace("""", "")
                様式24HF013WK(137, j + mCnt) = st(136).TrimEnd().Replace("""", "")
                様式24HF013WK(138, j + mCnt) = st(137).TrimEnd().Replace("""", "")
                様式24HF013WK(155, j + mCnt) = st(154).TrimEnd().Replace("""", "")
                様式24HF013WK(156, j + mCnt) = st(155).TrimEnd().Replace("""", "")
                様式24HF013WK(157, j + mCnt) = st(156).TrimEnd().Replace("""", "")
                様式24HF013WK(158, j + mCnt) = st(157).TrimEnd().Replace("""", "")
                様式24HF013WK(159, j + mCnt) = st(158).TrimEnd().Replace("""", "")
                様式24HF013WK(160, j + mCnt) = st(159).TrimEnd().Replace("""", "")
                様式24HF013WK(161, j + mCnt) = st(160).TrimEnd().Replace("""", "")
                様式24HF013WK(162, j + mCnt) = st(161).TrimEnd().Replace("""", "")
                様式24HF013WK(176, j + mCnt) = st(175).TrimEnd().Replace("""", "")
                様式24HF013WK(177, j + mCnt) = st(176).TrimEnd().Replace("""", "")
                様式24HF013WK(178, j + mCnt) = st(177).TrimEnd().Replace("""", "")
                様式24HF013WK(179, j + mCnt) = st(178).TrimEnd().Replace("""", "")
                様式24HF013WK(180, j + mCnt) = st(179).TrimEnd().Replace("""", "")
                様式24HF013WK(181, j + mCnt) = st(180).TrimEnd().Replace("""", "")
                様式24HF013WK(182, j + mCnt) = st(181).TrimEnd().Replace("""", "")
                様式24HF013WK(183, j + mCnt) = st(182).TrimEnd().Replace("""", "")
                様式24HF013WK(199, j + mCnt) = st(198).TrimEnd().Replace("""", "")
                様式24HF013WK(200, j + mCnt) = st(199).TrimEnd().Replace("""", "")
                様式24HF013WK(201, j + mCnt) = st(200).TrimEnd().Replace("""", "")
                様式24HF013WK(202, j + mCnt) = st(201).TrimEnd().Replace("""", "")
                様式24HF013WK(203, j + mCnt) = st(202).TrimEnd().Replace("""", "")
                様式24HF013WK(204, j + mCnt) = st(203).TrimEnd().Replace("""", "")
                様式24HF013WK(205, j + mCnt) = st(204).TrimEnd().Replace("""", "")
                様式24HF013WK(206, j + mCnt) = st(205).TrimEnd().Replace("""", "")
                様式24HF013WK(219, j + mCnt) = st(218).TrimEnd().Replace("""", "")
                様式24HF013WK(220, j + mCnt) = st(219).TrimEnd().Replace("""", "")
                様式24HF013WK(221, j + mCnt) = st(220).TrimEnd().Replace("""", "")
                様式24HF013WK(222, j + mCnt) = st(221).TrimEnd().Replace("""", "")
                様式24HF013WK(223, j + mCnt) = st(222).TrimEnd().Replace("""", "")
                様式24HF013WK(224, j + mCnt) = st(223).TrimEnd().Replace("""", "")
                様式24HF013WK(225, j + mCnt) = st(224).TrimEnd().Replace("""", "")
                様式24HF013WK(226, j + mCnt) = st(225).TrimEnd().Replace("""", "")

            End While
            ' When the file has no records, the spare column added before the loop is removed by
            ' shrinking back to mCnt columns, so an earlier load keeps its size.
            If j < 0 Then ReDim Preserve 様式24HF013WK(300, mCnt - 1)
            objCSV.Close()

            ' A file with no records returns False, and the row added above is given back.
            If j >= 0 Then
                基024F13国WKIN = True
            End If

        Catch ex As Exception
            ' The message gains the method name as a prefix, and the cause is kept as
            ' InnerException; Finally still closes the parser before the exception reaches the
            ' caller.
            Throw New Exception("基024F13国WKIN " & ex.Message, ex)
        Finally
            ' This runs on both the normal path and the exception path, so the file handle is
            ' released even if reading fails.
            If objCSV IsNot Nothing Then objCSV.Close()
        End Try
    End Function

End Class
