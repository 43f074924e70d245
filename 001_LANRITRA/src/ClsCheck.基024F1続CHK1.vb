Option Strict Off

Partial Public Class ClsCheck

    ''' <summary>
    ''' Adds one row per matching record. No matching records leaves the table unchanged and still
    ''' returns True.
    ''' </summary>
    Public Function 基024F1続CHK1(g選択 As Integer) As Boolean
        ' The reader is declared outside the Try and starts as Nothing, so the Finally block can
        ' tell whether a query ever returned one.
        Dim dbRead As System.Data.Odbc.OdbcDataReader = Nothing
        Dim sql As String = ""

        ' Every column is aliased with a tb1_ or tb2_ prefix, and the loop below reads values only
        ' by these aliases, so a renamed alias must also be renamed in each dbRead lookup.
        sql = "SELECT "
        sql += " tb1.年度 As tb1_年度"
        sql += ", tb1.都道府県番号 As tb1_都道府県番号"
        sql += ", tb1.保険者番号 As tb1_保険者番号"
        sql += ", tb1.H01001 As tb1_H01001"
        sql += ", tb1.H04101 As tb1_H04101"
        sql += ", tb1.H01002 As tb1_H01002"
        sql += ", tb1.H04102 As tb1_H04102"
        sql += ", tb1.H01003 As tb1_H01003"
        sql += ", tb1.H04103 As tb1_H04103"
        sql += ", tb1.H01004 As tb1_H01004"
        sql += ", tb1.H04104 As tb1_H04104"
        sql += ", tb1.H02201 As tb1_H02201"
        sql += ", tb1.H02202 As tb1_H02202"
        sql += ", tb1.H02203 As tb1_H02203"
        sql += ", tb1.H02204 As tb1_H02204"
        sql += ", tb1.H022I As tb1_H022I"
        sql += ", tb1.H01101 As tb1_H01101"
        sql += ", tb1.H01102 As tb1_H01102"
        sql += ", tb1.H01103 As tb1_H01103"
        sql += ", tb1.H01104 As tb1_H01104"
        sql += ", tb1.H01201 As tb1_H01201"
        sql += ", tb1.H01202 As tb1_H01202"
        sql += ", tb1.H01203 As tb1_H01203"
        sql += ", tb1.H01204 As tb1_H01204"
        sql += ", tb1.H01301 As tb1_H01301"
        sql += ", tb1.H01302 As tb1_H01302"
        sql += ", tb1.H01303 As tb1_H01303"
        sql += ", tb1.H01304 As tb1_H01304"
        sql += ", tb2.H02301 As tb2_H02301"
        sql += ", tb2.H05301 As tb2_H05301"
        sql += ", tb2.H06301 As tb2_H06301"
        sql += ", tb2.H02302 As tb2_H02302"
        sql += ", tb2.H05302 As tb2_H05302"
        sql += ", tb2.H06302 As tb2_H06302"
        sql += ", tb2.H02303 As tb2_H02303"
        sql += ", tb2.H05303 As tb2_H05303"
        sql += ", tb2.H06303 As tb2_H06303"
        sql += ", tb2.H02304 As tb2_H02304"
        sql += ", tb2.H05304 As tb2_H05304"
        sql += ", tb2.H06304 As tb2_H06304"

        sql += " FROM 様式24HF01N As tb1 "
        ' The join is INNER on year, prefecture and insurer, so an insurer with a 様式24HF01N row
        ' but no matching 様式24HF012N row produces no output row.
        sql += " INNER JOIN 様式24HF012N As tb2 On tb1.年度 =  tb2.年度 AND tb1.都道府県番号 =  tb2.都道府県番号 AND tb1.保険者番号 =  tb2.保険者番号"
        ' When g選択 is 0, only the single insurer gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ is read. When it is 1, every insurer
        ' with SEL=1 in 保険者マスタ is read. Any other value matches no rows.
        sql += " where tb1.年度='" & gﾈﾝﾄﾞ & "' AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") OR (" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "

        基024F1続CHK1 = False
        ' Because the Catch always rethrows, a failure reaches the caller as an exception, and the
        ' False set just above is never what the caller receives.
        Try
            dbRead = dbj.ExecuteSql2(sql)

            If dbRead.HasRows = True Then

                While dbRead.Read

                    ' Under Option Strict Off the year value is converted to Date implicitly. A
                    ' value that cannot convert throws, which ends the whole loop through the
                    ' Catch and leaves the rows of earlier records already appended.
                    Dim gaibu_nendo As Date = dbRead("tb1_年度")

                    ' OUTCNT is never reset here, so each call appends after the rows that earlier
                    ' calls left in CHERRW.
                    OUTCNT += 1
                    ' ReDim Preserve can only resize the last dimension, so records run along the
                    ' second index and the 401 fields along the first. OUTCNT is raised first, so
                    ' rows start at 1.
                    ReDim Preserve CHERRW(400, OUTCNT)

                    ' These slots are addressed through the dc names and identify the record and
                    ' the form, while the check items below use fixed numeric slots.
                    CHERRW(dc.年度, OUTCNT) = dbRead("tb1_年度")
                    CHERRW(dc.都道府県番号, OUTCNT) = dbRead("tb1_都道府県番号")
                    CHERRW(dc.保険者番号, OUTCNT) = dbRead("tb1_保険者番号")
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = idCHKKBN.基024F1続
                    CHERRW(dc.様式名, OUTCNT) = "様式2-4附表(その1)続"

                    'K1F1001
                    CHERRW(5, OUTCNT) = If(dbRead("tb1_H01001") <> "", "K1F1001", "")
                    ' Val yields 0 for text that does not start with a number, so the shown value
                    ' can differ from the raw value the mark tests.
                    CHERRW(89, OUTCNT) = Val(dbRead("tb1_H04101")).ToString("#,0")
                    ' Each item uses four slots 84 apart: code at c, shown value at c+84,
                    ' allowed-value text at c+168 and mark at c+252. For K1F1001, c is 5, giving
                    ' 89, 173 and 257.
                    CHERRW(173, OUTCNT) = "｢1｣･｢2｣･｢3｣"
                    ' The mark is written whether or not the code slot was filled, so an empty
                    ' H01001 still leaves a mark. A raw value of 2 gives ○ and 4 gives ×.
                    CHERRW(257, OUTCNT) = If((dbRead("tb1_H04101") = 1 Or dbRead("tb1_H04101") = 2 Or dbRead("tb1_H04101") = 3), "○", "×")
                    'K1F1002
                    CHERRW(6, OUTCNT) = If(dbRead("tb1_H01002") <> "", "K1F1002", "")
                    ' Same layout with c = 6: value at 90, text at 174 and mark at 258.
                    CHERRW(90, OUTCNT) = Val(dbRead("tb1_H04102")).ToString("#,0")
                    CHERRW(174, OUTCNT) = "｢1｣･｢2｣･｢3｣"
                    CHERRW(258, OUTCNT) = If((dbRead("tb1_H04102") = 1 Or dbRead("tb1_H04102") = 2 Or dbRead("tb1_H04102") = 3), "○", "×")
                    'K1F1003
                    CHERRW(7, OUTCNT) = If(dbRead("tb1_H01003") <> "", "K1F1003", "")
                    CHERRW(91, OUTCNT) = Val(dbRead("tb1_H04103")).ToString("#,0")
                    CHERRW(175, OUTCNT) = "｢1｣･｢2｣･｢3｣"
                    CHERRW(259, OUTCNT) = If((dbRead("tb1_H04103") = 1 Or dbRead("tb1_H04103") = 2 Or dbRead("tb1_H04103") = 3), "○", "×")
                    'K1F1004
                    CHERRW(8, OUTCNT) = If(dbRead("tb1_H01004") <> "", "K1F1004", "")
                    CHERRW(92, OUTCNT) = Val(dbRead("tb1_H04104")).ToString("#,0")
                    CHERRW(176, OUTCNT) = "｢1｣･｢2｣･｢3｣"
                    CHERRW(260, OUTCNT) = If((dbRead("tb1_H04104") = 1 Or dbRead("tb1_H04104") = 2 Or dbRead("tb1_H04104") = 3), "○", "×")
                    'K1F1008
                    CHERRW(12, OUTCNT) = If(dbRead("tb1_H01001") <> "", "K1F1008", "")
                    ' The code slot for K1F1008 is keyed on H01001, the same field as K1F1001,
                    ' while the value and mark come from H02201.
                    CHERRW(96, OUTCNT) = Val(dbRead("tb1_H02201")).ToString("#,0")
                    CHERRW(180, OUTCNT) = "０　～ １００"
                    ' Both bounds are inclusive, so 0 and 100 give ○ while 101 or -1 give ×.
                    CHERRW(264, OUTCNT) = If((dbRead("tb1_H02201") >= 0 And dbRead("tb1_H02201") <= 100), "○", "×")
                    'K1F1009
                    CHERRW(13, OUTCNT) = If(dbRead("tb1_H01002") <> "", "K1F1009", "")
                    CHERRW(97, OUTCNT) = Val(dbRead("tb1_H02202")).ToString("#,0")
                    CHERRW(181, OUTCNT) = "０　～ １００"
                    CHERRW(265, OUTCNT) = If((dbRead("tb1_H02202") >= 0 And dbRead("tb1_H02202") <= 100), "○", "×")
                    'K1F1010
                    CHERRW(14, OUTCNT) = If(dbRead("tb1_H01003") <> "", "K1F1010", "")
                    ' With c = 14 the value lands at 98, the text at 182 and the mark at 266.
                    CHERRW(98, OUTCNT) = Val(dbRead("tb1_H02203")).ToString("#,0")
                    CHERRW(182, OUTCNT) = "０　～ １００"
                    CHERRW(266, OUTCNT) = If((dbRead("tb1_H02203") >= 0 And dbRead("tb1_H02203") <= 100), "○", "×")
                    'K1F1011
                    CHERRW(15, OUTCNT) = If(dbRead("tb1_H01004") <> "", "K1F1011", "")
                    CHERRW(99, OUTCNT) = Val(dbRead("tb1_H02204")).ToString("#,0")
                    CHERRW(183, OUTCNT) = "０　～ １００"
                    CHERRW(267, OUTCNT) = If((dbRead("tb1_H02204") >= 0 And dbRead("tb1_H02204") <= 100), "○", "×")
                    'K1F1015
                    CHERRW(19, OUTCNT) = If((dbRead("tb1_H01001") <> "" Or dbRead("tb1_H01002") <> "" Or dbRead("tb1_H01003") <> "" Or dbRead("tb1_H01004") <> ""), "K1F1015", "")
                    ' Slot 19 was filled if any of H01001 to H01004 is non-empty, but the value
                    ' and mark here come from H022I alone. For example, 55 gives ○.
                    CHERRW(103, OUTCNT) = Val(dbRead("tb1_H022I")).ToString("#,0")
                    CHERRW(187, OUTCNT) = "０　～ １００"
                    CHERRW(271, OUTCNT) = If((dbRead("tb1_H022I") >= 0 And dbRead("tb1_H022I") <= 100), "○", "×")

                End While
            End If
            ' Setting the reader to Nothing stops Finally from disposing it again.
            dbRead.Dispose()
            dbRead = Nothing

        Catch ex As Exception
            ' The method name is prefixed to the message and the original exception is kept as the
            ' inner one.
            Throw New Exception("基024F1続CHK1 " & ex.Message, ex)
        Finally
            ' A live reader reaches this point only when an exception was raised between the query
            ' and the Dispose in the Try.
            If dbRead IsNot Nothing Then
                dbRead.Dispose()
            End If
        End Try
        基024F1続CHK1 = True
    End Function

End Class
