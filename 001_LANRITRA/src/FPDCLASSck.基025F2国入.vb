' Copies the records held in the two-dimensional work array 様式24HF2WK into table 様式24HF2 for the
' value pﾈﾝﾄﾞ. Each column of the array is one record. Rows 1 and 2 hold the two key numbers, and
' rows 6 to 193 hold the values written. For each record the code first calls ワーク参照2 on CONTL with
' a condition built from pﾈﾝﾄﾞ, reformatted as yyyyMMdd, and the two keys. Only when that call
' returns 1 does it build one UPDATE and run it through DBC.ExecuteSql5. The array is shared class
' state that must be filled before the call, and records are handled in column order until the
' first blank one.
Option Strict Off
Option Explicit On
Imports System.Math
Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Returns False only when the work array is Nothing; otherwise it returns True once the loop
    ''' ends, whether or not any record was updated. Any exception raised inside is rethrown with
    ''' the function name prefixed, so callers get an exception rather than False. Examples are a
    ''' pﾈﾝﾄﾞ that Date.Parse cannot read, or an array whose first dimension is too short.
    ''' </summary>
    Function 基025F2国入(pﾈﾝﾄﾞ As String) As Boolean
        Try
            基025F2国入 = False
            ' With no array there is nothing to write, and returning False keeps this case
            ' distinct from a finished run that updated zero records.
            If 様式24HF2WK Is Nothing Then
                基025F2国入 = False
                Exit Function
            End If

            Dim L As String
            ' Holds the Double returned by ワーク参照2; only the exact value 1 lets the current record
            ' be written.
            Dim wkNum As Double
            ' Declared once outside the loop and emptied again at the start of each update, so
            ' text from one record's statement never carries into the next.
            Dim mySql As String = ""

            ' Dimension 1 indexes records and dimension 0 indexes fields, so GetLength(1) is the
            ' number of record slots. The For statement declares i itself.
            For i = 0 To 様式24HF2WK.GetLength(1) - 1
                ' The first record with Nothing in row 0 or an empty row 1 ends the whole loop, so
                ' records placed after a gap are never written. A Nothing in row 1 also stops the
                ' loop, because VB string comparison treats Nothing as equal to "".
                If 様式24HF2WK(0, i) Is Nothing OrElse 様式24HF2WK(1, i) = "" Then
                    Exit For
                End If
                L = 様式24HF2WK(0, i)
                Dim tWhere As String
                ' Date.Parse reads pﾈﾝﾄﾞ by the current culture and throws on the first record if
                ' it cannot, so a bad value fails before any update is sent. The lookup uses this
                ' yyyyMMdd form, while the WHERE below uses pﾈﾝﾄﾞ unchanged. Val turns key text
                ' into a number: " 1 2" gives 12, "07" gives 7 and text without leading digits
                ' gives 0.
                tWhere = "NENDO='" & Date.Parse(pﾈﾝﾄﾞ).ToString("yyyyMMdd") & "' AND TCD=" & Val(様式24HF2WK(1, i)) & " AND HCD=" & Val(様式24HF2WK(2, i))
                ' CONTL and SEL are passed to ワーク参照2 as they are, along with 0; this code depends
                ' only on the returned number.
                wkNum = ワーク参照2("CONTL", "SEL", tWhere, 0)
                ' Any other result, such as 0 or a value above 1, skips the record with no
                ' message, and the loop goes on to the next column.
                If wkNum = 1 Then
                    Dim tADD As String = ""
                    ' kanma starts empty, so the first SET item gets no leading comma and each
                    ' later item gets one. Setting it after every item keeps that true if items
                    ' are moved or removed.
                    Dim kanma As String = ""
                    mySql = ""
                    ' One UPDATE per record sets 164 columns at once. Every value passes through
                    ' Val, so a blank or non-numeric cell writes 0, and "1,000" writes 1 because
                    ' Val stops at the comma.
                    mySql += "UPDATE 様式24HF2"
                    mySql += "   SET "


                    ' The SET order follows neither the column names nor the array rows: A411 to
                    ' A413 take rows 126 to 128 before A014 takes row 6. When adding or moving a
                    ' column, check each name and row index as a pair.
                    mySql += kanma & "A411 = " & Val(様式24HF2WK(126, i))
                    kanma = ","
                    mySql += kanma & "A412 = " & Val(様式24HF2WK(127, i))
                    kanma = ","
                    mySql += kanma & "A413 = " & Val(様式24HF2WK(128, i))
                    kanma = ","
                    ' A014 to A026 read rows 6 to 11 in order. Later runs of six follow the same
                    ' pattern, for example A114 to A126 from rows 52 to 57.
                    mySql += kanma & "A014 = " & Val(様式24HF2WK(6, i))
                    kanma = ","
                    mySql += kanma & "A015 = " & Val(様式24HF2WK(7, i))
                    kanma = ","
                    mySql += kanma & "A016 = " & Val(様式24HF2WK(8, i))
                    kanma = ","
                    mySql += kanma & "A024 = " & Val(様式24HF2WK(9, i))
                    kanma = ","
                    mySql += kanma & "A025 = " & Val(様式24HF2WK(10, i))
                    kanma = ","
                    mySql += kanma & "A026 = " & Val(様式24HF2WK(11, i))
                    kanma = ","
                    mySql += kanma & "A284 = " & Val(様式24HF2WK(108, i))
                    kanma = ","
                    mySql += kanma & "A285 = " & Val(様式24HF2WK(109, i))
                    kanma = ","
                    mySql += kanma & "A286 = " & Val(様式24HF2WK(110, i))
                    kanma = ","
                    mySql += kanma & "A164 = " & Val(様式24HF2WK(72, i))
                    kanma = ","
                    mySql += kanma & "A165 = " & Val(様式24HF2WK(73, i))
                    kanma = ","
                    mySql += kanma & "A166 = " & Val(様式24HF2WK(74, i))
                    kanma = ","
                    mySql += kanma & "A174 = " & Val(様式24HF2WK(75, i))
                    kanma = ","
                    mySql += kanma & "A175 = " & Val(様式24HF2WK(76, i))
                    kanma = ","
                    mySql += kanma & "A176 = " & Val(様式24HF2WK(77, i))
                    kanma = ","
                    mySql += kanma & "A294 = " & Val(様式24HF2WK(111, i))
                    kanma = ","
                    mySql += kanma & "A295 = " & Val(様式24HF2WK(112, i))
                    kanma = ","
                    mySql += kanma & "A296 = " & Val(様式24HF2WK(113, i))
                    kanma = ","
                    mySql += kanma & "A421 = " & Val(様式24HF2WK(129, i))
                    kanma = ","
                    mySql += kanma & "A422 = " & Val(様式24HF2WK(130, i))
                    kanma = ","
                    mySql += kanma & "A423 = " & Val(様式24HF2WK(131, i))
                    kanma = ","
                    mySql += kanma & "A034 = " & Val(様式24HF2WK(15, i))
                    kanma = ","
                    mySql += kanma & "A035 = " & Val(様式24HF2WK(16, i))
                    kanma = ","
                    mySql += kanma & "A036 = " & Val(様式24HF2WK(17, i))
                    kanma = ","
                    mySql += kanma & "A044 = " & Val(様式24HF2WK(18, i))
                    kanma = ","
                    mySql += kanma & "A045 = " & Val(様式24HF2WK(19, i))
                    kanma = ","
                    mySql += kanma & "A046 = " & Val(様式24HF2WK(20, i))
                    kanma = ","
                    mySql += kanma & "A184 = " & Val(様式24HF2WK(78, i))
                    kanma = ","
                    mySql += kanma & "A185 = " & Val(様式24HF2WK(79, i))
                    kanma = ","
                    mySql += kanma & "A186 = " & Val(様式24HF2WK(80, i))
                    kanma = ","
                    mySql += kanma & "A194 = " & Val(様式24HF2WK(81, i))
                    kanma = ","
                    mySql += kanma & "A195 = " & Val(様式24HF2WK(82, i))
                    kanma = ","
                    mySql += kanma & "A196 = " & Val(様式24HF2WK(83, i))
                    kanma = ","
                    mySql += kanma & "A431 = " & Val(様式24HF2WK(132, i))
                    kanma = ","
                    mySql += kanma & "A432 = " & Val(様式24HF2WK(133, i))
                    kanma = ","
                    mySql += kanma & "A433 = " & Val(様式24HF2WK(134, i))
                    kanma = ","
                    mySql += kanma & "A054 = " & Val(様式24HF2WK(24, i))
                    kanma = ","
                    mySql += kanma & "A056 = " & Val(様式24HF2WK(25, i))
                    kanma = ","
                    mySql += kanma & "A441 = " & Val(様式24HF2WK(135, i))
                    kanma = ","
                    mySql += kanma & "A442 = " & Val(様式24HF2WK(136, i))
                    kanma = ","
                    mySql += kanma & "A443 = " & Val(様式24HF2WK(137, i))
                    kanma = ","
                    mySql += kanma & "A114 = " & Val(様式24HF2WK(52, i))
                    kanma = ","
                    mySql += kanma & "A115 = " & Val(様式24HF2WK(53, i))
                    kanma = ","
                    mySql += kanma & "A116 = " & Val(様式24HF2WK(54, i))
                    kanma = ","
                    mySql += kanma & "A124 = " & Val(様式24HF2WK(55, i))
                    kanma = ","
                    mySql += kanma & "A125 = " & Val(様式24HF2WK(56, i))
                    kanma = ","
                    mySql += kanma & "A126 = " & Val(様式24HF2WK(57, i))
                    kanma = ","
                    mySql += kanma & "A304 = " & Val(様式24HF2WK(114, i))
                    kanma = ","
                    mySql += kanma & "A305 = " & Val(様式24HF2WK(115, i))
                    kanma = ","
                    mySql += kanma & "A306 = " & Val(様式24HF2WK(116, i))
                    kanma = ","
                    mySql += kanma & "A204 = " & Val(様式24HF2WK(84, i))
                    kanma = ","
                    mySql += kanma & "A205 = " & Val(様式24HF2WK(85, i))
                    kanma = ","
                    mySql += kanma & "A206 = " & Val(様式24HF2WK(86, i))
                    kanma = ","
                    mySql += kanma & "A214 = " & Val(様式24HF2WK(87, i))
                    kanma = ","
                    mySql += kanma & "A215 = " & Val(様式24HF2WK(88, i))
                    kanma = ","
                    mySql += kanma & "A216 = " & Val(様式24HF2WK(89, i))
                    kanma = ","
                    mySql += kanma & "A314 = " & Val(様式24HF2WK(117, i))
                    kanma = ","
                    mySql += kanma & "A315 = " & Val(様式24HF2WK(118, i))
                    kanma = ","
                    mySql += kanma & "A316 = " & Val(様式24HF2WK(119, i))
                    kanma = ","
                    mySql += kanma & "A451 = " & Val(様式24HF2WK(138, i))
                    kanma = ","
                    mySql += kanma & "A452 = " & Val(様式24HF2WK(139, i))
                    kanma = ","
                    mySql += kanma & "A453 = " & Val(様式24HF2WK(140, i))
                    kanma = ","
                    mySql += kanma & "A134 = " & Val(様式24HF2WK(61, i))
                    kanma = ","
                    mySql += kanma & "A135 = " & Val(様式24HF2WK(62, i))
                    kanma = ","
                    mySql += kanma & "A136 = " & Val(様式24HF2WK(63, i))
                    kanma = ","
                    mySql += kanma & "A144 = " & Val(様式24HF2WK(64, i))
                    kanma = ","
                    mySql += kanma & "A145 = " & Val(様式24HF2WK(65, i))
                    kanma = ","
                    mySql += kanma & "A146 = " & Val(様式24HF2WK(66, i))
                    kanma = ","
                    mySql += kanma & "A224 = " & Val(様式24HF2WK(90, i))
                    kanma = ","
                    mySql += kanma & "A225 = " & Val(様式24HF2WK(91, i))
                    kanma = ","
                    mySql += kanma & "A226 = " & Val(様式24HF2WK(92, i))
                    kanma = ","
                    mySql += kanma & "A234 = " & Val(様式24HF2WK(93, i))
                    kanma = ","
                    mySql += kanma & "A235 = " & Val(様式24HF2WK(94, i))
                    kanma = ","
                    mySql += kanma & "A236 = " & Val(様式24HF2WK(95, i))
                    kanma = ","
                    mySql += kanma & "A461 = " & Val(様式24HF2WK(141, i))
                    kanma = ","
                    mySql += kanma & "A462 = " & Val(様式24HF2WK(142, i))
                    kanma = ","
                    mySql += kanma & "A463 = " & Val(様式24HF2WK(143, i))
                    kanma = ","
                    mySql += kanma & "A154 = " & Val(様式24HF2WK(70, i))
                    kanma = ","
                    mySql += kanma & "A156 = " & Val(様式24HF2WK(71, i))
                    kanma = ","
                    mySql += kanma & "A471 = " & Val(様式24HF2WK(144, i))
                    kanma = ","
                    mySql += kanma & "A472 = " & Val(様式24HF2WK(145, i))
                    kanma = ","
                    mySql += kanma & "A473 = " & Val(様式24HF2WK(146, i))
                    kanma = ","
                    mySql += kanma & "A064 = " & Val(様式24HF2WK(29, i))
                    kanma = ","
                    mySql += kanma & "A065 = " & Val(様式24HF2WK(30, i))
                    kanma = ","
                    mySql += kanma & "A066 = " & Val(様式24HF2WK(31, i))
                    kanma = ","
                    mySql += kanma & "A074 = " & Val(様式24HF2WK(32, i))
                    kanma = ","
                    mySql += kanma & "A075 = " & Val(様式24HF2WK(33, i))
                    kanma = ","
                    mySql += kanma & "A076 = " & Val(様式24HF2WK(34, i))
                    kanma = ","
                    mySql += kanma & "A324 = " & Val(様式24HF2WK(120, i))
                    kanma = ","
                    mySql += kanma & "A325 = " & Val(様式24HF2WK(121, i))
                    kanma = ","
                    mySql += kanma & "A326 = " & Val(様式24HF2WK(122, i))
                    kanma = ","
                    mySql += kanma & "A244 = " & Val(様式24HF2WK(96, i))
                    kanma = ","
                    mySql += kanma & "A245 = " & Val(様式24HF2WK(97, i))
                    kanma = ","
                    mySql += kanma & "A246 = " & Val(様式24HF2WK(98, i))
                    kanma = ","
                    mySql += kanma & "A254 = " & Val(様式24HF2WK(99, i))
                    kanma = ","
                    mySql += kanma & "A255 = " & Val(様式24HF2WK(100, i))
                    kanma = ","
                    mySql += kanma & "A256 = " & Val(様式24HF2WK(101, i))
                    kanma = ","
                    mySql += kanma & "A334 = " & Val(様式24HF2WK(123, i))
                    kanma = ","
                    mySql += kanma & "A335 = " & Val(様式24HF2WK(124, i))
                    kanma = ","
                    mySql += kanma & "A336 = " & Val(様式24HF2WK(125, i))
                    kanma = ","
                    mySql += kanma & "A481 = " & Val(様式24HF2WK(147, i))
                    kanma = ","
                    mySql += kanma & "A482 = " & Val(様式24HF2WK(148, i))
                    kanma = ","
                    mySql += kanma & "A483 = " & Val(様式24HF2WK(149, i))
                    kanma = ","
                    mySql += kanma & "A084 = " & Val(様式24HF2WK(38, i))
                    kanma = ","
                    mySql += kanma & "A085 = " & Val(様式24HF2WK(39, i))
                    kanma = ","
                    mySql += kanma & "A086 = " & Val(様式24HF2WK(40, i))
                    kanma = ","
                    mySql += kanma & "A094 = " & Val(様式24HF2WK(41, i))
                    kanma = ","
                    mySql += kanma & "A095 = " & Val(様式24HF2WK(42, i))
                    kanma = ","
                    mySql += kanma & "A096 = " & Val(様式24HF2WK(43, i))
                    kanma = ","
                    mySql += kanma & "A264 = " & Val(様式24HF2WK(102, i))
                    kanma = ","
                    mySql += kanma & "A265 = " & Val(様式24HF2WK(103, i))
                    kanma = ","
                    mySql += kanma & "A266 = " & Val(様式24HF2WK(104, i))
                    kanma = ","
                    mySql += kanma & "A274 = " & Val(様式24HF2WK(105, i))
                    kanma = ","
                    mySql += kanma & "A275 = " & Val(様式24HF2WK(106, i))
                    kanma = ","
                    mySql += kanma & "A276 = " & Val(様式24HF2WK(107, i))
                    kanma = ","
                    mySql += kanma & "A491 = " & Val(様式24HF2WK(150, i))
                    kanma = ","
                    mySql += kanma & "A492 = " & Val(様式24HF2WK(151, i))
                    kanma = ","
                    mySql += kanma & "A493 = " & Val(様式24HF2WK(152, i))
                    kanma = ","
                    mySql += kanma & "A104 = " & Val(様式24HF2WK(47, i))
                    kanma = ","
                    mySql += kanma & "A106 = " & Val(様式24HF2WK(48, i))
                    kanma = ","
                    mySql += kanma & "A501 = " & Val(様式24HF2WK(153, i))
                    kanma = ","
                    mySql += kanma & "A502 = " & Val(様式24HF2WK(154, i))
                    kanma = ","
                    mySql += kanma & "A503 = " & Val(様式24HF2WK(155, i))
                    kanma = ","
                    ' From A344 onward the rows run without gaps from 156 to 193, three columns
                    ' per group, except for the final pair A444 and A446.
                    mySql += kanma & "A344 = " & Val(様式24HF2WK(156, i))
                    kanma = ","
                    mySql += kanma & "A345 = " & Val(様式24HF2WK(157, i))
                    kanma = ","
                    mySql += kanma & "A346 = " & Val(様式24HF2WK(158, i))
                    kanma = ","
                    mySql += kanma & "A354 = " & Val(様式24HF2WK(159, i))
                    kanma = ","
                    mySql += kanma & "A355 = " & Val(様式24HF2WK(160, i))
                    kanma = ","
                    mySql += kanma & "A356 = " & Val(様式24HF2WK(161, i))
                    kanma = ","
                    mySql += kanma & "A364 = " & Val(様式24HF2WK(162, i))
                    kanma = ","
                    mySql += kanma & "A365 = " & Val(様式24HF2WK(163, i))
                    kanma = ","
                    mySql += kanma & "A366 = " & Val(様式24HF2WK(164, i))
                    kanma = ","
                    mySql += kanma & "A374 = " & Val(様式24HF2WK(165, i))
                    kanma = ","
                    mySql += kanma & "A375 = " & Val(様式24HF2WK(166, i))
                    kanma = ","
                    mySql += kanma & "A376 = " & Val(様式24HF2WK(167, i))
                    kanma = ","
                    mySql += kanma & "A384 = " & Val(様式24HF2WK(168, i))
                    kanma = ","
                    mySql += kanma & "A385 = " & Val(様式24HF2WK(169, i))
                    kanma = ","
                    mySql += kanma & "A386 = " & Val(様式24HF2WK(170, i))
                    kanma = ","
                    mySql += kanma & "A394 = " & Val(様式24HF2WK(171, i))
                    kanma = ","
                    mySql += kanma & "A395 = " & Val(様式24HF2WK(172, i))
                    kanma = ","
                    mySql += kanma & "A396 = " & Val(様式24HF2WK(173, i))
                    kanma = ","
                    mySql += kanma & "A511 = " & Val(様式24HF2WK(174, i))
                    kanma = ","
                    mySql += kanma & "A512 = " & Val(様式24HF2WK(175, i))
                    kanma = ","
                    mySql += kanma & "A513 = " & Val(様式24HF2WK(176, i))
                    kanma = ","
                    mySql += kanma & "A404 = " & Val(様式24HF2WK(177, i))
                    kanma = ","
                    mySql += kanma & "A405 = " & Val(様式24HF2WK(178, i))
                    kanma = ","
                    mySql += kanma & "A406 = " & Val(様式24HF2WK(179, i))
                    kanma = ","
                    mySql += kanma & "A414 = " & Val(様式24HF2WK(180, i))
                    kanma = ","
                    mySql += kanma & "A415 = " & Val(様式24HF2WK(181, i))
                    kanma = ","
                    mySql += kanma & "A416 = " & Val(様式24HF2WK(182, i))
                    kanma = ","
                    mySql += kanma & "A424 = " & Val(様式24HF2WK(183, i))
                    kanma = ","
                    mySql += kanma & "A425 = " & Val(様式24HF2WK(184, i))
                    kanma = ","
                    mySql += kanma & "A426 = " & Val(様式24HF2WK(185, i))
                    kanma = ","
                    mySql += kanma & "A434 = " & Val(様式24HF2WK(186, i))
                    kanma = ","
                    mySql += kanma & "A435 = " & Val(様式24HF2WK(187, i))
                    kanma = ","
                    mySql += kanma & "A436 = " & Val(様式24HF2WK(188, i))
                    kanma = ","
                    mySql += kanma & "A521 = " & Val(様式24HF2WK(189, i))
                    kanma = ","
                    mySql += kanma & "A522 = " & Val(様式24HF2WK(190, i))
                    kanma = ","
                    mySql += kanma & "A523 = " & Val(様式24HF2WK(191, i))
                    kanma = ","
                    mySql += kanma & "A444 = " & Val(様式24HF2WK(192, i))
                    kanma = ","
                    ' Row 193 is the highest index read, so the array's first dimension needs at
                    ' least 194 entries. A shorter array throws IndexOutOfRangeException, which is
                    ' wrapped by the Catch below.
                    mySql += kanma & "A446 = " & Val(様式24HF2WK(193, i))
                    kanma = ","

                    ' The statement targets rows by 年度 and the same two keys the lookup used, so
                    ' every row sharing these three values is updated, and none if no row matches.
                    mySql += " WHERE "
                    ' Single quotes in pﾈﾝﾄﾞ are doubled so the text stays a single SQL string
                    ' literal, whereas the numeric keys need no quoting after Val.
                    mySql += "年度 = '" & pﾈﾝﾄﾞ.Replace("'", "''") & "'"
                    ' 都道府県番号 and 保険者番号 receive the same row 1 and row 2 values that the lookup
                    ' passed as TCD and HCD.
                    mySql += " AND 都道府県番号 = " & Val(様式24HF2WK(1, i))
                    mySql += " AND 保険者番号 = " & Val(様式24HF2WK(2, i))

                    ' Each statement is sent as soon as it is built, one per record. Nothing in
                    ' this function groups them, so when a later record throws, earlier updates
                    ' have already been sent.
                    Dim rc As Integer = DBC.ExecuteSql5(mySql)

                End If
            Next
            基025F2国入 = True
        Catch ex As Exception
            ' Prefixing the function name shows where the failure arose, and passing ex keeps the
            ' original exception and its stack trace as InnerException.
            Throw New Exception("基025F2国入 " & ex.Message, ex)
        End Try
    End Function
End Class
