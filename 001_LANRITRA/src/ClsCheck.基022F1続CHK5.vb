' Runs one consistency check over three joined form tables for the current year and prefecture,
' and appends one result row per matching insurer to the shared CHERRW grid. The method builds a
' SELECT that joins the three tables on year, prefecture number and insurer number. The argument
' decides whether it looks at a single insurer or at every insurer flagged in the master table.
' For each row it writes identifying columns and then twelve checks; each check compares a
' three-value sum against a limit value and stores the code, the formatted sum, the formatted
' limit and a ○/× mark. OUTCNT must already hold the number of rows in CHERRW, because new rows
' are appended after it.
Imports System.Data.SqlClient
Imports CHKIB.common
Imports System.Data.Odbc


Partial Public Class ClsCheck

    ''' <summary>
    ''' Returns True once every row has been written. Any failure is rethrown instead, so a caller
    ''' never receives False from a completed call.
    ''' </summary>
    Public Function 基022F1続CHK5(ByVal g選択 As Integer) As Boolean
        Dim dr As OdbcDataReader = Nothing
        Dim sql As String = ""
        sql = "SELECT "
        ' Every column is aliased with its table prefix, so the reader below fetches values by
        ' these aliases rather than by the bare column names.
        sql &= " tb1.年度 As tb1_年度"
        sql &= ", tb1.都道府県番号 As tb1_都道府県番号"
        sql &= ", tb1.保険者番号 As tb1_保険者番号"
        sql &= ", tb1.H01402 As tb1_H01402"
        sql &= ", tb1.H01802 As tb1_H01802"
        sql &= ", tb1.H01403 As tb1_H01403"
        sql &= ", tb1.H01803 As tb1_H01803"
        sql &= ", tb1.H01404 As tb1_H01404"
        sql &= ", tb1.H01804 As tb1_H01804"
        sql &= ", tb1.H01501 As tb1_H01501"
        sql &= ", tb1.H01901 As tb1_H01901"
        sql &= ", tb1.H01502 As tb1_H01502"
        sql &= ", tb1.H01902 As tb1_H01902"
        sql &= ", tb1.H01503 As tb1_H01503"
        sql &= ", tb1.H01903 As tb1_H01903"
        sql &= ", tb1.H01504 As tb1_H01504"
        sql &= ", tb1.H01904 As tb1_H01904"
        sql &= ", tb2.H02402 As tb2_H02402"
        sql &= ", tb2.H05402 As tb2_H05402"
        sql &= ", tb2.H06402 As tb2_H06402"
        sql &= ", tb2.H05802 As tb2_H05802"
        sql &= ", tb2.H02403 As tb2_H02403"
        sql &= ", tb2.H05403 As tb2_H05403"
        sql &= ", tb2.H06403 As tb2_H06403"
        sql &= ", tb2.H05803 As tb2_H05803"
        sql &= ", tb2.H02404 As tb2_H02404"
        sql &= ", tb2.H05404 As tb2_H05404"
        sql &= ", tb2.H06404 As tb2_H06404"
        sql &= ", tb2.H05804 As tb2_H05804"
        sql &= ", tb2.H02501 As tb2_H02501"
        sql &= ", tb2.H05501 As tb2_H05501"
        sql &= ", tb2.H06501 As tb2_H06501"
        sql &= ", tb2.H05901 As tb2_H05901"
        sql &= ", tb2.H02502 As tb2_H02502"
        sql &= ", tb2.H05502 As tb2_H05502"
        sql &= ", tb2.H06502 As tb2_H06502"
        sql &= ", tb2.H05902 As tb2_H05902"
        sql &= ", tb2.H02503 As tb2_H02503"
        sql &= ", tb2.H05503 As tb2_H05503"
        sql &= ", tb2.H06503 As tb2_H06503"
        sql &= ", tb2.H05903 As tb2_H05903"
        sql &= ", tb2.H02504 As tb2_H02504"
        sql &= ", tb2.H05504 As tb2_H05504"
        sql &= ", tb2.H06504 As tb2_H06504"
        sql &= ", tb2.H05904 As tb2_H05904"
        sql &= ", tb3.H09402 As tb3_H09402"
        sql &= ", tb3.H11402 As tb3_H11402"
        sql &= ", tb3.H09403 As tb3_H09403"
        sql &= ", tb3.H11403 As tb3_H11403"
        sql &= ", tb3.H09404 As tb3_H09404"
        sql &= ", tb3.H11404 As tb3_H11404"
        sql &= ", tb3.H09501 As tb3_H09501"
        sql &= ", tb3.H11501 As tb3_H11501"
        sql &= ", tb3.H09502 As tb3_H09502"
        sql &= ", tb3.H11502 As tb3_H11502"
        sql &= ", tb3.H09503 As tb3_H09503"
        sql &= ", tb3.H11503 As tb3_H11503"
        sql &= ", tb3.H09504 As tb3_H09504"
        sql &= ", tb3.H11504 As tb3_H11504"
        ' Because all joins are inner joins, an insurer missing from any one of the three tables
        ' yields no row and so gets no result entry.
        sql &= " FROM 様式22HF1N As tb1 "
        sql &= " INNER JOIN 様式22HF12N As tb2 On tb1.年度 =  tb2.年度 AND tb1.都道府県番号 =  tb2.都道府県番号 AND tb1.保険者番号 =  tb2.保険者番号"
        sql &= " INNER JOIN 様式22HF13N As tb3 On tb1.年度 =  tb3.年度 AND tb1.都道府県番号 =  tb3.都道府県番号 AND tb1.保険者番号 =  tb3.保険者番号"
        ' When g選択 is 0, only the insurer gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ matches. When it is 1, every insurer whose
        ' 保険者マスタ SEL is 1 matches. Any other value makes both branches false, so nothing matches.
        ' The year is compared as a quoted string and the prefecture number unquoted.
        sql = sql & " where tb1.年度='" & gﾈﾝﾄﾞ & "' AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() & " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString() & ") OR (" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "
        基022F1続CHK5 = False
        Try
            dr = dbj.ExecuteSql2(sql)
            ' With no rows, CHERRW and OUTCNT stay unchanged and the method still returns True.
            If dr.HasRows Then
                While dr.Read()
                    Dim 年度 As Date = CDate(dr("tb1_年度"))
                    OUTCNT += 1
                    ' ReDim Preserve may only resize the last dimension, so the first stays fixed
                    ' at 400 while each row grows the second by one. With OUTCNT starting at 0,
                    ' the first row written is index 1.
                    ReDim Preserve CHERRW(400, OUTCNT)
                    CHERRW(dc.年度, OUTCNT) = CStr(dr("tb1_年度"))
                    CHERRW(dc.都道府県番号, OUTCNT) = CStr(dr("tb1_都道府県番号"))
                    CHERRW(dc.保険者番号, OUTCNT) = CStr(dr("tb1_保険者番号"))
                    ' The pattern number and form name are the same fixed values in every row this
                    ' method adds.
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = "8"
                    CHERRW(dc.様式名, OUTCNT) = "様式2-2附表(その1)続"
                    ' Each check uses four columns spaced 84 apart: the code at c, the sum at
                    ' c+84, the limit at c+168 and the mark at c+252. For K1F1202 these are 6, 90,
                    ' 174 and 258.
                    CHERRW(6, OUTCNT) = "K1F1202"
                    ' Worked example: with values 1200, 300 and 45 the sum is 1545, stored as
                    ' "1,545". If the limit is 2000, column 258 gets ○; if the limit is 1500, it
                    ' gets ×.
                    CHERRW(90, OUTCNT) = Val(dr("tb1_H01402") + dr("tb2_H02402") + dr("tb3_H09402")).ToString("#,0")
                    CHERRW(174, OUTCNT) = Val(dr("tb1_H01802")).ToString("#,0")
                    CHERRW(258, OUTCNT) = If(dr("tb1_H01402") + dr("tb2_H02402") + dr("tb3_H09402") <= dr("tb1_H01802"), "○", "×")
                    CHERRW(8, OUTCNT) = "K1F1204"
                    ' Even-numbered codes follow a second pattern: two tb2 columns plus a tb3
                    ' H114xx/H115xx column, compared against tb2's H058xx/H059xx.
                    CHERRW(92, OUTCNT) = Val(dr("tb2_H05402") + dr("tb2_H06402") + dr("tb3_H11402")).ToString("#,0")
                    CHERRW(176, OUTCNT) = Val(dr("tb2_H05802")).ToString("#,0")
                    CHERRW(260, OUTCNT) = If(dr("tb2_H05402") + dr("tb2_H06402") + dr("tb3_H11402") <= dr("tb2_H05802"), "○", "×")
                    CHERRW(10, OUTCNT) = "K1F1206"
                    CHERRW(94, OUTCNT) = Val(dr("tb1_H01403") + dr("tb2_H02403") + dr("tb3_H09403")).ToString("#,0")
                    CHERRW(178, OUTCNT) = Val(dr("tb1_H01803")).ToString("#,0")
                    CHERRW(262, OUTCNT) = If(dr("tb1_H01403") + dr("tb2_H02403") + dr("tb3_H09403") <= dr("tb1_H01803"), "○", "×")
                    CHERRW(12, OUTCNT) = "K1F1208"
                    CHERRW(96, OUTCNT) = Val(dr("tb2_H05403") + dr("tb2_H06403") + dr("tb3_H11403")).ToString("#,0")
                    CHERRW(180, OUTCNT) = Val(dr("tb2_H05803")).ToString("#,0")
                    CHERRW(264, OUTCNT) = If(dr("tb2_H05403") + dr("tb2_H06403") + dr("tb3_H11403") <= dr("tb2_H05803"), "○", "×")
                    CHERRW(14, OUTCNT) = "K1F1210"
                    CHERRW(98, OUTCNT) = Val(dr("tb1_H01404") + dr("tb2_H02404") + dr("tb3_H09404")).ToString("#,0")
                    CHERRW(182, OUTCNT) = Val(dr("tb1_H01804")).ToString("#,0")
                    CHERRW(266, OUTCNT) = If(dr("tb1_H01404") + dr("tb2_H02404") + dr("tb3_H09404") <= dr("tb1_H01804"), "○", "×")
                    CHERRW(16, OUTCNT) = "K1F1212"
                    CHERRW(100, OUTCNT) = Val(dr("tb2_H05404") + dr("tb2_H06404") + dr("tb3_H11404")).ToString("#,0")
                    CHERRW(184, OUTCNT) = Val(dr("tb2_H05804")).ToString("#,0")
                    CHERRW(268, OUTCNT) = If(dr("tb2_H05404") + dr("tb2_H06404") + dr("tb3_H11404") <= dr("tb2_H05804"), "○", "×")
                    ' The codes jump from K1F1212 to K1F1226 and the columns from 16 to 30, so
                    ' slots 18–28 and their offset columns are not written by this method.
                    CHERRW(30, OUTCNT) = "K1F1226"
                    CHERRW(114, OUTCNT) = Val(dr("tb1_H01501") + dr("tb2_H02501") + dr("tb3_H09501")).ToString("#,0")
                    CHERRW(198, OUTCNT) = Val(dr("tb1_H01901")).ToString("#,0")
                    CHERRW(282, OUTCNT) = If(dr("tb1_H01501") + dr("tb2_H02501") + dr("tb3_H09501") <= dr("tb1_H01901"), "○", "×")
                    CHERRW(32, OUTCNT) = "K1F1228"
                    CHERRW(116, OUTCNT) = Val(dr("tb2_H05501") + dr("tb2_H06501") + dr("tb3_H11501")).ToString("#,0")
                    CHERRW(200, OUTCNT) = Val(dr("tb2_H05901")).ToString("#,0")
                    CHERRW(284, OUTCNT) = If(dr("tb2_H05501") + dr("tb2_H06501") + dr("tb3_H11501") <= dr("tb2_H05901"), "○", "×")
                    CHERRW(34, OUTCNT) = "K1F1230"
                    CHERRW(118, OUTCNT) = Val(dr("tb1_H01502") + dr("tb2_H02502") + dr("tb3_H09502")).ToString("#,0")
                    CHERRW(202, OUTCNT) = Val(dr("tb1_H01902")).ToString("#,0")
                    CHERRW(286, OUTCNT) = If(dr("tb1_H01502") + dr("tb2_H02502") + dr("tb3_H09502") <= dr("tb1_H01902"), "○", "×")
                    CHERRW(36, OUTCNT) = "K1F1232"
                    CHERRW(120, OUTCNT) = Val(dr("tb2_H05502") + dr("tb2_H06502") + dr("tb3_H11502")).ToString("#,0")
                    CHERRW(204, OUTCNT) = Val(dr("tb2_H05902")).ToString("#,0")
                    CHERRW(288, OUTCNT) = If(dr("tb2_H05502") + dr("tb2_H06502") + dr("tb3_H11502") <= dr("tb2_H05902"), "○", "×")
                    CHERRW(38, OUTCNT) = "K1F1234"
                    CHERRW(122, OUTCNT) = Val(dr("tb1_H01503") + dr("tb2_H02503") + dr("tb3_H09503")).ToString("#,0")
                    CHERRW(206, OUTCNT) = Val(dr("tb1_H01903")).ToString("#,0")
                    CHERRW(290, OUTCNT) = If(dr("tb1_H01503") + dr("tb2_H02503") + dr("tb3_H09503") <= dr("tb1_H01903"), "○", "×")
                    CHERRW(40, OUTCNT) = "K1F1236"
                    CHERRW(124, OUTCNT) = Val(dr("tb2_H05503") + dr("tb2_H06503") + dr("tb3_H11503")).ToString("#,0")
                    CHERRW(208, OUTCNT) = Val(dr("tb2_H05903")).ToString("#,0")
                    CHERRW(292, OUTCNT) = If(dr("tb2_H05503") + dr("tb2_H06503") + dr("tb3_H11503") <= dr("tb2_H05903"), "○", "×")
                    CHERRW(42, OUTCNT) = "K1F1238"
                    CHERRW(126, OUTCNT) = Val(dr("tb1_H01504") + dr("tb2_H02504") + dr("tb3_H09504")).ToString("#,0")
                    CHERRW(210, OUTCNT) = Val(dr("tb1_H01904")).ToString("#,0")
                    CHERRW(294, OUTCNT) = If(dr("tb1_H01504") + dr("tb2_H02504") + dr("tb3_H09504") <= dr("tb1_H01904"), "○", "×")
                    CHERRW(44, OUTCNT) = "K1F1240"
                    CHERRW(128, OUTCNT) = Val(dr("tb2_H05504") + dr("tb2_H06504") + dr("tb3_H11504")).ToString("#,0")
                    CHERRW(212, OUTCNT) = Val(dr("tb2_H05904")).ToString("#,0")
                    ' This is the last of the twelve checks; the limit column for a sum always
                    ' comes from the table of the sum's first term.
                    CHERRW(296, OUTCNT) = If(dr("tb2_H05504") + dr("tb2_H06504") + dr("tb3_H11504") <= dr("tb2_H05904"), "○", "×")
                End While
            End If
            ' Disposing and clearing dr on success keeps Finally from disposing it a second time;
            ' on an exception, Finally releases it instead.
            dr.Dispose()
            dr = Nothing
        Catch ex As Exception
            ' The wrapper puts the method name in front of the message and keeps the original
            ' exception as InnerException.
            Throw New Exception("基022F1続CHK5 " & ex.Message, ex)
        Finally
            If dr IsNot Nothing Then
                dr.Dispose()
            End If
        End Try
        基022F1続CHK5 = True
    End Function

End Class
