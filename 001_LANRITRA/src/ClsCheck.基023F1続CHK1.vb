' Runs two row-by-row consistency checks on the joined tables 様式23HF01N and 様式23HF012N and appends
' one result row per matching record to the shared grid CHERRW, counted by the shared OUTCNT. Each
' method builds its SQL from the shared selection globals gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ and gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ,
' reads the rows through dbj.ExecuteSql2, and fills four parallel column blocks per check: the
' check code, the displayed value, the expected range or comparison value, and a ○/× result. Both
' methods only append, so calling both, or calling either again, adds further rows after the
' existing ones. Any failure is rethrown with the method name prefixed.
Imports System.Data.Odbc

Partial Public Class ClsCheck

    ''' <summary>
    ''' Checks meal counts and meal composition ratios. Meal counts must be 1, 2 or 3, and ratios
    ''' must fall within 0 to 100. g選択 0 restricts the check to the single insurer in gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ;
    ''' 1 covers every insurer flagged SEL=1 in 保険者マスタ. Any other value matches no rows and adds
    ''' nothing.
    ''' </summary>
    Public Function 基023F1続CHK1(ByVal g選択 As Integer) As Boolean
        Dim rs As System.Data.Odbc.OdbcDataReader = Nothing
        Dim strSQL As String = ""
        ' Each selected column gets a tb1_/tb2_ alias, so that the reader lookups below can tell
        ' the two joined tables apart.
        strSQL = "SELECT "
        strSQL = strSQL & " tb1.年度 As tb1_年度"
        strSQL = strSQL & ", tb1.都道府県番号 As tb1_都道府県番号"
        strSQL = strSQL & ", tb1.保険者番号 As tb1_保険者番号"
        strSQL = strSQL & ", tb1.H01001 As tb1_H01001"
        strSQL = strSQL & ", tb1.H04101 As tb1_H04101"
        strSQL = strSQL & ", tb1.H01002 As tb1_H01002"
        strSQL = strSQL & ", tb1.H04102 As tb1_H04102"
        strSQL = strSQL & ", tb1.H01003 As tb1_H01003"
        strSQL = strSQL & ", tb1.H04103 As tb1_H04103"
        strSQL = strSQL & ", tb1.H01004 As tb1_H01004"
        strSQL = strSQL & ", tb1.H04104 As tb1_H04104"
        strSQL = strSQL & ", tb1.H02201 As tb1_H02201"
        strSQL = strSQL & ", tb1.H02202 As tb1_H02202"
        strSQL = strSQL & ", tb1.H02203 As tb1_H02203"
        strSQL = strSQL & ", tb1.H02204 As tb1_H02204"
        strSQL = strSQL & ", tb1.H022I As tb1_H022I"
        strSQL = strSQL & ", tb1.H01101 As tb1_H01101"
        strSQL = strSQL & ", tb1.H01102 As tb1_H01102"
        strSQL = strSQL & ", tb1.H01103 As tb1_H01103"
        strSQL = strSQL & ", tb1.H01104 As tb1_H01104"
        strSQL = strSQL & ", tb1.H01201 As tb1_H01201"
        strSQL = strSQL & ", tb1.H01202 As tb1_H01202"
        strSQL = strSQL & ", tb1.H01203 As tb1_H01203"
        strSQL = strSQL & ", tb1.H01204 As tb1_H01204"
        strSQL = strSQL & ", tb1.H01301 As tb1_H01301"
        strSQL = strSQL & ", tb1.H01302 As tb1_H01302"
        strSQL = strSQL & ", tb1.H01303 As tb1_H01303"
        strSQL = strSQL & ", tb1.H01304 As tb1_H01304"
        strSQL = strSQL & ", tb2.H05301 As tb2_H05301"
        strSQL = strSQL & ", tb2.H05302 As tb2_H05302"
        strSQL = strSQL & ", tb2.H05303 As tb2_H05303"
        strSQL = strSQL & ", tb2.H05304 As tb2_H05304"
        strSQL = strSQL & " FROM 様式23HF01N As tb1 "
        ' The inner join keeps only records present in both tables under the same year, prefecture
        ' number and insurer number.
        strSQL = strSQL & " INNER JOIN 様式23HF012N As tb2 On tb1.年度 =  tb2.年度 AND tb1.都道府県番号 =  tb2.都道府県番号 AND tb1.保険者番号 =  tb2.保険者番号"
        ' g選択 is pasted in as a literal, so the database itself picks the branch. With g選択=1, the
        ' clause reads "(1=0 AND …) OR (1=1 AND (select SEL …)=1)", and only insurers whose master
        ' row has SEL=1 pass. If an insurer has no master row, the subquery yields NULL and that
        ' row is excluded. The year is quoted as text, while the prefecture and insurer numbers go
        ' in unquoted.
        strSQL = strSQL & " where tb1.年度='" & gﾈﾝﾄﾞ & "' AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() & " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") OR (" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "
        基023F1続CHK1 = False
        ' The function result is set to False before this block, but the only Return is True at
        ' the end. A failure therefore reaches the caller as a thrown exception, not as a False
        ' result.
        Try

            rs = dbj.ExecuteSql2(strSQL) 'SQL指令実行
            ' With no matching rows, nothing is appended, and OUTCNT and CHERRW stay as they were.
            If rs.HasRows Then
                Do While rs.Read()
                    Dim wKey年度 As Date = rs("tb1_年度")
                    ' OUTCNT is shared state. Each record takes the next row index after whatever
                    ' earlier checks have already written, so rows from several checks accumulate
                    ' in one grid.
                    OUTCNT = OUTCNT + 1
                    ' ReDim Preserve can only grow the last dimension. CHERRW must therefore
                    ' already have 400 as its first bound, and the second index is the row.
                    ' Resizing on every record keeps exactly OUTCNT rows allocated.
                    ReDim Preserve CHERRW(400, OUTCNT)
                    ' The key columns and pattern number identify which record and which check set
                    ' a row belongs to. Both methods in this class write pattern 14 with the same
                    ' form name.
                    CHERRW(dc.年度, OUTCNT) = rs("tb1_年度") '             年度
                    CHERRW(dc.都道府県番号, OUTCNT) = rs("tb1_都道府県番号") '             都道府県番号
                    CHERRW(dc.保険者番号, OUTCNT) = rs("tb1_保険者番号") '             保険者番号
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = 14
                    CHERRW(dc.様式名, OUTCNT) = "様式2-3附表(その1)続"
                    ' Each check uses four slots spaced 84 apart: the code at n, the value at
                    ' n+84, the expected range at n+168, and the result at n+252. Here that is 5,
                    ' 89, 173 and 257. The code is left blank when the source field H01001 is
                    ' empty, but the value and result are still written.
                    CHERRW(5, OUTCNT) = If(rs("tb1_H01001") <> "", "K3F1001", "") '【K3 F100】（カ22）医科入院　食事回数　１食目
                    ' Val turns the field into a number, and "#,0" formats it with thousands
                    ' separators and no decimals. For example, "1234" becomes "1,234", and an
                    ' empty field shows as "0".
                    CHERRW(89, OUTCNT) = (Val(rs("tb1_H04101"))).ToString("#,0") '             【K3 F100】（カ22）医科入院　食事回数　１食目
                    CHERRW(173, OUTCNT) = "｢1｣･｢2｣･｢3｣"
                    ' The result compares the raw field, not the Val-converted value. A value of 2
                    ' gives ○, and 0 or 4 gives ×. Or does not short-circuit, so all three
                    ' comparisons are evaluated.
                    CHERRW(257, OUTCNT) = If((rs("tb1_H04101") = 1 Or rs("tb1_H04101") = 2 Or rs("tb1_H04101") = 3), "○", "×")
                    CHERRW(6, OUTCNT) = If(rs("tb1_H01002") <> "", "K3F1002", "") '【K3 F100】（カ23）医科入院　食事回数　２食目
                    CHERRW(90, OUTCNT) = (Val(rs("tb1_H04102"))).ToString("#,0") '             【K3 F100】（カ23）医科入院　食事回数　２食目
                    CHERRW(174, OUTCNT) = "｢1｣･｢2｣･｢3｣"
                    CHERRW(258, OUTCNT) = If((rs("tb1_H04102") = 1 Or rs("tb1_H04102") = 2 Or rs("tb1_H04102") = 3), "○", "×")
                    CHERRW(7, OUTCNT) = If(rs("tb1_H01003") <> "", "K3F1003", "") '【K3 F100】（カ24）医科入院　食事回数　３食目
                    CHERRW(91, OUTCNT) = (Val(rs("tb1_H04103"))).ToString("#,0") '             【K3 F100】（カ24）医科入院　食事回数　３食目
                    CHERRW(175, OUTCNT) = "｢1｣･｢2｣･｢3｣"
                    CHERRW(259, OUTCNT) = If((rs("tb1_H04103") = 1 Or rs("tb1_H04103") = 2 Or rs("tb1_H04103") = 3), "○", "×")
                    CHERRW(8, OUTCNT) = If(rs("tb1_H01004") <> "", "K3F1004", "") '【K3 F100】（カ25）医科入院　食事回数　４食目
                    CHERRW(92, OUTCNT) = (Val(rs("tb1_H04104"))).ToString("#,0") '             【K3 F100】（カ25）医科入院　食事回数　４食目
                    CHERRW(176, OUTCNT) = "｢1｣･｢2｣･｢3｣"
                    CHERRW(260, OUTCNT) = If((rs("tb1_H04104") = 1 Or rs("tb1_H04104") = 2 Or rs("tb1_H04104") = 3), "○", "×")
                    ' The ratio checks reuse the meal-count fields H01001–H01004 to decide whether
                    ' a code is shown. The code for the first-meal ratio appears only when the
                    ' first-meal field is non-empty.
                    CHERRW(12, OUTCNT) = If(rs("tb1_H01001") <> "", "K3F1008", "") '【K3 F100】（カ29）１回目の食事構成比割合
                    CHERRW(96, OUTCNT) = (Val(rs("tb1_H02201"))).ToString("#,0") '             【K3 F100】（カ29）１回目の食事構成比割合
                    CHERRW(180, OUTCNT) = "０　～ １００"
                    ' The range is inclusive at both ends: 0 and 100 give ○, and -1 or 101 gives
                    ' ×.
                    CHERRW(264, OUTCNT) = If((rs("tb1_H02201") >= 0 And rs("tb1_H02201") <= 100), "○", "×")
                    CHERRW(13, OUTCNT) = If(rs("tb1_H01002") <> "", "K3F1009", "") '【K3 F100】（カ30）２回目の食事構成比割合
                    CHERRW(97, OUTCNT) = (Val(rs("tb1_H02202"))).ToString("#,0") '             【K3 F100】（カ30）２回目の食事構成比割合
                    CHERRW(181, OUTCNT) = "０　～ １００"
                    CHERRW(265, OUTCNT) = If((rs("tb1_H02202") >= 0 And rs("tb1_H02202") <= 100), "○", "×")
                    CHERRW(14, OUTCNT) = If(rs("tb1_H01003") <> "", "K3F1010", "") '【K3 F100】（カ31）３回目の食事構成比割合
                    CHERRW(98, OUTCNT) = (Val(rs("tb1_H02203"))).ToString("#,0") '             【K3 F100】（カ31）３回目の食事構成比割合
                    CHERRW(182, OUTCNT) = "０　～ １００"
                    CHERRW(266, OUTCNT) = If((rs("tb1_H02203") >= 0 And rs("tb1_H02203") <= 100), "○", "×")
                    CHERRW(15, OUTCNT) = If(rs("tb1_H01004") <> "", "K3F1011", "") '【K3 F100】（カ32）４回目以降の食事構成比割合
                    CHERRW(99, OUTCNT) = (Val(rs("tb1_H02204"))).ToString("#,0") '             【K3 F100】（カ32）４回目以降の食事構成比割合
                    CHERRW(183, OUTCNT) = "０　～ １００"
                    CHERRW(267, OUTCNT) = If((rs("tb1_H02204") >= 0 And rs("tb1_H02204") <= 100), "○", "×")
                    ' This code appears if any of the four meal fields is non-empty. It covers the
                    ' overall ratio H022I, which has the same 0 to 100 rule.
                    CHERRW(19, OUTCNT) = If((rs("tb1_H01001") <> "" Or rs("tb1_H01002") <> "" Or rs("tb1_H01003") <> "" Or rs("tb1_H01004") <> ""), "K3F1015", "") '【K3 F100】（カ37）食事構成比＜基準＞　※処理回数合計を選択
                    CHERRW(103, OUTCNT) = (Val(rs("tb1_H022I"))).ToString("#,0") '             【K3 F100】（カ37）食事構成比＜基準＞　※処理回数合計を選択
                    CHERRW(187, OUTCNT) = "０　～ １００"
                    CHERRW(271, OUTCNT) = If((rs("tb1_H022I") >= 0 And rs("tb1_H022I") <= 100), "○", "×")
                Loop
            End If
            ' Setting rs to Nothing after disposing stops the Finally block from disposing it a
            ' second time on the normal path. On an exception, Finally does the disposal instead.
            rs.Dispose()
            rs = Nothing
        Catch e As Exception
            ' The original exception is kept as the inner exception. Its message gets the method
            ' name as a prefix, so the caller can tell which check failed.
            Throw New Exception("基023F1続CHK1 " & e.Message, e)
        Finally
            If rs IsNot Nothing Then rs.Dispose()
        End Try
        ' Reached only when the query and every row completed without an exception.
        Return True
    End Function

    ''' <summary>
    ''' Checks that each current count is no greater than its paired reference count in the same
    ''' record. The pairs cover one- to four-night counts, their special therapeutic-diet variants,
    ''' and the two 生活療養 counts. g選択 selects records exactly as in 基023F1続CHK1. The rows it adds
    ''' reuse some of the same column numbers, such as 12 and 14, for different checks; they do not
    ''' clash because each method writes to its own rows.
    ''' </summary>
    Public Function 基023F1続CHK4(ByVal g選択 As Integer) As Boolean
        Dim rs As System.Data.Odbc.OdbcDataReader = Nothing
        Dim strSQL As String = ""
        strSQL = "SELECT "
        strSQL = strSQL & " tb1.年度 As tb1_年度"
        strSQL = strSQL & ", tb1.都道府県番号 As tb1_都道府県番号"
        strSQL = strSQL & ", tb1.保険者番号 As tb1_保険者番号"
        strSQL = strSQL & ", tb1.H01101 As tb1_H01101"
        strSQL = strSQL & ", tb1.H01201 As tb1_H01201"
        strSQL = strSQL & ", tb1.H01102 As tb1_H01102"
        strSQL = strSQL & ", tb1.H01202 As tb1_H01202"
        strSQL = strSQL & ", tb1.H01103 As tb1_H01103"
        strSQL = strSQL & ", tb1.H01203 As tb1_H01203"
        strSQL = strSQL & ", tb1.H01104 As tb1_H01104"
        strSQL = strSQL & ", tb1.H01204 As tb1_H01204"
        strSQL = strSQL & ", tb1.H01301 As tb1_H01301"
        strSQL = strSQL & ", tb1.H01701 As tb1_H01701"
        strSQL = strSQL & ", tb1.H01302 As tb1_H01302"
        strSQL = strSQL & ", tb1.H01702 As tb1_H01702"
        strSQL = strSQL & ", tb1.H01303 As tb1_H01303"
        strSQL = strSQL & ", tb1.H01703 As tb1_H01703"
        strSQL = strSQL & ", tb1.H01304 As tb1_H01304"
        strSQL = strSQL & ", tb1.H01704 As tb1_H01704"
        strSQL = strSQL & ", tb1.H01401 As tb1_H01401"
        strSQL = strSQL & ", tb1.H01801 As tb1_H01801"
        strSQL = strSQL & ", tb2.H05301 As tb2_H05301"
        strSQL = strSQL & ", tb2.H05701 As tb2_H05701"
        strSQL = strSQL & ", tb2.H05302 As tb2_H05302"
        strSQL = strSQL & ", tb2.H05702 As tb2_H05702"
        strSQL = strSQL & ", tb2.H05303 As tb2_H05303"
        strSQL = strSQL & ", tb2.H05703 As tb2_H05703"
        strSQL = strSQL & ", tb2.H05304 As tb2_H05304"
        strSQL = strSQL & ", tb2.H05704 As tb2_H05704"
        strSQL = strSQL & ", tb2.H05401 As tb2_H05401"
        strSQL = strSQL & ", tb2.H05801 As tb2_H05801"
        strSQL = strSQL & " FROM 様式23HF01N As tb1 "
        strSQL = strSQL & " INNER JOIN 様式23HF012N As tb2 On tb1.年度 =  tb2.年度 AND tb1.都道府県番号 =  tb2.都道府県番号 AND tb1.保険者番号 =  tb2.保険者番号"
        ' The filter is identical to the one in 基023F1続CHK1, so both methods examine the same set
        ' of records.
        strSQL = strSQL & " where tb1.年度='" & gﾈﾝﾄﾞ & "' AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() & " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") OR (" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "
        基023F1続CHK4 = False
        Try

            rs = dbj.ExecuteSql2(strSQL) 'SQL指令実行
            If rs.HasRows Then
                Do While rs.Read()
                    Dim wKey年度 As Date = rs("tb1_年度")
                    OUTCNT = OUTCNT + 1
                    ' Same growth rule as above: the first bound must stay 400, and the grid gains
                    ' one row per record read.
                    ReDim Preserve CHERRW(400, OUTCNT)
                    CHERRW(dc.年度, OUTCNT) = rs("tb1_年度") '             年度
                    CHERRW(dc.都道府県番号, OUTCNT) = rs("tb1_都道府県番号") '             都道府県番号
                    CHERRW(dc.保険者番号, OUTCNT) = rs("tb1_保険者番号") '             保険者番号
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = 14
                    CHERRW(dc.様式名, OUTCNT) = "様式2-3附表(その1)続"
                    ' Unlike 基023F1続CHK1, the check codes here are written unconditionally, so
                    ' every row carries every code even when the fields are empty. The four-slot
                    ' layout still applies: 10, 94, 178 and 262.
                    CHERRW(10, OUTCNT) = "K3F1114" '             【K3 F111】（ク01）　一泊 は 前年度以下
                    CHERRW(94, OUTCNT) = (Val(rs("tb1_H01101"))).ToString("#,0") '             【K3 F111】（ク01）　一泊 は 前年度以下
                    CHERRW(178, OUTCNT) = (Val(rs("tb1_H01201"))).ToString("#,0") '             【K3 F120】　一泊　対象
                    ' ○ means the first field does not exceed the second. For example, 5 against 7
                    ' gives ○, 7 against 7 gives ○, and 8 against 7 gives ×. The comparison uses
                    ' the raw reader values, while the displayed figures go through Val.
                    CHERRW(262, OUTCNT) = If(rs("tb1_H01101") <= rs("tb1_H01201"), "○", "×")
                    CHERRW(12, OUTCNT) = "K3F1116" '             【K3 F111】（ク02）　二泊 は 前年度以下
                    CHERRW(96, OUTCNT) = (Val(rs("tb1_H01102"))).ToString("#,0") '             【K3 F111】（ク02）　二泊 は 前年度以下
                    CHERRW(180, OUTCNT) = (Val(rs("tb1_H01202"))).ToString("#,0") '             【K3 F120】　二泊　対象
                    CHERRW(264, OUTCNT) = If(rs("tb1_H01102") <= rs("tb1_H01202"), "○", "×")
                    CHERRW(14, OUTCNT) = "K3F1118" '             【K3 F111】（ク03）　三泊 は 前年度以下
                    CHERRW(98, OUTCNT) = (Val(rs("tb1_H01103"))).ToString("#,0") '             【K3 F111】（ク03）　三泊 は 前年度以下
                    CHERRW(182, OUTCNT) = (Val(rs("tb1_H01203"))).ToString("#,0") '             【K3 F120】　三泊　対象
                    CHERRW(266, OUTCNT) = If(rs("tb1_H01103") <= rs("tb1_H01203"), "○", "×")
                    CHERRW(16, OUTCNT) = "K3F1120" '             【K3 F111】（ク04）　四泊 は 前年度以下
                    CHERRW(100, OUTCNT) = (Val(rs("tb1_H01104"))).ToString("#,0") '             【K3 F111】（ク04）　四泊 は 前年度以下
                    CHERRW(184, OUTCNT) = (Val(rs("tb1_H01204"))).ToString("#,0") '             【K3 F120】　四泊　対象
                    CHERRW(268, OUTCNT) = If(rs("tb1_H01104") <= rs("tb1_H01204"), "○", "×")
                    CHERRW(24, OUTCNT) = "K3F1128" '             【K3 F112】（ケ01）　 一泊 は 前年度以下
                    CHERRW(108, OUTCNT) = (Val(rs("tb1_H01301"))).ToString("#,0") '             【K3 F112】（ケ01）　 一泊 は 前年度以下
                    CHERRW(192, OUTCNT) = (Val(rs("tb1_H01701"))).ToString("#,0") '             【K3 F170】（ケ01）　 一泊　対象
                    CHERRW(276, OUTCNT) = If(rs("tb1_H01301") <= rs("tb1_H01701"), "○", "×")
                    ' The special-diet pairs come from the joined table tb2, with H053xx compared
                    ' against H057xx. The plain night counts stay in tb1, with H013xx compared
                    ' against H017xx.
                    CHERRW(26, OUTCNT) = "K3F1130" '             【K3 F113】（ケ02）　 一泊　特別治療食 は 前年度以下
                    CHERRW(110, OUTCNT) = (Val(rs("tb2_H05301"))).ToString("#,0") '             【K3 F113】（ケ02）　 一泊　特別治療食 は 前年度以下
                    CHERRW(194, OUTCNT) = (Val(rs("tb2_H05701"))).ToString("#,0") '             【K3 F570】（ケ02）　 一泊　特別治療食　対象
                    CHERRW(278, OUTCNT) = If(rs("tb2_H05301") <= rs("tb2_H05701"), "○", "×")
                    CHERRW(28, OUTCNT) = "K3F1132" '             【K3 F114】（ケ03）　 二泊 は 前年度以下
                    CHERRW(112, OUTCNT) = (Val(rs("tb1_H01302"))).ToString("#,0") '             【K3 F114】（ケ03）　 二泊 は 前年度以下
                    CHERRW(196, OUTCNT) = (Val(rs("tb1_H01702"))).ToString("#,0") '             【K3 F170】（ケ03）　 二泊　対象
                    CHERRW(280, OUTCNT) = If(rs("tb1_H01302") <= rs("tb1_H01702"), "○", "×")
                    CHERRW(30, OUTCNT) = "K3F1134" '             【K3 F115】（ケ04）　 二泊　特別治療食 は 前年度以下
                    CHERRW(114, OUTCNT) = (Val(rs("tb2_H05302"))).ToString("#,0") '             【K3 F115】（ケ04）　 二泊　特別治療食 は 前年度以下
                    CHERRW(198, OUTCNT) = (Val(rs("tb2_H05702"))).ToString("#,0") '             【K3 F570】（ケ04）　 二泊　特別治療食　対象
                    CHERRW(282, OUTCNT) = If(rs("tb2_H05302") <= rs("tb2_H05702"), "○", "×")
                    CHERRW(32, OUTCNT) = "K3F1136" '             【K3 F116】（ケ05）　 三泊 は 前年度以下
                    CHERRW(116, OUTCNT) = (Val(rs("tb1_H01303"))).ToString("#,0") '             【K3 F116】（ケ05）　 三泊 は 前年度以下
                    CHERRW(200, OUTCNT) = (Val(rs("tb1_H01703"))).ToString("#,0") '             【K3 F170】（ケ05）　 三泊　対象
                    CHERRW(284, OUTCNT) = If(rs("tb1_H01303") <= rs("tb1_H01703"), "○", "×")
                    CHERRW(34, OUTCNT) = "K3F1138" '             【K3 F117】（ケ06）　 三泊　特別治療食 は 前年度以下
                    CHERRW(118, OUTCNT) = (Val(rs("tb2_H05303"))).ToString("#,0") '             【K3 F117】（ケ06）　 三泊　特別治療食 は 前年度以下
                    CHERRW(202, OUTCNT) = (Val(rs("tb2_H05703"))).ToString("#,0") '             【K3 F570】（ケ06）　 三泊　特別治療食　対象
                    CHERRW(286, OUTCNT) = If(rs("tb2_H05303") <= rs("tb2_H05703"), "○", "×")
                    CHERRW(36, OUTCNT) = "K3F1140" '             【K3 F118】（ケ07）　 四泊 は 前年度以下
                    CHERRW(120, OUTCNT) = (Val(rs("tb1_H01304"))).ToString("#,0") '             【K3 F118】（ケ07）　 四泊 は 前年度以下
                    CHERRW(204, OUTCNT) = (Val(rs("tb1_H01704"))).ToString("#,0") '             【K3 F170】（ケ07）　 四泊　対象
                    CHERRW(288, OUTCNT) = If(rs("tb1_H01304") <= rs("tb1_H01704"), "○", "×")
                    CHERRW(38, OUTCNT) = "K3F1142" '             【K3 F119】（ケ08）　 四泊　特別治療食 は 前年度以下
                    CHERRW(122, OUTCNT) = (Val(rs("tb2_H05304"))).ToString("#,0") '             【K3 F119】（ケ08）　 四泊　特別治療食 は 前年度以下
                    CHERRW(206, OUTCNT) = (Val(rs("tb2_H05704"))).ToString("#,0") '             【K3 F570】（ケ08）　 四泊　特別治療食　対象
                    CHERRW(290, OUTCNT) = If(rs("tb2_H05304") <= rs("tb2_H05704"), "○", "×")
                    ' H01401 is compared with H01801 from tb1. The second 生活療養 check compares
                    ' H05401 with H05801 from tb2.
                    CHERRW(52, OUTCNT) = "K3F1156" '             【K3 F130】（セ01）　生活療養（Ⅰ）　対象
                    CHERRW(136, OUTCNT) = (Val(rs("tb1_H01401"))).ToString("#,0") '             【K3 F130】（セ01）　生活療養（Ⅰ）　対象
                    CHERRW(220, OUTCNT) = (Val(rs("tb1_H01801"))).ToString("#,0") '             【K3 F180】（ソ01）　１歳未満の者の療養（Ⅰ）　対象
                    CHERRW(304, OUTCNT) = If(rs("tb1_H01401") <= rs("tb1_H01801"), "○", "×")
                    CHERRW(54, OUTCNT) = "K3F1158" '             【K3 F131】（セ02）　生活療養（Ⅱ）　対象
                    CHERRW(138, OUTCNT) = (Val(rs("tb2_H05401"))).ToString("#,0") '             【K3 F131】（セ02）　生活療養（Ⅱ）　対象
                    CHERRW(222, OUTCNT) = (Val(rs("tb2_H05801"))).ToString("#,0") '             【K3 F580】（ソ02）　１歳未満の者の療養（Ⅱ）　対象
                    CHERRW(306, OUTCNT) = If(rs("tb2_H05401") <= rs("tb2_H05801"), "○", "×")
                Loop
            End If
            ' Same disposal order as in 基023F1続CHK1: dispose, then clear rs, so that Finally does
            ' nothing on success.
            rs.Dispose()
            rs = Nothing
        Catch e As Exception
            ' The caller sees this method's name in front of the original message, with the source
            ' exception as the inner exception.
            Throw New Exception("基023F1続CHK4 " & e.Message, e)
        Finally
            ' Releases the reader when an exception skipped the disposal inside Try.
            If rs IsNot Nothing Then rs.Dispose()
        End Try
        ' Rows already appended stay in CHERRW even when a later row throws, because OUTCNT and
        ' the grid are updated record by record.
        Return True
    End Function

End Class
