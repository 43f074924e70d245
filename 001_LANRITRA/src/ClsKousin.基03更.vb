' Recomputes derived columns of 様式3H for the current year and prefecture held in gﾈﾝﾄﾞ and
' gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ. One select picks the rows. Each row is then rewritten by its own UPDATE keyed on
' PKSEQ. H034, H035 and H037 come from 様式24H, and 省令8条 comes from 算定省令, both through Refer2/Refer
' lookups on the same year, prefecture and insurer keys. The H011–H021 text columns are written
' back with their existing values.
Option Explicit On

Imports System.Data.Odbc

Partial Public Class ClsKousin

#Region "基本情報の更新"
    ''' <summary>
    ''' gikbn1 selects the scope: 0 means the single insurer in gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, and 1 means every
    ''' insurer whose 保険者マスタ SEL is 1. Returns True once all matched rows are updated.
    ''' </summary>
    Public Function 基03更(ByVal gikbn1 As Integer) As Boolean
        Dim rd3 As OdbcDataReader = Nothing
        Dim ret As Boolean = False
        Dim sql As String

        sql = "select "
        sql = sql & " tb1.PKSEQ as tb1_PKSEQ"
        sql = sql & ",tb1.年度 as tb1_年度"
        sql = sql & ",tb1.都道府県番号 as tb1_都道府県番号"
        sql = sql & ",tb1.保険者番号 as tb1_保険者番号"
        sql = sql & ",tb1.H011 as tb1_H011"
        sql = sql & ",tb1.H012A as tb1_H012A"
        sql = sql & ",tb1.H013 as tb1_H013"
        sql = sql & ",tb1.H017 as tb1_H017"
        sql = sql & ",tb1.H018 as tb1_H018"
        sql = sql & ",tb1.H019 as tb1_H019"
        sql = sql & ",tb1.H020 as tb1_H020"
        sql = sql & ",tb1.H021 as tb1_H021"
        sql = sql & ",tb1.H031 as tb1_H031"
        sql = sql & ",tb1.H034 as tb1_H034"
        sql = sql & ",tb1.H035 as tb1_H035"
        sql = sql & ",tb1.H036 as tb1_H036"
        sql = sql & ",tb1.H037 as tb1_H037"
        sql = sql & ",tb1.省令8条 as tb1_省令8条"
        sql = sql & " from 様式3H as tb1"
        ' gikbn1 is compared as a literal inside the SQL, so any other value, such as 2, makes
        ' both OR branches false. No rows match, no update runs, and the method still returns
        ' True.
        sql = sql & "  where " _
                  & "tb1.年度 =  '" & gﾈﾝﾄﾞ & "' " _
                  & " and " _
                  & " tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " " _
                  & " and " _
                  & " ((" _
                  & " " & gikbn1.ToString & " = 0 " _
                  & " and " _
                  & " tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ")" _
                  & " or " _
                  & " (" _
                  & " " & gikbn1.ToString & "= 1 " _
                  & " and " _
                  & " (" _
                  & "select SEL from 保険者マスタ where  TCD = tb1.都道府県番号 " _
                  & " and  HCD = tb1.保険者番号) " _
                  & " = 1)" _
                  & ") "

        Try
            rd3 = db.ExecuteSql2(sql)

            If rd3.HasRows = True Then

                While rd3.Read

                    Dim 年度 As Date = rd3("tb1_年度")
                    Dim 都道府県番号 As Decimal = rd3("tb1_都道府県番号")
                    Dim 保険者番号 As Decimal = rd3("tb1_保険者番号")
                    ' H036 is assigned to a Decimal without a DBNull check, unlike the text
                    ' columns below.
                    Dim 前計 As Decimal = rd3("tb1_H036")
                    ' This H074 lookup repeats the one written to H035. Here it is kept as a
                    ' number for the H037 difference.
                    Dim 総合計 As Decimal = Refer2("様式24H", "H074", _
                                "年度 = '" & 年度 & "' And 都道府県番号 = " & 都道府県番号 & " And 保険者番号 = " & 保険者番号, "")
                    ' DBNull becomes an empty string so Replace always receives text. Doubling
                    ' single quotes keeps each value inside its SQL literal.
                    Dim tb1_H011 As String = IIf(IsDBNull(rd3("tb1_H011")), "", rd3("tb1_H011"))
                    Dim tb1_H012A As String = IIf(IsDBNull(rd3("tb1_H012A")), "", rd3("tb1_H012A"))
                    Dim tb1_H017 As String = IIf(IsDBNull(rd3("tb1_H017")), "", rd3("tb1_H017"))
                    Dim tb1_H018 As String = IIf(IsDBNull(rd3("tb1_H018")), "", rd3("tb1_H018"))
                    Dim tb1_H019 As String = IIf(IsDBNull(rd3("tb1_H019")), "", rd3("tb1_H019"))
                    Dim tb1_H020 As String = IIf(IsDBNull(rd3("tb1_H020")), "", rd3("tb1_H020"))
                    Dim tb1_H021 As String = IIf(IsDBNull(rd3("tb1_H021")), "", rd3("tb1_H021"))

                    sql = "UPDATE 様式3H SET "
                    ' 基本情報
                    sql = sql & " H011  = '" & Replace(tb1_H011, "'", "''") & "'"
                    sql = sql & ",H012A = '" & Replace(tb1_H012A, "'", "''") & "'"
                    sql = sql & ",H017  = '" & Replace(tb1_H017, "'", "''") & "'"
                    sql = sql & ",H018  = '" & Replace(tb1_H018, "'", "''") & "'"
                    sql = sql & ",H019  = '" & Replace(tb1_H019, "'", "''") & "'"
                    sql = sql & ",H020  = '" & Replace(tb1_H020, "'", "''") & "'"
                    sql = sql & ",H021  = '" & Replace(tb1_H021, "'", "''") & "'"
                    ' 基本情報−合計欄
                    sql = sql & ",H034 =  " & Refer2("様式24H", "H072", "年度 = '" & 年度 & "' And 都道府県番号 = " & 都道府県番号 & " And 保険者番号 = " & 保険者番号, "")
                    sql = sql & ",H035 =  " & Refer2("様式24H", "H074", "年度 = '" & 年度 & "' And 都道府県番号 = " & 都道府県番号 & " And 保険者番号 = " & 保険者番号, "")
                    ' H037 is the 様式24H total minus this row's H036. For example, H074 = 500 and
                    ' H036 = 320 give H037 = 180.
                    sql = sql & ",H037 =  " & 総合計 - 前計
                    sql = sql & ",省令8条 =  '" & Replace(Refer("算定省令", "基盤", "NENDO = '" & 年度 & "' And TCD = " & 都道府県番号 & " And HCD = " & 保険者番号, ""), "'", "''") & "'"

                    ' PKSEQ limits each UPDATE to the row just read.
                    sql += " where PKSEQ = " & rd3("tb1_PKSEQ") & ";"

                    db.ExecuteSql(sql)

                End While

            End If

            ret = True

        Catch ex As Exception
            ' The method name is prefixed to the message, and the original exception is kept as
            ' InnerException.
            Throw New Exception("基03更 " & ex.Message, ex)

        Finally
            ' Finally releases the reader on both success and failure.
            If rd3 IsNot Nothing Then
                rd3.Dispose()
            End If
        End Try

        Return ret

    End Function
#End Region

End Class
