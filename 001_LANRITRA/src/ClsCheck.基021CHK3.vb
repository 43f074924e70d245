' Runs two checks that each select one year's rows for one prefecture from a form table and add
' one result row per record to the shared array CHERRW, advancing the shared counter OUTCNT.
' 基021CHK3 compares six field pairs of 様式2H with >=. 基021F1CHK1 joins 様式21HF1 to 様式21HF12 and
' tests values against the set 1–3 or the range 0–100. Both build their filter from gﾈﾝﾄﾞ,
' gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ and g選択, so those values must be set before either is called. In a
' result row, each check uses four columns 84 apart: code, value, comparison or expected range,
' and the ○/× verdict.
Option Strict Off
Option Explicit On

Imports System.Data.Odbc

Partial Public Class ClsCheck
    ''' <summary>
    ''' Returns True once every matching row has been appended. Any failure is rethrown instead, so
    ''' the function never returns False to the caller.
    ''' </summary>
    Public Function 基021CHK3(ByVal g選択 As Integer) As Boolean
        Dim Ret As Boolean
        Dim RSCHK As OdbcDataReader = Nothing

        Dim SQL As String = ""
        SQL = "SELECT "
        SQL &= " tb1.年度 As tb1_年度"
        SQL &= ", tb1.都道府県番号 As tb1_都道府県番号"
        SQL &= ", tb1.保険者番号 As tb1_保険者番号"
        SQL &= ", tb1.H025B As tb1_H025B"
        SQL &= ", tb1.H013B As tb1_H013B"
        SQL &= ", tb1.H023B As tb1_H023B"
        SQL &= ", tb1.H014B As tb1_H014B"
        SQL &= ", tb1.H024B As tb1_H024B"
        SQL &= ", tb1.H015B As tb1_H015B"
        SQL &= ", tb1.H092B As tb1_H092B"
        SQL &= ", tb1.A112B As tb1_A112B"
        SQL &= ", tb1.H095B As tb1_H095B"
        SQL &= ", tb1.A115B As tb1_A115B"
        SQL &= ", tb1.H098B As tb1_H098B"
        SQL &= ", tb1.A118B As tb1_A118B"
        SQL &= " FROM 様式2H As tb1 "
        ' g選択 is written into the SQL as a literal. With 0 the clause becomes "(0=0 AND
        ' tb1.保険者番号=N) OR (0=1 AND …)", which keeps only the insurer gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ. With 1 it keeps
        ' every insurer whose 保険者マスタ row has SEL=1. Any other value matches no rows. 年度 is quoted
        ' as text, while 都道府県番号 and 保険者番号 are compared as bare numbers.
        SQL &= " where tb1.年度='" & gﾈﾝﾄﾞ & "' AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() & " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString() & ") OR (" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "

        Ret = False
        Try
            RSCHK = dbj.ExecuteSql2(SQL)

            If RSCHK.HasRows = True Then
                Do While RSCHK.Read()
                    Dim tb1_年度 As Date = RSCHK("tb1_年度")
