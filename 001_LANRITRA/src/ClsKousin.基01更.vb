' Reads the 様式1H rows for the current year (gﾈﾝﾄﾞ) and prefecture, limited either to one insurer
' or to the insurers flagged in 保険者マスタ, and rewrites each row in place. Columns H011 to H021 are
' written back with NULLs turned into empty strings. H031, H032 and 省令8条 are refilled from lookups
' in 様式24H and 算定省令 through Refer2 and Refer. Each row's UPDATE runs through db.ExecuteSql while
' the reader from db.ExecuteSql2 is still open, and any failure is rethrown with the method name
' prefixed.
Imports System.Data.Odbc

Partial Public Class ClsKousin

    '********************************************************************************
    '機能：基01テーブル更新
    '
    'パラメータ：gikbn1 = 0:指定の保険者のみ、1:保険者マスタで選択された保険者
    '
    '戻り値：True、False
    '
    '備考：
    '********************************************************************************
    Public Function 基01更(ByVal gikbn1 As Integer) As Boolean
        Dim reader1 As OdbcDataReader = Nothing  'OdbcDataReaderクラスのインスタンスを宣言する。
        Dim buf As String = ""
        Dim buf1 As String = ""
        Dim blnOK As Boolean = False

        buf = "select "
        buf = buf & " tb1.PKSEQ as tb1_PKSEQ"
        buf = buf & ",tb1.年度 as tb1_年度"
        buf = buf & ",tb1.都道府県番号 as tb1_都道府県番号"
        buf = buf & ",tb1.保険者番号 as tb1_保険者番号"
        buf = buf & ",tb1.H011 as tb1_H011"
        buf = buf & ",tb1.H012A as tb1_H012A"
        buf = buf & ",tb1.H013 as tb1_H013"
        buf = buf & ",tb1.H017 as tb1_H017"
        buf = buf & ",tb1.H018 as tb1_H018"
        buf = buf & ",tb1.H019 as tb1_H019"
        buf = buf & ",tb1.H020 as tb1_H020"
        buf = buf & ",tb1.H021 as tb1_H021"
        buf = buf & ",tb1.H031 as tb1_H031"
        buf = buf & ",tb1.H032 as tb1_H032"
        buf = buf & ",tb1.省令8条 as tb1_省令8条"
        buf = buf & " from 様式1H as tb1"
        buf = buf & "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "' "
        buf = buf & " and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString()
        ' gikbn1 is inlined as a literal so one query serves both modes. With gikbn1 = 1, the
        ' first branch becomes "1 = 0" and is false, so only rows whose 保険者マスタ SEL is 1 are
        ' selected.
        buf = buf & "  and  (( " & gikbn1.ToString() & " = 0  and  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString() & ")"
        buf = buf & "  or  ( " & gikbn1.ToString() & "= 1  and   (select SEL from 保険者マスタ where  TCD = tb1.都道府県番号 " & " and  HCD = tb1.保険者番号)  = 1)) "

        Try
            'SELECT実行
            reader1 = db.ExecuteSql2(buf)
            If reader1.HasRows Then
                While reader1.Read()
                    ' 年度 is read as a Date. When it is concatenated into the lookup filters below,
                    ' it is rendered as text in the current culture's date format.
                    Dim a_年度 As Date = reader1("tb1_年度")
                    Dim a_都道府県番号 As Decimal = reader1("tb1_都道府県番号")
                    Dim a_保険者番号 As Decimal = reader1("tb1_保険者番号")

                    ' IIf evaluates both branches, and a DBNull column becomes "" before it is
                    ' written back.
                    Dim H011 As String = IIf(IsDBNull(reader1("tb1_H011")) = True, "", reader1("tb1_H011"))
                    Dim H012A As String = IIf(IsDBNull(reader1("tb1_H012A")) = True, "", reader1("tb1_H012A"))
                    Dim H017 As String = IIf(IsDBNull(reader1("tb1_H017")) = True, "", reader1("tb1_H017"))
                    Dim H018 As String = IIf(IsDBNull(reader1("tb1_H018")) = True, "", reader1("tb1_H018"))
                    Dim H019 As String = IIf(IsDBNull(reader1("tb1_H019")) = True, "", reader1("tb1_H019"))
                    Dim H020 As String = IIf(IsDBNull(reader1("tb1_H020")) = True, "", reader1("tb1_H020"))
                    Dim H021 As String = IIf(IsDBNull(reader1("tb1_H021")) = True, "", reader1("tb1_H021"))

                    '更新
                    buf1 = "UPDATE 様式1H" & " SET "

                    ' Single quotes are doubled so each value stays inside its SQL string literal.
                    buf1 = buf1 & " H011  = '" & Replace(H011, "'", "''") & "'"
                    buf1 = buf1 & ",H012A = '" & Replace(H012A, "'", "''") & "'"
                    buf1 = buf1 & ",H017  = '" & Replace(H017, "'", "''") & "'"
                    buf1 = buf1 & ",H018  = '" & Replace(H018, "'", "''") & "'"
                    buf1 = buf1 & ",H019  = '" & Replace(H019, "'", "''") & "'"
                    buf1 = buf1 & ",H020  = '" & Replace(H020, "'", "''") & "'"
                    buf1 = buf1 & ",H021  = '" & Replace(H021, "'", "''") & "'"
                    '健康保険組合名・保険者名
                    buf1 = buf1 & ",H031 =  " & Refer2("様式24H", "H074", "年度 = '" & a_年度 & "' And 都道府県番号 = " & a_都道府県番号 & " And 保険者番号 = " & a_保険者番号, "")
                    '市区長村名
                    buf1 = buf1 & ",H032 =  " & Refer2("様式24H", "H072", "年度 = '" & a_年度 & "' And 都道府県番号 = " & a_都道府県番号 & " And 保険者番号 = " & a_保険者番号, "")
                    ' H031 and H032 take Refer2's result unquoted, but 省令8条 wraps Refer's result
                    ' in quotes and escapes it.
                    buf1 = buf1 & ", 省令8条 = '" & Replace(Refer("算定省令", "基盤", "NENDO = '" & a_年度 & "' And TCD = " & a_都道府県番号 & " And HCD = " & a_保険者番号, ""), "'", "''") & "'"
                    ' PKSEQ from the current reader row limits the UPDATE to exactly that row.
                    buf1 += " where PKSEQ = " & reader1("tb1_PKSEQ") & ";"
                    db.ExecuteSql(buf1)
                End While
            End If

            ' True is also returned when the query finds no rows.
            blnOK = True
        Catch ex As Exception
            ' The original exception is kept as InnerException, so callers see the method name and
            ' the cause.
            Throw New Exception("基01更 " & ex.Message, ex)
        Finally
            'OdbcDataReader クラスのインスタンスが取得したリソースを解放する
            If reader1 IsNot Nothing Then
                ' Dispose runs on both success and error, which releases the reader even when an
                ' UPDATE throws mid-loop.
                reader1.Dispose()
            End If
        End Try

        Return blnOK
    End Function

End Class
