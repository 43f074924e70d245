' Runs one consistency check for a year: it reads matching records from three joined tables and
' adds one result row per insurer to the shared CHERRW array, with OUTCNT counting the rows. The
' value of g選択 decides whether the query covers a single insurer or every insurer flagged in the
' insurer master. For each row, fourteen three-field sums are each compared with a limit field.
' The sum, the limit and a ○/× mark go into fixed column bands. Option Strict Off is what lets the
' reader values, typed Object, be added and compared through late binding.
Option Strict Off
Option Explicit On

Partial Public Class ClsCheck

    'チェック結果格納用配列

    Public Function 基021F1CHK5(g選択 As Integer) As Boolean

        ' The reader starts as Nothing so the Finally block can tell whether it was ever opened.
        Dim myReader As Odbc.OdbcDataReader = Nothing
        Dim mySql = ""

        ' Each selected column is aliased with its table prefix, so the reader can look values up
        ' by name without clashes between the three tables.
        mySql = "SELECT "
        mySql += " tb1.年度 As tb1_年度"
        mySql += ", tb1.都道府県番号 As tb1_都道府県番号"
        mySql += ", tb1.保険者番号 As tb1_保険者番号"
        mySql += ", tb1.H01402 As tb1_H01402"
        mySql += ", tb1.H01802 As tb1_H01802"
        mySql += ", tb1.H01403 As tb1_H01403"
        mySql += ", tb1.H01803 As tb1_H01803"
        mySql += ", tb1.H01404 As tb1_H01404"
        mySql += ", tb1.H01804 As tb1_H01804"
        mySql += ", tb1.H01501 As tb1_H01501"
        mySql += ", tb1.H01901 As tb1_H01901"
        mySql += ", tb1.H01502 As tb1_H01502"
        mySql += ", tb1.H01902 As tb1_H01902"
        mySql += ", tb1.H01503 As tb1_H01503"
        mySql += ", tb1.H01903 As tb1_H01903"
        mySql += ", tb1.H01504 As tb1_H01504"
        mySql += ", tb1.H01904 As tb1_H01904"

        mySql += ", tb2.H02402 As tb2_H02402"
        mySql += ", tb2.H05402 As tb2_H05402"
        mySql += ", tb2.H06402 As tb2_H06402"
        mySql += ", tb2.H05802 As tb2_H05802"
        mySql += ", tb2.H02403 As tb2_H02403"
        mySql += ", tb2.H05403 As tb2_H05403"
        mySql += ", tb2.H06403 As tb2_H06403"
        mySql += ", tb2.H05803 As tb2_H05803"
        mySql += ", tb2.H02404 As tb2_H02404"
        mySql += ", tb2.H05404 As tb2_H05404"
        mySql += ", tb2.H06404 As tb2_H06404"
        mySql += ", tb2.H05804 As tb2_H05804"
        mySql += ", tb2.H02501 As tb2_H02501"
        mySql += ", tb2.H05501 As tb2_H05501"
        mySql += ", tb2.H06501 As tb2_H06501"
        mySql += ", tb2.H05901 As tb2_H05901"
        mySql += ", tb2.H02502 As tb2_H02502"
        mySql += ", tb2.H05502 As tb2_H05502"
        mySql += ", tb2.H06502 As tb2_H06502"
        mySql += ", tb2.H05902 As tb2_H05902"
        mySql += ", tb2.H02503 As tb2_H02503"
        mySql += ", tb2.H05503 As tb2_H05503"
        mySql += ", tb2.H06503 As tb2_H06503"
        mySql += ", tb2.H05903 As tb2_H05903"
        mySql += ", tb2.H02504 As tb2_H02504"
        mySql += ", tb2.H05504 As tb2_H05504"
        mySql += ", tb2.H06504 As tb2_H06504"
        mySql += ", tb2.H05904 As tb2_H05904"

        mySql += ", tb3.H09402 As tb3_H09402"
        mySql += ", tb3.H11402 As tb3_H11402"
        mySql += ", tb3.H09403 As tb3_H09403"
        mySql += ", tb3.H11403 As tb3_H11403"
        mySql += ", tb3.H09404 As tb3_H09404"
        mySql += ", tb3.H11404 As tb3_H11404"
        mySql += ", tb3.H09501 As tb3_H09501"
        mySql += ", tb3.H11501 As tb3_H11501"
        mySql += ", tb3.H09502 As tb3_H09502"
        mySql += ", tb3.H11502 As tb3_H11502"
        mySql += ", tb3.H09503 As tb3_H09503"
        mySql += ", tb3.H11503 As tb3_H11503"
        mySql += ", tb3.H09504 As tb3_H09504"
        mySql += ", tb3.H11504 As tb3_H11504"

        mySql += " FROM 様式21HF1 As tb1 "
        ' Because these are inner joins, an insurer yields a row only when all three tables hold a
        ' record with the same year, prefecture number and insurer number.
        mySql += " INNER JOIN 様式21HF12 As tb2 On tb1.年度 =  tb2.年度 AND tb1.都道府県番号 =  tb2.都道府県番号 AND tb1.保険者番号 =  tb2.保険者番号"
        mySql += " INNER JOIN 様式21HF13 As tb3 On tb1.年度 =  tb3.年度 AND tb1.都道府県番号 =  tb3.都道府県番号 AND tb1.保険者番号 =  tb3.保険者番号"
        ' g選択 is put into the SQL as a literal, so the database picks the branch. With 0 the text
        ' reads "(0=0 AND insurer=…) OR (0=1 …)" and matches one insurer. With 1 it matches every
        ' insurer whose master SEL is 1. Any other value matches nothing. The year is quoted as
        ' text, while the prefecture and insurer numbers go in unquoted.
        mySql += " where tb1.年度='" & gﾈﾝﾄﾞ & "' AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") OR (" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "


        Dim retValue As Boolean = False
        Try

            myReader = dbj.ExecuteSql2(mySql)
            ' With no rows, nothing is added, OUTCNT stays as it was, and the method still returns
            ' True.
            If myReader.HasRows Then

                While myReader.Read = True

                    ' If a year value cannot be converted, an exception is raised here and the
                    ' remaining rows are skipped. Rows added before that point stay in CHERRW.
                    Dim 年度 As Date = CDate(myReader("tb1_年度"))
                    ' OUTCNT is not reset here, so these rows are added after any rows already in
                    ' the array.
                    OUTCNT += 1
                    ' ReDim Preserve can only grow the last dimension, so rows are indexed by the
                    ' second subscript and the first stays fixed at 0 to 400.
                    ReDim Preserve CHERRW(400, OUTCNT)

                    CHERRW(dc.年度, OUTCNT) = CStr(myReader("tb1_年度"))
                    CHERRW(dc.都道府県番号, OUTCNT) = CStr(myReader("tb1_都道府県番号"))
                    CHERRW(dc.保険者番号, OUTCNT) = CStr(myReader("tb1_保険者番号"))
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = "1"
                    CHERRW(dc.様式名, OUTCNT) = "様式2-1附表(その1)"
                    ' Each item uses four bands. The code goes at column k, the sum at k+84, the
                    ' limit at k+168 and the mark at k+252. For example, code column 6 leads to
                    ' columns 90, 174 and 258.
                    CHERRW(6, OUTCNT) = "K1F1202"
                    ' Val turns the late-bound sum into a Double, and "#,0" adds thousands
                    ' separators and drops decimals. For example, 1200 + 300 + 50 gives 1550,
                    ' which is written as "1,550".
                    CHERRW(90, OUTCNT) = Val(myReader("tb1_H01402") + myReader("tb2_H02402") + myReader("tb3_H09402")).ToString("#,0")
                    CHERRW(174, OUTCNT) = Val(myReader("tb1_H01802")).ToString("#,0")
                    ' The mark is ○ when the sum is less than or equal to the limit. With the sum
                    ' of 1550 above and a limit of 1500 it is ×, and with a limit of 1550 it is ○.
                    CHERRW(258, OUTCNT) = If(myReader("tb1_H01402") + myReader("tb2_H02402") + myReader("tb3_H09402") <= myReader("tb1_H01802"), "○", "×")
                    CHERRW(8, OUTCNT) = "K1F1204"
                    ' The second check of each pair adds two tb2 fields and one tb3 H11 field, and
                    ' compares the total with a tb2 H058 limit instead of a tb1 one.
                    CHERRW(92, OUTCNT) = Val(myReader("tb2_H05402") + myReader("tb2_H06402") + myReader("tb3_H11402")).ToString("#,0")
                    CHERRW(176, OUTCNT) = Val(myReader("tb2_H05802")).ToString("#,0")
                    CHERRW(260, OUTCNT) = If(myReader("tb2_H05402") + myReader("tb2_H06402") + myReader("tb3_H11402") <= myReader("tb2_H05802"), "○", "×")
                    CHERRW(10, OUTCNT) = "K1F1206"
                    CHERRW(94, OUTCNT) = Val(myReader("tb1_H01403") + myReader("tb2_H02403") + myReader("tb3_H09403")).ToString("#,0")
                    CHERRW(178, OUTCNT) = Val(myReader("tb1_H01803")).ToString("#,0")
                    CHERRW(262, OUTCNT) = If(myReader("tb1_H01403") + myReader("tb2_H02403") + myReader("tb3_H09403") <= myReader("tb1_H01803"), "○", "×")
                    CHERRW(12, OUTCNT) = "K1F1208"
                    CHERRW(96, OUTCNT) = Val(myReader("tb2_H05403") + myReader("tb2_H06403") + myReader("tb3_H11403")).ToString("#,0")
                    CHERRW(180, OUTCNT) = Val(myReader("tb2_H05803")).ToString("#,0")
                    CHERRW(264, OUTCNT) = If(myReader("tb2_H05403") + myReader("tb2_H06403") + myReader("tb3_H11403") <= myReader("tb2_H05803"), "○", "×")
                    CHERRW(14, OUTCNT) = "K1F1210"
                    CHERRW(98, OUTCNT) = Val(myReader("tb1_H01404") + myReader("tb2_H02404") + myReader("tb3_H09404")).ToString("#,0")
                    CHERRW(182, OUTCNT) = Val(myReader("tb1_H01804")).ToString("#,0")
                    CHERRW(266, OUTCNT) = If(myReader("tb1_H01404") + myReader("tb2_H02404") + myReader("tb3_H09404") <= myReader("tb1_H01804"), "○", "×")
                    CHERRW(16, OUTCNT) = "K1F1212"
                    CHERRW(100, OUTCNT) = Val(myReader("tb2_H05404") + myReader("tb2_H06404") + myReader("tb3_H11404")).ToString("#,0")
                    CHERRW(184, OUTCNT) = Val(myReader("tb2_H05804")).ToString("#,0")
                    CHERRW(268, OUTCNT) = If(myReader("tb2_H05404") + myReader("tb2_H06404") + myReader("tb3_H11404") <= myReader("tb2_H05804"), "○", "×")
                    ' This method writes nothing to code columns 18 through 28. The second group
                    ' of items starts at column 30 with code K1F1226.
                    CHERRW(30, OUTCNT) = "K1F1226"
                    CHERRW(114, OUTCNT) = Val(myReader("tb1_H01501") + myReader("tb2_H02501") + myReader("tb3_H09501")).ToString("#,0")
                    CHERRW(198, OUTCNT) = Val(myReader("tb1_H01901")).ToString("#,0")
                    CHERRW(282, OUTCNT) = If(myReader("tb1_H01501") + myReader("tb2_H02501") + myReader("tb3_H09501") <= myReader("tb1_H01901"), "○", "×")
                    CHERRW(32, OUTCNT) = "K1F1228"
                    CHERRW(116, OUTCNT) = Val(myReader("tb2_H05501") + myReader("tb2_H06501") + myReader("tb3_H11501")).ToString("#,0")
                    CHERRW(200, OUTCNT) = Val(myReader("tb2_H05901")).ToString("#,0")
                    CHERRW(284, OUTCNT) = If(myReader("tb2_H05501") + myReader("tb2_H06501") + myReader("tb3_H11501") <= myReader("tb2_H05901"), "○", "×")
                    CHERRW(34, OUTCNT) = "K1F1230"
                    CHERRW(118, OUTCNT) = Val(myReader("tb1_H01502") + myReader("tb2_H02502") + myReader("tb3_H09502")).ToString("#,0")
                    CHERRW(202, OUTCNT) = Val(myReader("tb1_H01902")).ToString("#,0")
                    CHERRW(286, OUTCNT) = If(myReader("tb1_H01502") + myReader("tb2_H02502") + myReader("tb3_H09502") <= myReader("tb1_H01902"), "○", "×")
                    CHERRW(36, OUTCNT) = "K1F1232"
                    CHERRW(120, OUTCNT) = Val(myReader("tb2_H05502") + myReader("tb2_H06502") + myReader("tb3_H11502")).ToString("#,0")
                    CHERRW(204, OUTCNT) = Val(myReader("tb2_H05902")).ToString("#,0")
                    CHERRW(288, OUTCNT) = If(myReader("tb2_H05502") + myReader("tb2_H06502") + myReader("tb3_H11502") <= myReader("tb2_H05902"), "○", "×")
                    CHERRW(38, OUTCNT) = "K1F1234"
                    CHERRW(122, OUTCNT) = Val(myReader("tb1_H01503") + myReader("tb2_H02503") + myReader("tb3_H09503")).ToString("#,0")
                    CHERRW(206, OUTCNT) = Val(myReader("tb1_H01903")).ToString("#,0")
                    CHERRW(290, OUTCNT) = If(myReader("tb1_H01503") + myReader("tb2_H02503") + myReader("tb3_H09503") <= myReader("tb1_H01903"), "○", "×")
                    CHERRW(40, OUTCNT) = "K1F1236"
                    CHERRW(124, OUTCNT) = Val(myReader("tb2_H05503") + myReader("tb2_H06503") + myReader("tb3_H11503")).ToString("#,0")
                    CHERRW(208, OUTCNT) = Val(myReader("tb2_H05903")).ToString("#,0")
                    CHERRW(292, OUTCNT) = If(myReader("tb2_H05503") + myReader("tb2_H06503") + myReader("tb3_H11503") <= myReader("tb2_H05903"), "○", "×")
                    CHERRW(42, OUTCNT) = "K1F1238"
                    CHERRW(126, OUTCNT) = Val(myReader("tb1_H01504") + myReader("tb2_H02504") + myReader("tb3_H09504")).ToString("#,0")
                    CHERRW(210, OUTCNT) = Val(myReader("tb1_H01904")).ToString("#,0")
                    CHERRW(294, OUTCNT) = If(myReader("tb1_H01504") + myReader("tb2_H02504") + myReader("tb3_H09504") <= myReader("tb1_H01904"), "○", "×")
                    CHERRW(44, OUTCNT) = "K1F1240"
                    CHERRW(128, OUTCNT) = Val(myReader("tb2_H05504") + myReader("tb2_H06504") + myReader("tb3_H11504")).ToString("#,0")
                    CHERRW(212, OUTCNT) = Val(myReader("tb2_H05904")).ToString("#,0")
                    ' The last band ends at column 296. Columns above it, up to 400, are left
                    ' untouched by this method.
                    CHERRW(296, OUTCNT) = If(myReader("tb2_H05504") + myReader("tb2_H06504") + myReader("tb3_H11504") <= myReader("tb2_H05904"), "○", "×")
                End While
            End If
            ' Setting the reader to Nothing after disposing it keeps the Finally block from
            ' disposing it a second time on the success path.
            myReader.Dispose()
            myReader = Nothing


        Catch ex As Exception
            ' The method name is added to the front of the message and the original exception is
            ' kept as the inner exception. OUTCNT and any rows added before the failure are not
            ' rolled back.
            Throw New Exception("基021F1CHK5 " & ex.Message, ex)
        Finally
            If myReader IsNot Nothing Then
                myReader.Dispose()
            End If
        End Try


        ' True is returned whenever no exception occurs, whatever the number of rows or marks.
        ' Failed checks show up only as × in CHERRW.
        retValue = True
        Return retValue
    End Function


End Class
