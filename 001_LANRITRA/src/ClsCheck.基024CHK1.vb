' Two record checks read rows of table 様式24H0 for the current year and prefecture, and append one
' result row per record to the shared array CHERRW, using the shared counter OUTCNT as the row
' index. Each result row holds the record keys, a fixed pattern number and the form name, then for
' each check a code, the displayed value, the comparand or allowed range, and a ○/× verdict. No
' record is skipped: every row read yields a result row whether its checks pass or fail. The two
' methods are independent, so calling both appends two result rows per record. Each returns True
' once its reader is drained, and rethrows any failure with its own name prefixed to the message.
Partial Public Class ClsCheck
#Region "帳票精査"
    'PG-ID：K021
    '精査名：基本情報の事業年度終了時点において記録した出産の件数が平成１５年度以後の総出産件数と適等であること。
    Public Function 基024CHK1(ByVal g選択 As Integer) As Boolean
        Dim jday As New DateTime
        Dim dr As Odbc.OdbcDataReader = Nothing
        Dim SQL As String = ""
        ' Every selected column is aliased with a tb1_ prefix, and the loop below reads values
        ' only by these aliases, so a column added here must be read under its aliased name.
        SQL = "SELECT "
        SQL = SQL & " tb1.年度 As tb1_年度"
        SQL = SQL & ", tb1.都道府県番号 As tb1_都道府県番号"
        SQL = SQL & ", tb1.保険者番号 As tb1_保険者番号"
        SQL = SQL & ", tb1.H041 As tb1_H041"
        SQL = SQL & ", tb1.H022 As tb1_H022"
        SQL = SQL & ", tb1.H011 As tb1_H011"
        SQL = SQL & ", tb1.H012 As tb1_H012"
        SQL = SQL & ", tb1.H013 As tb1_H013"
        SQL = SQL & ", tb1.H013A As tb1_H013A"
        SQL = SQL & ", tb1.H023 As tb1_H023"
        SQL = SQL & ", tb1.H023A As tb1_H023A"
        SQL = SQL & ", tb1.H014 As tb1_H014"
        SQL = SQL & ", tb1.H014A As tb1_H014A"
        SQL = SQL & ", tb1.H024 As tb1_H024"
        SQL = SQL & ", tb1.H024A As tb1_H024A"
        SQL = SQL & ", tb1.H015 As tb1_H015"
        SQL = SQL & ", tb1.H015A As tb1_H015A"
        SQL = SQL & ", tb1.H025 As tb1_H025"
        SQL = SQL & ", tb1.H025A As tb1_H025A"
        SQL = SQL & ", tb1.H017 As tb1_H017"
        SQL = SQL & ", tb1.H027 As tb1_H027"
        SQL = SQL & ", tb1.H018 As tb1_H018"
        SQL = SQL & ", tb1.H028 As tb1_H028"
        SQL = SQL & ", tb1.H019 As tb1_H019"
        SQL = SQL & ", tb1.H029 As tb1_H029"
        SQL = SQL & ", tb1.H013B As tb1_H013B"
        SQL = SQL & ", tb1.H023B As tb1_H023B"
        SQL = SQL & ", tb1.H014B As tb1_H014B"
        SQL = SQL & ", tb1.H024B As tb1_H024B"
        SQL = SQL & ", tb1.H015B As tb1_H015B"
        SQL = SQL & ", tb1.H025B As tb1_H025B"
        SQL = SQL & " FROM 様式24H0 As tb1 "
        ' g選択 is spliced into the SQL as a literal, so it picks the branch on the server. With 0,
        ' only the row for insurer gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ matches. With 1, every insurer in the prefecture
        ' whose 保険者マスタ row has SEL=1 matches. Any other value satisfies neither branch and returns
        ' no rows. 年度 is compared as a quoted string and 都道府県番号 as a bare number.
        SQL = SQL & " where tb1.年度='" & gﾈﾝﾄﾞ & "' AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") OR (" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "

        基024CHK1 = False
        Try
            ' An empty result is not an error: HasRows is False, the loop is skipped and nothing
            ' is appended to CHERRW.
            dr = dbj.ExecuteSql2(SQL)
            If dr.HasRows = True Then
                ' The loop runs while Read returns True, which means once for each matching
                ' record.
                Do Until dr.Read <> True
                    jday = dr("tb1_年度")
                    'エラー内容
                    OUTCNT = OUTCNT + 1
                    ' ReDim Preserve can grow only the last dimension of a multi-dimensional
                    ' array. The first bound must therefore stay 400 in every routine that resizes
                    ' CHERRW, or the resize fails at run time.
                    ReDim Preserve CHERRW(400, OUTCNT)
                    CHERRW(dc.年度, OUTCNT) = dr("tb1_年度")   '年度
                    CHERRW(dc.都道府県番号, OUTCNT) = dr("tb1_都道府県番号")   '都道府県番号
                    CHERRW(dc.保険者番号, OUTCNT) = dr("tb1_保険者番号")   '保険者番号
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = 28 '項目長 
                    CHERRW(dc.様式名, OUTCNT) = "様式第２－４号"     '様式
                    ' Each check fills four cells spaced 84 apart: the check code at column N, the
                    ' displayed value at N+84, the comparand or allowed range at N+168, and the
                    ' ○/× verdict at N+252. For example, K021001 uses 5, 89, 173 and 257.
                    CHERRW(5, OUTCNT) = "K021001"            '精査CODE
                    ' Val converts the field to a number and "#,0" formats it with thousands
                    ' separators and no decimals, so 1234 is shown as "1,234".
                    CHERRW(89, OUTCNT) = Val(dr("tb1_H041")).ToString("#,0")
                    CHERRW(173, OUTCNT) = "｢1｣･｢2｣･｢3｣"
                    ' H041 passes only when it equals exactly 1, 2 or 3, and cell 173 shows that
                    ' allowed set. Any other value, such as 0 or 4, gets ×.
                    CHERRW(257, OUTCNT) = If((dr("tb1_H041") = 1 Or dr("tb1_H041") = 2 Or dr("tb1_H041") = 3), "○", "×")
                    CHERRW(6, OUTCNT) = "K021002"            '精査CODE
                    CHERRW(90, OUTCNT) = Val(dr("tb1_H022")).ToString("#,0")
                    CHERRW(174, OUTCNT) = "０　～ １００"
                    ' The range is inclusive at both ends: 0 and 100 pass, while -1 and 101 fail.
                    CHERRW(258, OUTCNT) = If((dr("tb1_H022") >= 0 And dr("tb1_H022") <= 100), "○", "×")
                    CHERRW(27, OUTCNT) = "K021023"            '精査CODE
                    CHERRW(111, OUTCNT) = Val(dr("tb1_H011")).ToString("#,0")
                    CHERRW(195, OUTCNT) = Val(dr("tb1_H012")).ToString("#,0")
                    ' H011 must not exceed H012, so equal values pass.
                    CHERRW(279, OUTCNT) = If((dr("tb1_H011") <= dr("tb1_H012")), "○", "×")
                    CHERRW(29, OUTCNT) = "K021025"            '精査CODE
                    ' The displayed value is the sum of the base, A and B columns. For example,
                    ' H013=3, H013A=2 and H013B=1 show "6", and with H017=5 the verdict on 74 is
                    ' ×, because 6 is greater than 5.
                    CHERRW(113, OUTCNT) = Val(dr("tb1_H013") + dr("tb1_H013A") + dr("tb1_H013B")).ToString("#,0")
                    CHERRW(197, OUTCNT) = Val(dr("tb1_H017")).ToString("#,0")
                    CHERRW(281, OUTCNT) = If((dr("tb1_H013") + dr("tb1_H013A") + dr("tb1_H013B") <= dr("tb1_H017")), "○", "×")
                    CHERRW(31, OUTCNT) = "K021027"            '精査CODE
                    CHERRW(115, OUTCNT) = Val(dr("tb1_H023") + dr("tb1_H023A") + dr("tb1_H023B")).ToString("#,0")
                    CHERRW(199, OUTCNT) = Val(dr("tb1_H027")).ToString("#,0")
                    CHERRW(283, OUTCNT) = If((dr("tb1_H023") + dr("tb1_H023A") + dr("tb1_H023B") <= dr("tb1_H027")), "○", "×")
                    CHERRW(33, OUTCNT) = "K021029"            '精査CODE
                    CHERRW(117, OUTCNT) = Val(dr("tb1_H014") + dr("tb1_H014A") + dr("tb1_H014B")).ToString("#,0")
                    CHERRW(201, OUTCNT) = Val(dr("tb1_H018")).ToString("#,0")
                    CHERRW(285, OUTCNT) = If((dr("tb1_H014") + dr("tb1_H014A") + dr("tb1_H014B") <= dr("tb1_H018")), "○", "×")
                    CHERRW(35, OUTCNT) = "K021031"            '精査CODE
                    CHERRW(119, OUTCNT) = Val(dr("tb1_H024") + dr("tb1_H024A") + dr("tb1_H024B")).ToString("#,0")
                    CHERRW(203, OUTCNT) = Val(dr("tb1_H028")).ToString("#,0")
                    CHERRW(287, OUTCNT) = If((dr("tb1_H024") + dr("tb1_H024A") + dr("tb1_H024B") <= dr("tb1_H028")), "○", "×")
                    CHERRW(37, OUTCNT) = "K021033"            '精査CODE
                    CHERRW(121, OUTCNT) = Val(dr("tb1_H015") + dr("tb1_H015A") + dr("tb1_H015B")).ToString("#,0")
                    CHERRW(205, OUTCNT) = Val(dr("tb1_H019")).ToString("#,0")
                    CHERRW(289, OUTCNT) = If((dr("tb1_H015") + dr("tb1_H015A") + dr("tb1_H015B") <= dr("tb1_H019")), "○", "×")
                    CHERRW(39, OUTCNT) = "K021035"            '精査CODE
                    CHERRW(123, OUTCNT) = Val(dr("tb1_H025") + dr("tb1_H025A") + dr("tb1_H025B")).ToString("#,0")
                    CHERRW(207, OUTCNT) = Val(dr("tb1_H029")).ToString("#,0")
                    CHERRW(291, OUTCNT) = If((dr("tb1_H025") + dr("tb1_H025A") + dr("tb1_H025B") <= dr("tb1_H029")), "○", "×")
                    CHERRW(41, OUTCNT) = "K021037"            '精査CODE
                    ' From here the checks compare matching fields pairwise (H01x against H02x,
                    ' and the A columns likewise). Each requires the left value to be at least the
                    ' right one, so equal counts pass.
                    CHERRW(125, OUTCNT) = Val(dr("tb1_H013")).ToString("#,0")
                    CHERRW(209, OUTCNT) = Val(dr("tb1_H023")).ToString("#,0")
                    CHERRW(293, OUTCNT) = If((dr("tb1_H013") >= dr("tb1_H023")), "○", "×")
                    CHERRW(42, OUTCNT) = "K021038"            '精査CODE
                    CHERRW(126, OUTCNT) = Val(dr("tb1_H013A")).ToString("#,0")
                    CHERRW(210, OUTCNT) = Val(dr("tb1_H023A")).ToString("#,0")
                    CHERRW(294, OUTCNT) = If((dr("tb1_H013A") >= dr("tb1_H023A")), "○", "×")
                    '1-1
                    CHERRW(45, OUTCNT) = "K021041"            '精査CODE
                    CHERRW(129, OUTCNT) = Val(dr("tb1_H014")).ToString("#,0")
                    CHERRW(213, OUTCNT) = Val(dr("tb1_H024")).ToString("#,0")
                    CHERRW(297, OUTCNT) = If((dr("tb1_H014") >= dr("tb1_H024")), "○", "×")
                    CHERRW(46, OUTCNT) = "K021042"            '精査CODE
                    CHERRW(130, OUTCNT) = Val(dr("tb1_H014A")).ToString("#,0")
                    CHERRW(214, OUTCNT) = Val(dr("tb1_H024A")).ToString("#,0")
                    CHERRW(298, OUTCNT) = If((dr("tb1_H014A") >= dr("tb1_H024A")), "○", "×")
                    '1-2
                    CHERRW(49, OUTCNT) = "K021045"            '精査CODE
                    CHERRW(133, OUTCNT) = Val(dr("tb1_H015")).ToString("#,0")
                    CHERRW(217, OUTCNT) = Val(dr("tb1_H025")).ToString("#,0")
                    CHERRW(301, OUTCNT) = If((dr("tb1_H015") >= dr("tb1_H025")), "○", "×")
                    CHERRW(50, OUTCNT) = "K021046"            '精査CODE
                    CHERRW(134, OUTCNT) = Val(dr("tb1_H015A")).ToString("#,0")
                    CHERRW(218, OUTCNT) = Val(dr("tb1_H025A")).ToString("#,0")
                    CHERRW(302, OUTCNT) = If((dr("tb1_H015A") >= dr("tb1_H025A")), "○", "×")
                    '2-1
                    CHERRW(53, OUTCNT) = "K021049"            '精査CODE
                    ' K021049 uses H017 and H027, the same totals that bounded the sums in K021025
                    ' and K021027, and requires H017 ≥ H027.
                    CHERRW(137, OUTCNT) = Val(dr("tb1_H017")).ToString("#,0")
                    CHERRW(221, OUTCNT) = Val(dr("tb1_H027")).ToString("#,0")
                    CHERRW(305, OUTCNT) = If((dr("tb1_H017") >= dr("tb1_H027")), "○", "×")
                Loop
            End If
            ' After disposing, dr is set to Nothing so the Finally block disposes it again only
            ' when an exception skipped this step.
            dr.Dispose()
            dr = Nothing
        Catch ex As Exception
            ' The original exception is kept as InnerException, and its message is prefixed with
            ' the method name so the caller can tell which check failed.
            Throw New Exception("基024CHK1 " & ex.Message, ex)
        Finally
            If dr IsNot Nothing Then dr.Dispose()
        End Try
        jday = Nothing

        基024CHK1 = True
    End Function

    'PG-ID：K021
    '精査名：基本情報の平滑死産＋妊娠満２２週に達した後の死産は、平成１５年度以降発生分の総件数であること。　ただし、平成１４年度において記録した平滑死産、妊娠満２２週に達した後の死産であって、既に平成１５年度以降の総数に含まれているため、重複件数を除いている。
    Public Function 基024CHK2(ByVal g選択 As Integer) As Boolean
        Dim jday As New DateTime
        Dim dr As Odbc.OdbcDataReader = Nothing
        Dim SQL As String = ""
        SQL = "SELECT "
        SQL = SQL & " tb1.年度 As tb1_年度"
        SQL = SQL & ", tb1.都道府県番号 As tb1_都道府県番号"
        SQL = SQL & ", tb1.保険者番号 As tb1_保険者番号"
        SQL = SQL & ", tb1.H018 As tb1_H018"
        SQL = SQL & ", tb1.H028 As tb1_H028"
        SQL = SQL & ", tb1.H019 As tb1_H019"
        SQL = SQL & ", tb1.H029 As tb1_H029"
        SQL = SQL & ", tb1.H056 As tb1_H056"
        SQL = SQL & ", tb1.H057 As tb1_H057"
        SQL = SQL & ", tb1.H058 As tb1_H058"
        SQL = SQL & ", tb1.H059 As tb1_H059"
        SQL = SQL & ", tb1.H060 As tb1_H060"
        SQL = SQL & ", tb1.H091 As tb1_H091"
        SQL = SQL & ", tb1.A111 As tb1_A111"
        SQL = SQL & ", tb1.H092 As tb1_H092"
        SQL = SQL & ", tb1.H092A As tb1_H092A"
        SQL = SQL & ", tb1.A112 As tb1_A112"
        SQL = SQL & ", tb1.A112A As tb1_A112A"
        SQL = SQL & ", tb1.H094 As tb1_H094"
        SQL = SQL & ", tb1.A114 As tb1_A114"
        SQL = SQL & ", tb1.H095 As tb1_H095"
        SQL = SQL & ", tb1.H095A As tb1_H095A"
        SQL = SQL & ", tb1.A115 As tb1_A115"
        SQL = SQL & ", tb1.A115A As tb1_A115A"
        SQL = SQL & ", tb1.H097 As tb1_H097"
        SQL = SQL & ", tb1.A117 As tb1_A117"
        SQL = SQL & ", tb1.H098 As tb1_H098"
        SQL = SQL & ", tb1.H098A As tb1_H098A"
        SQL = SQL & ", tb1.A118 As tb1_A118"
        SQL = SQL & ", tb1.A118A As tb1_A118A"
        SQL = SQL & ", tb1.H013B As tb1_H013B"
        SQL = SQL & ", tb1.H023B As tb1_H023B"
        SQL = SQL & ", tb1.H014B As tb1_H014B"
        SQL = SQL & ", tb1.H024B As tb1_H024B"
        SQL = SQL & ", tb1.H015B As tb1_H015B"
        SQL = SQL & " FROM 様式24H0 As tb1 "
        ' This is the same filter as in 基024CHK1, so for one g選択 both checks see the same set of
        ' records.
        SQL = SQL & " where tb1.年度='" & gﾈﾝﾄﾞ & "' AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") OR (" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "

        基024CHK2 = False
        Try
            dr = dbj.ExecuteSql2(SQL)
            If dr.HasRows = True Then
                ' As in 基024CHK1, each record read appends exactly one result row.
                Do Until dr.Read <> True
                    jday = dr("tb1_年度")
                    'エラー内容
                    OUTCNT = OUTCNT + 1
                    ' The first bound must match the 400 used elsewhere, because ReDim Preserve
                    ' resizes only the last dimension.
                    ReDim Preserve CHERRW(400, OUTCNT)
                    CHERRW(dc.年度, OUTCNT) = dr("tb1_年度")   '年度
                    CHERRW(dc.都道府県番号, OUTCNT) = dr("tb1_都道府県番号")   '都道府県番号
                    CHERRW(dc.保険者番号, OUTCNT) = dr("tb1_保険者番号")   '保険者番号
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = 28 '項目長 
                    CHERRW(dc.様式名, OUTCNT) = "様式第２－４号"     '様式
                    ' The layout is the same as in 基024CHK1: code at N, value at N+84, comparand
                    ' at N+168, and verdict at N+252, where N is the code's column.
                    CHERRW(5, OUTCNT) = "K021051"            '精査CODE
                    CHERRW(89, OUTCNT) = Val(dr("tb1_H018")).ToString("#,0")
                    CHERRW(173, OUTCNT) = Val(dr("tb1_H028")).ToString("#,0")
                    ' Each check here requires the first field to be at least the second, so equal
                    ' values pass. For example, H018=4 with H028=4 gives ○, while 3 against 4
                    ' gives ×.
                    CHERRW(257, OUTCNT) = If((dr("tb1_H018") >= dr("tb1_H028")), "○", "×")
                    CHERRW(7, OUTCNT) = "K021053"            '精査CODE
                    CHERRW(91, OUTCNT) = Val(dr("tb1_H019")).ToString("#,0")
                    CHERRW(175, OUTCNT) = Val(dr("tb1_H029")).ToString("#,0")
                    CHERRW(259, OUTCNT) = If((dr("tb1_H019") >= dr("tb1_H029")), "○", "×")
                    CHERRW(32, OUTCNT) = "K021078"            '精査CODE
                    ' The H09x fields are checked against the A11x fields with the same last
                    ' digits. The A variants are paired the same way, for example H092A with
                    ' A112A.
                    CHERRW(116, OUTCNT) = Val(dr("tb1_H091")).ToString("#,0")
                    CHERRW(200, OUTCNT) = Val(dr("tb1_A111")).ToString("#,0")
                    CHERRW(284, OUTCNT) = If((dr("tb1_H091") >= dr("tb1_A111")), "○", "×")
                    CHERRW(34, OUTCNT) = "K021080"            '精査CODE
                    CHERRW(118, OUTCNT) = Val(dr("tb1_H092")).ToString("#,0")
                    CHERRW(202, OUTCNT) = Val(dr("tb1_A112")).ToString("#,0")
                    CHERRW(286, OUTCNT) = If((dr("tb1_H092") >= dr("tb1_A112")), "○", "×")
                    ' Column 35 also appears in 基024CHK1, but each method writes to its own
                    ' freshly added OUTCNT row, so the two never overwrite each other.
                    CHERRW(35, OUTCNT) = "K021081"            '精査CODE
                    CHERRW(119, OUTCNT) = Val(dr("tb1_H092A")).ToString("#,0")
                    CHERRW(203, OUTCNT) = Val(dr("tb1_A112A")).ToString("#,0")
                    CHERRW(287, OUTCNT) = If((dr("tb1_H092A") >= dr("tb1_A112A")), "○", "×")
                    CHERRW(38, OUTCNT) = "K021084"            '精査CODE
                    CHERRW(122, OUTCNT) = Val(dr("tb1_H094")).ToString("#,0")
                    CHERRW(206, OUTCNT) = Val(dr("tb1_A114")).ToString("#,0")
                    CHERRW(290, OUTCNT) = If((dr("tb1_H094") >= dr("tb1_A114")), "○", "×")
                    CHERRW(40, OUTCNT) = "K021086"            '精査CODE
                    CHERRW(124, OUTCNT) = Val(dr("tb1_H095")).ToString("#,0")
                    CHERRW(208, OUTCNT) = Val(dr("tb1_A115")).ToString("#,0")
                    CHERRW(292, OUTCNT) = If((dr("tb1_H095") >= dr("tb1_A115")), "○", "×")
                    CHERRW(41, OUTCNT) = "K021087"            '精査CODE
                    CHERRW(125, OUTCNT) = Val(dr("tb1_H095A")).ToString("#,0")
                    CHERRW(209, OUTCNT) = Val(dr("tb1_A115A")).ToString("#,0")
                    CHERRW(293, OUTCNT) = If((dr("tb1_H095A") >= dr("tb1_A115A")), "○", "×")
                    CHERRW(44, OUTCNT) = "K021090"            '精査CODE
                    CHERRW(128, OUTCNT) = Val(dr("tb1_H097")).ToString("#,0")
                    CHERRW(212, OUTCNT) = Val(dr("tb1_A117")).ToString("#,0")
                    CHERRW(296, OUTCNT) = If((dr("tb1_H097") >= dr("tb1_A117")), "○", "×")
                    CHERRW(46, OUTCNT) = "K021092"            '精査CODE
                    CHERRW(130, OUTCNT) = Val(dr("tb1_H098")).ToString("#,0")
                    CHERRW(214, OUTCNT) = Val(dr("tb1_A118")).ToString("#,0")
                    CHERRW(298, OUTCNT) = If((dr("tb1_H098") >= dr("tb1_A118")), "○", "×")
                    CHERRW(47, OUTCNT) = "K021093"            '精査CODE
                    CHERRW(131, OUTCNT) = Val(dr("tb1_H098A")).ToString("#,0")
                    CHERRW(215, OUTCNT) = Val(dr("tb1_A118A")).ToString("#,0")
                    CHERRW(299, OUTCNT) = If((dr("tb1_H098A") >= dr("tb1_A118A")), "○", "×")
                Loop
            End If
            ' As in 基024CHK1, setting dr to Nothing after this Dispose means the Finally disposes
            ' it only on the exception path.
            dr.Dispose()
            dr = Nothing
        Catch ex As Exception
            ' The failure is wrapped with this method's name and the original is kept as
            ' InnerException.
            Throw New Exception("基024CHK2 " & ex.Message, ex)
        Finally
            If dr IsNot Nothing Then dr.Dispose()
        End Try
        jday = Nothing

        基024CHK2 = True
    End Function
#End Region
End Class
