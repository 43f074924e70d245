Option Explicit On
Imports System.Data.Odbc

Partial Public Class ClsCheck

    ''' <summary>
    ''' Late-bound handle whose ExecuteSql2 both functions call. It must be assigned before either
    ''' function runs, and its result is stored in an OdbcDataReader variable, so that call has to
    ''' return one.
    ''' </summary>
    Public dbj As Object

    '基021CHK1　年度内一致		　
    Public Function 基021CHK1(ByVal g選択 As Integer) As Boolean

        ' Reader for the query result. It starts as Nothing so the Finally block can tell whether
        ' a reader still needs disposing.
        Dim tp As OdbcDataReader = Nothing
        Dim SQLSTR As String = ""

        ' Builds one SELECT over 様式2H that returns the key columns plus every column compared
        ' below. The tb1_ aliases are the names the loop reads values by.
        SQLSTR = "SELECT "
        SQLSTR &= " tb1.年度 As tb1_年度"
        SQLSTR &= ", tb1.都道府県番号 As tb1_都道府県番号"
        SQLSTR &= ", tb1.保険者番号 As tb1_保険者番号"
        SQLSTR &= ", tb1.H041 As tb1_H041"
        SQLSTR &= ", tb1.H022 As tb1_H022"
        SQLSTR &= ", tb1.H011 As tb1_H011"
        SQLSTR &= ", tb1.H012 As tb1_H012"
        SQLSTR &= ", tb1.H013 As tb1_H013"
        SQLSTR &= ", tb1.H013A As tb1_H013A"
        SQLSTR &= ", tb1.H023 As tb1_H023"
        SQLSTR &= ", tb1.H023A As tb1_H023A"
        SQLSTR &= ", tb1.H014 As tb1_H014"
        SQLSTR &= ", tb1.H014A As tb1_H014A"
        SQLSTR &= ", tb1.H024 As tb1_H024"
        SQLSTR &= ", tb1.H024A As tb1_H024A"
        SQLSTR &= ", tb1.H015 As tb1_H015"
        SQLSTR &= ", tb1.H015A As tb1_H015A"
        SQLSTR &= ", tb1.H025 As tb1_H025"
        SQLSTR &= ", tb1.H025A As tb1_H025A"
        SQLSTR &= ", tb1.H017 As tb1_H017"
        SQLSTR &= ", tb1.H027 As tb1_H027"
        SQLSTR &= ", tb1.H018 As tb1_H018"
        SQLSTR &= ", tb1.H028 As tb1_H028"
        SQLSTR &= ", tb1.H019 As tb1_H019"
        SQLSTR &= ", tb1.H029 As tb1_H029"
        SQLSTR &= ", tb1.H013B As tb1_H013B"
        SQLSTR &= ", tb1.H023B As tb1_H023B"
        SQLSTR &= ", tb1.H014B As tb1_H014B"
        SQLSTR &= ", tb1.H024B As tb1_H024B"
        SQLSTR &= ", tb1.H015B As tb1_H015B"
        SQLSTR &= ", tb1.H025B As tb1_H025B"
        SQLSTR &= " FROM 様式2H As tb1 "
        ' The year is embedded as a quoted string literal, while the prefecture number is embedded
        ' unquoted, so its text must be numeric for the statement to parse.
        SQLSTR &= " where tb1.年度='" & gﾈﾝﾄﾞ & "'"
        SQLSTR &= " AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString
        ' g選択 is written into the SQL as a literal, so it picks the branch. 0 keeps only the
        ' insurer equal to gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, 1 keeps every insurer flagged SEL=1, and any other value
        ' matches no row. For example, g選択=0 yields "((0=0 AND tb1.保険者番号=…) OR (0=1 AND …))",
        ' where only the first term can be true.
        SQLSTR &= " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ")"
        ' The scalar subquery runs per row. An insurer with no 保険者マスタ row yields NULL, which never
        ' equals 1, so that insurer is excluded in mode 1.
        SQLSTR &= " OR (" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "
        基021CHK1 = False
        Try
            tp = dbj.ExecuteSql2(SQLSTR)
            ' With no matching rows nothing is appended and OUTCNT stays unchanged, yet the
            ' function still returns True.
            If tp.HasRows Then
                Do While tp.Read
                    Dim wkHIH_NUM As Date = tp("tb1_年度")
                    ' Every record read gets its own new row, whether its checks pass or fail.
                    ' OUTCNT is therefore both the running total and the index of the row being
                    ' filled, and rows from earlier calls are kept.
                    OUTCNT += 1
                    ' ReDim Preserve may change only the last dimension, so the first bound must
                    ' stay 400 everywhere CHERRW is resized. Growing by one keeps existing rows
                    ' and leaves the new row's unwritten cells at the element type's default.
                    ReDim Preserve CHERRW(400, OUTCNT)
                    CHERRW(dc.年度, OUTCNT) = tp("tb1_年度") '0:年度
                    CHERRW(dc.都道府県番号, OUTCNT) = tp("tb1_都道府県番号") '1:都道府県番号
                    CHERRW(dc.保険者番号, OUTCNT) = tp("tb1_保険者番号") '2:保険者番号
                    ' Columns 0–4 identify the record and the form. Every row written here carries
                    ' pattern number 25 and the same form name.
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = 25 '3:注目帳票名
                    CHERRW(dc.様式名, OUTCNT) = "様式第２－１号" '4:注目帳票
                    ' From here each check fills four cells spaced 84 apart: error code at n,
                    ' first value at n+84, second value at n+168 and the ○/× result at n+252. For
                    ' K021001 that is 5 → 89 → 173 → 257.
                    CHERRW(5, OUTCNT) = "K021001" '5:エラーコード
                    ' Val followed by ToString("#,0") renders the number with thousands separators
                    ' and no decimals, e.g. 12345 → "12,345".
                    CHERRW(89, OUTCNT) = Val(tp("tb1_H041")).ToString("#,0") '89:エラー値１
                    CHERRW(173, OUTCNT) = "｢1｣･｢2｣･｢3｣" '173:エラー値２
                    ' Passes only when H041 is exactly 1, 2 or 3. Any other value, including 0,
                    ' gives "×".
                    CHERRW(257, OUTCNT) = If(tp("tb1_H041") = 1 Or tp("tb1_H041") = 2 Or tp("tb1_H041") = 3, "○", "×") '257:チェック
                    CHERRW(6, OUTCNT) = "K021002" '6:エラーコード
                    CHERRW(90, OUTCNT) = Val(tp("tb1_H022")).ToString("#,0") '90:エラー値１
                    CHERRW(174, OUTCNT) = "０　～ １００" '174:エラー値２
                    ' The range is inclusive: 0 and 100 pass, while -1 and 101 fail.
                    CHERRW(258, OUTCNT) = If(tp("tb1_H022") >= 0 And tp("tb1_H022") <= 100, "○", "×") '258:チェック
                    CHERRW(27, OUTCNT) = "K021023" '27:エラーコード
                    CHERRW(111, OUTCNT) = Val(tp("tb1_H011")).ToString("#,0") '111:エラー値１
                    CHERRW(195, OUTCNT) = Val(tp("tb1_H012")).ToString("#,0") '195:エラー値２
                    ' Passes when H011 does not exceed H012; e.g. H011=5 and H012=3 gives "×".
                    CHERRW(279, OUTCNT) = If(tp("tb1_H011") <= tp("tb1_H012"), "○", "×") '279:チェック
                    CHERRW(29, OUTCNT) = "K021025" '29:エラーコード
                    ' The first value is the sum of the plain, A and B columns, checked against
                    ' H017. For example, H013=2, H013A=1, H013B=0 against H017=3 gives 3<=3, so
                    ' "○".
                    CHERRW(113, OUTCNT) = Val(tp("tb1_H013") + tp("tb1_H013A") + tp("tb1_H013B")).ToString("#,0") '113:エラー値１
                    CHERRW(197, OUTCNT) = Val(tp("tb1_H017")).ToString("#,0") '197:エラー値２
                    CHERRW(281, OUTCNT) = If((tp("tb1_H013") + tp("tb1_H013A") + tp("tb1_H013B")) <= tp("tb1_H017"), "○", "×") '281:チェック
                    ' K021027 through K021035 repeat the sum check on the next groups: H023*
                    ' against H027, H014* against H018, H024* against H028, H015* against H019 and
                    ' H025* against H029.
                    CHERRW(31, OUTCNT) = "K021027" '31:エラーコード
                    CHERRW(115, OUTCNT) = Val(tp("tb1_H023") + tp("tb1_H023A") + tp("tb1_H023B")).ToString("#,0") '115:エラー値１
                    CHERRW(199, OUTCNT) = Val(tp("tb1_H027")).ToString("#,0") '199:エラー値２
                    CHERRW(283, OUTCNT) = If((tp("tb1_H023") + tp("tb1_H023A") + tp("tb1_H023B")) <= tp("tb1_H027"), "○", "×") '283:チェック
                    CHERRW(33, OUTCNT) = "K021029" '33:エラーコード
                    CHERRW(117, OUTCNT) = Val(tp("tb1_H014") + tp("tb1_H014A") + tp("tb1_H014B")).ToString("#,0") '117:エラー値１
                    CHERRW(201, OUTCNT) = Val(tp("tb1_H018")).ToString("#,0") '201:エラー値２
                    CHERRW(285, OUTCNT) = If((tp("tb1_H014") + tp("tb1_H014A") + tp("tb1_H014B")) <= tp("tb1_H018"), "○", "×") '285:チェック
                    CHERRW(35, OUTCNT) = "K021031" '35:エラーコード
                    CHERRW(119, OUTCNT) = Val(tp("tb1_H024") + tp("tb1_H024A") + tp("tb1_H024B")).ToString("#,0") '119:エラー値１
                    CHERRW(203, OUTCNT) = Val(tp("tb1_H028")).ToString("#,0") '203:エラー値２
                    CHERRW(287, OUTCNT) = If((tp("tb1_H024") + tp("tb1_H024A") + tp("tb1_H024B")) <= tp("tb1_H028"), "○", "×") '287:チェック
                    CHERRW(37, OUTCNT) = "K021033" '37:エラーコード
                    CHERRW(121, OUTCNT) = Val(tp("tb1_H015") + tp("tb1_H015A") + tp("tb1_H015B")).ToString("#,0") '121:エラー値１
                    CHERRW(205, OUTCNT) = Val(tp("tb1_H019")).ToString("#,0") '205:エラー値２
                    CHERRW(289, OUTCNT) = If((tp("tb1_H015") + tp("tb1_H015A") + tp("tb1_H015B")) <= tp("tb1_H019"), "○", "×") '289:チェック
                    CHERRW(39, OUTCNT) = "K021035" '39:エラーコード
                    CHERRW(123, OUTCNT) = Val(tp("tb1_H025") + tp("tb1_H025A") + tp("tb1_H025B")).ToString("#,0") '123:エラー値１
                    CHERRW(207, OUTCNT) = Val(tp("tb1_H029")).ToString("#,0") '207:エラー値２
                    CHERRW(291, OUTCNT) = If((tp("tb1_H025") + tp("tb1_H025A") + tp("tb1_H025B")) <= tp("tb1_H029"), "○", "×") '291:チェック
                    CHERRW(41, OUTCNT) = "K021037" '41:エラーコード
                    CHERRW(125, OUTCNT) = Val(tp("tb1_H013")).ToString("#,0") '125:エラー値１
                    CHERRW(209, OUTCNT) = Val(tp("tb1_H023")).ToString("#,0") '209:エラー値２
                    ' From K021037 on, each H01 column must be at least the H02 column with the
                    ' same suffix. Equality passes, e.g. 4 and 4 gives "○".
                    CHERRW(293, OUTCNT) = If(tp("tb1_H013") >= tp("tb1_H023"), "○", "×") '293:チェック
                    CHERRW(42, OUTCNT) = "K021038" '42:エラーコード
                    CHERRW(126, OUTCNT) = Val(tp("tb1_H013A")).ToString("#,0") '126:エラー値１
                    CHERRW(210, OUTCNT) = Val(tp("tb1_H023A")).ToString("#,0") '210:エラー値２
                    CHERRW(294, OUTCNT) = If(tp("tb1_H013A") >= tp("tb1_H023A"), "○", "×") '294:チェック
                    CHERRW(45, OUTCNT) = "K021041" '45:エラーコード
                    CHERRW(129, OUTCNT) = Val(tp("tb1_H014")).ToString("#,0") '129:エラー値１
                    CHERRW(213, OUTCNT) = Val(tp("tb1_H024")).ToString("#,0") '213:エラー値２
                    CHERRW(297, OUTCNT) = If(tp("tb1_H014") >= tp("tb1_H024"), "○", "×") '297:チェック
                    CHERRW(46, OUTCNT) = "K021042" '46:エラーコード
                    CHERRW(130, OUTCNT) = Val(tp("tb1_H014A")).ToString("#,0") '130:エラー値１
                    CHERRW(214, OUTCNT) = Val(tp("tb1_H024A")).ToString("#,0") '214:エラー値２
                    CHERRW(298, OUTCNT) = If(tp("tb1_H014A") >= tp("tb1_H024A"), "○", "×") '298:チェック
                    CHERRW(49, OUTCNT) = "K021045" '49:エラーコード
                    CHERRW(133, OUTCNT) = Val(tp("tb1_H015")).ToString("#,0") '133:エラー値１
                    CHERRW(217, OUTCNT) = Val(tp("tb1_H025")).ToString("#,0") '217:エラー値２
                    CHERRW(301, OUTCNT) = If(tp("tb1_H015") >= tp("tb1_H025"), "○", "×") '301:チェック
                    CHERRW(50, OUTCNT) = "K021046" '50:エラーコード
                    CHERRW(134, OUTCNT) = Val(tp("tb1_H015A")).ToString("#,0") '134:エラー値１
                    CHERRW(218, OUTCNT) = Val(tp("tb1_H025A")).ToString("#,0") '218:エラー値２
                    CHERRW(302, OUTCNT) = If(tp("tb1_H015A") >= tp("tb1_H025A"), "○", "×") '302:チェック
                    CHERRW(53, OUTCNT) = "K021049" '53:エラーコード
                    CHERRW(137, OUTCNT) = Val(tp("tb1_H017")).ToString("#,0") '137:エラー値１
                    CHERRW(221, OUTCNT) = Val(tp("tb1_H027")).ToString("#,0") '221:エラー値２
                    ' The last check compares the sum targets themselves: H017 must be at least
                    ' H027.
                    CHERRW(305, OUTCNT) = If(tp("tb1_H017") >= tp("tb1_H027"), "○", "×") '305:チェック
                Loop
            End If
            ' Disposing here and setting tp to Nothing stops the Finally block from disposing the
            ' reader a second time on the success path.
            tp.Dispose()
            tp = Nothing
        Catch ex As Exception

            ' Wraps the error with the method name as a prefix and keeps the original as
            ' InnerException, so the caller can see which check failed.
            Throw New Exception("基021CHK1 " & ex.Message, ex)
        Finally
            ' A live reader reaches this point only when an exception interrupted the Try, so it
            ' is closed before the wrapped error propagates.
            If tp IsNot Nothing Then tp.Dispose()
        End Try

        基021CHK1 = True
    End Function

    '基021CHK2　年度内一致		　
    Public Function 基021CHK2(ByVal g選択 As Integer) As Boolean

        Dim tp As OdbcDataReader = Nothing
        Dim SQLSTR As String = ""

        ' Selects the H/A column pairs compared below from the same 様式2H rows that 基021CHK1
        ' examines.
        SQLSTR = "SELECT "
        SQLSTR &= " tb1.年度 As tb1_年度"
        SQLSTR &= ", tb1.都道府県番号 As tb1_都道府県番号"
        SQLSTR &= ", tb1.保険者番号 As tb1_保険者番号"
        SQLSTR &= ", tb1.H018 As tb1_H018"
        SQLSTR &= ", tb1.H028 As tb1_H028"
        SQLSTR &= ", tb1.H019 As tb1_H019"
        SQLSTR &= ", tb1.H029 As tb1_H029"
        SQLSTR &= ", tb1.H056 As tb1_H056"
        SQLSTR &= ", tb1.H057 As tb1_H057"
        SQLSTR &= ", tb1.H058 As tb1_H058"
        SQLSTR &= ", tb1.H059 As tb1_H059"
        SQLSTR &= ", tb1.H060 As tb1_H060"
        SQLSTR &= ", tb1.H091 As tb1_H091"
        SQLSTR &= ", tb1.A111 As tb1_A111"
        SQLSTR &= ", tb1.H092 As tb1_H092"
        SQLSTR &= ", tb1.H092A As tb1_H092A"
        SQLSTR &= ", tb1.A112 As tb1_A112"
        SQLSTR &= ", tb1.A112A As tb1_A112A"
        SQLSTR &= ", tb1.H094 As tb1_H094"
        SQLSTR &= ", tb1.A114 As tb1_A114"
        SQLSTR &= ", tb1.H095 As tb1_H095"
        SQLSTR &= ", tb1.H095A As tb1_H095A"
        SQLSTR &= ", tb1.A115 As tb1_A115"
        SQLSTR &= ", tb1.A115A As tb1_A115A"
        SQLSTR &= ", tb1.H097 As tb1_H097"
        SQLSTR &= ", tb1.A117 As tb1_A117"
        SQLSTR &= ", tb1.H098 As tb1_H098"
        SQLSTR &= ", tb1.H098A As tb1_H098A"
        SQLSTR &= ", tb1.A118 As tb1_A118"
        SQLSTR &= ", tb1.A118A As tb1_A118A"
        SQLSTR &= ", tb1.H013B As tb1_H013B"
        SQLSTR &= ", tb1.H023B As tb1_H023B"
        SQLSTR &= ", tb1.H014B As tb1_H014B"
        SQLSTR &= ", tb1.H024B As tb1_H024B"
        SQLSTR &= ", tb1.H015B As tb1_H015B"
        SQLSTR &= " FROM 様式2H As tb1 "
        ' Same WHERE clause as 基021CHK1, so for the same globals and g選択 both functions visit the
        ' same records.
        SQLSTR &= " where tb1.年度='" & gﾈﾝﾄﾞ & "'"
        SQLSTR &= " AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString
        SQLSTR &= " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ")"
        SQLSTR &= " OR (" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "
        基021CHK2 = False
        Try
            tp = dbj.ExecuteSql2(SQLSTR)
            If tp.HasRows Then
                Do While tp.Read
                    Dim wkHIH_NUM As Date = tp("tb1_年度")
                    ' Rows are appended after any written by 基021CHK1, so a record checked by both
                    ' yields two separate rows. Column indexes reused here (35, 41, 46 and others)
                    ' land in the new row and overwrite nothing.
                    OUTCNT += 1
                    ' The first bound must match the 400 used in 基021CHK1, or Preserve cannot
                    ' resize the shared array.
                    ReDim Preserve CHERRW(400, OUTCNT)
                    CHERRW(dc.年度, OUTCNT) = tp("tb1_年度") '0:年度
                    CHERRW(dc.都道府県番号, OUTCNT) = tp("tb1_都道府県番号") '1:都道府県番号
                    CHERRW(dc.保険者番号, OUTCNT) = tp("tb1_保険者番号") '2:保険者番号
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = 25 '3:注目帳票名
                    CHERRW(dc.様式名, OUTCNT) = "様式第２－１号" '4:注目帳票
                    ' Same 84-column spacing as in 基021CHK1: code at 5, values at 89 and 173,
                    ' result at 257, here testing H018 ≥ H028.
                    CHERRW(5, OUTCNT) = "K021051" '5:エラーコード
                    CHERRW(89, OUTCNT) = Val(tp("tb1_H018")).ToString("#,0") '89:エラー値１
                    CHERRW(173, OUTCNT) = Val(tp("tb1_H028")).ToString("#,0") '173:エラー値２
                    CHERRW(257, OUTCNT) = If(tp("tb1_H018") >= tp("tb1_H028"), "○", "×") '257:チェック
                    CHERRW(7, OUTCNT) = "K021053" '7:エラーコード
                    CHERRW(91, OUTCNT) = Val(tp("tb1_H019")).ToString("#,0") '91:エラー値１
                    CHERRW(175, OUTCNT) = Val(tp("tb1_H029")).ToString("#,0") '175:エラー値２
                    CHERRW(259, OUTCNT) = If(tp("tb1_H019") >= tp("tb1_H029"), "○", "×") '259:チェック
                    ' From K021078 on, each H column must be at least its paired A column, such as
                    ' H092A against A112A. For example, H091=10 and A111=12 gives "×".
                    CHERRW(32, OUTCNT) = "K021078" '32:エラーコード
                    CHERRW(116, OUTCNT) = Val(tp("tb1_H091")).ToString("#,0") '116:エラー値１
                    CHERRW(200, OUTCNT) = Val(tp("tb1_A111")).ToString("#,0") '200:エラー値２
                    CHERRW(284, OUTCNT) = If(tp("tb1_H091") >= tp("tb1_A111"), "○", "×") '284:チェック
                    CHERRW(34, OUTCNT) = "K021080" '34:エラーコード
                    CHERRW(118, OUTCNT) = Val(tp("tb1_H092")).ToString("#,0") '118:エラー値１
                    CHERRW(202, OUTCNT) = Val(tp("tb1_A112")).ToString("#,0") '202:エラー値２
                    CHERRW(286, OUTCNT) = If(tp("tb1_H092") >= tp("tb1_A112"), "○", "×") '286:チェック
                    CHERRW(35, OUTCNT) = "K021081" '35:エラーコード
                    CHERRW(119, OUTCNT) = Val(tp("tb1_H092A")).ToString("#,0") '119:エラー値１
                    CHERRW(203, OUTCNT) = Val(tp("tb1_A112A")).ToString("#,0") '203:エラー値２
                    CHERRW(287, OUTCNT) = If(tp("tb1_H092A") >= tp("tb1_A112A"), "○", "×") '287:チェック
                    CHERRW(38, OUTCNT) = "K021084" '38:エラーコード
                    CHERRW(122, OUTCNT) = Val(tp("tb1_H094")).ToString("#,0") '122:エラー値１
                    CHERRW(206, OUTCNT) = Val(tp("tb1_A114")).ToString("#,0") '206:エラー値２
                    CHERRW(290, OUTCNT) = If(tp("tb1_H094") >= tp("tb1_A114"), "○", "×") '290:チェック
                    CHERRW(40, OUTCNT) = "K021086" '40:エラーコード
                    CHERRW(124, OUTCNT) = Val(tp("tb1_H095")).ToString("#,0") '124:エラー値１
                    CHERRW(208, OUTCNT) = Val(tp("tb1_A115")).ToString("#,0") '208:エラー値２
                    CHERRW(292, OUTCNT) = If(tp("tb1_H095") >= tp("tb1_A115"), "○", "×") '292:チェック
                    CHERRW(41, OUTCNT) = "K021087" '41:エラーコード
                    CHERRW(125, OUTCNT) = Val(tp("tb1_H095A")).ToString("#,0") '125:エラー値１
                    CHERRW(209, OUTCNT) = Val(tp("tb1_A115A")).ToString("#,0") '209:エラー値２
                    CHERRW(293, OUTCNT) = If(tp("tb1_H095A") >= tp("tb1_A115A"), "○", "×") '293:チェック
                    CHERRW(44, OUTCNT) = "K021090" '44:エラーコード
                    CHERRW(128, OUTCNT) = Val(tp("tb1_H097")).ToString("#,0") '128:エラー値１
                    CHERRW(212, OUTCNT) = Val(tp("tb1_A117")).ToString("#,0") '212:エラー値２
                    CHERRW(296, OUTCNT) = If(tp("tb1_H097") >= tp("tb1_A117"), "○", "×") '296:チェック
                    CHERRW(46, OUTCNT) = "K021092" '46:エラーコード
                    CHERRW(130, OUTCNT) = Val(tp("tb1_H098")).ToString("#,0") '130:エラー値１
                    CHERRW(214, OUTCNT) = Val(tp("tb1_A118")).ToString("#,0") '214:エラー値２
                    CHERRW(298, OUTCNT) = If(tp("tb1_H098") >= tp("tb1_A118"), "○", "×") '298:チェック
                    CHERRW(47, OUTCNT) = "K021093" '47:エラーコード
                    CHERRW(131, OUTCNT) = Val(tp("tb1_H098A")).ToString("#,0") '131:エラー値１
                    CHERRW(215, OUTCNT) = Val(tp("tb1_A118A")).ToString("#,0") '215:エラー値２
                    ' This is the last pair. As in 基021CHK1, the ○/× result is stored for every
                    ' record read, so the number of rows added equals the number of records
                    ' returned.
                    CHERRW(299, OUTCNT) = If(tp("tb1_H098A") >= tp("tb1_A118A"), "○", "×") '299:チェック
                Loop
            End If
            tp.Dispose()
            tp = Nothing
        Catch ex As Exception

            ' Same wrapping as 基021CHK1, but with this method's name as the prefix.
            Throw New Exception("基021CHK2 " & ex.Message, ex)
        Finally
            If tp IsNot Nothing Then tp.Dispose()
        End Try

        基021CHK2 = True
    End Function

End Class
