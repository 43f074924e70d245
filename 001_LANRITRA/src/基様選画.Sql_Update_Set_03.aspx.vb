' Builds one SQL UPDATE statement for the 基盤有無表 table that records, as 0/1 flags, which of 42 様式
' tables hold rows for the current insurer (gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ) in the current year (gﾈﾝﾄﾞ) and
' prefecture (gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ). Sql_Update_Set_03 first runs one Exist lookup per table through the
' supplied OdbcDbIf, then sums the flags into a total, then writes the flags into fixed columns
' flg01 to flg42. It returns the statement text without executing it. The page-level fields gﾈﾝﾄﾞ,
' gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ and gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ must already be set, because they feed both the lookups and the
' WHERE clause.
Imports LANRITRA.common
Imports LANRITRA.common.CommonConst
Imports LANRITRA.common.DB.Define
Imports LANRITRA.common.SysConst
Imports LANRITRA.common.UserInfo
Imports LANRITRA.DB

Partial Public Class 基様選画
    Inherits System.Web.UI.Page

#Region "SQL生成"
    ''' <summary>
    ''' UPDATE SQL
    ''' </summary>
    Private Function Sql_Update_Set_03(ByVal db As OdbcDbIf) As String
        ' Collects the statement piece by piece; on any failure it is cleared, so the caller
        ' receives either the whole statement or an empty string, never a partial one.
        Dim rtn As New System.Text.StringBuilder

        ' Any exception from a lookup or from formatting jumps to the Catch block, so one failing
        ' table check stops the whole statement from being built.
        Try

            ' Each line queries one table for the insurer number in column 保険者番号, filtered by a
            ' year compared as quoted text and a prefecture number written unquoted. Exist's
            ' result is turned into text, and IIf converts that text to Boolean for its condition,
            ' so a true result gives 1 and a false one 0. IIf returns Object, which is then
            ' converted to Integer.
            Dim val21HF1 As Integer = IIf(Exist(db, 1, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString, "様式21HF1", "保険者番号", String.Format("年度 = '{0}' And 都道府県番号 = {1}", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString)).ToString, 1, 0)
            Dim val21HF2 As Integer = IIf(Exist(db, 1, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString, "様式21HF2", "保険者番号", String.Format("年度 = '{0}' And 都道府県番号 = {1}", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString)).ToString, 1, 0)
            Dim val21HF3 As Integer = IIf(Exist(db, 1, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString, "様式21HF3", "保険者番号", String.Format("年度 = '{0}' And 都道府県番号 = {1}", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString)).ToString, 1, 0)
            Dim val21HF4 As Integer = IIf(Exist(db, 1, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString, "様式21HF4", "保険者番号", String.Format("年度 = '{0}' And 都道府県番号 = {1}", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString)).ToString, 1, 0)

            ' The 22HF group repeats the same lookup with only the table name changed; the filter
            ' string is rebuilt identically on every line.
            Dim val22HF1 As Integer = IIf(Exist(db, 1, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString, "様式22HF1", "保険者番号", String.Format("年度 = '{0}' And 都道府県番号 = {1}", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString)).ToString, 1, 0)
            Dim val22HF2 As Integer = IIf(Exist(db, 1, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString, "様式22HF2", "保険者番号", String.Format("年度 = '{0}' And 都道府県番号 = {1}", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString)).ToString, 1, 0)
            Dim val22HF3 As Integer = IIf(Exist(db, 1, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString, "様式22HF3", "保険者番号", String.Format("年度 = '{0}' And 都道府県番号 = {1}", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString)).ToString, 1, 0)
            Dim val22HF4 As Integer = IIf(Exist(db, 1, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString, "様式22HF4", "保険者番号", String.Format("年度 = '{0}' And 都道府県番号 = {1}", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString)).ToString, 1, 0)

            ' The 23HF table names use two-digit suffixes (01 to 04), unlike the one-digit 21HF
            ' and 22HF names; the variable names follow the table names exactly.
            Dim val23HF01 As Integer = IIf(Exist(db, 1, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString, "様式23HF01", "保険者番号", String.Format("年度 = '{0}' And 都道府県番号 = {1}", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString)).ToString, 1, 0)
            Dim val23HF02 As Integer = IIf(Exist(db, 1, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString, "様式23HF02", "保険者番号", String.Format("年度 = '{0}' And 都道府県番号 = {1}", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString)).ToString, 1, 0)
            Dim val23HF03 As Integer = IIf(Exist(db, 1, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString, "様式23HF03", "保険者番号", String.Format("年度 = '{0}' And 都道府県番号 = {1}", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString)).ToString, 1, 0)
            Dim val23HF04 As Integer = IIf(Exist(db, 1, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString, "様式23HF04", "保険者番号", String.Format("年度 = '{0}' And 都道府県番号 = {1}", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString)).ToString, 1, 0)

            ' Only two 24HF tables, 1 and 2, are checked in this first group; the two-digit 24HF01
            ' to 24HF04 tables are checked further down with the new items.
            Dim val24HF1 As Integer = IIf(Exist(db, 1, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString, "様式24HF1", "保険者番号", String.Format("年度 = '{0}' And 都道府県番号 = {1}", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString)).ToString, 1, 0)
            Dim val24HF2 As Integer = IIf(Exist(db, 1, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString, "様式24HF2", "保険者番号", String.Format("年度 = '{0}' And 都道府県番号 = {1}", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString)).ToString, 1, 0)

            ' These six single tables fill flg15 to flg20, in the order 2H, 22H, 23H0, 24H, 1H,
            ' 3H, not in numeric order of their names.
            Dim val2H As Integer = IIf(Exist(db, 1, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString, "様式2H", "保険者番号", String.Format("年度 = '{0}' And 都道府県番号 = {1}", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString)).ToString, 1, 0)
            Dim val22H As Integer = IIf(Exist(db, 1, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString, "様式22H", "保険者番号", String.Format("年度 = '{0}' And 都道府県番号 = {1}", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString)).ToString, 1, 0)
            Dim val23H0 As Integer = IIf(Exist(db, 1, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString, "様式23H0", "保険者番号", String.Format("年度 = '{0}' And 都道府県番号 = {1}", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString)).ToString, 1, 0)
            Dim val24H As Integer = IIf(Exist(db, 1, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString, "様式24H", "保険者番号", String.Format("年度 = '{0}' And 都道府県番号 = {1}", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString)).ToString, 1, 0)
            Dim val1H As Integer = IIf(Exist(db, 1, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString, "様式1H", "保険者番号", String.Format("年度 = '{0}' And 都道府県番号 = {1}", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString)).ToString, 1, 0)
            Dim val3H As Integer = IIf(Exist(db, 1, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString, "様式3H", "保険者番号", String.Format("年度 = '{0}' And 都道府県番号 = {1}", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString)).ToString, 1, 0)

            '新報告項目の追加
            Dim val21HF1N As Integer = IIf(Exist(db, 1, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString, "様式21HF1N", "保険者番号", String.Format("年度 = '{0}' And 都道府県番号 = {1}", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString)).ToString, 1, 0)
            ' The N tables pair one to one with the 21HF to 23HF tables above and fill flg21 to
            ' flg32 in the same order.
            Dim val21HF2N As Integer = IIf(Exist(db, 1, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString, "様式21HF2N", "保険者番号", String.Format("年度 = '{0}' And 都道府県番号 = {1}", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString)).ToString, 1, 0)
            Dim val21HF3N As Integer = IIf(Exist(db, 1, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString, "様式21HF3N", "保険者番号", String.Format("年度 = '{0}' And 都道府県番号 = {1}", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString)).ToString, 1, 0)
            Dim val21HF4N As Integer = IIf(Exist(db, 1, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString, "様式21HF4N", "保険者番号", String.Format("年度 = '{0}' And 都道府県番号 = {1}", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString)).ToString, 1, 0)

            Dim val22HF1N As Integer = IIf(Exist(db, 1, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString, "様式22HF1N", "保険者番号", String.Format("年度 = '{0}' And 都道府県番号 = {1}", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString)).ToString, 1, 0)
            Dim val22HF2N As Integer = IIf(Exist(db, 1, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString, "様式22HF2N", "保険者番号", String.Format("年度 = '{0}' And 都道府県番号 = {1}", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString)).ToString, 1, 0)
            Dim val22HF3N As Integer = IIf(Exist(db, 1, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString, "様式22HF3N", "保険者番号", String.Format("年度 = '{0}' And 都道府県番号 = {1}", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString)).ToString, 1, 0)
            Dim val22HF4N As Integer = IIf(Exist(db, 1, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString, "様式22HF4N", "保険者番号", String.Format("年度 = '{0}' And 都道府県番号 = {1}", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString)).ToString, 1, 0)

            Dim val23HF01N As Integer = IIf(Exist(db, 1, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString, "様式23HF01N", "保険者番号", String.Format("年度 = '{0}' And 都道府県番号 = {1}", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString)).ToString, 1, 0)
            Dim val23HF02N As Integer = IIf(Exist(db, 1, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString, "様式23HF02N", "保険者番号", String.Format("年度 = '{0}' And 都道府県番号 = {1}", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString)).ToString, 1, 0)
            Dim val23HF03N As Integer = IIf(Exist(db, 1, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString, "様式23HF03N", "保険者番号", String.Format("年度 = '{0}' And 都道府県番号 = {1}", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString)).ToString, 1, 0)
            Dim val23HF04N As Integer = IIf(Exist(db, 1, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString, "様式23HF04N", "保険者番号", String.Format("年度 = '{0}' And 都道府県番号 = {1}", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString)).ToString, 1, 0)

            ' This last block mixes N and non-N tables: 24HF1N, then each of 24HF01 to 24HF04
            ' followed by its N partner, then 24H0. That is ten lookups mapped in sequence to
            ' flg33 to flg42.
            Dim val24HF1N As Integer = IIf(Exist(db, 1, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString, "様式24HF1N", "保険者番号", String.Format("年度 = '{0}' And 都道府県番号 = {1}", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString)).ToString, 1, 0)
            Dim val24HF01 As Integer = IIf(Exist(db, 1, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString, "様式24HF01", "保険者番号", String.Format("年度 = '{0}' And 都道府県番号 = {1}", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString)).ToString, 1, 0)
            Dim val24HF01N As Integer = IIf(Exist(db, 1, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString, "様式24HF01N", "保険者番号", String.Format("年度 = '{0}' And 都道府県番号 = {1}", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString)).ToString, 1, 0)
            Dim val24HF02 As Integer = IIf(Exist(db, 1, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString, "様式24HF02", "保険者番号", String.Format("年度 = '{0}' And 都道府県番号 = {1}", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString)).ToString, 1, 0)
            Dim val24HF02N As Integer = IIf(Exist(db, 1, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString, "様式24HF02N", "保険者番号", String.Format("年度 = '{0}' And 都道府県番号 = {1}", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString)).ToString, 1, 0)
            Dim val24HF03 As Integer = IIf(Exist(db, 1, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString, "様式24HF03", "保険者番号", String.Format("年度 = '{0}' And 都道府県番号 = {1}", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString)).ToString, 1, 0)
            Dim val24HF03N As Integer = IIf(Exist(db, 1, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString, "様式24HF03N", "保険者番号", String.Format("年度 = '{0}' And 都道府県番号 = {1}", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString)).ToString, 1, 0)
            Dim val24HF04 As Integer = IIf(Exist(db, 1, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString, "様式24HF04", "保険者番号", String.Format("年度 = '{0}' And 都道府県番号 = {1}", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString)).ToString, 1, 0)
            Dim val24HF04N As Integer = IIf(Exist(db, 1, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString, "様式24HF04N", "保険者番号", String.Format("年度 = '{0}' And 都道府県番号 = {1}", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString)).ToString, 1, 0)
            Dim val24H0 As Integer = IIf(Exist(db, 1, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString, "様式24H0", "保険者番号", String.Format("年度 = '{0}' And 都道府県番号 = {1}", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString)).ToString, 1, 0)

            ' Sums every flag, so total counts how many of the 42 tables have data, ranging from 0
            ' to 42. Any flag added or removed must be changed here as well as in the SET list, or
            ' total and the flags will disagree.
            Dim total As Integer = val21HF1 + val21HF2 + val21HF3 + val21HF4 +
                val22HF1 + val22HF2 + val22HF3 + val22HF4 +
                val23HF01 + val23HF02 + val23HF03 + val23HF04 +
                val24HF1 + val24HF2 + val2H + val22H + val23H0 + val24H + val1H + val3H +
            val21HF1N + val21HF2N + val21HF3N + val21HF4N +
            val22HF1N + val22HF2N + val22HF3N + val22HF4N +
            val23HF01N + val23HF02N + val23HF03N + val23HF04N +
            val24HF1N + val24HF01 + val24HF01N + val24HF02 + val24HF02N + val24HF03 + val24HF03N + val24HF04 + val24HF04N + val24H0

            ' The SET list starts with the key columns nendo, tcd and hcd, which get the same
            ' values the WHERE clause matches on. The row's key therefore stays the same. If no
            ' row matches, the UPDATE changes nothing.
            rtn.Append("UPDATE 基盤有無表 SET ")
            ' The year is wrapped in quotes and the two numbers are not, matching how the lookup
            ' filter above treats them.
            rtn.Append(String.Format("nendo = '{0}'", gﾈﾝﾄﾞ))
            rtn.Append(String.Format(",tcd = {0}", gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString))
            rtn.Append(String.Format(",hcd = {0}", gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString))

            ' Every later SET item starts with a comma, so the list stays valid as long as the key
            ' columns stay first.
            rtn.Append(String.Format(",flg01 = {0}", val21HF1.ToString))
            rtn.Append(String.Format(",flg02 = {0}", val21HF2.ToString))
            rtn.Append(String.Format(",flg03 = {0}", val21HF3.ToString))
            rtn.Append(String.Format(",flg04 = {0}", val21HF4.ToString))

            rtn.Append(String.Format(",flg05 = {0}", val22HF1.ToString))
            rtn.Append(String.Format(",flg06 = {0}", val22HF2.ToString))
            rtn.Append(String.Format(",flg07 = {0}", val22HF3.ToString))
            rtn.Append(String.Format(",flg08 = {0}", val22HF4.ToString))

            rtn.Append(String.Format(",flg09 = {0}", val23HF01.ToString))
            rtn.Append(String.Format(",flg10 = {0}", val23HF02.ToString))
            rtn.Append(String.Format(",flg11 = {0}", val23HF03.ToString))
            rtn.Append(String.Format(",flg12 = {0}", val23HF04.ToString))

            ' flg13 and flg14 take only 24HF1 and 24HF2. The two-digit 24HF tables are not in this
            ' range.
            rtn.Append(String.Format(",flg13 = {0}", val24HF1.ToString))
            rtn.Append(String.Format(",flg14 = {0}", val24HF2.ToString))

            ' The column numbers run on without gaps, so each flag's column is fixed by its place
            ' in this list; reordering the lines would move flags into different columns.
            rtn.Append(String.Format(",flg15 = {0}", val2H.ToString))
            rtn.Append(String.Format(",flg16 = {0}", val22H.ToString))
            rtn.Append(String.Format(",flg17 = {0}", val23H0.ToString))
            rtn.Append(String.Format(",flg18 = {0}", val24H.ToString))
            rtn.Append(String.Format(",flg19 = {0}", val1H.ToString))
            rtn.Append(String.Format(",flg20 = {0}", val3H.ToString))

            ' flg21 to flg32 follow the N tables in the same 21, 22, 23 order as flg01 to flg12.
            rtn.Append(String.Format(",flg21 = {0}", val21HF1N.ToString))
            rtn.Append(String.Format(",flg22 = {0}", val21HF2N.ToString))
            rtn.Append(String.Format(",flg23 = {0}", val21HF3N.ToString))
            rtn.Append(String.Format(",flg24 = {0}", val21HF4N.ToString))

            rtn.Append(String.Format(",flg25 = {0}", val22HF1N.ToString))
            rtn.Append(String.Format(",flg26 = {0}", val22HF2N.ToString))
            rtn.Append(String.Format(",flg27 = {0}", val22HF3N.ToString))
            rtn.Append(String.Format(",flg28 = {0}", val22HF4N.ToString))

            rtn.Append(String.Format(",flg29 = {0}", val23HF01N.ToString))
            rtn.Append(String.Format(",flg30 = {0}", val23HF02N.ToString))
            rtn.Append(String.Format(",flg31 = {0}", val23HF03N.ToString))
            rtn.Append(String.Format(",flg32 = {0}", val23HF04N.ToString))

            ' flg33 to flg42 take the ten values of the last lookup block, in the order they were
            ' declared.
            rtn.Append(String.Format(",flg33 = {0}", val24HF1N.ToString))
            rtn.Append(String.Format(",flg34 = {0}", val24HF01.ToString))
            rtn.Append(String.Format(",flg35 = {0}", val24HF01N.ToString))
            rtn.Append(String.Format(",flg36 = {0}", val24HF02.ToString))
            rtn.Append(String.Format(",flg37 = {0}", val24HF02N.ToString))
            rtn.Append(String.Format(",flg38 = {0}", val24HF03.ToString))
            rtn.Append(String.Format(",flg39 = {0}", val24HF03N.ToString))
            rtn.Append(String.Format(",flg40 = {0}", val24HF04.ToString))
            rtn.Append(String.Format(",flg41 = {0}", val24HF04N.ToString))
            rtn.Append(String.Format(",flg42 = {0}", val24H0.ToString))


            '空き
            rtn.Append(String.Format(",flg43 = {0}", "0"))
            ' flg43 to flg50 are always written as the literal 0, so any value already stored in
            ' them is reset on every update and never counted in total.
            rtn.Append(String.Format(",flg44 = {0}", "0"))
            rtn.Append(String.Format(",flg45 = {0}", "0"))
            rtn.Append(String.Format(",flg46 = {0}", "0"))
            rtn.Append(String.Format(",flg47 = {0}", "0"))
            rtn.Append(String.Format(",flg48 = {0}", "0"))
            rtn.Append(String.Format(",flg49 = {0}", "0"))
            rtn.Append(String.Format(",flg50 = {0}", "0"))

            ' total is written after all fifty flag columns. With two tables found, for example,
            ' it is 2 even though fifty flag columns are set.
            rtn.Append(String.Format(",total = {0}", total.ToString))
            ' The WHERE clause limits the update to the single year, prefecture and insurer
            ' combination, using the same field values as the SET list. The statement ends with a
            ' semicolon.
            rtn.Append(String.Format("  where nendo = '{0}' and tcd = {1} and  hcd = {2};", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString))

        Catch ex As Exception
            ' The error is logged under this page name and this method's name, and then the user
            ' is shown a message that building the update SQL failed.
            LogWrite("基様選画", System.Reflection.MethodBase.GetCurrentMethod().Name, ex)
            JMsgBox(System.Reflection.MethodBase.GetCurrentMethod().Name, "更新SQLの生成に失敗しました。")
            ' Clearing the builder here throws away any partly built statement, so the return
            ' below gives an empty string after an error.
            rtn.Clear()
        Finally

        End Try
        ' The statement is only returned as text; running it through the database is left to the
        ' caller.
        Return rtn.ToString
    End Function
#End Region

End Class