'2) K021102
                    OUTCNT = OUTCNT + 1
                    ' ReDim Preserve can resize only the last dimension, so the 401 columns stay
                    ' fixed and rows grow along the second index. OUTCNT is raised first so the
                    ' new row exists before it is written.
                    ReDim Preserve CHERRW(400, OUTCNT)

                    CHERRW(dc.年度, OUTCNT) = RSCHK("tb1_年度")
                    CHERRW(dc.都道府県番号, OUTCNT) = RSCHK("tb1_都道府県番号")
                    CHERRW(dc.保険者番号, OUTCNT) = RSCHK("tb1_保険者番号")
                    ' The pattern number 25 and the form name tag every row this method produces.
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = 25
                    CHERRW(dc.様式名, OUTCNT) = "様式第２－１号"
                    ' Column 6 holds the check code, 90 (6+84) the left value, 174 (6+168) the
                    ' right value and 258 (6+252) the verdict. Every later group keeps the same 84
                    ' spacing.
                    CHERRW(6, OUTCNT) = "K021102"
                    ' Val turns the field into a number, and "#,0" adds thousands separators with
                    ' no decimals, so 1234567 becomes "1,234,567".
                    CHERRW(90, OUTCNT) = Val(RSCHK("tb1_H013B")).ToString("#,0")
                    CHERRW(174, OUTCNT) = Val(RSCHK("tb1_H023B")).ToString("#,0")
                    ' The comparison runs on the raw reader values, not on the formatted strings.
                    ' For example, 500 against 480 gives "○", and 480 against 500 gives "×".
                    CHERRW(258, OUTCNT) = IIf(RSCHK("tb1_H013B") >= RSCHK("tb1_H023B"), "○", "×")
                    CHERRW(8, OUTCNT) = "K021104"
                    CHERRW(92, OUTCNT) = Val(RSCHK("tb1_H014B")).ToString("#,0")
                    CHERRW(176, OUTCNT) = Val(RSCHK("tb1_H024B")).ToString("#,0")
                    CHERRW(260, OUTCNT) = IIf(RSCHK("tb1_H014B") >= RSCHK("tb1_H024B"), "○", "×")
                    CHERRW(10, OUTCNT) = "K021106"
                    ' This pair compares H015B with H025B, even though H025B is listed first in
                    ' the SELECT.
                    CHERRW(94, OUTCNT) = Val(RSCHK("tb1_H015B")).ToString("#,0")
                    CHERRW(178, OUTCNT) = Val(RSCHK("tb1_H025B")).ToString("#,0")
                    CHERRW(262, OUTCNT) = IIf(RSCHK("tb1_H015B") >= RSCHK("tb1_H025B"), "○", "×")
                    CHERRW(18, OUTCNT) = "K021114"
                    CHERRW(102, OUTCNT) = Val(RSCHK("tb1_H092B")).ToString("#,0")
                    CHERRW(186, OUTCNT) = Val(RSCHK("tb1_A112B")).ToString("#,0")
                    CHERRW(270, OUTCNT) = IIf(RSCHK("tb1_H092B") >= RSCHK("tb1_A112B"), "○", "×")
                    CHERRW(20, OUTCNT) = "K021116"
                    CHERRW(104, OUTCNT) = Val(RSCHK("tb1_H095B")).ToString("#,0")
                    CHERRW(188, OUTCNT) = Val(RSCHK("tb1_A115B")).ToString("#,0")
                    CHERRW(272, OUTCNT) = IIf(RSCHK("tb1_H095B") >= RSCHK("tb1_A115B"), "○", "×")
                    CHERRW(22, OUTCNT) = "K021118"
                    CHERRW(106, OUTCNT) = Val(RSCHK("tb1_H098B")).ToString("#,0")
                    CHERRW(190, OUTCNT) = Val(RSCHK("tb1_A118B")).ToString("#,0")
                    CHERRW(274, OUTCNT) = IIf(RSCHK("tb1_H098B") >= RSCHK("tb1_A118B"), "○", "×")
                Loop
            End If


            ' Setting the reader to Nothing after disposing it stops the Finally block from
            ' disposing it a second time. On an exception, Finally still closes it.
            RSCHK.Dispose()
            RSCHK = Nothing

            Ret = True
        Catch ex As Exception
            ' The method name is prefixed so the caller can tell which check failed, and the
            ' original exception is kept as the inner exception.
            Throw New Exception("基021CHK3 " & ex.Message, ex)
        Finally
            If RSCHK IsNot Nothing Then
                RSCHK.Dispose()
            End If
        End Try

        Return Ret
    End Function

    ''' <summary>
    ''' Like 基021CHK3, it returns True after appending all rows and rethrows on failure. It uses
    ''' pattern number 1 and leaves a code column empty when its key field is blank.
    ''' </summary>
    Public Function 基021F1CHK1(ByVal g選択 As Integer) As Boolean
        Dim Ret As Boolean
        Dim RSCHK As OdbcDataReader = Nothing

        Dim SQL As String = ""
        SQL = "SELECT "
        SQL &= " tb1.年度 As tb1_年度"
        SQL &= ", tb1.都道府県番号 As tb1_都道府県番号"
        SQL &= ", tb1.保険者番号 As tb1_保険者番号"
        SQL &= ", tb1.H01001 As tb1_H01001"
        SQL &= ", tb1.H04101 As tb1_H04101"
        SQL &= ", tb1.H01002 As tb1_H01002"
        SQL &= ", tb1.H04102 As tb1_H04102"
        SQL &= ", tb1.H01003 As tb1_H01003"
        SQL &= ", tb1.H04103 As tb1_H04103"
        SQL &= ", tb1.H01004 As tb1_H01004"
        SQL &= ", tb1.H04104 As tb1_H04104"
        SQL &= ", tb1.H02201 As tb1_H02201"
        SQL &= ", tb1.H02202 As tb1_H02202"
        SQL &= ", tb1.H02203 As tb1_H02203"
        SQL &= ", tb1.H02204 As tb1_H02204"
        SQL &= ", tb1.H022I As tb1_H022I"
        SQL &= ", tb1.H01101 As tb1_H01101"
        SQL &= ", tb1.H01102 As tb1_H01102"
        SQL &= ", tb1.H01103 As tb1_H01103"
        SQL &= ", tb1.H01104 As tb1_H01104"
        SQL &= ", tb1.H01201 As tb1_H01201"
        SQL &= ", tb1.H01202 As tb1_H01202"
        SQL &= ", tb1.H01203 As tb1_H01203"
        SQL &= ", tb1.H01204 As tb1_H01204"
        SQL &= ", tb1.H01301 As tb1_H01301"
        SQL &= ", tb1.H01302 As tb1_H01302"
        SQL &= ", tb1.H01303 As tb1_H01303"
        SQL &= ", tb1.H01304 As tb1_H01304"
        SQL &= ", tb2.H02301 As tb2_H02301"
        SQL &= ", tb2.H05301 As tb2_H05301"
        SQL &= ", tb2.H06301 As tb2_H06301"
        SQL &= ", tb2.H02302 As tb2_H02302"
        SQL &= ", tb2.H05302 As tb2_H05302"
        SQL &= ", tb2.H06302 As tb2_H06302"
        SQL &= ", tb2.H02303 As tb2_H02303"
        SQL &= ", tb2.H05303 As tb2_H05303"
        SQL &= ", tb2.H06303 As tb2_H06303"
        SQL &= ", tb2.H02304 As tb2_H02304"
        SQL &= ", tb2.H05304 As tb2_H05304"
        SQL &= ", tb2.H06304 As tb2_H06304"
        SQL &= " FROM 様式21HF1 As tb1 "
        ' Because of the INNER JOIN, an insurer with a row in only one of the two tables produces
        ' no result row.
        SQL &= " INNER JOIN 様式21HF12 As tb2 On tb1.年度 =  tb2.年度 AND tb1.都道府県番号 =  tb2.都道府県番号 AND tb1.保険者番号 =  tb2.保険者番号"
        SQL &= " where tb1.年度='" & gﾈﾝﾄﾞ & "' AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() & " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString() & ") OR (" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "

        Ret = False
        Try
            RSCHK = dbj.ExecuteSql2(SQL)

            If RSCHK.HasRows = True Then
                Do While RSCHK.Read()
                    Dim tb1_年度 As Date = RSCHK("tb1_年度")
                    OUTCNT = OUTCNT + 1
                    ReDim Preserve CHERRW(400, OUTCNT)

                    CHERRW(dc.年度, OUTCNT) = RSCHK("tb1_年度")
                    CHERRW(dc.都道府県番号, OUTCNT) = RSCHK("tb1_都道府県番号")
                    CHERRW(dc.保険者番号, OUTCNT) = RSCHK("tb1_保険者番号")
                    ' The row layout is the same as in 基021CHK3: code at n, value at n+84,
                    ' expected range at n+168 and verdict at n+252.
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = 1
                    CHERRW(dc.様式名, OUTCNT) = "様式2-1附表(その1)"
                    ' The code appears only when H01001 is non-empty. Otherwise the column is "",
                    ' but the value, range and verdict columns are still filled.
                    CHERRW(5, OUTCNT) = IIf(RSCHK("tb1_H01001") <> "", "K1F1001", "")
                    CHERRW(89, OUTCNT) = Val(RSCHK("tb1_H04101")).ToString("#,0")
                    CHERRW(173, OUTCNT) = "｢1｣･｢2｣･｢3｣"
                    ' A stored 2 gives "○", while 0 or 4 gives "×". Only the exact values 1, 2 and
                    ' 3 pass.
                    CHERRW(257, OUTCNT) = IIf(RSCHK("tb1_H04101") = 1 Or RSCHK("tb1_H04101") = 2 Or RSCHK("tb1_H04101") = 3, "○", "×")
                    CHERRW(6, OUTCNT) = IIf(RSCHK("tb1_H01002") <> "", "K1F1002", "")
                    CHERRW(90, OUTCNT) = Val(RSCHK("tb1_H04102")).ToString("#,0")
                    CHERRW(174, OUTCNT) = "｢1｣･｢2｣･｢3｣"
                    CHERRW(258, OUTCNT) = IIf(RSCHK("tb1_H04102") = 1 Or RSCHK("tb1_H04102") = 2 Or RSCHK("tb1_H04102") = 3, "○", "×")
                    CHERRW(7, OUTCNT) = IIf(RSCHK("tb1_H01003") <> "", "K1F1003", "")
                    CHERRW(91, OUTCNT) = Val(RSCHK("tb1_H04103")).ToString("#,0")
                    CHERRW(175, OUTCNT) = "｢1｣･｢2｣･｢3｣"
                    CHERRW(259, OUTCNT) = IIf(RSCHK("tb1_H04103") = 1 Or RSCHK("tb1_H04103") = 2 Or RSCHK("tb1_H04103") = 3, "○", "×")
                    CHERRW(8, OUTCNT) = IIf(RSCHK("tb1_H01004") <> "", "K1F1004", "")
                    CHERRW(92, OUTCNT) = Val(RSCHK("tb1_H04104")).ToString("#,0")
                    CHERRW(176, OUTCNT) = "｢1｣･｢2｣･｢3｣"
                    CHERRW(260, OUTCNT) = IIf(RSCHK("tb1_H04104") = 1 Or RSCHK("tb1_H04104") = 2 Or RSCHK("tb1_H04104") = 3, "○", "×")
                    ' K1F1008 depends on the same H01001 field as K1F1001, so both of that field's
                    ' checks show or hide together. The same holds for H01002–H01004 below.
                    CHERRW(12, OUTCNT) = IIf(RSCHK("tb1_H01001") <> "", "K1F1008", "")
                    CHERRW(96, OUTCNT) = Val(RSCHK("tb1_H02201")).ToString("#,0")
                    CHERRW(180, OUTCNT) = "０　～ １００"
                    ' Both ends are inclusive, so 0 and 100 pass and 101 fails. The check uses the
                    ' raw value, not the formatted text in column 96.
                    CHERRW(264, OUTCNT) = IIf(RSCHK("tb1_H02201") >= 0 And RSCHK("tb1_H02201") <= 100, "○", "×")
                    CHERRW(13, OUTCNT) = IIf(RSCHK("tb1_H01002") <> "", "K1F1009", "")
                    CHERRW(97, OUTCNT) = Val(RSCHK("tb1_H02202")).ToString("#,0")
                    CHERRW(181, OUTCNT) = "０　～ １００"
                    CHERRW(265, OUTCNT) = IIf(RSCHK("tb1_H02202") >= 0 And RSCHK("tb1_H02202") <= 100, "○", "×")
                    CHERRW(14, OUTCNT) = IIf(RSCHK("tb1_H01003") <> "", "K1F1010", "")
                    CHERRW(98, OUTCNT) = Val(RSCHK("tb1_H02203")).ToString("#,0")
                    CHERRW(182, OUTCNT) = "０　～ １００"
                    CHERRW(266, OUTCNT) = IIf(RSCHK("tb1_H02203") >= 0 And RSCHK("tb1_H02203") <= 100, "○", "×")
                    CHERRW(15, OUTCNT) = IIf(RSCHK("tb1_H01004") <> "", "K1F1011", "")
                    CHERRW(99, OUTCNT) = Val(RSCHK("tb1_H02204")).ToString("#,0")
                    CHERRW(183, OUTCNT) = "０　～ １００"
                    CHERRW(267, OUTCNT) = IIf(RSCHK("tb1_H02204") >= 0 And RSCHK("tb1_H02204") <= 100, "○", "×")
                    ' The total check K1F1015 is shown when any of the four H0100n fields is
                    ' non-empty, and is left blank only when all four are empty.
                    CHERRW(19, OUTCNT) = IIf(RSCHK("tb1_H01001") <> "" Or RSCHK("tb1_H01002") <> "" Or RSCHK("tb1_H01003") <> "" Or RSCHK("tb1_H01004") <> "", "K1F1015", "")
                    CHERRW(103, OUTCNT) = Val(RSCHK("tb1_H022I")).ToString("#,0")
                    CHERRW(187, OUTCNT) = "０　～ １００"
                    CHERRW(271, OUTCNT) = IIf(RSCHK("tb1_H022I") >= 0 And RSCHK("tb1_H022I") <= 100, "○", "×")
                Loop
            End If


            ' As in 基021CHK3, the reader is disposed and cleared here, so Finally handles it only
            ' when an exception stopped processing earlier.
            RSCHK.Dispose()
            RSCHK = Nothing

            Ret = True
        Catch ex As Exception
            ' Rethrows with this method's name as a prefix. The caller never receives a False
            ' result.
            Throw New Exception("基021F1CHK1 " & ex.Message, ex)
        Finally
            If RSCHK IsNot Nothing Then
                RSCHK.Dispose()
            End If
        End Try

        Return Ret
    End Function

End Class
