' Runs data checks on the 様式2-3附表 forms and appends one result row per matching insurer record to
' the shared array CHERRW. Each function builds a SELECT that is filtered by the global year,
' prefecture and insurer values and by the g選択 mode, runs it through dbj.ExecuteSql2, and reads
' the records in order. For each record it increments the shared counter OUTCNT, grows CHERRW by
' one row, and fills that row's header slots. For each checked item it then fills four slots: the
' item code at k, the left value at k+84, the right value at k+168 and a ○/× verdict at k+252.
' Because OUTCNT and CHERRW are not reset here, the rows from successive calls pile up in the
' order the functions are called.
Imports System.Data.Odbc
Partial Public Class ClsCheck

    '      エラーリスト配列
    '      (0,x)=年度
    '      (1,x)=都道府県番号
    '      (2,x)=保険者番号
    '      (3,x)=帳票ID(メニューのタブ番号)
    '      (4,x)=帳票名

    '**********************************************************************************
    '関　数　名：基023F1続CHK7
    '
    '戻　り　値：Boolean
    '
    '機能説明　：様式2-3附表(その1)続のチェック（7.一般病床何倍補助率適用額(2018)）
    '           一般病床(再掲)短期滞在一般病床(再掲)介護医療院
    '
    '引　　数：g選択(0:保険者選択   1:都道府県内全部)
    '
    '備　　考：
    '**********************************************************************************
    Public Function 基023F1続CHK7(ByVal g選択 As Integer) As Boolean

        Dim SelRec As OdbcDataReader = Nothing      'データリーダーオブジェクト
        Dim strSQL As String = ""

        'SQL作成
        strSQL = "SELECT "

        ' Each column gets a tb1_/tb2_ alias so the reader can fetch it by a unique name, even
        ' though both tables share the key column names.
        strSQL += " tb1.年度 As tb1_年度"
        strSQL += ", tb1.都道府県番号 As tb1_都道府県番号"
        strSQL += ", tb1.保険者番号 As tb1_保険者番号"
        strSQL += ", tb1.H01501 As tb1_H01501"         'H015 一般病床
        strSQL += ", tb1.H01502 As tb1_H01502"         'H015 一般病床(再掲)短期滞在一般病床(再掲)13番
        strSQL += ", tb1.H01503 As tb1_H01503"         'H015 一般病床(再掲)重症度、医療・看護必要度加算対象病床
        strSQL += ", tb1.H01504 As tb1_H01504"         'H015 一般病床(再掲)上記以外の病床
        strSQL += ", tb1.H01701 As tb1_H01701"         'H017 介護医療院
        strSQL += ", tb1.H01702 As tb1_H01702"         'H017 介護医療院(再掲)主としてⅠに対するもの
        strSQL += ", tb1.H01703 As tb1_H01703"         'H017 介護医療院(再掲)主としてⅡに対するもの
        strSQL += ", tb1.H01704 As tb1_H01704"         'H017 介護医療院(再掲)主としてⅢに対するもの

        strSQL += ", tb2.H05501 As tb2_H05501"         'H055 一般病床
        strSQL += ", tb2.H05502 As tb2_H05502"         'H055 一般病床(再掲)短期滞在一般病床(再掲)51番
        strSQL += ", tb2.H05503 As tb2_H05503"         'H055 一般病床(再掲)重症度、医療・看護必要度加算対象病床
        strSQL += ", tb2.H05504 As tb2_H05504"         'H055 一般病床(再掲)上記以外の病床
        strSQL += ", tb2.H05701 As tb2_H05701"         'H057 介護医療院
        strSQL += ", tb2.H05702 As tb2_H05702"         'H057 介護医療院(再掲)主としてⅠに対するもの
        strSQL += ", tb2.H05703 As tb2_H05703"         'H057 介護医療院(再掲)主としてⅡに対するもの
        strSQL += ", tb2.H05704 As tb2_H05704"         'H057 介護医療院(再掲)主としてⅢに対するもの

        'FROM部
        strSQL += " FROM 様式23HF01N As tb1 "
        ' The inner join keeps only insurers that have a row in both tables for the same year,
        ' prefecture and insurer number, so an insurer missing from either table gets no result
        ' row.
        strSQL += " INNER JOIN 様式23HF012N As tb2 On tb1.年度 =  tb2.年度 AND tb1.都道府県番号 =  tb2.都道府県番号 AND tb1.保険者番号 =  tb2.保険者番号"

        '都道府県が選択された場合
        'WHERE部(条件)
        strSQL += " where tb1.年度='" & gﾈﾝﾄﾞ & "'"
        ' The year is placed inside quotes as a string literal, while the prefecture number is
        ' placed unquoted as a number.
        strSQL += " AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & ""
        ' g選択 is written into the SQL as a literal, so the database evaluates the mode itself. For
        ' example, g選択=1 gives "((1=0 AND …) OR (1=1 AND (select SEL …)=1))", so only the second
        ' branch can match. Any value other than 0 or 1 makes both branches false and returns no
        ' rows.
        strSQL += " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ")"
        strSQL += " OR ("
        strSQL += "" & g選択 & "=1 AND (select SEL"
        strSQL += " from 保険者マスタ"
        ' If no 保険者マスタ row matches, the subquery yields NULL, the "=1" test is not true, and that
        ' insurer is excluded in mode 1.
        strSQL += " where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1))"
        strSQL += " "

        基023F1続CHK7 = False

        ' The result is set to False before this block, but the Catch rethrows, so a caller only
        ' ever sees True or an exception.
        Try
            'SQL実行
            SelRec = dbj.ExecuteSql2(strSQL)
            '該当データ無し？
            If SelRec.HasRows = True Then
                While SelRec.Read = True
                    ' The year is converted to Date before OUTCNT changes, so a year that cannot
                    ' convert throws before a half-filled row is added.
                    Dim gfyear As Date = SelRec("tb1_年度")

                    OUTCNT += 1
                    ' ReDim Preserve may only resize the last dimension, so the 0–400 slot
                    ' dimension must stay fixed while the row dimension grows to hold the new row
                    ' at index OUTCNT.
                    ReDim Preserve CHERRW(400, OUTCNT)

                    CHERRW(dc.年度, OUTCNT) = SelRec("tb1_年度")                      '年度
                    CHERRW(dc.都道府県番号, OUTCNT) = SelRec("tb1_都道府県番号")          '都道府県番号
                    CHERRW(dc.保険者番号, OUTCNT) = SelRec("tb1_保険者番号")          '保険者番号
                    ' Report ID 14 and this form name are the same ones 基023F1続CHK8 writes, so
                    ' rows from both checks are labelled as the same form.
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = 14                             '帳票ID
                    CHERRW(dc.様式名, OUTCNT) = "様式2-3附表(その1)続"             '帳票名


                    ' The slots for one item sit 84 apart. Here the code goes to 14, tb1 to 98,
                    ' tb2 to 182 and the verdict to 266, which is 14 plus 0, 84, 168 and 252.
                    CHERRW(14, OUTCNT) = "K3F1240"
                    ' Val gives a Double, and "#,0" adds thousands separators with no decimals.
                    ' For example, 1234567 is written as "1,234,567".
                    CHERRW(98, OUTCNT) = Val(SelRec("tb1_H01501")).ToString("#,0")
                    CHERRW(182, OUTCNT) = Val(SelRec("tb2_H05501")).ToString("#,0")
                    ' The raw reader values are compared, not the formatted text. For example, tb1
                    ' 500 and tb2 300 give ○, tb1 300 and tb2 300 give ○, and tb1 200 and tb2 300
                    ' give ×.
                    CHERRW(266, OUTCNT) = If(SelRec("tb1_H01501") >= SelRec("tb2_H05501"), "○", "×")


                    CHERRW(18, OUTCNT) = "K3F1242"
                    CHERRW(102, OUTCNT) = Val(SelRec("tb1_H01502")).ToString("#,0")
                    CHERRW(186, OUTCNT) = Val(SelRec("tb2_H05502")).ToString("#,0")
                    CHERRW(270, OUTCNT) = If(SelRec("tb1_H01502") >= SelRec("tb2_H05502"), "○", "×")


                    CHERRW(22, OUTCNT) = "K3F1244"
                    CHERRW(106, OUTCNT) = Val(SelRec("tb1_H01503")).ToString("#,0")
                    CHERRW(190, OUTCNT) = Val(SelRec("tb2_H05503")).ToString("#,0")
                    CHERRW(274, OUTCNT) = If(SelRec("tb1_H01503") >= SelRec("tb2_H05503"), "○", "×")


                    CHERRW(26, OUTCNT) = "K3F1246"
                    CHERRW(110, OUTCNT) = Val(SelRec("tb1_H01504")).ToString("#,0")
                    CHERRW(194, OUTCNT) = Val(SelRec("tb2_H05504")).ToString("#,0")
                    CHERRW(278, OUTCNT) = If(SelRec("tb1_H01504") >= SelRec("tb2_H05504"), "○", "×")




                    ' The code slots jump from 26 to 42, so this check leaves slots 28–40 and
                    ' their offset partners unset on the row.
                    CHERRW(42, OUTCNT) = "K3F1254"
                    CHERRW(126, OUTCNT) = Val(SelRec("tb1_H01701")).ToString("#,0")
                    CHERRW(210, OUTCNT) = Val(SelRec("tb2_H05701")).ToString("#,0")
                    CHERRW(294, OUTCNT) = If(SelRec("tb1_H01701") >= SelRec("tb2_H05701"), "○", "×")


                    CHERRW(44, OUTCNT) = "K3F1256"
                    CHERRW(128, OUTCNT) = Val(SelRec("tb1_H01702")).ToString("#,0")
                    CHERRW(212, OUTCNT) = Val(SelRec("tb2_H05702")).ToString("#,0")
                    CHERRW(296, OUTCNT) = If(SelRec("tb1_H01702") >= SelRec("tb2_H05702"), "○", "×")


                    CHERRW(46, OUTCNT) = "K3F1258"
                    CHERRW(130, OUTCNT) = Val(SelRec("tb1_H01703")).ToString("#,0")
                    CHERRW(214, OUTCNT) = Val(SelRec("tb2_H05703")).ToString("#,0")
                    CHERRW(298, OUTCNT) = If(SelRec("tb1_H01703") >= SelRec("tb2_H05703"), "○", "×")

                    CHERRW(48, OUTCNT) = "K3F1260"
                    CHERRW(132, OUTCNT) = Val(SelRec("tb1_H01704")).ToString("#,0")
                    CHERRW(216, OUTCNT) = Val(SelRec("tb2_H05704")).ToString("#,0")
                    CHERRW(300, OUTCNT) = If(SelRec("tb1_H01704") >= SelRec("tb2_H05704"), "○", "×")

                End While
            End If
            ' The reader is set to Nothing after disposal so the Finally block does not dispose it
            ' a second time on the normal path.
            SelRec.Dispose()
            SelRec = Nothing

        Catch ex As Exception
            ' The function name is prefixed to the message and the original exception is kept as
            ' the InnerException, so the caller can tell which check failed.
            Throw New System.Exception("基023F1続CHK7 " & ex.Message, ex)
        Finally
            ' On the error path this disposes the reader before the wrapped exception leaves the
            ' function.
            If Not SelRec Is Nothing Then
                SelRec.Dispose()
            End If
        End Try
        基023F1続CHK7 = True

    End Function

    '**********************************************************************************
    '関　数　名：基023F1続CHK8
    '
    '戻　り　値：Boolean
    '
    '機能説明　：様式2-3附表(その1)続のチェック（8.一般病床何倍補助率適用額(1013)）
    '           一般病床(再掲)短期滞在一般病床(再掲)介護医療院
    '
    '引　　数：g選択(0:保険者選択   1:都道府県内全部)
    '
    '備　　考：
    '**********************************************************************************
    Public Function 基023F1続CHK8(ByVal g選択 As Integer) As Boolean

        Dim SelRec As OdbcDataReader = Nothing      'データリーダーオブジェクト
        Dim strSQL As String = ""

        'SQL作成
        strSQL = "SELECT "

        strSQL += " tb1.年度 As tb1_年度"
        strSQL += ", tb1.都道府県番号 As tb1_都道府県番号"
        strSQL += ", tb1.保険者番号 As tb1_保険者番号"
        strSQL += ", tb1.H01801 As tb1_H01801"         'H018 一般病床
        strSQL += ", tb1.H01802 As tb1_H01802"         'H018 一般病床(再掲)短期滞在一般病床(再掲)64番
        strSQL += ", tb1.H01803 As tb1_H01803"         'H018 一般病床(再掲)重症度、医療・看護必要度加算対象病床
        strSQL += ", tb1.H01804 As tb1_H01804"         'H018 一般病床(再掲)上記以外の病床
        strSQL += ", tb1.H01901 As tb1_H01901"         'H019 介護医療院
        strSQL += ", tb1.H01902 As tb1_H01902"         'H019 介護医療院(再掲)主としてⅠに対するもの
        strSQL += ", tb1.H01903 As tb1_H01903"         'H019 介護医療院(再掲)主としてⅡに対するもの
        strSQL += ", tb1.H01904 As tb1_H01904"         'H019 介護医療院(再掲)主としてⅢに対するもの

        strSQL += ", tb2.H05801 As tb2_H05801"         'H058 一般病床
        strSQL += ", tb2.H05802 As tb2_H05802"         'H058 一般病床(再掲)短期滞在一般病床(再掲)81番
        strSQL += ", tb2.H05803 As tb2_H05803"         'H058 一般病床(再掲)重症度、医療・看護必要度加算対象病床
        strSQL += ", tb2.H05804 As tb2_H05804"         'H058 一般病床(再掲)上記以外の病床
        strSQL += ", tb2.H05901 As tb2_H05901"         'H059 介護医療院
        strSQL += ", tb2.H05902 As tb2_H05902"         'H059 介護医療院(再掲)主としてⅠに対するもの
        strSQL += ", tb2.H05903 As tb2_H05903"         'H059 介護医療院(再掲)主としてⅡに対するもの
        strSQL += ", tb2.H05904 As tb2_H05904"         'H059 介護医療院(再掲)主としてⅢに対するもの

        'FROM部
        strSQL += " FROM 様式23HF01N As tb1 "
        ' The join and key columns are the same as in 基023F1続CHK7. Only the compared column groups
        ' differ: H018/H019 against H058/H059.
        strSQL += " INNER JOIN 様式23HF012N As tb2 On tb1.年度 =  tb2.年度 AND tb1.都道府県番号 =  tb2.都道府県番号 AND tb1.保険者番号 =  tb2.保険者番号"


        '都道府県が選択された場合
        'WHERE部(条件)
        strSQL += " where tb1.年度='" & gﾈﾝﾄﾞ & "'"
        strSQL += " AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & ""
        ' The same mode filter as in 基023F1続CHK7 applies. Mode 0 selects the single insurer in
        ' gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, and mode 1 selects every insurer in the prefecture whose master SEL is 1.
        strSQL += " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ")"
        strSQL += " OR ("
        strSQL += "" & g選択 & "=1 AND (select SEL"
        strSQL += " from 保険者マスタ"
        strSQL += " where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1))"
        strSQL += " "


        基023F1続CHK8 = False

        ' As in 基023F1続CHK7, False is never returned, because errors are rethrown after the reader
        ' is cleaned up.
        Try
            'SQL実行
            SelRec = dbj.ExecuteSql2(strSQL)
            '該当データ無し？
            If SelRec.HasRows = True Then
                While SelRec.Read = True
                    Dim gfyear As Date = SelRec("tb1_年度")

                    OUTCNT += 1
                    ' The new row is appended after whatever rows earlier checks added, because
                    ' OUTCNT carries over between calls.
                    ReDim Preserve CHERRW(400, OUTCNT)

                    CHERRW(dc.年度, OUTCNT) = SelRec("tb1_年度")                      '年度
                    CHERRW(dc.都道府県番号, OUTCNT) = SelRec("tb1_都道府県番号")          '都道府県番号
                    CHERRW(dc.保険者番号, OUTCNT) = SelRec("tb1_保険者番号")          '保険者番号
                    ' Report ID 14 is shared with 基023F1続CHK7, which keeps these rows grouped
                    ' under the same form.
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = 14                             '帳票ID
                    CHERRW(dc.様式名, OUTCNT) = "様式2-3附表(その1)続"             '帳票名


                    ' The same 84-slot spacing applies: code at 6, tb1 at 90, tb2 at 174 and the
                    ' verdict at 258.
                    CHERRW(6, OUTCNT) = "K3F1268"
                    CHERRW(90, OUTCNT) = Val(SelRec("tb1_H01801")).ToString("#,0")
                    CHERRW(174, OUTCNT) = Val(SelRec("tb2_H05801")).ToString("#,0")
                    CHERRW(258, OUTCNT) = If(SelRec("tb1_H01801") >= SelRec("tb2_H05801"), "○", "×")


                    CHERRW(8, OUTCNT) = "K3F1270"
                    CHERRW(92, OUTCNT) = Val(SelRec("tb1_H01802")).ToString("#,0")
                    CHERRW(176, OUTCNT) = Val(SelRec("tb2_H05802")).ToString("#,0")
                    CHERRW(260, OUTCNT) = If(SelRec("tb1_H01802") >= SelRec("tb2_H05802"), "○", "×")


                    CHERRW(10, OUTCNT) = "K3F1272"
                    CHERRW(94, OUTCNT) = Val(SelRec("tb1_H01803")).ToString("#,0")
                    CHERRW(178, OUTCNT) = Val(SelRec("tb2_H05803")).ToString("#,0")
                    CHERRW(262, OUTCNT) = If(SelRec("tb1_H01803") >= SelRec("tb2_H05803"), "○", "×")


                    CHERRW(12, OUTCNT) = "K3F1274"
                    CHERRW(96, OUTCNT) = Val(SelRec("tb1_H01804")).ToString("#,0")
                    CHERRW(180, OUTCNT) = Val(SelRec("tb2_H05804")).ToString("#,0")
                    CHERRW(264, OUTCNT) = If(SelRec("tb1_H01804") >= SelRec("tb2_H05804"), "○", "×")


                    ' The code slots jump from 12 to 20, leaving slots 14–18 unset by this check.
                    CHERRW(20, OUTCNT) = "K3F1282"
                    CHERRW(104, OUTCNT) = Val(SelRec("tb1_H01901")).ToString("#,0")
                    CHERRW(188, OUTCNT) = Val(SelRec("tb2_H05901")).ToString("#,0")
                    CHERRW(272, OUTCNT) = If(SelRec("tb1_H01901") >= SelRec("tb2_H05901"), "○", "×")


                    ' Slots 22–26 are also used by 基023F1続CHK7, but each call writes to its own
                    ' new row, so the values do not overwrite each other.
                    CHERRW(22, OUTCNT) = "K3F1284"
                    CHERRW(106, OUTCNT) = Val(SelRec("tb1_H01902")).ToString("#,0")
                    CHERRW(190, OUTCNT) = Val(SelRec("tb2_H05902")).ToString("#,0")
                    CHERRW(274, OUTCNT) = If(SelRec("tb1_H01902") >= SelRec("tb2_H05902"), "○", "×")


                    CHERRW(24, OUTCNT) = "K3F1286"
                    CHERRW(108, OUTCNT) = Val(SelRec("tb1_H01903")).ToString("#,0")
                    CHERRW(192, OUTCNT) = Val(SelRec("tb2_H05903")).ToString("#,0")
                    CHERRW(276, OUTCNT) = If(SelRec("tb1_H01903") >= SelRec("tb2_H05903"), "○", "×")


                    CHERRW(26, OUTCNT) = "K3F1288"
                    CHERRW(110, OUTCNT) = Val(SelRec("tb1_H01904")).ToString("#,0")
                    CHERRW(194, OUTCNT) = Val(SelRec("tb2_H05904")).ToString("#,0")
                    CHERRW(278, OUTCNT) = If(SelRec("tb1_H01904") >= SelRec("tb2_H05904"), "○", "×")


                End While
            End If
            ' The reader is disposed and cleared here so the Finally block skips a second
            ' disposal.
            SelRec.Dispose()
            SelRec = Nothing

        Catch ex As Exception
            ' The name prefix identifies this check in the wrapped error message, and the original
            ' exception is kept inside it.
            Throw New System.Exception("基023F1続CHK8 " & ex.Message, ex)
        Finally
            If Not SelRec Is Nothing Then
                SelRec.Dispose()
            End If
        End Try
        基023F1続CHK8 = True

    End Function

    '**********************************************************************************
    '関　数　名：基023F2CHK
    '
    '戻　り　値：Boolean
    '
    '機能説明　：様式2-3附表(その2)のチェック（1.本表の対象となる「検診・保健指導等の内容」が、
    '           別紙様式1の対象者に対する通知において定められた自治体補助の基準に適合しているか）
    '
    '引　　数：g選択(0:保険者選択   1:都道府県内全部)
    '
    '備　　考：
    '**********************************************************************************
    Public Function 基023F2CHK(ByVal g選択 As Integer) As Boolean

        Dim SelRec As OdbcDataReader = Nothing      'データリーダーオブジェクト
        Dim strSQL As String = ""

        'SQL作成
        strSQL = "SELECT "
        strSQL += " tb1.年度 As tb1_年度"
        strSQL += ", tb1.都道府県番号 As tb1_都道府県番号"
        strSQL += ", tb1.保険者番号 As tb1_保険者番号"
        strSQL += ", tb1.H001 As tb1_H001"               'H001

        ' This check reads a single table with no join, so every insurer record that passes the
        ' filter produces a row.
        strSQL += " FROM 様式23HF02 As tb1 "
        '都道府県が選択された場合
        'WHERE部(条件)
        strSQL += " where tb1.年度='" & gﾈﾝﾄﾞ & "'"
        strSQL += " AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & ""
        ' This uses the same mode filter as the checks above, so g選択 values other than 0 or 1
        ' return no rows.
        strSQL += " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ")"
        strSQL += " OR ("
        strSQL += "" & g選択 & "=1 AND (select SEL"
        strSQL += " from 保険者マスタ"
        strSQL += " where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1))"
        strSQL += " "

        基023F2CHK = False

        Try
            'SQL実行
            SelRec = dbj.ExecuteSql2(strSQL)
            '該当データ無し？
            If SelRec.HasRows = True Then
                While SelRec.Read = True
                    Dim gfyear As Date = SelRec("tb1_年度")

                    OUTCNT += 1
                    ' The array grows by one row per record, and the 400-slot first dimension
                    ' stays unchanged.
                    ReDim Preserve CHERRW(400, OUTCNT)

                    CHERRW(dc.年度, OUTCNT) = SelRec("tb1_年度")                      '年度
                    CHERRW(dc.都道府県番号, OUTCNT) = SelRec("tb1_都道府県番号")          '都道府県番号
                    CHERRW(dc.保険者番号, OUTCNT) = SelRec("tb1_保険者番号")          '保険者番号
                    ' Report ID 15 separates these rows from the 附表(その1)続 rows, which use 14.
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = 15                             '帳票ID
                    CHERRW(dc.様式名, OUTCNT) = "様式2-3附表(その2)"             '帳票名

                    CHERRW(5, OUTCNT) = "K1F2001"
                    CHERRW(89, OUTCNT) = Val(SelRec("tb1_H001")).ToString("#,0")
                    ' The right-hand slot holds the text of the accepted answers rather than a
                    ' value read from a second table.
                    CHERRW(173, OUTCNT) = "「１」・「２」"
                    ' Only an H001 of exactly 1 or 2 passes. For example, 1 gives ○ while 0 or 3
                    ' gives ×. The verdict is at 257, which is code slot 5 plus 252.
                    CHERRW(257, OUTCNT) = If(SelRec("tb1_H001") = 1 Or SelRec("tb1_H001") = 2, "○", "×")

                End While
            End If
            ' Clearing the reader after disposal keeps the Finally block from disposing it again.
            SelRec.Dispose()
            SelRec = Nothing

        Catch ex As Exception
            Throw New System.Exception("基023F2CHK " & ex.Message, ex)
        Finally
            If Not SelRec Is Nothing Then
                SelRec.Dispose()
            End If
        End Try
        ' The function is reached only when no exception was thrown, so it returns True; the False
        ' set earlier is never returned.
        Return True

    End Function

    '**********************************************************************************
    '関　数　名：基023F2続CHK
    '
    '戻　り　値：Boolean
    '
    '機能説明　：様式2-3附表(その2)続のチェック（1.本表の対象となる「検診・保健指導等の内容」が、
    '           別紙様式1の複数の対象者を選択し、「その他」の検診・保健指導等を実施している場合、
    '           その他の具体的な内容が記載されているか）
    '引　　数：g選択(0:保険者選択   1:都道府県内全部)
    '
    '備　　考：
    '**********************************************************************************
    Public Function 基023F2続CHK(ByVal g選択 As Integer) As Boolean

        Dim SelRec As OdbcDataReader = Nothing      'データリーダーオブジェクト
        Dim strSQL As String = ""

        'SQL作成
        strSQL = "SELECT "
        strSQL += " tb1.年度 As tb1_年度"
        strSQL += ", tb1.都道府県番号 As tb1_都道府県番号"
        strSQL += ", tb1.保険者番号 As tb1_保険者番号"
        strSQL += ", tb1.H001 As tb1_H001"               'H001

        ' This reads 様式23HF02N instead of 様式23HF02 but applies the same H001 test and item code as
        ' 基023F2CHK.
        strSQL += " FROM 様式23HF02N As tb1 "
        '都道府県が選択された場合
        'WHERE部(条件)
        strSQL += " where tb1.年度='" & gﾈﾝﾄﾞ & "'"
        strSQL += " AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & ""
        strSQL += " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ")"
        strSQL += " OR ("
        strSQL += "" & g選択 & "=1 AND (select SEL"
        strSQL += " from 保険者マスタ"
        strSQL += " where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1))"
        strSQL += " "

        基023F2続CHK = False

        Try
            'SQL実行
            SelRec = dbj.ExecuteSql2(strSQL)
            '該当データ無し？
            If SelRec.HasRows = True Then
                While SelRec.Read = True
                    Dim gfyear As Date = SelRec("tb1_年度")

                    OUTCNT += 1
                    ReDim Preserve CHERRW(400, OUTCNT)

                    CHERRW(dc.年度, OUTCNT) = SelRec("tb1_年度")                      '年度
                    CHERRW(dc.都道府県番号, OUTCNT) = SelRec("tb1_都道府県番号")          '都道府県番号
                    CHERRW(dc.保険者番号, OUTCNT) = SelRec("tb1_保険者番号")          '保険者番号
                    ' Report ID 16 keeps these rows apart from the ID 15 rows written by
                    ' 基023F2CHK.
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = 16                             '帳票ID
                    CHERRW(dc.様式名, OUTCNT) = "様式2-3附表(その2)続"             '帳票名

                    CHERRW(5, OUTCNT) = "K1F2001"
                    CHERRW(89, OUTCNT) = Val(SelRec("tb1_H001")).ToString("#,0")
                    CHERRW(173, OUTCNT) = "「１」・「２」"
                    ' An H001 of exactly 1 or 2 gives ○ and anything else gives ×. For example, 2
                    ' passes and 4 fails.
                    CHERRW(257, OUTCNT) = If(SelRec("tb1_H001") = 1 Or SelRec("tb1_H001") = 2, "○", "×")

                End While
            End If
            SelRec.Dispose()
            SelRec = Nothing

        Catch ex As Exception
            ' The name prefix marks which check raised the error, and the original exception is
            ' kept as the inner one.
            Throw New System.Exception("基023F2続CHK " & ex.Message, ex)
        Finally
            If Not SelRec Is Nothing Then
                SelRec.Dispose()
            End If
        End Try
        ' Success is signalled with True; failures leave the function as exceptions instead.
        Return True
    End Function

End Class
