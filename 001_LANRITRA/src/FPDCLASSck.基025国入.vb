' Moves report figures between this class's shared work arrays and outside storage. One method
' writes the records held in 様式24HWK back to the 様式24H table through UPDATE statements. The other
' loads a comma-separated file into 様式3HWK. Both arrays keep one record per column: the first
' index selects the field and the second selects the record, so GetLength(1) is the record count.
' 基025国入 needs 様式24HWK filled before it is called, while 基03国WKIN appends to whatever 様式3HWK
' already holds, so repeated calls stack the records of several files in call order.
Imports System.Data.SqlClient
Imports System.IO 'System.IO.Fileを使えるようにする
Imports System.Text

Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Walks the records of 様式24HWK and overwrites the numeric columns of the matching 様式24H row
    ''' for each record that ワーク参照2 reports with a result of 1. pﾈﾝﾄﾞ must be a string Date.Parse
    ''' accepts, because the control lookup reformats it as yyyyMMdd, while the UPDATE matches 年度
    ''' against the raw string. Returns True once the loop ends, even if nothing was updated.
    ''' </summary>
    Public Function 基025国入(ByVal pﾈﾝﾄﾞ As String) As Boolean

        Dim result As Boolean = False


        Try

            ' Without loaded data there is nothing to write. This is the only path that returns
            ' False, because every failure below is thrown instead.
            If Me.様式24HWK Is Nothing Then

                result = False
                Return result

            End If

            Dim SQL As String = ""
            ' Records run along the second dimension. The loop stops at the first record with
            ' Nothing in field 0 or an empty prefecture number in field 1, so records after such a
            ' gap are never written.
            For i As Integer = 0 To Me.様式24HWK.GetLength(1) - 1

                If Me.様式24HWK(0, i) Is Nothing Then Exit For
                If Me.様式24HWK(1, i) = "" Then Exit For
                Dim TCD As String = Me.様式24HWK(0, i)

                ' Both numbers are placed into SQL unquoted, so they first pass through 数値文字列_60.
                ' For example, " 013" becomes "13", and text that is not a whole number throws and
                ' aborts the whole call.
                Dim 都道府県番号 As String = 数値文字列_60(Me.様式24HWK(1, i))
                Dim 保険者番号 As String = 数値文字列_60(Me.様式24HWK(2, i))

                ' Date.Parse throws on a year string it cannot read, which ends the method through
                ' the Catch below. Only an exact result of 1 leads to an update; any other value
                ' skips this record silently.
                If ワーク参照2("CONTL", "SEL", "NENDO='" & Date.Parse(pﾈﾝﾄﾞ).ToString("yyyyMMdd") & "' AND TCD=" & 都道府県番号 _
                            & " AND HCD=" & 保険者番号, 0) = 1 Then


                    Dim Temp As String = ""
                    Temp = ""
                    SQL = ""

                    ' Builds one SET list. Temp is empty only before the first column, so no comma
                    ' precedes H017, and every later assignment is prefixed with a comma. Field
                    ' indexes do not follow column order: H014 to H016 come from fields 6 to 8,
                    ' while H017 to H019 come from fields 9 to 11. Check both sides when adding a
                    ' column.
                    SQL = SQL + "UPDATE 様式24H"
                    ' Val reads the leading number of a field and yields 0 for empty or
                    ' non-numeric text, so "12abc" is written as 12 and "" as 0.
                    SQL = SQL + "   SET " + Temp + "H017 = " & Val(Me.様式24HWK(9, i))
                    Temp = ","
                    SQL = SQL + Temp + "H018 = " & Val(Me.様式24HWK(10, i))
                    Temp = ","
                    SQL = SQL + Temp + "H019 = " & Val(Me.様式24HWK(11, i))
                    Temp = ","
                    SQL = SQL + Temp + "H014 = " & Val(Me.様式24HWK(6, i))
                    Temp = ","
                    SQL = SQL + Temp + "H015 = " & Val(Me.様式24HWK(7, i))
                    Temp = ","
                    SQL = SQL + Temp + "H016 = " & Val(Me.様式24HWK(8, i))
                    Temp = ","
                    SQL = SQL + Temp + "H024 = " & Val(Me.様式24HWK(12, i))
                    Temp = ","
                    SQL = SQL + Temp + "H025 = " & Val(Me.様式24HWK(13, i))
                    Temp = ","
                    SQL = SQL + Temp + "H026 = " & Val(Me.様式24HWK(14, i))
                    Temp = ","
                    SQL = SQL + Temp + "H174 = " & Val(Me.様式24HWK(70, i))
                    Temp = ","
                    SQL = SQL + Temp + "H175 = " & Val(Me.様式24HWK(71, i))
                    Temp = ","
                    SQL = SQL + Temp + "H176 = " & Val(Me.様式24HWK(72, i))
                    Temp = ","
                    SQL = SQL + Temp + "H114 = " & Val(Me.様式24HWK(49, i))
                    Temp = ","
                    SQL = SQL + Temp + "H115 = " & Val(Me.様式24HWK(50, i))
                    Temp = ","
                    SQL = SQL + Temp + "H116 = " & Val(Me.様式24HWK(51, i))
                    Temp = ","
                    SQL = SQL + Temp + "H124 = " & Val(Me.様式24HWK(52, i))
                    Temp = ","
                    SQL = SQL + Temp + "H125 = " & Val(Me.様式24HWK(53, i))
                    Temp = ","
                    SQL = SQL + Temp + "H126 = " & Val(Me.様式24HWK(54, i))
                    Temp = ","
                    SQL = SQL + Temp + "H184 = " & Val(Me.様式24HWK(73, i))
                    Temp = ","
                    SQL = SQL + Temp + "H185 = " & Val(Me.様式24HWK(74, i))
                    Temp = ","
                    SQL = SQL + Temp + "H186 = " & Val(Me.様式24HWK(75, i))
                    Temp = ","
                    SQL = SQL + Temp + "H034 = " & Val(Me.様式24HWK(15, i))
                    Temp = ","
                    SQL = SQL + Temp + "H036 = " & Val(Me.様式24HWK(16, i))
                    Temp = ","
                    SQL = SQL + Temp + "H087 = " & Val(Me.様式24HWK(41, i))
                    Temp = ","
                    SQL = SQL + Temp + "H088 = " & Val(Me.様式24HWK(42, i))
                    Temp = ","
                    SQL = SQL + Temp + "H089 = " & Val(Me.様式24HWK(43, i))
                    Temp = ","
                    SQL = SQL + Temp + "H084 = " & Val(Me.様式24HWK(38, i))
                    Temp = ","
                    SQL = SQL + Temp + "H085 = " & Val(Me.様式24HWK(39, i))
                    Temp = ","
                    SQL = SQL + Temp + "H086 = " & Val(Me.様式24HWK(40, i))
                    Temp = ","
                    SQL = SQL + Temp + "H094 = " & Val(Me.様式24HWK(44, i))
                    Temp = ","
                    SQL = SQL + Temp + "H095 = " & Val(Me.様式24HWK(45, i))
                    Temp = ","
                    SQL = SQL + Temp + "H096 = " & Val(Me.様式24HWK(46, i))
                    Temp = ","
                    SQL = SQL + Temp + "H194 = " & Val(Me.様式24HWK(76, i))
                    Temp = ","
                    SQL = SQL + Temp + "H195 = " & Val(Me.様式24HWK(77, i))
                    Temp = ","
                    SQL = SQL + Temp + "H196 = " & Val(Me.様式24HWK(78, i))
                    Temp = ","
                    SQL = SQL + Temp + "H134 = " & Val(Me.様式24HWK(55, i))
                    Temp = ","
                    SQL = SQL + Temp + "H135 = " & Val(Me.様式24HWK(56, i))
                    Temp = ","
                    SQL = SQL + Temp + "H136 = " & Val(Me.様式24HWK(57, i))
                    Temp = ","
                    SQL = SQL + Temp + "H144 = " & Val(Me.様式24HWK(58, i))
                    Temp = ","
                    SQL = SQL + Temp + "H145 = " & Val(Me.様式24HWK(59, i))
                    Temp = ","
                    SQL = SQL + Temp + "H146 = " & Val(Me.様式24HWK(60, i))
                    Temp = ","
                    SQL = SQL + Temp + "H204 = " & Val(Me.様式24HWK(79, i))
                    Temp = ","
                    SQL = SQL + Temp + "H205 = " & Val(Me.様式24HWK(80, i))
                    Temp = ","
                    SQL = SQL + Temp + "H206 = " & Val(Me.様式24HWK(81, i))
                    Temp = ","
                    SQL = SQL + Temp + "H104 = " & Val(Me.様式24HWK(47, i))
                    Temp = ","
                    SQL = SQL + Temp + "H106 = " & Val(Me.様式24HWK(48, i))
                    Temp = ","
                    SQL = SQL + Temp + "H047 = " & Val(Me.様式24HWK(23, i))
                    Temp = ","
                    SQL = SQL + Temp + "H048 = " & Val(Me.様式24HWK(24, i))
                    Temp = ","
                    SQL = SQL + Temp + "H049 = " & Val(Me.様式24HWK(25, i))
                    Temp = ","
                    SQL = SQL + Temp + "H044 = " & Val(Me.様式24HWK(20, i))
                    Temp = ","
                    SQL = SQL + Temp + "H045 = " & Val(Me.様式24HWK(21, i))
                    Temp = ","
                    SQL = SQL + Temp + "H046 = " & Val(Me.様式24HWK(22, i))
                    Temp = ","
                    SQL = SQL + Temp + "H054 = " & Val(Me.様式24HWK(26, i))
                    Temp = ","
                    SQL = SQL + Temp + "H055 = " & Val(Me.様式24HWK(27, i))
                    Temp = ","
                    SQL = SQL + Temp + "H056 = " & Val(Me.様式24HWK(28, i))
                    Temp = ","
                    SQL = SQL + Temp + "H214 = " & Val(Me.様式24HWK(82, i))
                    Temp = ","
                    SQL = SQL + Temp + "H215 = " & Val(Me.様式24HWK(83, i))
                    Temp = ","
                    SQL = SQL + Temp + "H216 = " & Val(Me.様式24HWK(84, i))
                    Temp = ","
                    SQL = SQL + Temp + "H154 = " & Val(Me.様式24HWK(61, i))
                    Temp = ","
                    SQL = SQL + Temp + "H155 = " & Val(Me.様式24HWK(62, i))
                    Temp = ","
                    SQL = SQL + Temp + "H156 = " & Val(Me.様式24HWK(63, i))
                    Temp = ","
                    SQL = SQL + Temp + "H164 = " & Val(Me.様式24HWK(64, i))
                    Temp = ","
                    SQL = SQL + Temp + "H165 = " & Val(Me.様式24HWK(65, i))
                    Temp = ","
                    SQL = SQL + Temp + "H166 = " & Val(Me.様式24HWK(66, i))
                    Temp = ","
                    SQL = SQL + Temp + "H224 = " & Val(Me.様式24HWK(85, i))
                    Temp = ","
                    SQL = SQL + Temp + "H225 = " & Val(Me.様式24HWK(86, i))
                    Temp = ","
                    SQL = SQL + Temp + "H226 = " & Val(Me.様式24HWK(87, i))
                    Temp = ","
                    SQL = SQL + Temp + "H064 = " & Val(Me.様式24HWK(29, i))
                    Temp = ","
                    SQL = SQL + Temp + "H066 = " & Val(Me.様式24HWK(30, i))
                    Temp = ","
                    SQL = SQL + Temp + "H237 = " & Val(Me.様式24HWK(89, i))
                    Temp = ","
                    SQL = SQL + Temp + "H238 = " & Val(Me.様式24HWK(90, i))
                    Temp = ","
                    SQL = SQL + Temp + "H239 = " & Val(Me.様式24HWK(91, i))
                    Temp = ","
                    SQL = SQL + Temp + "H234 = " & Val(Me.様式24HWK(92, i))
                    Temp = ","
                    SQL = SQL + Temp + "H235 = " & Val(Me.様式24HWK(93, i))
                    Temp = ","
                    SQL = SQL + Temp + "H236 = " & Val(Me.様式24HWK(94, i))
                    Temp = ","
                    SQL = SQL + Temp + "H244 = " & Val(Me.様式24HWK(95, i))
                    Temp = ","
                    SQL = SQL + Temp + "H245 = " & Val(Me.様式24HWK(96, i))
                    Temp = ","
                    SQL = SQL + Temp + "H246 = " & Val(Me.様式24HWK(97, i))
                    Temp = ","
                    SQL = SQL + Temp + "H254 = " & Val(Me.様式24HWK(98, i))
                    Temp = ","
                    SQL = SQL + Temp + "H255 = " & Val(Me.様式24HWK(99, i))
                    Temp = ","
                    SQL = SQL + Temp + "H256 = " & Val(Me.様式24HWK(100, i))
                    Temp = ","
                    SQL = SQL + Temp + "H264 = " & Val(Me.様式24HWK(101, i))
                    Temp = ","
                    SQL = SQL + Temp + "H265 = " & Val(Me.様式24HWK(102, i))
                    Temp = ","
                    SQL = SQL + Temp + "H266 = " & Val(Me.様式24HWK(103, i))
                    Temp = ","
                    SQL = SQL + Temp + "H274 = " & Val(Me.様式24HWK(104, i))
                    Temp = ","
                    SQL = SQL + Temp + "H275 = " & Val(Me.様式24HWK(105, i))
                    Temp = ","
                    SQL = SQL + Temp + "H276 = " & Val(Me.様式24HWK(106, i))
                    Temp = ","
                    SQL = SQL + Temp + "H284 = " & Val(Me.様式24HWK(107, i))
                    Temp = ","
                    SQL = SQL + Temp + "H285 = " & Val(Me.様式24HWK(108, i))
                    Temp = ","
                    SQL = SQL + Temp + "H286 = " & Val(Me.様式24HWK(109, i))
                    Temp = ","
                    SQL = SQL + Temp + "H294 = " & Val(Me.様式24HWK(110, i))
                    Temp = ","
                    SQL = SQL + Temp + "H296 = " & Val(Me.様式24HWK(111, i))
                    Temp = ","
                    SQL = SQL + Temp + "H071 = " & Val(Me.様式24HWK(31, i))
                    Temp = ","
                    SQL = SQL + Temp + "H072 = " & Val(Me.様式24HWK(32, i))
                    Temp = ","
                    SQL = SQL + Temp + "H073 = " & Val(Me.様式24HWK(33, i))
                    Temp = ","
                    SQL = SQL + Temp + "H074 = " & Val(Me.様式24HWK(34, i))
                    Temp = ","
                    SQL = SQL + Temp + "H171 = " & Val(Me.様式24HWK(67, i))
                    Temp = ","
                    SQL = SQL + Temp + "H172 = " & Val(Me.様式24HWK(68, i))
                    Temp = ","
                    SQL = SQL + Temp + "H173 = " & Val(Me.様式24HWK(69, i))
                    Temp = ","

                    ' The input flag comes from field 88, which sits between the source of H226
                    ' (87) and the source of H237 (89).
                    SQL = SQL + Temp + "入力フラグ = " & Val(Me.様式24HWK(88, i))
                    Temp = ","

                    ' The WHERE keys mirror those of the control lookup, so a record present in
                    ' the control table but absent from 様式24H simply updates no row.
                    SQL = SQL + " WHERE "

                    ' Single quotes in the year are doubled so the literal stays closed.
                    SQL = SQL + "年度 = '" + pﾈﾝﾄﾞ.Replace("'", "''") + "'"
                    SQL = SQL + " AND 都道府県番号 = " + 都道府県番号
                    SQL = SQL + " AND 保険者番号 = " + 保険者番号

                    ' The count returned by ExecuteSql5 is not consulted afterwards; the loop
                    ' moves on to the next record either way.
                    Dim ret As Integer = DBC.ExecuteSql5(SQL)

                End If

            Next i

            ' Reached once every record has been processed or the loop has stopped at the first
            ' empty record.
            result = True

        Catch ex As Exception

            ' The caught exception is kept as InnerException, and the message is prefixed with the
            ' method name so callers can tell which step failed.
            Throw New Exception("基025国入 " + ex.Message, ex)

        End Try

        Return result

    End Function

    ''' <summary>
    ''' Accepts an optional leading sign and surrounding spaces only, so thousands separators,
    ''' decimals and exponents fail. Leading zeros are dropped: "007" returns "7" and "-05" returns
    ''' "-5".
    ''' </summary>
    Private Shared Function 数値文字列_60(ByVal value As String) As String
        Dim n As Long
        ' Trim is needed because AllowLeadingSign alone does not permit white space. A Nothing
        ' value, or a number beyond the Long range, also ends in the FormatException.
        If value Is Nothing OrElse Not Long.TryParse(value.Trim(), System.Globalization.NumberStyles.AllowLeadingSign, System.Globalization.CultureInfo.InvariantCulture, n) Then
            Throw New FormatException("数値ではありません: " & value)
        End If
        ' Invariant culture keeps the output as plain digits with a "-" sign, whatever the
        ' machine's regional settings.
        Return n.ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

    'WKINカラム対応
    'Change 2014/02/05
    Public Function 基03国WKIN(ByVal gFILE As String) As Boolean
        基03国WKIN = False
        ' Reads gFILE as a CSV file and appends one column to 様式3HWK per record, copying fields 1
        ' to 19 of each line into fixed field positions. Returns False when the file is missing or
        ' holds no records, and True once at least one record is stored. The parser is declared
        ' outside Try so that Finally can close it on every path.
        Dim TextReader As FileIO.TextFieldParser = Nothing

        Try


            ' A missing file is not an error; the method returns False without touching 様式3HWK.
            If System.IO.File.Exists(gFILE) = False Then


                Return 基03国WKIN

            End If

            ' Counts stored records from -1, so after the loop it equals the record count minus
            ' one and stays -1 for an empty file.
            Dim 文字列 As Integer = -1

            ' Index of the first column this call may write; each record lands at column 文字列 +
            ' arr.
            Dim arr As Integer = 0

            ' Code page 932 is the Windows Japanese Shift_JIS encoding, so the file must use that
            ' encoding for its text to decode correctly.
            Dim Encord As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)

            TextReader = New FileIO.TextFieldParser(gFILE, Encord)

            TextReader.TextFieldType = FileIO.FieldType.Delimited

            TextReader.SetDelimiters(",")

            ' Either way one free column is reserved up front. Example: with 3 existing columns (0
            ' to 2), the array grows to 4 and arr is 3. Starting from Nothing, it becomes a single
            ' column and arr is 0.
            If Me.様式3HWK Is Nothing Then

                ReDim Me.様式3HWK(300, 0)


                arr = 0
            Else

                ReDim Preserve Me.様式3HWK(300, Me.様式3HWK.GetLength(1))

                arr = Me.様式3HWK.GetLength(1) - 1
            End If

            While Not TextReader.EndOfData

                ' ReadFields splits on commas while honouring quoted fields, so a quoted field can
                ' still contain commas at this point.
                Dim csv As String() = TextReader.ReadFields()

                ' WF has slots 0 to 500, but the loop below fills only 0 to 499 and only slots 1
                ' to 19 are read. Short lines therefore yield empty strings rather than index
                ' errors.
                Dim WF(500) As String

                '文字数カット
                Dim ii As Integer = 0
                While ii < 500
                    If ii <= csv.Length - 1 Then
                        ' Commas, single quotes and semicolons are stripped from every field, so a
                        ' quoted value like "1,234" is stored as "1234".
                        WF(ii) = csv(ii).Replace(",", "").Replace("'", "").Replace(";", "")
                    Else
                        WF(ii) = ""
                    End If
                    ii = ii + 1
                End While


                文字列 = 文字列 + 1

                ' The first record reuses the slot made above, and each later record grows the
                ' array by one row first. If the file has no records, that slot is given back
                ' after the loop.
                If 文字列 > 0 Then

                    ReDim Preserve Me.様式3HWK(300, Me.様式3HWK.GetLength(1))

                End If

                ' All 301 fields of the new column are set to "", so fields that receive no CSV
                ' value, such as 0 and 4, read as empty text instead of Nothing.
                For shti As Integer = 0 To Me.様式3HWK.GetLength(0) - 1
                    Me.様式3HWK(shti, 文字列 + arr) = ""
                Next

                ' Double-quote characters and trailing spaces are removed; leading spaces are
                ' kept.
                Me.様式3HWK(1, 文字列 + arr) = WF(1).TrimEnd().Replace("""", "")
                Me.様式3HWK(2, 文字列 + arr) = WF(2).TrimEnd().Replace("""", "")
                Me.様式3HWK(3, 文字列 + arr) = WF(3).TrimEnd().Replace("""", "")
                ' CSV fields 4 to 19 shift up by one into fields 5 to 20, which leaves field 4
                ' empty. CSV field 0 is not copied.
                Me.様式3HWK(5, 文字列 + arr) = WF(4).TrimEnd().Replace("""", "")
                Me.様式3HWK(6, 文字列 + arr) = WF(5).TrimEnd().Replace("""", "")
                Me.様式3HWK(7, 文字列 + arr) = WF(6).TrimEnd().Replace("""", "")

                Me.様式3HWK(8, 文字列 + arr) = WF(7).TrimEnd().Replace("""", "")
                Me.様式3HWK(9, 文字列 + arr) = WF(8).TrimEnd().Replace("""", "")
                Me.様式3HWK(10, 文字列 + arr) = WF(9).TrimEnd().Replace("""", "")
                Me.様式3HWK(11, 文字列 + arr) = WF(10).TrimEnd().Replace("""", "")

                Me.様式3HWK(12, 文字列 + arr) = WF(11).TrimEnd().Replace("""", "")
                Me.様式3HWK(13, 文字列 + arr) = WF(12).TrimEnd().Replace("""", "")
                Me.様式3HWK(14, 文字列 + arr) = WF(13).TrimEnd().Replace("""", "")

                Me.様式3HWK(15, 文字列 + arr) = WF(14).TrimEnd().Replace("""", "")
                Me.様式3HWK(16, 文字列 + arr) = WF(15).TrimEnd().Replace("""", "")
                Me.様式3HWK(17, 文字列 + arr) = WF(16).TrimEnd().Replace("""", "")

                Me.様式3HWK(18, 文字列 + arr) = WF(17).TrimEnd().Replace("""", "")
                Me.様式3HWK(19, 文字列 + arr) = WF(18).TrimEnd().Replace("""", "")
                Me.様式3HWK(20, 文字列 + arr) = WF(19).TrimEnd().Replace("""", "")


            End While

            ' With no records, the reserved column is dropped again. If the array started as
            ' Nothing, arr is 0 and the bound becomes -1, leaving an array with zero columns
            ' rather than Nothing.
            If 文字列 < 0 Then ReDim Preserve Me.様式3HWK(300, arr - 1)
            ' Releases the file before returning; Finally closes the parser again on every path,
            ' including exceptions.
            TextReader.Close()

            ' 文字列 is already 0 after one record, so a single-line file counts as success.
            If 文字列 >= 0 Then

                基03国WKIN = True

            End If


        Catch ex As Exception

            ' Wraps the failure with the method name. 様式3HWK keeps any columns added before the
            ' error, including the reserved one.
            Throw New Exception("基03国WKIN " + ex.Message, ex)

        Finally
            If TextReader IsNot Nothing Then TextReader.Close()
        End Try

    End Function

End Class
