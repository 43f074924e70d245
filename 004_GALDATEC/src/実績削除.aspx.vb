' Rewrites the flag columns and TOTAL of 実績有無表 rows for one NENDO date and one TCD. JAN更新 reads
' the selected HCDs of 保険者マスタ in ascending order. For each HCD that already has a 実績有無表 row, it
' clears three 99-slot arrays and calls Exist against a fixed series of tables, some narrowed by a
' numeric DIV or a quoted KBN value. Each call that returns True sets its own slot to 1 and adds
' one to TOTAL. One UPDATE per HCD then writes every slot, TOTAL and a zero 削除後TOTAL back to that
' row before the next HCD is read.
Imports System.Data.Odbc

Partial Public Class 実績削除
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Returns True when the run ends with strMSG empty. Any failure is logged and rethrown
    ''' wrapped, so a caller sees False only through the strMSG branch at the end. gSEL = 0 limits
    ''' the run to the single HCD gHCD; any other gSEL value takes every 保険者マスタ row with SEL = 1 and
    ''' ignores gHCD. In both modes HCD must also lie within gSHCD to gEHCD inclusive. A gHCD
    ''' outside that range, or a gSHCD greater than gEHCD, selects nothing, and the method returns
    ''' True without updating anything.
    ''' </summary>
    Public Function JAN更新(ByVal gNENDO As Date, ByVal gTCD As Integer _
                                 , ByVal gHCD As Integer, ByVal gSEL As Integer, ByVal gSHCD As Integer _
                                 , ByVal gEHCD As Integer) As Boolean
        ' Both readers start as Nothing so the Finally block can tell whether a query was ever
        ' opened. dr walks 保険者マスタ for the whole run, while dr1 is replaced on every outer row.
        Dim dr As OdbcDataReader = Nothing
        Dim dr1 As OdbcDataReader = Nothing
        ' Reused twice: first for the 保険者マスタ query, then for each per-HCD 実績有無表 lookup.
        Dim strSQL As String
        ' Holds the UPDATE for the current HCD and is rebuilt from an empty string on every
        ' processed pass, so no columns from an earlier HCD leak into the next statement.
        Dim strSQL4 As String
        ' Stays False unless the normal path reaches the strMSG test at the end. The exception
        ' path never assigns it because it always rethrows.
        Dim ret As Boolean = False

        ' Number of Exist calls that returned True for the current HCD. Each slot in FLG, FLG2 and
        ' FLG3 is assigned by at most one call, so TOTAL equals the number of slots holding 1.
        ' Example: if only the JISY041 and JISY05 calls return True, FLG(1) and FLG(2) become 1
        ' and TOTAL is 2.
        Dim TOTAL As Integer
        ' Starts empty and is only compared at the end. An empty value lets ret become True; a
        ' non-empty one is passed to cm.LogWrite instead.
        Dim strMSG As String = String.Empty
        ' Reflection yields this method's own name, JAN更新. It prefixes both the log lines and the
        ' message of the rethrown exception.
        Dim MethodName As String = System.Reflection.MethodBase.GetCurrentMethod.Name
        ' Declared with upper bound 99, so the array has indices 0 to 99. The code uses only 1 to
        ' 99, and index n is written to column FLG plus n as two digits; for example FLG(7) goes
        ' to FLG07. The array lives for the whole call and is shared by all outer rows, which is
        ' why it is cleared before each HCD's probes.
        Dim FLG(99) As Integer
        ' Same layout as FLG, but index n is written to a column named FLG2 followed by two
        ' digits; for example FLG2(7) goes to FLG207.
        Dim FLG2(99) As Integer
        ' Third slot array, written to columns FLG301 to FLG399; for example FLG3(12) goes to
        ' FLG312.
        Dim FLG3(99) As Integer
        ' Shared counter for the clearing loop and the three column-building loops. Each of those
        ' loops must set it back to 1 before starting, because the previous loop leaves it at 100.
        Dim II As Integer = 0
        Dim CNT As Integer = 0
        ' Counts the HCDs whose 実績有無表 row was found and rewritten. HCDs that have no such row are
        ' still read from 保険者マスタ but do not raise it.
        Dim MaxTCD As Integer = 0

        ' Builds the outer query by concatenation. Example with gTCD = 3, gSEL = 0, gHCD = 10,
        ' gSHCD = 1, gEHCD = 20: Select TCD,HCD From 保険者マスタ Where TCD =3 And HCD =10 And HCD
        ' Between 1 And 20 Order By HCD;
        strSQL = "Select"
        strSQL &= " TCD"
        strSQL &= ",HCD"
        strSQL &= " From 保険者マスタ"
        strSQL &= " Where TCD =" & gTCD
        ' gSEL chooses between one HCD and all rows flagged SEL = 1. Only the value 0 takes the
        ' single-HCD branch, so values such as 2 or -1 behave exactly like 1 and pick up every SEL
        ' = 1 row in the range.
        If gSEL = 0 Then
            strSQL &= " And HCD =" & gHCD
        Else
            strSQL &= " And SEL =1"  ''有効データのみ（SEL=1)
        End If
        ' Added in both modes. Between includes both ends, so gSHCD = gEHCD = 10 still matches HCD
        ' 10, while gSHCD = 20 with gEHCD = 10 matches nothing.
        strSQL &= " And HCD Between " & gSHCD & " And " & gEHCD
        ' Ascending HCD order fixes the order in which the per-HCD UPDATE statements below are
        ' issued.
        strSQL &= " Order By HCD"
        strSQL &= ";"

        Try

            ' This reader stays open while the inner lookup, all the Exist calls and the UPDATE
            ' run for each of its rows.
            dr = db.ExecuteSql2(strSQL, -1)

            ' One pass per selected HCD. The inner lookup takes its TCD and HCD from the current
            ' row of dr.
            Do While dr.Read
                CNT = CNT + 1
                ' Cleared before the 実績有無表 lookup, so a count from the previous HCD never carries
                ' into this one, even when this HCD turns out to have no row and is skipped.
                TOTAL = 0
                ' strSQL can be overwritten here because the outer query text is no longer needed
                ' once dr has been opened.
                strSQL = "Select"
                strSQL &= " NENDO"
                strSQL &= ",TCD"
                strSQL &= ",HCD"
                strSQL &= " From 実績有無表"
                ' gNENDO is a Date joined into the text by VB's implicit conversion and wrapped in
                ' quotes. The probe conditions and the UPDATE build NENDO the same way, so every
                ' statement for this run compares against the same literal.
                strSQL &= " Where NENDO ='" & gNENDO & "'"
                strSQL &= "   And TCD =" & dr("TCD")
                strSQL &= "   And HCD =" & dr("HCD")
                strSQL &= ";"

                ' A new reader for each HCD. It is disposed at the end of this pass, before the
                ' next assignment overwrites the variable.
                dr1 = db.ExecuteSql2(strSQL, -1)
                ' その１　実績有無表に処理年度のデータがある場合
                If dr1.HasRows AndAlso dr1.Read Then
                    ' Reached only when 実績有無表 already has a row for this NENDO, TCD and HCD.
                    ' Nothing here inserts one, so an HCD without a row is skipped without any
                    ' message. AndAlso keeps Read from being called on an empty result. Only the
                    ' first matching row is read, while the UPDATE's WHERE clause covers every row
                    ' with the same key.
                    MaxTCD = MaxTCD + 1
                    ' Clears slots 1 to 99 of all three arrays before probing. Do ... Loop Until
                    ' tests after the body, so the body runs for II = 1 through 99 and stops once
                    ' II reaches 100; slot 0 is never touched. Without this reset, a 1 left by the
                    ' previous HCD would be written to this HCD's row even if its own probe
                    ' returned False.
                    II = 1
                    Do
                        FLG(II) = 0
                        FLG2(II) = 0
                        FLG3(II) = 0
                        II = II + 1
                    Loop Until II = 100


                    ' Each probe calls Exist with a table name, the column name HCD and a
                    ' condition text that pins NENDO, TCD and HCD to the row found above. A True
                    ' result sets the probe's slot to 1 and adds one to TOTAL; any other result
                    ' leaves the slot at the 0 from the reset. The probes do not depend on each
                    ' other, so their order only decides which slot each one owns.
                    If Exist(1, "JISY041", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD")) = True Then
                        FLG(1) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '2    委託検診計画一覧表
                    If Exist(1, "JISY05", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD")) = True Then
                        FLG(2) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '7    測定機関別年度集計票
                    If Exist(1, "JISNB", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD")) = True Then
                        ' Like most probes in this first block, this condition has no DIV or KBN
                        ' clause, so it narrows only by NENDO, TCD and HCD.
                        FLG(3) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '8    測定機関別年度集計除外項目・問診項目票
                    If Exist(1, "JISNC11", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD")) = True Then
                        FLG(4) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '9    測定機関別除外、問診受診者数票
                    If Exist(1, "JISNC2", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD")) = True Then
                        FLG(5) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '10    実施主体別年度集計票
                    If Exist(1, "JISNG", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD")) = True Then
                        FLG(6) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '11    月別実施計画簿
                    If Exist(1, "JISY06", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And DIV =0") = True Then
                        ' The same table can be probed several times with different DIV values,
                        ' and each value owns its own slot. JISY06 is probed with DIV =0 here and
                        ' with DIV =1 for FLG(69); DIV is written as an unquoted number. Example:
                        ' if JISY06 holds rows for this key only with DIV = 1, FLG(7) stays 0 and
                        ' FLG(69) becomes 1, adding one to TOTAL.
                        FLG(7) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '12    月別検診機関別実施一覧表
                    If Exist(1, "JISY061", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And DIV =0") = True Then
                        ' JISY061 and JISY062 follow the same split as JISY06: DIV =0 here and in
                        ' the next probe, and DIV =1 for FLG(70) and FLG(71).
                        FLG(8) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '13    月別検診機関別実施一覧表
                    If Exist(1, "JISY062", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And DIV =0") = True Then
                        FLG(9) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '16    感染性胃腸炎集計結果報告  一覧表（個人別）
                    If Exist(1, "JISY08F122", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD")) = True Then
                        FLG(10) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '17    食事、生活の状況から改善のねらいの多いもの
                    If Exist(1, "JISY08F222", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD")) = True Then
                        FLG(11) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '18    保健指導実施グループの集計結果報告
                    If Exist(1, "JISY08F32", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD")) = True Then
                        FLG(12) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '19    前年度保健指導を実施した被保険者一覧
                    If Exist(1, "JISY08F42", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD")) = True Then
                        FLG(13) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '20    月別被保険者指導件数
                    If Exist(1, "JISY081", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD")) = True Then
                        FLG(14) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '21    月別情報提供人員
                    If Exist(1, "JISY082", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD")) = True Then
                        FLG(15) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '22    月別積極的支援実績票
                    If Exist(1, "JISY083", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD")) = True Then
                        FLG(16) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '23    特定保健指導データチェック結果（ 一覧表 ）
                    If Exist(1, "JISY09F12", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD")) = True Then
                        FLG(17) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '24    保健指導結果データ点検表
                    If Exist(1, "JISY09F22", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD")) = True Then
                        FLG(18) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '25    委託契約による保健指導実績一覧表（被保険者あて）
                    If Exist(1, "JISY09F32", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD")) = True Then
                        FLG(19) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '26    特定保健指導データチェック結果（ 一覧表 ）
                    If Exist(1, "JISY09F42", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD")) = True Then
                        FLG(20) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '27    支払決定額一覧表
                    If Exist(1, "JISY091", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD")) = True Then
                        FLG(21) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '29    保健指導問診結果データ一覧表
                    If Exist(1, "JISY08F112", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD")) = True Then
                        FLG(22) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '30    特定保健指導対象者一覧表
                    If Exist(1, "JISY08A", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD")) = True Then
                        FLG(23) = 1
                        TOTAL = TOTAL + 1
                    End If
                    'その他(人間ドック)
                    '31    特定健康診査実施計画票（人間ドック）
                    If Exist(1, "JISY07001", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And DIV =0") = True Then
                        ' JISY07001 is probed with five DIV values, each in its own slot: 0 here,
                        ' 1 for FLG(76), 2 for FLG(85), 3 for FLG(86) and 4 for FLG2(15).
                        ' JISY07001A, JISY07001B and JISY07001C are different table names and are
                        ' probed without a DIV clause.
                        FLG(24) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '32    特定健康診査実施計画票（人間ドック）基本チェック項目数集計表
                    If Exist(1, "JISY07011", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And DIV =0") = True Then
                        ' JISY07011 is probed with DIV from 0 to 14, one slot each. DIV 0 is here
                        ' and 1 is FLG(78). DIV 2 is FLG2(16), and 3 to 5 are FLG2(45) to
                        ' FLG2(47). DIV 6 to 8 are FLG2(63) to FLG2(65), 9 to 11 are FLG3(54) to
                        ' FLG3(56), and 12 to 14 are FLG3(73) to FLG3(75).
                        FLG(25) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '33 血液一覧表
                    If Exist(1, "JISY07021", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And DIV =0") = True Then
                        ' JISY07021 and JISY07031 each use DIV 0, 1 and 2. DIV 0 is here and in
                        ' the next probe, 1 is FLG(79) and FLG(80), and 2 is FLG2(17) and
                        ' FLG2(18).
                        FLG(26) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '34  胃腸一覧表
                    If Exist(1, "JISY07031", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And DIV =0") = True Then
                        FLG(27) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '21003　特定健診診断結果総括表（来所分）
                    If Exist(1, "JISY10", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And DIV =0") = True Then
                        ' JISY10 is split by DIV over four slots: 0 here, 1 for FLG(81), 2 for
                        ' FLG(87) and 3 for FLG(88). JISY10A and JISY10B are separate table names
                        ' probed without DIV.
                        FLG(28) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '18  特定健康診査受診結果報告書（ 個人別 被保険者あて ）
                    If Exist(1, "JISY101", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And DIV =0") = True Then
                        ' JISY101 and JISY102 use DIV =0 here and in the next probe, and DIV =1
                        ' for FLG(83) and FLG(84).
                        FLG(29) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '23    特定健康診査受診結果リスト
                    If Exist(1, "JISY102", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And DIV =0") = True Then
                        FLG(30) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '22    事後処理事項連絡票
                    If Exist(1, "JISY11", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD")) = True Then
                        ' Unlike the DIV-filtered probes around it, JISY11 is probed without a DIV
                        ' clause, so any of its rows for this key sets the slot.
                        FLG(31) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '23    資格喪失者リスト
                    If Exist(1, "JISY12", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And DIV =0") = True Then
                        ' JISY12 is probed with DIV =0 here and with DIV =1 for FLG3(59).
                        FLG(32) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '4　 特定健康診査実施計画票（一般）
                    If Exist(1, "JISY21", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD")) = True Then
                        FLG(33) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '１　特定健康診査個別台帳（一般）
                    If Exist(1, "JISY01", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD")) = True Then
                        ' No probe assigns FLG(34). Slot 34 keeps the 0 from the reset, the UPDATE
                        ' always writes FLG34 = 0, and it never adds to TOTAL.
                        FLG(35) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '6    （一般）検査一覧表
                    If Exist(1, "JISY012", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD")) = True Then
                        FLG(36) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '８　人間ドック受診者票（来所）
                    If Exist(1, "JISK04", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD")) = True Then
                        ' JISK04 and JISK04B are distinct table names with separate slots, as are
                        ' JISK042 and JISK042B below. A True from one of a pair does not affect
                        ' the other, and both can add to TOTAL.
                        FLG(37) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '８　人間ドック受診者票（来所分） (同意なし)
                    If Exist(1, "JISK04B", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD")) = True Then
                        FLG(38) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '10　人間ドック請求書（来所分）
                    If Exist(1, "JISK042", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD")) = True Then
                        FLG(39) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '10　人間ドック請求書（来所分） (同意なし)
                    If Exist(1, "JISK042B", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD")) = True Then
                        FLG(40) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '32    特定健康診査実施計画票（人間ドック）
                    If Exist(1, "JISY07001C", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD")) = True Then
                        ' JISY07001C is a separate name from JISY07001, so this probe carries no
                        ' DIV clause and does not depend on the DIV-split probes of JISY07001.
                        FLG(41) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '6    結果一覧
                    If Exist(1, "JISNC12", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD")) = True Then
                        FLG(42) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '7    結果チェックリスト
                    If Exist(1, "JISNC13", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD")) = True Then
                        FLG(43) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '20  特定保健指導（積極的支援）による特定保健指導 健診個別台帳（実績）
                    If Exist(1, "JISY0812", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD")) = True Then
                        FLG(44) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '22 特定保健指導（積極的支援）による特定保健指導の対象者以外の者個別台帳（実績）
                    If Exist(1, "JISY0822", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD")) = True Then
                        FLG(45) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '３　特定保健指導（動機づけ支援）による特定保健指導 健診個別台帳（実績）
                    If Exist(1, "JISY0832", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD")) = True Then
                        FLG(46) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '21 保健指導個別台帳（積極的支援）の見方
                    If Exist(1, "JISY0813", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD")) = True Then
                        FLG(47) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '23 保健指導個別台帳（動機づけ支援）の見方
                    If Exist(1, "JISY0823", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD")) = True Then
                        FLG(48) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '２　特定保健指導（情報提供）による特定保健指導 健診個別台帳（実績）
                    If Exist(1, "JISY0833", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD")) = True Then
                        FLG(49) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '19  特定保健指導（積極的支援）による特定保健指導個別台帳結果
                    If Exist(1, "JISY0814", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD")) = True Then
                        FLG(50) = 1
                        TOTAL = TOTAL + 1
                    End If
                    ' 特定保健指導（動機づけ支援）による特定保健指導個別台帳結果
                    If Exist(1, "JISY0824", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD")) = True Then
                        FLG(51) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '保健指導結果（情報提供）票
                    If Exist(1, "JISY0834", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD")) = True Then
                        FLG(52) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '支給実績一覧表
                    '10 積極的支援実績一覧表
                    If Exist(1, "JISY0912", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD")) = True Then
                        FLG(53) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '17  特定保健指導（動機づけ支援）実績一覧表
                    If Exist(1, "JISY08F212", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD")) = True Then
                        FLG(54) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '14  特定保健指導（情報提供）診査結果データ一覧表
                    If Exist(1, "JISY08B", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD")) = True Then
                        FLG(55) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '15  特定保健指導（情報提供）実績一覧表
                    If Exist(1, "JISY0913", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD")) = True Then
                        FLG(56) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '特定保健指導（積極的支援）終了者・脱落者一覧表
                    If Exist(1, "JISY08F22C", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD")) = True Then
                        FLG(57) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '（一覧表）保健指導実施（積極的支援）
                    If Exist(1, "JISY0812A", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD")) = True Then
                        FLG(58) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '１－２　特定保健指導（情報提供）による保健指導個別台帳一覧表
                    If Exist(1, "JISY0914", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD")) = True Then
                        FLG(59) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '特定保健指導（動機づけ支援）終了者・脱落者一覧表
                    If Exist(1, "JISY09F22A", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD")) = True Then
                        FLG(60) = 1
                        TOTAL = TOTAL + 1
                    End If
                    ''(一覧表）保健指導実施（動機付支援）
                    If Exist(1, "JISY0912A", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD")) = True Then
                        FLG(61) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '1  特定健康診査実施（計画）票　（人間ドック）
                    If Exist(1, "JISY07041", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD")) = True Then
                        FLG(62) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '３　特定保健指導（積極的支援）による特定保健指導 健診個別台帳（実績）
                    If Exist(1, "JISY08F12A", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD")) = True Then
                        FLG(63) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '１　特定保健指導（動機づけ支援）による特定保健指導 健診個別台帳（実績）
                    If Exist(1, "JISY08F22A", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD")) = True Then
                        FLG(64) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '２　特定保健指導（情報提供）による特定保健指導 健診個別台帳（実績）
                    If Exist(1, "JISY08F32A", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD")) = True Then
                        FLG(65) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '18  特定保健指導（積極的支援）による特定保健指導の対象者以外の者個別台帳（実績）
                    If Exist(1, "JISY08F42A", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD")) = True Then
                        FLG(66) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '32    特定健康診査実施計画票（人間ドック）
                    If Exist(1, "JISY07001A", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD")) = True Then
                        FLG(67) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '21003　特定健診診断結果総括表（来所分）
                    If Exist(1, "JISY10A", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD")) = True Then
                        FLG(68) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '(人間ドック)判定種類別集計表及び一覧
                    If Exist(1, "JISY06", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And DIV =1") = True Then
                        FLG(69) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '(人間ドック)判定種類別集計表及び一覧
                    If Exist(1, "JISY061", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And DIV =1") = True Then
                        FLG(70) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '(人間ドック)判定種類別集計表及び一覧
                    If Exist(1, "JISY062", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And DIV =1") = True Then
                        FLG(71) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '① - (人間ドック)特定保健指導判定値一覧表及び特定保健指導対象者選定基準による該当者数集計表
                    If Exist(1, "JISY08F12B", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD")) = True Then
                        ' Each suffix letter on the JISY08F names (A, B, C, D and so on) is part
                        ' of a separate table name with its own slot. For example, JISY08F12A,
                        ' JISY08F12B and JISY08F12C set FLG(63), FLG(72) and FLG2(1).
                        FLG(72) = 1
                        TOTAL = TOTAL + 1
                    End If
                    ''実績データ　⑥特定健康診査以外の検診に関するデータ一覧表_人間ドック(情報提供）
                    If Exist(1, "JISY08F22B", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD")) = True Then
                        FLG(73) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '⑦特定健康診査以外の検診に関する個別データ一覧表_人間ドック(情報提供）
                    If Exist(1, "JISY08F32B", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD")) = True Then
                        FLG(74) = 1
                        TOTAL = TOTAL + 1
                    End If
                    ''実績データ　⑦－２特定健康診査以外の検診に関する個別データ一覧表2_人間ドック(情報提供）
                    If Exist(1, "JISY08F42B", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD")) = True Then
                        FLG(75) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '(人間ドック)判定種類別集計表及び一覧
                    If Exist(1, "JISY07001", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And DIV =1") = True Then
                        FLG(76) = 1
                        TOTAL = TOTAL + 1
                    End If
                    ' Owns FLG(77). Like the other suffixed JISY07001 names, it has no DIV clause.
                    If Exist(1, "JISY07001B", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD")) = True Then
                        FLG(77) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '(人間ドック)判定種類別集計表及び一覧
                    If Exist(1, "JISY07011", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And DIV =1") = True Then
                        FLG(78) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '(人間ドック)判定種類別集計表及び一覧
                    If Exist(1, "JISY07021", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And DIV =1") = True Then
                        FLG(79) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '(人間ドック)判定種類別集計表及び一覧
                    If Exist(1, "JISY07031", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And DIV =1") = True Then
                        FLG(80) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '特定健康診査受診結果報告書個別報告書(人間ドック)
                    If Exist(1, "JISY10", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And DIV =1") = True Then
                        FLG(81) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '特定健康診査受診結果報告書個別報告書(人間ドック)
                    If Exist(1, "JISY10B", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD")) = True Then
                        ' JISY10B is a table name of its own, not one of the DIV cases of JISY10,
                        ' and its condition has no DIV clause.
                        FLG(82) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '23    特定健康診査受診結果リスト
                    If Exist(1, "JISY101", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And DIV =1") = True Then
                        FLG(83) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '22    事後処理事項連絡票
                    If Exist(1, "JISY102", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And DIV =1") = True Then
                        FLG(84) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '1  特定健康診査実施（計画)票
                    If Exist(1, "JISY07001", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And DIV =2") = True Then
                        FLG(85) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '1  特定健康診査実施（計画)票
                    If Exist(1, "JISY07001", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And DIV =3") = True Then
                        FLG(86) = 1
                        TOTAL = TOTAL + 1
                    End If
                    ''①－ 1特定保健指導等実施者報告（積極的支援）
                    If Exist(1, "JISY10", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And DIV =2") = True Then
                        FLG(87) = 1
                        TOTAL = TOTAL + 1
                    End If
                    ''①－ 1特定保健指導等実施者報告（動機づけ）
                    If Exist(1, "JISY10", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And DIV =3") = True Then
                        ' FLG(88) is the highest FLG slot any probe sets. Slots 89 to 99 stay 0
                        ' from the reset and are still written to FLG89 to FLG99 by the UPDATE.
                        FLG(88) = 1
                        TOTAL = TOTAL + 1
                    End If

                    ' Probing continues in FLG2, whose slots go to columns FLG201 upward; FLG2(1)
                    ' here becomes FLG201. The pattern is unchanged: one slot per probe and one
                    ' added to TOTAL per True result.
                    If Exist(1, "JISY08F12C", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD")) = True Then
                        FLG2(1) = 1
                        TOTAL = TOTAL + 1
                    End If
                    ' For FLG2 slots 1 to 12, JISY08F-named tables alternate with JISY09-named
                    ' tables such as JISY092, JISY0922 and JISY0923. Each takes the next slot in
                    ' sequence.
                    If Exist(1, "JISY092", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD")) = True Then
                        FLG2(2) = 1
                        TOTAL = TOTAL + 1
                    End If
                    If Exist(1, "JISY08F22D", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD")) = True Then
                        FLG2(3) = 1
                        TOTAL = TOTAL + 1
                    End If
                    If Exist(1, "JISY0922", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD")) = True Then
                        FLG2(4) = 1
                        TOTAL = TOTAL + 1
                    End If
                    If Exist(1, "JISY08F22E", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD")) = True Then
                        FLG2(5) = 1
                        TOTAL = TOTAL + 1
                    End If
                    If Exist(1, "JISY0923", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD")) = True Then
                        FLG2(6) = 1
                        TOTAL = TOTAL + 1
                    End If
                    If Exist(1, "JISY08F32C", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD")) = True Then
                        FLG2(7) = 1
                        TOTAL = TOTAL + 1
                    End If
                    If Exist(1, "JISY0932", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD")) = True Then
                        FLG2(8) = 1
                        TOTAL = TOTAL + 1
                    End If
                    If Exist(1, "JISY08F32D", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD")) = True Then
                        FLG2(9) = 1
                        TOTAL = TOTAL + 1
                    End If
                    If Exist(1, "JISY0933", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD")) = True Then
                        FLG2(10) = 1
                        TOTAL = TOTAL + 1
                    End If
                    If Exist(1, "JISY08F42C", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD")) = True Then
                        FLG2(11) = 1
                        TOTAL = TOTAL + 1
                    End If
                    If Exist(1, "JISY093", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD")) = True Then
                        FLG2(12) = 1
                        TOTAL = TOTAL + 1
                    End If
                    If Exist(1, "JISY08F22F", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD")) = True Then
                        FLG2(13) = 1
                        TOTAL = TOTAL + 1
                    End If
                    If Exist(1, "JISY09F22B", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD")) = True Then
                        FLG2(14) = 1
                        TOTAL = TOTAL + 1
                    End If
                    ' DIV =4 of JISY07001 is counted in FLG2, slot 15, rather than in FLG like its
                    ' DIV 0 to 3 cases.
                    If Exist(1, "JISY07001", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And DIV =4") = True Then
                        FLG2(15) = 1
                        TOTAL = TOTAL + 1
                    End If
                    ' DIV =2 of JISY07011, JISY07021 and JISY07031 fill FLG2(16) to FLG2(18), in
                    ' that order.
                    If Exist(1, "JISY07011", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And DIV =2") = True Then
                        FLG2(16) = 1
                        TOTAL = TOTAL + 1
                    End If
                    If Exist(1, "JISY07021", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And DIV =2") = True Then
                        FLG2(17) = 1
                        TOTAL = TOTAL + 1
                    End If
                    If Exist(1, "JISY07031", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And DIV =2") = True Then
                        FLG2(18) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '  １特定保健指導等により改善された者判定結果(積極的支援）
                    If Exist(1, "JISY08KF712", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7111'") = True Then
                        ' From here most probes narrow by KBN, written as a quoted text value
                        ' rather than a number. Probes often come in pairs with the same KBN: one
                        ' on JISY08KF712, JISY08KF722, JISY08KF732 or JISY08KF742, and one on
                        ' JISY08K7. Each side of a pair owns its own slot; KBN '7111' sets
                        ' FLG2(19) here and FLG2(20) on JISY08K7.
                        FLG2(19) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '①特定保健指導等実施者報告（積極的支援）
                    If Exist(1, "JISY08K7", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7111'") = True Then
                        FLG2(20) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '１特定保健指導等により改善された者判定結果(積極的支援）
                    If Exist(1, "JISY08KF712", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7112'") = True Then
                        FLG2(21) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '①特定保健指導等実施者報告（動機づけ支援）
                    If Exist(1, "JISY08K7", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7112'") = True Then
                        FLG2(22) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '②特定保健指導等により改善された者の判定集計(積極的支援）
                    If Exist(1, "JISY08KF722", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7211'") = True Then
                        FLG2(23) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '②特定保健指導等により改善された者の判定集計（継続分） (積極的支援）
                    If Exist(1, "JISY08KF722", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7211Z'") = True Then
                        ' KBN '7211Z' is a different literal from '7211' and is probed separately,
                        ' so rows with either value set different slots: '7211' gives FLG2(23) and
                        ' '7211Z' gives FLG2(24). The values ending in Z appear only in probes on
                        ' JISY08KF722.
                        FLG2(24) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '①特定保健指導等実施者報告（積極的支援）
                    If Exist(1, "JISY08K7", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7211'") = True Then
                        ' KBN '7211' is probed on both JISY08KF722 (FLG2(23)) and JISY08K7
                        ' (FLG2(25)). The same value on two tables still gives two slots, and can
                        ' add two to TOTAL.
                        FLG2(25) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '②特定保健指導等により改善された者の判定集計（動機付支援)
                    If Exist(1, "JISY08KF722", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7212'") = True Then
                        FLG2(26) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '②特定保健指導等により改善された者の判定集計（継続分）（動機付支援)
                    If Exist(1, "JISY08KF722", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7212Z'") = True Then
                        FLG2(27) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '①特定保健指導等実施者報告（動機づけ支援）
                    If Exist(1, "JISY08K7", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7212'") = True Then
                        FLG2(28) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '③－1特定保健指導により改善された者の判定結果（情報提供）
                    If Exist(1, "JISY08KF722", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7221'") = True Then
                        FLG2(29) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '③－1特定保健指導により改善された者の判定結果（情報提供）
                    If Exist(1, "JISY08K7", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7221'") = True Then
                        FLG2(30) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '③－2特定保健指導により改善された者の判定集計（情報提供）
                    If Exist(1, "JISY08KF722", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7222'") = True Then
                        FLG2(31) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '①特定保健指導等実施者報告（情報提供）
                    If Exist(1, "JISY08K7", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7222'") = True Then
                        FLG2(32) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '①－1特定保健指導によって改善が認められた者の判定結果(情報提供)（継続実施者)
                    If Exist(1, "JISY08KF732", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7311'") = True Then
                        FLG2(33) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '①－1特定保健指導によって改善が認められた者の判定結果(情報提供)（継続実施者)
                    If Exist(1, "JISY08K7", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7311'") = True Then
                        FLG2(34) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '①－2特定保健指導によって改善が認められた者の判定集計(情報提供）（継続実施者)
                    If Exist(1, "JISY08KF732", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7312'") = True Then
                        FLG2(35) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '①－2特定保健指導等実施者報告（被保険者・継続実施者）
                    If Exist(1, "JISY08K7", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7312'") = True Then
                        FLG2(36) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '②－1特定保健指導によって改善が認められた者の判定結果(積極的支援)（継続実施者）
                    If Exist(1, "JISY08KF732", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7321'") = True Then
                        FLG2(37) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '②－1特定保健指導によって改善が認められた者の判定結果(積極的支援)（継続実施者）
                    If Exist(1, "JISY08K7", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7321'") = True Then
                        FLG2(38) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '②－2特定保健指導によって改善が認められた者の判定集計(積極的支援)（継続実施者）
                    If Exist(1, "JISY08KF732", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7322'") = True Then
                        FLG2(39) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '②－2特定保健指導等実施者報告（被保険者･継続実施者）
                    If Exist(1, "JISY08K7", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7322'") = True Then
                        FLG2(40) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '③－1特定保健指導によって改善が認められた者の判定結果(積極的支援)（継続実施者）
                    If Exist(1, "JISY08KF742", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7411'") = True Then
                        FLG2(41) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '③－1特定保健指導によって改善が認められた者の判定結果(積極的支援)（継続実施者）
                    If Exist(1, "JISY08K7", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7411'") = True Then
                        FLG2(42) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '③－2特定保健指導によって改善が認められた者の判定集計(積極的支援)（継続実施者）
                    If Exist(1, "JISY08KF742", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7412'") = True Then
                        FLG2(43) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '③－2特定保健指導等実施者報告（被保険者・継続実施者）
                    If Exist(1, "JISY08K7", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7412'") = True Then
                        FLG2(44) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '特定健康診査受診結果報告書個別報告書
                    If Exist(1, "JISY07011", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And DIV =3") = True Then
                        FLG2(45) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '特定健康診査受診結果報告書個別報告書
                    If Exist(1, "JISY07011", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And DIV =4") = True Then
                        FLG2(46) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '特定健康診査受診結果報告書個別報告書
                    If Exist(1, "JISY07011", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And DIV =5") = True Then
                        FLG2(47) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '①　特定保健指導対象者選定台帳
                    If Exist(1, "JISY1011", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And DIV =0") = True Then
                        ' JISY1011 is split by DIV over four slots: 0 here, 1 for FLG2(49), 2 for
                        ' FLG3(57) and 3 for FLG3(58).
                        FLG2(48) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '①　特定保健指導対象者選定台帳
                    If Exist(1, "JISY1011", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And DIV =1") = True Then
                        FLG2(49) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '１特定保健指導等により改善された者判定結果(積極的支援）
                    If Exist(1, "JISY08KF712", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7113'") = True Then
                        FLG2(50) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '①特定保健指導等実施者報告（積極的支援）
                    If Exist(1, "JISY08K7", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7113'") = True Then
                        FLG2(51) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '②特定保健指導等により改善された者の判定集計(動機づけ支援）
                    If Exist(1, "JISY08KF722", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7213'") = True Then
                        FLG2(52) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '②特定保健指導により改善された者の判定集計（継続分）(動機づけ支援）
                    If Exist(1, "JISY08KF722", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7213Z'") = True Then
                        FLG2(53) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '①特定保健指導等実施者報告（動機づけ支援）
                    If Exist(1, "JISY08K7", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7213'") = True Then
                        FLG2(54) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '②特定保健指導等により改善された者の判定集計(動機づけ支援）
                    If Exist(1, "JISY08KF722", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7223'") = True Then
                        FLG2(55) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '①特定保健指導等実施者報告（動機づけ支援）
                    If Exist(1, "JISY08K7", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7223'") = True Then
                        FLG2(56) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '①－1特定保健指導によって改善が認められた者の判定結果(情報提供)（継続提供者)
                    If Exist(1, "JISY08KF732", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7313'") = True Then
                        FLG2(57) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '①－1特定保健指導によって改善が認められた者の判定結果(情報提供)（継続提供者)
                    If Exist(1, "JISY08K7", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7313'") = True Then
                        FLG2(58) = 1
                        TOTAL = TOTAL + 1
                    End If
                    ' The pairing of a JISY08KF table with JISY08K7 under the same KBN value
                    ' continues here. Each probe of a pair still owns one slot and adds to TOTAL
                    ' on its own.
                    If Exist(1, "JISY08KF732", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7323'") = True Then
                        FLG2(59) = 1
                        TOTAL = TOTAL + 1
                    End If
                    If Exist(1, "JISY08K7", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7323'") = True Then
                        FLG2(60) = 1
                        TOTAL = TOTAL + 1
                    End If
                    If Exist(1, "JISY08KF742", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7413'") = True Then
                        FLG2(61) = 1
                        TOTAL = TOTAL + 1
                    End If
                    If Exist(1, "JISY08K7", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7413'") = True Then
                        FLG2(62) = 1
                        TOTAL = TOTAL + 1
                    End If
                    ' DIV =6, 7 and 8 of JISY07011 fill FLG2(63) to FLG2(65) in turn.
                    If Exist(1, "JISY07011", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And DIV =6") = True Then
                        FLG2(63) = 1
                        TOTAL = TOTAL + 1
                    End If
                    If Exist(1, "JISY07011", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And DIV =7") = True Then
                        FLG2(64) = 1
                        TOTAL = TOTAL + 1
                    End If
                    If Exist(1, "JISY07011", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And DIV =8") = True Then
                        FLG2(65) = 1
                        TOTAL = TOTAL + 1
                    End If
                    If Exist(1, "JISY08KF712", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7114'") = True Then
                        FLG2(66) = 1
                        TOTAL = TOTAL + 1
                    End If
                    If Exist(1, "JISY08K7", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7114'") = True Then
                        FLG2(67) = 1
                        TOTAL = TOTAL + 1
                    End If
                    If Exist(1, "JISY08KF722", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7214'") = True Then
                        FLG2(68) = 1
                        TOTAL = TOTAL + 1
                    End If
                    If Exist(1, "JISY08KF722", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7214Z'") = True Then
                        FLG2(69) = 1
                        TOTAL = TOTAL + 1
                    End If
                    If Exist(1, "JISY08K7", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7214'") = True Then
                        FLG2(70) = 1
                        TOTAL = TOTAL + 1
                    End If
                    If Exist(1, "JISY08KF722", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7224'") = True Then
                        FLG2(71) = 1
                        TOTAL = TOTAL + 1
                    End If
                    If Exist(1, "JISY08K7", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7224'") = True Then
                        FLG2(72) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '①－2特定保健指導によって改善が認められた者の判定集計(情報提供）（継続提供者)
                    If Exist(1, "JISY08KF732", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7314'") = True Then
                        FLG2(73) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '①－2特定保健指導等実施者報告（被保険者・継続提供者）
                    If Exist(1, "JISY08K7", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7314'") = True Then
                        FLG2(74) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '②－1特定保健指導によって改善が認められた者の判定結果(積極的支援)（継続提供者）
                    If Exist(1, "JISY08KF732", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7324'") = True Then
                        FLG2(75) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '②－1特定保健指導によって改善が認められた者の判定結果(積極的支援)（継続提供者）
                    If Exist(1, "JISY08K7", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7324'") = True Then
                        FLG2(76) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '②－2特定保健指導によって改善が認められた者の判定集計(積極的支援)（継続提供者）
                    If Exist(1, "JISY08KF742", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7414'") = True Then
                        FLG2(77) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '②－2特定保健指導等実施者報告（被保険者･継続提供者）
                    If Exist(1, "JISY08K7", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7414'") = True Then
                        FLG2(78) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '③－1特定保健指導によって改善が認められた者の判定結果(情報提供）（継続提供者）
                    If Exist(1, "JISY08KF712", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7115'") = True Then
                        FLG2(79) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '③－1特定保健指導等実施者報告（被保険者・継続提供者）
                    If Exist(1, "JISY08K7", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7115'") = True Then
                        FLG2(80) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '③－2特定保健指導によって改善が認められた者の判定集計（情報提供)（継続提供者）
                    If Exist(1, "JISY08KF722", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7215'") = True Then
                        FLG2(81) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '③－2特定保健指導によって改善が認められた者の判定集計(情報提供）（継続分）（継続提供者）
                    If Exist(1, "JISY08KF722", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7215Z'") = True Then
                        FLG2(82) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '③－2特定保健指導等実施者報告（被保険者・継続提供者）
                    If Exist(1, "JISY08K7", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7215'") = True Then
                        FLG2(83) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '④－1特定保健指導によって改善が認められた者の判定結果(動機づけ）（継続提供者）
                    If Exist(1, "JISY08KF722", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7225'") = True Then
                        FLG2(84) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '③－2特定保健指導等実施者報告（被保険者・継続提供者）
                    If Exist(1, "JISY08K7", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7225'") = True Then
                        FLG2(85) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '④－1特定保健指導によって改善が認められた者の判定結果（情報提供（継続提供者））
                    If Exist(1, "JISY08KF732", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7315'") = True Then
                        FLG2(86) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '④－1特定保健指導等実施者報告（被保険者・継続提供者）
                    If Exist(1, "JISY08K7", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7315'") = True Then
                        FLG2(87) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '④－2特定保健指導によって改善が認められた者の判定集計（情報提供)（継続提供者）
                    If Exist(1, "JISY08KF732", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7325'") = True Then
                        FLG2(88) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '④－2特定保健指導等実施者報告（被保険者・継続提供者）
                    If Exist(1, "JISY08K7", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7325'") = True Then
                        FLG2(89) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '⑤－1特定保健指導によって改善が認められた者の判定結果(動機づけ)（継続提供者）
                    If Exist(1, "JISY08KF742", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7415'") = True Then
                        FLG2(90) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '④－2特定保健指導等実施者報告（被保険者・継続提供者)
                    If Exist(1, "JISY08K7", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7415'") = True Then
                        ' FLG2(91) is the last FLG2 slot in use. FLG2(92) to FLG2(99) stay 0 and
                        ' are written to FLG292 to FLG299.
                        FLG2(91) = 1
                        TOTAL = TOTAL + 1
                    End If

                    '②－1特定保健指導により改善された者の判定結果(動機づけ支援)参考データ（ｂ）継続者同意なし)
                    If Exist(1, "JISY08K7", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7116'") = True Then
                        ' Probing moves on to FLG3, written to columns FLG301 upward. This first
                        ' probe uses KBN '7116' on JISY08K7 only; no JISY08KF table is probed with
                        ' that value.
                        FLG3(1) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '②－2特定保健指導によって改善が認められた者の判定集計（継続者同意なし)
                    If Exist(1, "JISY08KF722", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7216'") = True Then
                        FLG3(2) = 1
                        TOTAL = TOTAL + 1
                    End If
                    If Exist(1, "JISY08KF722", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7216'") = True Then
                        FLG3(3) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '②－2特定保健指導等実施者報告（継続者同意なし)
                    If Exist(1, "JISY08KF722", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7216Z'") = True Then
                        FLG3(4) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '②－2特定保健指導等実施者報告（被保険者）
                    If Exist(1, "JISY08K7", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7216'") = True Then
                        FLG3(5) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '②－3特定保健指導等実施者報告(動機づけ支援)(移行支援)（継続提供者）
                    If Exist(1, "JISY08KF722", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7226'") = True Then
                        FLG3(6) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '②－3特定保健指導等実施者報告（被保険者(移行支援）（継続提供者))
                    If Exist(1, "JISY08K7", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7226'") = True Then
                        FLG3(7) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '②－3特定保健指導等により改善された者の判定集計（動機づけ支援)(移行支援)（継続提供者）
                    If Exist(1, "JISY08KF732", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7316'") = True Then
                        FLG3(8) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '②－3特定保健指導等実施者報告(動機づけ支援)(移行支援)（継続提供者）
                    If Exist(1, "JISY08K7", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7316'") = True Then
                        FLG3(9) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '④保健指導結果にかかる判定集計　情報提供 (移行支援）(継続提供者)
                    If Exist(1, "JISY08KF732", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7326'") = True Then
                        FLG3(10) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '　3－2　特定保健指導等実施者報告　情報提供(移行支援）(継続提供者)
                    If Exist(1, "JISY08K7", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7326'") = True Then
                        FLG3(11) = 1
                        TOTAL = TOTAL + 1
                    End If
                    If Exist(1, "JISY08KF742", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7416'") = True Then
                        FLG3(12) = 1
                        TOTAL = TOTAL + 1
                    End If
                    If Exist(1, "JISY08K7", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7416'") = True Then
                        FLG3(13) = 1
                        TOTAL = TOTAL + 1
                    End If
                    ' Here the trailing Z is part of the table name JISY08F122Z, not a KBN value.
                    ' The probe has neither a KBN nor a DIV clause.
                    If Exist(1, "JISY08F122Z", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD")) = True Then
                        FLG3(14) = 1
                        TOTAL = TOTAL + 1
                    End If
                    If Exist(1, "JISY08KF712", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7117'") = True Then
                        FLG3(15) = 1
                        TOTAL = TOTAL + 1
                    End If
                    If Exist(1, "JISY08K7", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7117'") = True Then
                        FLG3(16) = 1
                        TOTAL = TOTAL + 1
                    End If
                    If Exist(1, "JISY08KF712", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7118'") = True Then
                        FLG3(17) = 1
                        TOTAL = TOTAL + 1
                    End If
                    If Exist(1, "JISY08K7", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7118'") = True Then
                        FLG3(18) = 1
                        TOTAL = TOTAL + 1
                    End If
                    If Exist(1, "JISY08KF712", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7119'") = True Then
                        FLG3(19) = 1
                        TOTAL = TOTAL + 1
                    End If
                    If Exist(1, "JISY08K7", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7119'") = True Then
                        FLG3(20) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '②－4特定保健指導等実施者報告（動機づけ支援)(継続提供者）
                    If Exist(1, "JISY08KF722", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7217'") = True Then
                        FLG3(21) = 1
                        TOTAL = TOTAL + 1
                    End If
                    If Exist(1, "JISY08KF722", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7217Z'") = True Then
                        FLG3(22) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '②－4特定保健指導等実施者報告（動機づけ支援)(継続提供者）
                    If Exist(1, "JISY08K7", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7217'") = True Then
                        FLG3(23) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '②－1特定保健指導実施者報告（動機づけ支援）（実施者）
                    If Exist(1, "JISY08KF722", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7218'") = True Then
                        FLG3(24) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '②－1特定保健指導実施者報告（動機づけ支援）（実施者）
                    If Exist(1, "JISY08KF722", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7218Z'") = True Then
                        FLG3(25) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '②－1特定保健指導実施者報告（動機づけ支援）（実施者）
                    If Exist(1, "JISY08K7", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7218'") = True Then
                        FLG3(26) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '②－2特定保健指導実施者報告（動機づけ支援）（実施者）
                    If Exist(1, "JISY08KF722", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7219'") = True Then
                        FLG3(27) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '②－2特定保健指導実施者報告	（動機づけ支援）（実施者）（継続提供者）
                    If Exist(1, "JISY08KF722", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7219Z'") = True Then
                        FLG3(28) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '②－2特定保健指導実施者報告	（動機づけ支援）（被保険者（実施者）（継続提供者）)
                    If Exist(1, "JISY08K7", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7219'") = True Then
                        FLG3(29) = 1
                        TOTAL = TOTAL + 1
                    End If
                    If Exist(1, "JISY08KF722", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7227'") = True Then
                        FLG3(30) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '4-2　特定保健指導等実施者報告　（動機づけ支援）（実施者）
                    If Exist(1, "JISY08K7", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7227'") = True Then
                        FLG3(31) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '４－１－２　特定保健指導等実施者報告（動機づけ支援）（実施者）（移行支援）
                    If Exist(1, "JISY08KF722", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7228'") = True Then
                        FLG3(32) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '４－１－２　特定保健指導等実施者報告（動機づけ支援）（被保険者）（実施者）（移行支援）
                    If Exist(1, "JISY08K7", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7228'") = True Then
                        FLG3(33) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '４－２－２　特定保健指導等実施者報告（動機づけ支援）（実施者）（移行支援)（継続提供者）
                    If Exist(1, "JISY08KF722", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7229'") = True Then
                        FLG3(34) = 1
                        TOTAL = TOTAL + 1
                    End If
                    If Exist(1, "JISY08K7", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7229'") = True Then
                        FLG3(35) = 1
                        TOTAL = TOTAL + 1
                    End If
                    If Exist(1, "JISY08KF732", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7317'") = True Then
                        FLG3(36) = 1
                        TOTAL = TOTAL + 1
                    End If
                    If Exist(1, "JISY08K7", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7317'") = True Then
                        FLG3(37) = 1
                        TOTAL = TOTAL + 1
                    End If
                    If Exist(1, "JISY08KF732", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7318'") = True Then
                        FLG3(38) = 1
                        TOTAL = TOTAL + 1
                    End If
                    If Exist(1, "JISY08K7", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7318'") = True Then
                        FLG3(39) = 1
                        TOTAL = TOTAL + 1
                    End If
                    If Exist(1, "JISY08KF732", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7319'") = True Then
                        FLG3(40) = 1
                        TOTAL = TOTAL + 1
                    End If
                    If Exist(1, "JISY08K7", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7319'") = True Then
                        FLG3(41) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '④保健指導結果にかかる判定集計　情報提供 (移行支援）(実施者)
                    If Exist(1, "JISY08KF732", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7327'") = True Then
                        FLG3(42) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '　3－2　特定保健指導等実施者報告　情報提供(移行支援）(実施者)
                    If Exist(1, "JISY08K7", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7327'") = True Then
                        FLG3(43) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '　4－１－２　特定保健指導等実施者報告　(情報提供）（実施者）（移行支援）
                    If Exist(1, "JISY08KF732", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7328'") = True Then
                        FLG3(44) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '　4－１－２　特定保健指導等実施者報告　(情報提供）（被保険者）（実施者）（移行支援）
                    If Exist(1, "JISY08K7", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7328'") = True Then
                        FLG3(45) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '　4－1－2　特定保健指導実施者報告（情報提供）（実施者）（移行支援）（継続提供者）
                    If Exist(1, "JISY08KF732", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7329'") = True Then
                        FLG3(46) = 1
                        TOTAL = TOTAL + 1
                    End If
                    If Exist(1, "JISY08K7", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7329'") = True Then
                        FLG3(47) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '（情報提供）（移行支援）(継続提供者）
                    If Exist(1, "JISY08KF742", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7417'") = True Then
                        FLG3(48) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '（情報提供）(移行支援）(継続提供者）
                    If Exist(1, "JISY08K7", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7417'") = True Then
                        FLG3(49) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '④－2　特定保健指導等実施者報告（情報提供）（実施者）（移行支援）（継続提供者）
                    If Exist(1, "JISY08KF742", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7418'") = True Then
                        FLG3(50) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '④－2　特定保健指導等実施者報告（情報提供）（被保険者）（実施者）（移行支援）(移行支援）(継続提供者）
                    If Exist(1, "JISY08K7", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7418'") = True Then
                        FLG3(51) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '④－２　特定保健指導等実施者報告（情報提供）（継続提供者）
                    If Exist(1, "JISY08KF742", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7419'") = True Then
                        FLG3(52) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '　4－2　特定保健指導等実施者報告（情報提供）（被保険者）（継続提供者）
                    If Exist(1, "JISY08K7", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='7419'") = True Then
                        FLG3(53) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '  特定健康診査受診結果報告書個別報告書(情報提供）
                    If Exist(1, "JISY07011", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And DIV =9") = True Then
                        ' DIV =9, 10 and 11 of JISY07011 go to FLG3(54) to FLG3(56).
                        FLG3(54) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '  特定健康診査受診結果報告書個別報告書(動機づけ支援）
                    If Exist(1, "JISY07011", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And DIV =10") = True Then
                        FLG3(55) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '  特定健康診査受診結果報告書個別報告書(積極的支援）
                    If Exist(1, "JISY07011", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And DIV =11") = True Then
                        FLG3(56) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '① - ２　特定保健指導対象者選定台帳(情報提供）
                    If Exist(1, "JISY1011", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And DIV =2") = True Then
                        FLG3(57) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '① - ３　特定保健指導対象者選定台帳(動機づけ支援）
                    If Exist(1, "JISY1011", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And DIV =3") = True Then
                        FLG3(58) = 1
                        TOTAL = TOTAL + 1
                    End If
                    If Exist(1, "JISY12", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And DIV =1") = True Then
                        FLG3(59) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '①－1特定保健指導等により改善された者の判定結果(積極的支援）（移行あり）
                    If Exist(1, "JISY08KF712", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='711A'") = True Then
                        ' KBN values containing the letter A, such as '711A' and '721AZ', are
                        ' literal text like the others. '721A' and '721AZ' are probed separately
                        ' and set FLG3(62) and FLG3(63).
                        FLG3(60) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '①特定保健指導等実施者報告（積極的支援）（移行あり）
                    If Exist(1, "JISY08K7", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='711A'") = True Then
                        FLG3(61) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '②－1特定保健指導等により改善された者の判定結果(動機づけ支援）（移行あり）
                    If Exist(1, "JISY08KF722", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='721A'") = True Then
                        FLG3(62) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '②特定保健指導等により改善された者の判定集計（継続分）(動機づけ）（移行あり）
                    If Exist(1, "JISY08KF722", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='721AZ'") = True Then
                        FLG3(63) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '①－２特定保健指導等実施者報告（動機づけ支援）（移行あり）
                    If Exist(1, "JISY08K7", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='721A'") = True Then
                        FLG3(64) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '②－２特定保健指導により改善された者の判定集計（動機づけ支援)（移行あり）（継続分）
                    If Exist(1, "JISY08KF722", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='722A'") = True Then
                        FLG3(65) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '①特定保健指導実施者報告（動機づけ支援（移行あり）（継続分）
                    If Exist(1, "JISY08K7", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='722A'") = True Then
                        FLG3(66) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '２－１　保健指導結果にかかる判定集計（移行支援)
                    If Exist(1, "JISY08KF732", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='731A'") = True Then
                        FLG3(67) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '２－１　特定保健指導等実施者報告（移行支援）（継続分）
                    If Exist(1, "JISY08K7", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='731A'") = True Then
                        FLG3(68) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '２－２　保健指導結果にかかる判定集計（移行支援)（継続分）
                    If Exist(1, "JISY08KF732", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='732A'") = True Then
                        FLG3(69) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '２－２　特定保健指導等実施者報告（移行支援）（継続分）
                    If Exist(1, "JISY08K7", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='732A'") = True Then
                        FLG3(70) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '①－１　特定保健指導等実施者報告（動機づけ支援）（対象者）（移行支援）（継続分）
                    If Exist(1, "JISY08KF742", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='741A'") = True Then
                        FLG3(71) = 1
                        TOTAL = TOTAL + 1
                    End If
                    ''①－２特定保健指導等実施者報告（動機づけ支援）（対象者以外）（移行支援）（継続分)
                    If Exist(1, "JISY08K7", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And KBN ='741A'") = True Then
                        FLG3(72) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '特定健康診査受診結果報告書個別報告書
                    If Exist(1, "JISY07011", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And DIV =12") = True Then
                        FLG3(73) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '特定健康診査受診結果報告書個別報告書
                    If Exist(1, "JISY07011", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And DIV =13") = True Then
                        FLG3(74) = 1
                        TOTAL = TOTAL + 1
                    End If
                    '特定健康診査受診結果報告書個別報告書
                    If Exist(1, "JISY07011", "HCD", "NENDO ='" & gNENDO & "' And TCD =" & dr1("TCD") & " And HCD =" & dr1("HCD") & " And DIV =14") = True Then
                        FLG3(75) = 1
                        ' FLG3(75) is the last slot set. FLG3(76) to FLG3(99) remain 0 and are
                        ' written to FLG376 to FLG399.
                        TOTAL = TOTAL + 1
                    End If
                    '-------------更新開始---------------
                    strSQL4 = ""

                    ' Builds one statement that overwrites 297 flag columns, TOTAL and 削除後TOTAL.
                    ' Every flag column is written on every pass, whether its slot was set or not,
                    ' so the row reflects only this run's probes.
                    strSQL4 &= "Update 実績有無表"


                    ' II goes back to 1 here; the clearing loop left it at 100.
                    II = 1
                    Do

                        ' Only the first column gets the Set keyword. Every later column,
                        ' including all FLG2 and FLG3 ones, starts with a comma. Example start:
                        ' Update 実績有無表 Set FLG01=1,FLG02=0,FLG03=0 and so on.
                        If II = 1 Then
                            ' Format with "00" zero-pads to two digits, so II = 1 gives FLG01 and
                            ' II = 99 gives FLG99. The column names depend on this padding.
                            strSQL4 &= " Set FLG" & Format(II, "00") & "=" & FLG(II)
                        Else
                            strSQL4 &= ",FLG" & Format(II, "00") & "=" & FLG(II)
                        End If

                        II = II + 1
                    Loop Until II = 100

                    ' Resetting II is required. The previous loop leaves it at 100, and running
                    ' the body with II = 100 would index FLG2(100), past the upper bound 99, and
                    ' raise an exception.
                    II = 1
                    Do

                        ' The prefix FLG2 plus the padded index gives names FLG201 to FLG299; for
                        ' example II = 5 with an unset slot appends ,FLG205=0.
                        strSQL4 &= ",FLG2" & Format(II, "00") & "=" & FLG2(II)

                        II = II + 1
                    Loop Until II = 100

                    ' Same reset as before the FLG2 loop, needed for the same out-of-range reason
                    ' with FLG3.
                    II = 1
                    Do

                        ' Produces FLG301 to FLG399. 実績有無表 must have every one of these columns,
                        ' or the statement fails and the exception leaves through the Catch block.
                        strSQL4 &= ",FLG3" & Format(II, "00") & "=" & FLG3(II)

                        II = II + 1
                    Loop Until II = 100

                    ' TOTAL comes from the count gathered while probing this HCD, so it matches
                    ' the number of flag columns set to 1 in this same statement.
                    strSQL4 &= ",TOTAL = " & TOTAL
                    ' 削除後TOTAL is set to 0 on every rewritten row, regardless of the new TOTAL.
                    strSQL4 &= ",削除後TOTAL = 0" ''エラーデータを削除するため

                    ' The WHERE clause repeats the NENDO literal and uses dr1's TCD and HCD, so it
                    ' targets the same key the inner lookup found.
                    strSQL4 &= " Where NENDO ='" & gNENDO & "'"
                    strSQL4 &= "   And   TCD = " & dr1("TCD")
                    strSQL4 &= "   And   HCD = " & dr1("HCD")

                    strSQL4 &= ";"
                    ' Issued once per processed HCD, before the next outer row is read from dr.
                    db.ExecuteSql(strSQL4, -1)


                    '-------------更新終了---------------
                End If
                ' Runs on every outer pass, whether or not a 実績有無表 row was found, so no inner
                ' reader is left open when the next lookup assigns dr1.
                dr1.Dispose()

            Loop
            ' Closes the outer reader once every selected HCD has been handled.
            dr.Dispose()
            If String.IsNullOrEmpty(strMSG) And MaxTCD = 0 Then
            End If
            ' On the normal path strMSG decides the result. Empty gives True; anything else goes
            ' to the log branch and ret stays False.
            If String.IsNullOrEmpty(strMSG) Then
                ret = True

            Else

                ' The log text is the method name, one space, then the message.
                Call cm.LogWrite(String.Format("{0} {1}", MethodName, strMSG))

            End If


        Catch ex As Exception
            ' Sends cm.LogWrite the method name, a fixed note and the exception text in
            ' parentheses, before the exception is rethrown.
            Call cm.LogWrite(String.Format("{0}  {1} ({2})", MethodName, "例外が発生しました", ex.Message))
            ' Wraps the failure in a new Exception whose message starts with the method name and
            ' whose InnerException is the original. Callers keep access to the original error
            ' through it, and errors never come back as a False return.
            Throw New Exception(String.Format("{0} {1}", MethodName, ex.Message), ex)

        Finally
            ' Runs on both paths. A reader is Nothing only if its query was never reached. On the
            ' normal path both readers were already disposed above and are disposed again here.
            If dr1 IsNot Nothing Then dr1.Dispose()
            If dr IsNot Nothing Then dr.Dispose()
        End Try


        ' Reached only on the normal path, because the Catch block always throws.
        Return ret


        '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    End Function

End Class
