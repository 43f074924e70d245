' Two check routines for 様式2-4附表(その1) each join 様式24HF01 and 様式24HF012 for the current year and
' prefecture and append one row to the shared grid CHERRW per joined record. Each row gets error
' codes, thousands-formatted amounts and a ○/× judgment for every compared pair. 基024F1CHK6 covers
' sections 1–3 and 基024F1CHK7 covers sections 4–5. Both rely on shared state set elsewhere: dbj
' for the query, gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ and gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ for the filter, and OUTCNT as the running
' row count that both advance. Each returns True when it finishes and otherwise throws an
' exception prefixed with its own name.
Option Explicit On

Partial Public Class ClsCheck
    '======================================================================================
    Public Function 基024F1CHK6(ByVal g選択 As Integer) As Boolean
        '======================================================================================
        Dim SqlrdJ As Odbc.OdbcDataReader = Nothing

        ' The query is built as one concatenated string and passed whole to dbj.ExecuteSql2, so no
        ' parameters are bound.
        Dim SQLcmd As String = ""

        ' Every column gets a tb1_ or tb2_ alias because both tables share the key column names,
        ' and the reader below looks columns up by these aliases.
        SQLcmd = "SELECT "
        SQLcmd &= " tb1.年度 As tb1_年度"
        SQLcmd &= ", tb1.都道府県番号 As tb1_都道府県番号"
        SQLcmd &= ", tb1.保険者番号 As tb1_保険者番号"
        SQLcmd &= ", tb1.H01301 As tb1_H01301"
        SQLcmd &= ", tb1.H01302 As tb1_H01302"
        SQLcmd &= ", tb1.H01303 As tb1_H01303"
        SQLcmd &= ", tb1.H01304 As tb1_H01304"
        SQLcmd &= ", tb1.H01401 As tb1_H01401"
        SQLcmd &= ", tb1.H01402 As tb1_H01402"
        SQLcmd &= ", tb1.H01403 As tb1_H01403"
        SQLcmd &= ", tb1.H01404 As tb1_H01404"
        SQLcmd &= ", tb2.H05301 As tb2_H05301"
        SQLcmd &= ", tb2.H02301 As tb2_H02301"
        SQLcmd &= ", tb2.H06301 As tb2_H06301"
        SQLcmd &= ", tb2.H05302 As tb2_H05302"
        SQLcmd &= ", tb2.H02302 As tb2_H02302"
        SQLcmd &= ", tb2.H06302 As tb2_H06302"
        SQLcmd &= ", tb2.H05303 As tb2_H05303"
        SQLcmd &= ", tb2.H02303 As tb2_H02303"
        SQLcmd &= ", tb2.H06303 As tb2_H06303"
        SQLcmd &= ", tb2.H05304 As tb2_H05304"
        SQLcmd &= ", tb2.H02304 As tb2_H02304"
        SQLcmd &= ", tb2.H06304 As tb2_H06304"
        SQLcmd &= ", tb2.H05401 As tb2_H05401"
        SQLcmd &= ", tb2.H02401 As tb2_H02401"
        SQLcmd &= ", tb2.H06401 As tb2_H06401"
        SQLcmd &= ", tb2.H05402 As tb2_H05402"
        SQLcmd &= ", tb2.H02402 As tb2_H02402"
        SQLcmd &= ", tb2.H06402 As tb2_H06402"
        SQLcmd &= ", tb2.H05403 As tb2_H05403"
        SQLcmd &= ", tb2.H02403 As tb2_H02403"
        SQLcmd &= ", tb2.H06403 As tb2_H06403"
        SQLcmd &= ", tb2.H05404 As tb2_H05404"
        SQLcmd &= ", tb2.H02404 As tb2_H02404"
        SQLcmd &= ", tb2.H06404 As tb2_H06404"
        ' tb1 supplies the three key columns and the employer-side amounts H013xx/H014xx. tb2
        ' supplies the comparison amounts H05xxx and H06xxx and the insured-side H02xxx amounts.
        SQLcmd &= " FROM 様式24HF01 As tb1 "
        ' With an inner join on year, prefecture and insurer, a record present in only one of the
        ' two tables produces no output row and no check.
        SQLcmd &= " INNER JOIN 様式24HF012 As tb2 " _
                & "On tb1.年度 =  tb2.年度 AND tb1.都道府県番号 =  tb2.都道府県番号 AND tb1.保険者番号 =  tb2.保険者番号"
        ' g選択 is written into the SQL as a literal, so the database evaluates the mode itself.
        ' With g選択=1 the filter reads "(1=0 AND …) OR (1=1 AND (select SEL …)=1)", which keeps
        ' every insurer in the prefecture whose 保険者マスタ SEL is 1. With g選択=0 only the single
        ' insurer gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ is kept, and any other value matches no rows. The year is quoted as
        ' text, while prefecture and insurer are compared as unquoted numbers.
        SQLcmd &= " where tb1.年度='" & gﾈﾝﾄﾞ & "' AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") OR (" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "
        基024F1CHK6 = False

        ' Any failure from the query or from a row conversion lands in the Catch below, and the
        ' Finally still releases the reader.
        Try
            '2:ODBC
            SqlrdJ = dbj.ExecuteSql2(SQLcmd)

            ' With no rows, neither OUTCNT nor CHERRW is touched and the method still returns
            ' True.
            If SqlrdJ.HasRows = True Then
                ' Each joined record read becomes exactly one new CHERRW row.
                While SqlrdJ.Read


                    ' Converting tb1_年度 to Date throws if the stored year cannot be read as a
                    ' date, which ends the whole check through the Catch.
                    Dim w年度 As Date = SqlrdJ("tb1_年度")

                    '変数を初期化
                    OUTCNT = OUTCNT + 1
                    ' ReDim Preserve can only grow the last dimension, so the first dimension
                    ' stays at slots 0–400 and the second grows by one per record. Rows written
                    ' earlier by this or other checks are kept, and slots in the new row that are
                    ' never assigned keep the element type's default.
                    ReDim Preserve CHERRW(400, OUTCNT)

                    '変数にデータのセット
                    CHERRW(dc.年度, OUTCNT) = SqlrdJ("tb1_年度")             '年度
                    CHERRW(dc.都道府県番号, OUTCNT) = SqlrdJ("tb1_都道府県番号")   '都道府県番号
                    CHERRW(dc.保険者番号, OUTCNT) = SqlrdJ("tb1_保険者番号")    '保険者番号
                    ' Pattern number 19 and the sheet name are the same for both methods here, so
                    ' rows from the two checks differ only in which slots they fill.
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = 19         'シート番号
                    CHERRW(dc.様式名, OUTCNT) = "様式2-4附表(その1)"         'シートID
                    ' Each check uses four slots spaced 84 apart: code at n, left amount at n+84,
                    ' right amount at n+168 and judgment at n+252. For example K1F1254 uses 8, 92,
                    ' 176 and 260.
                    CHERRW(8, OUTCNT) = "K1F1254"        'エラーコード
                    ' Val takes the leading numeric part of the field, and "#,0" groups thousands
                    ' and rounds away decimals, so 1234567.6 is shown as "1,234,568".
                    CHERRW(92, OUTCNT) = Val(SqlrdJ("tb1_H01301")).ToString("#,0")          '１．確定給付企業年金に係る単体掛金「（１）掛金（月額）又は拠出金（年額）をもって定めている場合」：事業主の掛金・拠出金
                    CHERRW(176, OUTCNT) = Val(SqlrdJ("tb2_H05301")).ToString("#,0")          '付表５（１枚目）：Ａ　制度負担額（一般会計繰入等）
                    ' The judgment compares the raw reader values, not the Val results, and gives
                    ' ○ when the first amount is greater than or equal to the second. For example
                    ' 500 vs 300 gives ○, 300 vs 300 gives ○ and 300 vs 500 gives ×.
                    CHERRW(260, OUTCNT) = If(SqlrdJ("tb1_H01301") >= SqlrdJ("tb2_H05301"), "○", "×")                        '判定　　　：≧（一般会計繰入等の額以上あるか）
                    CHERRW(9, OUTCNT) = "K1F1255"          'エラーコード
                    ' The second check of each pair compares two tb2 columns, H02xxx against
                    ' H06xxx, while the first compares tb1 H01xxx against tb2 H05xxx.
                    CHERRW(93, OUTCNT) = Val(SqlrdJ("tb2_H02301")).ToString("#,0")          '１．確定給付企業年金に係る単体掛金「（１）掛金（月額）又は拠出金（年額）をもって定めている場合」：被保険者の掛金
                    CHERRW(177, OUTCNT) = Val(SqlrdJ("tb2_H06301")).ToString("#,0")          '付表６（１枚目）：Ａ　制度負担額（被保険者からの保険料負担額）
                    CHERRW(261, OUTCNT) = If(SqlrdJ("tb2_H02301") >= SqlrdJ("tb2_H06301"), "○", "×")                        '判定　　　：≧（被保険者からの保険料負担額の会計以上あるか。）
                    ' Code numbers advance together with slot numbers (K1F1255 at 9, K1F1258 at
                    ' 12), so slots 10–11 and 14–15 are not filled by this method.
                    CHERRW(12, OUTCNT) = "K1F1258"          'エラーコード
                    CHERRW(96, OUTCNT) = Val(SqlrdJ("tb1_H01302")).ToString("#,0")          '２．公務員問わない企業年金等の上乗せ給付に係る場合　①　給付原資（退職等年金給付の給付原資）：事業主の掛金・拠出金
                    CHERRW(180, OUTCNT) = Val(SqlrdJ("tb2_H05302")).ToString("#,0")          '付表５（２枚目）：Ａ　制度負担額（一般会計繰入等）
                    CHERRW(264, OUTCNT) = If(SqlrdJ("tb1_H01302") >= SqlrdJ("tb2_H05302"), "○", "×")                        '判定　　　：≧（一般会計繰入等の額以上あるか）
                    CHERRW(13, OUTCNT) = "K1F1259"          'エラーコード
                    CHERRW(97, OUTCNT) = Val(SqlrdJ("tb2_H02302")).ToString("#,0")          '２．公務員問わない企業年金等の上乗せ給付に係る場合　①　給付原資（退職等年金給付の給付原資）：被保険者の掛金
                    CHERRW(181, OUTCNT) = Val(SqlrdJ("tb2_H06302")).ToString("#,0")          '付表６（２枚目）：Ａ　制度負担額（被保険者からの保険料負担額）
                    CHERRW(265, OUTCNT) = If(SqlrdJ("tb2_H02302") >= SqlrdJ("tb2_H06302"), "○", "×")                        '判定　　　：≧（被保険者からの保険料負担額の会計以上あるか。）
                    ' The third item of section 2 keeps the same spacing: code slot 20 gives
                    ' amounts at 104 and 188 and the judgment at 272.
                    CHERRW(16, OUTCNT) = "K1F1262"          'エラーコード
                    CHERRW(100, OUTCNT) = Val(SqlrdJ("tb1_H01303")).ToString("#,0")          '２．公務員問わない企業年金等の上乗せ給付に係る場合　②　給付原資（退職等一時金給付の給付原資）：事業主の掛金・拠出金
                    CHERRW(184, OUTCNT) = Val(SqlrdJ("tb2_H05303")).ToString("#,0")          '付表５（２枚目）：Ａ　制度負担額（一般会計繰入等）
                    CHERRW(268, OUTCNT) = If(SqlrdJ("tb1_H01303") >= SqlrdJ("tb2_H05303"), "○", "×")                        '判定　　　：≧（一般会計繰入等の額以上あるか）
                    CHERRW(17, OUTCNT) = "K1F1263"          'エラーコード
                    CHERRW(101, OUTCNT) = Val(SqlrdJ("tb2_H02303")).ToString("#,0")          '２．公務員問わない企業年金等の上乗せ給付に係る場合　②　給付原資（退職等一時金給付の給付原資）：被保険者の掛金
                    CHERRW(185, OUTCNT) = Val(SqlrdJ("tb2_H06303")).ToString("#,0")          '付表６（２枚目）：Ａ　制度負担額（被保険者からの保険料負担額）
                    CHERRW(269, OUTCNT) = If(SqlrdJ("tb2_H02303") >= SqlrdJ("tb2_H06303"), "○", "×")                        '判定　　　：≧（被保険者からの保険料負担額の会計以上あるか。）
                    CHERRW(20, OUTCNT) = "K1F1266"          'エラーコード
                    CHERRW(104, OUTCNT) = Val(SqlrdJ("tb1_H01304")).ToString("#,0")          '２．公務員問わない企業年金等の上乗せ給付に係る場合　③　給付原資（脱退一時金給付の給付原資）：事業主の掛金・拠出金
                    CHERRW(188, OUTCNT) = Val(SqlrdJ("tb2_H05304")).ToString("#,0")          '付表５（２枚目）：Ａ　制度負担額（一般会計繰入等）
                    CHERRW(272, OUTCNT) = If(SqlrdJ("tb1_H01304") >= SqlrdJ("tb2_H05304"), "○", "×")                        '判定　　　：≧（一般会計繰入等の額以上あるか）
                    CHERRW(21, OUTCNT) = "K1F1267"          'エラーコード
                    CHERRW(105, OUTCNT) = Val(SqlrdJ("tb2_H02304")).ToString("#,0")          '２．公務員問わない企業年金等の上乗せ給付に係る場合　③　給付原資（脱退一時金給付の給付原資）：被保険者の掛金
                    CHERRW(189, OUTCNT) = Val(SqlrdJ("tb2_H06304")).ToString("#,0")          '付表６（２枚目）：Ａ　制度負担額（被保険者からの保険料負担額）
                    CHERRW(273, OUTCNT) = If(SqlrdJ("tb2_H02304") >= SqlrdJ("tb2_H06304"), "○", "×")                        '判定　　　：≧（被保険者からの保険料負担額の会計以上あるか。）
                    ' Section 3 starts at code slot 36. Here too each item has an employer pair
                    ' (H014xx vs H054xx) and an insured pair (H024xx vs H064xx).
                    CHERRW(36, OUTCNT) = "K1F1282"          'エラーコード
                    CHERRW(120, OUTCNT) = Val(SqlrdJ("tb1_H01401")).ToString("#,0")          '３．医科単独型「（１）掛金（月額）をもって定めている場合」：事業主の掛金・拠出金
                    CHERRW(204, OUTCNT) = Val(SqlrdJ("tb2_H05401")).ToString("#,0")          '付表５（３枚目）：Ａ　制度負担額（一般会計繰入等）
                    CHERRW(288, OUTCNT) = If(SqlrdJ("tb1_H01401") >= SqlrdJ("tb2_H05401"), "○", "×")                        '判定　　　：≧（一般会計繰入等の額以上あるか）
                    CHERRW(37, OUTCNT) = "K1F1283"          'エラーコード
                    CHERRW(121, OUTCNT) = Val(SqlrdJ("tb2_H02401")).ToString("#,0")          '３．医科単独型「（１）掛金（月額）をもって定めている場合」：被保険者の掛金
                    CHERRW(205, OUTCNT) = Val(SqlrdJ("tb2_H06401")).ToString("#,0")          '付表６（３枚目）：Ａ　制度負担額（被保険者からの保険料負担額）
                    CHERRW(289, OUTCNT) = If(SqlrdJ("tb2_H02401") >= SqlrdJ("tb2_H06401"), "○", "×")                        '判定　　　：≧（被保険者からの保険料負担額の会計以上あるか。）
                    CHERRW(40, OUTCNT) = "K1F1286"          'エラーコード
                    CHERRW(124, OUTCNT) = Val(SqlrdJ("tb1_H01402")).ToString("#,0")          '３．医科単独型「（２）給付原資をもって定めている場合」　①　給付原資（療養の給付に要する費用の額）給付原資：事業主の掛金・拠出金
                    CHERRW(208, OUTCNT) = Val(SqlrdJ("tb2_H05402")).ToString("#,0")          '付表５（３枚目）：Ａ　制度負担額（一般会計繰入等）
                    CHERRW(292, OUTCNT) = If(SqlrdJ("tb1_H01402") >= SqlrdJ("tb2_H05402"), "○", "×")                        '判定　　　：≧（一般会計繰入等の額以上あるか）
                    CHERRW(41, OUTCNT) = "K1F1287"          'エラーコード
                    CHERRW(125, OUTCNT) = Val(SqlrdJ("tb2_H02402")).ToString("#,0")          '３．医科単独型「（２）給付原資をもって定めている場合」　①　給付原資（療養の給付に要する費用の額）給付原資：被保険者の掛金
                    CHERRW(209, OUTCNT) = Val(SqlrdJ("tb2_H06402")).ToString("#,0")          '付表６（３枚目）：Ａ　制度負担額（被保険者からの保険料負担額）
                    CHERRW(293, OUTCNT) = If(SqlrdJ("tb2_H02402") >= SqlrdJ("tb2_H06402"), "○", "×")                        '判定　　　：≧（被保険者からの保険料負担額の会計以上あるか。）
                    ' Slots 44 and 48 with their derived slots are also written by 基024F1CHK7 for
                    ' section 5, but always in that method's own newly added rows, so neither
                    ' overwrites the other.
                    CHERRW(44, OUTCNT) = "K1F1290"          'エラーコード
                    CHERRW(128, OUTCNT) = Val(SqlrdJ("tb1_H01403")).ToString("#,0")          '３．医科単独型「（２）給付原資をもって定めている場合」　②　給付原資（移行前療養費給付を受けるべき者に係る将来法療養給付費に要する費用の額）：事業主の掛金・拠出金
                    CHERRW(212, OUTCNT) = Val(SqlrdJ("tb2_H05403")).ToString("#,0")          '付表５（３枚目）：Ａ　制度負担額（一般会計繰入等）
                    CHERRW(296, OUTCNT) = If(SqlrdJ("tb1_H01403") >= SqlrdJ("tb2_H05403"), "○", "×")                        '判定　　　：≧（一般会計繰入等の額以上あるか）
                    CHERRW(45, OUTCNT) = "K1F1291"          'エラーコード
                    CHERRW(129, OUTCNT) = Val(SqlrdJ("tb2_H02403")).ToString("#,0")          '３．医科単独型「（２）給付原資をもって定めている場合」　②　給付原資（移行前療養費給付を受けるべき者に係る将来法療養給付費に要する費用の額）：被保険者の掛金
                    CHERRW(213, OUTCNT) = Val(SqlrdJ("tb2_H06403")).ToString("#,0")          '付表６（３枚目）：Ａ　制度負担額（被保険者からの保険料負担額）
                    CHERRW(297, OUTCNT) = If(SqlrdJ("tb2_H02403") >= SqlrdJ("tb2_H06403"), "○", "×")                        '判定　　　：≧（被保険者からの保険料負担額の会計以上あるか。）
                    CHERRW(48, OUTCNT) = "K1F1294"          'エラーコード
                    CHERRW(132, OUTCNT) = Val(SqlrdJ("tb1_H01404")).ToString("#,0")          '３．医科単独型「（２）給付原資をもって定めている場合」　③　給付原資（組合等の附加給付の額）：事業主の掛金・拠出金
                    CHERRW(216, OUTCNT) = Val(SqlrdJ("tb2_H05404")).ToString("#,0")          '付表５（３枚目）：Ａ　制度負担額（一般会計繰入等）
                    CHERRW(300, OUTCNT) = If(SqlrdJ("tb1_H01404") >= SqlrdJ("tb2_H05404"), "○", "×")                        '判定　　　：≧（一般会計繰入等の額以上あるか）
                    CHERRW(49, OUTCNT) = "K1F1295"          'エラーコード
                    CHERRW(133, OUTCNT) = Val(SqlrdJ("tb2_H02404")).ToString("#,0")          '３．医科単独型「（２）給付原資をもって定めている場合」　③　給付原資（組合等の附加給付の額）：被保険者の掛金
                    CHERRW(217, OUTCNT) = Val(SqlrdJ("tb2_H06404")).ToString("#,0")          '付表６（３枚目）：Ａ　制度負担額（被保険者からの保険料負担額）
                    ' This is the last assignment per record; slot 301 is the highest slot this
                    ' method fills, within the 400 allotted.
                    CHERRW(301, OUTCNT) = If(SqlrdJ("tb2_H02404") >= SqlrdJ("tb2_H06404"), "○", "×")                        '判定　　　：≧（被保険者からの保険料負担額の会計以上あるか。）
                End While
            End If
            ' Disposing here and clearing the variable keeps the Finally from disposing the reader
            ' a second time on the normal path.
            SqlrdJ.Dispose()
            SqlrdJ = Nothing

        Catch ex As Exception
            ' The method name is prefixed to the message and the original exception is kept as
            ' InnerException, so the caller sees a failure rather than a False result.
            Throw New Exception("基024F1CHK6 " & ex.Message, ex)
        Finally
            ' On the exception path the reader has not been cleared, so it is released here.
            If SqlrdJ IsNot Nothing Then
                SqlrdJ.Dispose()
            End If
        End Try

        基024F1CHK6 = True
    End Function
    '======================================================================================
    Public Function 基024F1CHK7(ByVal g選択 As Integer) As Boolean
        '======================================================================================
        Dim SqlrdJ As Odbc.OdbcDataReader = Nothing

        ' Same flow as 基024F1CHK6, applied to section 4 (dental, H015xx) and section 5 (other,
        ' H017xx).
        Dim SQLcmd As String = ""

        SQLcmd = "SELECT "
        SQLcmd &= " tb1.年度 As tb1_年度"
        SQLcmd &= ", tb1.都道府県番号 As tb1_都道府県番号"
        SQLcmd &= ", tb1.保険者番号 As tb1_保険者番号"
        ' Section 4 selects employer, insured and comparison columns for four items. Section 5
        ' selects only employer-side tb1 H017xx and tb2 H057xx.
        SQLcmd &= ", tb1.H01501 As tb1_H01501"
        SQLcmd &= ", tb1.H01502 As tb1_H01502"
        SQLcmd &= ", tb1.H01503 As tb1_H01503"
        SQLcmd &= ", tb1.H01504 As tb1_H01504"
        SQLcmd &= ", tb1.H01701 As tb1_H01701"
        SQLcmd &= ", tb1.H01702 As tb1_H01702"
        SQLcmd &= ", tb1.H01703 As tb1_H01703"
        SQLcmd &= ", tb1.H01704 As tb1_H01704"
        SQLcmd &= ", tb2.H05501 As tb2_H05501"
        SQLcmd &= ", tb2.H02501 As tb2_H02501"
        SQLcmd &= ", tb2.H06501 As tb2_H06501"
        SQLcmd &= ", tb2.H05502 As tb2_H05502"
        SQLcmd &= ", tb2.H02502 As tb2_H02502"
        SQLcmd &= ", tb2.H06502 As tb2_H06502"
        SQLcmd &= ", tb2.H05503 As tb2_H05503"
        SQLcmd &= ", tb2.H02503 As tb2_H02503"
        SQLcmd &= ", tb2.H06503 As tb2_H06503"
        SQLcmd &= ", tb2.H05504 As tb2_H05504"
        SQLcmd &= ", tb2.H02504 As tb2_H02504"
        SQLcmd &= ", tb2.H06504 As tb2_H06504"
        SQLcmd &= ", tb2.H05701 As tb2_H05701"
        SQLcmd &= ", tb2.H05702 As tb2_H05702"
        SQLcmd &= ", tb2.H05703 As tb2_H05703"
        SQLcmd &= ", tb2.H05704 As tb2_H05704"
        ' The same inner join is used, so records missing from either table are skipped here too.
        SQLcmd &= " FROM 様式24HF01 As tb1 "
        SQLcmd &= " INNER JOIN 様式24HF012 As tb2 " _
                & "On tb1.年度 =  tb2.年度 AND tb1.都道府県番号 =  tb2.都道府県番号 AND tb1.保険者番号 =  tb2.保険者番号"
        ' The filter is identical to 基024F1CHK6, so for a given g選択 both methods visit the same
        ' insurer set.
        SQLcmd &= " where tb1.年度='" & gﾈﾝﾄﾞ & "' AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") OR (" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "
        基024F1CHK7 = False

        ' Failures from the query or any row's conversions are handled by the Catch and Finally
        ' below.
        Try
            '2:ODBC
            SqlrdJ = dbj.ExecuteSql2(SQLcmd)

            ' An empty result leaves OUTCNT and CHERRW unchanged, and the method returns True.
            If SqlrdJ.HasRows = True Then

                ' One new CHERRW row is appended for each joined record.
                While SqlrdJ.Read

                    ' An unconvertible year throws here and aborts the loop through the Catch.
                    Dim w年度 As Date = SqlrdJ("tb1_年度")

                    '変数を初期化
                    OUTCNT = OUTCNT + 1
                    ' The grid keeps the fixed first dimension of 400 and grows the record
                    ' dimension by one, preserving all earlier rows.
                    ReDim Preserve CHERRW(400, OUTCNT)

                    '変数にデータのセット
                    CHERRW(dc.年度, OUTCNT) = SqlrdJ("tb1_年度")             '年度
                    CHERRW(dc.都道府県番号, OUTCNT) = SqlrdJ("tb1_都道府県番号")   '都道府県番号
                    CHERRW(dc.保険者番号, OUTCNT) = SqlrdJ("tb1_保険者番号")    '保険者番号
                    ' The pattern number and sheet name match 基024F1CHK6, since both checks belong
                    ' to the same sheet.
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = 19         'シート番号
                    CHERRW(dc.様式名, OUTCNT) = "様式2-4附表(その1)"         'シートID
                    ' Code slot 14 fills 98, 182 and 266, following the +84 spacing. These slots
                    ' are left empty in 基024F1CHK6's rows.
                    CHERRW(14, OUTCNT) = "K1F1310"        'エラーコード
                    CHERRW(98, OUTCNT) = Val(SqlrdJ("tb1_H01501")).ToString("#,0")          '４．歯科単独型「（１）掛金（月額）をもって定めている場合」：事業主の掛金・拠出金
                    CHERRW(182, OUTCNT) = Val(SqlrdJ("tb2_H05501")).ToString("#,0")          '付表５（４枚目）：Ａ　制度負担額（一般会計繰入等）
                    ' ○ when the employer amount is at least the H055xx figure, compared on raw
                    ' reader values, not the formatted text.
                    CHERRW(266, OUTCNT) = If(SqlrdJ("tb1_H01501") >= SqlrdJ("tb2_H05501"), "○", "×")                        '判定　　　：≧（一般会計繰入等の額以上あるか）
                    CHERRW(15, OUTCNT) = "K1F1311"          'エラーコード
                    CHERRW(99, OUTCNT) = Val(SqlrdJ("tb2_H02501")).ToString("#,0")          '４．歯科単独型「（１）掛金（月額）をもって定めている場合」：被保険者の掛金
                    CHERRW(183, OUTCNT) = Val(SqlrdJ("tb2_H06501")).ToString("#,0")          '付表６（４枚目）：Ａ　制度負担額（被保険者からの保険料負担額）
                    ' The insured pair compares two tb2 columns (H025xx vs H065xx), with ○ when
                    ' the first is at least the second.
                    CHERRW(267, OUTCNT) = If(SqlrdJ("tb2_H02501") >= SqlrdJ("tb2_H06501"), "○", "×")                        '判定　　　：≧（被保険者からの保険料負担額の会計以上あるか。）
                    CHERRW(18, OUTCNT) = "K1F1314"          'エラーコード
                    CHERRW(102, OUTCNT) = Val(SqlrdJ("tb1_H01502")).ToString("#,0")          '４．歯科単独型「（２）給付原資をもって定めている場合」　①　給付原資（療養の給付に要する費用の額）：事業主の掛金・拠出金
                    CHERRW(186, OUTCNT) = Val(SqlrdJ("tb2_H05502")).ToString("#,0")          '付表５（４枚目）：Ａ　制度負担額（一般会計繰入等）
                    CHERRW(270, OUTCNT) = If(SqlrdJ("tb1_H01502") >= SqlrdJ("tb2_H05502"), "○", "×")                        '判定　　　：≧（一般会計繰入等の額以上あるか）
                    CHERRW(19, OUTCNT) = "K1F1315"          'エラーコード
                    CHERRW(103, OUTCNT) = Val(SqlrdJ("tb2_H02502")).ToString("#,0")          '４．歯科単独型「（２）給付原資をもって定めている場合」　①　給付原資（療養の給付に要する費用の額）：被保険者の掛金
                    CHERRW(187, OUTCNT) = Val(SqlrdJ("tb2_H06502")).ToString("#,0")          '付表６（４枚目）：Ａ　制度負担額（被保険者からの保険料負担額）
                    CHERRW(271, OUTCNT) = If(SqlrdJ("tb2_H02502") >= SqlrdJ("tb2_H06502"), "○", "×")                        '判定　　　：≧（被保険者からの保険料負担額の会計以上あるか。）
                    ' Slots 22–23 and 26–27 carry the second and third payment-source items of
                    ' section 4.
                    CHERRW(22, OUTCNT) = "K1F1318"          'エラーコード
                    CHERRW(106, OUTCNT) = Val(SqlrdJ("tb1_H01503")).ToString("#,0")          '４．歯科単独型「（２）給付原資をもって定めている場合」　②　給付原資（移行前療養費給付を受けるべき者に係る将来法療養給付費に要する費用の額）：事業主の掛金・拠出金
                    CHERRW(190, OUTCNT) = Val(SqlrdJ("tb2_H05503")).ToString("#,0")          '付表５（４枚目）：Ａ　制度負担額（一般会計繰入等）
                    CHERRW(274, OUTCNT) = If(SqlrdJ("tb1_H01503") >= SqlrdJ("tb2_H05503"), "○", "×")                        '判定　　　：≧（一般会計繰入等の額以上あるか）
                    CHERRW(23, OUTCNT) = "K1F1319"          'エラーコード
                    CHERRW(107, OUTCNT) = Val(SqlrdJ("tb2_H02503")).ToString("#,0")          '４．歯科単独型「（２）給付原資をもって定めている場合」　②　給付原資（移行前療養費給付を受けるべき者に係る将来法療養給付費に要する費用の額）：被保険者の掛金
                    CHERRW(191, OUTCNT) = Val(SqlrdJ("tb2_H06503")).ToString("#,0")          '付表６（４枚目）：Ａ　制度負担額（被保険者からの保険料負担額）
                    CHERRW(275, OUTCNT) = If(SqlrdJ("tb2_H02503") >= SqlrdJ("tb2_H06503"), "○", "×")                        '判定　　　：≧（被保険者からの保険料負担額の会計以上あるか。）
                    CHERRW(26, OUTCNT) = "K1F1322"          'エラーコード
                    CHERRW(110, OUTCNT) = Val(SqlrdJ("tb1_H01504")).ToString("#,0")          '４．歯科単独型「（２）給付原資をもって定めている場合」　③　給付原資（組合等の附加給付の額）：事業主の掛金・拠出金
                    CHERRW(194, OUTCNT) = Val(SqlrdJ("tb2_H05504")).ToString("#,0")          '付表５（４枚目）：Ａ　制度負担額（一般会計繰入等）
                    CHERRW(278, OUTCNT) = If(SqlrdJ("tb1_H01504") >= SqlrdJ("tb2_H05504"), "○", "×")                        '判定　　　：≧（一般会計繰入等の額以上あるか）
                    CHERRW(27, OUTCNT) = "K1F1323"          'エラーコード
                    CHERRW(111, OUTCNT) = Val(SqlrdJ("tb2_H02504")).ToString("#,0")          '４．歯科単独型「（２）給付原資をもって定めている場合」　③　給付原資（組合等の附加給付の額）：被保険者の掛金
                    CHERRW(195, OUTCNT) = Val(SqlrdJ("tb2_H06504")).ToString("#,0")          '付表６（４枚目）：Ａ　制度負担額（被保険者からの保険料負担額）
                    CHERRW(279, OUTCNT) = If(SqlrdJ("tb2_H02504") >= SqlrdJ("tb2_H06504"), "○", "×")                        '判定　　　：≧（被保険者からの保険料負担額の会計以上あるか。）
                    ' Section 5 checks only the employer side, so each item writes one code, not
                    ' two. Codes K1F1338, K1F1340, K1F1342 and K1F1344 use slots 42, 44, 46 and
                    ' 48.
                    CHERRW(42, OUTCNT) = "K1F1338"          'エラーコード
                    CHERRW(126, OUTCNT) = Val(SqlrdJ("tb1_H01701")).ToString("#,0")          '５．その他「（１）掛金（月額）をもって定めている場合」：事業主の掛金・拠出金
                    CHERRW(210, OUTCNT) = Val(SqlrdJ("tb2_H05701")).ToString("#,0")          '付表５（５枚目）：Ａ　制度負担額（一般会計繰入等）
                    CHERRW(294, OUTCNT) = If(SqlrdJ("tb1_H01701") >= SqlrdJ("tb2_H05701"), "○", "×")                        '判定　　　：≧（一般会計繰入等の額以上あるか）
                    ' Slots 44/128/212/296 repeat those used by K1F1290 in 基024F1CHK6, but they
                    ' are written into this method's own rows.
                    CHERRW(44, OUTCNT) = "K1F1340"          'エラーコード
                    CHERRW(128, OUTCNT) = Val(SqlrdJ("tb1_H01702")).ToString("#,0")          '５．その他「（２）給付原資をもって定めている場合」　①　給付原資（療養の給付に要する費用の額）：事業主の掛金・拠出金
                    CHERRW(212, OUTCNT) = Val(SqlrdJ("tb2_H05702")).ToString("#,0")          '付表５（５枚目）：Ａ　制度負担額（一般会計繰入等）
                    CHERRW(296, OUTCNT) = If(SqlrdJ("tb1_H01702") >= SqlrdJ("tb2_H05702"), "○", "×")                        '判定　　　：≧（一般会計繰入等の額以上あるか）
                    CHERRW(46, OUTCNT) = "K1F1342"          'エラーコード
                    CHERRW(130, OUTCNT) = Val(SqlrdJ("tb1_H01703")).ToString("#,0")          '５．その他「（２）給付原資をもって定めている場合」　②　給付原資（移行前療養費給付を受けるべき者に係る将来法療養給付費に要する費用の額）：事業主の掛金・拠出金
                    CHERRW(214, OUTCNT) = Val(SqlrdJ("tb2_H05703")).ToString("#,0")          '付表５（５枚目）：Ａ　制度負担額（一般会計繰入等）
                    CHERRW(298, OUTCNT) = If(SqlrdJ("tb1_H01703") >= SqlrdJ("tb2_H05703"), "○", "×")                        '判定　　　：≧（一般会計繰入等の額以上あるか）
                    ' Code slot 48 maps to 132, 216 and 300, the same positions K1F1294 fills in
                    ' the other method's rows.
                    CHERRW(48, OUTCNT) = "K1F1344"          'エラーコード
                    CHERRW(132, OUTCNT) = Val(SqlrdJ("tb1_H01704")).ToString("#,0")          '５．その他「（２）給付原資をもって定めている場合」　③　給付原資（組合等の附加給付の額）：事業主の掛金・拠出金
                    CHERRW(216, OUTCNT) = Val(SqlrdJ("tb2_H05704")).ToString("#,0")          '付表５（５枚目）：Ａ　制度負担額（一般会計繰入等）
                    ' The highest slot written by this method is 300.
                    CHERRW(300, OUTCNT) = If(SqlrdJ("tb1_H01704") >= SqlrdJ("tb2_H05704"), "○", "×")                        '判定　　　：≧（一般会計繰入等の額以上あるか）
                End While
            End If
            ' The explicit dispose followed by clearing the variable prevents a second dispose in
            ' the Finally.
            SqlrdJ.Dispose()
            SqlrdJ = Nothing

        Catch ex As Exception
            ' Wraps the failure with this method's name and keeps the cause as the inner
            ' exception.
            Throw New Exception("基024F1CHK7 " & ex.Message, ex)
        Finally
            ' Covers the path where an exception left the reader open.
            If SqlrdJ IsNot Nothing Then
                SqlrdJ.Dispose()
            End If
        End Try

        基024F1CHK7 = True
    End Function
End Class
