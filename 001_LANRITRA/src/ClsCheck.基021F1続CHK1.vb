' Reads the rows for form 2-1附表(その1)続 by joining 様式21HF1N and 様式21HF12N on year, prefecture number
' and insurer number, and adds one row per match to the shared CHERRW array, raising OUTCNT each
' time. Each row holds the key fields, pattern number 2 and the form name. For each checked item
' it then holds an item code (set only when the matching H010xx field is non-empty), the value
' with thousands separators, the allowed-range text and ○ or × for whether the value is in range.
' OUTCNT and CHERRW are not reset here, so rows pile up over successive calls. Failures are
' rethrown with the method name in front.
Partial Public Class ClsCheck

    ''' <summary>
    ''' g選択 picks the scope: 0 keeps only the insurer in gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, 1 keeps every insurer whose
    ''' 保険者マスタ row has SEL=1, and any other value matches no rows. The function returns True whether
    ''' or not rows were found.
    ''' </summary>
    Public Function 基021F1続CHK1(ByVal g選択 As Integer) As Boolean
        Dim cmd As System.Data.Odbc.OdbcDataReader = Nothing
        Dim strSQL As String = ""

        '2-1附表(その1)続
        strSQL = "SELECT "
        strSQL &= " tb1.年度 As tb1_年度"
        strSQL &= ", tb1.都道府県番号 As tb1_都道府県番号"
        strSQL &= ", tb1.保険者番号 As tb1_保険者番号"
        strSQL &= ", tb1.H01001 As tb1_H01001"
        strSQL &= ", tb1.H04101 As tb1_H04101"
        strSQL &= ", tb1.H01002 As tb1_H01002"
        strSQL &= ", tb1.H04102 As tb1_H04102"
        strSQL &= ", tb1.H01003 As tb1_H01003"
        strSQL &= ", tb1.H04103 As tb1_H04103"
        strSQL &= ", tb1.H01004 As tb1_H01004"
        strSQL &= ", tb1.H04104 As tb1_H04104"
        strSQL &= ", tb1.H02201 As tb1_H02201"
        strSQL &= ", tb1.H02202 As tb1_H02202"
        strSQL &= ", tb1.H02203 As tb1_H02203"
        strSQL &= ", tb1.H02204 As tb1_H02204"
        strSQL &= ", tb1.H022I As tb1_H022I"
        strSQL &= ", tb1.H01101 As tb1_H01101"
        strSQL &= ", tb1.H01102 As tb1_H01102"
        strSQL &= ", tb1.H01103 As tb1_H01103"
        strSQL &= ", tb1.H01104 As tb1_H01104"
        strSQL &= ", tb1.H01201 As tb1_H01201"
        strSQL &= ", tb1.H01202 As tb1_H01202"
        strSQL &= ", tb1.H01203 As tb1_H01203"
        strSQL &= ", tb1.H01204 As tb1_H01204"
        strSQL &= ", tb1.H01301 As tb1_H01301"
        strSQL &= ", tb1.H01302 As tb1_H01302"
        strSQL &= ", tb1.H01303 As tb1_H01303"
        strSQL &= ", tb1.H01304 As tb1_H01304"
        strSQL &= ", tb2.H02301 As tb2_H02301"
        strSQL &= ", tb2.H05301 As tb2_H05301"
        strSQL &= ", tb2.H06301 As tb2_H06301"
        strSQL &= ", tb2.H02302 As tb2_H02302"
        strSQL &= ", tb2.H05302 As tb2_H05302"
        strSQL &= ", tb2.H06302 As tb2_H06302"
        strSQL &= ", tb2.H02303 As tb2_H02303"
        strSQL &= ", tb2.H05303 As tb2_H05303"
        strSQL &= ", tb2.H06303 As tb2_H06303"
        strSQL &= ", tb2.H02304 As tb2_H02304"
        strSQL &= ", tb2.H05304 As tb2_H05304"
        strSQL &= ", tb2.H06304 As tb2_H06304"
        strSQL &= " FROM 様式21HF1N As tb1 "
        strSQL &= " INNER JOIN 様式21HF12N As tb2 On tb1.年度 =  tb2.年度 AND tb1.都道府県番号 =  tb2.都道府県番号 AND tb1.保険者番号 =  tb2.保険者番号"
        ' g選択 is written into the SQL as a literal, so with g選択=1 the first branch becomes "1=0
        ' AND …" and only the SEL branch can match. The year is quoted as text; the prefecture and
        ' insurer numbers are not.
        strSQL &= " where tb1.年度='" & gﾈﾝﾄﾞ & "' AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") OR (" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "
        Dim r As Boolean = False

        Try
            cmd = dbj.ExecuteSql2(strSQL)
            If cmd.HasRows Then
                Do Until cmd.Read = False
                    Dim 年度 As Date = cmd("tb1_年度")

                    OUTCNT = OUTCNT + 1
                    ' ReDim Preserve can only grow the last dimension, so rows go in the second
                    ' index and the 0–400 first index holds columns. Because OUTCNT is raised
                    ' first, starting from 0 the first row lands at index 1.
                    ReDim Preserve CHERRW(400, OUTCNT)
                    CHERRW(dc.年度, OUTCNT) = cmd("tb1_年度")
                    CHERRW(dc.都道府県番号, OUTCNT) = cmd("tb1_都道府県番号")
                    CHERRW(dc.保険者番号, OUTCNT) = cmd("tb1_保険者番号")
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = 2
                    CHERRW(dc.様式名, OUTCNT) = "様式2-1附表(その1)続"

                    ' Each item uses four columns spaced 84 apart: code, value, range text and
                    ' verdict, e.g. 5, 89, 173, 257.
                    CHERRW(5, OUTCNT) = If(cmd("tb1_H01001") <> "", "K1F1001", "")
                    ' Val followed by "#,0" rounds to a whole number with grouping, e.g. 1234.6
                    ' becomes "1,235".
                    CHERRW(89, OUTCNT) = Val(cmd("tb1_H04101")).ToString("#,0")
                    CHERRW(173, OUTCNT) = "｢1｣･｢2｣･｢3｣"
                    ' Only 1, 2 or 3 gets ○; 0 or 4 gets ×.
                    CHERRW(257, OUTCNT) = If((cmd("tb1_H04101") = 1 Or cmd("tb1_H04101") = 2 Or cmd("tb1_H04101") = 3), "○", "×")

                    CHERRW(6, OUTCNT) = If(cmd("tb1_H01002") <> "", "K1F1002", "")
                    CHERRW(90, OUTCNT) = Val(cmd("tb1_H04102")).ToString("#,0")
                    CHERRW(174, OUTCNT) = "｢1｣･｢2｣･｢3｣"
                    CHERRW(258, OUTCNT) = If((cmd("tb1_H04102") = 1 Or cmd("tb1_H04102") = 2 Or cmd("tb1_H04102") = 3), "○", "×")

                    CHERRW(7, OUTCNT) = If(cmd("tb1_H01003") <> "", "K1F1003", "")
                    CHERRW(91, OUTCNT) = Val(cmd("tb1_H04103")).ToString("#,0")
                    CHERRW(175, OUTCNT) = "｢1｣･｢2｣･｢3｣"
                    CHERRW(259, OUTCNT) = If((cmd("tb1_H04103") = 1 Or cmd("tb1_H04103") = 2 Or cmd("tb1_H04103") = 3), "○", "×")

                    CHERRW(8, OUTCNT) = If(cmd("tb1_H01004") <> "", "K1F1004", "")
                    CHERRW(92, OUTCNT) = Val(cmd("tb1_H04104")).ToString("#,0")
                    CHERRW(176, OUTCNT) = "｢1｣･｢2｣･｢3｣"
                    CHERRW(260, OUTCNT) = If((cmd("tb1_H04104") = 1 Or cmd("tb1_H04104") = 2 Or cmd("tb1_H04104") = 3), "○", "×")

                    ' These range checks reuse the presence of H01001–H01004 for codes
                    ' K1F1008–K1F1011, in columns 12–15.
                    CHERRW(12, OUTCNT) = If(cmd("tb1_H01001") <> "", "K1F1008", "")
                    CHERRW(96, OUTCNT) = Val(cmd("tb1_H02201")).ToString("#,0")
                    CHERRW(180, OUTCNT) = "０　～ １００"
                    ' Both bounds are inclusive: 0 and 100 pass, while -1 or 100.5 fail.
                    CHERRW(264, OUTCNT) = If((cmd("tb1_H02201") >= 0 And cmd("tb1_H02201") <= 100), "○", "×")

                    CHERRW(13, OUTCNT) = If(cmd("tb1_H01002") <> "", "K1F1009", "")
                    CHERRW(97, OUTCNT) = Val(cmd("tb1_H02202")).ToString("#,0")
                    CHERRW(181, OUTCNT) = "０　～ １００"
                    CHERRW(265, OUTCNT) = If((cmd("tb1_H02202") >= 0 And cmd("tb1_H02202") <= 100), "○", "×")

                    CHERRW(14, OUTCNT) = If(cmd("tb1_H01003") <> "", "K1F1010", "")
                    CHERRW(98, OUTCNT) = Val(cmd("tb1_H02203")).ToString("#,0")
                    CHERRW(182, OUTCNT) = "０　～ １００"
                    CHERRW(266, OUTCNT) = If((cmd("tb1_H02203") >= 0 And cmd("tb1_H02203") <= 100), "○", "×")

                    CHERRW(15, OUTCNT) = If(cmd("tb1_H01004") <> "", "K1F1011", "")
                    CHERRW(99, OUTCNT) = Val(cmd("tb1_H02204")).ToString("#,0")
                    CHERRW(183, OUTCNT) = "０　～ １００"
                    CHERRW(267, OUTCNT) = If((cmd("tb1_H02204") >= 0 And cmd("tb1_H02204") <= 100), "○", "×")

                    ' The total's code K1F1015 is set when any one of the four H010xx fields is
                    ' non-empty.
                    CHERRW(19, OUTCNT) = If((cmd("tb1_H01001") <> "" Or cmd("tb1_H01002") <> "" Or cmd("tb1_H01003") <> "" Or cmd("tb1_H01004") <> ""), "K1F1015", "")
                    CHERRW(103, OUTCNT) = Val(cmd("tb1_H022I")).ToString("#,0")
                    CHERRW(187, OUTCNT) = "０　～ １００"
                    CHERRW(271, OUTCNT) = If((cmd("tb1_H022I") >= 0 And cmd("tb1_H022I") <= 100), "○", "×")
                Loop
            End If
            cmd.Dispose()
            cmd = Nothing
        Catch ex As Exception
            ' The original exception is kept as the inner exception.
            Throw New Exception("基021F1続CHK1 " & ex.Message, ex)
        Finally
            ' cmd is still set here only when an exception happened after the reader was opened,
            ' because the normal path has already disposed it and set it to Nothing.
            If cmd Is Nothing Then
            Else
                cmd.Dispose()
                cmd = Nothing
            End If
        End Try

        Return True
    End Function

End Class
