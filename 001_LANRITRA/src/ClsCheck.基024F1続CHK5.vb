' Checks whether component totals for each selected insurer stay within their corresponding limit
' fields, and records one result row per insurer for the form named in the pattern. 基024F1続CHK5
' joins three tables on year, prefecture number and insurer number, and reads either one insurer
' or every insurer flagged in 保険者マスタ. Each row is appended to the shared CHERRW array, with OUTCNT
' as the shared row counter. Each check fills four columns spaced 84 apart: a check code, the
' formatted sum, the formatted limit and a ○/× mark. With Option Strict Off, the additions and
' comparisons on the reader's Object values are late-bound.
Option Strict Off
Option Explicit On
Imports System.Data.Odbc
Imports Microsoft.VisualBasic.FileIO
Partial Public Class ClsCheck



#Region "基024F1続"
    ''' <summary>
    ''' g選択 picks the scope: 0 checks the single insurer in gﾎｹﾝｼｬﾊﾞﾝｼﾞｳ, and 1 checks every insurer
    ''' whose master row has SEL=1. A True result only means the query and the loop finished. A
    ''' failure surfaces as an exception rather than False.
    ''' </summary>
    Public Function 基024F1続CHK5(ByVal g選択 As Integer) As Boolean
        Dim dtCHK As OdbcDataReader = Nothing
        Dim strSQL As String = ""


        strSQL = "SELECT "
        strSQL &= " tb1.年度 As tb1_年度"
        strSQL &= ", tb1.都道府県番号 As tb1_都道府県番号"
        strSQL &= ", tb1.保険者番号 As tb1_保険者番号"

        ' Each tb1 pair holds one addend (H014xx/H015xx) and the limit it is compared against
        ' (H018xx/H019xx), for the same suffix.
        strSQL &= ", tb1.H01402 As tb1_H01402"
        strSQL &= ", tb1.H01802 As tb1_H01802"

        strSQL &= ", tb1.H01403 As tb1_H01403"
        strSQL &= ", tb1.H01803 As tb1_H01803"

        strSQL &= ", tb1.H01404 As tb1_H01404"
        strSQL &= ", tb1.H01804 As tb1_H01804"

        strSQL &= ", tb1.H01501 As tb1_H01501"
        strSQL &= ", tb1.H01901 As tb1_H01901"

        strSQL &= ", tb1.H01502 As tb1_H01502"
        strSQL &= ", tb1.H01902 As tb1_H01902"

        strSQL &= ", tb1.H01503 As tb1_H01503"
        strSQL &= ", tb1.H01903 As tb1_H01903"

        strSQL &= ", tb1.H01504 As tb1_H01504"
        strSQL &= ", tb1.H01904 As tb1_H01904"

        ' Each tb2 group of four supplies the second addend of the tb1 sum (H024xx/H025xx), two
        ' addends of a separate sum (H054xx/H055xx and H064xx/H065xx), and that sum's limit
        ' (H058xx/H059xx).
        strSQL &= ", tb2.H02402 As tb2_H02402"
        strSQL &= ", tb2.H05402 As tb2_H05402"
        strSQL &= ", tb2.H06402 As tb2_H06402"
        strSQL &= ", tb2.H05802 As tb2_H05802"

        strSQL &= ", tb2.H02403 As tb2_H02403"
        strSQL &= ", tb2.H05403 As tb2_H05403"
        strSQL &= ", tb2.H06403 As tb2_H06403"
        strSQL &= ", tb2.H05803 As tb2_H05803"

        strSQL &= ", tb2.H02404 As tb2_H02404"
        strSQL &= ", tb2.H05404 As tb2_H05404"
        strSQL &= ", tb2.H06404 As tb2_H06404"
        strSQL &= ", tb2.H05804 As tb2_H05804"

        strSQL &= ", tb2.H02501 As tb2_H02501"
        strSQL &= ", tb2.H05501 As tb2_H05501"
        strSQL &= ", tb2.H06501 As tb2_H06501"
        strSQL &= ", tb2.H05901 As tb2_H05901"

        strSQL &= ", tb2.H02502 As tb2_H02502"
        strSQL &= ", tb2.H05502 As tb2_H05502"
        strSQL &= ", tb2.H06502 As tb2_H06502"
        strSQL &= ", tb2.H05902 As tb2_H05902"

        strSQL &= ", tb2.H02503 As tb2_H02503"
        strSQL &= ", tb2.H05503 As tb2_H05503"
        strSQL &= ", tb2.H06503 As tb2_H06503"
        strSQL &= ", tb2.H05903 As tb2_H05903"

        strSQL &= ", tb2.H02504 As tb2_H02504"
        strSQL &= ", tb2.H05504 As tb2_H05504"
        strSQL &= ", tb2.H06504 As tb2_H06504"
        strSQL &= ", tb2.H05904 As tb2_H05904"

        ' tb3 supplies the third addend of each sum: H094xx/H095xx for the tb1-based totals and
        ' H114xx/H115xx for the tb2-based totals.
        strSQL &= ", tb3.H09402 As tb3_H09402"
        strSQL &= ", tb3.H11402 As tb3_H11402"

        strSQL &= ", tb3.H09403 As tb3_H09403"
        strSQL &= ", tb3.H11403 As tb3_H11403"

        strSQL &= ", tb3.H09404 As tb3_H09404"
        strSQL &= ", tb3.H11404 As tb3_H11404"

        strSQL &= ", tb3.H09501 As tb3_H09501"
        strSQL &= ", tb3.H11501 As tb3_H11501"

        strSQL &= ", tb3.H09502 As tb3_H09502"
        strSQL &= ", tb3.H11502 As tb3_H11502"

        strSQL &= ", tb3.H09503 As tb3_H09503"
        strSQL &= ", tb3.H11503 As tb3_H11503"

        strSQL &= ", tb3.H09504 As tb3_H09504"
        strSQL &= ", tb3.H11504 As tb3_H11504"

        strSQL &= " FROM 様式24HF01N As tb1 "
        ' These are inner joins, so an insurer produces a row only when all three tables hold a
        ' row for the same year, prefecture and insurer.
        strSQL &= " INNER JOIN 様式24HF012N As tb2 On tb1.年度 =  tb2.年度 AND tb1.都道府県番号 =  tb2.都道府県番号 AND tb1.保険者番号 =  tb2.保険者番号"
        strSQL &= " INNER JOIN 様式24HF013N As tb3 On tb1.年度 =  tb3.年度 AND tb1.都道府県番号 =  tb3.都道府県番号 AND tb1.保険者番号 =  tb3.保険者番号"
        ' g選択 is pasted in as a literal, so the SQL compares a constant with 0 or 1. For g選択=1 the
        ' text reads "(1=0 AND ...) OR (1=1 AND (select SEL ...)=1)", and only the master flag
        ' decides. Any value other than 0 or 1 matches no rows.
        strSQL &= " where tb1.年度='" & gﾈﾝﾄﾞ & "' AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & _
                " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") OR (" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "

        基024F1続CHK5 = False

        Try

            ' The reader comes from the shared dbj helper, and this method disposes of it.
            dtCHK = dbj.ExecuteSql2(strSQL)

            If dtCHK.HasRows Then
                While dtCHK.Read 'データセットのレコードをチェック

                    Dim Wﾈﾝﾄﾞ As Date = dtCHK.Item("tb1_年度")

                    ' OUTCNT is shared across check methods, so rows from this check are appended
                    ' after rows already written by earlier checks.
                    OUTCNT = OUTCNT + 1
                    ' ReDim Preserve can only grow the last dimension. The first dimension
                    ' therefore stays fixed at 0..400 columns, and the second dimension grows by
                    ' one row per record.
                    ReDim Preserve CHERRW(400, OUTCNT)

                    ' The key columns come from the tb1 values. The joins make them equal in tb2
                    ' and tb3, so they identify the insurer the whole row was checked for.
                    CHERRW(dc.年度, OUTCNT) = dtCHK.Item("tb1_年度").ToString
                    CHERRW(dc.都道府県番号, OUTCNT) = dtCHK.Item("tb1_都道府県番号").ToString
                    CHERRW(dc.保険者番号, OUTCNT) = dtCHK.Item("tb1_保険者番号").ToString
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = idCHKKBN.基024F1続
                    CHERRW(dc.様式名, OUTCNT) = "様式2-4附表(その1)続"

                    ' Each check uses column c for its code, c+84 for the sum, c+168 for the limit
                    ' and c+252 for the mark. For example, the code goes in 6, the sum in 90, the
                    ' limit in 174 and the mark in 258.
                    CHERRW(6, OUTCNT) = "K1F1202"
                    ' The three values are added first. Val then turns the sum into a Double, and
                    ' "#,0" prints it rounded with thousands separators, so 1234567 is shown as
                    ' "1,234,567".
                    CHERRW(90, OUTCNT) = Val(dtCHK.Item("tb1_H01402") + dtCHK.Item("tb2_H02402") + dtCHK.Item("tb3_H09402")).ToString("#,0")
                    CHERRW(174, OUTCNT) = Val(dtCHK.Item("tb1_H01802")).ToString("#,0")
                    ' The mark is ○ when the sum is less than or equal to the limit, and × when it
                    ' exceeds it. For example, 3+4+5=12 against a limit of 12 gives ○, and against
                    ' a limit of 11 gives ×. The comparison uses the raw reader values rather than
                    ' the formatted strings.
                    CHERRW(258, OUTCNT) = If(dtCHK.Item("tb1_H01402") + dtCHK.Item("tb2_H02402") + dtCHK.Item("tb3_H09402") <= dtCHK.Item("tb1_H01802"), "○", "×")

                    CHERRW(8, OUTCNT) = "K1F1204"
                    CHERRW(92, OUTCNT) = Val(dtCHK.Item("tb2_H05402") + dtCHK.Item("tb2_H06402") + dtCHK.Item("tb3_H11402")).ToString("#,0")
                    CHERRW(176, OUTCNT) = Val(dtCHK.Item("tb2_H05802")).ToString("#,0")
                    CHERRW(260, OUTCNT) = If(dtCHK.Item("tb2_H05402") + dtCHK.Item("tb2_H06402") + dtCHK.Item("tb3_H11402") <= dtCHK.Item("tb2_H05802"), "○", "×")

                    CHERRW(10, OUTCNT) = "K1F1206"
                    CHERRW(94, OUTCNT) = Val(dtCHK.Item("tb1_H01403") + dtCHK.Item("tb2_H02403") + dtCHK.Item("tb3_H09403")).ToString("#,0")
                    CHERRW(178, OUTCNT) = Val(dtCHK.Item("tb1_H01803")).ToString("#,0")
                    CHERRW(262, OUTCNT) = If(dtCHK.Item("tb1_H01403") + dtCHK.Item("tb2_H02403") + dtCHK.Item("tb3_H09403") <= dtCHK.Item("tb1_H01803"), "○", "×")

                    CHERRW(12, OUTCNT) = "K1F1208"
                    CHERRW(96, OUTCNT) = Val(dtCHK.Item("tb2_H05403") + dtCHK.Item("tb2_H06403") + dtCHK.Item("tb3_H11403")).ToString("#,0")
                    CHERRW(180, OUTCNT) = Val(dtCHK.Item("tb2_H05803")).ToString("#,0")
                    CHERRW(264, OUTCNT) = If(dtCHK.Item("tb2_H05403") + dtCHK.Item("tb2_H06403") + dtCHK.Item("tb3_H11403") <= dtCHK.Item("tb2_H05803"), "○", "×")

                    CHERRW(14, OUTCNT) = "K1F1210"
                    CHERRW(98, OUTCNT) = Val(dtCHK.Item("tb1_H01404") + dtCHK.Item("tb2_H02404") + dtCHK.Item("tb3_H09404")).ToString("#,0")
                    CHERRW(182, OUTCNT) = Val(dtCHK.Item("tb1_H01804")).ToString("#,0")
                    CHERRW(266, OUTCNT) = If(dtCHK.Item("tb1_H01404") + dtCHK.Item("tb2_H02404") + dtCHK.Item("tb3_H09404") <= dtCHK.Item("tb1_H01804"), "○", "×")

                    CHERRW(16, OUTCNT) = "K1F1212"
                    CHERRW(100, OUTCNT) = Val(dtCHK.Item("tb2_H05404") + dtCHK.Item("tb2_H06404") + dtCHK.Item("tb3_H11404")).ToString("#,0")
                    CHERRW(184, OUTCNT) = Val(dtCHK.Item("tb2_H05804")).ToString("#,0")
                    CHERRW(268, OUTCNT) = If(dtCHK.Item("tb2_H05404") + dtCHK.Item("tb2_H06404") + dtCHK.Item("tb3_H11404") <= dtCHK.Item("tb2_H05804"), "○", "×")

                    ' Codes 6–16 covered suffixes 402–404. Here the column sequence jumps to 30
                    ' for suffixes 501–504, and columns 18–28 and their offset columns are left
                    ' untouched by this check.
                    CHERRW(30, OUTCNT) = "K1F1226"
                    CHERRW(114, OUTCNT) = Val(dtCHK.Item("tb1_H01501") + dtCHK.Item("tb2_H02501") + dtCHK.Item("tb3_H09501")).ToString("#,0")
                    CHERRW(198, OUTCNT) = Val(dtCHK.Item("tb1_H01901")).ToString("#,0")
                    CHERRW(282, OUTCNT) = If(dtCHK.Item("tb1_H01501") + dtCHK.Item("tb2_H02501") + dtCHK.Item("tb3_H09501") <= dtCHK.Item("tb1_H01901"), "○", "×")

                    CHERRW(32, OUTCNT) = "K1F1228"
                    CHERRW(116, OUTCNT) = Val(dtCHK.Item("tb2_H05501") + dtCHK.Item("tb2_H06501") + dtCHK.Item("tb3_H11501")).ToString("#,0")
                    CHERRW(200, OUTCNT) = Val(dtCHK.Item("tb2_H05901")).ToString("#,0")
                    CHERRW(284, OUTCNT) = If(dtCHK.Item("tb2_H05501") + dtCHK.Item("tb2_H06501") + dtCHK.Item("tb3_H11501") <= dtCHK.Item("tb2_H05901"), "○", "×")

                    CHERRW(34, OUTCNT) = "K1F1230"
                    CHERRW(118, OUTCNT) = Val(dtCHK.Item("tb1_H01502") + dtCHK.Item("tb2_H02502") + dtCHK.Item("tb3_H09502")).ToString("#,0")
                    CHERRW(202, OUTCNT) = Val(dtCHK.Item("tb1_H01902")).ToString("#,0")
                    CHERRW(286, OUTCNT) = If(dtCHK.Item("tb1_H01502") + dtCHK.Item("tb2_H02502") + dtCHK.Item("tb3_H09502") <= dtCHK.Item("tb1_H01902"), "○", "×")

                    CHERRW(36, OUTCNT) = "K1F1232"
                    CHERRW(120, OUTCNT) = Val(dtCHK.Item("tb2_H05502") + dtCHK.Item("tb2_H06502") + dtCHK.Item("tb3_H11502")).ToString("#,0")
                    CHERRW(204, OUTCNT) = Val(dtCHK.Item("tb2_H05902")).ToString("#,0")
                    CHERRW(288, OUTCNT) = If(dtCHK.Item("tb2_H05502") + dtCHK.Item("tb2_H06502") + dtCHK.Item("tb3_H11502") <= dtCHK.Item("tb2_H05902"), "○", "×")

                    CHERRW(38, OUTCNT) = "K1F1234"
                    CHERRW(122, OUTCNT) = Val(dtCHK.Item("tb1_H01503") + dtCHK.Item("tb2_H02503") + dtCHK.Item("tb3_H09503")).ToString("#,0")
                    CHERRW(206, OUTCNT) = Val(dtCHK.Item("tb1_H01903")).ToString("#,0")
                    CHERRW(290, OUTCNT) = If(dtCHK.Item("tb1_H01503") + dtCHK.Item("tb2_H02503") + dtCHK.Item("tb3_H09503") <= dtCHK.Item("tb1_H01903"), "○", "×")

                    CHERRW(40, OUTCNT) = "K1F1236"
                    CHERRW(124, OUTCNT) = Val(dtCHK.Item("tb2_H05503") + dtCHK.Item("tb2_H06503") + dtCHK.Item("tb3_H11503")).ToString("#,0")
                    CHERRW(208, OUTCNT) = Val(dtCHK.Item("tb2_H05903")).ToString("#,0")
                    CHERRW(292, OUTCNT) = If(dtCHK.Item("tb2_H05503") + dtCHK.Item("tb2_H06503") + dtCHK.Item("tb3_H11503") <= dtCHK.Item("tb2_H05903"), "○", "×")

                    CHERRW(42, OUTCNT) = "K1F1238"
                    CHERRW(126, OUTCNT) = Val(dtCHK.Item("tb1_H01504") + dtCHK.Item("tb2_H02504") + dtCHK.Item("tb3_H09504")).ToString("#,0")
                    CHERRW(210, OUTCNT) = Val(dtCHK.Item("tb1_H01904")).ToString("#,0")
                    CHERRW(294, OUTCNT) = If(dtCHK.Item("tb1_H01504") + dtCHK.Item("tb2_H02504") + dtCHK.Item("tb3_H09504") <= dtCHK.Item("tb1_H01904"), "○", "×")

                    CHERRW(44, OUTCNT) = "K1F1240"
                    CHERRW(128, OUTCNT) = Val(dtCHK.Item("tb2_H05504") + dtCHK.Item("tb2_H06504") + dtCHK.Item("tb3_H11504")).ToString("#,0")
                    CHERRW(212, OUTCNT) = Val(dtCHK.Item("tb2_H05904")).ToString("#,0")
                    CHERRW(296, OUTCNT) = If(dtCHK.Item("tb2_H05504") + dtCHK.Item("tb2_H06504") + dtCHK.Item("tb3_H11504") <= dtCHK.Item("tb2_H05904"), "○", "×")

                End While
            End If

            ' Setting the reader to Nothing after disposing keeps the Finally block from disposing
            ' it a second time on the normal path.
            dtCHK.Dispose() : dtCHK = Nothing

        Catch ex As Exception
            ' The original exception is kept as the inner exception, and the method name is added
            ' to the front of the message so the failing check can be identified.
            Throw New Exception("基024F1続CHK5 " + ex.Message, ex)
        Finally
            ' This block covers a failure between the query and the end of the loop, when the
            ' reader is still open.
            If dtCHK IsNot Nothing Then
                dtCHK.Dispose() : dtCHK = Nothing
            End If
        End Try

        Return True

    End Function
#End Region

End Class
