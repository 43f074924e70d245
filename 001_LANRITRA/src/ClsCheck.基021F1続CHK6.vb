' Checks two joined insurer tables and appends one result row per matching insurer to the shared
' grid CHERRW, with OUTCNT counting its rows. Each method builds one SQL statement from the global
' year, prefecture and insurer values plus its selection argument. It reads the joined rows and
' writes the keys, a fixed pattern number and form name, and a set of check codes. For each check
' it stores two formatted values and a ○ or × verdict. CHK6 and CHK7 follow the same flow but
' cover different column groups, so calling both adds two separate rows per insurer.
Option Explicit On

Imports System
Imports System.Data.Odbc
Imports Microsoft.VisualBasic

Partial Public Class ClsCheck


#Region "変数"



#End Region

    ''' <summary>
    ''' 基021F1続CHK6
    ''' </summary>
    Public Function 基021F1続CHK6(ByVal g選択 As Integer) As Boolean
        ' Returns True whenever the query and copying finish. Any failure is rethrown, so the
        ' False set below is never what a caller receives.
        Dim strSQL As String = ""
        Dim dbReader As OdbcDataReader = Nothing

        ' 作成日時:　2022/06/29
        strSQL = ""
        ' Every column gets a tb1_ or tb2_ alias because both tables carry 年度, 都道府県番号 and 保険者番号.
        ' Reading by alias keeps each lookup tied to one table.
        strSQL = "SELECT "
        strSQL += " tb1.年度 As tb1_年度"
        strSQL += ", tb1.都道府県番号 As tb1_都道府県番号"
        strSQL += ", tb1.保険者番号 As tb1_保険者番号"
        strSQL += ", tb1.H01301 As tb1_H01301"
        strSQL += ", tb1.H01302 As tb1_H01302"
        strSQL += ", tb1.H01303 As tb1_H01303"
        strSQL += ", tb1.H01304 As tb1_H01304"
        strSQL += ", tb1.H01401 As tb1_H01401"
        strSQL += ", tb1.H01402 As tb1_H01402"
        strSQL += ", tb1.H01403 As tb1_H01403"
        strSQL += ", tb1.H01404 As tb1_H01404"
        strSQL += ", tb2.H05301 As tb2_H05301"
        strSQL += ", tb2.H02301 As tb2_H02301"
        strSQL += ", tb2.H06301 As tb2_H06301"
        strSQL += ", tb2.H05302 As tb2_H05302"
        strSQL += ", tb2.H02302 As tb2_H02302"
        strSQL += ", tb2.H06302 As tb2_H06302"
        strSQL += ", tb2.H05303 As tb2_H05303"
        strSQL += ", tb2.H02303 As tb2_H02303"
        strSQL += ", tb2.H06303 As tb2_H06303"
        strSQL += ", tb2.H05304 As tb2_H05304"
        strSQL += ", tb2.H02304 As tb2_H02304"
        strSQL += ", tb2.H06304 As tb2_H06304"
        strSQL += ", tb2.H05401 As tb2_H05401"
        strSQL += ", tb2.H02401 As tb2_H02401"
        strSQL += ", tb2.H06401 As tb2_H06401"
        strSQL += ", tb2.H05402 As tb2_H05402"
        strSQL += ", tb2.H02402 As tb2_H02402"
        strSQL += ", tb2.H06402 As tb2_H06402"
        strSQL += ", tb2.H05403 As tb2_H05403"
        strSQL += ", tb2.H02403 As tb2_H02403"
        strSQL += ", tb2.H06403 As tb2_H06403"
        strSQL += ", tb2.H05404 As tb2_H05404"
        strSQL += ", tb2.H02404 As tb2_H02404"
        strSQL += ", tb2.H06404 As tb2_H06404"
        strSQL += " FROM 様式21HF1N As tb1 "
        ' The inner join matches on all three key columns. An insurer missing from either table
        ' produces no row and is never checked.
        strSQL += " INNER JOIN 様式21HF12N As tb2 On tb1.年度 =  tb2.年度 AND tb1.都道府県番号 =  tb2.都道府県番号 AND tb1.保険者番号 =  tb2.保険者番号"
        ' The selection value is written into the SQL as a literal, so only one branch can hold.
        ' With g選択 = 0 the text reads "0=0 AND tb1.保険者番号=…", which limits the query to the single
        ' global insurer. With g選択 = 1 it selects every insurer in the prefecture whose 保険者マスタ row
        ' has SEL = 1. Any other value matches nothing.
        strSQL += " where tb1.年度='" & gﾈﾝﾄﾞ & "' AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() & " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString() & ") OR (" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "
        基021F1続CHK6 = False

        Try

            dbReader = dbj.ExecuteSql2(strSQL)

            ' An empty result skips the loop, adds no rows and still ends with True.
            If dbReader.HasRows Then
                While dbReader.Read = True
                    Dim 年度 As Date = dbReader("tb1_年度")
                    ' OUTCNT is raised first so the new row index exists when the array is
                    ' resized. ReDim Preserve can only grow the last dimension, so the first
                    ' dimension stays fixed at 0 to 400 while existing rows are kept.
                    OUTCNT = OUTCNT + 1
                    ReDim Preserve CHERRW(400, OUTCNT)
                    ' The key columns and the constant pattern number and form name identify which
                    ' insurer and which form the row belongs to.
                    CHERRW(dc.年度, OUTCNT) = dbReader("tb1_年度")
                    CHERRW(dc.都道府県番号, OUTCNT) = dbReader("tb1_都道府県番号")
                    CHERRW(dc.保険者番号, OUTCNT) = dbReader("tb1_保険者番号")
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = 2
                    CHERRW(dc.様式名, OUTCNT) = "様式2-1附表(その1)続"
                    ' Each check uses four slots at a fixed stride: the code at i, the left value
                    ' at i+84, the right value at i+168 and the verdict at i+252. For the code at
                    ' 8, that gives 92, 176 and 260.
                    CHERRW(8, OUTCNT) = "K1F1254"
                    ' Val turns the field into a number before "#,0" adds thousands separators.
                    ' For example, 1200 becomes "1,200".
                    CHERRW(92, OUTCNT) = Val(dbReader("tb1_H01301")).ToString("#,0")
                    CHERRW(176, OUTCNT) = Val(dbReader("tb2_H05301")).ToString("#,0")
                    ' The verdict is ○ when the left value is greater than or equal to the right,
                    ' otherwise ×. For example, 1200 against 1000 gives ○, and 900 against 1000
                    ' gives ×.
                    CHERRW(260, OUTCNT) = If(dbReader("tb1_H01301") >= dbReader("tb2_H05301"), "○", "×")
                    ' The second check of each pair compares two tb2 columns, H02 against H06,
                    ' rather than a tb1 column against tb2.
                    CHERRW(9, OUTCNT) = "K1F1255"
                    CHERRW(93, OUTCNT) = Val(dbReader("tb2_H02301")).ToString("#,0")
                    CHERRW(177, OUTCNT) = Val(dbReader("tb2_H06301")).ToString("#,0")
                    CHERRW(261, OUTCNT) = If(dbReader("tb2_H02301") >= dbReader("tb2_H06301"), "○", "×")
                    CHERRW(12, OUTCNT) = "K1F1258"
                    CHERRW(96, OUTCNT) = Val(dbReader("tb1_H01302")).ToString("#,0")
                    CHERRW(180, OUTCNT) = Val(dbReader("tb2_H05302")).ToString("#,0")
                    CHERRW(264, OUTCNT) = If(dbReader("tb1_H01302") >= dbReader("tb2_H05302"), "○", "×")
                    CHERRW(13, OUTCNT) = "K1F1259"
                    CHERRW(97, OUTCNT) = Val(dbReader("tb2_H02302")).ToString("#,0")
                    CHERRW(181, OUTCNT) = Val(dbReader("tb2_H06302")).ToString("#,0")
                    CHERRW(265, OUTCNT) = If(dbReader("tb2_H02302") >= dbReader("tb2_H06302"), "○", "×")
                    CHERRW(16, OUTCNT) = "K1F1262"
                    CHERRW(100, OUTCNT) = Val(dbReader("tb1_H01303")).ToString("#,0")
                    CHERRW(184, OUTCNT) = Val(dbReader("tb2_H05303")).ToString("#,0")
                    CHERRW(268, OUTCNT) = If(dbReader("tb1_H01303") >= dbReader("tb2_H05303"), "○", "×")
                    CHERRW(17, OUTCNT) = "K1F1263"
                    CHERRW(101, OUTCNT) = Val(dbReader("tb2_H02303")).ToString("#,0")
                    CHERRW(185, OUTCNT) = Val(dbReader("tb2_H06303")).ToString("#,0")
                    CHERRW(269, OUTCNT) = If(dbReader("tb2_H02303") >= dbReader("tb2_H06303"), "○", "×")
                    CHERRW(20, OUTCNT) = "K1F1266"
                    CHERRW(104, OUTCNT) = Val(dbReader("tb1_H01304")).ToString("#,0")
                    CHERRW(188, OUTCNT) = Val(dbReader("tb2_H05304")).ToString("#,0")
                    CHERRW(272, OUTCNT) = If(dbReader("tb1_H01304") >= dbReader("tb2_H05304"), "○", "×")
                    CHERRW(21, OUTCNT) = "K1F1267"
                    CHERRW(105, OUTCNT) = Val(dbReader("tb2_H02304")).ToString("#,0")
                    CHERRW(189, OUTCNT) = Val(dbReader("tb2_H06304")).ToString("#,0")
                    CHERRW(273, OUTCNT) = If(dbReader("tb2_H02304") >= dbReader("tb2_H06304"), "○", "×")
                    ' The code slots jump from 21 to 36. Slots 10, 11, 14, 15 and the others
                    ' skipped here stay unset in rows written by this method.
                    CHERRW(36, OUTCNT) = "K1F1282"
                    CHERRW(120, OUTCNT) = Val(dbReader("tb1_H01401")).ToString("#,0")
                    CHERRW(204, OUTCNT) = Val(dbReader("tb2_H05401")).ToString("#,0")
                    CHERRW(288, OUTCNT) = If(dbReader("tb1_H01401") >= dbReader("tb2_H05401"), "○", "×")
                    CHERRW(37, OUTCNT) = "K1F1283"
                    CHERRW(121, OUTCNT) = Val(dbReader("tb2_H02401")).ToString("#,0")
                    CHERRW(205, OUTCNT) = Val(dbReader("tb2_H06401")).ToString("#,0")
                    CHERRW(289, OUTCNT) = If(dbReader("tb2_H02401") >= dbReader("tb2_H06401"), "○", "×")
                    CHERRW(40, OUTCNT) = "K1F1286"
                    CHERRW(124, OUTCNT) = Val(dbReader("tb1_H01402")).ToString("#,0")
                    CHERRW(208, OUTCNT) = Val(dbReader("tb2_H05402")).ToString("#,0")
                    CHERRW(292, OUTCNT) = If(dbReader("tb1_H01402") >= dbReader("tb2_H05402"), "○", "×")
                    CHERRW(41, OUTCNT) = "K1F1287"
                    CHERRW(125, OUTCNT) = Val(dbReader("tb2_H02402")).ToString("#,0")
                    CHERRW(209, OUTCNT) = Val(dbReader("tb2_H06402")).ToString("#,0")
                    CHERRW(293, OUTCNT) = If(dbReader("tb2_H02402") >= dbReader("tb2_H06402"), "○", "×")
                    CHERRW(44, OUTCNT) = "K1F1290"
                    CHERRW(128, OUTCNT) = Val(dbReader("tb1_H01403")).ToString("#,0")
                    CHERRW(212, OUTCNT) = Val(dbReader("tb2_H05403")).ToString("#,0")
                    CHERRW(296, OUTCNT) = If(dbReader("tb1_H01403") >= dbReader("tb2_H05403"), "○", "×")
                    CHERRW(45, OUTCNT) = "K1F1291"
                    CHERRW(129, OUTCNT) = Val(dbReader("tb2_H02403")).ToString("#,0")
                    CHERRW(213, OUTCNT) = Val(dbReader("tb2_H06403")).ToString("#,0")
                    CHERRW(297, OUTCNT) = If(dbReader("tb2_H02403") >= dbReader("tb2_H06403"), "○", "×")
                    CHERRW(48, OUTCNT) = "K1F1294"
                    CHERRW(132, OUTCNT) = Val(dbReader("tb1_H01404")).ToString("#,0")
                    CHERRW(216, OUTCNT) = Val(dbReader("tb2_H05404")).ToString("#,0")
                    CHERRW(300, OUTCNT) = If(dbReader("tb1_H01404") >= dbReader("tb2_H05404"), "○", "×")
                    CHERRW(49, OUTCNT) = "K1F1295"
                    CHERRW(133, OUTCNT) = Val(dbReader("tb2_H02404")).ToString("#,0")
                    CHERRW(217, OUTCNT) = Val(dbReader("tb2_H06404")).ToString("#,0")
                    CHERRW(301, OUTCNT) = If(dbReader("tb2_H02404") >= dbReader("tb2_H06404"), "○", "×")
                End While
            End If

            ' The reader is disposed and set to Nothing before Exit Try. The Finally block still
            ' runs, but the Nothing check stops a second Dispose.
            dbReader.Dispose()
            dbReader = Nothing
            Exit Try

        Catch ex As Exception
            ' The method name is prefixed to the message and the original exception is kept as the
            ' inner exception, so callers can tell which check failed.
            Throw New Exception("基021F1続CHK6 " + ex.Message, ex)
        Finally
            ' This cleanup covers the failure path, where the reader may still be open when the
            ' exception leaves the Try block.
            If dbReader IsNot Nothing Then
                dbReader.Dispose()
            End If

        End Try
        基021F1続CHK6 = True

    End Function


    ''' <summary>
    ''' 基021F1続CHK7
    ''' </summary>
    Public Function 基021F1続CHK7(ByVal g選択 As Integer) As Boolean
        ' Same contract as CHK6: returns True on completion and rethrows on failure. It covers the
        ' H015xx and H017xx columns of tb1 and the matching tb2 groups.
        Dim strSQL As String = ""
        Dim dbReader As OdbcDataReader = Nothing

        ' 作成日時:　2022/06/29
        strSQL = ""
        strSQL = "SELECT "
        strSQL += " tb1.年度 As tb1_年度"
        strSQL += ", tb1.都道府県番号 As tb1_都道府県番号"
        strSQL += ", tb1.保険者番号 As tb1_保険者番号"
        strSQL += ", tb1.H01501 As tb1_H01501"
        strSQL += ", tb1.H01502 As tb1_H01502"
        strSQL += ", tb1.H01503 As tb1_H01503"
        strSQL += ", tb1.H01504 As tb1_H01504"
        strSQL += ", tb1.H01701 As tb1_H01701"
        strSQL += ", tb1.H01702 As tb1_H01702"
        strSQL += ", tb1.H01703 As tb1_H01703"
        strSQL += ", tb1.H01704 As tb1_H01704"
        strSQL += ", tb2.H05501 As tb2_H05501"
        strSQL += ", tb2.H02501 As tb2_H02501"
        strSQL += ", tb2.H06501 As tb2_H06501"
        strSQL += ", tb2.H05502 As tb2_H05502"
        strSQL += ", tb2.H02502 As tb2_H02502"
        strSQL += ", tb2.H06502 As tb2_H06502"
        strSQL += ", tb2.H05503 As tb2_H05503"
        strSQL += ", tb2.H02503 As tb2_H02503"
        strSQL += ", tb2.H06503 As tb2_H06503"
        strSQL += ", tb2.H05504 As tb2_H05504"
        strSQL += ", tb2.H02504 As tb2_H02504"
        strSQL += ", tb2.H06504 As tb2_H06504"
        ' Only the H05 columns are read for the H057xx group. No H02 or H06 counterparts exist for
        ' these checks.
        strSQL += ", tb2.H05701 As tb2_H05701"
        strSQL += ", tb2.H05702 As tb2_H05702"
        strSQL += ", tb2.H05703 As tb2_H05703"
        strSQL += ", tb2.H05704 As tb2_H05704"
        strSQL += " FROM 様式21HF1N As tb1 "
        strSQL += " INNER JOIN 様式21HF12N As tb2 On tb1.年度 =  tb2.年度 AND tb1.都道府県番号 =  tb2.都道府県番号 AND tb1.保険者番号 =  tb2.保険者番号"
        ' This is the same filter as CHK6, so both methods see the same set of insurers for a
        ' given selection value.
        strSQL += " where tb1.年度='" & gﾈﾝﾄﾞ & "' AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() & " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString() & ") OR (" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "
        基021F1続CHK7 = False

        Try

            dbReader = dbj.ExecuteSql2(strSQL)

            If dbReader.HasRows Then
                While dbReader.Read = True
                    Dim 年度 As Date = dbReader("tb1_年度")
                    ' This appends to the same CHERRW grid and OUTCNT counter as CHK6. When both
                    ' are called, each insurer gets one CHK6 row and one CHK7 row, so slots they
                    ' share, such as 44 and 48, never overwrite each other.
                    OUTCNT = OUTCNT + 1
                    ReDim Preserve CHERRW(400, OUTCNT)
                    CHERRW(dc.年度, OUTCNT) = dbReader("tb1_年度")
                    CHERRW(dc.都道府県番号, OUTCNT) = dbReader("tb1_都道府県番号")
                    CHERRW(dc.保険者番号, OUTCNT) = dbReader("tb1_保険者番号")
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = 2
                    CHERRW(dc.様式名, OUTCNT) = "様式2-1附表(その1)続"
                    ' The same stride applies here. For the code at 14, the values go to 98 and
                    ' 182 and the verdict to 266.
                    CHERRW(14, OUTCNT) = "K1F1310"
                    CHERRW(98, OUTCNT) = Val(dbReader("tb1_H01501")).ToString("#,0")
                    CHERRW(182, OUTCNT) = Val(dbReader("tb2_H05501")).ToString("#,0")
                    CHERRW(266, OUTCNT) = If(dbReader("tb1_H01501") >= dbReader("tb2_H05501"), "○", "×")
                    CHERRW(15, OUTCNT) = "K1F1311"
                    CHERRW(99, OUTCNT) = Val(dbReader("tb2_H02501")).ToString("#,0")
                    CHERRW(183, OUTCNT) = Val(dbReader("tb2_H06501")).ToString("#,0")
                    ' As in CHK6, the paired check compares H025xx against H065xx within tb2.
                    CHERRW(267, OUTCNT) = If(dbReader("tb2_H02501") >= dbReader("tb2_H06501"), "○", "×")
                    CHERRW(18, OUTCNT) = "K1F1314"
                    CHERRW(102, OUTCNT) = Val(dbReader("tb1_H01502")).ToString("#,0")
                    CHERRW(186, OUTCNT) = Val(dbReader("tb2_H05502")).ToString("#,0")
                    CHERRW(270, OUTCNT) = If(dbReader("tb1_H01502") >= dbReader("tb2_H05502"), "○", "×")
                    CHERRW(19, OUTCNT) = "K1F1315"
                    CHERRW(103, OUTCNT) = Val(dbReader("tb2_H02502")).ToString("#,0")
                    CHERRW(187, OUTCNT) = Val(dbReader("tb2_H06502")).ToString("#,0")
                    CHERRW(271, OUTCNT) = If(dbReader("tb2_H02502") >= dbReader("tb2_H06502"), "○", "×")
                    CHERRW(22, OUTCNT) = "K1F1318"
                    CHERRW(106, OUTCNT) = Val(dbReader("tb1_H01503")).ToString("#,0")
                    CHERRW(190, OUTCNT) = Val(dbReader("tb2_H05503")).ToString("#,0")
                    CHERRW(274, OUTCNT) = If(dbReader("tb1_H01503") >= dbReader("tb2_H05503"), "○", "×")
                    CHERRW(23, OUTCNT) = "K1F1319"
                    CHERRW(107, OUTCNT) = Val(dbReader("tb2_H02503")).ToString("#,0")
                    CHERRW(191, OUTCNT) = Val(dbReader("tb2_H06503")).ToString("#,0")
                    CHERRW(275, OUTCNT) = If(dbReader("tb2_H02503") >= dbReader("tb2_H06503"), "○", "×")
                    CHERRW(26, OUTCNT) = "K1F1322"
                    CHERRW(110, OUTCNT) = Val(dbReader("tb1_H01504")).ToString("#,0")
                    CHERRW(194, OUTCNT) = Val(dbReader("tb2_H05504")).ToString("#,0")
                    CHERRW(278, OUTCNT) = If(dbReader("tb1_H01504") >= dbReader("tb2_H05504"), "○", "×")
                    CHERRW(27, OUTCNT) = "K1F1323"
                    CHERRW(111, OUTCNT) = Val(dbReader("tb2_H02504")).ToString("#,0")
                    CHERRW(195, OUTCNT) = Val(dbReader("tb2_H06504")).ToString("#,0")
                    CHERRW(279, OUTCNT) = If(dbReader("tb2_H02504") >= dbReader("tb2_H06504"), "○", "×")
                    ' The H017xx checks have no paired tb2-only check. Codes go to 42, 44, 46 and
                    ' 48 only, leaving 43, 45, 47 and 49 unset in these rows.
                    CHERRW(42, OUTCNT) = "K1F1338"
                    CHERRW(126, OUTCNT) = Val(dbReader("tb1_H01701")).ToString("#,0")
                    CHERRW(210, OUTCNT) = Val(dbReader("tb2_H05701")).ToString("#,0")
                    CHERRW(294, OUTCNT) = If(dbReader("tb1_H01701") >= dbReader("tb2_H05701"), "○", "×")
                    CHERRW(44, OUTCNT) = "K1F1340"
                    CHERRW(128, OUTCNT) = Val(dbReader("tb1_H01702")).ToString("#,0")
                    CHERRW(212, OUTCNT) = Val(dbReader("tb2_H05702")).ToString("#,0")
                    CHERRW(296, OUTCNT) = If(dbReader("tb1_H01702") >= dbReader("tb2_H05702"), "○", "×")
                    CHERRW(46, OUTCNT) = "K1F1342"
                    CHERRW(130, OUTCNT) = Val(dbReader("tb1_H01703")).ToString("#,0")
                    CHERRW(214, OUTCNT) = Val(dbReader("tb2_H05703")).ToString("#,0")
                    CHERRW(298, OUTCNT) = If(dbReader("tb1_H01703") >= dbReader("tb2_H05703"), "○", "×")
                    CHERRW(48, OUTCNT) = "K1F1344"
                    CHERRW(132, OUTCNT) = Val(dbReader("tb1_H01704")).ToString("#,0")
                    CHERRW(216, OUTCNT) = Val(dbReader("tb2_H05704")).ToString("#,0")
                    ' The last verdict uses the same ≥ rule. For example, 0 against 0 still gives
                    ' ○.
                    CHERRW(300, OUTCNT) = If(dbReader("tb1_H01704") >= dbReader("tb2_H05704"), "○", "×")
                End While
            End If

            ' Disposing here and clearing the variable lets the Finally block skip the reader on
            ' the normal path.
            dbReader.Dispose()
            dbReader = Nothing
            Exit Try

        Catch ex As Exception
            ' Wrapping the error with this method's name separates its failures from CHK6's in a
            ' combined log.
            Throw New Exception("基021F1続CHK7 " + ex.Message, ex)
        Finally
            ' Only a reader left open by an exception reaches this Dispose.
            If dbReader IsNot Nothing Then
                dbReader.Dispose()
            End If

        End Try
        基021F1続CHK7 = True

    End Function

End Class
