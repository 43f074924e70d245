' Two check routines compare form figures for the current year and prefecture, for either one
' insurer or every insurer flagged in the insurer master, and append one result row per fetched
' record to the shared CHERRW array. Each row holds key fields in the dc-indexed slots, then check
' numbers from column 5, the first value from 89, the second value from 173 and a ○/× verdict from
' 257. Columns n, n+84 and n+168 therefore belong to the same check. A function returns True only
' after its query and loop finish. Any error is rethrown with the function name prefixed, and the
' reader is disposed on either path.
Imports System.Data.SqlClient
Imports System.Math

Partial Public Class ClsCheck

    ''' <summary>
    ''' Joins the two tables on year, prefecture and insurer number and runs twelve "first value ≥
    ''' second value" checks per joined record. With g選択 0, only gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ is read. With 1,
    ''' insurers whose SEL in 保険者マスタ is 1 are read. Any other value matches no rows, yet the
    ''' function still returns True.
    ''' </summary>
    Public Function 基024F4続CHK7(g選択 As Integer) As Boolean
        Dim ASQL3dr As Odbc.OdbcDataReader = Nothing
        Dim SQL文 As String = ""
        SQL文 = "SELECT "
        SQL文 = SQL文 & " tb1.年度 As tb1_年度"
        SQL文 = SQL文 & ", tb1.都道府県番号 As tb1_都道府県番号"
        SQL文 = SQL文 & ", tb1.保険者番号 As tb1_保険者番号"
        SQL文 = SQL文 & ", tb1.H21101 As tb1_H21101"
        SQL文 = SQL文 & ", tb1.H21102 As tb1_H21102"
        SQL文 = SQL文 & ", tb1.H21103 As tb1_H21103"
        SQL文 = SQL文 & ", tb1.H21104 As tb1_H21104"
        SQL文 = SQL文 & ", tb1.H21201 As tb1_H21201"
        SQL文 = SQL文 & ", tb1.H21202 As tb1_H21202"
        SQL文 = SQL文 & ", tb1.H21203 As tb1_H21203"
        SQL文 = SQL文 & ", tb1.H21204 As tb1_H21204"
        SQL文 = SQL文 & ", tb1.H21301 As tb1_H21301"
        SQL文 = SQL文 & ", tb1.H21302 As tb1_H21302"
        SQL文 = SQL文 & ", tb1.H21303 As tb1_H21303"
        SQL文 = SQL文 & ", tb1.H21304 As tb1_H21304"
        SQL文 = SQL文 & ", tb2.H22101 As tb2_H22101"
        SQL文 = SQL文 & ", tb2.H22102 As tb2_H22102"
        SQL文 = SQL文 & ", tb2.H22103 As tb2_H22103"
        SQL文 = SQL文 & ", tb2.H22104 As tb2_H22104"
        SQL文 = SQL文 & ", tb2.H22201 As tb2_H22201"
        SQL文 = SQL文 & ", tb2.H22202 As tb2_H22202"
        SQL文 = SQL文 & ", tb2.H22203 As tb2_H22203"
        SQL文 = SQL文 & ", tb2.H22204 As tb2_H22204"
        SQL文 = SQL文 & ", tb2.H22301 As tb2_H22301"
        SQL文 = SQL文 & ", tb2.H22302 As tb2_H22302"
        SQL文 = SQL文 & ", tb2.H22303 As tb2_H22303"
        SQL文 = SQL文 & ", tb2.H22304 As tb2_H22304"
        SQL文 = SQL文 & " FROM 様式24HF04N As tb1 "
        ' Because this is an INNER JOIN, a record present in only one of the two tables yields no
        ' row and no check.
        SQL文 = SQL文 & " INNER JOIN 様式24HF042N As tb2 On tb1.年度 =  tb2.年度 AND tb1.都道府県番号 =  tb2.都道府県番号 AND tb1.保険者番号 =  tb2.保険者番号"
        ' g選択 is written into the SQL as a literal, so the WHERE clause itself picks the branch.
        ' For example, 1 gives "(1=0 AND …) OR (1=1 AND (select SEL …)=1)". The year is quoted as
        ' text, while the prefecture and insurer numbers are inserted unquoted.
        SQL文 = SQL文 & " where tb1.年度='" & gﾈﾝﾄﾞ & "' AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") OR (" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "
        基024F4続CHK7 = False
        Try
            ASQL3dr = dbj.ExecuteSql2(SQL文)
            If ASQL3dr.HasRows = True Then
                While ASQL3dr.Read()
                    ' CDate throws if the year value is not a date, which aborts the whole call
                    ' through the Catch.
                    Dim W年度 As Date = CDate(ASQL3dr("tb1_年度"))
                    OUTCNT += 1
                    ' ReDim Preserve can resize only the last dimension, so rows are the second
                    ' index and the first stays 0–400. OUTCNT is shared, so rows keep accumulating
                    ' across calls.
                    ReDim Preserve CHERRW(400, OUTCNT)

                    CHERRW(dc.年度, OUTCNT) = ASQL3dr("tb1_年度").ToString '年度
                    CHERRW(dc.都道府県番号, OUTCNT) = ASQL3dr("tb1_都道府県番号").ToString '都道府県番号
                    CHERRW(dc.保険者番号, OUTCNT) = ASQL3dr("tb1_保険者番号").ToString '保険者番号
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = 24 '様式番号
                    CHERRW(dc.様式名, OUTCNT) = "様式2-4附表(その4)続" '様式名
                    CHERRW(5, OUTCNT) = "K4F4001" 'チェック番号
                    ' Val reads the leading number, and "#,0" adds thousands separators and rounds
                    ' away decimals, so 12345.6 shows as "12,346".
                    CHERRW(89, OUTCNT) = Val(ASQL3dr("tb1_H21101")).ToString("#,0") '向精神薬多剤投与者数　計　集計
                    CHERRW(173, OUTCNT) = Val(ASQL3dr("tb2_H22101")).ToString("#,0") '向精神薬多剤投与者数　計　人数
                    ' The verdict compares the raw reader values, not the formatted text. For
                    ' example, 5 against 3 gives ○, while 3 against 5 gives ×.
                    CHERRW(257, OUTCNT) = If(ASQL3dr("tb1_H21101") >= ASQL3dr("tb2_H22101"), "○", "×") 'チェック
                    ' The same three-column pattern repeats for K4F4002–K4F4012, filling columns
                    ' 6–16, 90–100, 174–184 and 258–268.
                    CHERRW(6, OUTCNT) = "K4F4002" 'チェック番号
                    CHERRW(90, OUTCNT) = Val(ASQL3dr("tb1_H21102")).ToString("#,0") '向精神薬多剤投与者数　40歳未満　集計
                    CHERRW(174, OUTCNT) = Val(ASQL3dr("tb2_H22102")).ToString("#,0") '向精神薬多剤投与者数　40歳未満　人数
                    CHERRW(258, OUTCNT) = If(ASQL3dr("tb1_H21102") >= ASQL3dr("tb2_H22102"), "○", "×") 'チェック
                    CHERRW(7, OUTCNT) = "K4F4003" 'チェック番号
                    CHERRW(91, OUTCNT) = Val(ASQL3dr("tb1_H21103")).ToString("#,0") '向精神薬多剤投与者数　40~44歳　集計
                    CHERRW(175, OUTCNT) = Val(ASQL3dr("tb2_H22103")).ToString("#,0") '向精神薬多剤投与者数　40~44歳　人数
                    CHERRW(259, OUTCNT) = If(ASQL3dr("tb1_H21103") >= ASQL3dr("tb2_H22103"), "○", "×") 'チェック
                    CHERRW(8, OUTCNT) = "K4F4004" 'チェック番号
                    CHERRW(92, OUTCNT) = Val(ASQL3dr("tb1_H21104")).ToString("#,0") '向精神薬多剤投与者数　45~54歳　集計
                    CHERRW(176, OUTCNT) = Val(ASQL3dr("tb2_H22104")).ToString("#,0") '向精神薬多剤投与者数　45~54歳　人数
                    CHERRW(260, OUTCNT) = If(ASQL3dr("tb1_H21104") >= ASQL3dr("tb2_H22104"), "○", "×") 'チェック
                    CHERRW(9, OUTCNT) = "K4F4005" 'チェック番号
                    CHERRW(93, OUTCNT) = Val(ASQL3dr("tb1_H21201")).ToString("#,0") '向精神薬多剤投与者数　55歳　計　集計
                    CHERRW(177, OUTCNT) = Val(ASQL3dr("tb2_H22201")).ToString("#,0") '向精神薬多剤投与者数　55歳　計　人数
                    CHERRW(261, OUTCNT) = If(ASQL3dr("tb1_H21201") >= ASQL3dr("tb2_H22201"), "○", "×") 'チェック
                    CHERRW(10, OUTCNT) = "K4F4006" 'チェック番号
                    CHERRW(94, OUTCNT) = Val(ASQL3dr("tb1_H21202")).ToString("#,0") '向精神薬多剤投与者数　55歳　40~44歳　集計
                    CHERRW(178, OUTCNT) = Val(ASQL3dr("tb2_H22202")).ToString("#,0") '向精神薬多剤投与者数　55歳　40~44歳　人数
                    CHERRW(262, OUTCNT) = If(ASQL3dr("tb1_H21202") >= ASQL3dr("tb2_H22202"), "○", "×") 'チェック
                    CHERRW(11, OUTCNT) = "K4F4007" 'チェック番号
                    CHERRW(95, OUTCNT) = Val(ASQL3dr("tb1_H21203")).ToString("#,0") '向精神薬多剤投与者数　55歳　45~54歳　集計
                    CHERRW(179, OUTCNT) = Val(ASQL3dr("tb2_H22203")).ToString("#,0") '向精神薬多剤投与者数　55歳　45~54歳　人数
                    CHERRW(263, OUTCNT) = If(ASQL3dr("tb1_H21203") >= ASQL3dr("tb2_H22203"), "○", "×") 'チェック
                    CHERRW(12, OUTCNT) = "K4F4008" 'チェック番号
                    CHERRW(96, OUTCNT) = Val(ASQL3dr("tb1_H21204")).ToString("#,0") '向精神薬多剤投与者数　55歳　55~59歳　集計
                    CHERRW(180, OUTCNT) = Val(ASQL3dr("tb2_H22204")).ToString("#,0") '向精神薬多剤投与者数　55歳　55~59歳　人数
                    CHERRW(264, OUTCNT) = If(ASQL3dr("tb1_H21204") >= ASQL3dr("tb2_H22204"), "○", "×") 'チェック
                    CHERRW(13, OUTCNT) = "K4F4009" 'チェック番号
                    CHERRW(97, OUTCNT) = Val(ASQL3dr("tb1_H21301")).ToString("#,0") '向精神薬多剤投与者数　60歳　計　集計
                    CHERRW(181, OUTCNT) = Val(ASQL3dr("tb2_H22301")).ToString("#,0") '向精神薬多剤投与者数　60歳　計　人数
                    CHERRW(265, OUTCNT) = If(ASQL3dr("tb1_H21301") >= ASQL3dr("tb2_H22301"), "○", "×") 'チェック
                    CHERRW(14, OUTCNT) = "K4F4010" 'チェック番号
                    CHERRW(98, OUTCNT) = Val(ASQL3dr("tb1_H21302")).ToString("#,0") '向精神薬多剤投与者数　60歳　40~44歳　集計
                    CHERRW(182, OUTCNT) = Val(ASQL3dr("tb2_H22302")).ToString("#,0") '向精神薬多剤投与者数　60歳　40~44歳　人数
                    CHERRW(266, OUTCNT) = If(ASQL3dr("tb1_H21302") >= ASQL3dr("tb2_H22302"), "○", "×") 'チェック
                    CHERRW(15, OUTCNT) = "K4F4011" 'チェック番号
                    CHERRW(99, OUTCNT) = Val(ASQL3dr("tb1_H21303")).ToString("#,0") '向精神薬多剤投与者数　60歳　45~54歳　集計
                    CHERRW(183, OUTCNT) = Val(ASQL3dr("tb2_H22303")).ToString("#,0") '向精神薬多剤投与者数　60歳　45~54歳　人数
                    CHERRW(267, OUTCNT) = If(ASQL3dr("tb1_H21303") >= ASQL3dr("tb2_H22303"), "○", "×") 'チェック
                    CHERRW(16, OUTCNT) = "K4F4012" 'チェック番号
                    CHERRW(100, OUTCNT) = Val(ASQL3dr("tb1_H21304")).ToString("#,0") '向精神薬多剤投与者数　60歳　55~59歳　集計
                    CHERRW(184, OUTCNT) = Val(ASQL3dr("tb2_H22304")).ToString("#,0") '向精神薬多剤投与者数　60歳　55~59歳　人数
                    CHERRW(268, OUTCNT) = If(ASQL3dr("tb1_H21304") >= ASQL3dr("tb2_H22304"), "○", "×") 'チェック

                End While
            End If
            ' Setting the reader to Nothing after disposing it stops the Finally block from
            ' disposing it a second time.
            ASQL3dr.Dispose() : ASQL3dr = Nothing
        Catch ex As Exception
            ' The original exception is kept as InnerException, so its stack trace survives the
            ' wrap.
            Throw New Exception("基024F4続CHK7 " & ex.Message, ex)
        Finally
            If ASQL3dr IsNot Nothing Then ASQL3dr.Dispose()
        End Try
        基024F4続CHK7 = True
    End Function


    ''' <summary>
    ''' Reads 様式3H alone, using the same g選択 selection rule, and writes four checks per record under
    ''' pattern 30.
    ''' </summary>
    Public Function 基03CHK(g選択 As Integer) As Boolean
        Dim ASQL3dr As Odbc.OdbcDataReader = Nothing
        Dim SQL文 As String = ""
        SQL文 = "SELECT "
        SQL文 = SQL文 & " tb1.年度 As tb1_年度"
        SQL文 = SQL文 & ", tb1.都道府県番号 As tb1_都道府県番号"
        SQL文 = SQL文 & ", tb1.保険者番号 As tb1_保険者番号"
        SQL文 = SQL文 & ", tb1.H013 As tb1_H013"
        SQL文 = SQL文 & ", tb1.H031 As tb1_H031"
        SQL文 = SQL文 & ", tb1.H037 As tb1_H037"
        SQL文 = SQL文 & " FROM 様式3H As tb1 "
        SQL文 = SQL文 & " where tb1.年度='" & gﾈﾝﾄﾞ & "' AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") OR (" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "
        基03CHK = False
        Try
            ASQL3dr = dbj.ExecuteSql2(SQL文)
            If ASQL3dr.HasRows = True Then
                While ASQL3dr.Read()
                    Dim W年度 As Date = CDate(ASQL3dr("tb1_年度"))
                    Dim WA As Date = CDate(ASQL3dr("tb1_年度"))
                    ' WD1 is April 1 of the calendar year of the record's year value.
                    Dim WD1 As Date = CDate(WA.ToString("yyyy") & "/04/01")
                    ' WD2 is March 31 of the year taken from HIdukeWA(WA, 1, "Y"). The built
                    ' string is converted back to a Date by implicit conversion, and together with
                    ' WD1 it bounds the window used by K070004.
                    Dim WD2 As Date = Date.Parse(HIdukeWA(WA, 1, "Y")).ToString("yyyy") & "/03/31"
                    OUTCNT += 1
                    ReDim Preserve CHERRW(400, OUTCNT)

                    CHERRW(dc.年度, OUTCNT) = ASQL3dr("tb1_年度").ToString '年度
                    CHERRW(dc.都道府県番号, OUTCNT) = ASQL3dr("tb1_都道府県番号").ToString '都道府県番号
                    CHERRW(dc.保険者番号, OUTCNT) = ASQL3dr("tb1_保険者番号").ToString '保険者番号
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = 30 '様式番号
                    CHERRW(dc.様式名, OUTCNT) = "様式第７" '様式名
                    CHERRW(5, OUTCNT) = "K070001" 'チェック番号
                    CHERRW(89, OUTCNT) = If(IsDBNull(ASQL3dr("tb1_H013")) = True, "", Date.Parse(ASQL3dr("tb1_H013")).ToString("yyyy/MM/dd")) '前期高齢者の給付額　申請年月日
                    ' The decision-date column has no source field and is always filled with a
                    ' single space.
                    CHERRW(173, OUTCNT) = " " '前期高齢者の給付額　決定年月日
                    CHERRW(257, OUTCNT) = If(IsDBNull(ASQL3dr("tb1_H013")) = True, "×", "○") 'チェック
                    CHERRW(6, OUTCNT) = "K070002" 'チェック番号
                    CHERRW(90, OUTCNT) = If(IsDBNull(ASQL3dr("tb1_H031")) = True, "", Date.Parse(ASQL3dr("tb1_H031")).ToString("yyyy/MM/dd")) '前期高齢者の高額療養費手続き分給付額　申請年月日
                    CHERRW(174, OUTCNT) = " " '前期高齢者の高額療養費手続き分給付額　決定年月日
                    CHERRW(258, OUTCNT) = If(IsDBNull(ASQL3dr("tb1_H031")) = True, "×", "○") 'チェック
                    CHERRW(7, OUTCNT) = "K070003" 'チェック番号
                    CHERRW(91, OUTCNT) = Val(ASQL3dr("tb1_H037")).ToString("#,0") '前期高齢者の高額療養費多数回該当搬分給付額　金額
                    ' The second value is fixed at 0, so K070003 passes only when H037 equals 0.
                    CHERRW(175, OUTCNT) = Val(0).ToString("#,0") '　人数
                    CHERRW(259, OUTCNT) = If(ASQL3dr("tb1_H037") = 0, "○", "×") 'チェック
                    CHERRW(8, OUTCNT) = "K070004" 'チェック番号
                    ' K070004 reads H031, the same field as K070002, but judges it against the
                    ' WD1–WD2 window rather than only for presence.
                    CHERRW(92, OUTCNT) = If(IsDBNull(ASQL3dr("tb1_H031")) = True, "", Date.Parse(ASQL3dr("tb1_H031")).ToString("yyyy/MM/dd")) '前期高齢者の高額療養費多数回該当搬分給付額　申請年月日
                    CHERRW(176, OUTCNT) = " " '前期高齢者の高額療養費多数回該当搬分給付額　決定年月日
                    ' A null H031 gives × without any comparison. Otherwise both bounds are
                    ' inclusive and both sides of And are evaluated. For example, a date one day
                    ' before WD1 gives ×.
                    CHERRW(260, OUTCNT) = If(IsDBNull(ASQL3dr("tb1_H031")) = False, If(ASQL3dr("tb1_H031") >= WD1 And ASQL3dr("tb1_H031") <= WD2, "○", "×"), "×") 'チェック

                End While
            End If
            ' As in the first function, clearing the reference stops Finally from disposing it
            ' twice.
            ASQL3dr.Dispose() : ASQL3dr = Nothing
        Catch ex As Exception
            ' The message is prefixed with the function name and the original exception is kept as
            ' InnerException.
            Throw New Exception("基03CHK " & ex.Message, ex)
        Finally
            If ASQL3dr IsNot Nothing Then ASQL3dr.Dispose()
        End Try
        基03CHK = True
    End Function


End Class
