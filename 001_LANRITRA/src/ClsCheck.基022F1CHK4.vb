' Runs a consistency check on the form 2-2 appendix (part 1) for the current year and prefecture.
' It reads three tables joined on year, prefecture and insurer number. For each insurer row it
' appends one row to the shared CHERRW array and advances the shared OUTCNT. That row holds 14
' checks. Each check compares a total with a restated column and marks ○ when the total is at most
' the restated value, × otherwise. The caller's g選択 chooses between one insurer and all selected
' insurers; year, prefecture and insurer number come from shared g fields set before the call.
Option Explicit On
Imports CHKIB.ClsComFunc
Partial Public Class ClsCheck
    ''県番号
    ''保険者番号
    ''年度
    ''' <summary>
    ''' 国民健康保険組合 様式2-2附表(その1) チェック確認
    ''' </summary>
    ''' <returns></returns>
    Public Function 基022F1CHK4(ByVal g選択 As Integer) As Boolean
        ' Declared outside Try so that Finally can dispose the reader if reading or a check
        ' throws.
        Dim daoRs As Odbc.OdbcDataReader = Nothing
        Dim w_sql As String = ""
        ''------<<20180725
        w_sql = "SELECT "
        ' Every column is aliased with its table prefix, so the rows below read each field by a
        ' name that stays distinct across the three joined tables.
        w_sql += " tb1.年度 As tb1_年度"
        w_sql += ", tb1.都道府県番号 As tb1_都道府県番号"
        w_sql += ", tb1.保険者番号 As tb1_保険者番号"
        w_sql += ", tb1.H01101 As tb1_H01101"
        w_sql += ", tb1.H01201 As tb1_H01201"
        w_sql += ", tb1.H01102 As tb1_H01102"
        w_sql += ", tb1.H01202 As tb1_H01202"
        w_sql += ", tb1.H01103 As tb1_H01103"
        w_sql += ", tb1.H01203 As tb1_H01203"
        w_sql += ", tb1.H01104 As tb1_H01104"
        w_sql += ", tb1.H01204 As tb1_H01204"
        w_sql += ", tb1.H01301 As tb1_H01301"
        w_sql += ", tb1.H01701 As tb1_H01701"
        w_sql += ", tb1.H01302 As tb1_H01302"
        w_sql += ", tb1.H01702 As tb1_H01702"
        w_sql += ", tb1.H01303 As tb1_H01303"
        w_sql += ", tb1.H01703 As tb1_H01703"
        w_sql += ", tb1.H01304 As tb1_H01304"
        w_sql += ", tb1.H01704 As tb1_H01704"
        w_sql += ", tb1.H01401 As tb1_H01401"
        w_sql += ", tb1.H01801 As tb1_H01801"
        w_sql += ", tb2.H02301 As tb2_H02301"
        w_sql += ", tb2.H05301 As tb2_H05301"
        w_sql += ", tb2.H06301 As tb2_H06301"
        w_sql += ", tb2.H05701 As tb2_H05701"
        w_sql += ", tb2.H02302 As tb2_H02302"
        w_sql += ", tb2.H05302 As tb2_H05302"
        w_sql += ", tb2.H06302 As tb2_H06302"
        w_sql += ", tb2.H05702 As tb2_H05702"
        w_sql += ", tb2.H02303 As tb2_H02303"
        w_sql += ", tb2.H05303 As tb2_H05303"
        w_sql += ", tb2.H06303 As tb2_H06303"
        w_sql += ", tb2.H05703 As tb2_H05703"
        w_sql += ", tb2.H02304 As tb2_H02304"
        w_sql += ", tb2.H05304 As tb2_H05304"
        w_sql += ", tb2.H06304 As tb2_H06304"
        w_sql += ", tb2.H05704 As tb2_H05704"
        w_sql += ", tb2.H02401 As tb2_H02401"
        w_sql += ", tb2.H05401 As tb2_H05401"
        w_sql += ", tb2.H06401 As tb2_H06401"
        w_sql += ", tb2.H05801 As tb2_H05801"
        w_sql += ", tb3.H09301 As tb3_H09301"
        w_sql += ", tb3.H11301 As tb3_H11301"
        w_sql += ", tb3.H09302 As tb3_H09302"
        w_sql += ", tb3.H11302 As tb3_H11302"
        w_sql += ", tb3.H09303 As tb3_H09303"
        w_sql += ", tb3.H11303 As tb3_H11303"
        w_sql += ", tb3.H09304 As tb3_H09304"
        w_sql += ", tb3.H11304 As tb3_H11304"
        w_sql += ", tb3.H09401 As tb3_H09401"
        w_sql += ", tb3.H11401 As tb3_H11401"
        ' Inner joins mean an insurer is checked only if it has a row in all three tables for the
        ' same year and prefecture.
        w_sql += " FROM 様式22HF1 As tb1 "
        w_sql += " INNER JOIN 様式22HF12 As tb2 On tb1.年度 =  tb2.年度 AND tb1.都道府県番号 =  tb2.都道府県番号 AND tb1.保険者番号 =  tb2.保険者番号"
        w_sql += " INNER JOIN 様式22HF13 As tb3 On tb1.年度 =  tb3.年度 AND tb1.都道府県番号 =  tb3.都道府県番号 AND tb1.保険者番号 =  tb3.保険者番号"
        ' The year is compared as quoted text and the prefecture as an unquoted number.
        w_sql += " where tb1.年度='" & gﾈﾝﾄﾞ & "' AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString
        ' g選択 is spliced in as a literal. With 0, only the insurer in gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ matches. With
        ' 1, every insurer of the prefecture whose 保険者マスタ SEL is 1 matches. Any other value
        ' matches nothing, so no rows are added.
        w_sql += " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString
        ' The scalar subquery expects at most one master row per prefecture and insurer pair; more
        ' than one would make the query fail.
        w_sql += ") OR (" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "
        ''------>>20180725
        基022F1CHK4 = False

        Try

            ' The result of ExecuteSql2 is used directly as the ODBC reader for the loop.
            daoRs = dbj.ExecuteSql2(w_sql)

            ' With no rows the loop is skipped and nothing is appended, yet the function still
            ' returns True.
            If daoRs.HasRows = True Then
                Do Until daoRs.Read() = False
                    '----------------------------------------
                    '項目間関連チェック
                    '----------------------------------------
                    ''年度
                    Dim w_年度 = CDate(daoRs("tb1_年度"))
                    ' OUTCNT is shared, so each row lands after whatever earlier checks wrote.
                    ' ReDim Preserve grows only the last dimension, keeping the first at 0 to 400
                    ' and keeping earlier rows.
                    OUTCNT += 1
                    ReDim Preserve CHERRW(400, OUTCNT)
                    CHERRW(dc.年度, OUTCNT) = daoRs("tb1_年度")    ''年度
                    CHERRW(dc.都道府県番号, OUTCNT) = daoRs("tb1_都道府県番号")  ''都道府県
                    CHERRW(dc.保険者番号, OUTCNT) = daoRs("tb1_保険者番号")  ''保険者番号
                    ' Pattern 7 and the form name tag the row as coming from this check.
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = 7              ''表番号
                    CHERRW(dc.様式名, OUTCNT) = "様式2-2附表(その1)"    ''表名称
                    ' Each check fills four columns 84 apart: code at c, formatted total at c+84,
                    ' formatted restated value at c+168 and mark at c+252. Here c is 10, giving
                    ' 10, 94, 178 and 262.
                    CHERRW(10, OUTCNT) = "K1F1156"    ''エラーコード
                    ' Val followed by ToString("#,0") yields a grouped whole number, e.g. 1234567
                    ' becomes 1,234,567.
                    CHERRW(94, OUTCNT) = Val(daoRs("tb1_H01101")).ToString("#,0")    '' Ａ欄計
                    CHERRW(178, OUTCNT) = Val(daoRs("tb1_H01201")).ToString("#,0")    '' 再掲
                    ' The mark compares the raw field values, not the formatted text. For example,
                    ' H01101 of 5 against H01201 of 3 gives ×, while 3 against 3 gives ○.
                    CHERRW(262, OUTCNT) = If(daoRs("tb1_H01101") <= daoRs("tb1_H01201"), "○", "×") ''チェック結果
                    CHERRW(12, OUTCNT) = "K1F1158"    ''エラーコード
                    CHERRW(96, OUTCNT) = Val(daoRs("tb1_H01102")).ToString("#,0")    '' Ａ１欄計
                    CHERRW(180, OUTCNT) = Val(daoRs("tb1_H01202")).ToString("#,0")    '' 再掲
                    CHERRW(264, OUTCNT) = If(daoRs("tb1_H01102") <= daoRs("tb1_H01202"), "○", "×") ''チェック結果
                    CHERRW(14, OUTCNT) = "K1F1160"    ''エラーコード
                    CHERRW(98, OUTCNT) = Val(daoRs("tb1_H01103")).ToString("#,0")    '' Ａ３欄計
                    CHERRW(182, OUTCNT) = Val(daoRs("tb1_H01203")).ToString("#,0")    '' 再掲
                    CHERRW(266, OUTCNT) = If(daoRs("tb1_H01103") <= daoRs("tb1_H01203"), "○", "×") ''チェック結果
                    CHERRW(16, OUTCNT) = "K1F1162"    ''エラーコード
                    CHERRW(100, OUTCNT) = Val(daoRs("tb1_H01104")).ToString("#,0")    '' Ａ４欄計
                    CHERRW(184, OUTCNT) = Val(daoRs("tb1_H01204")).ToString("#,0")    '' 再掲
                    CHERRW(268, OUTCNT) = If(daoRs("tb1_H01104") <= daoRs("tb1_H01204"), "○", "×") ''チェック結果
                    ' From here the total is a sum of matching columns from the three tables. For
                    ' example, H01301 2 + H02301 3 + H09301 1 = 6; against H01701 of 6 this gives
                    ' ○.
                    CHERRW(24, OUTCNT) = "K1F1170"    ''エラーコード
                    CHERRW(108, OUTCNT) = Val(daoRs("tb1_H01301") + daoRs("tb2_H02301") + daoRs("tb3_H09301")).ToString("#,0")    '' Ｃ１欄計
                    CHERRW(192, OUTCNT) = Val(daoRs("tb1_H01701")).ToString("#,0")    '' 再掲
                    ' The sum is recomputed from the reader instead of reusing column 108, so a
                    ' change to one expression must be repeated in the other.
                    CHERRW(276, OUTCNT) = If(daoRs("tb1_H01301") + daoRs("tb2_H02301") + daoRs("tb3_H09301") <= daoRs("tb1_H01701"), "○", "×") ''チェック結果
                    CHERRW(26, OUTCNT) = "K1F1172"    ''エラーコード
                    ' The -2 checks add two tb2 columns and one tb3 column and compare the result
                    ' with a tb2 restated column.
                    CHERRW(110, OUTCNT) = Val(daoRs("tb2_H05301") + daoRs("tb2_H06301") + daoRs("tb3_H11301")).ToString("#,0")    '' C１－２欄計
                    CHERRW(194, OUTCNT) = Val(daoRs("tb2_H05701")).ToString("#,0")    '' 再掲
                    CHERRW(278, OUTCNT) = If(daoRs("tb2_H05301") + daoRs("tb2_H06301") + daoRs("tb3_H11301") <= daoRs("tb2_H05701"), "○", "×") ''チェック結果
                    CHERRW(28, OUTCNT) = "K1F1174"    ''エラーコード
                    CHERRW(112, OUTCNT) = Val(daoRs("tb1_H01302") + daoRs("tb2_H02302") + daoRs("tb3_H09302")).ToString("#,0")    '' Ｃ２欄計
                    CHERRW(196, OUTCNT) = Val(daoRs("tb1_H01702")).ToString("#,0")    '' 再掲
                    CHERRW(280, OUTCNT) = If(daoRs("tb1_H01302") + daoRs("tb2_H02302") + daoRs("tb3_H09302") <= daoRs("tb1_H01702"), "○", "×") ''チェック結果
                    CHERRW(30, OUTCNT) = "K1F1176"    ''エラーコード
                    CHERRW(114, OUTCNT) = Val(daoRs("tb2_H05302") + daoRs("tb2_H06302") + daoRs("tb3_H11302")).ToString("#,0")    '' C２－２欄計
                    CHERRW(198, OUTCNT) = Val(daoRs("tb2_H05702")).ToString("#,0")    '' 再掲
                    CHERRW(282, OUTCNT) = If(daoRs("tb2_H05302") + daoRs("tb2_H06302") + daoRs("tb3_H11302") <= daoRs("tb2_H05702"), "○", "×") ''チェック結果
                    CHERRW(32, OUTCNT) = "K1F1178"    ''エラーコード
                    CHERRW(116, OUTCNT) = Val(daoRs("tb1_H01303") + daoRs("tb2_H02303") + daoRs("tb3_H09303")).ToString("#,0")    '' Ｃ３欄計
                    CHERRW(200, OUTCNT) = Val(daoRs("tb1_H01703")).ToString("#,0")    '' 再掲
                    CHERRW(284, OUTCNT) = If(daoRs("tb1_H01303") + daoRs("tb2_H02303") + daoRs("tb3_H09303") <= daoRs("tb1_H01703"), "○", "×") ''チェック結果
                    CHERRW(34, OUTCNT) = "K1F1180"    ''エラーコード
                    CHERRW(118, OUTCNT) = Val(daoRs("tb2_H05303") + daoRs("tb2_H06303") + daoRs("tb3_H11303")).ToString("#,0")    '' C３－２欄計
                    CHERRW(202, OUTCNT) = Val(daoRs("tb2_H05703")).ToString("#,0")    '' 再掲
                    CHERRW(286, OUTCNT) = If(daoRs("tb2_H05303") + daoRs("tb2_H06303") + daoRs("tb3_H11303") <= daoRs("tb2_H05703"), "○", "×") ''チェック結果
                    CHERRW(36, OUTCNT) = "K1F1182"    ''エラーコード
                    CHERRW(120, OUTCNT) = Val(daoRs("tb1_H01304") + daoRs("tb2_H02304") + daoRs("tb3_H09304")).ToString("#,0")    '' Ｃ４欄計
                    CHERRW(204, OUTCNT) = Val(daoRs("tb1_H01704")).ToString("#,0")    '' 再掲
                    CHERRW(288, OUTCNT) = If(daoRs("tb1_H01304") + daoRs("tb2_H02304") + daoRs("tb3_H09304") <= daoRs("tb1_H01704"), "○", "×") ''チェック結果
                    CHERRW(38, OUTCNT) = "K1F1184"    ''エラーコード
                    CHERRW(122, OUTCNT) = Val(daoRs("tb2_H05304") + daoRs("tb2_H06304") + daoRs("tb3_H11304")).ToString("#,0")    '' C４－２欄計
                    CHERRW(206, OUTCNT) = Val(daoRs("tb2_H05704")).ToString("#,0")    '' 再掲
                    CHERRW(290, OUTCNT) = If(daoRs("tb2_H05304") + daoRs("tb2_H06304") + daoRs("tb3_H11304") <= daoRs("tb2_H05704"), "○", "×") ''チェック結果
                    ' Codes jump from column 38 to column 52, so the columns between are not
                    ' written by this method.
                    CHERRW(52, OUTCNT) = "K1F1198"    ''エラーコード
                    CHERRW(136, OUTCNT) = Val(daoRs("tb1_H01401") + daoRs("tb2_H02401") + daoRs("tb3_H09401")).ToString("#,0")    '' Ｄ１欄計
                    CHERRW(220, OUTCNT) = Val(daoRs("tb1_H01801")).ToString("#,0")    '' 再掲
                    CHERRW(304, OUTCNT) = If(daoRs("tb1_H01401") + daoRs("tb2_H02401") + daoRs("tb3_H09401") <= daoRs("tb1_H01801"), "○", "×") ''チェック結果
                    CHERRW(54, OUTCNT) = "K1F1200"    ''エラーコード
                    CHERRW(138, OUTCNT) = Val(daoRs("tb2_H05401") + daoRs("tb2_H06401") + daoRs("tb3_H11401")).ToString("#,0")    '' Ｄ１－２欄計
                    CHERRW(222, OUTCNT) = Val(daoRs("tb2_H05801")).ToString("#,0")    '' 再掲
                    CHERRW(306, OUTCNT) = If(daoRs("tb2_H05401") + daoRs("tb2_H06401") + daoRs("tb3_H11401") <= daoRs("tb2_H05801"), "○", "×") ''チェック結果

                Loop
            End If
            ' Disposing and clearing the reader here leaves nothing for Finally to do on the
            ' normal path.
            daoRs.Dispose()
            daoRs = Nothing
        Catch ex As Exception
            ' Adds the method name to the message and keeps the original as the inner exception.
            ' Rows already appended to CHERRW, and the increased OUTCNT, remain.
            Throw New Exception("基022F1CHK4 " & ex.Message, ex)
        Finally
            ' A live reader reaches this point only when an exception interrupted the Try.
            If Not daoRs Is Nothing Then
                daoRs.Dispose()
                daoRs = Nothing
            End If

        End Try

        基022F1CHK4 = True
        ' True is returned only after every row is processed; failures leave as exceptions, so
        ' callers never receive the False assigned earlier.
        Exit Function

    End Function
End Class
