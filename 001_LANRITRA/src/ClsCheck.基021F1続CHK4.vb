' Runs one group of consistency checks for the year and prefecture held in gﾈﾝﾄﾞ and
' gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ. It joins three per-insurer tables and, for each matching insurer, appends a row
' to the shared CHERRW grid and advances the shared counter OUTCNT. For each check it writes a
' check code, a formatted value, a formatted limit and a "○" or "×" mark showing whether the value
' is at most the limit. The g選択 argument selects either one insurer (0) or every insurer flagged
' in 保険者マスタ (1). Errors are rethrown with the method name prefixed; otherwise the function returns
' True.
Partial Public Class ClsCheck
    '■検索用
    '■チェック用
    ' 保険者マスタ
    ''' <summary>
    ''' 基021F1続CHK4
    ''' </summary>
    Public Function 基021F1続CHK4(ByVal g選択 As Integer) As Boolean

        ' The reader is declared outside the Try so that the Finally block can dispose it if
        ' reading fails partway.
        Dim rd As System.Data.Odbc.OdbcDataReader = Nothing
        Dim strSQL As String = ""

        ' Each column gets a table-prefixed alias such as tb2_H05301, and the reader lookups below
        ' use exactly these aliases.
        strSQL = "SELECT "
        strSQL = strSQL & " tb1.年度 As tb1_年度"
        strSQL = strSQL & ", tb1.都道府県番号 As tb1_都道府県番号"
        strSQL = strSQL & ", tb1.保険者番号 As tb1_保険者番号"
        strSQL = strSQL & ", tb1.H01101 As tb1_H01101"
        strSQL = strSQL & ", tb1.H01201 As tb1_H01201"
        strSQL = strSQL & ", tb1.H01102 As tb1_H01102"
        strSQL = strSQL & ", tb1.H01202 As tb1_H01202"
        strSQL = strSQL & ", tb1.H01103 As tb1_H01103"
        strSQL = strSQL & ", tb1.H01203 As tb1_H01203"
        strSQL = strSQL & ", tb1.H01104 As tb1_H01104"
        strSQL = strSQL & ", tb1.H01204 As tb1_H01204"
        strSQL = strSQL & ", tb1.H01301 As tb1_H01301"
        strSQL = strSQL & ", tb1.H01701 As tb1_H01701"
        strSQL = strSQL & ", tb1.H01302 As tb1_H01302"
        strSQL = strSQL & ", tb1.H01702 As tb1_H01702"
        strSQL = strSQL & ", tb1.H01303 As tb1_H01303"
        strSQL = strSQL & ", tb1.H01703 As tb1_H01703"
        strSQL = strSQL & ", tb1.H01304 As tb1_H01304"
        strSQL = strSQL & ", tb1.H01704 As tb1_H01704"
        strSQL = strSQL & ", tb1.H01401 As tb1_H01401"
        strSQL = strSQL & ", tb1.H01801 As tb1_H01801"
        strSQL = strSQL & ", tb2.H02301 As tb2_H02301"
        strSQL = strSQL & ", tb2.H05301 As tb2_H05301"
        strSQL = strSQL & ", tb2.H06301 As tb2_H06301"
        strSQL = strSQL & ", tb2.H05701 As tb2_H05701"
        strSQL = strSQL & ", tb2.H02302 As tb2_H02302"
        strSQL = strSQL & ", tb2.H05302 As tb2_H05302"
        strSQL = strSQL & ", tb2.H06302 As tb2_H06302"
        strSQL = strSQL & ", tb2.H05702 As tb2_H05702"
        strSQL = strSQL & ", tb2.H02303 As tb2_H02303"
        strSQL = strSQL & ", tb2.H05303 As tb2_H05303"
        strSQL = strSQL & ", tb2.H06303 As tb2_H06303"
        strSQL = strSQL & ", tb2.H05703 As tb2_H05703"
        strSQL = strSQL & ", tb2.H02304 As tb2_H02304"
        strSQL = strSQL & ", tb2.H05304 As tb2_H05304"
        strSQL = strSQL & ", tb2.H06304 As tb2_H06304"
        strSQL = strSQL & ", tb2.H05704 As tb2_H05704"
        strSQL = strSQL & ", tb2.H02401 As tb2_H02401"
        strSQL = strSQL & ", tb2.H05401 As tb2_H05401"
        strSQL = strSQL & ", tb2.H06401 As tb2_H06401"
        strSQL = strSQL & ", tb2.H05801 As tb2_H05801"
        strSQL = strSQL & ", tb3.H09301 As tb3_H09301"
        strSQL = strSQL & ", tb3.H11301 As tb3_H11301"
        strSQL = strSQL & ", tb3.H09302 As tb3_H09302"
        strSQL = strSQL & ", tb3.H11302 As tb3_H11302"
        strSQL = strSQL & ", tb3.H09303 As tb3_H09303"
        strSQL = strSQL & ", tb3.H11303 As tb3_H11303"
        strSQL = strSQL & ", tb3.H09304 As tb3_H09304"
        strSQL = strSQL & ", tb3.H11304 As tb3_H11304"
        strSQL = strSQL & ", tb3.H09401 As tb3_H09401"
        strSQL = strSQL & ", tb3.H11401 As tb3_H11401"
        strSQL = strSQL & " FROM 様式21HF1N As tb1 "
        ' Inner joins on year, prefecture number and insurer number mean an insurer missing from
        ' any of the three tables yields no row and so no check output.
        strSQL = strSQL & " INNER JOIN 様式21HF12N As tb2 On tb1.年度 =  tb2.年度 AND tb1.都道府県番号 =  tb2.都道府県番号 AND tb1.保険者番号 =  tb2.保険者番号"
        strSQL = strSQL & " INNER JOIN 様式21HF13N As tb3 On tb1.年度 =  tb3.年度 AND tb1.都道府県番号 =  tb3.都道府県番号 AND tb1.保険者番号 =  tb3.保険者番号"
        ' The filter values are concatenated into the SQL text: the year is compared as quoted
        ' text and the prefecture number as a bare number.
        strSQL = strSQL & " where tb1.年度='" & gﾈﾝﾄﾞ & "' AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString
        ' g選択 is embedded as a literal, so the database evaluates "0=0" or "1=1". With 0, only the
        ' insurer in gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ matches. With 1, every insurer whose 保険者マスタ row has SEL=1
        ' matches. Any other value makes both branches false, so nothing is appended.
        strSQL = strSQL & " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ")"
        strSQL = strSQL & " OR (" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "

        基021F1続CHK4 = False
        Try
            'データリーダーオープン
            rd = dbj.ExecuteSql2(strSQL)
            Dim 年度 As Date
            ' When there are no rows the loop is skipped, OUTCNT is left unchanged and the
            ' function still returns True.
            If rd.HasRows() Then
                While rd.Read()
                    年度 = rd.Item("tb1_年度")
                    ' OUTCNT is incremented before the resize, so the new row's index is OUTCNT
                    ' and rows written by earlier checks stay below it.
                    OUTCNT += 1
                    ' ReDim Preserve can only grow the last dimension, so the first dimension
                    ' stays 0 to 400 and every column index used below must stay within that
                    ' range.
                    ReDim Preserve CHERRW(400, OUTCNT)
                    CHERRW(dc.年度, OUTCNT) = rd.Item("tb1_年度")                         '年度
                    CHERRW(dc.都道府県番号, OUTCNT) = rd.Item("tb1_都道府県番号")            'エラー都道府県番号
                    CHERRW(dc.保険者番号, OUTCNT) = rd.Item("tb1_保険者番号")              'エラー保険者番号
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = 2.ToString          'シート番号
                    CHERRW(dc.様式名, OUTCNT) = "様式2-1附表(その1)続"                  'シート
                    ' Each check uses four columns: the code at column c, the value at c+84, the
                    ' limit at c+168 and the mark at c+252. For example, K1F1156 uses columns 10,
                    ' 94, 178 and 262.
                    CHERRW(10, OUTCNT) = "K1F1156"                              'チェック№
                    ' Val followed by "#,0" displays the number with thousands separators and no
                    ' decimals, e.g. 12345 becomes "12,345".
                    CHERRW(94, OUTCNT) = Val(rd.Item("tb1_H01101")).ToString("#,0")
                    CHERRW(178, OUTCNT) = Val(rd.Item("tb1_H01201")).ToString("#,0")
                    ' The mark compares the raw reader values, not the formatted strings. An equal
                    ' value passes and gets "○".
                    CHERRW(262, OUTCNT) = If(rd.Item("tb1_H01101") <= rd.Item("tb1_H01201"), "○", "×")
                    CHERRW(12, OUTCNT) = "K1F1158"                              'チェック№
                    CHERRW(96, OUTCNT) = Val(rd.Item("tb1_H01102")).ToString("#,0")
                    CHERRW(180, OUTCNT) = Val(rd.Item("tb1_H01202")).ToString("#,0")
                    CHERRW(264, OUTCNT) = If(rd.Item("tb1_H01102") <= rd.Item("tb1_H01202"), "○", "×")
                    CHERRW(14, OUTCNT) = "K1F1160"                              'チェック№
                    CHERRW(98, OUTCNT) = Val(rd.Item("tb1_H01103")).ToString("#,0")
                    CHERRW(182, OUTCNT) = Val(rd.Item("tb1_H01203")).ToString("#,0")
                    CHERRW(266, OUTCNT) = If(rd.Item("tb1_H01103") <= rd.Item("tb1_H01203"), "○", "×")
                    CHERRW(16, OUTCNT) = "K1F1162"                              'チェック№
                    CHERRW(100, OUTCNT) = Val(rd.Item("tb1_H01104")).ToString("#,0")
                    CHERRW(184, OUTCNT) = Val(rd.Item("tb1_H01204")).ToString("#,0")
                    CHERRW(268, OUTCNT) = If(rd.Item("tb1_H01104") <= rd.Item("tb1_H01204"), "○", "×")
                    ' From here on, the value is the sum of one column from each of the three
                    ' tables. For example, 10+5+3=18 against a limit of 20 stores "18", "20" and
                    ' "○". Against a limit of 17 the mark would be "×".
                    CHERRW(24, OUTCNT) = "K1F1170"                              'チェック№
                    CHERRW(108, OUTCNT) = Val(rd.Item("tb1_H01301") + rd.Item("tb2_H02301") + rd.Item("tb3_H09301")).ToString("#,0")
                    CHERRW(192, OUTCNT) = Val(rd.Item("tb1_H01701")).ToString("#,0")
                    CHERRW(276, OUTCNT) = If(rd.Item("tb1_H01301") + rd.Item("tb2_H02301") + rd.Item("tb3_H09301") <= rd.Item("tb1_H01701"), "○", "×")
                    ' The checks alternate between two patterns. The tb1 H013xx/tb2 H023xx/tb3
                    ' H093xx sums are compared against tb1 H017xx, and the tb2 H053xx/H063xx plus
                    ' tb3 H113xx sums are compared against tb2 H057xx.
                    CHERRW(26, OUTCNT) = "K1F1172"                              'チェック№
                    CHERRW(110, OUTCNT) = Val(rd.Item("tb2_H05301") + rd.Item("tb2_H06301") + rd.Item("tb3_H11301")).ToString("#,0")
                    CHERRW(194, OUTCNT) = Val(rd.Item("tb2_H05701")).ToString("#,0")
                    CHERRW(278, OUTCNT) = If(rd.Item("tb2_H05301") + rd.Item("tb2_H06301") + rd.Item("tb3_H11301") <= rd.Item("tb2_H05701"), "○", "×")
                    CHERRW(28, OUTCNT) = "K1F1174"                              'チェック№
                    CHERRW(112, OUTCNT) = Val(rd.Item("tb1_H01302") + rd.Item("tb2_H02302") + rd.Item("tb3_H09302")).ToString("#,0")
                    CHERRW(196, OUTCNT) = Val(rd.Item("tb1_H01702")).ToString("#,0")
                    CHERRW(280, OUTCNT) = If(rd.Item("tb1_H01302") + rd.Item("tb2_H02302") + rd.Item("tb3_H09302") <= rd.Item("tb1_H01702"), "○", "×")
                    CHERRW(30, OUTCNT) = "K1F1176"                              'チェック№
                    CHERRW(114, OUTCNT) = Val(rd.Item("tb2_H05302") + rd.Item("tb2_H06302") + rd.Item("tb3_H11302")).ToString("#,0")
                    CHERRW(198, OUTCNT) = Val(rd.Item("tb2_H05702")).ToString("#,0")
                    CHERRW(282, OUTCNT) = If(rd.Item("tb2_H05302") + rd.Item("tb2_H06302") + rd.Item("tb3_H11302") <= rd.Item("tb2_H05702"), "○", "×")
                    CHERRW(32, OUTCNT) = "K1F1178"                              'チェック№
                    CHERRW(116, OUTCNT) = Val(rd.Item("tb1_H01303") + rd.Item("tb2_H02303") + rd.Item("tb3_H09303")).ToString("#,0")
                    CHERRW(200, OUTCNT) = Val(rd.Item("tb1_H01703")).ToString("#,0")
                    CHERRW(284, OUTCNT) = If(rd.Item("tb1_H01303") + rd.Item("tb2_H02303") + rd.Item("tb3_H09303") <= rd.Item("tb1_H01703"), "○", "×")
                    CHERRW(34, OUTCNT) = "K1F1180"                              'チェック№
                    CHERRW(118, OUTCNT) = Val(rd.Item("tb2_H05303") + rd.Item("tb2_H06303") + rd.Item("tb3_H11303")).ToString("#,0")
                    CHERRW(202, OUTCNT) = Val(rd.Item("tb2_H05703")).ToString("#,0")
                    CHERRW(286, OUTCNT) = If(rd.Item("tb2_H05303") + rd.Item("tb2_H06303") + rd.Item("tb3_H11303") <= rd.Item("tb2_H05703"), "○", "×")
                    CHERRW(36, OUTCNT) = "K1F1182"                              'チェック№
                    CHERRW(120, OUTCNT) = Val(rd.Item("tb1_H01304") + rd.Item("tb2_H02304") + rd.Item("tb3_H09304")).ToString("#,0")
                    CHERRW(204, OUTCNT) = Val(rd.Item("tb1_H01704")).ToString("#,0")
                    CHERRW(288, OUTCNT) = If(rd.Item("tb1_H01304") + rd.Item("tb2_H02304") + rd.Item("tb3_H09304") <= rd.Item("tb1_H01704"), "○", "×")
                    CHERRW(38, OUTCNT) = "K1F1184"                              'チェック№
                    CHERRW(122, OUTCNT) = Val(rd.Item("tb2_H05304") + rd.Item("tb2_H06304") + rd.Item("tb3_H11304")).ToString("#,0")
                    CHERRW(206, OUTCNT) = Val(rd.Item("tb2_H05704")).ToString("#,0")
                    CHERRW(290, OUTCNT) = If(rd.Item("tb2_H05304") + rd.Item("tb2_H06304") + rd.Item("tb3_H11304") <= rd.Item("tb2_H05704"), "○", "×")
                    ' The last pair follows the same two patterns but uses the xx401 columns,
                    ' compared against H01801 and H05801 respectively.
                    CHERRW(52, OUTCNT) = "K1F1198"                              'チェック№
                    CHERRW(136, OUTCNT) = Val(rd.Item("tb1_H01401") + rd.Item("tb2_H02401") + rd.Item("tb3_H09401")).ToString("#,0")
                    CHERRW(220, OUTCNT) = Val(rd.Item("tb1_H01801")).ToString("#,0")
                    CHERRW(304, OUTCNT) = If(rd.Item("tb1_H01401") + rd.Item("tb2_H02401") + rd.Item("tb3_H09401") <= rd.Item("tb1_H01801"), "○", "×")
                    CHERRW(54, OUTCNT) = "K1F1200"                              'チェック№
                    CHERRW(138, OUTCNT) = Val(rd.Item("tb2_H05401") + rd.Item("tb2_H06401") + rd.Item("tb3_H11401")).ToString("#,0")
                    CHERRW(222, OUTCNT) = Val(rd.Item("tb2_H05801")).ToString("#,0")
                    CHERRW(306, OUTCNT) = If(rd.Item("tb2_H05401") + rd.Item("tb2_H06401") + rd.Item("tb3_H11401") <= rd.Item("tb2_H05801"), "○", "×")
                End While
            End If
            ' On the normal path the reader is disposed and then set to Nothing, so the Finally
            ' block does not dispose it a second time.
            rd.Dispose()
            rd = Nothing
        Catch ex As Exception
            ' The original exception is kept as the inner exception, and the method name is
            ' prefixed to the message so the caller can tell which check failed.
            Throw New Exception("基021F1続CHK4 " & ex.Message, ex)            '例外をスロー
        Finally
            ' rd is only non-Nothing here when an exception skipped the disposal above.
            If Not rd Is Nothing Then
                rd.Dispose()
            End If
        End Try
        ' Reaching this line means every matching row was appended, so True is returned whether or
        ' not any check failed.
        Return True

    End Function

End Class
