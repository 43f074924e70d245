' Copies prepared national health insurance premium/tax assessment and collection figures from the
' in-memory work array 様式22HF12WK into existing rows of table 様式22HF12, one UPDATE per array row.
' The array is indexed (field, row): field 0 marks the end of data, fields 1 and 2 are the numeric
' keys, field 3 is a flag, and fixed field ranges supply the amounts. A row is written only when
' the CONTL lookup through ワーク参照2 returns 1 for its year and keys and its flag field equals 1.
' Statements are built as text and sent through DBC.ExecuteSql5, so the array must be filled
' before this runs. Option Strict Off lets array cells be compared with both "" and the number 1.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient

Partial Public Class FPDCLASSck

#Region "その他関数"

    '機能：５（２）（５）①（９）国民健康保険実施状況報告(国民健康保険料／国民健康保険税調定額及び収納額）
    Function 基022F12国入(ByVal pﾈﾝﾄﾞ As String) As Boolean

        ' Row index into the second dimension of 様式22HF12WK.
        Dim i As Integer
        Dim tR As Integer
        ' Holds one complete UPDATE statement, rebuilt from scratch for every qualifying row.
        Dim tSQL As String

        Dim tSEQ As String 　   '項目SEQ

        基022F12国入 = False

        ' Any failure, including a year string that Date.Parse rejects or a field index past the
        ' array's first dimension, is caught below and rethrown with the function name in front.
        Try

            ' With no work array there is nothing to write, so the function returns False; this is
            ' the only path that returns False rather than throwing.
            If 様式22HF12WK Is Nothing Then
                基022F12国入 = False
                Exit Function
            End If

            ' Loops over the second dimension, so GetLength(1) is the row capacity, not the field
            ' count; unused trailing rows are handled by the checks just below.
            tSQL = ""
            '行データループ
            For i = 0 To 様式22HF12WK.GetLength(1) - 1

                tR = 3

                'ワークデータのEOF
                If 様式22HF12WK(0, i) Is Nothing Then
                    ' The first row whose field 0 is Nothing ends the whole loop, so later rows
                    ' are never read even if they hold data.
                    Exit For
                End If

                ' An empty first key (field 1) also ends the loop rather than skipping the row, so
                ' rows must be packed from index 0 with no gaps.
                If 様式22HF12WK(1, i) = "" Then
                    Exit For
                End If

                'KEYエリア
                tSEQ = 様式22HF12WK(0, i)

                '項目開始--------------------------------
                'UPDATE文
                'KEY文　該当データがある場合のみ更新する
                If ワーク参照2("CONTL", "SEL", "NENDO='" & Date.Parse(pﾈﾝﾄﾞ).ToString("yyyyMMdd") & "' AND TCD=" & Val(様式22HF12WK(1, i)) & " AND HCD=" & Val(様式22HF12WK(2, i)), 0) = 1 And 様式22HF12WK(3, i) = 1 Then
                    ' The CONTL check above formats the year as an eight-digit yyyyMMdd date and
                    ' passes the keys through Val, while the WHERE clause below uses the year
                    ' string as given. Because And does not short-circuit, the lookup runs even
                    ' for rows whose field 3 is not 1.
                    Dim tSet As String = ""

                    tSet = ""
                    tSQL = ""
                    ' Every assigned value comes from Val, which reads leading digits and stops at
                    ' the first character it cannot use: Val("1,234") gives 1, Val("") gives 0 and
                    ' Val("12abc") gives 12, so a cell with grouping commas is stored truncated.
                    tSQL = tSQL & "UPDATE 様式22HF12"
                    tSQL = tSQL & "   SET "
                    '更新項目設定
                    tSQL = tSQL & tSet & "H02301 = " & Val(様式22HF12WK(4, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H02302 = " & Val(様式22HF12WK(5, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H02303 = " & Val(様式22HF12WK(6, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H02304 = " & Val(様式22HF12WK(7, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H02305 = " & Val(様式22HF12WK(8, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H02306 = " & Val(様式22HF12WK(9, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H02307 = " & Val(様式22HF12WK(10, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H02308 = " & Val(様式22HF12WK(11, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H02309 = " & Val(様式22HF12WK(12, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H02401 = " & Val(様式22HF12WK(13, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H02402 = " & Val(様式22HF12WK(14, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H02403 = " & Val(様式22HF12WK(15, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H02404 = " & Val(様式22HF12WK(16, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H02405 = " & Val(様式22HF12WK(17, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H02406 = " & Val(様式22HF12WK(18, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H02407 = " & Val(様式22HF12WK(19, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H02408 = " & Val(様式22HF12WK(20, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H02409 = " & Val(様式22HF12WK(21, i))
                    tSet = ","
                    ' Third nine-item group (H025xx) comes from fields 22 to 30; the fourth
                    ' (H026xx) continues directly at 31.
                    tSQL = tSQL & tSet & "H02501 = " & Val(様式22HF12WK(22, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H02502 = " & Val(様式22HF12WK(23, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H02503 = " & Val(様式22HF12WK(24, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H02504 = " & Val(様式22HF12WK(25, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H02505 = " & Val(様式22HF12WK(26, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H02506 = " & Val(様式22HF12WK(27, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H02507 = " & Val(様式22HF12WK(28, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H02508 = " & Val(様式22HF12WK(29, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H02509 = " & Val(様式22HF12WK(30, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H02601 = " & Val(様式22HF12WK(31, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H02602 = " & Val(様式22HF12WK(32, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H02603 = " & Val(様式22HF12WK(33, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H02604 = " & Val(様式22HF12WK(34, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H02605 = " & Val(様式22HF12WK(35, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H02606 = " & Val(様式22HF12WK(36, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H02607 = " & Val(様式22HF12WK(37, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H02608 = " & Val(様式22HF12WK(38, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H02609 = " & Val(様式22HF12WK(39, i))
                    tSet = ","
                    ' Array fields 40 to 75 are not written by this statement. The H053 to H060
                    ' items use seven entries per group starting at field 76, so H0mmnn takes 76 +
                    ' 7 × (mm − 53) + (nn − 1); for example H05401 is 76 + 7 + 0 = 83.
                    tSQL = tSQL & tSet & "H05301 = " & Val(様式22HF12WK(76, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H05302 = " & Val(様式22HF12WK(77, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H05303 = " & Val(様式22HF12WK(78, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H05304 = " & Val(様式22HF12WK(79, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H05305 = " & Val(様式22HF12WK(80, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H05306 = " & Val(様式22HF12WK(81, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H05307 = " & Val(様式22HF12WK(82, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H05401 = " & Val(様式22HF12WK(83, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H05402 = " & Val(様式22HF12WK(84, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H05403 = " & Val(様式22HF12WK(85, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H05404 = " & Val(様式22HF12WK(86, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H05405 = " & Val(様式22HF12WK(87, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H05406 = " & Val(様式22HF12WK(88, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H05407 = " & Val(様式22HF12WK(89, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H05501 = " & Val(様式22HF12WK(90, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H05502 = " & Val(様式22HF12WK(91, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H05503 = " & Val(様式22HF12WK(92, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H05504 = " & Val(様式22HF12WK(93, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H05505 = " & Val(様式22HF12WK(94, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H05506 = " & Val(様式22HF12WK(95, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H05507 = " & Val(様式22HF12WK(96, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H05601 = " & Val(様式22HF12WK(97, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H05602 = " & Val(様式22HF12WK(98, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H05603 = " & Val(様式22HF12WK(99, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H05604 = " & Val(様式22HF12WK(100, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H05605 = " & Val(様式22HF12WK(101, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H05606 = " & Val(様式22HF12WK(102, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H05607 = " & Val(様式22HF12WK(103, i))
                    tSet = ","
                    ' H057xx takes fields 104 to 110, which is 76 + 7 × 4 = 104 for its first
                    ' item, following the same seven-per-group layout.
                    tSQL = tSQL & tSet & "H05701 = " & Val(様式22HF12WK(104, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H05702 = " & Val(様式22HF12WK(105, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H05703 = " & Val(様式22HF12WK(106, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H05704 = " & Val(様式22HF12WK(107, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H05705 = " & Val(様式22HF12WK(108, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H05706 = " & Val(様式22HF12WK(109, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H05707 = " & Val(様式22HF12WK(110, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H05801 = " & Val(様式22HF12WK(111, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H05802 = " & Val(様式22HF12WK(112, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H05803 = " & Val(様式22HF12WK(113, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H05804 = " & Val(様式22HF12WK(114, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H05805 = " & Val(様式22HF12WK(115, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H05806 = " & Val(様式22HF12WK(116, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H05807 = " & Val(様式22HF12WK(117, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H05901 = " & Val(様式22HF12WK(118, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H05902 = " & Val(様式22HF12WK(119, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H05903 = " & Val(様式22HF12WK(120, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H05904 = " & Val(様式22HF12WK(121, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H05905 = " & Val(様式22HF12WK(122, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H05906 = " & Val(様式22HF12WK(123, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H05907 = " & Val(様式22HF12WK(124, i))
                    tSet = ","
                    ' H060xx closes the first seven-item block at field 131; the next block names
                    ' its groups from H063, skipping 061 and 062, while the field numbers continue
                    ' from 132 without a gap.
                    tSQL = tSQL & tSet & "H06001 = " & Val(様式22HF12WK(125, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H06002 = " & Val(様式22HF12WK(126, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H06003 = " & Val(様式22HF12WK(127, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H06004 = " & Val(様式22HF12WK(128, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H06005 = " & Val(様式22HF12WK(129, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H06006 = " & Val(様式22HF12WK(130, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H06007 = " & Val(様式22HF12WK(131, i))
                    tSet = ","
                    ' H063 to H066 items take fields 132 to 159 as four groups of seven, so H0mmnn
                    ' takes 132 + 7 × (mm − 63) + (nn − 1); for example H06501 is 132 + 14 + 0 =
                    ' 146.
                    tSQL = tSQL & tSet & "H06301 = " & Val(様式22HF12WK(132, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H06302 = " & Val(様式22HF12WK(133, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H06303 = " & Val(様式22HF12WK(134, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H06304 = " & Val(様式22HF12WK(135, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H06305 = " & Val(様式22HF12WK(136, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H06306 = " & Val(様式22HF12WK(137, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H06307 = " & Val(様式22HF12WK(138, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H06401 = " & Val(様式22HF12WK(139, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H06402 = " & Val(様式22HF12WK(140, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H06403 = " & Val(様式22HF12WK(141, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H06404 = " & Val(様式22HF12WK(142, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H06405 = " & Val(様式22HF12WK(143, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H06406 = " & Val(様式22HF12WK(144, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H06407 = " & Val(様式22HF12WK(145, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H06501 = " & Val(様式22HF12WK(146, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H06502 = " & Val(様式22HF12WK(147, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H06503 = " & Val(様式22HF12WK(148, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H06504 = " & Val(様式22HF12WK(149, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H06505 = " & Val(様式22HF12WK(150, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H06506 = " & Val(様式22HF12WK(151, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H06507 = " & Val(様式22HF12WK(152, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H06601 = " & Val(様式22HF12WK(153, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H06602 = " & Val(様式22HF12WK(154, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H06603 = " & Val(様式22HF12WK(155, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H06604 = " & Val(様式22HF12WK(156, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H06605 = " & Val(様式22HF12WK(157, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H06606 = " & Val(様式22HF12WK(158, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H06607 = " & Val(様式22HF12WK(159, i))
                    tSet = ","
                    ' Fields 160 to 243 are not written here. The single I-suffixed items per
                    ' group take H023I to H026I from fields 244 to 247, then skip fields 248 to
                    ' 251.
                    tSQL = tSQL & tSet & "H023I = " & Val(様式22HF12WK(244, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H024I = " & Val(様式22HF12WK(245, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H025I = " & Val(様式22HF12WK(246, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H026I = " & Val(様式22HF12WK(247, i))
                    tSet = ","
                    ' H053I to H066I take fields 252 to 263 in group order, twelve groups mapping
                    ' one to one onto twelve consecutive fields, so H060I is field 259 and H063I
                    ' is field 260.
                    tSQL = tSQL & tSet & "H053I = " & Val(様式22HF12WK(252, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H054I = " & Val(様式22HF12WK(253, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H055I = " & Val(様式22HF12WK(254, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H056I = " & Val(様式22HF12WK(255, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H057I = " & Val(様式22HF12WK(256, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H058I = " & Val(様式22HF12WK(257, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H059I = " & Val(様式22HF12WK(258, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H060I = " & Val(様式22HF12WK(259, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H063I = " & Val(様式22HF12WK(260, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H064I = " & Val(様式22HF12WK(261, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H065I = " & Val(様式22HF12WK(262, i))
                    tSet = ","
                    tSQL = tSQL & tSet & "H066I = " & Val(様式22HF12WK(263, i))
                    tSet = ","
                    '更新条件設定(KEY設定)
                    tSQL = tSQL & " WHERE "
                    ' Doubling each single quote keeps the year text inside its SQL string
                    ' literal; for example a'b is written as 'a''b'. The key values below come
                    ' from Val and are therefore always numbers, so they are not quoted.
                    tSQL = tSQL & "年度 = '" & pﾈﾝﾄﾞ.Replace("'", "''") & "'"
                    ' Keys use the same Val conversion as the CONTL lookup, so the lookup that
                    ' qualified the row and the row being updated refer to the same numeric pair;
                    ' a key such as 013 becomes 13 in both.
                    tSQL = tSQL & " AND 都道府県番号 = " & Val(様式22HF12WK(1, i))
                    ' Only rows already present with this year and key pair are changed; no INSERT
                    ' is issued, so a key pair with no existing row leaves the table as it was.
                    tSQL = tSQL & " AND 保険者番号 = " & Val(様式22HF12WK(2, i))
                    'UPDATE実施
                    tR = DBC.ExecuteSql5(tSQL)
                End If

            Next

            基022F12国入 = True

        Catch ex As Exception
            ' The original exception is kept as the inner exception, so the caller sees the
            ' function name in the message and can still reach the underlying database or
            ' conversion error and its stack.
            Throw New Exception("基022F12国入 " + ex.Message, ex)
        End Try

    End Function

#End Region

End Class
