' Two checks run against one year's report data and append their results to the shared grid
' CHERRW, one column per database row. Each method builds a SELECT limited to gﾈﾝﾄﾞ and
' gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, and narrows it either to the single insurer gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ or to every insurer
' flagged SEL=1 in 保険者マスタ. Each method runs the query through dbj.ExecuteSql2, increments the
' shared counter OUTCNT for each row, and grows CHERRW to fit. Each check item in a column takes
' four cells spaced 84 apart: the item code at n, the actual value at n+84, the expected value or
' allowed range at n+168, and the mark "○" or "×" at n+252.
Imports System.Data.Odbc

Partial Public Class ClsCheck

    ''' <summary>
    ''' Compares nine pairs of fields from 様式24H0, marking each "○" when the first value is at least
    ''' the second. g選択 0 selects one insurer and 1 selects the flagged insurers.
    ''' </summary>
    Public Function 基024CHK3(g選択 As Integer) As Boolean

        Dim odrProcess As OdbcDataReader = Nothing
        Dim sql As String = ""

        sql = ""
        'SQL文
        sql = "SELECT "
        ' Every column gets an alias with a tb1_ prefix, and the loop reads fields only by these
        ' aliases, so the order of columns in the SELECT has no effect.
        sql &= " tb1.年度 As tb1_年度"
        sql &= ", tb1.都道府県番号 As tb1_都道府県番号"
        sql &= ", tb1.保険者番号 As tb1_保険者番号"

        sql &= ", tb1.H025B As tb1_H025B"

        sql &= ", tb1.H013B As tb1_H013B"
        sql &= ", tb1.H023B As tb1_H023B"
        sql &= ", tb1.H014B As tb1_H014B"
        sql &= ", tb1.H024B As tb1_H024B"
        sql &= ", tb1.H015B As tb1_H015B"
        sql &= ", tb1.H092B As tb1_H092B"
        sql &= ", tb1.A112B As tb1_A112B"
        sql &= ", tb1.H095B As tb1_H095B"
        sql &= ", tb1.A115B As tb1_A115B"
        sql &= ", tb1.H098B As tb1_H098B"
        sql &= ", tb1.A118B As tb1_A118B"
        sql &= ", tb1.H091A As tb1_H091A"
        sql &= ", tb1.A111A As tb1_A111A"
        sql &= ", tb1.H094A As tb1_H094A"
        sql &= ", tb1.A114A As tb1_A114A"
        sql &= ", tb1.H097A As tb1_H097A"
        sql &= ", tb1.A117A As tb1_A117A"


        sql &= " FROM 様式24H0 As tb1 "
        ' g選択 is written into the SQL as a literal, so exactly one branch can hold. With g選択=0 the
        ' clause reads "(0=0 AND tb1.保険者番号=…) OR (0=1 AND …)", and only the insurer-number branch
        ' filters. With 1 the subquery on SEL decides instead.
        sql &= " where tb1.年度='" & gﾈﾝﾄﾞ & "' AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") OR (" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "

        基024CHK3 = False
        Try

            ' The returned reader must be disposed on every path, and the code after the loop
            ' together with Finally makes sure of that.
            odrProcess = dbj.ExecuteSql2(sql)

            If odrProcess.HasRows Then
                Do Until odrProcess.Read <> True
                    Dim w年度 As Date = odrProcess.Item("tb1_年度")
                    OUTCNT += 1
                    ' Preserve can resize only the last dimension, so rows 0 to 400 stay fixed and
                    ' each record becomes a new column at index OUTCNT. Earlier columns, including
                    ' those written by other checks, are kept.
                    ReDim Preserve CHERRW(400, OUTCNT)
                    CHERRW(dc.年度, OUTCNT) = odrProcess.Item("tb1_年度")
                    CHERRW(dc.都道府県番号, OUTCNT) = odrProcess.Item("tb1_都道府県番号")
                    CHERRW(dc.保険者番号, OUTCNT) = odrProcess.Item("tb1_保険者番号")
                    ' These identity cells are filled through dc's named indexes, while the check
                    ' cells below use literal positions that must keep the 84-apart layout.
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = 28
                    CHERRW(dc.様式名, OUTCNT) = "様式第２－４号"

                    ' The item code sits at 6, the value at 90, the compared value at 174 and the
                    ' mark at 258, which is 6 plus 84, 168 and 252.
                    CHERRW(6, OUTCNT) = "K021102"
                    ' Val turns the field into a Double, and "#,0" prints it as a whole number
                    ' with group separators, so 12345 is shown as "12,345".
                    CHERRW(90, OUTCNT) = Val(odrProcess.Item("tb1_H013B")).ToString("#,0")
                    CHERRW(174, OUTCNT) = Val(odrProcess.Item("tb1_H023B")).ToString("#,0")
                    ' The mark compares the raw field values, not the formatted strings. For
                    ' example, 500 against 480 gives "○", and 480 against 500 gives "×".
                    CHERRW(258, OUTCNT) = If(odrProcess.Item("tb1_H013B") >= odrProcess.Item("tb1_H023B"), "○", "×")


                    CHERRW(8, OUTCNT) = "K021104"
                    CHERRW(92, OUTCNT) = Val(odrProcess.Item("tb1_H014B")).ToString("#,0")
                    CHERRW(176, OUTCNT) = Val(odrProcess.Item("tb1_H024B")).ToString("#,0")
                    CHERRW(260, OUTCNT) = If(odrProcess.Item("tb1_H014B") >= odrProcess.Item("tb1_H024B"), "○", "×")
                    CHERRW(10, OUTCNT) = "K021106"
                    CHERRW(94, OUTCNT) = Val(odrProcess.Item("tb1_H015B")).ToString("#,0")
                    ' This pair compares H015B with H025B, which is why H025B is selected apart
                    ' from the other columns.
                    CHERRW(178, OUTCNT) = Val(odrProcess.Item("tb1_H025B")).ToString("#,0")
                    CHERRW(262, OUTCNT) = If(odrProcess.Item("tb1_H015B") >= odrProcess.Item("tb1_H025B"), "○", "×")

                    CHERRW(18, OUTCNT) = "K021114"
                    CHERRW(102, OUTCNT) = Val(odrProcess.Item("tb1_H092B")).ToString("#,0")
                    CHERRW(186, OUTCNT) = Val(odrProcess.Item("tb1_A112B")).ToString("#,0")
                    CHERRW(270, OUTCNT) = If(odrProcess.Item("tb1_H092B") >= odrProcess.Item("tb1_A112B"), "○", "×")
                    CHERRW(20, OUTCNT) = "K021116"
                    CHERRW(104, OUTCNT) = Val(odrProcess.Item("tb1_H095B")).ToString("#,0")
                    CHERRW(188, OUTCNT) = Val(odrProcess.Item("tb1_A115B")).ToString("#,0")
                    CHERRW(272, OUTCNT) = If(odrProcess.Item("tb1_H095B") >= odrProcess.Item("tb1_A115B"), "○", "×")
                    CHERRW(22, OUTCNT) = "K021118"
                    CHERRW(106, OUTCNT) = Val(odrProcess.Item("tb1_H098B")).ToString("#,0")
                    CHERRW(190, OUTCNT) = Val(odrProcess.Item("tb1_A118B")).ToString("#,0")
                    CHERRW(274, OUTCNT) = If(odrProcess.Item("tb1_H098B") >= odrProcess.Item("tb1_A118B"), "○", "×")


                    ' The three A-suffixed pairs below use the same rule as the B pairs above, in
                    ' slots 23 to 25.
                    CHERRW(23, OUTCNT) = "K024001"
                    CHERRW(107, OUTCNT) = Val(odrProcess.Item("tb1_H091A")).ToString("#,0")
                    CHERRW(191, OUTCNT) = Val(odrProcess.Item("tb1_A111A")).ToString("#,0")
                    CHERRW(275, OUTCNT) = If(odrProcess.Item("tb1_H091A") >= odrProcess.Item("tb1_A111A"), "○", "×")
                    CHERRW(24, OUTCNT) = "K024002"
                    CHERRW(108, OUTCNT) = Val(odrProcess.Item("tb1_H094A")).ToString("#,0")
                    CHERRW(192, OUTCNT) = Val(odrProcess.Item("tb1_A114A")).ToString("#,0")
                    CHERRW(276, OUTCNT) = If(odrProcess.Item("tb1_H094A") >= odrProcess.Item("tb1_A114A"), "○", "×")
                    CHERRW(25, OUTCNT) = "K024003"
                    CHERRW(109, OUTCNT) = Val(odrProcess.Item("tb1_H097A")).ToString("#,0")
                    CHERRW(193, OUTCNT) = Val(odrProcess.Item("tb1_A117A")).ToString("#,0")
                    CHERRW(277, OUTCNT) = If(odrProcess.Item("tb1_H097A") >= odrProcess.Item("tb1_A117A"), "○", "×")

                Loop
            End If
            ' Setting the reader to Nothing after disposing it stops Finally from disposing it a
            ' second time.
            odrProcess.Dispose()
            odrProcess = Nothing

        Catch ex As Exception
            ' The method name is put in front of the message and the original exception is kept as
            ' the inner exception. Callers see failures only through this exception, because every
            ' path that finishes normally returns True.
            Throw New Exception("基024CHK3 " & ex.Message, ex)
        Finally

            ' This branch runs only when an exception left the reader open.
            If Not odrProcess Is Nothing Then
                odrProcess.Dispose()
                odrProcess = Nothing
            End If

        End Try
        Return True
    End Function

    ''' <summary>
    ''' Checks the joined 様式24HF01 and 様式24HF012 rows. Four code fields must be 1, 2 or 3, and five
    ''' percentage fields must lie in 0 to 100. Row selection by g選択 works the same way as in
    ''' 基024CHK3.
    ''' </summary>
    Public Function 基024F1CHK1(g選択 As Integer) As Boolean

        Dim odrProcess As OdbcDataReader = Nothing
        Dim sql As String = ""

        sql = ""
        'SQL文
        sql = "SELECT "
        sql &= " tb1.年度 As tb1_年度"
        sql &= ", tb1.都道府県番号 As tb1_都道府県番号"
        sql &= ", tb1.保険者番号 As tb1_保険者番号"
        sql &= ", tb1.H01001 As tb1_H01001"
        sql &= ", tb1.H04101 As tb1_H04101"
        sql &= ", tb1.H01002 As tb1_H01002"
        sql &= ", tb1.H04102 As tb1_H04102"
        sql &= ", tb1.H01003 As tb1_H01003"
        sql &= ", tb1.H04103 As tb1_H04103"
        sql &= ", tb1.H01004 As tb1_H01004"
        sql &= ", tb1.H04104 As tb1_H04104"
        sql &= ", tb1.H02201 As tb1_H02201"
        sql &= ", tb1.H02202 As tb1_H02202"
        sql &= ", tb1.H02203 As tb1_H02203"
        sql &= ", tb1.H02204 As tb1_H02204"
        sql &= ", tb1.H022I As tb1_H022I"
        sql &= ", tb1.H01101 As tb1_H01101"
        sql &= ", tb1.H01102 As tb1_H01102"
        sql &= ", tb1.H01103 As tb1_H01103"
        sql &= ", tb1.H01104 As tb1_H01104"
        sql &= ", tb1.H01201 As tb1_H01201"
        sql &= ", tb1.H01202 As tb1_H01202"
        sql &= ", tb1.H01203 As tb1_H01203"
        sql &= ", tb1.H01204 As tb1_H01204"
        sql &= ", tb1.H01301 As tb1_H01301"
        sql &= ", tb1.H01302 As tb1_H01302"
        sql &= ", tb1.H01303 As tb1_H01303"
        sql &= ", tb1.H01304 As tb1_H01304"
        ' The tb2 columns are selected but none of the checks below reads them.
        sql &= ", tb2.H02301 As tb2_H02301"
        sql &= ", tb2.H05301 As tb2_H05301"
        sql &= ", tb2.H06301 As tb2_H06301"
        sql &= ", tb2.H02302 As tb2_H02302"
        sql &= ", tb2.H05302 As tb2_H05302"
        sql &= ", tb2.H06302 As tb2_H06302"
        sql &= ", tb2.H02303 As tb2_H02303"
        sql &= ", tb2.H05303 As tb2_H05303"
        sql &= ", tb2.H06303 As tb2_H06303"
        sql &= ", tb2.H02304 As tb2_H02304"
        sql &= ", tb2.H05304 As tb2_H05304"
        sql &= ", tb2.H06304 As tb2_H06304"

        sql &= " FROM 様式24HF01 As tb1 "
        ' The inner join keeps only the records that have a row in both tables with the same year,
        ' prefecture and insurer.
        sql &= " INNER JOIN 様式24HF012 As tb2 On tb1.年度 =  tb2.年度 AND tb1.都道府県番号 =  tb2.都道府県番号 AND tb1.保険者番号 =  tb2.保険者番号"
        sql &= " where tb1.年度='" & gﾈﾝﾄﾞ & "' AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") OR (" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "

        基024F1CHK1 = False
        Try


            odrProcess = dbj.ExecuteSql2(sql)

            If odrProcess.HasRows Then
                Do Until odrProcess.Read <> True
                    Dim w年度 As Date = odrProcess.Item("tb1_年度")
                    OUTCNT += 1
                    ReDim Preserve CHERRW(400, OUTCNT)
                    CHERRW(dc.年度, OUTCNT) = odrProcess.Item("tb1_年度")
                    CHERRW(dc.都道府県番号, OUTCNT) = odrProcess.Item("tb1_都道府県番号")
                    CHERRW(dc.保険者番号, OUTCNT) = odrProcess.Item("tb1_保険者番号")
                    ' Pattern number and form name are fixed values that tell this check's columns
                    ' apart from those of 基024CHK3.
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = 19
                    CHERRW(dc.様式名, OUTCNT) = "様式2-4附表(その1)"

                    ' The item code is written only when H01001 is non-empty and is blank
                    ' otherwise. The value, expected text and mark are still filled in either way.
                    CHERRW(5, OUTCNT) = If(odrProcess.Item("tb1_H01001") <> "", "K1F1001", "")
                    CHERRW(89, OUTCNT) = Val(odrProcess.Item("tb1_H04101")).ToString("#,0")
                    ' The expected cell holds display text describing the allowed values, not a
                    ' value used in the test.
                    CHERRW(173, OUTCNT) = "｢1｣･｢2｣･｢3｣"
                    ' Or does not short-circuit, so all three equality tests run. A value of 2
                    ' gives "○", and 0 or 4 gives "×".
                    CHERRW(257, OUTCNT) = If(odrProcess.Item("tb1_H04101") = 1 Or odrProcess.Item("tb1_H04101") = 2 Or odrProcess.Item("tb1_H04101") = 3, "○", "×")
                    CHERRW(6, OUTCNT) = If(odrProcess.Item("tb1_H01002") <> "", "K1F1002", "")
                    CHERRW(90, OUTCNT) = Val(odrProcess.Item("tb1_H04102")).ToString("#,0")
                    CHERRW(174, OUTCNT) = "｢1｣･｢2｣･｢3｣"
                    CHERRW(258, OUTCNT) = If(odrProcess.Item("tb1_H04102") = 1 Or odrProcess.Item("tb1_H04102") = 2 Or odrProcess.Item("tb1_H04102") = 3, "○", "×")
                    CHERRW(7, OUTCNT) = If(odrProcess.Item("tb1_H01003") <> "", "K1F1003", "")
                    CHERRW(91, OUTCNT) = Val(odrProcess.Item("tb1_H04103")).ToString("#,0")
                    CHERRW(175, OUTCNT) = "｢1｣･｢2｣･｢3｣"
                    CHERRW(259, OUTCNT) = If(odrProcess.Item("tb1_H04103") = 1 Or odrProcess.Item("tb1_H04103") = 2 Or odrProcess.Item("tb1_H04103") = 3, "○", "×")
                    CHERRW(8, OUTCNT) = If(odrProcess.Item("tb1_H01004") <> "", "K1F1004", "")
                    CHERRW(92, OUTCNT) = Val(odrProcess.Item("tb1_H04104")).ToString("#,0")
                    CHERRW(176, OUTCNT) = "｢1｣･｢2｣･｢3｣"
                    CHERRW(260, OUTCNT) = If(odrProcess.Item("tb1_H04104") = 1 Or odrProcess.Item("tb1_H04104") = 2 Or odrProcess.Item("tb1_H04104") = 3, "○", "×")


                    '3以上～8は自動入力

                    '9～10は入力不可1001と1002に入力があるので

                    CHERRW(12, OUTCNT) = If(odrProcess.Item("tb1_H01001") <> "", "K1F1008", "")
                    CHERRW(96, OUTCNT) = Val(odrProcess.Item("tb1_H02201")).ToString("#,0")
                    ' Display text for the inclusive range 0 to 100, which the next line enforces.
                    CHERRW(180, OUTCNT) = "０　～ １００"
                    ' Both bounds are inclusive, so 0 and 100 pass and 101 or -1 fails. The
                    ' displayed value is rounded, but this test uses the unrounded field.
                    CHERRW(264, OUTCNT) = If(odrProcess.Item("tb1_H02201") >= 0 And odrProcess.Item("tb1_H02201") <= 100, "○", "×")
                    CHERRW(13, OUTCNT) = If(odrProcess.Item("tb1_H01002") <> "", "K1F1009", "")
                    CHERRW(97, OUTCNT) = Val(odrProcess.Item("tb1_H02202")).ToString("#,0")
                    CHERRW(181, OUTCNT) = "０　～ １００"
                    CHERRW(265, OUTCNT) = If(odrProcess.Item("tb1_H02202") >= 0 And odrProcess.Item("tb1_H02202") <= 100, "○", "×")

                    CHERRW(14, OUTCNT) = If(odrProcess.Item("tb1_H01003") <> "", "K1F1010", "")
                    CHERRW(98, OUTCNT) = Val(odrProcess.Item("tb1_H02203")).ToString("#,0")
                    CHERRW(182, OUTCNT) = "０　～ １００"
                    CHERRW(266, OUTCNT) = If(odrProcess.Item("tb1_H02203") >= 0 And odrProcess.Item("tb1_H02203") <= 100, "○", "×")
                    CHERRW(15, OUTCNT) = If(odrProcess.Item("tb1_H01004") <> "", "K1F1011", "")
                    CHERRW(99, OUTCNT) = Val(odrProcess.Item("tb1_H02204")).ToString("#,0")
                    CHERRW(183, OUTCNT) = "０　～ １００"
                    CHERRW(267, OUTCNT) = If(odrProcess.Item("tb1_H02204") >= 0 And odrProcess.Item("tb1_H02204") <= 100, "○", "×")

                    ' The combined item K1F1015 gets its code when any one of the four H010 fields
                    ' is non-empty. Its range check always runs.
                    CHERRW(19, OUTCNT) = If(odrProcess.Item("tb1_H01001") <> "" Or odrProcess.Item("tb1_H01002") <> "" Or odrProcess.Item("tb1_H01003") <> "" Or odrProcess.Item("tb1_H01004") <> "", "K1F1015", "")
                    CHERRW(103, OUTCNT) = Val(odrProcess.Item("tb1_H022I")).ToString("#,0")
                    CHERRW(187, OUTCNT) = "０　～ １００"
                    CHERRW(271, OUTCNT) = If(odrProcess.Item("tb1_H022I") >= 0 And odrProcess.Item("tb1_H022I") <= 100, "○", "×")

                Loop
            End If
            ' The reader is released as in the first check, and clearing it keeps Finally from
            ' disposing it again.
            odrProcess.Dispose()
            odrProcess = Nothing


        Catch ex As Exception
            ' The message is prefixed with this method's name so the two checks can be told apart
            ' when one fails.
            Throw New Exception("基024F1CHK1 " & ex.Message, ex)
        Finally

            If Not odrProcess Is Nothing Then
                odrProcess.Dispose()
                odrProcess = Nothing
            End If

        End Try
        ' Returns True on every normal exit; the False assigned before Try is never what is
        ' returned.
        Return True
    End Function

End Class
