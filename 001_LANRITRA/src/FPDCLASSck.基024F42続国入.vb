Partial Public Class FPDCLASSck


    ''' <summary>
    ''' 基024F42続国入 
    ''' </summary>
    ''' <param name="pﾈﾝﾄﾞ"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function 基024F42続国入(ByVal pﾈﾝﾄﾞ As String) As Boolean
        Const BLOKCNT As Integer = 25

        基024F42続国入 = False

        Try

            ' If the array was never assigned, the function returns False without touching the
            ' database. Otherwise it returns True, even when no record qualified.
            If 様式24HF042WK Is Nothing Then Exit Function
            Dim SQL As String = ""
            Dim WC As String
            Dim WF As String
            Dim RC As Integer
            For I As Integer = 0 To 様式24HF042WK.GetLength(1) - 1
                ' The loop stops at the first record whose field 0 is Nothing or whose field 1 is
                ' empty. Visual Basic treats a Nothing string as equal to "", so a Nothing in
                ' field 1 also stops it. Records after such a gap are never read, so records must
                ' be packed from index 0 with no holes.
                If 様式24HF042WK(0, I) Is Nothing OrElse 様式24HF042WK(1, I) = "" Then Exit For
                ' The test below joins its two parts with And, not AndAlso, so the lookup runs for
                ' every record read. Fields 1 and 2 also go through Long.Parse even when field 3
                ' is not 2, so a non-numeric code in any record throws and ends the whole run.
                ' Field 3 is a string compared with the number 2, so Visual Basic converts it to a
                ' number; a non-numeric status throws instead of counting as unequal.
                WC = 様式24HF042WK(0, I)

                'チェック赤削除対象外?
                If ワーク参照2("CONTL", "SEL", "NENDO='" & Date.Parse(pﾈﾝﾄﾞ).ToString("yyyyMMdd") & "' AND TCD=" & _
                        Long.Parse(様式24HF042WK(1, I)).ToString() & " AND HCD=" & Long.Parse(様式24HF042WK(2, I)).ToString(), 0) = 1 And (様式24HF042WK(3, I)) = 2 Then

                    ' pﾈﾝﾄﾞ is parsed as a date once per record. An unparsable value therefore
                    ' throws at the first record reached, but goes unnoticed when the array holds
                    ' no usable record. The lookup gets the year as yyyyMMdd, while the UPDATE
                    ' below compares 年度 with pﾈﾝﾄﾞ exactly as passed, so the two filters receive
                    ' the same value in different text forms.
                    WF = ""
                    WF = ""
                    SQL = ""
                    SQL &= "UPDATE 様式24HF042N"
                    SQL &= "   SET "

                    ' WF is empty for this first assignment and "," from here on, so the SET list
                    ' has no leading comma. Whichever assignment comes first must run while WF is
                    ' still empty.
                    SQL &= WF & "H11201 = " & Val(様式24HF042WK(18, I)) '1-H112 区分1 医科
                    WF = ","                                            '1-H112 区分1 医科
                    ' Val reads only the leading number of a field and returns 0 for an empty one.
                    ' For example, "1500" gives 1500, "" gives 0, and "1,500" gives 1 because Val
                    ' stops at the comma. A malformed amount is therefore written as 0 or a
                    ' truncated figure rather than raising an error.
                    SQL &= WF & "H11501 = " & Val(様式24HF042WK(19, I)) '1-H115 区分1 DPC
                    WF = ","                                            '1-H115 区分1 DPC
                    SQL &= WF & "H11801 = " & Val(様式24HF042WK(20, I)) '1-H118 区分1 調剤
                    WF = ","                                            '1-H118 区分1 調剤
                    SQL &= WF & "H13101 = " & Val(様式24HF042WK(24, I)) '1-H131 区分1 居宅療養管理指導
                    WF = ","                                            '1-H131 区分1 居宅療養管理指導
                    SQL &= WF & "H22101 = " & Val(様式24HF042WK(25, I)) '1-H221 区分1 肝炎治療受診者調整分
                    WF = ","                                            '1-H221 区分1 肝炎治療受診者調整分
                    SQL &= WF & "H13201 = " & Val(様式24HF042WK(26, I)) '1-H132 区分1 入院時食事・生活療養費（標準負担額（減額後））
                    WF = ","                                            '1-H132 区分1 入院時食事・生活療養費（標準負担額（減額後））
                    SQL &= WF & "H13301 = " & Val(様式24HF042WK(27, I)) '1-H133 区分1 入院時食事・生活療養費（標準負担額（食事代等負担額））
                    WF = ","                                            '1-H133 区分1 入院時食事・生活療養費（標準負担額（食事代等負担額））
                    SQL &= WF & "H13401 = " & Val(様式24HF042WK(28, I)) '1-H134 区分1 訪問看護
                    WF = ","                                            '1-H134 区分1 訪問看護
                    SQL &= WF & "H22201 = " & Val(様式24HF042WK(29, I)) '1-H222 区分1 訪問看護（肝炎治療受診者調整分）
                    WF = ","                                            '1-H222 区分1 訪問看護（肝炎治療受診者調整分）
                    SQL &= WF & "H13501 = " & Val(様式24HF042WK(30, I)) '1-H135 区分1 看護小規模多機能型居宅介護
                    WF = ","                                            '1-H135 区分1 看護小規模多機能型居宅介護
                    SQL &= WF & "H13601 = " & Val(様式24HF042WK(31, I)) '1-H136 区分1 認知症対応型共同生活介護
                    WF = ","                                            '1-H136 区分1 認知症対応型共同生活介護
                    SQL &= WF & "H13701 = " & Val(様式24HF042WK(32, I)) '1-H137 区分1 特定施設入居者生活介護
                    WF = ","                                            '1-H137 区分1 特定施設入居者生活介護
                    SQL &= WF & "H22301 = " & Val(様式24HF042WK(33, I)) '1-H223 区分1 特定施設入居者生活介護（肝炎治療受診者調整分）
                    WF = ","                                            '1-H223 区分1 特定施設入居者生活介護（肝炎治療受診者調整分）
                    SQL &= WF & "H13801 = " & Val(様式24HF042WK(34, I)) '1-H138 区分1 施設等入所者
                    WF = ","                                            '1-H138 区分1 施設等入所者
                    SQL &= WF & "H13901 = " & Val(様式24HF042WK(35, I)) '1-H139 区分1 施設等通所者
                    WF = ","                                            '1-H139 区分1 施設等通所者
                    SQL &= WF & "H14001 = " & Val(様式24HF042WK(36, I)) '1-H140 区分1 施設等入所者の食事・生活療養費
                    WF = ","                                            '1-H140 区分1 施設等入所者の食事・生活療養費
                    SQL &= WF & "H15201 = " & Val(様式24HF042WK(37, I)) '1-H152 区分1 高額療養費
                    WF = ","                                            '1-H152 区分1 高額療養費
                    SQL &= WF & "H15501 = " & Val(様式24HF042WK(38, I)) '1-H155 区分1 高額介護(介)療養費
                    WF = ","                                            '1-H155 区分1 高額介護(介)療養費
                    SQL &= WF & "H15801 = " & Val(様式24HF042WK(39, I)) '1-H158 区分1 高額介護予防(支)療養費
                    WF = ","                                            '1-H158 区分1 高額介護予防(支)療養費
                    ' Each category block starts 39 columns after the previous one. For example,
                    ' 医科 is read from 18, 57, 96 and 135 for categories 1 to 4, and 居宅療養管理指導 from
                    ' 24, 63, 102 and 141. Columns 21 to 23 of each block are not read here.
                    SQL &= WF & "H11202 = " & Val(様式24HF042WK(57, I)) '2-H112 区分2 医科
                    WF = ","                                            '2-H112 区分2 医科
                    SQL &= WF & "H11502 = " & Val(様式24HF042WK(58, I)) '2-H115 区分2 DPC
                    WF = ","                                            '2-H115 区分2 DPC
                    SQL &= WF & "H11802 = " & Val(様式24HF042WK(59, I)) '2-H118 区分2 調剤
                    WF = ","                                            '2-H118 区分2 調剤
                    SQL &= WF & "H13102 = " & Val(様式24HF042WK(63, I)) '2-H131 区分2 居宅療養管理指導
                    WF = ","                                            '2-H131 区分2 居宅療養管理指導
                    SQL &= WF & "H22102 = " & Val(様式24HF042WK(64, I)) '2-H221 区分2 肝炎治療受診者調整分
                    WF = ","                                            '2-H221 区分2 肝炎治療受診者調整分
                    SQL &= WF & "H13202 = " & Val(様式24HF042WK(65, I)) '2-H132 区分2 入院時食事・生活療養費（標準負担額（減額後））
                    WF = ","                                            '2-H132 区分2 入院時食事・生活療養費（標準負担額（減額後））
                    SQL &= WF & "H13302 = " & Val(様式24HF042WK(66, I)) '2-H133 区分2 入院時食事・生活療養費（標準負担額（食事代等負担額））
                    WF = ","                                            '2-H133 区分2 入院時食事・生活療養費（標準負担額（食事代等負担額））
                    SQL &= WF & "H13402 = " & Val(様式24HF042WK(67, I)) '2-H134 区分2 訪問看護
                    WF = ","                                            '2-H134 区分2 訪問看護
                    SQL &= WF & "H22202 = " & Val(様式24HF042WK(68, I)) '2-H222 区分2 訪問看護（肝炎治療受診者調整分）
                    WF = ","                                            '2-H222 区分2 訪問看護（肝炎治療受診者調整分）
                    SQL &= WF & "H13502 = " & Val(様式24HF042WK(69, I)) '2-H135 区分2 看護小規模多機能型居宅介護
                    WF = ","                                            '2-H135 区分2 看護小規模多機能型居宅介護
                    SQL &= WF & "H13602 = " & Val(様式24HF042WK(70, I)) '2-H136 区分2 認知症対応型共同生活介護
                    WF = ","                                            '2-H136 区分2 認知症対応型共同生活介護
                    SQL &= WF & "H13702 = " & Val(様式24HF042WK(71, I)) '2-H137 区分2 特定施設入居者生活介護
                    WF = ","                                            '2-H137 区分2 特定施設入居者生活介護
                    SQL &= WF & "H22302 = " & Val(様式24HF042WK(72, I)) '2-H223 区分2 特定施設入居者生活介護（肝炎治療受診者調整分）
                    WF = ","                                            '2-H223 区分2 特定施設入居者生活介護（肝炎治療受診者調整分）
                    SQL &= WF & "H13802 = " & Val(様式24HF042WK(73, I)) '2-H138 区分2 施設等入所者
                    WF = ","                                            '2-H138 区分2 施設等入所者
                    SQL &= WF & "H13902 = " & Val(様式24HF042WK(74, I)) '2-H139 区分2 施設等通所者
                    WF = ","                                            '2-H139 区分2 施設等通所者
                    SQL &= WF & "H14002 = " & Val(様式24HF042WK(75, I)) '2-H140 区分2 施設等入所者の食事・生活療養費
                    WF = ","                                            '2-H140 区分2 施設等入所者の食事・生活療養費
                    SQL &= WF & "H15202 = " & Val(様式24HF042WK(76, I)) '2-H152 区分2 高額療養費
                    WF = ","                                            '2-H152 区分2 高額療養費
                    SQL &= WF & "H15502 = " & Val(様式24HF042WK(77, I)) '2-H155 区分2 高額介護(介)療養費
                    WF = ","                                            '2-H155 区分2 高額介護(介)療養費
                    SQL &= WF & "H15802 = " & Val(様式24HF042WK(78, I)) '2-H158 区分2 高額介護予防(支)療養費
                    WF = ","                                            '2-H158 区分2 高額介護予防(支)療養費
                    SQL &= WF & "H11203 = " & Val(様式24HF042WK(96, I)) '3-H112 区分3 医科
                    WF = ","                                            '3-H112 区分3 医科
                    SQL &= WF & "H11503 = " & Val(様式24HF042WK(97, I)) '3-H115 区分3 DPC
                    WF = ","                                            '3-H115 区分3 DPC
                    SQL &= WF & "H11803 = " & Val(様式24HF042WK(98, I)) '3-H118 区分3 調剤
                    WF = ","                                            '3-H118 区分3 調剤
                    SQL &= WF & "H13103 = " & Val(様式24HF042WK(102, I)) '3-H131 区分3 居宅療養管理指導
                    WF = ","                                            '3-H131 区分3 居宅療養管理指導
                    SQL &= WF & "H22103 = " & Val(様式24HF042WK(103, I)) '3-H221 区分3 肝炎治療受診者調整分
                    WF = ","                                            '3-H221 区分3 肝炎治療受診者調整分
                    SQL &= WF & "H13203 = " & Val(様式24HF042WK(104, I)) '3-H132 区分3 入院時食事・生活療養費（標準負担額（減額後））
                    WF = ","                                            '3-H132 区分3 入院時食事・生活療養費（標準負担額（減額後））
                    SQL &= WF & "H13303 = " & Val(様式24HF042WK(105, I)) '3-H133 区分3 入院時食事・生活療養費（標準負担額（食事代等負担額））
                    WF = ","                                            '3-H133 区分3 入院時食事・生活療養費（標準負担額（食事代等負担額））
                    SQL &= WF & "H13403 = " & Val(様式24HF042WK(106, I)) '3-H134 区分3 訪問看護
                    WF = ","                                            '3-H134 区分3 訪問看護
                    SQL &= WF & "H22203 = " & Val(様式24HF042WK(107, I)) '3-H222 区分3 訪問看護（肝炎治療受診者調整分）
                    WF = ","                                            '3-H222 区分3 訪問看護（肝炎治療受診者調整分）
                    SQL &= WF & "H13503 = " & Val(様式24HF042WK(108, I)) '3-H135 区分3 看護小規模多機能型居宅介護
                    WF = ","                                            '3-H135 区分3 看護小規模多機能型居宅介護
                    SQL &= WF & "H13603 = " & Val(様式24HF042WK(109, I)) '3-H136 区分3 認知症対応型共同生活介護
                    WF = ","                                            '3-H136 区分3 認知症対応型共同生活介護
                    SQL &= WF & "H13703 = " & Val(様式24HF042WK(110, I)) '3-H137 区分3 特定施設入居者生活介護
                    WF = ","                                            '3-H137 区分3 特定施設入居者生活介護
                    SQL &= WF & "H22303 = " & Val(様式24HF042WK(111, I)) '3-H223 区分3 特定施設入居者生活介護（肝炎治療受診者調整分）
                    WF = ","                                            '3-H223 区分3 特定施設入居者生活介護（肝炎治療受診者調整分）
                    SQL &= WF & "H13803 = " & Val(様式24HF042WK(112, I)) '3-H138 区分3 施設等入所者
                    WF = ","                                            '3-H138 区分3 施設等入所者
                    SQL &= WF & "H13903 = " & Val(様式24HF042WK(113, I)) '3-H139 区分3 施設等通所者
                    WF = ","                                            '3-H139 区分3 施設等通所者
                    SQL &= WF & "H14003 = " & Val(様式24HF042WK(114, I)) '3-H140 区分3 施設等入所者の食事・生活療養費
                    WF = ","                                            '3-H140 区分3 施設等入所者の食事・生活療養費
                    SQL &= WF & "H15203 = " & Val(様式24HF042WK(115, I)) '3-H152 区分3 高額療養費
                    WF = ","                                            '3-H152 区分3 高額療養費
                    SQL &= WF & "H15503 = " & Val(様式24HF042WK(116, I)) '3-H155 区分3 高額介護(介)療養費
                    WF = ","                                            '3-H155 区分3 高額介護(介)療養費
                    SQL &= WF & "H15803 = " & Val(様式24HF042WK(117, I)) '3-H158 区分3 高額介護予防(支)療養費
                    WF = ","                                            '3-H158 区分3 高額介護予防(支)療養費
                    SQL &= WF & "H11204 = " & Val(様式24HF042WK(135, I)) '4-H112 区分4 医科
                    WF = ","                                            '4-H112 区分4 医科
                    SQL &= WF & "H11504 = " & Val(様式24HF042WK(136, I)) '4-H115 区分4 DPC
                    WF = ","                                            '4-H115 区分4 DPC
                    SQL &= WF & "H11804 = " & Val(様式24HF042WK(137, I)) '4-H118 区分4 調剤
                    WF = ","                                            '4-H118 区分4 調剤
                    SQL &= WF & "H13104 = " & Val(様式24HF042WK(141, I)) '4-H131 区分4 居宅療養管理指導
                    WF = ","                                            '4-H131 区分4 居宅療養管理指導
                    SQL &= WF & "H22104 = " & Val(様式24HF042WK(142, I)) '4-H221 区分4 肝炎治療受診者調整分
                    WF = ","                                            '4-H221 区分4 肝炎治療受診者調整分
                    SQL &= WF & "H13204 = " & Val(様式24HF042WK(143, I)) '4-H132 区分4 入院時食事・生活療養費（標準負担額（減額後））
                    WF = ","                                            '4-H132 区分4 入院時食事・生活療養費（標準負担額（減額後））
                    SQL &= WF & "H13304 = " & Val(様式24HF042WK(144, I)) '4-H133 区分4 入院時食事・生活療養費（標準負担額（食事代等負担額））
                    WF = ","                                            '4-H133 区分4 入院時食事・生活療養費（標準負担額（食事代等負担額））
                    SQL &= WF & "H13404 = " & Val(様式24HF042WK(145, I)) '4-H134 区分4 訪問看護
                    WF = ","                                            '4-H134 区分4 訪問看護
                    SQL &= WF & "H22204 = " & Val(様式24HF042WK(146, I)) '4-H222 区分4 訪問看護（肝炎治療受診者調整分）
                    WF = ","                                            '4-H222 区分4 訪問看護（肝炎治療受診者調整分）
                    SQL &= WF & "H13504 = " & Val(様式24HF042WK(147, I)) '4-H135 区分4 看護小規模多機能型居宅介護
                    WF = ","                                            '4-H135 区分4 看護小規模多機能型居宅介護
                    SQL &= WF & "H13604 = " & Val(様式24HF042WK(148, I)) '4-H136 区分4 認知症対応型共同生活介護
                    WF = ","                                            '4-H136 区分4 認知症対応型共同生活介護
                    SQL &= WF & "H13704 = " & Val(様式24HF042WK(149, I)) '4-H137 区分4 特定施設入居者生活介護
                    WF = ","                                            '4-H137 区分4 特定施設入居者生活介護
                    SQL &= WF & "H22304 = " & Val(様式24HF042WK(150, I)) '4-H223 区分4 特定施設入居者生活介護（肝炎治療受診者調整分）
                    WF = ","                                            '4-H223 区分4 特定施設入居者生活介護（肝炎治療受診者調整分）
                    SQL &= WF & "H13804 = " & Val(様式24HF042WK(151, I)) '4-H138 区分4 施設等入所者
                    WF = ","                                            '4-H138 区分4 施設等入所者
                    SQL &= WF & "H13904 = " & Val(様式24HF042WK(152, I)) '4-H139 区分4 施設等通所者
                    WF = ","                                            '4-H139 区分4 施設等通所者
                    SQL &= WF & "H14004 = " & Val(様式24HF042WK(153, I)) '4-H140 区分4 施設等入所者の食事・生活療養費
                    WF = ","                                            '4-H140 区分4 施設等入所者の食事・生活療養費
                    SQL &= WF & "H15204 = " & Val(様式24HF042WK(154, I)) '4-H152 区分4 高額療養費
                    WF = ","                                            '4-H152 区分4 高額療養費
                    SQL &= WF & "H15504 = " & Val(様式24HF042WK(155, I)) '4-H155 区分4 高額介護(介)療養費
                    WF = ","                                            '4-H155 区分4 高額介護(介)療養費
                    SQL &= WF & "H15804 = " & Val(様式24HF042WK(156, I)) '4-H158 区分4 高額介護予防(支)療養費
                    WF = ","                                            '4-H158 区分4 高額介護予防(支)療養費
                    ' The combined block starts 38 columns after category 4, not 39. For example,
                    ' 医科 135 becomes 173 and 居宅療養管理指導 141 becomes 179.
                    SQL &= WF & "H112I = " & Val(様式24HF042WK(173, I)) 'H112I 医科(イ)
                    WF = ","                                            'H112I 医科(イ)
                    SQL &= WF & "H115I = " & Val(様式24HF042WK(174, I)) 'H115I DPC
                    WF = ","                                            'H115I DPC
                    SQL &= WF & "H118I = " & Val(様式24HF042WK(175, I)) 'H118I 調剤
                    WF = ","                                            'H118I 調剤
                    SQL &= WF & "H131I = " & Val(様式24HF042WK(179, I)) 'H131I 居宅療養管理指導
                    WF = ","                                            'H131I 居宅療養管理指導
                    SQL &= WF & "H221I = " & Val(様式24HF042WK(180, I)) 'H221I 肝炎治療受診者調整分
                    WF = ","                                            'H221I 肝炎治療受診者調整分
                    SQL &= WF & "H132I = " & Val(様式24HF042WK(181, I)) 'H132I 入院時食事・生活療養費（標準負担額（減額後））
                    WF = ","                                            'H132I 入院時食事・生活療養費（標準負担額（減額後））
                    SQL &= WF & "H133I = " & Val(様式24HF042WK(182, I)) 'H133I 入院時食事・生活療養費（標準負担額（食事代等負担額））
                    WF = ","                                            'H133I 入院時食事・生活療養費（標準負担額（食事代等負担額））
                    SQL &= WF & "H134I = " & Val(様式24HF042WK(183, I)) 'H134I 訪問看護
                    WF = ","                                            'H134I 訪問看護
                    SQL &= WF & "H222I = " & Val(様式24HF042WK(184, I)) 'H222I 訪問看護（肝炎治療受診者調整分）
                    WF = ","                                            'H222I 訪問看護（肝炎治療受診者調整分）
                    SQL &= WF & "H135I = " & Val(様式24HF042WK(185, I)) 'H135I 看護小規模多機能型居宅介護
                    WF = ","                                            'H135I 看護小規模多機能型居宅介護
                    SQL &= WF & "H136I = " & Val(様式24HF042WK(186, I)) 'H136I 認知症対応型共同生活介護
                    WF = ","                                            'H136I 認知症対応型共同生活介護
                    SQL &= WF & "H137I = " & Val(様式24HF042WK(187, I)) 'H137I 特定施設入居者生活介護
                    WF = ","                                            'H137I 特定施設入居者生活介護
                    SQL &= WF & "H223I = " & Val(様式24HF042WK(188, I)) 'H223I 特定施設入居者生活介護（肝炎治療受診者調整分）
                    WF = ","                                            'H223I 特定施設入居者生活介護（肝炎治療受診者調整分）
                    SQL &= WF & "H138I = " & Val(様式24HF042WK(189, I)) 'H138I 施設等入所者
                    WF = ","                                            'H138I 施設等入所者
                    SQL &= WF & "H139I = " & Val(様式24HF042WK(190, I)) 'H139I 施設等通所者
                    WF = ","                                            'H139I 施設等通所者
                    SQL &= WF & "H140I = " & Val(様式24HF042WK(191, I)) 'H140I 施設等入所者の食事・生活療養費
                    WF = ","                                            'H140I 施設等入所者の食事・生活療養費
                    SQL &= WF & "H152I = " & Val(様式24HF042WK(192, I)) 'H152I 高額療養費
                    WF = ","                                            'H152I 高額療養費
                    SQL &= WF & "H155I = " & Val(様式24HF042WK(193, I)) 'H155I 高額介護(介)療養費
                    WF = ","                                            'H155I 高額介護(介)療養費
                    SQL &= WF & "H158I = " & Val(様式24HF042WK(194, I)) 'H158I 高額介護予防(支)療養費
                    WF = ","                                            'H158I 高額介護予防(支)療養費

                    SQL &= " WHERE "
                    ' Single quotes in pﾈﾝﾄﾞ are doubled so the literal stays closed; for example,
                    ' a'b is sent as 'a''b'.
                    SQL &= "年度 = '" & pﾈﾝﾄﾞ.Replace("'", "''") & "'"
                    ' Long.Parse drops leading zeros, so "013" is sent as 13, and it throws on
                    ' text that is not a number. These are the same parsed values that keyed the
                    ' CONTL lookup, so the lookup and the UPDATE address the same insurer.
                    SQL &= " AND 都道府県番号 = " & Long.Parse(様式24HF042WK(1, I)).ToString()
                    SQL &= " AND 保険者番号 = " & Long.Parse(様式24HF042WK(2, I)).ToString()

                    ' Each qualifying record is sent as its own statement. If a later record
                    ' throws, updates already executed for earlier records are not undone here.
                    ' DBC is declared As Object, so ExecuteSql5 is resolved at run time.
                    RC = DBC.ExecuteSql5(SQL)

                End If

            Next


            基024F42続国入 = True
        Catch ex As Exception
            ' The function name is prefixed to the message and the original exception is kept as
            ' the inner exception, so a caller can tell which of the two report tables failed.
            Throw New Exception("基024F42続国入 " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' 基024F43続国入 
    ''' </summary>
    ''' <param name="pﾈﾝﾄﾞ"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function 基024F43続国入(ByVal pﾈﾝﾄﾞ As String) As Boolean
        Const BLOKCNT As Integer = 25

        基024F43続国入 = False

        Try

            ' As in 基024F42続国入, an unassigned array makes the function return False without any
            ' database call; otherwise it returns True, even when nothing was updated.
            If 様式24HF043WK Is Nothing Then Exit Function
            Dim SQL As String = ""

            Dim WC As String
            Dim WF As String
            Dim RC As Integer

            For I As Integer = 0 To 様式24HF043WK.GetLength(1) - 1
                ' The same stop rule applies: the first record with a Nothing field 0, or an empty
                ' or Nothing field 1, ends the loop, and later records are never read.
                If 様式24HF043WK(0, I) Is Nothing OrElse 様式24HF043WK(1, I) = "" Then Exit For
                ' The same And test follows, so the lookup runs for every record read. Long.Parse
                ' of fields 1 and 2 and the numeric conversion of field 3 can throw even for
                ' records that would not be updated.
                WC = 様式24HF043WK(0, I)

                'チェック赤削除対象外?
                If ワーク参照2("CONTL", "SEL", "NENDO='" & Date.Parse(pﾈﾝﾄﾞ).ToString("yyyyMMdd") & "' AND TCD=" & _
                        Long.Parse(様式24HF043WK(1, I)).ToString() & " AND HCD=" & Long.Parse(様式24HF043WK(2, I)).ToString(), 0) = 1 And (様式24HF043WK(3, I)) = 2 Then

                    WF = ""
                    WF = ""
                    SQL = ""
                    SQL &= "UPDATE 様式24HF043N"
                    SQL &= "   SET "

                    ' This uses the same 39-column stride as 基024F42続国入: 医科 is read from 21, 60,
                    ' 99 and 138, and the combined figure from 176, which is 38 after category 4.
                    ' Columns 21 to 23 and 40 to 42 of each block are exactly the positions
                    ' 基024F42続国入 skips in its own array. The first assignment must still run with
                    ' WF empty.
                    SQL &= WF & "H17201 = " & Val(様式24HF043WK(21, I)) '1-H172 区分1 医科
                    WF = ","                                            '1-H172 区分1 医科
                    SQL &= WF & "H17501 = " & Val(様式24HF043WK(22, I)) '1-H175 区分1 DPC
                    WF = ","                                            '1-H175 区分1 DPC
                    SQL &= WF & "H17801 = " & Val(様式24HF043WK(23, I)) '1-H178 区分1 調剤
                    WF = ","                                            '1-H178 区分1 調剤
                    ' The 薬剤料 group starts 17 columns after 医科 in each category. For example, 21
                    ' becomes 40 and 60 becomes 79, and the combined 薬剤料 is at 195, which is 19
                    ' after its 医科 at 176.
                    SQL &= WF & "H19201 = " & Val(様式24HF043WK(40, I)) '1-H192 区分1 薬剤料
                    WF = ","                                            '1-H192 区分1 薬剤料
                    SQL &= WF & "H19501 = " & Val(様式24HF043WK(41, I)) '1-H195 区分1 薬剤料（医科・歯科）
                    WF = ","                                            '1-H195 区分1 薬剤料（医科・歯科）
                    SQL &= WF & "H19801 = " & Val(様式24HF043WK(42, I)) '1-H198 区分1 薬剤料（訪問看護）
                    WF = ","                                            '1-H198 区分1 薬剤料（訪問看護）
                    SQL &= WF & "H17202 = " & Val(様式24HF043WK(60, I)) '2-H172 区分2 医科
                    WF = ","                                            '2-H172 区分2 医科
                    SQL &= WF & "H17502 = " & Val(様式24HF043WK(61, I)) '2-H175 区分2 DPC
                    WF = ","                                            '2-H175 区分2 DPC
                    SQL &= WF & "H17802 = " & Val(様式24HF043WK(62, I)) '2-H178 区分2 調剤
                    WF = ","                                            '2-H178 区分2 調剤
                    SQL &= WF & "H19202 = " & Val(様式24HF043WK(79, I)) '2-H192 区分2 薬剤料
                    WF = ","                                            '2-H192 区分2 薬剤料
                    SQL &= WF & "H19502 = " & Val(様式24HF043WK(80, I)) '2-H195 区分2 薬剤料（医科・歯科）
                    WF = ","                                            '2-H195 区分2 薬剤料（医科・歯科）
                    SQL &= WF & "H19802 = " & Val(様式24HF043WK(81, I)) '2-H198 区分2 薬剤料（訪問看護）
                    WF = ","                                            '2-H198 区分2 薬剤料（訪問看護）
                    SQL &= WF & "H17203 = " & Val(様式24HF043WK(99, I)) '3-H172 区分3 医科
                    WF = ","                                            '3-H172 区分3 医科
                    SQL &= WF & "H17503 = " & Val(様式24HF043WK(100, I)) '3-H175 区分3 DPC
                    WF = ","                                            '3-H175 区分3 DPC
                    SQL &= WF & "H17803 = " & Val(様式24HF043WK(101, I)) '3-H178 区分3 調剤
                    WF = ","                                            '3-H178 区分3 調剤
                    SQL &= WF & "H19203 = " & Val(様式24HF043WK(118, I)) '3-H192 区分3 薬剤料
                    WF = ","                                            '3-H192 区分3 薬剤料
                    SQL &= WF & "H19503 = " & Val(様式24HF043WK(119, I)) '3-H195 区分3 薬剤料（医科・歯科）
                    WF = ","                                            '3-H195 区分3 薬剤料（医科・歯科）
                    SQL &= WF & "H19803 = " & Val(様式24HF043WK(120, I)) '3-H198 区分3 薬剤料（訪問看護）
                    WF = ","                                            '3-H198 区分3 薬剤料（訪問看護）
                    SQL &= WF & "H17204 = " & Val(様式24HF043WK(138, I)) '4-H172 区分4 医科
                    WF = ","                                            '4-H172 区分4 医科
                    SQL &= WF & "H17504 = " & Val(様式24HF043WK(139, I)) '4-H175 区分4 DPC
                    WF = ","                                            '4-H175 区分4 DPC
                    SQL &= WF & "H17804 = " & Val(様式24HF043WK(140, I)) '4-H178 区分4 調剤
                    WF = ","                                            '4-H178 区分4 調剤
                    SQL &= WF & "H19204 = " & Val(様式24HF043WK(157, I)) '4-H192 区分4 薬剤料
                    WF = ","                                            '4-H192 区分4 薬剤料
                    SQL &= WF & "H19504 = " & Val(様式24HF043WK(158, I)) '4-H195 区分4 薬剤料（医科・歯科）
                    WF = ","                                            '4-H195 区分4 薬剤料（医科・歯科）
                    SQL &= WF & "H19804 = " & Val(様式24HF043WK(159, I)) '4-H198 区分4 薬剤料（訪問看護）
                    WF = ","                                            '4-H198 区分4 薬剤料（訪問看護）
                    SQL &= WF & "H172I = " & Val(様式24HF043WK(176, I)) 'H172I 医科(イ)
                    WF = ","                                            'H172I 医科(イ)
                    SQL &= WF & "H175I = " & Val(様式24HF043WK(177, I)) 'H175I DPC
                    WF = ","                                            'H175I DPC
                    SQL &= WF & "H178I = " & Val(様式24HF043WK(178, I)) 'H178I 調剤
                    WF = ","                                            'H178I 調剤
                    SQL &= WF & "H192I = " & Val(様式24HF043WK(195, I)) 'H192I 薬剤料
                    WF = ","                                            'H192I 薬剤料
                    SQL &= WF & "H195I = " & Val(様式24HF043WK(196, I)) 'H195I 薬剤料（医科・歯科）
                    WF = ","                                            'H195I 薬剤料（医科・歯科）
                    SQL &= WF & "H198I = " & Val(様式24HF043WK(197, I)) 'H198I 薬剤料（訪問看護）
                    WF = ","                                            'H198I 薬剤料（訪問看護）

                    SQL &= " WHERE "
                    ' pﾈﾝﾄﾞ is quoted as passed, with single quotes doubled, while the lookup
                    ' above used its yyyyMMdd form.
                    SQL &= "年度 = '" & pﾈﾝﾄﾞ.Replace("'", "''") & "'"
                    SQL &= " AND 都道府県番号 = " & Long.Parse(様式24HF043WK(1, I)).ToString()
                    SQL &= " AND 保険者番号 = " & Long.Parse(様式24HF043WK(2, I)).ToString()

                    ' Each record is its own statement, and earlier updates are not undone here if
                    ' a later record throws.
                    RC = DBC.ExecuteSql5(SQL)
                End If
            Next

            基024F43続国入 = True
        Catch ex As Exception
            ' The inner exception is kept, and the function name in the message identifies the
            ' 様式24HF043N update.
            Throw New Exception("基024F43続国入 " & ex.Message, ex)
        End Try

    End Function


End Class
