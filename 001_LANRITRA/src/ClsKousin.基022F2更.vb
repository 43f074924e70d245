' Recomputes derived columns in the 様式22HF2 and 様式22HF2N tables for the year in gﾈﾝﾄﾞ and the
' prefecture in gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ. Both functions build a select over one table. When gikbn1 is 0 it
' covers the single insurer gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, and when it is 1 it covers every insurer flagged SEL = 1
' in 保険者マスタ. They then walk the reader and send one UPDATE per row, keyed by PKSEQ, that rewrites
' the H010 text columns, stores the row sums H056I to H060I and refreshes 省令8条 through Refer.
' 基022F2続更 also copies H001 from the matching 様式22HF2 row through Refer2.
Option Strict Off
Option Explicit On

Imports System.Web
Imports System.Web.Mail
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.FileIO
Imports System.Data.Odbc

Partial Public Class ClsKousin


    '***********************************************************************************
    '機能：様式22HF2訂正計画情報更新
    '返り：True,False
    '機能：収容する（抽出されたデータの全項目／レコード）
    '***********************************************************************************
    Public Function 基022F2更(ByVal gikbn1 As Integer) As Boolean
        ' Any failure is rethrown, so this method either throws or returns True. That includes a
        ' DBNull in one of the numeric H056 to H060 columns, which cannot convert to Decimal. It
        ' also returns True when no rows match.
        Dim thisrec As OdbcDataReader = Nothing
        Dim blnRet As Boolean = False
        Dim sql As String = ""
        Dim upd As String

        ' The tb1_ aliases are the names the reader lookups below use, so a column renamed here
        ' must be renamed there too.
        sql = "select "
        sql = sql & " tb1.PKSEQ as tb1_PKSEQ"
        sql = sql & ",tb1.年度 as tb1_年度"
        sql = sql & ",tb1.都道府県番号 as tb1_都道府県番号"
        sql = sql & ",tb1.保険者番号 as tb1_保険者番号"
        sql = sql & ",tb1.H001 as tb1_H001"
        sql = sql & ",tb1.H01001 as tb1_H01001"
        sql = sql & ",tb1.H01002 as tb1_H01002"
        sql = sql & ",tb1.H01003 as tb1_H01003"
        sql = sql & ",tb1.H01004 as tb1_H01004"
        sql = sql & ",tb1.H05601 as tb1_H05601"
        sql = sql & ",tb1.H05602 as tb1_H05602"
        sql = sql & ",tb1.H05603 as tb1_H05603"
        sql = sql & ",tb1.H05604 as tb1_H05604"
        sql = sql & ",tb1.H05701 as tb1_H05701"
        sql = sql & ",tb1.H05702 as tb1_H05702"
        sql = sql & ",tb1.H05703 as tb1_H05703"
        sql = sql & ",tb1.H05704 as tb1_H05704"
        sql = sql & ",tb1.H05801 as tb1_H05801"
        sql = sql & ",tb1.H05802 as tb1_H05802"
        sql = sql & ",tb1.H05803 as tb1_H05803"
        sql = sql & ",tb1.H05804 as tb1_H05804"
        sql = sql & ",tb1.H05901 as tb1_H05901"
        sql = sql & ",tb1.H05902 as tb1_H05902"
        sql = sql & ",tb1.H05903 as tb1_H05903"
        sql = sql & ",tb1.H05904 as tb1_H05904"
        sql = sql & ",tb1.H06001 as tb1_H06001"
        sql = sql & ",tb1.H06002 as tb1_H06002"
        sql = sql & ",tb1.H06003 as tb1_H06003"
        sql = sql & ",tb1.H06004 as tb1_H06004"
        sql = sql & ",tb1.H056I as tb1_H056I"
        sql = sql & ",tb1.H057I as tb1_H057I"
        sql = sql & ",tb1.H058I as tb1_H058I"
        sql = sql & ",tb1.H059I as tb1_H059I"
        sql = sql & ",tb1.H060I as tb1_H060I"
        sql = sql & ",tb1.省令8条 as tb1_省令8条"
        sql = sql & " from 様式22HF2 as tb1"
        ' The year is spliced in as a quoted text literal, while the prefecture number is spliced
        ' in unquoted as a number.
        sql = sql & " " & " where tb1.年度 =  " & "'" & gﾈﾝﾄﾞ & "'" & " "
        sql = sql & " and " & " tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " "
        ' gikbn1 is spliced in as a literal, so the database itself evaluates 0 = 0 or 1 = 1 to
        ' pick a branch. With any other value, for example 2, both branches are false, nothing is
        ' selected, and the method returns True without updating anything.
        sql = sql & " and " & " (( " & gikbn1.ToString & " = 0 " & " and " & " tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ")"
        ' The scalar subquery reads SEL per row. An insurer with no 保険者マスタ entry yields null, and
        ' null = 1 is not true, so that row is excluded.
        sql = sql & " " & " or " & " ( " & gikbn1.ToString & "= 1 " & " and " & "  (select SEL from 保険者マスタ where TCD =  tb1.都道府県番号 " & " and " & " HCD = tb1.保険者番号)  = 1)) "

        Try
            ' The returned reader stays open for the whole loop and is disposed in Finally.
            thisrec = db.ExecuteSql2(sql)

            '該当が存在している時
            If thisrec.HasRows = True Then
                ' Each update is sent inside this loop while the reader is still open on the same
                ' table.
                Do While thisrec.Read()
                    ' The year is held as a Date, and its default text conversion is what appears
                    ' in the Refer condition below.
                    Dim w年度 As Date = thisrec.Item("tb1_年度")
                    Dim w都道府県番号 As Decimal = thisrec.Item("tb1_都道府県番号")
                    Dim w保険者番号 As Decimal = thisrec.Item("tb1_保険者番号")
                    ' A null in a text column becomes an empty string, so the update writes ''
                    ' instead of null. IIf evaluates both arms, but reading the DBNull item is
                    ' harmless.
                    Dim w事業所番号 As String = IIf(IsDBNull(thisrec.Item("tb1_H01001")) = True, "", thisrec.Item("tb1_H01001"))
                    Dim w都道府県名及び管内市及び保険者名 As String = IIf(IsDBNull(thisrec.Item("tb1_H01002")) = True, "", thisrec.Item("tb1_H01002"))
                    Dim w事業所名 As String = IIf(IsDBNull(thisrec.Item("tb1_H01003")) = True, "", thisrec.Item("tb1_H01003"))
                    Dim w郵便番号２６２ As String = IIf(IsDBNull(thisrec.Item("tb1_H01004")) = True, "", thisrec.Item("tb1_H01004"))
                    ' The numeric columns are assigned without a null check, so a DBNull here
                    ' throws and aborts the whole run.
                    Dim w被保険者数合計健診対象者数合計_比較的若い年齢層の加入者の分 As Decimal = thisrec.Item("tb1_H05601")
                    Dim w被保険者数合計健診対象者数合計_事業主健診受診者数 As Decimal = thisrec.Item("tb1_H05602")
                    Dim w被保険者数合計健診対象者数合計_配偶者健診受診者数 As Decimal = thisrec.Item("tb1_H05603")
                    Dim w被保険者数合計健診対象者数合計_その他健診受診者数 As Decimal = thisrec.Item("tb1_H05604")
                    Dim w設定前特定健診等実施率_事業主健診分子 As Decimal = thisrec.Item("tb1_H05701")
                    Dim w設定前特定健診等実施率_配偶者健診分子 As Decimal = thisrec.Item("tb1_H05702")
                    Dim w設定前特定健診等実施率_その他健診分子 As Decimal = thisrec.Item("tb1_H05703")
                    Dim w設定前特定健診等実施率_計分子 As Decimal = thisrec.Item("tb1_H05704")
                    Dim w当該年度目標_従来の実施率_単年 As Decimal = thisrec.Item("tb1_H05801")
                    Dim w当該年度目標_従来の実施率_積上 As Decimal = thisrec.Item("tb1_H05802")
                    Dim w当該年度目標_新実施率_単年 As Decimal = thisrec.Item("tb1_H05803")
                    Dim w当該年度目標_新実施率_積上 As Decimal = thisrec.Item("tb1_H05804")
                    Dim w次年度目標_従来の実施率_単年 As Decimal = thisrec.Item("tb1_H05901")
                    Dim w次年度目標_従来の実施率_積上 As Decimal = thisrec.Item("tb1_H05902")
                    Dim w次年度目標_新実施率_単年 As Decimal = thisrec.Item("tb1_H05903")
                    Dim w次年度目標_新実施率_積上 As Decimal = thisrec.Item("tb1_H05904")
                    Dim w併給調整による減額_事業主健診分子 As Decimal = thisrec.Item("tb1_H06001")
                    Dim w併給調整による減額_配偶者健診分子 As Decimal = thisrec.Item("tb1_H06002")
                    Dim w併給調整による減額_その他健診分子 As Decimal = thisrec.Item("tb1_H06003")
                    Dim w併給調整による減額_計分子 As Decimal = thisrec.Item("tb1_H06004")

                    '更新文の編集
                    upd = "UPDATE 様式22HF2 SET "
                    ' Doubling single quotes keeps the value inside its SQL literal: A'B is
                    ' written as 'A''B'.
                    upd = upd & " H01001 =  " & "'" & Replace(w事業所番号, "'", "''") & "'"
                    upd = upd & ",H01002 =  " & "'" & Replace(w都道府県名及び管内市及び保険者名, "'", "''") & "'"
                    upd = upd & ",H01003 =  " & "'" & Replace(w事業所名, "'", "''") & "'"
                    upd = upd & ",H01004 =  " & "'" & Replace(w郵便番号２６２, "'", "''") & "'"
                    ' Because + binds tighter than &, the four components are summed before
                    ' concatenation. For example, 10, 20, 5 and 0 give H056I = 35.
                    upd = upd & ",H056I =  " & w被保険者数合計健診対象者数合計_比較的若い年齢層の加入者の分 + w被保険者数合計健診対象者数合計_事業主健診受診者数 + w被保険者数合計健診対象者数合計_配偶者健診受診者数 + w被保険者数合計健診対象者数合計_その他健診受診者数
                    upd = upd & ",H057I =  " & w設定前特定健診等実施率_事業主健診分子 + w設定前特定健診等実施率_配偶者健診分子 + w設定前特定健診等実施率_その他健診分子 + w設定前特定健診等実施率_計分子
                    upd = upd & ",H058I =  " & w当該年度目標_従来の実施率_単年 + w当該年度目標_従来の実施率_積上 + w当該年度目標_新実施率_単年 + w当該年度目標_新実施率_積上
                    upd = upd & ",H059I =  " & w次年度目標_従来の実施率_単年 + w次年度目標_従来の実施率_積上 + w次年度目標_新実施率_単年 + w次年度目標_新実施率_積上
                    upd = upd & ",H060I =  " & w併給調整による減額_事業主健診分子 + w併給調整による減額_配偶者健診分子 + w併給調整による減額_その他健診分子 + w併給調整による減額_計分子
                    ' 省令8条 is the text Refer returns for 算定省令 and 基盤 under a condition built from
                    ' this row's year, prefecture and insurer. Its quotes are doubled before it is
                    ' wrapped in a literal.
                    upd = upd & ",省令8条 =  " & "'" & Replace(Refer("算定省令", "基盤", "NENDO = '" & w年度 & "' And TCD = " & w都道府県番号 & " And HCD = " & w保険者番号, ""), "'", "''") & "'"
                    ' PKSEQ is appended unquoted, so only the row read in this iteration is
                    ' touched.
                    upd = upd & " where PKSEQ = " & thisrec.Item("tb1_PKSEQ") & ";"

                    ' Each statement is sent as soon as it is built. If a later row throws, the
                    ' rows before it have already been sent.
                    db.ExecuteSql(upd)
                Loop
            End If
            ' This is reached only after every row has been processed.
            blnRet = True


        Catch ex As Exception
            ' The method name is prefixed to the message so the caller can tell which update
            ' failed, and the original exception stays available as InnerException.
            Throw New Exception("基022F2更 " & ex.Message, ex)
        Finally
            ' This runs on success and on failure alike, so the reader is always closed.
            If thisrec IsNot Nothing Then thisrec.Dispose()
        End Try
        ' The catch always rethrows, so this line is reached only with True.
        Return blnRet

    End Function
    '***********************************************************************************
    '機能：様式22HF2訂正計画情報(続)更新
    '返り：True,False
    '機能：収容する（抽出されたデータの全項目／レコード）
    '***********************************************************************************
    Public Function 基022F2続更(ByVal gikbn1 As Integer) As Boolean
        ' Follows the same steps as 基022F2更 but targets 様式22HF2N. Its update also writes the key
        ' columns back and takes H001 from 様式22HF2.
        Dim thisrec As OdbcDataReader = Nothing
        Dim blnRet As Boolean = False
        Dim sql As String = ""
        Dim upd As String

        sql = "select "
        sql = sql & " tb1.PKSEQ as tb1_PKSEQ"
        sql = sql & ",tb1.年度 as tb1_年度"
        sql = sql & ",tb1.都道府県番号 as tb1_都道府県番号"
        sql = sql & ",tb1.保険者番号 as tb1_保険者番号"
        sql = sql & ",tb1.H001 as tb1_H001"
        sql = sql & ",tb1.H01001 as tb1_H01001"
        sql = sql & ",tb1.H01002 as tb1_H01002"
        sql = sql & ",tb1.H01003 as tb1_H01003"
        sql = sql & ",tb1.H01004 as tb1_H01004"
        sql = sql & ",tb1.H05601 as tb1_H05601"
        sql = sql & ",tb1.H05602 as tb1_H05602"
        sql = sql & ",tb1.H05603 as tb1_H05603"
        sql = sql & ",tb1.H05604 as tb1_H05604"
        sql = sql & ",tb1.H05701 as tb1_H05701"
        sql = sql & ",tb1.H05702 as tb1_H05702"
        sql = sql & ",tb1.H05703 as tb1_H05703"
        sql = sql & ",tb1.H05704 as tb1_H05704"
        sql = sql & ",tb1.H05801 as tb1_H05801"
        sql = sql & ",tb1.H05802 as tb1_H05802"
        sql = sql & ",tb1.H05803 as tb1_H05803"
        sql = sql & ",tb1.H05804 as tb1_H05804"
        sql = sql & ",tb1.H05901 as tb1_H05901"
        sql = sql & ",tb1.H05902 as tb1_H05902"
        sql = sql & ",tb1.H05903 as tb1_H05903"
        sql = sql & ",tb1.H05904 as tb1_H05904"
        sql = sql & ",tb1.H06001 as tb1_H06001"
        sql = sql & ",tb1.H06002 as tb1_H06002"
        sql = sql & ",tb1.H06003 as tb1_H06003"
        sql = sql & ",tb1.H06004 as tb1_H06004"
        sql = sql & ",tb1.H056I as tb1_H056I"
        sql = sql & ",tb1.H057I as tb1_H057I"
        sql = sql & ",tb1.H058I as tb1_H058I"
        sql = sql & ",tb1.H059I as tb1_H059I"
        sql = sql & ",tb1.H060I as tb1_H060I"
        sql = sql & ",tb1.省令8条 as tb1_省令8条"
        ' Only the table name differs from 基022F2更. The year, prefecture and gikbn1 filter behaves
        ' identically.
        sql = sql & " from 様式22HF2N as tb1"
        sql = sql & " " & " where tb1.年度 =  " & "'" & gﾈﾝﾄﾞ & "'" & "  "
        sql = sql & " and " & "  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & "  "
        sql = sql & " and " & "  (( " & gikbn1.ToString & " = 0 " & "  and " & "  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ")"
        sql = sql & " " & " or " & " ( " & gikbn1.ToString & "= 1 " & "  and " & "   (select SEL from 保険者マスタ where TCD = tb1.都道府県番号 " & "  and " & "  HCD = tb1.保険者番号)  = 1)) "

        Try
            thisrec = db.ExecuteSql2(sql)

            '該当が存在している時
            If thisrec.HasRows = True Then
                ' As in 基022F2更, each row's UPDATE is issued while this reader is still open.
                Do While thisrec.Read()
                    ' A null in any numeric column read below throws in the same way as in
                    ' 基022F2更.
                    Dim w年度 As Date = thisrec.Item("tb1_年度")
                    Dim w都道府県番号 As Decimal = thisrec.Item("tb1_都道府県番号")
                    Dim w保険者番号 As Decimal = thisrec.Item("tb1_保険者番号")
                    Dim w事業所番号 As String = IIf(IsDBNull(thisrec.Item("tb1_H01001")) = True, "", thisrec.Item("tb1_H01001"))
                    Dim w都道府県名及び管内市及び保険者名 As String = IIf(IsDBNull(thisrec.Item("tb1_H01002")) = True, "", thisrec.Item("tb1_H01002"))
                    Dim w事業所名 As String = IIf(IsDBNull(thisrec.Item("tb1_H01003")) = True, "", thisrec.Item("tb1_H01003"))
                    Dim w郵便番号２６２ As String = IIf(IsDBNull(thisrec.Item("tb1_H01004")) = True, "", thisrec.Item("tb1_H01004"))
                    Dim w被保険者数合計健診対象者数合計_比較的若い年齢層の加入者の分 As Decimal = thisrec.Item("tb1_H05601")
                    Dim w被保険者数合計健診対象者数合計_事業主健診受診者数 As Decimal = thisrec.Item("tb1_H05602")
                    Dim w被保険者数合計健診対象者数合計_配偶者健診受診者数 As Decimal = thisrec.Item("tb1_H05603")
                    Dim w被保険者数合計健診対象者数合計_その他健診受診者数 As Decimal = thisrec.Item("tb1_H05604")
                    Dim w設定前特定健診等実施率_事業主健診分子 As Decimal = thisrec.Item("tb1_H05701")
                    Dim w設定前特定健診等実施率_配偶者健診分子 As Decimal = thisrec.Item("tb1_H05702")
                    Dim w設定前特定健診等実施率_その他健診分子 As Decimal = thisrec.Item("tb1_H05703")
                    Dim w設定前特定健診等実施率_計分子 As Decimal = thisrec.Item("tb1_H05704")
                    Dim w当該年度目標_従来の実施率_単年 As Decimal = thisrec.Item("tb1_H05801")
                    Dim w当該年度目標_従来の実施率_積上 As Decimal = thisrec.Item("tb1_H05802")
                    Dim w当該年度目標_新実施率_単年 As Decimal = thisrec.Item("tb1_H05803")
                    Dim w当該年度目標_新実施率_積上 As Decimal = thisrec.Item("tb1_H05804")
                    Dim w次年度目標_従来の実施率_単年 As Decimal = thisrec.Item("tb1_H05901")
                    Dim w次年度目標_従来の実施率_積上 As Decimal = thisrec.Item("tb1_H05902")
                    Dim w次年度目標_新実施率_単年 As Decimal = thisrec.Item("tb1_H05903")
                    Dim w次年度目標_新実施率_積上 As Decimal = thisrec.Item("tb1_H05904")
                    Dim w併給調整による減額_事業主健診分子 As Decimal = thisrec.Item("tb1_H06001")
                    Dim w併給調整による減額_配偶者健診分子 As Decimal = thisrec.Item("tb1_H06002")
                    Dim w併給調整による減額_その他健診分子 As Decimal = thisrec.Item("tb1_H06003")
                    Dim w併給調整による減額_計分子 As Decimal = thisrec.Item("tb1_H06004")

                    '更新文の編集
                    upd = "UPDATE 様式22HF2N SET "
                    ' The year, prefecture and insurer are written back with this row's own
                    ' values. The year uses the raw reader value's text inside quotes, not w年度.
                    upd = upd & " 年度 =  " & "'" & thisrec.Item("tb1_年度") & "'"
                    upd = upd & ",都道府県番号 =  " & w都道府県番号
                    upd = upd & ",保険者番号 =  " & w保険者番号
                    ' H001 comes from the 様式22HF2 row with the same year, prefecture and insurer.
                    ' Refer2's result is inserted unquoted, so its text must itself be a valid SQL
                    ' value.
                    upd = upd & ",H001 =  " & Refer2("様式22HF2", "H001", "年度 = '" & w年度 & "' And 都道府県番号 = " & w都道府県番号 & " And 保険者番号 = " & w保険者番号, "")
                    upd = upd & ",H01001 =  " & "'" & Replace(w事業所番号, "'", "''") & "'"
                    upd = upd & ",H01002 =  " & "'" & Replace(w都道府県名及び管内市及び保険者名, "'", "''") & "'"
                    upd = upd & ",H01003 =  " & "'" & Replace(w事業所名, "'", "''") & "'"
                    upd = upd & ",H01004 =  " & "'" & Replace(w郵便番号２６２, "'", "''") & "'"
                    ' The sums match 基022F2更. For example, H05601 to H05604 of 1, 2, 3 and 4 store
                    ' H056I = 10.
                    upd = upd & ",H056I =  " & w被保険者数合計健診対象者数合計_比較的若い年齢層の加入者の分 + w被保険者数合計健診対象者数合計_事業主健診受診者数 + w被保険者数合計健診対象者数合計_配偶者健診受診者数 + w被保険者数合計健診対象者数合計_その他健診受診者数
                    upd = upd & ",H057I =  " & w設定前特定健診等実施率_事業主健診分子 + w設定前特定健診等実施率_配偶者健診分子 + w設定前特定健診等実施率_その他健診分子 + w設定前特定健診等実施率_計分子
                    upd = upd & ",H058I =  " & w当該年度目標_従来の実施率_単年 + w当該年度目標_従来の実施率_積上 + w当該年度目標_新実施率_単年 + w当該年度目標_新実施率_積上
                    upd = upd & ",H059I =  " & w次年度目標_従来の実施率_単年 + w次年度目標_従来の実施率_積上 + w次年度目標_新実施率_単年 + w次年度目標_新実施率_積上
                    upd = upd & ",H060I =  " & w併給調整による減額_事業主健診分子 + w併給調整による減額_配偶者健診分子 + w併給調整による減額_その他健診分子 + w併給調整による減額_計分子
                    ' This uses the same 算定省令 lookup as 基022F2更, so both tables get the same 省令8条
                    ' text for a given year, prefecture and insurer.
                    upd = upd & ",省令8条 =  " & "'" & Replace(Refer("算定省令", "基盤", "NENDO = '" & w年度 & "' And TCD = " & w都道府県番号 & " And HCD = " & w保険者番号, ""), "'", "''") & "'"
                    upd = upd & " where PKSEQ = " & thisrec.Item("tb1_PKSEQ") & ";"

                    ' Each statement is sent immediately, so rows updated before a failure have
                    ' already been sent.
                    db.ExecuteSql(upd)
                Loop
            End If

            ' This is set only after the loop completes.
            blnRet = True

        Catch ex As Exception
            ' The method name is prefixed and the original exception is kept as InnerException.
            Throw New Exception("基022F2続更 " & ex.Message, ex)
        Finally
            ' The reader is closed whether the loop succeeded or threw.
            If thisrec IsNot Nothing Then thisrec.Dispose()
        End Try
        ' This is reached only with True, because every failure is rethrown above.
        Return blnRet

    End Function

End Class
