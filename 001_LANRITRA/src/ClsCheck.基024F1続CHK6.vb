' Compares paired amounts from the joined tables 様式24HF01N and 様式24HF012N for one year and
' prefecture, and appends one result row per matched insurer to the shared CHERRW array. Each of
' the two functions builds its own SELECT, reads the rows through dbj.ExecuteSql2, and writes
' several things for every row: the key columns, a check code, both amounts formatted with
' thousands grouping, and a "○" or "×" verdict. Both grow CHERRW by bumping the shared counter
' OUTCNT, so rows already stored stay in place and each call adds its rows after them. g選択 selects
' either the current insurer (0) or every insurer flagged in 保険者マスタ (1).
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports System.Data.Odbc
Imports CHKIB.ClsCommon
Imports System.Math
Imports CHKIB.COSMOS
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.HttpContext

Partial Public Class ClsCheck
    ' ***************************************************************************
    '機能： 照査処理　様式2-4附表1続
    ' ***************************************************************************

    '   < 様式2-4附表1続  >

    Public Function 基024F1続CHK6(ByVal g選択 As Integer) As Boolean
        ' Returns True once every matching row has been appended to CHERRW. Any failure surfaces
        ' as a wrapped exception, so the caller never receives False. The checks cover the H013xx
        ' and H014xx groups, each with four indexed items (01 to 04).
        Dim DR As OdbcDataReader = Nothing
        Dim strSQL As String = ""

        Dim Wece As String

        strSQL = ""
        ' Columns are aliased with a tb1_ or tb2_ prefix so the reader lookups below can tell the
        ' two tables apart; every alias read in the loop must appear in this list, or that lookup
        ' fails at run time.
        strSQL = "SELECT "
        strSQL = strSQL & " tb1.年度 As tb1_年度"
        strSQL = strSQL & ", tb1.都道府県番号 As tb1_都道府県番号"
        strSQL = strSQL & ", tb1.保険者番号 As tb1_保険者番号"
        strSQL = strSQL & ", tb1.H01301 As tb1_H01301"
        strSQL = strSQL & ", tb1.H01302 As tb1_H01302"
        strSQL = strSQL & ", tb1.H01303 As tb1_H01303"
        strSQL = strSQL & ", tb1.H01304 As tb1_H01304"
        strSQL = strSQL & ", tb1.H01401 As tb1_H01401"
        strSQL = strSQL & ", tb1.H01402 As tb1_H01402"
        strSQL = strSQL & ", tb1.H01403 As tb1_H01403"
        strSQL = strSQL & ", tb1.H01404 As tb1_H01404"
        strSQL = strSQL & ", tb2.H05301 As tb2_H05301"
        strSQL = strSQL & ", tb2.H02301 As tb2_H02301"
        strSQL = strSQL & ", tb2.H06301 As tb2_H06301"
        strSQL = strSQL & ", tb2.H05302 As tb2_H05302"
        strSQL = strSQL & ", tb2.H02302 As tb2_H02302"
        strSQL = strSQL & ", tb2.H06302 As tb2_H06302"
        strSQL = strSQL & ", tb2.H05303 As tb2_H05303"
        strSQL = strSQL & ", tb2.H02303 As tb2_H02303"
        strSQL = strSQL & ", tb2.H06303 As tb2_H06303"
        strSQL = strSQL & ", tb2.H05304 As tb2_H05304"
        strSQL = strSQL & ", tb2.H02304 As tb2_H02304"
        strSQL = strSQL & ", tb2.H06304 As tb2_H06304"
        strSQL = strSQL & ", tb2.H05401 As tb2_H05401"
        strSQL = strSQL & ", tb2.H02401 As tb2_H02401"
        strSQL = strSQL & ", tb2.H06401 As tb2_H06401"
        strSQL = strSQL & ", tb2.H05402 As tb2_H05402"
        strSQL = strSQL & ", tb2.H02402 As tb2_H02402"
        strSQL = strSQL & ", tb2.H06402 As tb2_H06402"
        strSQL = strSQL & ", tb2.H05403 As tb2_H05403"
        strSQL = strSQL & ", tb2.H02403 As tb2_H02403"
        strSQL = strSQL & ", tb2.H06403 As tb2_H06403"
        strSQL = strSQL & ", tb2.H05404 As tb2_H05404"
        strSQL = strSQL & ", tb2.H02404 As tb2_H02404"
        strSQL = strSQL & ", tb2.H06404 As tb2_H06404"
        strSQL = strSQL & " FROM 様式24HF01N As tb1 "
        ' The inner join keeps only insurers that have rows in both tables for the same year,
        ' prefecture and insurer number; an insurer present in just one table produces no result
        ' row.
        strSQL = strSQL & " INNER JOIN 様式24HF012N As tb2 On tb1.年度 =  tb2.年度 AND tb1.都道府県番号 =  tb2.都道府県番号 AND tb1.保険者番号 =  tb2.保険者番号"
        ' The year is quoted as text, while the prefecture and insurer numbers are written
        ' unquoted, so those globals must hold plain numeric values for the statement to parse.
        strSQL = strSQL & " where tb1.年度='" & gﾈﾝﾄﾞ & "' AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " AND "
        ' g選択 is written into the SQL as a literal, so the database chooses the branch: with 0 the
        ' text becomes "(0=0 AND tb1.保険者番号=N)", which keeps only the current insurer, while the
        ' second branch reads "0=1" and drops out.
        strSQL = strSQL & "((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") OR "
        ' With g選択 = 1 the first branch is false, and only insurers whose 保険者マスタ row for the same
        ' prefecture has SEL = 1 pass. Any other value, such as 2, makes both branches false, and
        ' the query returns no rows.
        strSQL = strSQL & "(" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)" & ") "

        Wece = "C-K1F1254"
        基024F1続CHK6 = False

        Try
            DR = dbj.ExecuteSql2(strSQL)

            ' With no rows the loop is skipped and nothing is appended, but the method still
            ' returns True.
            If DR.HasRows Then

                Do Until DR.Read = False

                    Dim WK取込年度 As Date = DR("tb1_年度")

                    ' OUTCNT is shared with the other checks, so the new row index follows
                    ' whatever was appended before. ReDim Preserve can only grow the last
                    ' dimension, which is why the row index is the second subscript and the 401
                    ' column slots stay fixed.
                    OUTCNT += 1
                    ReDim Preserve CHERRW(400, OUTCNT)

                    ' The key columns, pattern number and form name identify which insurer and
                    ' form each result row belongs to.
                    CHERRW(dc.年度, OUTCNT) = DR("tb1_年度")
                    CHERRW(dc.都道府県番号, OUTCNT) = DR("tb1_都道府県番号")
                    CHERRW(dc.保険者番号, OUTCNT) = DR("tb1_保険者番号")

                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = idCHKKBN.基024F1続
                    CHERRW(dc.様式名, OUTCNT) = "様式2-4附表(その1)続"
                    ' Each check fills four slots spaced 84 apart: the code at column c, the left
                    ' amount at c+84, the right amount at c+168 and the verdict at c+252. For
                    ' K1F1254, c = 8 gives 92, 176 and 260.
                    CHERRW(8, OUTCNT) = "K1F1254"
                    ' Val turns the field into a Double, and "#,0" formats it with no decimals and
                    ' with thousands grouping, so 1234567 becomes "1,234,567".
                    CHERRW(92, OUTCNT) = Val(DR("tb1_H01301")).ToString("#,0")
                    CHERRW(176, OUTCNT) = Val(DR("tb2_H05301")).ToString("#,0")
                    ' The verdict compares the raw field values, not the formatted strings, and
                    ' gives "○" when the tb1 amount is at least the tb2 amount. For example, 500
                    ' against 480 gives "○", and 480 against 500 gives "×".
                    CHERRW(260, OUTCNT) = IIf(DR("tb1_H01301") >= DR("tb2_H05301"), "○", "×")
                    ' The odd-numbered codes check within tb2 instead, comparing the H02 item with
                    ' the H06 item of the same index.
                    CHERRW(9, OUTCNT) = "K1F1255"
                    CHERRW(93, OUTCNT) = Val(DR("tb2_H02301")).ToString("#,0")
                    CHERRW(177, OUTCNT) = Val(DR("tb2_H06301")).ToString("#,0")
                    CHERRW(261, OUTCNT) = IIf(DR("tb2_H02301") >= DR("tb2_H06301"), "○", "×")
                    CHERRW(12, OUTCNT) = "K1F1258"
                    CHERRW(96, OUTCNT) = Val(DR("tb1_H01302")).ToString("#,0")
                    CHERRW(180, OUTCNT) = Val(DR("tb2_H05302")).ToString("#,0")
                    CHERRW(264, OUTCNT) = IIf(DR("tb1_H01302") >= DR("tb2_H05302"), "○", "×")
                    CHERRW(13, OUTCNT) = "K1F1259"
                    CHERRW(97, OUTCNT) = Val(DR("tb2_H02302")).ToString("#,0")
                    CHERRW(181, OUTCNT) = Val(DR("tb2_H06302")).ToString("#,0")
                    CHERRW(265, OUTCNT) = IIf(DR("tb2_H02302") >= DR("tb2_H06302"), "○", "×")
                    CHERRW(16, OUTCNT) = "K1F1262"
                    CHERRW(100, OUTCNT) = Val(DR("tb1_H01303")).ToString("#,0")
                    CHERRW(184, OUTCNT) = Val(DR("tb2_H05303")).ToString("#,0")
                    CHERRW(268, OUTCNT) = IIf(DR("tb1_H01303") >= DR("tb2_H05303"), "○", "×")
                    CHERRW(17, OUTCNT) = "K1F1263"
                    CHERRW(101, OUTCNT) = Val(DR("tb2_H02303")).ToString("#,0")
                    CHERRW(185, OUTCNT) = Val(DR("tb2_H06303")).ToString("#,0")
                    CHERRW(269, OUTCNT) = IIf(DR("tb2_H02303") >= DR("tb2_H06303"), "○", "×")
                    CHERRW(20, OUTCNT) = "K1F1266"
                    CHERRW(104, OUTCNT) = Val(DR("tb1_H01304")).ToString("#,0")
                    CHERRW(188, OUTCNT) = Val(DR("tb2_H05304")).ToString("#,0")
                    CHERRW(272, OUTCNT) = IIf(DR("tb1_H01304") >= DR("tb2_H05304"), "○", "×")
                    CHERRW(21, OUTCNT) = "K1F1267"
                    CHERRW(105, OUTCNT) = Val(DR("tb2_H02304")).ToString("#,0")
                    CHERRW(189, OUTCNT) = Val(DR("tb2_H06304")).ToString("#,0")
                    CHERRW(273, OUTCNT) = IIf(DR("tb2_H02304") >= DR("tb2_H06304"), "○", "×")

                    ' The H014xx checks repeat the same layout in columns 36 to 49, so their
                    ' amounts land in 120 to 133 and 204 to 217, and their verdicts in 288 to 301.
                    CHERRW(36, OUTCNT) = "K1F1282"
                    CHERRW(120, OUTCNT) = Val(DR("tb1_H01401")).ToString("#,0")
                    CHERRW(204, OUTCNT) = Val(DR("tb2_H05401")).ToString("#,0")
                    CHERRW(288, OUTCNT) = IIf(DR("tb1_H01401") >= DR("tb2_H05401"), "○", "×")
                    CHERRW(37, OUTCNT) = "K1F1283"
                    CHERRW(121, OUTCNT) = Val(DR("tb2_H02401")).ToString("#,0")
                    CHERRW(205, OUTCNT) = Val(DR("tb2_H06401")).ToString("#,0")
                    CHERRW(289, OUTCNT) = IIf(DR("tb2_H02401") >= DR("tb2_H06401"), "○", "×")
                    CHERRW(40, OUTCNT) = "K1F1286"
                    CHERRW(124, OUTCNT) = Val(DR("tb1_H01402")).ToString("#,0")
                    CHERRW(208, OUTCNT) = Val(DR("tb2_H05402")).ToString("#,0")
                    CHERRW(292, OUTCNT) = IIf(DR("tb1_H01402") >= DR("tb2_H05402"), "○", "×")
                    CHERRW(41, OUTCNT) = "K1F1287"
                    CHERRW(125, OUTCNT) = Val(DR("tb2_H02402")).ToString("#,0")
                    CHERRW(209, OUTCNT) = Val(DR("tb2_H06402")).ToString("#,0")
                    CHERRW(293, OUTCNT) = IIf(DR("tb2_H02402") >= DR("tb2_H06402"), "○", "×")
                    CHERRW(44, OUTCNT) = "K1F1290"
                    CHERRW(128, OUTCNT) = Val(DR("tb1_H01403")).ToString("#,0")
                    CHERRW(212, OUTCNT) = Val(DR("tb2_H05403")).ToString("#,0")
                    CHERRW(296, OUTCNT) = IIf(DR("tb1_H01403") >= DR("tb2_H05403"), "○", "×")
                    CHERRW(45, OUTCNT) = "K1F1291"
                    CHERRW(129, OUTCNT) = Val(DR("tb2_H02403")).ToString("#,0")
                    CHERRW(213, OUTCNT) = Val(DR("tb2_H06403")).ToString("#,0")
                    CHERRW(297, OUTCNT) = IIf(DR("tb2_H02403") >= DR("tb2_H06403"), "○", "×")
                    CHERRW(48, OUTCNT) = "K1F1294"
                    CHERRW(132, OUTCNT) = Val(DR("tb1_H01404")).ToString("#,0")
                    CHERRW(216, OUTCNT) = Val(DR("tb2_H05404")).ToString("#,0")
                    CHERRW(300, OUTCNT) = IIf(DR("tb1_H01404") >= DR("tb2_H05404"), "○", "×")
                    CHERRW(49, OUTCNT) = "K1F1295"
                    CHERRW(133, OUTCNT) = Val(DR("tb2_H02404")).ToString("#,0")
                    CHERRW(217, OUTCNT) = Val(DR("tb2_H06404")).ToString("#,0")
                    CHERRW(301, OUTCNT) = IIf(DR("tb2_H02404") >= DR("tb2_H06404"), "○", "×")
                Loop

            End If

            ' Setting DR to Nothing after disposing it keeps the Finally block from disposing the
            ' reader a second time on the normal path.
            DR.Dispose()
            DR = Nothing

        Catch ex As Exception
            ' The message is prefixed with the method name so a failure can be traced to this
            ' check, and the original exception is kept as the inner exception.
            Throw New Exception("基024F1続CHK6 " & ex.Message, ex)
        Finally
            ' DR is still set here only when an exception was thrown after the query ran, so the
            ' reader is released before the wrapped exception propagates.
            If DR IsNot Nothing Then
                DR.Dispose()
            End If
        End Try

        基024F1続CHK6 = True
        Return 基024F1続CHK6
    End Function
    ''' <param name="g選択">
    ''' 0=保険者選択
    ''' 1=国・後期広連・健保連
    ''' 2=都道府県選択
    '''</param>
    Public Function 基024F1続CHK7(ByVal g選択 As Integer) As Boolean
        ' Works like 基024F1続CHK6 but for the H015xx and H017xx groups. It returns True after
        ' appending one row per matched insurer and otherwise throws.
        Dim DR As OdbcDataReader = Nothing
        Dim strSQL As String = ""

        Dim Wece As String

        strSQL = ""
        strSQL = "SELECT "
        strSQL = strSQL & " tb1.年度 As tb1_年度"
        strSQL = strSQL & ", tb1.都道府県番号 As tb1_都道府県番号"
        strSQL = strSQL & ", tb1.保険者番号 As tb1_保険者番号"
        strSQL = strSQL & ", tb1.H01501 As tb1_H01501"
        strSQL = strSQL & ", tb1.H01502 As tb1_H01502"
        strSQL = strSQL & ", tb1.H01503 As tb1_H01503"
        strSQL = strSQL & ", tb1.H01504 As tb1_H01504"
        strSQL = strSQL & ", tb1.H01701 As tb1_H01701"
        strSQL = strSQL & ", tb1.H01702 As tb1_H01702"
        strSQL = strSQL & ", tb1.H01703 As tb1_H01703"
        strSQL = strSQL & ", tb1.H01704 As tb1_H01704"
        ' The H015xx items pair with the tb2 H05, H02 and H06 fields as before, but the H017xx
        ' items need only H05 from tb2, so no H02 or H06 columns are selected for that group.
        strSQL = strSQL & ", tb2.H05501 As tb2_H05501"
        strSQL = strSQL & ", tb2.H02501 As tb2_H02501"
        strSQL = strSQL & ", tb2.H06501 As tb2_H06501"
        strSQL = strSQL & ", tb2.H05502 As tb2_H05502"
        strSQL = strSQL & ", tb2.H02502 As tb2_H02502"
        strSQL = strSQL & ", tb2.H06502 As tb2_H06502"
        strSQL = strSQL & ", tb2.H05503 As tb2_H05503"
        strSQL = strSQL & ", tb2.H02503 As tb2_H02503"
        strSQL = strSQL & ", tb2.H06503 As tb2_H06503"
        strSQL = strSQL & ", tb2.H05504 As tb2_H05504"
        strSQL = strSQL & ", tb2.H02504 As tb2_H02504"
        strSQL = strSQL & ", tb2.H06504 As tb2_H06504"
        strSQL = strSQL & ", tb2.H05701 As tb2_H05701"
        strSQL = strSQL & ", tb2.H05702 As tb2_H05702"
        strSQL = strSQL & ", tb2.H05703 As tb2_H05703"
        strSQL = strSQL & ", tb2.H05704 As tb2_H05704"
        strSQL = strSQL & " FROM 様式24HF01N As tb1 "
        strSQL = strSQL & " INNER JOIN 様式24HF012N As tb2 On tb1.年度 =  tb2.年度 AND tb1.都道府県番号 =  tb2.都道府県番号 AND tb1.保険者番号 =  tb2.保険者番号"
        ' Same filter as in 基024F1続CHK6: 0 keeps the current insurer, 1 keeps insurers with SEL =
        ' 1, and any other value matches nothing.
        strSQL = strSQL & " where tb1.年度='" & gﾈﾝﾄﾞ & "' AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " AND "
        strSQL = strSQL & "((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") OR "
        strSQL = strSQL & "(" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)" & ") "

        Wece = "C-K1F1310"
        基024F1続CHK7 = False

        Try
            DR = dbj.ExecuteSql2(strSQL)

            If DR.HasRows Then

                Do Until DR.Read = False

                    Dim WK取込年度 As Date = DR("tb1_年度")

                    OUTCNT += 1
                    ' Each call adds its own rows after those already counted in OUTCNT, so
                    ' reusing column numbers such as 44 and 48, which 基024F1続CHK6 also fills, does
                    ' not overwrite that method's rows.
                    ReDim Preserve CHERRW(400, OUTCNT)

                    CHERRW(dc.年度, OUTCNT) = DR("tb1_年度")
                    CHERRW(dc.都道府県番号, OUTCNT) = DR("tb1_都道府県番号")
                    CHERRW(dc.保険者番号, OUTCNT) = DR("tb1_保険者番号")

                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = idCHKKBN.基024F1続
                    CHERRW(dc.様式名, OUTCNT) = "様式2-4附表(その1)続"

                    ' Codes here use columns 14, 15, 18, 19, 22, 23, 26 and 27 with the same +84,
                    ' +168 and +252 offsets. For example, K1F1310 at 14 puts its amounts in 98 and
                    ' 182 and its verdict in 266.
                    CHERRW(14, OUTCNT) = "K1F1310"
                    CHERRW(98, OUTCNT) = Val(DR("tb1_H01501")).ToString("#,0")
                    CHERRW(182, OUTCNT) = Val(DR("tb2_H05501")).ToString("#,0")
                    CHERRW(266, OUTCNT) = IIf(DR("tb1_H01501") >= DR("tb2_H05501"), "○", "×")
                    CHERRW(15, OUTCNT) = "K1F1311"
                    CHERRW(99, OUTCNT) = Val(DR("tb2_H02501")).ToString("#,0")
                    CHERRW(183, OUTCNT) = Val(DR("tb2_H06501")).ToString("#,0")
                    CHERRW(267, OUTCNT) = IIf(DR("tb2_H02501") >= DR("tb2_H06501"), "○", "×")
                    CHERRW(18, OUTCNT) = "K1F1314"
                    CHERRW(102, OUTCNT) = Val(DR("tb1_H01502")).ToString("#,0")
                    CHERRW(186, OUTCNT) = Val(DR("tb2_H05502")).ToString("#,0")
                    CHERRW(270, OUTCNT) = IIf(DR("tb1_H01502") >= DR("tb2_H05502"), "○", "×")
                    CHERRW(19, OUTCNT) = "K1F1315"
                    CHERRW(103, OUTCNT) = Val(DR("tb2_H02502")).ToString("#,0")
                    CHERRW(187, OUTCNT) = Val(DR("tb2_H06502")).ToString("#,0")
                    CHERRW(271, OUTCNT) = IIf(DR("tb2_H02502") >= DR("tb2_H06502"), "○", "×")
                    CHERRW(22, OUTCNT) = "K1F1318"
                    CHERRW(106, OUTCNT) = Val(DR("tb1_H01503")).ToString("#,0")
                    CHERRW(190, OUTCNT) = Val(DR("tb2_H05503")).ToString("#,0")
                    CHERRW(274, OUTCNT) = IIf(DR("tb1_H01503") >= DR("tb2_H05503"), "○", "×")
                    CHERRW(23, OUTCNT) = "K1F1319"
                    CHERRW(107, OUTCNT) = Val(DR("tb2_H02503")).ToString("#,0")
                    CHERRW(191, OUTCNT) = Val(DR("tb2_H06503")).ToString("#,0")
                    CHERRW(275, OUTCNT) = IIf(DR("tb2_H02503") >= DR("tb2_H06503"), "○", "×")
                    CHERRW(26, OUTCNT) = "K1F1322"
                    CHERRW(110, OUTCNT) = Val(DR("tb1_H01504")).ToString("#,0")
                    CHERRW(194, OUTCNT) = Val(DR("tb2_H05504")).ToString("#,0")
                    CHERRW(278, OUTCNT) = IIf(DR("tb1_H01504") >= DR("tb2_H05504"), "○", "×")
                    CHERRW(27, OUTCNT) = "K1F1323"
                    CHERRW(111, OUTCNT) = Val(DR("tb2_H02504")).ToString("#,0")
                    CHERRW(195, OUTCNT) = Val(DR("tb2_H06504")).ToString("#,0")
                    CHERRW(279, OUTCNT) = IIf(DR("tb2_H02504") >= DR("tb2_H06504"), "○", "×")

                    ' The H017xx group has only tb1-against-tb2 H05 checks, one per item, on the
                    ' even columns 42 to 48. The odd columns 43, 45, 47 and 49 are not written in
                    ' these rows.
                    CHERRW(42, OUTCNT) = "K1F1338"
                    CHERRW(126, OUTCNT) = Val(DR("tb1_H01701")).ToString("#,0")
                    CHERRW(210, OUTCNT) = Val(DR("tb2_H05701")).ToString("#,0")
                    CHERRW(294, OUTCNT) = IIf(DR("tb1_H01701") >= DR("tb2_H05701"), "○", "×")
                    CHERRW(44, OUTCNT) = "K1F1340"
                    CHERRW(128, OUTCNT) = Val(DR("tb1_H01702")).ToString("#,0")
                    CHERRW(212, OUTCNT) = Val(DR("tb2_H05702")).ToString("#,0")
                    CHERRW(296, OUTCNT) = IIf(DR("tb1_H01702") >= DR("tb2_H05702"), "○", "×")
                    CHERRW(46, OUTCNT) = "K1F1342"
                    CHERRW(130, OUTCNT) = Val(DR("tb1_H01703")).ToString("#,0")
                    CHERRW(214, OUTCNT) = Val(DR("tb2_H05703")).ToString("#,0")
                    CHERRW(298, OUTCNT) = IIf(DR("tb1_H01703") >= DR("tb2_H05703"), "○", "×")                   '1件目追加間違い
                    CHERRW(48, OUTCNT) = "K1F1344"
                    CHERRW(132, OUTCNT) = Val(DR("tb1_H01704")).ToString("#,0")
                    CHERRW(216, OUTCNT) = Val(DR("tb2_H05704")).ToString("#,0")
                    CHERRW(300, OUTCNT) = IIf(DR("tb1_H01704") >= DR("tb2_H05704"), "○", "×")

                Loop

            End If

            ' As in the other check, clearing DR after disposal stops the Finally block from
            ' disposing it again.
            DR.Dispose()
            DR = Nothing

        Catch ex As Exception
            ' The method name is prepended so the caller can tell which check failed, and the
            ' original exception is kept as the inner exception.
            Throw New Exception("基024F1続CHK7 " & ex.Message, ex)
        Finally
            ' The reader is released here only when an exception interrupted the normal path after
            ' the query returned it.
            If DR IsNot Nothing Then
                DR.Dispose()
            End If
        End Try

        基024F1続CHK7 = True
        Return 基024F1続CHK7
    End Function
End Class
