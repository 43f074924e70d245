Imports System.Data.Odbc

Partial Public Class ClsCheck

#Region "Ⅰ.資格関連項目"
    '**************************************************************************
    '＊　機能：項目間の関連をチェックする（基金様式２－２H(平成30年4月分以降)）
    '＊　引数：[i/ Integer]        g選択          0:対象保険者のみ、1:全保険者
    '＊　戻値：False:エラーあり　True:エラーなし
    '＊
    '**************************************************************************
    Public Function 基022CHK1(g選択 As Integer) As Boolean
        ' The reader starts as Nothing so the Finally block can tell whether one was ever opened;
        ' if the query call throws, cnIB is still Nothing and no Dispose is attempted.
        Dim cnIB As OdbcDataReader = Nothing
        Dim strSQL As String = ""

        ' Each column is aliased with a tb1_ prefix, and the loop reads fields only by these alias
        ' names, so a column added or renamed here must be matched in the Item calls.
        strSQL = "SELECT "
        strSQL &= " tb1.年度 As tb1_年度"
        strSQL &= ", tb1.都道府県番号 As tb1_都道府県番号"
        strSQL &= ", tb1.保険者番号 As tb1_保険者番号"
        strSQL &= ", tb1.H041 As tb1_H041"
        strSQL &= ", tb1.H022 As tb1_H022"
        strSQL &= ", tb1.H011 As tb1_H011"
        strSQL &= ", tb1.H012 As tb1_H012"
        strSQL &= ", tb1.H013 As tb1_H013"
        strSQL &= ", tb1.H013A As tb1_H013A"
        strSQL &= ", tb1.H023 As tb1_H023"
        strSQL &= ", tb1.H023A As tb1_H023A"
        strSQL &= ", tb1.H014 As tb1_H014"
        strSQL &= ", tb1.H014A As tb1_H014A"
        strSQL &= ", tb1.H024 As tb1_H024"
        strSQL &= ", tb1.H024A As tb1_H024A"
        strSQL &= ", tb1.H015 As tb1_H015"
        strSQL &= ", tb1.H015A As tb1_H015A"
        strSQL &= ", tb1.H025 As tb1_H025"
        strSQL &= ", tb1.H025A As tb1_H025A"
        strSQL &= ", tb1.H017 As tb1_H017"
        strSQL &= ", tb1.H027 As tb1_H027"
        strSQL &= ", tb1.H018 As tb1_H018"
        strSQL &= ", tb1.H028 As tb1_H028"
        strSQL &= ", tb1.H019 As tb1_H019"
        strSQL &= ", tb1.H029 As tb1_H029"
        strSQL &= ", tb1.H013B As tb1_H013B"
        strSQL &= ", tb1.H023B As tb1_H023B"
        strSQL &= ", tb1.H014B As tb1_H014B"
        strSQL &= ", tb1.H024B As tb1_H024B"
        strSQL &= ", tb1.H015B As tb1_H015B"
        strSQL &= ", tb1.H025B As tb1_H025B"
        ' All values come from the single table 様式22H with no join, so each result row is one
        ' insurer's record for the year.
        strSQL &= " FROM 様式22H As tb1 "
        ' g選択 is inlined on both sides of the OR. With 0 only gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ is read; with 1 every
        ' insurer of the prefecture whose master row has SEL=1 is read. Any other value matches no
        ' rows.
        strSQL &= " where tb1.年度='" & gﾈﾝﾄﾞ & "' AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") OR (" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "

        基022CHK1 = False
        ' The result is set to False before the Try, but the Catch rethrows, so the caller
        ' receives True after a normal finish or an exception; the ○/× marks never change the
        ' return value.
        Try

            ' The reader obtained here is disposed by this method on both the normal path and the
            ' error path.
            cnIB = dbj.ExecuteSql2(strSQL)
            '項目編集
            If cnIB.HasRows Then
                'レコード取得
                While cnIB.Read
                    ' The year column is converted to Date for each row; a value that cannot
                    ' convert raises an exception, which the Catch wraps with the method name.
                    Dim 年度 As Date = cnIB.Item("tb1_年度")

                    'エラー出力
                    OUTCNT = OUTCNT + 1
                    ' The first bound must stay 400, because Preserve cannot change it. Every
                    ' index written below must stay at 400 or less.
                    ReDim Preserve CHERRW(400, OUTCNT)
                    ' OUTCNT is shared by every check shown here, so this record takes the column
                    ' after whatever earlier calls already wrote, and the identifying rows are
                    ' filled before any rule.
                    CHERRW(dc.年度, OUTCNT) = cnIB.Item("tb1_年度")
                    CHERRW(dc.都道府県番号, OUTCNT) = cnIB.Item("tb1_都道府県番号")
                    CHERRW(dc.保険者番号, OUTCNT) = cnIB.Item("tb1_保険者番号")
                    ' Rows 0 to 4 identify the record and the form. Each rule then uses four rows
                    ' 84 apart: code at n, value at n+84, compared value or range at n+168, mark
                    ' at n+252. For example, K021023 uses 27, 111, 195 and 279.
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = 26
                    ' Pattern 26 and this form name are also written by 基022CHK2 and 基022CHK3, so
                    ' records from all three checks carry the same form tags.
                    CHERRW(dc.様式名, OUTCNT) = "様式第２－２号"
                    ' The slot is 4 plus the code's last digits, for example K021023 goes to 27. A
                    ' new rule must keep this offset, or it will overwrite another rule's rows.
                    CHERRW(5, OUTCNT) = "K021001"
                    ' "#,0" groups thousands with no decimals, for example 12345 becomes "12,345".
                    CHERRW(89, OUTCNT) = Val(cnIB.Item("tb1_H041")).ToString("#,0")
                    ' Only H041 values 1, 2 or 3 pass.
                    CHERRW(173, OUTCNT) = "｢1｣･｢2｣･｢3｣"
                    ' The test reads the raw field, not the formatted text in row 89; an H041 of 2
                    ' gives ○, while 4 or 0 gives ×.
                    CHERRW(257, OUTCNT) = If(cnIB.Item("tb1_H041") = 1 Or cnIB.Item("tb1_H041") = 2 Or cnIB.Item("tb1_H041") = 3, "○", "×")

                    ' K021002 sits in slot 6, following the rule of 4 plus the code's last digits.
                    CHERRW(6, OUTCNT) = "K021002"
                    CHERRW(90, OUTCNT) = Val(cnIB.Item("tb1_H022")).ToString("#,0")
                    ' Row 174 only displays the allowed range as text; the bounds actually applied
                    ' are in the test that follows.
                    CHERRW(174, OUTCNT) = "０　～ １００"
                    ' Both ends are inclusive, so 0 and 100 pass.
                    CHERRW(258, OUTCNT) = If(cnIB.Item("tb1_H022") >= 0 And cnIB.Item("tb1_H022") <= 100, "○", "×")

                    ' K021023 compares H011 with H012 directly; slots 7 to 26 are not written by
                    ' this method.
                    CHERRW(27, OUTCNT) = "K021023"
                    CHERRW(111, OUTCNT) = Val(cnIB.Item("tb1_H011")).ToString("#,0")
                    CHERRW(195, OUTCNT) = Val(cnIB.Item("tb1_H012")).ToString("#,0")
                    ' Equal values pass: an H011 of 12 against an H012 of 12 gives ○, and 13
                    ' against 12 gives ×.
                    CHERRW(279, OUTCNT) = If(cnIB.Item("tb1_H011") <= cnIB.Item("tb1_H012"), "○", "×")

                    CHERRW(29, OUTCNT) = "K021025"
                    ' The three parts are added before the comparison. For example, 10+5+2=17
                    ' against an H017 of 20 passes, and against 16 it fails.
                    CHERRW(113, OUTCNT) = Val(cnIB.Item("tb1_H013") + cnIB.Item("tb1_H013A") + cnIB.Item("tb1_H013B")).ToString("#,0")
                    ' The compared total H017 is shown in row 197, beside the three-part sum in
                    ' row 113.
                    CHERRW(197, OUTCNT) = Val(cnIB.Item("tb1_H017")).ToString("#,0")
                    ' The sum is recomputed from the raw fields for the test instead of reusing
                    ' the formatted text, so thousands separators play no part in the comparison.
                    CHERRW(281, OUTCNT) = If((cnIB.Item("tb1_H013") + cnIB.Item("tb1_H013A") + cnIB.Item("tb1_H013B")) <= cnIB.Item("tb1_H017"), "○", "×")

                    ' K021027 repeats the K021025 rule for the H023 group against H027, in slot
                    ' 31.
                    CHERRW(31, OUTCNT) = "K021027"
                    CHERRW(115, OUTCNT) = Val(cnIB.Item("tb1_H023") + cnIB.Item("tb1_H023A") + cnIB.Item("tb1_H023B")).ToString("#,0")
                    CHERRW(199, OUTCNT) = Val(cnIB.Item("tb1_H027")).ToString("#,0")
                    CHERRW(283, OUTCNT) = If((cnIB.Item("tb1_H023") + cnIB.Item("tb1_H023A") + cnIB.Item("tb1_H023B")) <= cnIB.Item("tb1_H027"), "○", "×")

                    ' K021029 applies the same sum rule to H014, H014A and H014B against H018, in
                    ' slot 33.
                    CHERRW(33, OUTCNT) = "K021029"
                    CHERRW(117, OUTCNT) = Val(cnIB.Item("tb1_H014") + cnIB.Item("tb1_H014A") + cnIB.Item("tb1_H014B")).ToString("#,0")
                    CHERRW(201, OUTCNT) = Val(cnIB.Item("tb1_H018")).ToString("#,0")
                    CHERRW(285, OUTCNT) = If((cnIB.Item("tb1_H014") + cnIB.Item("tb1_H014A") + cnIB.Item("tb1_H014B")) <= cnIB.Item("tb1_H018"), "○", "×")

                    ' K021031 checks the H024 group against H028; its rows 35, 119, 203 and 287
                    ' follow the 84-step layout.
                    CHERRW(35, OUTCNT) = "K021031"
                    CHERRW(119, OUTCNT) = Val(cnIB.Item("tb1_H024") + cnIB.Item("tb1_H024A") + cnIB.Item("tb1_H024B")).ToString("#,0")
                    CHERRW(203, OUTCNT) = Val(cnIB.Item("tb1_H028")).ToString("#,0")
                    CHERRW(287, OUTCNT) = If((cnIB.Item("tb1_H024") + cnIB.Item("tb1_H024A") + cnIB.Item("tb1_H024B")) <= cnIB.Item("tb1_H028"), "○", "×")

                    ' K021033 and K021035 below finish the sum rules with the H015 and H025 groups
                    ' against H019 and H029.
                    CHERRW(37, OUTCNT) = "K021033"
                    CHERRW(121, OUTCNT) = Val(cnIB.Item("tb1_H015") + cnIB.Item("tb1_H015A") + cnIB.Item("tb1_H015B")).ToString("#,0")
                    CHERRW(205, OUTCNT) = Val(cnIB.Item("tb1_H019")).ToString("#,0")
                    CHERRW(289, OUTCNT) = If((cnIB.Item("tb1_H015") + cnIB.Item("tb1_H015A") + cnIB.Item("tb1_H015B")) <= cnIB.Item("tb1_H019"), "○", "×")

                    CHERRW(39, OUTCNT) = "K021035"
                    CHERRW(123, OUTCNT) = Val(cnIB.Item("tb1_H025") + cnIB.Item("tb1_H025A") + cnIB.Item("tb1_H025B")).ToString("#,0")
                    CHERRW(207, OUTCNT) = Val(cnIB.Item("tb1_H029")).ToString("#,0")
                    CHERRW(291, OUTCNT) = If((cnIB.Item("tb1_H025") + cnIB.Item("tb1_H025A") + cnIB.Item("tb1_H025B")) <= cnIB.Item("tb1_H029"), "○", "×")

                    ' K021037 in slot 41 is the first of the one-to-one pairs; slot 40 is left
                    ' unwritten here.
                    CHERRW(41, OUTCNT) = "K021037"
                    CHERRW(125, OUTCNT) = Val(cnIB.Item("tb1_H013")).ToString("#,0")
                    CHERRW(209, OUTCNT) = Val(cnIB.Item("tb1_H023")).ToString("#,0")
                    ' From here the rules compare paired fields one to one, and the H0xx value
                    ' must be at least the matching partner.
                    CHERRW(293, OUTCNT) = If(cnIB.Item("tb1_H013") >= cnIB.Item("tb1_H023"), "○", "×")

                    ' K021038 follows in slot 42; slots 43 and 44 are not written by this method,
                    ' so in a new column they keep the array's default value.
                    CHERRW(42, OUTCNT) = "K021038"
                    CHERRW(126, OUTCNT) = Val(cnIB.Item("tb1_H013A")).ToString("#,0")
                    CHERRW(210, OUTCNT) = Val(cnIB.Item("tb1_H023A")).ToString("#,0")
                    CHERRW(294, OUTCNT) = If(cnIB.Item("tb1_H013A") >= cnIB.Item("tb1_H023A"), "○", "×")

                    ' K021041 and K021042 pair H014 with H024 and H014A with H024A under the same
                    ' at-least rule.
                    CHERRW(45, OUTCNT) = "K021041"
                    CHERRW(129, OUTCNT) = Val(cnIB.Item("tb1_H014")).ToString("#,0")
                    CHERRW(213, OUTCNT) = Val(cnIB.Item("tb1_H024")).ToString("#,0")
                    ' Equal counts pass: an H014 of 30 against an H024 of 30 gives ○, and 29
                    ' against 30 gives ×.
                    CHERRW(297, OUTCNT) = If(cnIB.Item("tb1_H014") >= cnIB.Item("tb1_H024"), "○", "×")

                    CHERRW(46, OUTCNT) = "K021042"
                    CHERRW(130, OUTCNT) = Val(cnIB.Item("tb1_H014A")).ToString("#,0")
                    CHERRW(214, OUTCNT) = Val(cnIB.Item("tb1_H024A")).ToString("#,0")
                    CHERRW(298, OUTCNT) = If(cnIB.Item("tb1_H014A") >= cnIB.Item("tb1_H024A"), "○", "×")

                    ' K021045 and K021046 do the same for the H015 and H015A pairs in slots 49 and
                    ' 50.
                    CHERRW(49, OUTCNT) = "K021045"
                    CHERRW(133, OUTCNT) = Val(cnIB.Item("tb1_H015")).ToString("#,0")
                    CHERRW(217, OUTCNT) = Val(cnIB.Item("tb1_H025")).ToString("#,0")
                    CHERRW(301, OUTCNT) = If(cnIB.Item("tb1_H015") >= cnIB.Item("tb1_H025"), "○", "×")

                    CHERRW(50, OUTCNT) = "K021046"
                    CHERRW(134, OUTCNT) = Val(cnIB.Item("tb1_H015A")).ToString("#,0")
                    CHERRW(218, OUTCNT) = Val(cnIB.Item("tb1_H025A")).ToString("#,0")
                    CHERRW(302, OUTCNT) = If(cnIB.Item("tb1_H015A") >= cnIB.Item("tb1_H025A"), "○", "×")

                    ' K021049 is the last rule here; its mark lands in row 305, the highest index
                    ' this method writes, inside the 400 bound.
                    CHERRW(53, OUTCNT) = "K021049"
                    CHERRW(137, OUTCNT) = Val(cnIB.Item("tb1_H017")).ToString("#,0")
                    CHERRW(221, OUTCNT) = Val(cnIB.Item("tb1_H027")).ToString("#,0")
                    CHERRW(305, OUTCNT) = If(cnIB.Item("tb1_H017") >= cnIB.Item("tb1_H027"), "○", "×")

                End While
            End If
            ' The reader is cleared after disposal, so Finally disposes it only when an exception
            ' skipped this line.
            cnIB.Dispose()
            cnIB = Nothing
        Catch ex As Exception
            ' The method name is prefixed and the original exception is kept as the inner one, so
            ' the caller can tell which check failed.
            Throw New Exception("基022CHK1 " & ex.Message, ex)
        Finally
            ' Finally also runs after a normal finish, when cnIB is already Nothing, and after the
            ' Catch rethrows, when it may still hold the open reader.
            If Not (cnIB Is Nothing) Then
                cnIB.Dispose()
            End If
        End Try
        基022CHK1 = True
    End Function
    '**************************************************************************
    '＊　機能：項目間の関連をチェックする（基金様式２－２H(平成30年4月分以降)）
    '＊　引数：[i/ Integer]        g選択          0:対象保険者のみ、1:全保険者
    '＊　戻値：False:エラーあり　True:エラーなし
    '＊
    '**************************************************************************
    Public Function 基022CHK2(g選択 As Integer) As Boolean
        ' 基022CHK2 follows the same query, append and mark sequence as 基022CHK1 over the same
        ' table, with the later rule codes starting at K021051.
        Dim cnIB As OdbcDataReader = Nothing
        Dim strSQL As String = ""

        ' The select list uses the same tb1_ alias scheme; the loop reads only these aliased
        ' names.
        strSQL = "SELECT "
        strSQL &= " tb1.年度 As tb1_年度"
        strSQL &= ", tb1.都道府県番号 As tb1_都道府県番号"
        strSQL &= ", tb1.保険者番号 As tb1_保険者番号"
        strSQL &= ", tb1.H018 As tb1_H018"
        strSQL &= ", tb1.H028 As tb1_H028"
        strSQL &= ", tb1.H019 As tb1_H019"
        strSQL &= ", tb1.H029 As tb1_H029"
        strSQL &= ", tb1.H056 As tb1_H056"
        strSQL &= ", tb1.H057 As tb1_H057"
        strSQL &= ", tb1.H058 As tb1_H058"
        strSQL &= ", tb1.H059 As tb1_H059"
        strSQL &= ", tb1.H060 As tb1_H060"
        strSQL &= ", tb1.H091 As tb1_H091"
        strSQL &= ", tb1.A111 As tb1_A111"
        strSQL &= ", tb1.H092 As tb1_H092"
        strSQL &= ", tb1.H092A As tb1_H092A"
        strSQL &= ", tb1.A112 As tb1_A112"
        strSQL &= ", tb1.A112A As tb1_A112A"
        strSQL &= ", tb1.H094 As tb1_H094"
        strSQL &= ", tb1.A114 As tb1_A114"
        strSQL &= ", tb1.H095 As tb1_H095"
        strSQL &= ", tb1.H095A As tb1_H095A"
        strSQL &= ", tb1.A115 As tb1_A115"
        strSQL &= ", tb1.A115A As tb1_A115A"
        strSQL &= ", tb1.H097 As tb1_H097"
        strSQL &= ", tb1.A117 As tb1_A117"
        strSQL &= ", tb1.H098 As tb1_H098"
        strSQL &= ", tb1.H098A As tb1_H098A"
        strSQL &= ", tb1.A118 As tb1_A118"
        strSQL &= ", tb1.A118A As tb1_A118A"
        strSQL &= ", tb1.H013B As tb1_H013B"
        strSQL &= ", tb1.H023B As tb1_H023B"
        strSQL &= ", tb1.H014B As tb1_H014B"
        strSQL &= ", tb1.H024B As tb1_H024B"
        strSQL &= ", tb1.H015B As tb1_H015B"
        strSQL &= " FROM 様式22H As tb1 "
        ' Same row selection as 基022CHK1. Keep both filters alike so the two checks cover the same
        ' insurers.
        strSQL &= " where tb1.年度='" & gﾈﾝﾄﾞ & "' AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") OR (" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "

        基022CHK2 = False
        Try

            ' As in 基022CHK1, the reader is disposed on either path and any failure is rethrown
            ' with this method's name.
            cnIB = dbj.ExecuteSql2(strSQL)
            '項目編集
            If cnIB.HasRows Then
                'レコード取得
                While cnIB.Read
                    ' The same per-row Date conversion as in 基022CHK1 applies; a year that cannot
                    ' convert ends the check through the Catch.
                    Dim 年度 As Date = cnIB.Item("tb1_年度")

                    'エラー出力
                    OUTCNT = OUTCNT + 1
                    ' Each record again gets its own new column. The rows reused here, such as 35,
                    ' 41 and 46, do not overwrite the results of 基022CHK1.
                    ReDim Preserve CHERRW(400, OUTCNT)
                    ' When both checks run in turn, these records land in columns after
                    ' 基022CHK1's, since both advance the shared OUTCNT.
                    CHERRW(dc.年度, OUTCNT) = cnIB.Item("tb1_年度")
                    CHERRW(dc.都道府県番号, OUTCNT) = cnIB.Item("tb1_都道府県番号")
                    CHERRW(dc.保険者番号, OUTCNT) = cnIB.Item("tb1_保険者番号")
                    ' Pattern 26 and the form name match 基022CHK1, so both checks' records are
                    ' tagged as the same form.
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = 26
                    CHERRW(dc.様式名, OUTCNT) = "様式第２－２号"
                    ' Here the slot is the code's last digits minus 46, for example K021051 goes
                    ' to 5 and K021078 goes to 32.
                    CHERRW(5, OUTCNT) = "K021051"
                    ' Rows 89 and 173 hold H018 and H028 as formatted text only; the test below
                    ' uses the raw fields.
                    CHERRW(89, OUTCNT) = Val(cnIB.Item("tb1_H018")).ToString("#,0")
                    CHERRW(173, OUTCNT) = Val(cnIB.Item("tb1_H028")).ToString("#,0")
                    ' The first field must be at least the second. The same rule holds for every
                    ' pair below.
                    CHERRW(257, OUTCNT) = If(cnIB.Item("tb1_H018") >= cnIB.Item("tb1_H028"), "○", "×")

                    ' K021053 goes to slot 7, that is 53 minus 46.
                    CHERRW(7, OUTCNT) = "K021053"
                    CHERRW(91, OUTCNT) = Val(cnIB.Item("tb1_H019")).ToString("#,0")
                    CHERRW(175, OUTCNT) = Val(cnIB.Item("tb1_H029")).ToString("#,0")
                    ' An H019 of 50 against an H029 of 49 gives ○; 48 against 49 gives ×.
                    CHERRW(259, OUTCNT) = If(cnIB.Item("tb1_H019") >= cnIB.Item("tb1_H029"), "○", "×")

                    ' K021078 jumps to slot 32; slots 8 to 31 are not written by this method.
                    CHERRW(32, OUTCNT) = "K021078"
                    CHERRW(116, OUTCNT) = Val(cnIB.Item("tb1_H091")).ToString("#,0")
                    CHERRW(200, OUTCNT) = Val(cnIB.Item("tb1_A111")).ToString("#,0")
                    CHERRW(284, OUTCNT) = If(cnIB.Item("tb1_H091") >= cnIB.Item("tb1_A111"), "○", "×")

                    ' K021080 in slot 34 compares H092 with A112, the first of the H and A pairs.
                    CHERRW(34, OUTCNT) = "K021080"
                    CHERRW(118, OUTCNT) = Val(cnIB.Item("tb1_H092")).ToString("#,0")
                    CHERRW(202, OUTCNT) = Val(cnIB.Item("tb1_A112")).ToString("#,0")
                    CHERRW(286, OUTCNT) = If(cnIB.Item("tb1_H092") >= cnIB.Item("tb1_A112"), "○", "×")

                    ' K021081 in slot 35 compares the A-suffixed variants, H092A with A112A.
                    CHERRW(35, OUTCNT) = "K021081"
                    CHERRW(119, OUTCNT) = Val(cnIB.Item("tb1_H092A")).ToString("#,0")
                    CHERRW(203, OUTCNT) = Val(cnIB.Item("tb1_A112A")).ToString("#,0")
                    CHERRW(287, OUTCNT) = If(cnIB.Item("tb1_H092A") >= cnIB.Item("tb1_A112A"), "○", "×")

                    ' K021084 in slot 38 pairs H094 with A114.
                    CHERRW(38, OUTCNT) = "K021084"
                    CHERRW(122, OUTCNT) = Val(cnIB.Item("tb1_H094")).ToString("#,0")
                    CHERRW(206, OUTCNT) = Val(cnIB.Item("tb1_A114")).ToString("#,0")
                    CHERRW(290, OUTCNT) = If(cnIB.Item("tb1_H094") >= cnIB.Item("tb1_A114"), "○", "×")

                    ' K021086 and K021087 in slots 40 and 41 pair H095 with A115 and H095A with
                    ' A115A.
                    CHERRW(40, OUTCNT) = "K021086"
                    CHERRW(124, OUTCNT) = Val(cnIB.Item("tb1_H095")).ToString("#,0")
                    CHERRW(208, OUTCNT) = Val(cnIB.Item("tb1_A115")).ToString("#,0")
                    CHERRW(292, OUTCNT) = If(cnIB.Item("tb1_H095") >= cnIB.Item("tb1_A115"), "○", "×")

                    CHERRW(41, OUTCNT) = "K021087"
                    CHERRW(125, OUTCNT) = Val(cnIB.Item("tb1_H095A")).ToString("#,0")
                    CHERRW(209, OUTCNT) = Val(cnIB.Item("tb1_A115A")).ToString("#,0")
                    CHERRW(293, OUTCNT) = If(cnIB.Item("tb1_H095A") >= cnIB.Item("tb1_A115A"), "○", "×")

                    ' K021090 in slot 44 pairs H097 with A117.
                    CHERRW(44, OUTCNT) = "K021090"
                    CHERRW(128, OUTCNT) = Val(cnIB.Item("tb1_H097")).ToString("#,0")
                    CHERRW(212, OUTCNT) = Val(cnIB.Item("tb1_A117")).ToString("#,0")
                    ' A value of 150 against 150 gives ○, and 149 against 150 gives ×.
                    CHERRW(296, OUTCNT) = If(cnIB.Item("tb1_H097") >= cnIB.Item("tb1_A117"), "○", "×")

                    ' K021092 and K021093 in slots 46 and 47 pair H098 and H098A with A118 and
                    ' A118A.
                    CHERRW(46, OUTCNT) = "K021092"
                    CHERRW(130, OUTCNT) = Val(cnIB.Item("tb1_H098")).ToString("#,0")
                    CHERRW(214, OUTCNT) = Val(cnIB.Item("tb1_A118")).ToString("#,0")
                    CHERRW(298, OUTCNT) = If(cnIB.Item("tb1_H098") >= cnIB.Item("tb1_A118"), "○", "×")

                    CHERRW(47, OUTCNT) = "K021093"
                    CHERRW(131, OUTCNT) = Val(cnIB.Item("tb1_H098A")).ToString("#,0")
                    CHERRW(215, OUTCNT) = Val(cnIB.Item("tb1_A118A")).ToString("#,0")
                    ' This is the last mark; row 299 is the highest index this method writes.
                    CHERRW(299, OUTCNT) = If(cnIB.Item("tb1_H098A") >= cnIB.Item("tb1_A118A"), "○", "×")

                End While
            End If
            ' The reader is cleared after disposal so Finally does not dispose it a second time.
            cnIB.Dispose()
            cnIB = Nothing
        Catch ex As Exception
            ' The error is wrapped the same way as in 基022CHK1, with this method's own name as the
            ' prefix.
            Throw New Exception("基022CHK2 " & ex.Message, ex)
        Finally
            ' On success cnIB was cleared above, so this disposes only a reader left open by an
            ' exception.
            If Not (cnIB Is Nothing) Then
                cnIB.Dispose()
            End If
        End Try
        基022CHK2 = True
    End Function
#End Region
End Class
