' Runs two consistency checks over supplementary form tables and records one result row per
' insurer in the shared CHERRW array. Each method builds one SQL query and runs it through
' dbj.ExecuteSql2, then reads the rows in a loop. For each record it raises OUTCNT and widens
' CHERRW, then writes the key columns, a pattern number, the form name and a block of item
' results. Both methods append to the same OUTCNT/CHERRW pair, so results accumulate in the order
' the methods are called. Every comparison writes ○ when the first figure is at least the second
' and × otherwise.
Imports System.Data.Odbc

Partial Public Class ClsCheck

    '*************** 2. 基本情報_( その4：特定疾病及び長期がん以外の疾病等の状況（新規））－【附表】様式第2の1_別紙3(その4)_'31_'21_1
    '***************「様式2-1附表(その4)(基本情報)」様式第2の1_別紙3(その4)2017/5/17以降
    '*************** 「様式2-1附表(その4)(基本情報)」様式第2の1_別紙3(その4)2017/5/17以降
    Public Function 基021F4CHK6(ByVal g選択 As Integer) As Boolean

        ' Checks one row per matching insurer of 様式21HF4 joined with 様式21HF43. For each of twelve
        ' item pairs it stores the item code, the H17 figure, the H19 figure and whether H17 >=
        ' H19.
        Dim Edate As Date
        Dim DR As OdbcDataReader = Nothing
        ' The query is built by concatenation, so each SELECT alias (tb1_/tb2_ prefix) must match
        ' the name read from DR below; a renamed alias makes the reader lookup fail at run time.
        Dim SQLW As String = ""
        SQLW = "SELECT "
        SQLW &= " tb1.年度 As tb1_年度"
        SQLW &= ", tb1.都道府県番号 As tb1_都道府県番号"
        SQLW &= ", tb1.保険者番号 As tb1_保険者番号"
        SQLW &= ", tb2.H17201 As tb2_H17201"
        SQLW &= ", tb2.H19201 As tb2_H19201"
        SQLW &= ", tb2.H17202 As tb2_H17202"
        SQLW &= ", tb2.H19202 As tb2_H19202"
        SQLW &= ", tb2.H17203 As tb2_H17203"
        SQLW &= ", tb2.H19203 As tb2_H19203"
        SQLW &= ", tb2.H17204 As tb2_H17204"
        SQLW &= ", tb2.H19204 As tb2_H19204"
        SQLW &= ", tb2.H17501 As tb2_H17501"
        SQLW &= ", tb2.H19501 As tb2_H19501"
        SQLW &= ", tb2.H17502 As tb2_H17502"
        SQLW &= ", tb2.H19502 As tb2_H19502"
        SQLW &= ", tb2.H17503 As tb2_H17503"
        SQLW &= ", tb2.H19503 As tb2_H19503"
        SQLW &= ", tb2.H17504 As tb2_H17504"
        SQLW &= ", tb2.H19504 As tb2_H19504"
        SQLW &= ", tb2.H17801 As tb2_H17801"
        SQLW &= ", tb2.H19801 As tb2_H19801"
        SQLW &= ", tb2.H17802 As tb2_H17802"
        SQLW &= ", tb2.H19802 As tb2_H19802"
        SQLW &= ", tb2.H17803 As tb2_H17803"
        SQLW &= ", tb2.H19803 As tb2_H19803"
        SQLW &= ", tb2.H17804 As tb2_H17804"
        SQLW &= ", tb2.H19804 As tb2_H19804"
        SQLW &= " FROM 様式21HF4 As tb1 "
        ' The inner join on year, prefecture and insurer number means an insurer missing from
        ' either table yields no row and no result.
        SQLW &= " INNER JOIN 様式21HF43 As tb2 On tb1.年度 =  tb2.年度 AND tb1.都道府県番号 =  tb2.都道府県番号 AND tb1.保険者番号 =  tb2.保険者番号"
        ' The year is compared as a quoted string and the prefecture number as an unquoted number.
        ' g選択 picks the insurer filter: 0 limits to gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, and 1 takes every insurer whose
        ' 保険者マスタ row has SEL=1. Any other value satisfies neither branch, so no rows are returned.
        SQLW &= " where tb1.年度='" & gﾈﾝﾄﾞ & "' AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & _
            " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ")" & _
            " OR (" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "
        基021F4CHK6 = False

        Try
            ' Any query or reader failure jumps to the Catch below, which rethrows. The False set
            ' above is therefore only a default: callers get True or an exception.
            DR = dbj.ExecuteSql2(SQLW)
            If DR.HasRows Then
                While DR.Read
                    Edate = DR("tb1_年度")

                    ' OUTCNT is raised before the resize, so the new record goes into the column
                    ' the counter now names and earlier records stay in place.
                    OUTCNT += 1
                    ' ReDim Preserve can only grow the last dimension, so the first bound stays
                    ' fixed at 400 (item slots 0 to 400) and each record is one index along the
                    ' second dimension.
                    ReDim Preserve CHERRW(400, OUTCNT)
                    CHERRW(dc.年度, OUTCNT) = DR("tb1_年度")
                    CHERRW(dc.都道府県番号, OUTCNT) = DR("tb1_都道府県番号")
                    CHERRW(dc.保険者番号, OUTCNT) = DR("tb1_保険者番号")
                    ' Pattern "5" and the form name identify this check's rows among those added
                    ' by other checks in the same array.
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = "5"
                    CHERRW(dc.様式名, OUTCNT) = "様式2-1附表(その4)"
                    '2017/5/24 HP上でのレイアウト変更に伴う項目追加
                    '項目番号の振り直し
                    CHERRW(29, OUTCNT) = "K1F4277"
                    ' The slots follow a fixed offset from the item code slot c: c+84 holds the
                    ' first figure, c+168 the second and c+252 the ○/× result. For example, code
                    ' slot 29 uses 113, 197 and 281. Val plus "#,0" adds thousands separators and
                    ' rounds to a whole number, so 1234.7 is shown as "1,235".
                    CHERRW(113, OUTCNT) = Val(DR("tb2_H17201")).ToString("#,0")
                    '項目追加
                    CHERRW(197, OUTCNT) = Val(DR("tb2_H19201")).ToString("#,0")
                    '出力結果
                    CHERRW(281, OUTCNT) = If(DR("tb2_H17201") >= DR("tb2_H19201"), "○", "×")
                    ' The twelve code slots run 29, 31, …, 51 in steps of two, so each item's
                    ' value and result slots also fall on every second index.
                    CHERRW(31, OUTCNT) = "K1F4279"
                    CHERRW(115, OUTCNT) = Val(DR("tb2_H17202")).ToString("#,0")
                    '項目追加
                    CHERRW(199, OUTCNT) = Val(DR("tb2_H19202")).ToString("#,0")
                    '出力結果
                    CHERRW(283, OUTCNT) = If(DR("tb2_H17202") >= DR("tb2_H19202"), "○", "×")
                    CHERRW(33, OUTCNT) = "K1F4281"
                    CHERRW(117, OUTCNT) = Val(DR("tb2_H17203")).ToString("#,0")
                    '項目追加
                    CHERRW(201, OUTCNT) = Val(DR("tb2_H19203")).ToString("#,0")
                    '出力結果
                    CHERRW(285, OUTCNT) = If(DR("tb2_H17203") >= DR("tb2_H19203"), "○", "×")
                    CHERRW(35, OUTCNT) = "K1F4283"
                    CHERRW(119, OUTCNT) = Val(DR("tb2_H17204")).ToString("#,0")
                    '項目追加
                    CHERRW(203, OUTCNT) = Val(DR("tb2_H19204")).ToString("#,0")
                    '出力結果
                    CHERRW(287, OUTCNT) = If(DR("tb2_H17204") >= DR("tb2_H19204"), "○", "×")
                    CHERRW(37, OUTCNT) = "K1F4285"
                    CHERRW(121, OUTCNT) = Val(DR("tb2_H17501")).ToString("#,0")
                    '項目追加
                    CHERRW(205, OUTCNT) = Val(DR("tb2_H19501")).ToString("#,0")
                    '出力結果
                    CHERRW(289, OUTCNT) = If(DR("tb2_H17501") >= DR("tb2_H19501"), "○", "×")
                    CHERRW(39, OUTCNT) = "K1F4287"
                    CHERRW(123, OUTCNT) = Val(DR("tb2_H17502")).ToString("#,0")
                    '項目追加
                    CHERRW(207, OUTCNT) = Val(DR("tb2_H19502")).ToString("#,0")
                    '出力結果
                    CHERRW(291, OUTCNT) = If(DR("tb2_H17502") >= DR("tb2_H19502"), "○", "×")
                    CHERRW(41, OUTCNT) = "K1F4289"
                    CHERRW(125, OUTCNT) = Val(DR("tb2_H17503")).ToString("#,0")
                    '項目追加
                    CHERRW(209, OUTCNT) = Val(DR("tb2_H19503")).ToString("#,0")
                    '出力結果
                    CHERRW(293, OUTCNT) = If(DR("tb2_H17503") >= DR("tb2_H19503"), "○", "×")
                    CHERRW(43, OUTCNT) = "K1F4291"
                    CHERRW(127, OUTCNT) = Val(DR("tb2_H17504")).ToString("#,0")
                    '項目追加
                    CHERRW(211, OUTCNT) = Val(DR("tb2_H19504")).ToString("#,0")
                    '出力結果
                    CHERRW(295, OUTCNT) = If(DR("tb2_H17504") >= DR("tb2_H19504"), "○", "×")
                    CHERRW(45, OUTCNT) = "K1F4293"
                    CHERRW(129, OUTCNT) = Val(DR("tb2_H17801")).ToString("#,0")
                    '項目追加
                    CHERRW(213, OUTCNT) = Val(DR("tb2_H19801")).ToString("#,0")
                    '出力結果
                    CHERRW(297, OUTCNT) = If(DR("tb2_H17801") >= DR("tb2_H19801"), "○", "×")
                    CHERRW(47, OUTCNT) = "K1F4295"
                    CHERRW(131, OUTCNT) = Val(DR("tb2_H17802")).ToString("#,0")
                    '項目追加
                    CHERRW(215, OUTCNT) = Val(DR("tb2_H19802")).ToString("#,0")
                    '出力結果
                    CHERRW(299, OUTCNT) = If(DR("tb2_H17802") >= DR("tb2_H19802"), "○", "×")
                    CHERRW(49, OUTCNT) = "K1F4297"
                    CHERRW(133, OUTCNT) = Val(DR("tb2_H17803")).ToString("#,0")
                    '項目追加
                    CHERRW(217, OUTCNT) = Val(DR("tb2_H19803")).ToString("#,0")
                    '出力結果
                    CHERRW(301, OUTCNT) = If(DR("tb2_H17803") >= DR("tb2_H19803"), "○", "×")
                    CHERRW(51, OUTCNT) = "K1F4299"
                    CHERRW(135, OUTCNT) = Val(DR("tb2_H17804")).ToString("#,0")
                    '項目追加
                    CHERRW(219, OUTCNT) = Val(DR("tb2_H19804")).ToString("#,0")
                    '出力結果
                    CHERRW(303, OUTCNT) = If(DR("tb2_H17804") >= DR("tb2_H19804"), "○", "×")
                End While
            End If

            ' Disposing here and clearing DR lets the Finally block skip a second Dispose on the
            ' success path.
            DR.Dispose()
            DR = Nothing
            Return True
        Catch ex As Exception
            ' The method name is put in front of the message so the caller can tell which check
            ' failed; the original exception is kept as InnerException.
            Throw New Exception("基021F4CHK6 " & ex.Message, ex)
        Finally
            ' This covers the exception path, where DR may still be open when the Catch rethrows.
            If Not DR Is Nothing Then
                DR.Dispose()
            End If
        End Try
    End Function

    '*************** 3. 基本情報_( その4：特定疾病及び長期がん以外の疾病等の状況（新規）：続)－【附表】様式第2の1_別紙3(その4)_'31_'21_2
    '***************「様式2-1附表(その4)用(基本情報)」様式第2の1_別紙3(その4)2017/5/17以降
    Public Function 基021F4続CHK3(ByVal g選択 As Integer) As Boolean

        ' Same flow as the check above, but against 様式21HF4N joined with 様式21HF42N under pattern
        ' "6". Its ten items mix two kinds of pair: tb1 H09 against tb2 H13, and tb2 H11 against
        ' tb2 H15.
        Dim Edate As Date
        Dim DR As OdbcDataReader = Nothing
        Dim SQLW As String = ""
        SQLW = "SELECT "
        SQLW &= " tb1.年度 As tb1_年度"
        SQLW &= ", tb1.都道府県番号 As tb1_都道府県番号"
        SQLW &= ", tb1.保険者番号 As tb1_保険者番号"
        SQLW &= ", tb1.H09802 As tb1_H09802"
        SQLW &= ", tb1.H09803 As tb1_H09803"
        SQLW &= ", tb1.H09804 As tb1_H09804"
        SQLW &= ", tb1.H09101 As tb1_H09101"
        SQLW &= ", tb1.H09102 As tb1_H09102"
        SQLW &= ", tb1.H09103 As tb1_H09103"
        SQLW &= ", tb1.H09104 As tb1_H09104"
        SQLW &= ", tb1.H09201 As tb1_H09201"
        SQLW &= ", tb1.H09202 As tb1_H09202"
        SQLW &= ", tb1.H09203 As tb1_H09203"
        SQLW &= ", tb2.H13801 As tb2_H13801"
        SQLW &= ", tb2.H15801 As tb2_H15801"
        SQLW &= ", tb2.H11802 As tb2_H11802"
        SQLW &= ", tb2.H13802 As tb2_H13802"
        SQLW &= ", tb2.H15802 As tb2_H15802"
        SQLW &= ", tb2.H11803 As tb2_H11803"
        SQLW &= ", tb2.H13803 As tb2_H13803"
        SQLW &= ", tb2.H15803 As tb2_H15803"
        SQLW &= ", tb2.H11804 As tb2_H11804"
        SQLW &= ", tb2.H13804 As tb2_H13804"
        SQLW &= ", tb2.H15804 As tb2_H15804"
        SQLW &= ", tb2.H13101 As tb2_H13101"
        SQLW &= ", tb2.H13102 As tb2_H13102"
        SQLW &= ", tb2.H13103 As tb2_H13103"
        SQLW &= ", tb2.H13104 As tb2_H13104"
        SQLW &= ", tb2.H13201 As tb2_H13201"
        SQLW &= ", tb2.H11201 As tb2_H11201"
        SQLW &= ", tb2.H15201 As tb2_H15201"
        SQLW &= ", tb2.H13202 As tb2_H13202"
        SQLW &= ", tb2.H11202 As tb2_H11202"
        SQLW &= ", tb2.H15202 As tb2_H15202"
        SQLW &= ", tb2.H13203 As tb2_H13203"
        SQLW &= ", tb2.H11203 As tb2_H11203"
        SQLW &= ", tb2.H15203 As tb2_H15203"
        ' The join keys and the g選択 filter work as in the check above, so the same three-column
        ' key must exist in both tables for a result row to appear.
        SQLW &= " FROM 様式21HF4N As tb1 "
        SQLW &= " INNER JOIN 様式21HF42N As tb2 On tb1.年度 =  tb2.年度 AND tb1.都道府県番号 =  tb2.都道府県番号 AND tb1.保険者番号 =  tb2.保険者番号"
        ' g選択 is spliced into the SQL text as a literal, so the 0/1 branch is chosen by the
        ' database, not in Visual Basic.
        SQLW &= " where tb1.年度='" & gﾈﾝﾄﾞ & "' AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & _
            " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ")" & _
            " OR (" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "
        基021F4続CHK3 = False

        Try
            DR = dbj.ExecuteSql2(SQLW)
            If DR.HasRows Then
                While DR.Read
                    Edate = DR("tb1_年度")

                    ' This appends to the same counter and array as the check above, so running
                    ' both checks for one insurer adds two separate records.
                    OUTCNT += 1
                    ReDim Preserve CHERRW(400, OUTCNT)
                    CHERRW(dc.年度, OUTCNT) = DR("tb1_年度")
                    CHERRW(dc.都道府県番号, OUTCNT) = DR("tb1_都道府県番号")
                    CHERRW(dc.保険者番号, OUTCNT) = DR("tb1_保険者番号")
                    ' Pattern "6" and the "続" form name set these rows apart from pattern "5",
                    ' even though both fill some of the same item slots (31 to 49).
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = "6"
                    CHERRW(dc.様式名, OUTCNT) = "様式2-1附表(その4)続"
                    '2017/5/24 HP上でのレイアウト変更に伴う項目追加
                    CHERRW(31, OUTCNT) = "K1F4127"
                    ' The offsets are the same as above: code slot c, first figure c+84, second
                    ' c+168, result c+252. For example, slot 31 uses 115, 199 and 283.
                    CHERRW(115, OUTCNT) = Val(DR("tb1_H09101")).ToString("#,0")
                    CHERRW(199, OUTCNT) = Val(DR("tb2_H13101")).ToString("#,0")
                    '出力結果
                    CHERRW(283, OUTCNT) = If(DR("tb1_H09101") >= DR("tb2_H13101"), "○", "×")
                    CHERRW(33, OUTCNT) = "K1F4129"
                    CHERRW(117, OUTCNT) = Val(DR("tb1_H09102")).ToString("#,0")
                    CHERRW(201, OUTCNT) = Val(DR("tb2_H13102")).ToString("#,0")
                    '出力結果
                    CHERRW(285, OUTCNT) = If(DR("tb1_H09102") >= DR("tb2_H13102"), "○", "×")
                    CHERRW(35, OUTCNT) = "K1F4131"
                    CHERRW(119, OUTCNT) = Val(DR("tb1_H09103")).ToString("#,0")
                    CHERRW(203, OUTCNT) = Val(DR("tb2_H13103")).ToString("#,0")
                    '出力結果
                    CHERRW(287, OUTCNT) = If(DR("tb1_H09103") >= DR("tb2_H13103"), "○", "×")
                    CHERRW(37, OUTCNT) = "K1F4133"
                    CHERRW(121, OUTCNT) = Val(DR("tb1_H09104")).ToString("#,0")
                    CHERRW(205, OUTCNT) = Val(DR("tb2_H13104")).ToString("#,0")
                    '出力結果
                    CHERRW(289, OUTCNT) = If(DR("tb1_H09104") >= DR("tb2_H13104"), "○", "×")
                    ' From here the code slots come in adjacent pairs (45/46, 49/50, 53/54). The
                    ' first of each pair compares tb1 H09 with tb2 H13, and the second compares
                    ' tb2 H11 with tb2 H15.
                    CHERRW(45, OUTCNT) = "K1F4141"
                    CHERRW(129, OUTCNT) = Val(DR("tb1_H09201")).ToString("#,0")
                    CHERRW(213, OUTCNT) = Val(DR("tb2_H13201")).ToString("#,0")
                    '出力結果
                    CHERRW(297, OUTCNT) = If(DR("tb1_H09201") >= DR("tb2_H13201"), "○", "×")
                    ' Slot 46 gives 130, 214 and 298 under the same +84/+168/+252 rule.
                    CHERRW(46, OUTCNT) = "K1F4142"
                    CHERRW(130, OUTCNT) = Val(DR("tb2_H11201")).ToString("#,0")
                    CHERRW(214, OUTCNT) = Val(DR("tb2_H15201")).ToString("#,0")
                    '出力結果
                    CHERRW(298, OUTCNT) = If(DR("tb2_H11201") >= DR("tb2_H15201"), "○", "×")
                    CHERRW(49, OUTCNT) = "K1F4145"
                    CHERRW(133, OUTCNT) = Val(DR("tb1_H09202")).ToString("#,0")
                    CHERRW(217, OUTCNT) = Val(DR("tb2_H13202")).ToString("#,0")
                    '出力結果
                    CHERRW(301, OUTCNT) = If(DR("tb1_H09202") >= DR("tb2_H13202"), "○", "×")
                    CHERRW(50, OUTCNT) = "K1F4146"
                    CHERRW(134, OUTCNT) = Val(DR("tb2_H11202")).ToString("#,0")
                    CHERRW(218, OUTCNT) = Val(DR("tb2_H15202")).ToString("#,0")
                    '出力結果
                    CHERRW(302, OUTCNT) = If(DR("tb2_H11202") >= DR("tb2_H15202"), "○", "×")
                    CHERRW(53, OUTCNT) = "K1F4149"
                    CHERRW(137, OUTCNT) = Val(DR("tb1_H09203")).ToString("#,0")
                    CHERRW(221, OUTCNT) = Val(DR("tb2_H13203")).ToString("#,0")
                    '出力結果
                    CHERRW(305, OUTCNT) = If(DR("tb1_H09203") >= DR("tb2_H13203"), "○", "×")
                    CHERRW(54, OUTCNT) = "K1F4150"
                    CHERRW(138, OUTCNT) = Val(DR("tb2_H11203")).ToString("#,0")
                    CHERRW(222, OUTCNT) = Val(DR("tb2_H15203")).ToString("#,0")
                    '出力結果
                    CHERRW(306, OUTCNT) = If(DR("tb2_H11203") >= DR("tb2_H15203"), "○", "×")
                End While
            End If

            ' As in the first check, disposing and clearing DR before returning keeps the Finally
            ' block from disposing it again.
            DR.Dispose()
            DR = Nothing
            Return True
        Catch ex As Exception
            ' The method name goes in front of the message so a failure in this continuation check
            ' can be told apart from the first one.
            Throw New Exception("基021F4続CHK3 " & ex.Message, ex)
        Finally
            If Not DR Is Nothing Then
                DR.Dispose()
            End If
        End Try
    End Function

End Class
