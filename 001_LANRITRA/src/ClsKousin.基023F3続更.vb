' Recalculates rows of 様式23HF03N for year gﾈﾝﾄﾞ and prefecture gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, one row at a time.
' It selects the target rows, then handles each row in turn. For each row it reads the selectors
' H04101–H04104 from 様式23HF01N and the texts H01001–H01004 from 様式23HF02N. It derives columns
' H078–H080 from H071 and H088–H090 from H081, then writes one UPDATE keyed by PKSEQ. Rows with
' 入力フラグ = 1 keep their stored derived values, though those values still pass through cm.Round.
Option Explicit On

Imports System.Data.Odbc

Imports CHKIB.ClsCommon
Imports CHKIB.ConstCommon
Partial Public Class ClsKousin


#Region "Data Modification"

    '***************************************************
    '
    '   様式23HF03N update
    '
    '***************************************************
    Public Function 基023F3続更(gikbn1 As Integer) As Boolean

        Dim dr As OdbcDataReader = Nothing
        ' Stays False until the loop finishes. Because the Catch rethrows, a caller gets either
        ' True or an exception, never False.
        Dim wrtn As Boolean = False

        Dim sql As String

        '***** get SELECT sql

        sql = "select "
        sql = sql & " tb1.PKSEQ as tb1_PKSEQ"
        sql = sql & ",tb1.年度 as tb1_年度"
        sql = sql & ",tb1.都道府県番号 as tb1_都道府県番号"
        sql = sql & ",tb1.保険者番号 as tb1_保険者番号"
        sql = sql & ",tb1.H01001 as tb1_H01001"
        sql = sql & ",tb1.H01002 as tb1_H01002"
        sql = sql & ",tb1.H01003 as tb1_H01003"
        sql = sql & ",tb1.H01004 as tb1_H01004"
        sql = sql & ",tb1.H07101 as tb1_H07101"
        sql = sql & ",tb1.H07102 as tb1_H07102"
        sql = sql & ",tb1.H07103 as tb1_H07103"
        sql = sql & ",tb1.H07104 as tb1_H07104"
        sql = sql & ",tb1.H07801 as tb1_H07801"
        sql = sql & ",tb1.H07802 as tb1_H07802"
        sql = sql & ",tb1.H07803 as tb1_H07803"
        sql = sql & ",tb1.H07804 as tb1_H07804"
        ' 入力フラグ and the stored H078–H090 columns are read back so that a flagged row can be
        ' rewritten with its own values.
        sql = sql & ",tb1.入力フラグ as tb1_入力フラグ"
        sql = sql & ",tb1.H07901 as tb1_H07901"
        sql = sql & ",tb1.H07902 as tb1_H07902"
        sql = sql & ",tb1.H07903 as tb1_H07903"
        sql = sql & ",tb1.H07904 as tb1_H07904"
        sql = sql & ",tb1.H08001 as tb1_H08001"
        sql = sql & ",tb1.H08002 as tb1_H08002"
        sql = sql & ",tb1.H08003 as tb1_H08003"
        sql = sql & ",tb1.H08004 as tb1_H08004"
        sql = sql & ",tb1.H08101 as tb1_H08101"
        sql = sql & ",tb1.H08102 as tb1_H08102"
        sql = sql & ",tb1.H08103 as tb1_H08103"
        sql = sql & ",tb1.H08104 as tb1_H08104"
        sql = sql & ",tb1.H08801 as tb1_H08801"
        sql = sql & ",tb1.H08802 as tb1_H08802"
        sql = sql & ",tb1.H08803 as tb1_H08803"
        sql = sql & ",tb1.H08804 as tb1_H08804"
        sql = sql & ",tb1.H08901 as tb1_H08901"
        sql = sql & ",tb1.H08902 as tb1_H08902"
        sql = sql & ",tb1.H08903 as tb1_H08903"
        sql = sql & ",tb1.H08904 as tb1_H08904"
        sql = sql & ",tb1.H09001 as tb1_H09001"
        sql = sql & ",tb1.H09002 as tb1_H09002"
        sql = sql & ",tb1.H09003 as tb1_H09003"
        sql = sql & ",tb1.H09004 as tb1_H09004"
        sql = sql & ",tb1.省令8条 as tb1_省令8条"
        sql = sql & " from " & "様式23HF03N" & " as tb1"

        '***** append where cond.

        sql = sql & "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "' " _
                & " and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() _
                & "  and  (( " & gikbn1.ToString() & " = 0 " _
                & " and  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString() & ") " _
                & " or  ( " & gikbn1.ToString() & "= 1 " _
                & " and   (select SEL from 保険者マスタ" _
                & " where  TCD = tb1.都道府県番号  and  HCD = tb1.保険者番号)  = 1)) "

        '***** get record

        Try

            ' The WHERE clause chooses rows by gikbn1. A value of 0 limits the rows to insurer
            ' gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ. A value of 1 takes each insurer whose 保険者マスタ row, matched on TCD/HCD,
            ' has SEL = 1. Any other value matches nothing, because both OR branches compare the
            ' literal gikbn1 with a different constant.
            dr = db.ExecuteSql2(sql)

            '***** exist target ?

            If dr.HasRows() Then

                ' Each UPDATE is issued while this reader is still open. Each one touches only the
                ' row just read.
                While (dr.Read())

                    Dim w_年度 As Date = dr("tb1_年度")
                    Dim w_都道府県番号 As Decimal = dr("tb1_都道府県番号")
                    Dim w_保険者番号 As Decimal = dr("tb1_保険者番号")
                    ' The four selectors come from the 様式23HF01N row with the same year,
                    ' prefecture and insurer. Suffixes 01–04 pair each selector with the matching
                    ' H071/H081 column.
                    Dim w_H04101 As Decimal = Refer2("様式23HF01N", "H04101", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_H04102 As Decimal = Refer2("様式23HF01N", "H04102", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_H04103 As Decimal = Refer2("様式23HF01N", "H04103", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_H04104 As Decimal = Refer2("様式23HF01N", "H04104", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    ' H071xx and H081xx are the bases for every computed ratio below.
                    Dim w_H07101 As Decimal = dr("tb1_H07101")
                    Dim w_H07102 As Decimal = dr("tb1_H07102")
                    Dim w_H07103 As Decimal = dr("tb1_H07103")
                    Dim w_H07104 As Decimal = dr("tb1_H07104")
                    Dim w_H08101 As Decimal = dr("tb1_H08101")
                    Dim w_H08102 As Decimal = dr("tb1_H08102")
                    Dim w_H08103 As Decimal = dr("tb1_H08103")
                    Dim w_H08104 As Decimal = dr("tb1_H08104")

                    '***** get UPDATE sql

                    sql = "UPDATE " & "様式23HF03N" & " SET "
                    ' H01001–H01004 are copied from 様式23HF02N under the same key. Quotes are
                    ' doubled so that a value containing ' cannot end the SQL literal early.
                    sql = sql & " H01001 =  '" & Replace(Refer("様式23HF02N", "H01001", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, ""), "'", "''") & "'"
                    sql = sql & ",H01002 =  '" & Replace(Refer("様式23HF02N", "H01002", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, ""), "'", "''") & "'"
                    sql = sql & ",H01003 =  '" & Replace(Refer("様式23HF02N", "H01003", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, ""), "'", "''") & "'"
                    sql = sql & ",H01004 =  '" & Replace(Refer("様式23HF02N", "H01004", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, ""), "'", "''") & "'"
                    ' If the selector is 1, H078 gets 7/10 of H071; if 2, 6/10; any other value,
                    ' including 0, gets 5/10. For example, H07101 = 1000 gives 700, 600 or 500.
                    sql = sql & ",H07801 =  " & cm.Round(If(dr("tb1_入力フラグ") = 1, dr("tb1_H07801"), If(w_H04101 = 1, w_H07101 * 7 / 10, If(w_H04101 = 2, w_H07101 * 6 / 10, w_H07101 * 5 / 10))), 0, 2)
                    sql = sql & ",H07802 =  " & cm.Round(If(dr("tb1_入力フラグ") = 1, dr("tb1_H07802"), If(w_H04102 = 1, w_H07102 * 7 / 10, If(w_H04102 = 2, w_H07102 * 6 / 10, w_H07102 * 5 / 10))), 0, 2)
                    sql = sql & ",H07803 =  " & cm.Round(If(dr("tb1_入力フラグ") = 1, dr("tb1_H07803"), If(w_H04103 = 1, w_H07103 * 7 / 10, If(w_H04103 = 2, w_H07103 * 6 / 10, w_H07103 * 5 / 10))), 0, 2)
                    sql = sql & ",H07804 =  " & cm.Round(If(dr("tb1_入力フラグ") = 1, dr("tb1_H07804"), If(w_H04104 = 1, w_H07104 * 7 / 10, If(w_H04104 = 2, w_H07104 * 6 / 10, w_H07104 * 5 / 10))), 0, 2)
                    ' H079 uses the same selector with 5/10, 4/10 and 3/10. With H07101 = 1000
                    ' that gives 500, 400 or 300.
                    sql = sql & ",H07901 =  " & cm.Round(If(dr("tb1_入力フラグ") = 1, dr("tb1_H07901"), If(w_H04101 = 1, w_H07101 * 5 / 10, If(w_H04101 = 2, w_H07101 * 4 / 10, w_H07101 * 3 / 10))), 0, 2)
                    sql = sql & ",H07902 =  " & cm.Round(If(dr("tb1_入力フラグ") = 1, dr("tb1_H07902"), If(w_H04102 = 1, w_H07102 * 5 / 10, If(w_H04102 = 2, w_H07102 * 4 / 10, w_H07102 * 3 / 10))), 0, 2)
                    sql = sql & ",H07903 =  " & cm.Round(If(dr("tb1_入力フラグ") = 1, dr("tb1_H07903"), If(w_H04103 = 1, w_H07103 * 5 / 10, If(w_H04103 = 2, w_H07103 * 4 / 10, w_H07103 * 3 / 10))), 0, 2)
                    sql = sql & ",H07904 =  " & cm.Round(If(dr("tb1_入力フラグ") = 1, dr("tb1_H07904"), If(w_H04104 = 1, w_H07104 * 5 / 10, If(w_H04104 = 2, w_H07104 * 4 / 10, w_H07104 * 3 / 10))), 0, 2)
                    ' H080 is 2/10 of H071 only when the selector is 1, and 0 otherwise. With
                    ' selector 1 the three parts of 1000 are 700, 500 and 200.
                    sql = sql & ",H08001 =  " & cm.Round(If(dr("tb1_入力フラグ") = 1, dr("tb1_H08001"), If(w_H04101 = 1, w_H07101 * 2 / 10, 0)), 0, 2)
                    sql = sql & ",H08002 =  " & cm.Round(If(dr("tb1_入力フラグ") = 1, dr("tb1_H08002"), If(w_H04102 = 1, w_H07102 * 2 / 10, 0)), 0, 2)
                    sql = sql & ",H08003 =  " & cm.Round(If(dr("tb1_入力フラグ") = 1, dr("tb1_H08003"), If(w_H04103 = 1, w_H07103 * 2 / 10, 0)), 0, 2)
                    sql = sql & ",H08004 =  " & cm.Round(If(dr("tb1_入力フラグ") = 1, dr("tb1_H08004"), If(w_H04104 = 1, w_H07104 * 2 / 10, 0)), 0, 2)
                    ' H088–H090 repeat the H078–H080 rules exactly, with H081 as the base in place
                    ' of H071.
                    sql = sql & ",H08801 =  " & cm.Round(If(dr("tb1_入力フラグ") = 1, dr("tb1_H08801"), If(w_H04101 = 1, w_H08101 * 7 / 10, If(w_H04101 = 2, w_H08101 * 6 / 10, w_H08101 * 5 / 10))), 0, 2)
                    sql = sql & ",H08802 =  " & cm.Round(If(dr("tb1_入力フラグ") = 1, dr("tb1_H08802"), If(w_H04102 = 1, w_H08102 * 7 / 10, If(w_H04102 = 2, w_H08102 * 6 / 10, w_H08102 * 5 / 10))), 0, 2)
                    sql = sql & ",H08803 =  " & cm.Round(If(dr("tb1_入力フラグ") = 1, dr("tb1_H08803"), If(w_H04103 = 1, w_H08103 * 7 / 10, If(w_H04103 = 2, w_H08103 * 6 / 10, w_H08103 * 5 / 10))), 0, 2)
                    sql = sql & ",H08804 =  " & cm.Round(If(dr("tb1_入力フラグ") = 1, dr("tb1_H08804"), If(w_H04104 = 1, w_H08104 * 7 / 10, If(w_H04104 = 2, w_H08104 * 6 / 10, w_H08104 * 5 / 10))), 0, 2)
                    sql = sql & ",H08901 =  " & cm.Round(If(dr("tb1_入力フラグ") = 1, dr("tb1_H08901"), If(w_H04101 = 1, w_H08101 * 5 / 10, If(w_H04101 = 2, w_H08101 * 4 / 10, w_H08101 * 3 / 10))), 0, 2)
                    sql = sql & ",H08902 =  " & cm.Round(If(dr("tb1_入力フラグ") = 1, dr("tb1_H08902"), If(w_H04102 = 1, w_H08102 * 5 / 10, If(w_H04102 = 2, w_H08102 * 4 / 10, w_H08102 * 3 / 10))), 0, 2)
                    sql = sql & ",H08903 =  " & cm.Round(If(dr("tb1_入力フラグ") = 1, dr("tb1_H08903"), If(w_H04103 = 1, w_H08103 * 5 / 10, If(w_H04103 = 2, w_H08103 * 4 / 10, w_H08103 * 3 / 10))), 0, 2)
                    sql = sql & ",H08904 =  " & cm.Round(If(dr("tb1_入力フラグ") = 1, dr("tb1_H08904"), If(w_H04104 = 1, w_H08104 * 5 / 10, If(w_H04104 = 2, w_H08104 * 4 / 10, w_H08104 * 3 / 10))), 0, 2)
                    ' As with H080, every selector other than 1 yields 0 unless the row is
                    ' flagged.
                    sql = sql & ",H09001 =  " & cm.Round(If(dr("tb1_入力フラグ") = 1, dr("tb1_H09001"), If(w_H04101 = 1, w_H08101 * 2 / 10, 0)), 0, 2)
                    sql = sql & ",H09002 =  " & cm.Round(If(dr("tb1_入力フラグ") = 1, dr("tb1_H09002"), If(w_H04102 = 1, w_H08102 * 2 / 10, 0)), 0, 2)
                    sql = sql & ",H09003 =  " & cm.Round(If(dr("tb1_入力フラグ") = 1, dr("tb1_H09003"), If(w_H04103 = 1, w_H08103 * 2 / 10, 0)), 0, 2)
                    sql = sql & ",H09004 =  " & cm.Round(If(dr("tb1_入力フラグ") = 1, dr("tb1_H09004"), If(w_H04104 = 1, w_H08104 * 2 / 10, 0)), 0, 2)
                    ' 省令8条 comes from column 基盤 of 算定省令, keyed by NENDO/TCD/HCD rather than the
                    ' column names used for the form tables.
                    sql = sql & ",省令8条 =  '" & Replace(Refer("算定省令", "基盤", "NENDO = '" & w_年度 & "' And TCD = " & w_都道府県番号 & " And HCD = " & w_保険者番号, ""), "'", "''") & "'"
                    ' PKSEQ limits the UPDATE to the row currently under the reader.
                    sql += " where PKSEQ = " & dr("tb1_PKSEQ") & ";"

                    '***** update
                    db.ExecuteSql(sql)

                End While

            End If

            ' This is reached both when no row matched and after every matched row was updated.
            wrtn = True

        Catch ex As Exception

            ' Prefixing the method name identifies the failing step, and the original exception
            ' stays as InnerException. Updates already run before the failure are not undone here.
            Throw New Exception("基023F3続更 " & ex.Message, ex)

        Finally

            ' The reader is released on both the success path and the error path.
            If dr IsNot Nothing Then dr.Dispose()

        End Try

        Return wrtn

    End Function

#End Region

End Class
