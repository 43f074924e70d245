Option Explicit On
Imports System.Data.OleDb
Imports System.Data.Odbc
Partial Public Class ClsCheck
    ''' <summary>
    ''' Appends one result column per matching insurer, holding 16 paired checks. The H013xx/H014xx
    ''' figures of 様式22HF1 are each checked against H053xx/H054xx, and H023xx/H024xx against
    ''' H063xx/H064xx within 様式22HF12.
    ''' </summary>
    Function 基022F1CHK6(ByVal g選択 As Integer) As Boolean
        ' Starts as Nothing so the Finally block can tell whether ExecuteSql2 returned a reader
        ' before an exception was thrown.
        Dim myReader As OdbcDataReader = Nothing
        ' The query text is built by plain concatenation. Because every column is read back by its
        ' alias, the order of the SELECT list does not decide which slot a value reaches.
        Dim str As String = ""
        ' Every column is aliased with a tb1_/tb2_ prefix, because the loop reads values by these
        ' alias names.
        str = "SELECT "
        ' The three key columns come from tb1 only. The join forces tb2 to hold the same year,
        ' prefecture and insurer number, so no tb2 copy of them is selected.
        str = str & " tb1.年度 As tb1_年度"
        str = str & ", tb1.都道府県番号 As tb1_都道府県番号"
        str = str & ", tb1.保険者番号 As tb1_保険者番号"
        ' tb1 supplies the H013xx and H014xx figures. Each is compared later with the tb2 column
        ' of the same suffix in H053xx or H054xx, e.g. H01302 against H05302.
        str = str & ", tb1.H01301 As tb1_H01301"
        str = str & ", tb1.H01302 As tb1_H01302"
        str = str & ", tb1.H01303 As tb1_H01303"
        str = str & ", tb1.H01304 As tb1_H01304"
        str = str & ", tb1.H01401 As tb1_H01401"
        str = str & ", tb1.H01402 As tb1_H01402"
        str = str & ", tb1.H01403 As tb1_H01403"
        str = str & ", tb1.H01404 As tb1_H01404"
        ' tb2 columns come in threes per suffix. H05xxx is the partner of the tb1 figure, while
        ' H02xxx and H06xxx form a second pair checked against each other entirely within tb2.
        str = str & ", tb2.H05301 As tb2_H05301"
        str = str & ", tb2.H02301 As tb2_H02301"
        str = str & ", tb2.H06301 As tb2_H06301"
        str = str & ", tb2.H05302 As tb2_H05302"
        str = str & ", tb2.H02302 As tb2_H02302"
        str = str & ", tb2.H06302 As tb2_H06302"
        str = str & ", tb2.H05303 As tb2_H05303"
        str = str & ", tb2.H02303 As tb2_H02303"
        str = str & ", tb2.H06303 As tb2_H06303"
        str = str & ", tb2.H05304 As tb2_H05304"
        str = str & ", tb2.H02304 As tb2_H02304"
        str = str & ", tb2.H06304 As tb2_H06304"
        str = str & ", tb2.H05401 As tb2_H05401"
        str = str & ", tb2.H02401 As tb2_H02401"
        str = str & ", tb2.H06401 As tb2_H06401"
        str = str & ", tb2.H05402 As tb2_H05402"
        str = str & ", tb2.H02402 As tb2_H02402"
        str = str & ", tb2.H06402 As tb2_H06402"
        str = str & ", tb2.H05403 As tb2_H05403"
        str = str & ", tb2.H02403 As tb2_H02403"
        str = str & ", tb2.H06403 As tb2_H06403"
        str = str & ", tb2.H05404 As tb2_H05404"
        str = str & ", tb2.H02404 As tb2_H02404"
        str = str & ", tb2.H06404 As tb2_H06404"
        ' tb1 is the driving table, and only its year, prefecture and insurer number appear in the
        ' WHERE clause.
        str = str & " FROM 様式22HF1 As tb1 "
        ' Inner join: an insurer present in only one of the two tables produces no row and
        ' therefore no check result.
        str = str & " INNER JOIN 様式22HF12 As tb2 On tb1.年度 =  tb2.年度 AND tb1.都道府県番号 =  tb2.都道府県番号 AND tb1.保険者番号 =  tb2.保険者番号"
        ' g選択 = 0 checks only the insurer in gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ. g選択 = 1 checks every insurer of the
        ' prefecture whose 保険者マスタ row has SEL = 1. An insurer without a master row, or any other
        ' g選択 value, matches nothing.
        str = str & " where tb1.年度='" & gﾈﾝﾄﾞ & "' AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") OR (" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "

        基022F1CHK6 = False
        Try
            ' The year is placed inside quotes, while the prefecture and insurer numbers are
            ' inserted as bare text, so those two globals must render as numbers for the SQL to
            ' parse.
            myReader = dbj.ExecuteSql2(str)
            ' With no rows, OUTCNT and CHERRW are left exactly as they were.
            If myReader.HasRows Then
                ' Each Read advances to the next joined row, and each row becomes exactly one new
                ' result column in CHERRW.
                Do While myReader.Read
                    Dim wYear As Date
                    wYear = myReader.Item("tb1_年度")
                    ' OUTCNT and CHERRW are shared with the other check methods of this class, so
                    ' results append after whatever earlier checks stored. For example, entering
                    ' with OUTCNT = 3 and two matching insurers fills columns 4 and 5 and leaves
                    ' OUTCNT at 5.
                    OUTCNT = OUTCNT + 1
                    ' ReDim Preserve can only grow the last dimension, so the 401 item slots stay
                    ' fixed in the first dimension and each result row becomes a new column. Every
                    ' row reallocates and copies the whole array.
                    ReDim Preserve CHERRW(400, OUTCNT)
                    ' The key values are copied as the reader returns them, without Val or
                    ' formatting.
                    CHERRW(dc.年度, OUTCNT) = myReader.Item("tb1_年度")
                    CHERRW(dc.都道府県番号, OUTCNT) = myReader.Item("tb1_都道府県番号")
                    CHERRW(dc.保険者番号, OUTCNT) = myReader.Item("tb1_保険者番号")
                    ' Every check method shown uses pattern number 7 and this form name. Only the
                    ' item codes in a column show which method filled it.
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = 7
                    CHERRW(dc.様式名, OUTCNT) = "様式2-2附表(その1)"

                    ' Each item takes four slots 84 apart in the same column: code at n, first
                    ' figure at n + 84, second figure at n + 168 and the ○/× mark at n + 252. For
                    ' K1F1254, n = 8 gives 92, 176 and 260.
                    CHERRW(8, OUTCNT) = "K1F1254"
                    ' Val gives a Double, and "#,0" rounds it to a whole number with group
                    ' separators, e.g. 1234567.6 shows as "1,234,568".
                    CHERRW(92, OUTCNT) = Val(myReader.Item("tb1_H01301")).ToString("#,0")
                    ' tb1.H01301 is paired with tb2.H05301 from the same joined row, so both
                    ' figures share one year, prefecture and insurer.
                    CHERRW(176, OUTCNT) = Val(myReader.Item("tb2_H05301")).ToString("#,0")
                    ' The mark compares the raw column values, not the Val results shown beside
                    ' it, so changing the display formatting does not change the pass/fail
                    ' outcome. ○ means the first figure is at least the second. Equal values pass.
                    CHERRW(260, OUTCNT) = If(myReader.Item("tb1_H01301") >= myReader.Item("tb2_H05301"), "○", "×")

                    ' The second item of each pair takes slot n + 1 and compares two tb2 columns,
                    ' H02301 against H06301, with no tb1 value involved. Here n = 9 gives 93, 177
                    ' and 261.
                    CHERRW(9, OUTCNT) = "K1F1255"
                    CHERRW(93, OUTCNT) = Val(myReader.Item("tb2_H02301")).ToString("#,0")
                    CHERRW(177, OUTCNT) = Val(myReader.Item("tb2_H06301")).ToString("#,0")
                    CHERRW(261, OUTCNT) = If(myReader.Item("tb2_H02301") >= myReader.Item("tb2_H06301"), "○", "×")

                    '                    2,3つめ
                    CHERRW(12, OUTCNT) = "K1F1258"
                    ' Each later group shifts both code slots by 4, so the tb1-based codes run 8,
                    ' 12, 16, 20 and the tb2-only codes 9, 13, 17, 21. Their value and mark slots
                    ' move with them.
                    CHERRW(96, OUTCNT) = Val(myReader.Item("tb1_H01302")).ToString("#,0")
                    CHERRW(180, OUTCNT) = Val(myReader.Item("tb2_H05302")).ToString("#,0")
                    CHERRW(264, OUTCNT) = If(myReader.Item("tb1_H01302") >= myReader.Item("tb2_H05302"), "○", "×")

                    CHERRW(13, OUTCNT) = "K1F1259"
                    CHERRW(97, OUTCNT) = Val(myReader.Item("tb2_H02302")).ToString("#,0")
                    CHERRW(181, OUTCNT) = Val(myReader.Item("tb2_H06302")).ToString("#,0")
                    CHERRW(265, OUTCNT) = If(myReader.Item("tb2_H02302") >= myReader.Item("tb2_H06302"), "○", "×")

                    '                    3, 4つめ
                    CHERRW(16, OUTCNT) = "K1F1262"
                    CHERRW(100, OUTCNT) = Val(myReader.Item("tb1_H01303")).ToString("#,0")
                    CHERRW(184, OUTCNT) = Val(myReader.Item("tb2_H05303")).ToString("#,0")
                    CHERRW(268, OUTCNT) = If(myReader.Item("tb1_H01303") >= myReader.Item("tb2_H05303"), "○", "×")

                    CHERRW(17, OUTCNT) = "K1F1263"
                    CHERRW(101, OUTCNT) = Val(myReader.Item("tb2_H02303")).ToString("#,0")
                    CHERRW(185, OUTCNT) = Val(myReader.Item("tb2_H06303")).ToString("#,0")
                    CHERRW(269, OUTCNT) = If(myReader.Item("tb2_H02303") >= myReader.Item("tb2_H06303"), "○", "×")

                    '                    4つめ
                    CHERRW(20, OUTCNT) = "K1F1266"
                    CHERRW(104, OUTCNT) = Val(myReader.Item("tb1_H01304")).ToString("#,0")
                    CHERRW(188, OUTCNT) = Val(myReader.Item("tb2_H05304")).ToString("#,0")
                    CHERRW(272, OUTCNT) = If(myReader.Item("tb1_H01304") >= myReader.Item("tb2_H05304"), "○", "×")

                    CHERRW(21, OUTCNT) = "K1F1267"
                    CHERRW(105, OUTCNT) = Val(myReader.Item("tb2_H02304")).ToString("#,0")
                    CHERRW(189, OUTCNT) = Val(myReader.Item("tb2_H06304")).ToString("#,0")
                    CHERRW(273, OUTCNT) = If(myReader.Item("tb2_H02304") >= myReader.Item("tb2_H06304"), "○", "×")

                    '                    5つめ
                    CHERRW(36, OUTCNT) = "K1F1282"
                    ' The H014xx groups restart at code slot 36 rather than continuing at 24, so
                    ' slots 22 to 35 stay unwritten in this method's columns. The codes then run
                    ' 36, 40, 44, 48, with partners 37, 41, 45, 49.
                    CHERRW(120, OUTCNT) = Val(myReader.Item("tb1_H01401")).ToString("#,0")
                    CHERRW(204, OUTCNT) = Val(myReader.Item("tb2_H05401")).ToString("#,0")
                    CHERRW(288, OUTCNT) = If(myReader.Item("tb1_H01401") >= myReader.Item("tb2_H05401"), "○", "×")

                    CHERRW(37, OUTCNT) = "K1F1283"
                    CHERRW(121, OUTCNT) = Val(myReader.Item("tb2_H02401")).ToString("#,0")
                    CHERRW(205, OUTCNT) = Val(myReader.Item("tb2_H06401")).ToString("#,0")
                    CHERRW(289, OUTCNT) = If(myReader.Item("tb2_H02401") >= myReader.Item("tb2_H06401"), "○", "×")

                    '                    6つめ
                    CHERRW(40, OUTCNT) = "K1F1286"
                    CHERRW(124, OUTCNT) = Val(myReader.Item("tb1_H01402")).ToString("#,0")
                    CHERRW(208, OUTCNT) = Val(myReader.Item("tb2_H05402")).ToString("#,0")
                    CHERRW(292, OUTCNT) = If(myReader.Item("tb1_H01402") >= myReader.Item("tb2_H05402"), "○", "×")

                    CHERRW(41, OUTCNT) = "K1F1287"
                    CHERRW(125, OUTCNT) = Val(myReader.Item("tb2_H02402")).ToString("#,0")
                    CHERRW(209, OUTCNT) = Val(myReader.Item("tb2_H06402")).ToString("#,0")
                    CHERRW(293, OUTCNT) = If(myReader.Item("tb2_H02402") >= myReader.Item("tb2_H06402"), "○", "×")

                    '                    7つめ
                    CHERRW(44, OUTCNT) = "K1F1290"
                    ' Several slots used here, such as codes 8, 12, 20, 44 and 48 with their value
                    ' and mark slots, are also written by 基022F1CHK7 or 基022F1CHK8 with other item
                    ' codes. Each method writes only the columns it adds, so the code string in a
                    ' slot, not the slot number, tells which item it holds.
                    CHERRW(128, OUTCNT) = Val(myReader.Item("tb1_H01403")).ToString("#,0")
                    CHERRW(212, OUTCNT) = Val(myReader.Item("tb2_H05403")).ToString("#,0")
                    CHERRW(296, OUTCNT) = If(myReader.Item("tb1_H01403") >= myReader.Item("tb2_H05403"), "○", "×")

                    CHERRW(45, OUTCNT) = "K1F1291"
                    CHERRW(129, OUTCNT) = Val(myReader.Item("tb2_H02403")).ToString("#,0")
                    CHERRW(213, OUTCNT) = Val(myReader.Item("tb2_H06403")).ToString("#,0")
                    CHERRW(297, OUTCNT) = If(myReader.Item("tb2_H02403") >= myReader.Item("tb2_H06403"), "○", "×")

                    '                   8つめ
                    CHERRW(48, OUTCNT) = "K1F1294"
                    CHERRW(132, OUTCNT) = Val(myReader.Item("tb1_H01404")).ToString("#,0")
                    CHERRW(216, OUTCNT) = Val(myReader.Item("tb2_H05404")).ToString("#,0")
                    CHERRW(300, OUTCNT) = If(myReader.Item("tb1_H01404") >= myReader.Item("tb2_H05404"), "○", "×")

                    CHERRW(49, OUTCNT) = "K1F1295"
                    CHERRW(133, OUTCNT) = Val(myReader.Item("tb2_H02404")).ToString("#,0")
                    CHERRW(217, OUTCNT) = Val(myReader.Item("tb2_H06404")).ToString("#,0")
                    ' K1F1295 ends at mark slot 301, the highest slot this method writes, well
                    ' inside the 0 to 400 range of the first dimension.
                    CHERRW(301, OUTCNT) = If(myReader.Item("tb2_H02404") >= myReader.Item("tb2_H06404"), "○", "×")
                Loop
            End If
            ' Released here on the normal path and set to Nothing so the Finally block does not
            ' dispose it a second time.
            myReader.Dispose()
            myReader = Nothing

        Catch ex As Exception
            ' The method name is prefixed so the caller can tell which check failed. The original
            ' exception is kept as InnerException.
            Throw New Exception("基022F1CHK6 " & ex.Message, ex)
        Finally
            ' Covers the exception path, where the reader was opened but never released above.
            If Not myReader Is Nothing Then
                myReader.Dispose()
                myReader = Nothing
            End If
        End Try
        ' Reaching this line always returns True. Failure is reported only through the exception
        ' rethrown above.
        Return True
    End Function
    ''' <summary>
    ''' Same layout as 基022F1CHK6, filling the slots that method leaves empty (14, 18, 22, 26, 42,
    ''' 46 and their pairs). The H017xx rows have only one check each, against H057xx.
    ''' </summary>
    Function 基022F1CHK7(ByVal g選択 As Integer) As Boolean
        ' As in 基022F1CHK6, Nothing here lets Finally skip disposal when the query itself failed.
        Dim myReader As OdbcDataReader = Nothing
        Dim str As String = ""
        str = "SELECT "
        str = str & " tb1.年度 As tb1_年度"
        str = str & ", tb1.都道府県番号 As tb1_都道府県番号"
        str = str & ", tb1.保険者番号 As tb1_保険者番号"
        ' tb1 now supplies H015xx, compared with tb2 H055xx, and H017xx, compared with tb2 H057xx.
        str = str & ", tb1.H01501 As tb1_H01501"
        str = str & ", tb1.H01502 As tb1_H01502"
        str = str & ", tb1.H01503 As tb1_H01503"
        str = str & ", tb1.H01504 As tb1_H01504"
        str = str & ", tb1.H01701 As tb1_H01701"
        str = str & ", tb1.H01702 As tb1_H01702"
        str = str & ", tb1.H01703 As tb1_H01703"
        str = str & ", tb1.H01704 As tb1_H01704"
        ' For H055xx, the tb2 triple again carries a second tb2-only pair, H025xx against H065xx.
        str = str & ", tb2.H05501 As tb2_H05501"
        str = str & ", tb2.H02501 As tb2_H02501"
        str = str & ", tb2.H06501 As tb2_H06501"
        str = str & ", tb2.H05502 As tb2_H05502"
        str = str & ", tb2.H02502 As tb2_H02502"
        str = str & ", tb2.H06502 As tb2_H06502"
        str = str & ", tb2.H05503 As tb2_H05503"
        str = str & ", tb2.H02503 As tb2_H02503"
        str = str & ", tb2.H06503 As tb2_H06503"
        str = str & ", tb2.H05504 As tb2_H05504"
        str = str & ", tb2.H02504 As tb2_H02504"
        str = str & ", tb2.H06504 As tb2_H06504"
        ' H057xx has no H027xx/H067xx companions, so the last four items are single checks with no
        ' n + 1 partner.
        str = str & ", tb2.H05701 As tb2_H05701"
        str = str & ", tb2.H05702 As tb2_H05702"
        str = str & ", tb2.H05703 As tb2_H05703"
        str = str & ", tb2.H05704 As tb2_H05704"
        str = str & " FROM 様式22HF1 As tb1 "
        ' The join and filter match 基022F1CHK6 exactly, so both methods select the same set of
        ' insurers.
        str = str & " INNER JOIN 様式22HF12 As tb2 On tb1.年度 =  tb2.年度 AND tb1.都道府県番号 =  tb2.都道府県番号 AND tb1.保険者番号 =  tb2.保険者番号"
        str = str & " where tb1.年度='" & gﾈﾝﾄﾞ & "' AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") OR (" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "

        基022F1CHK7 = False
        Try
            ' A failure at this call leaves OUTCNT and CHERRW unchanged. A failure inside the loop
            ' keeps the columns already added, including a partly filled last one.
            myReader = dbj.ExecuteSql2(str)
            If myReader.HasRows Then
                Do While myReader.Read
                    Dim wYear As Date
                    wYear = myReader.Item("tb1_年度")
                    ' Calling 基022F1CHK6 and this method in one run gives the same insurer
                    ' separate columns, one per method, in call order.
                    OUTCNT = OUTCNT + 1
                    ReDim Preserve CHERRW(400, OUTCNT)
                    CHERRW(dc.年度, OUTCNT) = myReader.Item("tb1_年度")
                    CHERRW(dc.都道府県番号, OUTCNT) = myReader.Item("tb1_都道府県番号")
                    CHERRW(dc.保険者番号, OUTCNT) = myReader.Item("tb1_保険者番号")
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = 7
                    CHERRW(dc.様式名, OUTCNT) = "様式2-2附表(その1)"
                    ' Codes here start at slot 14, with the same 84-slot spacing: 98 for the first
                    ' figure, 182 for the second and 266 for the mark.
                    CHERRW(14, OUTCNT) = "K1F1310"
                    CHERRW(98, OUTCNT) = Val(myReader.Item("tb1_H01501")).ToString("#,0")
                    CHERRW(182, OUTCNT) = Val(myReader.Item("tb2_H05501")).ToString("#,0")
                    ' Equal figures such as 500 and 500 give ○, while 499 against 500 gives ×.
                    CHERRW(266, OUTCNT) = If(myReader.Item("tb1_H01501") >= myReader.Item("tb2_H05501"), "○", "×")

                    CHERRW(15, OUTCNT) = "K1F1311"
                    CHERRW(99, OUTCNT) = Val(myReader.Item("tb2_H02501")).ToString("#,0")
                    CHERRW(183, OUTCNT) = Val(myReader.Item("tb2_H06501")).ToString("#,0")
                    CHERRW(267, OUTCNT) = If(myReader.Item("tb2_H02501") >= myReader.Item("tb2_H06501"), "○", "×")

                    '                    2つめ
                    CHERRW(18, OUTCNT) = "K1F1314"
                    ' The pairs step by 4 as before: 14, 18, 22, 26, with partners 15, 19, 23, 27.
                    CHERRW(102, OUTCNT) = Val(myReader.Item("tb1_H01502")).ToString("#,0")
                    CHERRW(186, OUTCNT) = Val(myReader.Item("tb2_H05502")).ToString("#,0")
                    CHERRW(270, OUTCNT) = If(myReader.Item("tb1_H01502") >= myReader.Item("tb2_H05502"), "○", "×")

                    CHERRW(19, OUTCNT) = "K1F1315"
                    CHERRW(103, OUTCNT) = Val(myReader.Item("tb2_H02502")).ToString("#,0")
                    CHERRW(187, OUTCNT) = Val(myReader.Item("tb2_H06502")).ToString("#,0")
                    CHERRW(271, OUTCNT) = If(myReader.Item("tb2_H02502") >= myReader.Item("tb2_H06502"), "○", "×")

                    '                    3つめ
                    CHERRW(22, OUTCNT) = "K1F1318"
                    CHERRW(106, OUTCNT) = Val(myReader.Item("tb1_H01503")).ToString("#,0")
                    CHERRW(190, OUTCNT) = Val(myReader.Item("tb2_H05503")).ToString("#,0")
                    CHERRW(274, OUTCNT) = If(myReader.Item("tb1_H01503") >= myReader.Item("tb2_H05503"), "○", "×")

                    CHERRW(23, OUTCNT) = "K1F1319"
                    CHERRW(107, OUTCNT) = Val(myReader.Item("tb2_H02503")).ToString("#,0")
                    CHERRW(191, OUTCNT) = Val(myReader.Item("tb2_H06503")).ToString("#,0")
                    CHERRW(275, OUTCNT) = If(myReader.Item("tb2_H02503") >= myReader.Item("tb2_H06503"), "○", "×")

                    '                    4つめ
                    CHERRW(26, OUTCNT) = "K1F1322"
                    CHERRW(110, OUTCNT) = Val(myReader.Item("tb1_H01504")).ToString("#,0")
                    CHERRW(194, OUTCNT) = Val(myReader.Item("tb2_H05504")).ToString("#,0")
                    CHERRW(278, OUTCNT) = If(myReader.Item("tb1_H01504") >= myReader.Item("tb2_H05504"), "○", "×")

                    CHERRW(27, OUTCNT) = "K1F1323"
                    CHERRW(111, OUTCNT) = Val(myReader.Item("tb2_H02504")).ToString("#,0")
                    CHERRW(195, OUTCNT) = Val(myReader.Item("tb2_H06504")).ToString("#,0")
                    CHERRW(279, OUTCNT) = If(myReader.Item("tb2_H02504") >= myReader.Item("tb2_H06504"), "○", "×")

                    '                    5つめ
                    CHERRW(42, OUTCNT) = "K1F1338"
                    ' For example, K1F1338 uses code slot 42, with H01701 at 126, H05701 at 210
                    ' and its mark at 294.
                    CHERRW(126, OUTCNT) = Val(myReader.Item("tb1_H01701")).ToString("#,0")
                    CHERRW(210, OUTCNT) = Val(myReader.Item("tb2_H05701")).ToString("#,0")
                    CHERRW(294, OUTCNT) = If(myReader.Item("tb1_H01701") >= myReader.Item("tb2_H05701"), "○", "×")

                    '                    6つめ
                    CHERRW(44, OUTCNT) = "K1F1340"
                    ' From here the single items step by 2 (42, 44, 46, 48), because none needs an
                    ' n + 1 partner slot.
                    CHERRW(128, OUTCNT) = Val(myReader.Item("tb1_H01702")).ToString("#,0")
                    CHERRW(212, OUTCNT) = Val(myReader.Item("tb2_H05702")).ToString("#,0")
                    CHERRW(296, OUTCNT) = If(myReader.Item("tb1_H01702") >= myReader.Item("tb2_H05702"), "○", "×")

                    '                    7つめ
                    CHERRW(46, OUTCNT) = "K1F1342"
                    CHERRW(130, OUTCNT) = Val(myReader.Item("tb1_H01703")).ToString("#,0")
                    CHERRW(214, OUTCNT) = Val(myReader.Item("tb2_H05703")).ToString("#,0")
                    CHERRW(298, OUTCNT) = If(myReader.Item("tb1_H01703") >= myReader.Item("tb2_H05703"), "○", "×")

                    '                   8つめ
                    CHERRW(48, OUTCNT) = "K1F1344"
                    CHERRW(132, OUTCNT) = Val(myReader.Item("tb1_H01704")).ToString("#,0")
                    CHERRW(216, OUTCNT) = Val(myReader.Item("tb2_H05704")).ToString("#,0")
                    ' K1F1344 ends at mark slot 300, so this method writes nothing above slot 300.
                    CHERRW(300, OUTCNT) = If(myReader.Item("tb1_H01704") >= myReader.Item("tb2_H05704"), "○", "×")
                Loop
            End If
            ' Released here on the normal path; the Finally block covers the exception path.
            myReader.Dispose()
            myReader = Nothing

        Catch ex As Exception
            ' The wrapped message names this method, so the caller can tell it apart from
            ' 基022F1CHK6.
            Throw New Exception("基022F1CHK7 " & ex.Message, ex)
        Finally
            If Not myReader Is Nothing Then
                myReader.Dispose()
                myReader = Nothing
            End If
        End Try
        ' True is returned whenever no exception escapes, even when no row matched and nothing was
        ' appended.
        Return True
    End Function
End Class
