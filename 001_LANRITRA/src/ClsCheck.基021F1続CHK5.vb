' Runs one group of consistency checks for the selected year and prefecture. It joins three form
' tables on year, prefecture and insurer number, and appends one result record to CHERRW for each
' joined row. Each record holds fourteen checks, and each check compares the sum of three fields
' with one limit field. OUTCNT is incremented before every record is written, so earlier results
' in CHERRW are kept and the new records follow them. Any failure is rethrown with the method name
' put in front of the message.
Imports CHKIB.ClsComFnc
Imports CHKIB.ClsComVar

Partial Public Class ClsCheck

    ''' <summary>
    ''' g選択 picks the scope. With 0, only the insurer in gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ is checked. With 1, every
    ''' insurer in the prefecture whose 保険者マスタ row has SEL = 1 is checked. Any other value makes
    ''' both WHERE branches false, so no records are added.
    ''' </summary>
    Public Function 基021F1続CHK5(g選択 As Integer) As Boolean

        Dim RS As Odbc.OdbcDataReader = Nothing   'DataReaderオブジェクトを作成
        Dim wSQL As String = ""

        ' Each column gets an alias with its table's prefix, so the loop below reads each field by
        ' one unique name across the three joined tables.
        wSQL = "SELECT "
        wSQL = wSQL & " tb1.年度 As tb1_年度"
        wSQL = wSQL & ", tb1.都道府県番号 As tb1_都道府県番号"
        wSQL = wSQL & ", tb1.保険者番号 As tb1_保険者番号"
        wSQL = wSQL & ", tb1.H01402 As tb1_H01402"
        wSQL = wSQL & ", tb1.H01802 As tb1_H01802"
        wSQL = wSQL & ", tb1.H01403 As tb1_H01403"
        wSQL = wSQL & ", tb1.H01803 As tb1_H01803"
        wSQL = wSQL & ", tb1.H01404 As tb1_H01404"
        wSQL = wSQL & ", tb1.H01804 As tb1_H01804"
        wSQL = wSQL & ", tb1.H01501 As tb1_H01501"
        wSQL = wSQL & ", tb1.H01901 As tb1_H01901"
        wSQL = wSQL & ", tb1.H01502 As tb1_H01502"
        wSQL = wSQL & ", tb1.H01902 As tb1_H01902"
        wSQL = wSQL & ", tb1.H01503 As tb1_H01503"
        wSQL = wSQL & ", tb1.H01903 As tb1_H01903"
        wSQL = wSQL & ", tb1.H01504 As tb1_H01504"
        wSQL = wSQL & ", tb1.H01904 As tb1_H01904"
        wSQL = wSQL & ", tb2.H02402 As tb2_H02402"
        wSQL = wSQL & ", tb2.H05402 As tb2_H05402"
        wSQL = wSQL & ", tb2.H06402 As tb2_H06402"
        wSQL = wSQL & ", tb2.H05802 As tb2_H05802"
        wSQL = wSQL & ", tb2.H02403 As tb2_H02403"
        wSQL = wSQL & ", tb2.H05403 As tb2_H05403"
        wSQL = wSQL & ", tb2.H06403 As tb2_H06403"
        wSQL = wSQL & ", tb2.H05803 As tb2_H05803"
        wSQL = wSQL & ", tb2.H02404 As tb2_H02404"
        wSQL = wSQL & ", tb2.H05404 As tb2_H05404"
        wSQL = wSQL & ", tb2.H06404 As tb2_H06404"
        wSQL = wSQL & ", tb2.H05804 As tb2_H05804"
        wSQL = wSQL & ", tb2.H02501 As tb2_H02501"
        wSQL = wSQL & ", tb2.H05501 As tb2_H05501"
        wSQL = wSQL & ", tb2.H06501 As tb2_H06501"
        wSQL = wSQL & ", tb2.H05901 As tb2_H05901"
        wSQL = wSQL & ", tb2.H02502 As tb2_H02502"
        wSQL = wSQL & ", tb2.H05502 As tb2_H05502"
        wSQL = wSQL & ", tb2.H06502 As tb2_H06502"
        wSQL = wSQL & ", tb2.H05902 As tb2_H05902"
        wSQL = wSQL & ", tb2.H02503 As tb2_H02503"
        wSQL = wSQL & ", tb2.H05503 As tb2_H05503"
        wSQL = wSQL & ", tb2.H06503 As tb2_H06503"
        wSQL = wSQL & ", tb2.H05903 As tb2_H05903"
        wSQL = wSQL & ", tb2.H02504 As tb2_H02504"
        wSQL = wSQL & ", tb2.H05504 As tb2_H05504"
        wSQL = wSQL & ", tb2.H06504 As tb2_H06504"
        wSQL = wSQL & ", tb2.H05904 As tb2_H05904"
        wSQL = wSQL & ", tb3.H09402 As tb3_H09402"
        wSQL = wSQL & ", tb3.H11402 As tb3_H11402"
        wSQL = wSQL & ", tb3.H09403 As tb3_H09403"
        wSQL = wSQL & ", tb3.H11403 As tb3_H11403"
        wSQL = wSQL & ", tb3.H09404 As tb3_H09404"
        wSQL = wSQL & ", tb3.H11404 As tb3_H11404"
        wSQL = wSQL & ", tb3.H09501 As tb3_H09501"
        wSQL = wSQL & ", tb3.H11501 As tb3_H11501"
        wSQL = wSQL & ", tb3.H09502 As tb3_H09502"
        wSQL = wSQL & ", tb3.H11502 As tb3_H11502"
        wSQL = wSQL & ", tb3.H09503 As tb3_H09503"
        wSQL = wSQL & ", tb3.H11503 As tb3_H11503"
        wSQL = wSQL & ", tb3.H09504 As tb3_H09504"
        wSQL = wSQL & ", tb3.H11504 As tb3_H11504"
        wSQL = wSQL & " FROM 様式21HF1N As tb1 "
        ' Both joins are inner joins. An insurer that lacks a row in any one of the three tables
        ' for that year and prefecture produces no record at all.
        wSQL = wSQL & " INNER JOIN 様式21HF12N As tb2 On tb1.年度 =  tb2.年度 AND tb1.都道府県番号 =  tb2.都道府県番号 AND tb1.保険者番号 =  tb2.保険者番号"
        wSQL = wSQL & " INNER JOIN 様式21HF13N As tb3 On tb1.年度 =  tb3.年度 AND tb1.都道府県番号 =  tb3.都道府県番号 AND tb1.保険者番号 =  tb3.保険者番号"
        ' g選択 is put into the SQL as a literal, so the query tests a constant such as "0=0" or
        ' "1=0". The subquery has to return exactly 1 for the insurer to be included.
        wSQL = wSQL & " where tb1.年度='" & gﾈﾝﾄﾞ & "' AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() & " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString() & ") OR (" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "

        基021F1続CHK5 = False
        Try

            ' The reader moves forward only, and each row is fully used within one pass of the
            ' loop.
            RS = dbj.ExecuteSql2(wSQL)

            ' With no matching rows, OUTCNT and CHERRW stay as they were.
            If RS.HasRows = True Then

                'ループ
                Do While RS.Read()

                    Dim g年度 As Date
                    g年度 = RS("tb1_年度")

                    ' OUTCNT is the index of the new record. ReDim Preserve can only grow the last
                    ' dimension, so the first dimension stays at 0–400 and the record count grows
                    ' along the second.
                    OUTCNT = OUTCNT + 1
                    ReDim Preserve CHERRW(400, OUTCNT)
                    CHERRW(dc.年度, OUTCNT) = RS("tb1_年度")               '年度
                    CHERRW(dc.都道府県番号, OUTCNT) = RS("tb1_都道府県番号")               '都道府県
                    CHERRW(dc.保険者番号, OUTCNT) = RS("tb1_保険者番号")               '保険者
                    ' Pattern number 2 and the form name mark every record this method writes, so
                    ' they can be told apart from records written by other checks.
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = 2                '様式
                    CHERRW(dc.様式名, OUTCNT) = "様式2-1附表(その1)続"            '様式名
                    ' Each check uses four columns. The check name goes at column c, the formatted
                    ' sum at c+84, the formatted limit at c+168, and the mark at c+252. For
                    ' example, K1F1202 uses 6, 90, 174 and 258.
                    CHERRW(6, OUTCNT) = "K1F1202"        'チェック名1
                    ' The three values are added as database values, and Val turns the sum into a
                    ' Double. "#,0" then formats it as a whole number with thousands separators,
                    ' so 1200 + 300 + 50 is shown as "1,550".
                    CHERRW(90, OUTCNT) = Val(RS("tb1_H01402") + RS("tb2_H02402") + RS("tb3_H09402")).ToString("#,0")                '被保険者

                    CHERRW(174, OUTCNT) = Val(RS("tb1_H01802")).ToString("#,0")               '被保険者
                    ' The test uses the raw values, not the formatted strings. A sum equal to the
                    ' limit passes, giving "○". Taking the earlier sum of 1550 against a limit of
                    ' 1500, the mark is "×".
                    CHERRW(258, OUTCNT) = If(RS("tb1_H01402") + RS("tb2_H02402") + RS("tb3_H09402") <= RS("tb1_H01802"), "○", "×")
                    CHERRW(8, OUTCNT) = "K1F1204"        'チェック名1
                    ' Even-numbered checks use a second pattern. Two tb2 fields plus one tb3 field
                    ' are checked against a tb2 limit, instead of one field from each table
                    ' checked against a tb1 limit.
                    CHERRW(92, OUTCNT) = Val(RS("tb2_H05402") + RS("tb2_H06402") + RS("tb3_H11402")).ToString("#,0")                '被保険者

                    CHERRW(176, OUTCNT) = Val(RS("tb2_H05802")).ToString("#,0")               '被保険者
                    CHERRW(260, OUTCNT) = If(RS("tb2_H05402") + RS("tb2_H06402") + RS("tb3_H11402") <= RS("tb2_H05802"), "○", "×")
                    CHERRW(10, OUTCNT) = "K1F1206"        'チェック名1
                    CHERRW(94, OUTCNT) = Val(RS("tb1_H01403") + RS("tb2_H02403") + RS("tb3_H09403")).ToString("#,0")                '被保険者

                    CHERRW(178, OUTCNT) = Val(RS("tb1_H01803")).ToString("#,0")               '被保険者
                    CHERRW(262, OUTCNT) = If(RS("tb1_H01403") + RS("tb2_H02403") + RS("tb3_H09403") <= RS("tb1_H01803"), "○", "×")
                    CHERRW(12, OUTCNT) = "K1F1208"        'チェック名1
                    CHERRW(96, OUTCNT) = Val(RS("tb2_H05403") + RS("tb2_H06403") + RS("tb3_H11403")).ToString("#,0")                '被保険者

                    CHERRW(180, OUTCNT) = Val(RS("tb2_H05803")).ToString("#,0")               '被保険者
                    CHERRW(264, OUTCNT) = If(RS("tb2_H05403") + RS("tb2_H06403") + RS("tb3_H11403") <= RS("tb2_H05803"), "○", "×")
                    CHERRW(14, OUTCNT) = "K1F1210"        'チェック名1
                    CHERRW(98, OUTCNT) = Val(RS("tb1_H01404") + RS("tb2_H02404") + RS("tb3_H09404")).ToString("#,0")                '被保険者

                    CHERRW(182, OUTCNT) = Val(RS("tb1_H01804")).ToString("#,0")               '被保険者
                    CHERRW(266, OUTCNT) = If(RS("tb1_H01404") + RS("tb2_H02404") + RS("tb3_H09404") <= RS("tb1_H01804"), "○", "×")
                    CHERRW(16, OUTCNT) = "K1F1212"        'チェック名1
                    CHERRW(100, OUTCNT) = Val(RS("tb2_H05404") + RS("tb2_H06404") + RS("tb3_H11404")).ToString("#,0")                '被保険者

                    CHERRW(184, OUTCNT) = Val(RS("tb2_H05804")).ToString("#,0")               '被保険者
                    CHERRW(268, OUTCNT) = If(RS("tb2_H05404") + RS("tb2_H06404") + RS("tb3_H11404") <= RS("tb2_H05804"), "○", "×")
                    ' Check names jump from column 16 to 30, so columns 18–28 and the sum, limit
                    ' and mark columns that go with them are left untouched by this method.
                    CHERRW(30, OUTCNT) = "K1F1226"        'チェック名1
                    CHERRW(114, OUTCNT) = Val(RS("tb1_H01501") + RS("tb2_H02501") + RS("tb3_H09501")).ToString("#,0")                '被保険者

                    CHERRW(198, OUTCNT) = Val(RS("tb1_H01901")).ToString("#,0")               '被保険者
                    CHERRW(282, OUTCNT) = If(RS("tb1_H01501") + RS("tb2_H02501") + RS("tb3_H09501") <= RS("tb1_H01901"), "○", "×")
                    CHERRW(32, OUTCNT) = "K1F1228"        'チェック名1
                    CHERRW(116, OUTCNT) = Val(RS("tb2_H05501") + RS("tb2_H06501") + RS("tb3_H11501")).ToString("#,0")                '被保険者

                    CHERRW(200, OUTCNT) = Val(RS("tb2_H05901")).ToString("#,0")               '被保険者
                    CHERRW(284, OUTCNT) = If(RS("tb2_H05501") + RS("tb2_H06501") + RS("tb3_H11501") <= RS("tb2_H05901"), "○", "×")
                    CHERRW(34, OUTCNT) = "K1F1230"        'チェック名1
                    CHERRW(118, OUTCNT) = Val(RS("tb1_H01502") + RS("tb2_H02502") + RS("tb3_H09502")).ToString("#,0")                '被保険者

                    CHERRW(202, OUTCNT) = Val(RS("tb1_H01902")).ToString("#,0")               '被保険者
                    CHERRW(286, OUTCNT) = If(RS("tb1_H01502") + RS("tb2_H02502") + RS("tb3_H09502") <= RS("tb1_H01902"), "○", "×")
                    CHERRW(36, OUTCNT) = "K1F1232"        'チェック名1
                    CHERRW(120, OUTCNT) = Val(RS("tb2_H05502") + RS("tb2_H06502") + RS("tb3_H11502")).ToString("#,0")                '被保険者

                    CHERRW(204, OUTCNT) = Val(RS("tb2_H05902")).ToString("#,0")               '被保険者
                    CHERRW(288, OUTCNT) = If(RS("tb2_H05502") + RS("tb2_H06502") + RS("tb3_H11502") <= RS("tb2_H05902"), "○", "×")
                    CHERRW(38, OUTCNT) = "K1F1234"        'チェック名1
                    CHERRW(122, OUTCNT) = Val(RS("tb1_H01503") + RS("tb2_H02503") + RS("tb3_H09503")).ToString("#,0")                '被保険者

                    CHERRW(206, OUTCNT) = Val(RS("tb1_H01903")).ToString("#,0")               '被保険者
                    CHERRW(290, OUTCNT) = If(RS("tb1_H01503") + RS("tb2_H02503") + RS("tb3_H09503") <= RS("tb1_H01903"), "○", "×")
                    CHERRW(40, OUTCNT) = "K1F1236"        'チェック名1
                    CHERRW(124, OUTCNT) = Val(RS("tb2_H05503") + RS("tb2_H06503") + RS("tb3_H11503")).ToString("#,0")                '被保険者

                    CHERRW(208, OUTCNT) = Val(RS("tb2_H05903")).ToString("#,0")               '被保険者
                    CHERRW(292, OUTCNT) = If(RS("tb2_H05503") + RS("tb2_H06503") + RS("tb3_H11503") <= RS("tb2_H05903"), "○", "×")
                    CHERRW(42, OUTCNT) = "K1F1238"        'チェック名1
                    CHERRW(126, OUTCNT) = Val(RS("tb1_H01504") + RS("tb2_H02504") + RS("tb3_H09504")).ToString("#,0")                '被保険者

                    CHERRW(210, OUTCNT) = Val(RS("tb1_H01904")).ToString("#,0")               '被保険者
                    CHERRW(294, OUTCNT) = If(RS("tb1_H01504") + RS("tb2_H02504") + RS("tb3_H09504") <= RS("tb1_H01904"), "○", "×")
                    CHERRW(44, OUTCNT) = "K1F1240"        'チェック名1
                    ' The last check fills columns 44, 128, 212 and 296, all within the first
                    ' dimension of 400.
                    CHERRW(128, OUTCNT) = Val(RS("tb2_H05504") + RS("tb2_H06504") + RS("tb3_H11504")).ToString("#,0")                '被保険者

                    CHERRW(212, OUTCNT) = Val(RS("tb2_H05904")).ToString("#,0")               '被保険者
                    CHERRW(296, OUTCNT) = If(RS("tb2_H05504") + RS("tb2_H06504") + RS("tb3_H11504") <= RS("tb2_H05904"), "○", "×")

                Loop

            End If
            ' RS is set to Nothing after a normal dispose, so the Finally block does not dispose
            ' it a second time.
            RS.Dispose()
            RS = Nothing
        Catch ex As Exception
            ' The original exception is kept as the inner exception, and the message gains the
            ' method name so the caller can tell which check failed.
            Throw New Exception("基021F1続CHK5 " & ex.Message, ex)
        Finally
            If RS IsNot Nothing Then RS.Dispose()
        End Try

        ' The method returns True every time it finishes. Failures reach the caller only as
        ' exceptions, so the False assigned earlier is never returned.
        Return True

    End Function

End Class
