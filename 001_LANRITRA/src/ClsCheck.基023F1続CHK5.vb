' Two check routines join 様式23HF01N with 様式23HF012N on year, prefecture number and insurer number,
' and compare paired amounts for each row that matches. The filter comes from the shared globals
' gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ and gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ and from the selection argument. Each row returned adds
' one new column to the shared CHERRW grid and advances the shared OUTCNT counter, so results from
' successive calls pile up in one grid. For each compared item the routine writes a code, the two
' formatted amounts and a ○/× mark, in slots spaced 84 apart. CHK5 compares pairs within each
' table using <=, while CHK6 compares tb1 against tb2 using >=.
Imports System.IO 'ファイル処理に必要
Imports System.Text '特に文字列処理に必要
Imports System.Data.Odbc
Imports CHKIB.ClsCommon
Imports CHKIB.ClsSystem
Imports CHKIB.ClsGyomu
Imports CHKIB.ClsGyomuHandan
Imports CHKIB.ClsGyomuHoken

Partial Public Class ClsCheck

    'グローバル変数

#Region "  "
#Region "基本情報"
    '--------------------------------------------------------------------------------
    '        処 理 名 : 基023F1続CHK5
    '--------------------------------------------------------------------------------
    Public Function 基023F1続CHK5(ByVal g選択 As Integer) As Boolean

        ' The reader is declared outside the Try so that Finally can still dispose it when an
        ' exception is thrown before the normal disposal.
        Dim R_reader As OdbcDataReader = Nothing

        Dim wSTRSQL As String = ""
        wSTRSQL = ""
        wSTRSQL = wSTRSQL & "SELECT "
        wSTRSQL = wSTRSQL & " tb1.年度 As tb1_年度"
        wSTRSQL = wSTRSQL & ", tb1.都道府県番号 As tb1_都道府県番号"
        wSTRSQL = wSTRSQL & ", tb1.保険者番号 As tb1_保険者番号"
        wSTRSQL = wSTRSQL & ", tb1.H01402 As tb1_H01402"
        wSTRSQL = wSTRSQL & ", tb1.H01802 As tb1_H01802"
        wSTRSQL = wSTRSQL & ", tb1.H01403 As tb1_H01403"
        wSTRSQL = wSTRSQL & ", tb1.H01803 As tb1_H01803"
        wSTRSQL = wSTRSQL & ", tb1.H01404 As tb1_H01404"
        wSTRSQL = wSTRSQL & ", tb1.H01804 As tb1_H01804"
        wSTRSQL = wSTRSQL & ", tb1.H01501 As tb1_H01501"
        wSTRSQL = wSTRSQL & ", tb1.H01901 As tb1_H01901"
        wSTRSQL = wSTRSQL & ", tb1.H01502 As tb1_H01502"
        wSTRSQL = wSTRSQL & ", tb1.H01902 As tb1_H01902"
        wSTRSQL = wSTRSQL & ", tb1.H01503 As tb1_H01503"
        wSTRSQL = wSTRSQL & ", tb1.H01903 As tb1_H01903"
        wSTRSQL = wSTRSQL & ", tb1.H01504 As tb1_H01504"
        wSTRSQL = wSTRSQL & ", tb1.H01904 As tb1_H01904"
        wSTRSQL = wSTRSQL & ", tb2.H05402 As tb2_H05402"
        wSTRSQL = wSTRSQL & ", tb2.H05802 As tb2_H05802"
        wSTRSQL = wSTRSQL & ", tb2.H05403 As tb2_H05403"
        wSTRSQL = wSTRSQL & ", tb2.H05803 As tb2_H05803"
        wSTRSQL = wSTRSQL & ", tb2.H05404 As tb2_H05404"
        wSTRSQL = wSTRSQL & ", tb2.H05804 As tb2_H05804"
        wSTRSQL = wSTRSQL & ", tb2.H05501 As tb2_H05501"
        wSTRSQL = wSTRSQL & ", tb2.H05901 As tb2_H05901"
        wSTRSQL = wSTRSQL & ", tb2.H05502 As tb2_H05502"
        wSTRSQL = wSTRSQL & ", tb2.H05902 As tb2_H05902"
        wSTRSQL = wSTRSQL & ", tb2.H05503 As tb2_H05503"
        wSTRSQL = wSTRSQL & ", tb2.H05903 As tb2_H05903"
        wSTRSQL = wSTRSQL & ", tb2.H05504 As tb2_H05504"
        wSTRSQL = wSTRSQL & ", tb2.H05904 As tb2_H05904"
        wSTRSQL = wSTRSQL & " FROM 様式23HF01N As tb1 "
        ' Because this is an inner join, a key combination present in only one of the two tables
        ' returns no row, so no result column is added for it.
        wSTRSQL = wSTRSQL & " INNER JOIN 様式23HF012N As tb2 On tb1.年度 =  tb2.年度 AND tb1.都道府県番号 =  tb2.都道府県番号 AND tb1.保険者番号 =  tb2.保険者番号"
        ' g選択 is pasted into the SQL as a literal, so the database picks the branch. With 0 only
        ' the row for gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ matches. With 1 every insurer in the prefecture whose 保険者マスタ
        ' SEL is 1 matches, e.g. "(1=0 AND …) OR (1=1 AND (…)=1)". Any other value matches
        ' nothing. The year is quoted as text; the prefecture and insurer numbers are not.
        wSTRSQL = wSTRSQL & " where tb1.年度='" & gﾈﾝﾄﾞ & "' AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") OR (" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "

        基023F1続CHK5 = False
        ' The Catch always rethrows, so the caller either gets True or an exception; the False set
        ' above is never returned.
        Try
            R_reader = dbj.ExecuteSql2(wSTRSQL)

            ' With no matching rows nothing is appended, OUTCNT stays the same, and the routine
            ' still returns True.
            If R_reader.HasRows = True Then

                Do Until R_reader.Read = False

                    ' Assigning to a Date forces the year value through a conversion, so a value
                    ' that cannot convert throws and ends the whole check through the Catch.
                    Dim chkdate As Date = R_reader("tb1_年度")
                    ' OUTCNT is incremented before ReDim Preserve, so each row gets a fresh
                    ' column. Preserve can only grow the last dimension, so the first dimension
                    ' stays 0 to 400 and earlier columns keep their data.
                    OUTCNT += 1
                    ReDim Preserve CHERRW(400, OUTCNT)
                    CHERRW(dc.年度, OUTCNT) = R_reader("tb1_年度")
                    CHERRW(dc.都道府県番号, OUTCNT) = R_reader("tb1_都道府県番号")
                    CHERRW(dc.保険者番号, OUTCNT) = R_reader("tb1_保険者番号")
                    ' Both routines in this region stamp pattern number 14 and the same form name
                    ' on their columns.
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = 14
                    CHERRW(dc.様式名, OUTCNT) = "様式2-3附表(その1)続"

                    ' Slot n holds the item code, n+84 the left amount, n+168 the right amount and
                    ' n+252 the mark; here that is 6, 90, 174 and 258.
                    CHERRW(6, OUTCNT) = "K3F1160"
                    ' Val reads the leading numeric text and "#,0" formats it as a grouped
                    ' integer, e.g. 1234567 becomes "1,234,567" (the separator follows the current
                    ' culture).
                    CHERRW(90, OUTCNT) = Val(R_reader("tb1_H01402")).ToString("#,0")
                    CHERRW(174, OUTCNT) = Val(R_reader("tb1_H01802")).ToString("#,0")
                    ' The comparison uses the raw reader values, not the Val results, through
                    ' late-bound Object comparison. ○ means the first column is no greater than
                    ' the second, e.g. 120 and 150 give ○.
                    CHERRW(258, OUTCNT) = If(R_reader("tb1_H01402") <= R_reader("tb1_H01802"), "○", "×")
                    CHERRW(8, OUTCNT) = "K3F1162"
                    ' Code slots step by 2 and alternate between the tb1 pair and the tb2 pair
                    ' that share the same suffix (H014xx/H018xx against H054xx/H058xx).
                    CHERRW(92, OUTCNT) = Val(R_reader("tb2_H05402")).ToString("#,0")
                    CHERRW(176, OUTCNT) = Val(R_reader("tb2_H05802")).ToString("#,0")
                    CHERRW(260, OUTCNT) = If(R_reader("tb2_H05402") <= R_reader("tb2_H05802"), "○", "×")
                    CHERRW(10, OUTCNT) = "K3F1164"
                    CHERRW(94, OUTCNT) = Val(R_reader("tb1_H01403")).ToString("#,0")
                    CHERRW(178, OUTCNT) = Val(R_reader("tb1_H01803")).ToString("#,0")
                    CHERRW(262, OUTCNT) = If(R_reader("tb1_H01403") <= R_reader("tb1_H01803"), "○", "×")
                    CHERRW(12, OUTCNT) = "K3F1166"
                    CHERRW(96, OUTCNT) = Val(R_reader("tb2_H05403")).ToString("#,0")
                    CHERRW(180, OUTCNT) = Val(R_reader("tb2_H05803")).ToString("#,0")
                    CHERRW(264, OUTCNT) = If(R_reader("tb2_H05403") <= R_reader("tb2_H05803"), "○", "×")
                    CHERRW(14, OUTCNT) = "K3F1168"
                    CHERRW(98, OUTCNT) = Val(R_reader("tb1_H01404")).ToString("#,0")
                    CHERRW(182, OUTCNT) = Val(R_reader("tb1_H01804")).ToString("#,0")
                    CHERRW(266, OUTCNT) = If(R_reader("tb1_H01404") <= R_reader("tb1_H01804"), "○", "×")
                    CHERRW(16, OUTCNT) = "K3F1170"
                    CHERRW(100, OUTCNT) = Val(R_reader("tb2_H05404")).ToString("#,0")
                    CHERRW(184, OUTCNT) = Val(R_reader("tb2_H05804")).ToString("#,0")
                    CHERRW(268, OUTCNT) = If(R_reader("tb2_H05404") <= R_reader("tb2_H05804"), "○", "×")

                    ' Slots 18 to 28, with their +84, +168 and +252 counterparts, are not written
                    ' here and keep whatever the resized column holds.
                    CHERRW(30, OUTCNT) = "K3F1184"
                    CHERRW(114, OUTCNT) = Val(R_reader("tb1_H01501")).ToString("#,0")
                    CHERRW(198, OUTCNT) = Val(R_reader("tb1_H01901")).ToString("#,0")
                    CHERRW(282, OUTCNT) = If(R_reader("tb1_H01501") <= R_reader("tb1_H01901"), "○", "×")
                    CHERRW(32, OUTCNT) = "K3F1186"
                    CHERRW(116, OUTCNT) = Val(R_reader("tb2_H05501")).ToString("#,0")
                    CHERRW(200, OUTCNT) = Val(R_reader("tb2_H05901")).ToString("#,0")
                    CHERRW(284, OUTCNT) = If(R_reader("tb2_H05501") <= R_reader("tb2_H05901"), "○", "×")
                    CHERRW(34, OUTCNT) = "K3F1188"
                    CHERRW(118, OUTCNT) = Val(R_reader("tb1_H01502")).ToString("#,0")
                    CHERRW(202, OUTCNT) = Val(R_reader("tb1_H01902")).ToString("#,0")
                    CHERRW(286, OUTCNT) = If(R_reader("tb1_H01502") <= R_reader("tb1_H01902"), "○", "×")
                    CHERRW(36, OUTCNT) = "K3F1190"
                    CHERRW(120, OUTCNT) = Val(R_reader("tb2_H05502")).ToString("#,0")
                    CHERRW(204, OUTCNT) = Val(R_reader("tb2_H05902")).ToString("#,0")
                    CHERRW(288, OUTCNT) = If(R_reader("tb2_H05502") <= R_reader("tb2_H05902"), "○", "×")
                    CHERRW(38, OUTCNT) = "K3F1192"
                    CHERRW(122, OUTCNT) = Val(R_reader("tb1_H01503")).ToString("#,0")
                    CHERRW(206, OUTCNT) = Val(R_reader("tb1_H01903")).ToString("#,0")
                    CHERRW(290, OUTCNT) = If(R_reader("tb1_H01503") <= R_reader("tb1_H01903"), "○", "×")
                    CHERRW(40, OUTCNT) = "K3F1194"
                    CHERRW(124, OUTCNT) = Val(R_reader("tb2_H05503")).ToString("#,0")
                    CHERRW(208, OUTCNT) = Val(R_reader("tb2_H05903")).ToString("#,0")
                    CHERRW(292, OUTCNT) = If(R_reader("tb2_H05503") <= R_reader("tb2_H05903"), "○", "×")
                    CHERRW(42, OUTCNT) = "K3F1196"
                    CHERRW(126, OUTCNT) = Val(R_reader("tb1_H01504")).ToString("#,0")
                    CHERRW(210, OUTCNT) = Val(R_reader("tb1_H01904")).ToString("#,0")
                    CHERRW(294, OUTCNT) = If(R_reader("tb1_H01504") <= R_reader("tb1_H01904"), "○", "×")
                    CHERRW(44, OUTCNT) = "K3F1198"
                    CHERRW(128, OUTCNT) = Val(R_reader("tb2_H05504")).ToString("#,0")
                    CHERRW(212, OUTCNT) = Val(R_reader("tb2_H05904")).ToString("#,0")
                    CHERRW(296, OUTCNT) = If(R_reader("tb2_H05504") <= R_reader("tb2_H05904"), "○", "×")

                Loop

            End If

            ' Disposing and clearing the reader here means the Finally branch skips it on the
            ' normal path, so it is not disposed twice.
            R_reader.Dispose() : R_reader = Nothing

            ' Exit Try runs Finally and then continues to the True assignment after End Try.
            Exit Try

        Catch ex As Exception
            ' The routine name is added to the front of the message and the original exception is
            ' kept as the inner exception. Columns already appended for earlier rows stay in
            ' CHERRW, and OUTCNT stays advanced.
            Throw New Exception("基023F1続CHK5 " & ex.Message, ex)
        Finally
            ' This path only disposes the reader when an exception left it open.
            If R_reader Is Nothing Then
            Else
                R_reader.Dispose() : R_reader = Nothing
            End If
        End Try

        基023F1続CHK5 = True

    End Function
    '--------------------------------------------------------------------------------
    '        処 理 名 : 基023F1続CHK6
    '--------------------------------------------------------------------------------
    Public Function 基023F1続CHK6(ByVal g選択 As Integer) As Boolean

        Dim R_reader As OdbcDataReader = Nothing

        Dim wSTRSQL As String = ""
        wSTRSQL = ""
        wSTRSQL = wSTRSQL & "SELECT "
        wSTRSQL = wSTRSQL & " tb1.年度 As tb1_年度"
        wSTRSQL = wSTRSQL & ", tb1.都道府県番号 As tb1_都道府県番号"
        wSTRSQL = wSTRSQL & ", tb1.保険者番号 As tb1_保険者番号"
        wSTRSQL = wSTRSQL & ", tb1.H01301 As tb1_H01301"
        wSTRSQL = wSTRSQL & ", tb1.H01302 As tb1_H01302"
        wSTRSQL = wSTRSQL & ", tb1.H01303 As tb1_H01303"
        wSTRSQL = wSTRSQL & ", tb1.H01304 As tb1_H01304"
        wSTRSQL = wSTRSQL & ", tb1.H01401 As tb1_H01401"
        wSTRSQL = wSTRSQL & ", tb1.H01402 As tb1_H01402"
        wSTRSQL = wSTRSQL & ", tb1.H01403 As tb1_H01403"
        wSTRSQL = wSTRSQL & ", tb1.H01404 As tb1_H01404"
        wSTRSQL = wSTRSQL & ", tb2.H05301 As tb2_H05301"
        wSTRSQL = wSTRSQL & ", tb2.H05302 As tb2_H05302"
        wSTRSQL = wSTRSQL & ", tb2.H05303 As tb2_H05303"
        wSTRSQL = wSTRSQL & ", tb2.H05304 As tb2_H05304"
        wSTRSQL = wSTRSQL & ", tb2.H05401 As tb2_H05401"
        wSTRSQL = wSTRSQL & ", tb2.H05402 As tb2_H05402"
        wSTRSQL = wSTRSQL & ", tb2.H05403 As tb2_H05403"
        wSTRSQL = wSTRSQL & ", tb2.H05404 As tb2_H05404"
        wSTRSQL = wSTRSQL & " FROM 様式23HF01N As tb1 "
        wSTRSQL = wSTRSQL & " INNER JOIN 様式23HF012N As tb2 On tb1.年度 =  tb2.年度 AND tb1.都道府県番号 =  tb2.都道府県番号 AND tb1.保険者番号 =  tb2.保険者番号"
        ' The filter is the same as in CHK5, so both routines visit the same set of insurer rows
        ' for a given selection.
        wSTRSQL = wSTRSQL & " where tb1.年度='" & gﾈﾝﾄﾞ & "' AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") OR (" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "

        基023F1続CHK6 = False
        Try
            R_reader = dbj.ExecuteSql2(wSTRSQL)

            If R_reader.HasRows = True Then

                Do Until R_reader.Read = False

                    ' As in CHK5, a year value that cannot convert to Date aborts the check
                    ' through the Catch.
                    Dim chkdate As Date = R_reader("tb1_年度")
                    OUTCNT += 1
                    ' This routine also appends new columns rather than filling the ones CHK5
                    ' wrote, so one insurer can hold a column from each routine.
                    ReDim Preserve CHERRW(400, OUTCNT)
                    CHERRW(dc.年度, OUTCNT) = R_reader("tb1_年度")
                    CHERRW(dc.都道府県番号, OUTCNT) = R_reader("tb1_都道府県番号")
                    CHERRW(dc.保険者番号, OUTCNT) = R_reader("tb1_保険者番号")
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = 14
                    CHERRW(dc.様式名, OUTCNT) = "様式2-3附表(その1)続"

                    ' Code slots here start at 8 and step by 4 (8, 12, 16, 20, then 36 to 48) with
                    ' the same +84 spacing, e.g. 8, 92, 176, 260.
                    CHERRW(8, OUTCNT) = "K3F1212"
                    CHERRW(92, OUTCNT) = Val(R_reader("tb1_H01301")).ToString("#,0")
                    CHERRW(176, OUTCNT) = Val(R_reader("tb2_H05301")).ToString("#,0")
                    ' ○ when the tb1 amount is at least its tb2 counterpart with the same suffix,
                    ' e.g. H01301=10 and H05301=7 give ○; equal values also give ○.
                    CHERRW(260, OUTCNT) = If(R_reader("tb1_H01301") >= R_reader("tb2_H05301"), "○", "×")
                    CHERRW(12, OUTCNT) = "K3F1214"
                    CHERRW(96, OUTCNT) = Val(R_reader("tb1_H01302")).ToString("#,0")
                    CHERRW(180, OUTCNT) = Val(R_reader("tb2_H05302")).ToString("#,0")
                    CHERRW(264, OUTCNT) = If(R_reader("tb1_H01302") >= R_reader("tb2_H05302"), "○", "×")
                    CHERRW(16, OUTCNT) = "K3F1216"
                    CHERRW(100, OUTCNT) = Val(R_reader("tb1_H01303")).ToString("#,0")
                    CHERRW(184, OUTCNT) = Val(R_reader("tb2_H05303")).ToString("#,0")
                    CHERRW(268, OUTCNT) = If(R_reader("tb1_H01303") >= R_reader("tb2_H05303"), "○", "×")
                    CHERRW(20, OUTCNT) = "K3F1218"
                    CHERRW(104, OUTCNT) = Val(R_reader("tb1_H01304")).ToString("#,0")
                    CHERRW(188, OUTCNT) = Val(R_reader("tb2_H05304")).ToString("#,0")
                    CHERRW(272, OUTCNT) = If(R_reader("tb1_H01304") >= R_reader("tb2_H05304"), "○", "×")

                    ' Slots 24 to 32 and their offsets are left untouched by this routine.
                    CHERRW(36, OUTCNT) = "K3F1226"
                    CHERRW(120, OUTCNT) = Val(R_reader("tb1_H01401")).ToString("#,0")
                    CHERRW(204, OUTCNT) = Val(R_reader("tb2_H05401")).ToString("#,0")
                    CHERRW(288, OUTCNT) = If(R_reader("tb1_H01401") >= R_reader("tb2_H05401"), "○", "×")
                    CHERRW(40, OUTCNT) = "K3F1228"
                    ' H01402 and H05402 also appear in CHK5, but here they are compared against
                    ' each other rather than against H01802 and H05802.
                    CHERRW(124, OUTCNT) = Val(R_reader("tb1_H01402")).ToString("#,0")
                    CHERRW(208, OUTCNT) = Val(R_reader("tb2_H05402")).ToString("#,0")
                    CHERRW(292, OUTCNT) = If(R_reader("tb1_H01402") >= R_reader("tb2_H05402"), "○", "×")
                    CHERRW(44, OUTCNT) = "K3F1230"
                    CHERRW(128, OUTCNT) = Val(R_reader("tb1_H01403")).ToString("#,0")
                    CHERRW(212, OUTCNT) = Val(R_reader("tb2_H05403")).ToString("#,0")
                    CHERRW(296, OUTCNT) = If(R_reader("tb1_H01403") >= R_reader("tb2_H05403"), "○", "×")
                    ' The highest slot written is 48+252=300, which stays inside the fixed first
                    ' dimension of 400.
                    CHERRW(48, OUTCNT) = "K3F1232"
                    CHERRW(132, OUTCNT) = Val(R_reader("tb1_H01404")).ToString("#,0")
                    CHERRW(216, OUTCNT) = Val(R_reader("tb2_H05404")).ToString("#,0")
                    CHERRW(300, OUTCNT) = If(R_reader("tb1_H01404") >= R_reader("tb2_H05404"), "○", "×")

                Loop

            End If

            ' This is the same disposal as in CHK5, so the Finally branch does nothing on success.
            R_reader.Dispose() : R_reader = Nothing

            Exit Try

        Catch ex As Exception
            ' Errors are wrapped with this routine's name so that a failure can be told apart from
            ' one in CHK5.
            Throw New Exception("基023F1続CHK6 " & ex.Message, ex)
        Finally
            If R_reader Is Nothing Then
            Else
                R_reader.Dispose() : R_reader = Nothing
            End If
        End Try

        基023F1続CHK6 = True

    End Function

#End Region

#End Region


End Class
