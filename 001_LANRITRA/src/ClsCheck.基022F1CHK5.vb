' Checks each insurer row from three joined yearly tables: for fourteen item pairs, the sum of
' three reported figures must not exceed a matching limit figure, and one result row per joined
' row is appended to the grid CHERRW. The SQL filter reads the values gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ and
' gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ together with the g選択 argument, so they must hold the wanted year, prefecture and
' insurer before the call. Every result row gets the key fields, pattern number 7 and a form
' label. For each check it then gets its code, the formatted sum, the formatted limit and a ○ or ×
' mark, in columns spaced 84 apart. OUTCNT is not declared here, so new rows follow whatever row
' count it holds on entry.
Option Explicit On

Imports System.Data.Odbc
Imports System.Data.OleDb

Partial Public Class ClsCheck

    '*****************************************************************************************************
    '    ２．診療報酬明細書等のチェック（被保険者入院用）
    '    ２．－１．入院情報
    '    〇 2-2表1
    '*****************************************************************************************************
    Public Function 基022F1CHK5(g選択 As Integer) As Boolean
        Dim ERR_Renamed As Boolean

        ' Starts as Nothing so the Finally block can tell whether a reader was ever opened.
        Dim reader As OdbcDataReader = Nothing
        Dim Strsql As String = ""
        Dim i As Integer

        ' Each column is aliased with its table prefix, such as tb1_年度, so the reader lookups
        ' below can tell apart same-named columns of the three joined tables.
        Strsql = "SELECT "
        Strsql += " tb1.年度 As tb1_年度"
        Strsql += ", tb1.都道府県番号 As tb1_都道府県番号"
        Strsql += ", tb1.保険者番号 As tb1_保険者番号"
        Strsql += ", tb1.H01402 As tb1_H01402"
        Strsql += ", tb1.H01802 As tb1_H01802"
        Strsql += ", tb1.H01403 As tb1_H01403"
        Strsql += ", tb1.H01803 As tb1_H01803"
        Strsql += ", tb1.H01404 As tb1_H01404"
        Strsql += ", tb1.H01804 As tb1_H01804"
        Strsql += ", tb1.H01501 As tb1_H01501"
        Strsql += ", tb1.H01901 As tb1_H01901"
        Strsql += ", tb1.H01502 As tb1_H01502"
        Strsql += ", tb1.H01902 As tb1_H01902"
        Strsql += ", tb1.H01503 As tb1_H01503"
        Strsql += ", tb1.H01903 As tb1_H01903"
        Strsql += ", tb1.H01504 As tb1_H01504"
        Strsql += ", tb1.H01904 As tb1_H01904"

        ' tb2 gives the first addend and the limit for the checks in the H05x/H06x groups, and the
        ' middle addend for the checks whose first addend and limit come from tb1.
        Strsql += ", tb2.H02402 As tb2_H02402"
        Strsql += ", tb2.H05402 As tb2_H05402"
        Strsql += ", tb2.H06402 As tb2_H06402"
        Strsql += ", tb2.H05802 As tb2_H05802"
        Strsql += ", tb2.H02403 As tb2_H02403"
        Strsql += ", tb2.H05403 As tb2_H05403"
        Strsql += ", tb2.H06403 As tb2_H06403"
        Strsql += ", tb2.H05803 As tb2_H05803"
        Strsql += ", tb2.H02404 As tb2_H02404"
        Strsql += ", tb2.H05404 As tb2_H05404"
        Strsql += ", tb2.H06404 As tb2_H06404"
        Strsql += ", tb2.H05804 As tb2_H05804"
        Strsql += ", tb2.H02501 As tb2_H02501"
        Strsql += ", tb2.H05501 As tb2_H05501"
        Strsql += ", tb2.H06501 As tb2_H06501"
        Strsql += ", tb2.H05901 As tb2_H05901"
        Strsql += ", tb2.H02502 As tb2_H02502"
        Strsql += ", tb2.H05502 As tb2_H05502"
        Strsql += ", tb2.H06502 As tb2_H06502"
        Strsql += ", tb2.H05902 As tb2_H05902"
        Strsql += ", tb2.H02503 As tb2_H02503"
        Strsql += ", tb2.H05503 As tb2_H05503"
        Strsql += ", tb2.H06503 As tb2_H06503"
        Strsql += ", tb2.H05903 As tb2_H05903"
        Strsql += ", tb2.H02504 As tb2_H02504"
        Strsql += ", tb2.H05504 As tb2_H05504"
        Strsql += ", tb2.H06504 As tb2_H06504"
        Strsql += ", tb2.H05904 As tb2_H05904"

        ' tb3 only gives the third addend of each sum; no limit is read from it.
        Strsql += ", tb3.H09402 As tb3_H09402"
        Strsql += ", tb3.H11402 As tb3_H11402"
        Strsql += ", tb3.H09403 As tb3_H09403"
        Strsql += ", tb3.H11403 As tb3_H11403"
        Strsql += ", tb3.H09404 As tb3_H09404"
        Strsql += ", tb3.H11404 As tb3_H11404"
        Strsql += ", tb3.H09501 As tb3_H09501"
        Strsql += ", tb3.H11501 As tb3_H11501"
        Strsql += ", tb3.H09502 As tb3_H09502"
        Strsql += ", tb3.H11502 As tb3_H11502"
        Strsql += ", tb3.H09503 As tb3_H09503"
        Strsql += ", tb3.H11503 As tb3_H11503"
        Strsql += ", tb3.H09504 As tb3_H09504"
        Strsql += ", tb3.H11504 As tb3_H11504"

        ' The joins below are inner joins on year, prefecture and insurer, so an insurer missing
        ' from any one of the three tables yields no row and gets no result row.
        Strsql += " FROM 様式22HF1 As tb1 "
        Strsql += " INNER JOIN 様式22HF12 As tb2 On tb1.年度 =  tb2.年度 AND tb1.都道府県番号 =  tb2.都道府県番号 AND tb1.保険者番号 =  tb2.保険者番号"
        Strsql += " INNER JOIN 様式22HF13 As tb3 On tb1.年度 =  tb3.年度 AND tb1.都道府県番号 =  tb3.都道府県番号 AND tb1.保険者番号 =  tb3.保険者番号"
        ' The year is inserted as a quoted text literal, while the prefecture and insurer numbers
        ' are inserted as bare numbers.
        Strsql += " where tb1.年度='" & gﾈﾝﾄﾞ & "'"
        Strsql += " AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString
        ' g選択 is placed in the SQL as a literal, so the database itself picks the branch. With 0
        ' the text reads "0=0 AND 保険者番号=…", which is only the one insurer, and "0=1" disables the
        ' other branch. With 1 only the second branch can hold. Any other value matches neither
        ' branch and returns no rows.
        Strsql += " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ")"
        ' The scalar subquery looks up the SEL flag in 保険者マスタ. If no master row exists, it yields
        ' NULL, the comparison with 1 is not true, and that insurer is left out.
        Strsql += " OR (" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "
        ERR_Renamed = False

        Try
            ' The reader from dbj.ExecuteSql2 is read forward once, one joined row per insurer.
            reader = dbj.ExecuteSql2(Strsql)
            ' With no rows, neither OUTCNT nor CHERRW is touched and the function still returns
            ' True.
            If reader.HasRows = True Then
                While reader.Read
                    i = 0
                    Dim dYear As Date
                    dYear = reader("tb1_年度")

                    '---------------------------------------------------------------------------------------------------------------
                    '○ 2-2表1	6	K1F1202	＝		4	1	H014					02					04					02					09		被保険者入院＿入院外 	41歳以上70歳未満
                    '＝		4	1	H018					02					04					02					09		被保険者入院＿入院外 	70歳以上75歳未満[2] 

                    OUTCNT = OUTCNT + 1
                    ' ReDim Preserve can only grow the last dimension, so the first stays at 400,
                    ' which gives columns 0 to 400. Earlier rows keep their contents and row
                    ' OUTCNT is added.
                    ReDim Preserve CHERRW(400, OUTCNT)
                    CHERRW(dc.年度, OUTCNT) = reader("tb1_年度")
                    CHERRW(dc.都道府県番号, OUTCNT) = reader("tb1_都道府県番号")
                    CHERRW(dc.保険者番号, OUTCNT) = reader("tb1_保険者番号")
                    ' Every row written by this function carries pattern 7 and this form label,
                    ' whichever checks pass or fail.
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = 7
                    CHERRW(dc.様式名, OUTCNT) = "様式2-2附表(その1)"
                    ' Each check follows one layout: its code goes in column n, the sum in n+84,
                    ' the limit in n+168 and the mark in n+252. Here n=6, which gives 90, 174 and
                    ' 258.
                    CHERRW(6, OUTCNT) = "K1F1202"
                    ' The three fields are added as Objects before Val turns the total into a
                    ' Double. "#,0" then formats it with group separators and no decimals.
                    ' Example: 1200+300+50 gives 1550, shown as "1,550".
                    CHERRW(90, OUTCNT) = Val(reader("tb1_H01402") + reader("tb2_H02402") + reader("tb3_H09402")).ToString("#,0")
                    ' The limit is formatted the same way so the sum and the limit columns read
                    ' alike.
                    CHERRW(174, OUTCNT) = Val(reader("tb1_H01802")).ToString("#,0")
                    ' The mark is computed from the raw field values, not from the formatted text.
                    ' Example: a sum of 1550 against a limit of 1600 gives ○, and against 1500
                    ' gives ×. Equal values give ○.
                    CHERRW(258, OUTCNT) = If(reader("tb1_H01402") + reader("tb2_H02402") + reader("tb3_H09402") <= reader("tb1_H01802"), "○", "×")
                    '---------------------------------------------------------------------------------------------------------------
                    '○ 2-2表1	8	K1F1204	＝		4	4	H054		H064			02					04					02					09		被保険者入院＿入院外（高額） 	41歳以上70歳未満
                    '＝		4	4	H058					02					04					02					09		被保険者入院＿入院外（高額） 	70歳以上75歳未満[2] 

                    CHERRW(8, OUTCNT) = "K1F1204"
                    ' The high-cost variant takes all three addends from the H054/H064 and H114
                    ' columns and the limit from H058. With n=8 its values go to 92, 176 and 260.
                    CHERRW(92, OUTCNT) = Val(reader("tb2_H05402") + reader("tb2_H06402") + reader("tb3_H11402")).ToString("#,0")
                    CHERRW(176, OUTCNT) = Val(reader("tb2_H05802")).ToString("#,0")
                    ' Same rule as above: ○ only when the sum does not exceed the tb2 limit.
                    CHERRW(260, OUTCNT) = If(reader("tb2_H05402") + reader("tb2_H06402") + reader("tb3_H11402") <= reader("tb2_H05802"), "○", "×")
                    '---------------------------------------------------------------------------------------------------------------
                    '○ 2-2表1	10	K1F1206	＝		4	1	H024					02					04					02					18		被保険者入院＿入院外（外数） 	41歳以上70歳未満
                    '＝		4	1	H028					02					04					02					18		被保険者入院＿入院外（外数） 	70歳以上75歳未満[2] 

                    CHERRW(10, OUTCNT) = "K1F1206"
                    ' Same pattern with the 03 suffix and n=10, so the values land in 94, 178 and
                    ' 262.
                    CHERRW(94, OUTCNT) = Val(reader("tb1_H01403") + reader("tb2_H02403") + reader("tb3_H09403")).ToString("#,0")
                    CHERRW(178, OUTCNT) = Val(reader("tb1_H01803")).ToString("#,0")
                    CHERRW(262, OUTCNT) = If(reader("tb1_H01403") + reader("tb2_H02403") + reader("tb3_H09403") <= reader("tb1_H01803"), "○", "×")
                    '---------------------------------------------------------------------------------------------------------------
                    '○ 2-2表1	12	K1F1208	＝		4	4	H054					02					04					02					18		被保険者入院＿入院外（高額・外数） 	41歳以上70歳未満
                    '＝		4	4	H058					02					04					02					18		被保険者入院＿入院外（高額・外数） 	70歳以上75歳未満[2] 

                    CHERRW(12, OUTCNT) = "K1F1208"
                    ' High-cost counterpart of the 03 suffix, n=12, so the values land in 96, 180
                    ' and 264.
                    CHERRW(96, OUTCNT) = Val(reader("tb2_H05403") + reader("tb2_H06403") + reader("tb3_H11403")).ToString("#,0")
                    CHERRW(180, OUTCNT) = Val(reader("tb2_H05803")).ToString("#,0")
                    CHERRW(264, OUTCNT) = If(reader("tb2_H05403") + reader("tb2_H06403") + reader("tb3_H11403") <= reader("tb2_H05803"), "○", "×")
                    '---------------------------------------------------------------------------------------------------------------
                    '○ 2-2表1	14	K1F1210	＝		4	1	H034					02					04					04					09		被保険者入院＿入院外（給付費等） 	41歳以上70歳未満
                    '＝		4	1	H038					02					04					04					09		被保険者入院＿入院外（給付費等） 	70歳以上75歳未満[2] 

                    CHERRW(14, OUTCNT) = "K1F1210"
                    ' The 04 suffix with n=14; the limit again comes from tb1.
                    CHERRW(98, OUTCNT) = Val(reader("tb1_H01404") + reader("tb2_H02404") + reader("tb3_H09404")).ToString("#,0")
                    CHERRW(182, OUTCNT) = Val(reader("tb1_H01804")).ToString("#,0")
                    CHERRW(266, OUTCNT) = If(reader("tb1_H01404") + reader("tb2_H02404") + reader("tb3_H09404") <= reader("tb1_H01804"), "○", "×")
                    '---------------------------------------------------------------------------------------------------------------
                    '○ 2-2表1	16	K1F1212	＝		4	4	H054			H064	02					04					04					09		被保険者入院＿入院外（高額・給付費等） 	41歳以上70歳未満
                    '＝		4	4	H058					02					04					04					09		被保険者入院＿入院外（高額・給付費等） 	70歳以上75歳未満[2] 

                    CHERRW(16, OUTCNT) = "K1F1212"
                    ' High-cost counterpart of the 04 suffix with n=16. This is the last check in
                    ' the first block of columns.
                    CHERRW(100, OUTCNT) = Val(reader("tb2_H05404") + reader("tb2_H06404") + reader("tb3_H11404")).ToString("#,0")
                    CHERRW(184, OUTCNT) = Val(reader("tb2_H05804")).ToString("#,0")
                    CHERRW(268, OUTCNT) = If(reader("tb2_H05404") + reader("tb2_H06404") + reader("tb3_H11404") <= reader("tb2_H05804"), "○", "×")

                    '---------------------------------------------------------------------------------------------------------------
                    '○ 2-2表1	30	K1F1226	＝		4	1	H025					02					04					02					09		被保険者入院＿入院（精神以外） 	41歳以上70歳未満
                    '＝		4	1	H029					02					04					02					09		被保険者入院＿入院（精神以外） 	70歳以上75歳未満[2] 

                    CHERRW(30, OUTCNT) = "K1F1226"
                    ' The second block starts at n=30, so its values land in 114 to 128, 198 to
                    ' 212 and 282 to 296. Columns 18 to 28 and their offsets are never written by
                    ' this function.
                    CHERRW(114, OUTCNT) = Val(reader("tb1_H01501") + reader("tb2_H02501") + reader("tb3_H09501")).ToString("#,0")
                    CHERRW(198, OUTCNT) = Val(reader("tb1_H01901")).ToString("#,0")
                    CHERRW(282, OUTCNT) = If(reader("tb1_H01501") + reader("tb2_H02501") + reader("tb3_H09501") <= reader("tb1_H01901"), "○", "×")
                    '---------------------------------------------------------------------------------------------------------------
                    '○ 2-2表1	32	K1F1228	＝		4	4	H055					02					04					02					09		被保険者入院＿入院（精神以外）（高額） 	41歳以上70歳未満
                    '＝		4	4	H059			H069	02					04					02					09		被保険者入院＿入院（精神以外）（高額） 	70歳以上75歳未満[2] 

                    CHERRW(32, OUTCNT) = "K1F1228"
                    ' The H055/H065/H115 fields are summed against the H059 limit, with n=32.
                    CHERRW(116, OUTCNT) = Val(reader("tb2_H05501") + reader("tb2_H06501") + reader("tb3_H11501")).ToString("#,0")
                    CHERRW(200, OUTCNT) = Val(reader("tb2_H05901")).ToString("#,0")
                    CHERRW(284, OUTCNT) = If(reader("tb2_H05501") + reader("tb2_H06501") + reader("tb3_H11501") <= reader("tb2_H05901"), "○", "×")

                    '---------------------------------------------------------------------------------------------------------------
                    '○ 2-2表1	34	K1F1230	＝		4	1	H026					02					04					02					19		被保険者入院＿入院（精神以外外数） 	41歳以上70歳未満
                    '＝		4	1	H030					02					04					02					19		被保険者入院＿入院（精神以外外数） 	70歳以上75歳未満[2] 

                    CHERRW(34, OUTCNT) = "K1F1230"
                    ' The 02 suffix of the H015/H019 family, with n=34.
                    CHERRW(118, OUTCNT) = Val(reader("tb1_H01502") + reader("tb2_H02502") + reader("tb3_H09502")).ToString("#,0")
                    CHERRW(202, OUTCNT) = Val(reader("tb1_H01902")).ToString("#,0")
                    CHERRW(286, OUTCNT) = If(reader("tb1_H01502") + reader("tb2_H02502") + reader("tb3_H09502") <= reader("tb1_H01902"), "○", "×")
                    '---------------------------------------------------------------------------------------------------------------
                    '○ 2-2表1	36	K1F1232	＝		4	4	H055					02					04					02					19		被保険者入院＿入院（精神以外外数・高額） 	41歳以上70歳未満
                    '＝		4	4	H059					02					04					02					19		被保険者入院＿入院（精神以外外数・高額） 	70歳以上75歳未満[2] 

                    CHERRW(36, OUTCNT) = "K1F1232"
                    ' The high-cost pair for the 02 suffix, with n=36.
                    CHERRW(120, OUTCNT) = Val(reader("tb2_H05502") + reader("tb2_H06502") + reader("tb3_H11502")).ToString("#,0")
                    CHERRW(204, OUTCNT) = Val(reader("tb2_H05902")).ToString("#,0")
                    CHERRW(288, OUTCNT) = If(reader("tb2_H05502") + reader("tb2_H06502") + reader("tb3_H11502") <= reader("tb2_H05902"), "○", "×")

                    '---------------------------------------------------------------------------------------------------------------
                    '○ 2-2表1	38	K1F1234	＝		4	1	H035					02					04					04					09		被保険者入院＿入院（精神以外給付費等） 	41歳以上70歳未満
                    '＝		4	1	H039					02					04					04					09		被保険者入院＿入院（精神以外給付費等） 	70歳以上75歳未満[2] 

                    CHERRW(38, OUTCNT) = "K1F1234"
                    ' The 03 suffix of the tb1 family, with n=38.
                    CHERRW(122, OUTCNT) = Val(reader("tb1_H01503") + reader("tb2_H02503") + reader("tb3_H09503")).ToString("#,0")
                    CHERRW(206, OUTCNT) = Val(reader("tb1_H01903")).ToString("#,0")
                    CHERRW(290, OUTCNT) = If(reader("tb1_H01503") + reader("tb2_H02503") + reader("tb3_H09503") <= reader("tb1_H01903"), "○", "×")

                    '---------------------------------------------------------------------------------------------------------------
                    '○ 2-2表1	40	K1F1236	＝		4	4	H055			H065	02					04					04					09		被保険者入院＿入院（精神以外給付費等高額） 	41歳以上70歳未満
                    '＝		4	4	H059					02					04					04					09		被保険者入院＿入院（精神以外給付費等高額） 	70歳以上75歳未満[2] 

                    CHERRW(40, OUTCNT) = "K1F1236"
                    ' The high-cost pair for the 03 suffix, with n=40.
                    CHERRW(124, OUTCNT) = Val(reader("tb2_H05503") + reader("tb2_H06503") + reader("tb3_H11503")).ToString("#,0")
                    CHERRW(208, OUTCNT) = Val(reader("tb2_H05903")).ToString("#,0")
                    CHERRW(292, OUTCNT) = If(reader("tb2_H05503") + reader("tb2_H06503") + reader("tb3_H11503") <= reader("tb2_H05903"), "○", "×")

                    '---------------------------------------------------------------------------------------------------------------
                    '○ 2-2表1	42	K1F1238	＝		4	1	H036					02					04					04					19		被保険者入院＿入院（精神以外給付費等外数） 	41歳以上70歳未満
                    '＝		4	1	H040					02					04					04					19		被保険者入院＿入院（精神以外給付費等外数） 	70歳以上75歳未満[2] 

                    CHERRW(42, OUTCNT) = "K1F1238"
                    ' The 04 suffix of the tb1 family, with n=42.
                    CHERRW(126, OUTCNT) = Val(reader("tb1_H01504") + reader("tb2_H02504") + reader("tb3_H09504")).ToString("#,0")
                    CHERRW(210, OUTCNT) = Val(reader("tb1_H01904")).ToString("#,0")
                    CHERRW(294, OUTCNT) = If(reader("tb1_H01504") + reader("tb2_H02504") + reader("tb3_H09504") <= reader("tb1_H01904"), "○", "×")

                    '---------------------------------------------------------------------------------------------------------------
                    '○ 2-2表1	44	K1F1240	＝		4	4	H055			H065	02					04					04					19		被保険者入院＿入院（精神以外給付費等外数・高額） 	41歳以上70歳未満
                    '＝		4	4	H059					02					04					04					19		被保険者入院＿入院（精神以外給付費等外数・高額） 	70歳以上75歳未満[2] 

                    CHERRW(44, OUTCNT) = "K1F1240"
                    ' The last check, n=44, writes the highest columns of the row: 128, 212 and
                    ' 296.
                    CHERRW(128, OUTCNT) = Val(reader("tb2_H05504") + reader("tb2_H06504") + reader("tb3_H11504")).ToString("#,0")
                    CHERRW(212, OUTCNT) = Val(reader("tb2_H05904")).ToString("#,0")
                    CHERRW(296, OUTCNT) = If(reader("tb2_H05504") + reader("tb2_H06504") + reader("tb3_H11504") <= reader("tb2_H05904"), "○", "×")

                End While
            End If

            ' The reader is disposed and cleared on success so the Finally block does not dispose
            ' it a second time.
            reader.Dispose()
            reader = Nothing


        Catch ex As Exception
            ' Any SQL or conversion failure is rethrown with the function name as a prefix and the
            ' original exception as its inner exception. Rows already appended before the failure
            ' stay in CHERRW, and OUTCNT keeps its count.
            Throw New Exception("基022F1CHK5 " + ex.Message, ex)
        Finally
            ' Runs on both paths. After a normal finish the reader is already Nothing, so this
            ' only fires when an exception stopped the reading.
            If Not reader Is Nothing Then
                reader.Dispose()
                reader = Nothing
            End If
        End Try

        ' Returns True whenever no exception occurs. Failures show up only as exceptions, and the
        ' ○ and × results live in CHERRW.
        Return True
    End Function
End Class
