' Recalculates derived columns of 様式23HF03 rows for the current year and prefecture, issuing one
' UPDATE per row. Rows are chosen using the globals gﾈﾝﾄﾞ and gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ. For each row, four
' level codes are looked up in 様式23HF01 through Refer2, and they choose the ratio applied to the
' H0710x and H0810x counts. Rows whose 入力フラグ is 1 keep their stored values for the computed
' columns, while H01001–H01004 and 省令8条 are copied from 様式23HF02 and 算定省令 via Refer for every row.
' The select reader stays open while each UPDATE runs through db.ExecuteSql.
Imports System.Data.Odbc

Partial Public Class ClsKousin

    ''' <summary>
    ''' gikbn1 sets the scope: 0 limits the run to the insurer in gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, and 1 takes each
    ''' insurer of the prefecture whose 保険者マスタ SEL is 1. Any other value matches no rows, so nothing
    ''' is updated and True is still returned. Failures surface as exceptions, never as a False
    ''' result.
    ''' </summary>
    Public Function 基023F3更(gikbn1 As Integer) As Boolean

        Dim rc As OdbcDataReader = Nothing

        Dim yRet As Boolean = False
        Dim strSQL, w2strSQL As String
        Dim W_年度 As Date
        Dim W_都道府県番号 As Decimal
        Dim W_保険者番号 As Decimal

        ' Level codes read per row from 様式23HF01 columns H04101–H04104. A value of 1 or 2 picks
        ' the higher ratios, and any other value falls through to the lowest.
        Dim W_訪問介護保健師 As Decimal
        Dim W_訪問入浴看護士等 As Decimal
        Dim W_訪問リハ理学療法士 As Decimal
        Dim W_訪問リハ作業療法士 As Decimal
        ' Base counts taken from the current row. H0710x feed the H078x, H079x and H080x columns;
        ' H0810x feed the H088x, H089x and H090x columns.
        Dim W_H07101 As Decimal
        Dim W_H07102 As Decimal
        Dim W_H07103 As Decimal
        Dim W_H07104 As Decimal
        Dim W_H08101 As Decimal
        Dim W_H08102 As Decimal
        Dim W_H08103 As Decimal
        Dim W_H08104 As Decimal

        ' Reads the keys, the base counts and every computed column, so rows with 入力フラグ = 1 can
        ' have their stored values written back unchanged.
        strSQL = "select "
        strSQL &= " tb1.PKSEQ as tb1_PKSEQ"
        strSQL &= ",tb1.年度 as tb1_年度"
        strSQL &= ",tb1.都道府県番号 as tb1_都道府県番号"
        strSQL &= ",tb1.保険者番号 as tb1_保険者番号"
        strSQL &= ",tb1.H01001 as tb1_H01001"
        strSQL &= ",tb1.H01002 as tb1_H01002"
        strSQL &= ",tb1.H01003 as tb1_H01003"
        strSQL &= ",tb1.H01004 as tb1_H01004"
        strSQL &= ",tb1.H07101 as tb1_H07101"
        strSQL &= ",tb1.H07102 as tb1_H07102"
        strSQL &= ",tb1.H07103 as tb1_H07103"
        strSQL &= ",tb1.H07104 as tb1_H07104"
        strSQL &= ",tb1.H07801 as tb1_H07801"
        strSQL &= ",tb1.H07802 as tb1_H07802"
        strSQL &= ",tb1.H07803 as tb1_H07803"
        strSQL &= ",tb1.H07804 as tb1_H07804"
        strSQL &= ",tb1.入力フラグ as tb1_入力フラグ"
        strSQL &= ",tb1.H07901 as tb1_H07901"
        strSQL &= ",tb1.H07902 as tb1_H07902"
        strSQL &= ",tb1.H07903 as tb1_H07903"
        strSQL &= ",tb1.H07904 as tb1_H07904"
        strSQL &= ",tb1.H08001 as tb1_H08001"
        strSQL &= ",tb1.H08002 as tb1_H08002"
        strSQL &= ",tb1.H08003 as tb1_H08003"
        strSQL &= ",tb1.H08004 as tb1_H08004"
        strSQL &= ",tb1.H08101 as tb1_H08101"
        strSQL &= ",tb1.H08102 as tb1_H08102"
        strSQL &= ",tb1.H08103 as tb1_H08103"
        strSQL &= ",tb1.H08104 as tb1_H08104"
        strSQL &= ",tb1.H08801 as tb1_H08801"
        strSQL &= ",tb1.H08802 as tb1_H08802"
        strSQL &= ",tb1.H08803 as tb1_H08803"
        strSQL &= ",tb1.H08804 as tb1_H08804"
        strSQL &= ",tb1.H08901 as tb1_H08901"
        strSQL &= ",tb1.H08902 as tb1_H08902"
        strSQL &= ",tb1.H08903 as tb1_H08903"
        strSQL &= ",tb1.H08904 as tb1_H08904"
        strSQL &= ",tb1.H09001 as tb1_H09001"
        strSQL &= ",tb1.H09002 as tb1_H09002"
        strSQL &= ",tb1.H09003 as tb1_H09003"
        strSQL &= ",tb1.H09004 as tb1_H09004"
        strSQL &= ",tb1.省令8条 as tb1_省令8条"
        strSQL &= " from 様式23HF03 as tb1"

        ' Both scope branches are inlined into the SQL, and the gikbn1 literal decides which one
        ' can be true. The subquery is compared with 1 per row, so an insurer missing from 保険者マスタ
        ' yields NULL and is excluded.
        strSQL &= "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "' " &
                  " and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " " &
                  " and  (( " & gikbn1.ToString & " = 0 " &
                  " and  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") " &
                  " or  ( " & gikbn1.ToString & "= 1 " &
                  " and   (select SEL from 保険者マスタ where  TCD = tb1.都道府県番号 " &
                  " and  HCD = tb1.保険者番号)  = 1)) "

        Try

            rc = db.ExecuteSql2(strSQL)

            ' With no matching rows nothing is updated, and the function still returns True.
            If rc.HasRows Then

                While rc.Read

                    ' These three values key every lookup below; the year is embedded as quoted
                    ' text in each condition string.
                    W_年度 = rc("tb1_年度")
                    W_都道府県番号 = rc("tb1_都道府県番号")
                    W_保険者番号 = rc("tb1_保険者番号")

                    W_訪問介護保健師 = Refer2("様式23HF01", "H04101", "年度 = '" & W_年度 & "' And 都道府県番号 = " & W_都道府県番号 & " And 保険者番号 = " & W_保険者番号, "")
                    W_訪問入浴看護士等 = Refer2("様式23HF01", "H04102", "年度 = '" & W_年度 & "' And 都道府県番号 = " & W_都道府県番号 & " And 保険者番号 = " & W_保険者番号, "")
                    W_訪問リハ理学療法士 = Refer2("様式23HF01", "H04103", "年度 = '" & W_年度 & "' And 都道府県番号 = " & W_都道府県番号 & " And 保険者番号 = " & W_保険者番号, "")
                    W_訪問リハ作業療法士 = Refer2("様式23HF01", "H04104", "年度 = '" & W_年度 & "' And 都道府県番号 = " & W_都道府県番号 & " And 保険者番号 = " & W_保険者番号, "")
                    W_H07101 = rc("tb1_H07101")
                    W_H07102 = rc("tb1_H07102")
                    W_H07103 = rc("tb1_H07103")
                    W_H07104 = rc("tb1_H07104")
                    W_H08101 = rc("tb1_H08101")
                    W_H08102 = rc("tb1_H08102")
                    W_H08103 = rc("tb1_H08103")
                    W_H08104 = rc("tb1_H08104")

                    w2strSQL = "UPDATE 様式23HF03 SET "
                    ' H01001–H01004 are copied as quoted text from the matching 様式23HF02 row,
                    ' whatever 入力フラグ holds.
                    w2strSQL &= " H01001 =  '" & Refer("様式23HF02", "H01001", "年度 = '" & W_年度 & "' And 都道府県番号 = " & W_都道府県番号 & " And 保険者番号 = " & W_保険者番号, "") & "'"
                    w2strSQL &= ",H01002 =  '" & Refer("様式23HF02", "H01002", "年度 = '" & W_年度 & "' And 都道府県番号 = " & W_都道府県番号 & " And 保険者番号 = " & W_保険者番号, "") & "'"
                    w2strSQL &= ",H01003 =  '" & Refer("様式23HF02", "H01003", "年度 = '" & W_年度 & "' And 都道府県番号 = " & W_都道府県番号 & " And 保険者番号 = " & W_保険者番号, "") & "'"
                    w2strSQL &= ",H01004 =  '" & Refer("様式23HF02", "H01004", "年度 = '" & W_年度 & "' And 都道府県番号 = " & W_都道府県番号 & " And 保険者番号 = " & W_保険者番号, "") & "'"

                    ' Each computed column keeps its stored value when 入力フラグ is 1. Otherwise level
                    ' 1 gives 7/10, level 2 gives 6/10, and any other level gives 5/10 of the
                    ' base. Example: H07101 = 20 at level 2 gives 20 * 6 / 10 = 12 before
                    ' cm.Round.
                    w2strSQL &= ",H07801 =  " & cm.Round(If(rc("tb1_入力フラグ") = 1, rc("tb1_H07801"), If(W_訪問介護保健師 = 1, W_H07101 * 7 / 10, If(W_訪問介護保健師 = 2, W_H07101 * 6 / 10, W_H07101 * 5 / 10))), 0, 2)
                    w2strSQL &= ",H07802 =  " & cm.Round(If(rc("tb1_入力フラグ") = 1, rc("tb1_H07802"), If(W_訪問入浴看護士等 = 1, W_H07102 * 7 / 10, If(W_訪問入浴看護士等 = 2, W_H07102 * 6 / 10, W_H07102 * 5 / 10))), 0, 2)
                    w2strSQL &= ",H07803 =  " & cm.Round(If(rc("tb1_入力フラグ") = 1, rc("tb1_H07803"), If(W_訪問リハ理学療法士 = 1, W_H07103 * 7 / 10, If(W_訪問リハ理学療法士 = 2, W_H07103 * 6 / 10, W_H07103 * 5 / 10))), 0, 2)
                    w2strSQL &= ",H07804 =  " & cm.Round(If(rc("tb1_入力フラグ") = 1, rc("tb1_H07804"), If(W_訪問リハ作業療法士 = 1, W_H07104 * 7 / 10, If(W_訪問リハ作業療法士 = 2, W_H07104 * 6 / 10, W_H07104 * 5 / 10))), 0, 2)

                    ' Same pattern with 5/10, 4/10 and 3/10; H07101 = 20 at level 2 gives 8.
                    w2strSQL &= ",H07901 =  " & cm.Round(If(rc("tb1_入力フラグ") = 1, rc("tb1_H07901"), If(W_訪問介護保健師 = 1, W_H07101 * 5 / 10, If(W_訪問介護保健師 = 2, W_H07101 * 4 / 10, W_H07101 * 3 / 10))), 0, 2)
                    w2strSQL &= ",H07902 =  " & cm.Round(If(rc("tb1_入力フラグ") = 1, rc("tb1_H07902"), If(W_訪問入浴看護士等 = 1, W_H07102 * 5 / 10, If(W_訪問入浴看護士等 = 2, W_H07102 * 4 / 10, W_H07102 * 3 / 10))), 0, 2)
                    w2strSQL &= ",H07903 =  " & cm.Round(If(rc("tb1_入力フラグ") = 1, rc("tb1_H07903"), If(W_訪問リハ理学療法士 = 1, W_H07103 * 5 / 10, If(W_訪問リハ理学療法士 = 2, W_H07103 * 4 / 10, W_H07103 * 3 / 10))), 0, 2)
                    w2strSQL &= ",H07904 =  " & cm.Round(If(rc("tb1_入力フラグ") = 1, rc("tb1_H07904"), If(W_訪問リハ作業療法士 = 1, W_H07104 * 5 / 10, If(W_訪問リハ作業療法士 = 2, W_H07104 * 4 / 10, W_H07104 * 3 / 10))), 0, 2)

                    ' Only level 1 yields a nonzero value here, 2/10 of the base (4 for a base of
                    ' 20). Level 2 and every other level give 0.
                    w2strSQL &= ",H08001 =  " & cm.Round(If(rc("tb1_入力フラグ") = 1, rc("tb1_H08001"), If(W_訪問介護保健師 = 1, W_H07101 * 2 / 10, 0)), 0, 2)
                    w2strSQL &= ",H08002 =  " & cm.Round(If(rc("tb1_入力フラグ") = 1, rc("tb1_H08002"), If(W_訪問入浴看護士等 = 1, W_H07102 * 2 / 10, 0)), 0, 2)
                    w2strSQL &= ",H08003 =  " & cm.Round(If(rc("tb1_入力フラグ") = 1, rc("tb1_H08003"), If(W_訪問リハ理学療法士 = 1, W_H07103 * 2 / 10, 0)), 0, 2)
                    w2strSQL &= ",H08004 =  " & cm.Round(If(rc("tb1_入力フラグ") = 1, rc("tb1_H08004"), If(W_訪問リハ作業療法士 = 1, W_H07104 * 2 / 10, 0)), 0, 2)

                    ' The H088x, H089x and H090x groups repeat the three ratio sets above on the
                    ' H0810x counts, paired with the same four level codes.
                    w2strSQL &= ",H08801 =  " & cm.Round(If(rc("tb1_入力フラグ") = 1, rc("tb1_H08801"), If(W_訪問介護保健師 = 1, W_H08101 * 7 / 10, If(W_訪問介護保健師 = 2, W_H08101 * 6 / 10, W_H08101 * 5 / 10))), 0, 2)
                    w2strSQL &= ",H08802 =  " & cm.Round(If(rc("tb1_入力フラグ") = 1, rc("tb1_H08802"), If(W_訪問入浴看護士等 = 1, W_H08102 * 7 / 10, If(W_訪問入浴看護士等 = 2, W_H08102 * 6 / 10, W_H08102 * 5 / 10))), 0, 2)
                    w2strSQL &= ",H08803 =  " & cm.Round(If(rc("tb1_入力フラグ") = 1, rc("tb1_H08803"), If(W_訪問リハ理学療法士 = 1, W_H08103 * 7 / 10, If(W_訪問リハ理学療法士 = 2, W_H08103 * 6 / 10, W_H08103 * 5 / 10))), 0, 2)
                    w2strSQL &= ",H08804 =  " & cm.Round(If(rc("tb1_入力フラグ") = 1, rc("tb1_H08804"), If(W_訪問リハ作業療法士 = 1, W_H08104 * 7 / 10, If(W_訪問リハ作業療法士 = 2, W_H08104 * 6 / 10, W_H08104 * 5 / 10))), 0, 2)

                    w2strSQL &= ",H08901 =  " & cm.Round(If(rc("tb1_入力フラグ") = 1, rc("tb1_H08901"), If(W_訪問介護保健師 = 1, W_H08101 * 5 / 10, If(W_訪問介護保健師 = 2, W_H08101 * 4 / 10, W_H08101 * 3 / 10))), 0, 2)
                    w2strSQL &= ",H08902 =  " & cm.Round(If(rc("tb1_入力フラグ") = 1, rc("tb1_H08902"), If(W_訪問入浴看護士等 = 1, W_H08102 * 5 / 10, If(W_訪問入浴看護士等 = 2, W_H08102 * 4 / 10, W_H08102 * 3 / 10))), 0, 2)
                    w2strSQL &= ",H08903 =  " & cm.Round(If(rc("tb1_入力フラグ") = 1, rc("tb1_H08903"), If(W_訪問リハ理学療法士 = 1, W_H08103 * 5 / 10, If(W_訪問リハ理学療法士 = 2, W_H08103 * 4 / 10, W_H08103 * 3 / 10))), 0, 2)
                    w2strSQL &= ",H08904 =  " & cm.Round(If(rc("tb1_入力フラグ") = 1, rc("tb1_H08904"), If(W_訪問リハ作業療法士 = 1, W_H08104 * 5 / 10, If(W_訪問リハ作業療法士 = 2, W_H08104 * 4 / 10, W_H08104 * 3 / 10))), 0, 2)

                    w2strSQL &= ",H09001 =  " & cm.Round(If(rc("tb1_入力フラグ") = 1, rc("tb1_H09001"), If(W_訪問介護保健師 = 1, W_H08101 * 2 / 10, 0)), 0, 2)
                    w2strSQL &= ",H09002 =  " & cm.Round(If(rc("tb1_入力フラグ") = 1, rc("tb1_H09002"), If(W_訪問入浴看護士等 = 1, W_H08102 * 2 / 10, 0)), 0, 2)
                    w2strSQL &= ",H09003 =  " & cm.Round(If(rc("tb1_入力フラグ") = 1, rc("tb1_H09003"), If(W_訪問リハ理学療法士 = 1, W_H08103 * 2 / 10, 0)), 0, 2)
                    w2strSQL &= ",H09004 =  " & cm.Round(If(rc("tb1_入力フラグ") = 1, rc("tb1_H09004"), If(W_訪問リハ作業療法士 = 1, W_H08104 * 2 / 10, 0)), 0, 2)

                    ' 省令8条 is taken from 算定省令 column 基盤, matched on NENDO, TCD and HCD using the
                    ' row's year, prefecture and insurer.
                    w2strSQL &= ",省令8条 =  '" & Refer("算定省令", "基盤", "NENDO = '" & W_年度 & "' And TCD = " & W_都道府県番号 & " And HCD = " & W_保険者番号, "") & "'"

                    ' PKSEQ from the read row restricts the UPDATE to that single row.
                    w2strSQL += " where PKSEQ = " & rc("tb1_PKSEQ") & ";"
                    db.ExecuteSql(w2strSQL)

                End While

            End If

            Return True

        Catch ex As Exception
            ' The message is prefixed with the function name, and the caught exception is kept as
            ' the inner exception.
            Throw New Exception("基023F3更 " & ex.Message, ex)
        Finally
            ' The reader is disposed on both the success and the failure paths; it stays Nothing
            ' if the query call itself threw.
            If rc IsNot Nothing Then rc.Dispose()
        End Try

    End Function

End Class
