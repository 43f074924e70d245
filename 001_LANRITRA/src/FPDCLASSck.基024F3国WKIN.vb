Imports System.Data.SqlClient
Imports System.IO
Imports Microsoft.Reporting.WebForms

Partial Public Class FPDCLASSck

    '****************************************************************
    ' 様式24HF03国WKIN
    '   機能：個別KEY CSVファイル読込処理後、結果テーブル様式24HF03国を更新使用時、
    '         1行目はKEY名行
    '         入力：CSVファイル名
    '         出力：True(成功)/Exception（失敗）
    '****************************************************************
    Public Function 基024F3国WKIN(ByVal gFILE As String) As Boolean
        基024F3国WKIN = False
        ' Declared outside the Try with Nothing so the Finally block can tell whether a parser was
        ' ever opened before closing it.
        Dim MyReader As FileIO.TextFieldParser = Nothing

        Try
            ' A missing file returns False without throwing; only errors after this check are
            ' rethrown as exceptions.
            If Not File.Exists(gFILE) Then
                基024F3国WKIN = False
                Exit Function
            End If

            ' ix counts rows read in this call starting at -1, so it is 0 after the first row and
            ' still -1 if the file has no data; jx is the column where this call's first row
            ' lands.
            Dim ix As Integer = -1  ' データカウンタ
            Dim jx As Integer = 0
            ' Code page 932 is the Japanese Shift_JIS encoding, so the file is decoded with it
            ' before any field is split or compared.
            Dim oEnc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
            MyReader = New FileIO.TextFieldParser(gFILE, oEnc)
            MyReader.TextFieldType = FileIO.FieldType.Delimited
            ' Only commas separate fields. TextFieldParser by default treats a double-quoted field
            ' as one field, so a quoted value may still contain commas, which are stripped below.
            MyReader.SetDelimiters(",")

            ' The second dimension of 様式24HF03WK is the row and the first is the slot; a call on
            ' an existing array appends after the rows left by earlier calls instead of replacing
            ' them.
            If 様式24HF03WK Is Nothing Then
                ' For a fresh array there are 301 slots by one column, and the first row goes into
                ' column 0.
                ReDim 様式24HF03WK(300, 0)  ' 初期化
                jx = 0
            Else
                ' Setting the upper bound to the current length adds exactly one column. Example:
                ' 5 existing columns (upper bound 4) become 6, jx becomes 5, and the first row of
                ' this file is written to column 5.
                ReDim Preserve 様式24HF03WK(300, 様式24HF03WK.GetLength(1) + 1 - 1)
                jx = 様式24HF03WK.GetLength(1) - 1
            End If

            ' Every line the parser returns becomes one column; no line is skipped here.
            While Not MyReader.EndOfData
                ' ReadFields returns only the fields present on the line, which can be fewer than
                ' the indexes read below.
                Dim CHECK() As String = MyReader.ReadFields()
                Dim editCHECK() As String = Nothing
                ' There are 501 elements, of which 0 to 499 are filled below, so reads up to index
                ' 78 stay in range even for short lines; fields after the 500th are dropped.
                ReDim editCHECK(500)
                ' Edit...
                For i = 0 To 500 - 1
                    If i <= CHECK.Length - 1 Then
                        ' Commas, single quotes and semicolons are stripped because these values
                        ' are later concatenated straight into the UPDATE text, where they would
                        ' change its syntax.
                        editCHECK(i) = CHECK(i).Replace(",", "").Replace("'", "").Replace(";", "")
                    Else
                        ' Missing trailing fields become "", so a later Val call sees 0 for them.
                        editCHECK(i) = ""
                    End If
                Next
                ix = ix + 1
                ' The first row uses the column already reserved above; every later row grows the
                ' array by one column first.
                If ix > 0 Then
                    ReDim Preserve 様式24HF03WK(300, 様式24HF03WK.GetLength(1) + 1 - 1)
                End If
                ' All 301 slots of the new column are set to "", so unmapped slots (0, 3, 5 to 7
                ' and the gaps) hold empty strings, not Nothing. The assignments below copy field
                ' 1 to slot 1, field 2 to slot 2, field 3 to slot 4 and, from field 7 on, field k
                ' to slot k+1 (field 24 to slot 25), each with trailing Chr(0) trimmed and double
                ' quotes removed; field 0 is never stored.
                For i = 0 To 様式24HF03WK.GetLength(0) - 1
                    様式24HF03WK(i, ix + jx) = ""

                Next

                様式24HF03WK(1, ix + jx) = editCHECK(1).TrimEnd(Chr(0)).Replace("""", "")  '1:都道府県番号
                様式24HF03WK(2, ix + jx) = editCHECK(2).TrimEnd(Chr(0)).Replace("""", "")  '2:保険者番号
                '3:診療年月*****************************
                '8:一部負担金軽減_一般分医療費集計用用_一般負担及び入院時食事療養標準負担額_件数*
                '9:一部負担金軽減_一般分医療費集計用用_一般負担及び入院時食事療養標準負担額_一般負担額_総額*
                '10:一部負担金軽減_一般分医療費集計用用_一般負担及び入院時食事療養標準負担額_一般負担額_保険適用*
                '11:一部負担金軽減_一般分医療費集計用用_一般負担及び入院時食事療養標準負担額_一般負担額_保険外併用療養費*
                '12:一部負担金軽減_一般分医療費集計用用_一般負担及び入院時食事療養標準負担額_一般負担額_明細書発行対象外*
                '13:一部負担金軽減_一般分医療費集計用用_一般負担及び入院時食事療養標準負担額_入院時食事療養費*
                '14:一部負担金軽減_一般分医療費集計用用_一般負担及び入院時食事療養標準負担額_入院時生活療養費*
                '15:一部負担金軽減_一般分医療費集計用用_一般負担及び入院時食事療養標準負担額_療養病床繰入額*
                '16:一部負担金軽減_一般分医療費集計用用_一般負担及び入院時食事療養標準負担額_特定入所者介護サービス費等給付額
                '17:一部負担金軽減_一般分医療費集計用用_特定療養費_総額*
                '18:一部負担金軽減_一般分医療費集計用用_特定療養費_先進医療*
                '19:一部負担金軽減_一般分医療費集計用用_特定療養費_その他*
                '展開先該当データなし*****************************
                '20:高齢者一般負担額_入院_総額*
                '21:高齢者一般負担額_入院_保険適用*
                '22:高齢者一般負担額_入院_保険外併用療養費*
                '23:高齢者一般負担額_入院_明細書発行対象外*
                '24:高齢者一般負担額_入院時食事療養標準負担額_件数*
                '25:高齢者一般負担額_入院時食事療養標準負担額_総額*
                '26:高齢者一般負担額_入院時食事療養標準負担額_保険適用*
                '27:高齢者一般負担額_入院時食事療養標準負担額_保険外併用療養費*
                '28:高齢者一般負担額_入院時食事療養標準負担額_明細書発行対象外*
                '29:高齢者一般負担額_入院時生活療養標準負担額_件数*
                '30:高齢者一般負担額_入院時生活療養標準負担額_総額*
                '31:高齢者一般負担額_入院時生活療養標準負担額_保険適用*
                '32:高齢者一般負担額_入院時生活療養標準負担額_保険外併用療養費*
                '33:高齢者一般負担額_入院時生活療養標準負担額_明細書発行対象外*
                '34:高齢者一般負担額_外来_総額*
                '35:高齢者一般負担額_外来_保険適用*
                '36:高齢者一般負担額_外来_保険外併用療養費*
                '37:高齢者一般負担額_外来_明細書発行対象外*
                '38:高齢者一般負担額_療養病床入院時食事療養標準負担額相当額_件数*
                '39:高齢者一般負担額_療養病床入院時食事療養標準負担額相当額_総額*
                '40:高齢者一般負担額_療養病床入院時食事療養標準負担額相当額_保険適用*
                '41:高齢者一般負担額_療養病床入院時食事療養標準負担額相当額_保険外併用療養費*
                '42:高齢者一般負担額_療養病床入院時食事療養標準負担額相当額_明細書発行対象外*
                '43:高齢者一般負担額_療養病床入院時生活療養標準負担額相当額_件数*
                '44:高齢者一般負担額_療養病床入院時生活療養標準負担額相当額_総額*
                '45:高齢者一般負担額_療養病床入院時生活療養標準負担額相当額_保険適用*
                '46:高齢者一般負担額_療養病床入院時生活療養標準負担額相当額_保険外併用療養費*
                '47:高齢者一般負担額_療養病床入院時生活療養標準負担額相当額_明細書発行対象外*
                '48:高齢者一般負担額_療養病床外来時食事療養標準負担額相当額_件数*
                '49:高齢者一般負担額_療養病床外来時食事療養標準負担額相当額_総額*
                '50:高齢者一般負担額_療養病床外来時食事療養標準負担額相当額_保険適用*
                '51:高齢者一般負担額_療養病床外来時食事療養標準負担額相当額_保険外併用療養費*
                '52:高齢者一般負担額_療養病床外来時食事療養標準負担額相当額_明細書発行対象外*
                '53:高齢者一般負担額_療養病床外来時生活療養標準負担額相当額_件数*
                '54:高齢者一般負担額_療養病床外来時生活療養標準負担額相当額_総額*
                '55:高齢者一般負担額_療養病床外来時生活療養標準負担額相当額_保険適用*
                '56:高齢者一般負担額_療養病床外来時生活療養標準負担額相当額_保険外併用療養費*
                '57:高齢者一般負担額_療養病床外来時生活療養標準負担額相当額_明細書発行対象外*
                '58:高齢者一般負担額_特定療養費_先進医療総額*
                '59:高齢者一般負担額_特定療養費_先進医療保険適用*
                '60:高齢者一般負担額_特定療養費_先進医療保険外併用療養費*
                '61:高齢者一般負担額_特定療養費_先進医療明細書発行対象外*
                '62:高齢者一般負担額_特定療養費_その他総額*
                '63:高齢者一般負担額_特定療養費_その他保険適用*
                '64:高齢者一般負担額_特定療養費_その他保険外併用療養費*
                '65:高齢者一般負担額_特定療養費_その他明細書発行対象外*

                '4:特別療養費（70歳～）対象者_件数*****************************
                様式24HF03WK(4, ix + jx) = editCHECK(3).TrimEnd(Chr(0)).Replace("""", "")  '4:特別療養費（70歳～）対象者_件数
                '5:特別療養費（70歳～）対象者_療養費_総額*
                '6:特別療養費（70歳～）対象者_療養費_保険適用*
                '7:特別療養費（70歳～）対象者_療養費_保険外併用療養費*

                '66:総額*****************************
                '67:入院外総額*****************************
                '68:入院総額*****************************

                '展開先該当データなし*****************************

                様式24HF03WK(8, ix + jx) = editCHECK(7).TrimEnd(Chr(0)).Replace("""", "")     '8:一部負担金軽減_一般分医療費集計用用_一般負担及び入院時食事療養標準負担額_件数
                様式24HF03WK(13, ix + jx) = editCHECK(12).TrimEnd(Chr(0)).Replace("""", "")   '13:一部負担金軽減_一般分医療費集計用用_一般負担及び入院時食事療養標準負担額_入院時食事療養費
                様式24HF03WK(14, ix + jx) = editCHECK(13).TrimEnd(Chr(0)).Replace("""", "")   '14:一部負担金軽減_一般分医療費集計用用_一般負担及び入院時食事療養標準負担額_入院時生活療養費
                様式24HF03WK(15, ix + jx) = editCHECK(14).TrimEnd(Chr(0)).Replace("""", "")   '15:一部負担金軽減_一般分医療費集計用用_一般負担及び入院時食事療養標準負担額_療養病床繰入額
                様式24HF03WK(16, ix + jx) = editCHECK(15).TrimEnd(Chr(0)).Replace("""", "")   '16:一部負担金軽減_一般分医療費集計用用_一般負担及び入院時食事療養標準負担額_特定入所者介護サービス費等給付額

                '17:一部負担金軽減_一般分医療費集計用用_特定療養費_総額
                '18:一部負担金軽減_一般分医療費集計用用_特定療養費_先進医療
                '19:一部負担金軽減_一般分医療費集計用用_特定療養費_その他
                '展開先該当データなし*****************************

                様式24HF03WK(25, ix + jx) = editCHECK(24).TrimEnd(Chr(0)).Replace("""", "")   '25:高齢者一般負担額_入院時食事療養標準負担額_件数
                様式24HF03WK(26, ix + jx) = editCHECK(25).TrimEnd(Chr(0)).Replace("""", "")   '26:高齢者一般負担額_入院時食事療養標準負担額_総額
                様式24HF03WK(27, ix + jx) = editCHECK(26).TrimEnd(Chr(0)).Replace("""", "")   '27:高齢者一般負担額_入院時食事療養標準負担額_保険適用
                様式24HF03WK(28, ix + jx) = editCHECK(27).TrimEnd(Chr(0)).Replace("""", "")   '28:高齢者一般負担額_入院時食事療養標準負担額_保険外併用療養費
                様式24HF03WK(29, ix + jx) = editCHECK(28).TrimEnd(Chr(0)).Replace("""", "")   '29:高齢者一般負担額_入院時食事療養標準負担額_明細書発行対象外

                様式24HF03WK(34, ix + jx) = editCHECK(33).TrimEnd(Chr(0)).Replace("""", "")   '34:高齢者一般負担額_外来_総額
                様式24HF03WK(35, ix + jx) = editCHECK(34).TrimEnd(Chr(0)).Replace("""", "")   '35:高齢者一般負担額_外来_保険適用
                様式24HF03WK(36, ix + jx) = editCHECK(35).TrimEnd(Chr(0)).Replace("""", "")   '36:高齢者一般負担額_外来_保険外併用療養費
                様式24HF03WK(37, ix + jx) = editCHECK(36).TrimEnd(Chr(0)).Replace("""", "")   '37:高齢者一般負担額_外来_明細書発行対象外

                様式24HF03WK(46, ix + jx) = editCHECK(45).TrimEnd(Chr(0)).Replace("""", "")   '46:高齢者一般負担額_療養病床入院時食事療養標準負担額相当額_件数
                様式24HF03WK(47, ix + jx) = editCHECK(46).TrimEnd(Chr(0)).Replace("""", "")   '47:高齢者一般負担額_療養病床入院時食事療養標準負担額相当額_総額
                様式24HF03WK(48, ix + jx) = editCHECK(47).TrimEnd(Chr(0)).Replace("""", "")   '48:高齢者一般負担額_療養病床入院時食事療養標準負担額相当額_保険適用
                様式24HF03WK(49, ix + jx) = editCHECK(48).TrimEnd(Chr(0)).Replace("""", "")   '49:高齢者一般負担額_療養病床入院時食事療養標準負担額相当額_保険外併用療養費
                様式24HF03WK(50, ix + jx) = editCHECK(49).TrimEnd(Chr(0)).Replace("""", "")   '50:高齢者一般負担額_療養病床入院時食事療養標準負担額相当額_明細書発行対象外

                様式24HF03WK(55, ix + jx) = editCHECK(54).TrimEnd(Chr(0)).Replace("""", "")   '55:高齢者一般負担額_療養病床入院時生活療養標準負担額相当額_総額
                様式24HF03WK(56, ix + jx) = editCHECK(55).TrimEnd(Chr(0)).Replace("""", "")   '56:高齢者一般負担額_療養病床入院時生活療養標準負担額相当額_保険適用
                様式24HF03WK(57, ix + jx) = editCHECK(56).TrimEnd(Chr(0)).Replace("""", "")   '57:高齢者一般負担額_療養病床入院時生活療養標準負担額相当額_保険外併用療養費
                様式24HF03WK(58, ix + jx) = editCHECK(57).TrimEnd(Chr(0)).Replace("""", "")   '58:高齢者一般負担額_療養病床入院時生活療養標準負担額相当額_明細書発行対象外

                様式24HF03WK(67, ix + jx) = editCHECK(66).TrimEnd(Chr(0)).Replace("""", "")   '67:高齢者一般負担額_特定療養費_先進医療_総額
                様式24HF03WK(68, ix + jx) = editCHECK(67).TrimEnd(Chr(0)).Replace("""", "")   '68:高齢者一般負担額_特定療養費_先進医療_保険適用
                様式24HF03WK(69, ix + jx) = editCHECK(68).TrimEnd(Chr(0)).Replace("""", "")   '69:高齢者一般負担額_特定療養費_先進医療_保険外併用療養費
                様式24HF03WK(70, ix + jx) = editCHECK(69).TrimEnd(Chr(0)).Replace("""", "")   '70:高齢者一般負担額_特定療養費_先進医療_明細書発行対象外
                様式24HF03WK(71, ix + jx) = editCHECK(70).TrimEnd(Chr(0)).Replace("""", "")   '71:高齢者一般負担額_特定療養費_その他_総額

                様式24HF03WK(76, ix + jx) = editCHECK(75).TrimEnd(Chr(0)).Replace("""", "")   '76:高齢者一般負担額_特定療養費_その他_保険適用
                様式24HF03WK(77, ix + jx) = editCHECK(76).TrimEnd(Chr(0)).Replace("""", "")   '77:高齢者一般負担額_特定療養費_その他_保険外併用療養費
                様式24HF03WK(78, ix + jx) = editCHECK(77).TrimEnd(Chr(0)).Replace("""", "")   '78:高齢者一般負担額_特定療養費_その他_明細書発行対象外
                様式24HF03WK(79, ix + jx) = editCHECK(78).TrimEnd(Chr(0)).Replace("""", "")   '79:不明

            End While

            ' With no rows read, the column reserved above is removed again: with 5 old columns jx
            ' is 5 and the upper bound returns to 4. For a fresh array jx is 0, so the second
            ' dimension ends with no columns.
            If ix < 0 Then ReDim Preserve 様式24HF03WK(300, jx - 1)
            MyReader.Close()
            ' True requires at least one row; an existing but empty file returns False.
            If ix >= 0 Then
                基024F3国WKIN = True
            End If

        Catch ex As Exception
            ' The method name is put in front of the message and the original exception is kept as
            ' InnerException, so callers can see which reader failed.
            Throw New Exception("基024F3国WKIN " & ex.Message, ex)
        Finally
            ' Runs on both the normal and the exception path, so the file is released even when a
            ' row fails partway through.
            If MyReader IsNot Nothing Then MyReader.Close()
        End Try

    End Function

    '****************************************************************
    ' 様式24HF03国WK_DIV
    '　機能：様式24HF03ファイル(WK)に保険者種別を設定
    '****************************************************************
    Public Function 基024F3国WK_DIV(ByVal gDIV As String) As Boolean
        基024F3国WK_DIV = False

        ' Call after 基024F3国WKIN: if the array is still Nothing, GetLength throws and the error is
        ' rethrown wrapped.
        Try
            ' Walks every column, including those appended by earlier reads.
            For i As Integer = 0 To 様式24HF03WK.GetLength(1) - 1
                ' Only blank slot 3 values are filled, so rows already tagged keep their value,
                ' and calling this once per file with a different gDIV tags only the rows that
                ' file appended. It must run before 基024F3国入, which converts slot 3 with CDbl and
                ' throws on "".
                If 様式24HF03WK(3, i) = "" Then
                    様式24HF03WK(3, i) = gDIV
                End If
            Next
            基024F3国WK_DIV = True

        Catch ex As Exception
            ' Wrapped like the reader's errors, with the method name in front.
            Throw New Exception("基024F3国WK_DIV " & ex.Message, ex)
        End Try

    End Function


    '****************************************************************
    ' 様式24HF03国入力
    '　機能：様式24HF03ファイル(WK)の内容を様式24HF03ファイルに更新
    '****************************************************************
    Public Function 基024F3国入(ByVal pﾈﾝﾄﾞ As String) As Boolean
        基024F3国入 = False

        Try
            ' With nothing to write the result is False instead of an exception.
            If 様式24HF03WK Is Nothing Then
                基024F3国入 = False
                Exit Function
            End If

            ' Rebuilt from scratch for each qualifying column.
            Dim SQLSTR As String = ""

            ' Columns are processed in the order they were appended.
            For j As Integer = 0 To 様式24HF03WK.GetLength(1) - 1
                ' The loop ends, rather than moving on, at the first column whose slot 0 is
                ' Nothing; columns after it are not written. Columns filled by the readers above
                ' hold "" in slot 0, so they pass this test.
                If 様式24HF03WK(0, j) Is Nothing Then
                    Exit For
                End If

                'データなしをスキップ
                If 様式24HF03WK(1, j) = "" Then
                    ' A blank prefecture number also ends the whole loop, so later columns are
                    ' never reached.
                    Exit For
                End If

                If 様式24HF03WK(0, j) Is Nothing Then
                    Exit For
                End If

                Dim df As String
                ' Both numbers go unquoted into the lookup and into the UPDATE, so they are first
                ' checked as plain integers; a value such as "13a" raises FormatException and
                ' aborts the method.
                Dim tcd As String = 数値項目_193(様式24HF03WK(1, j))
                Dim hcd As String = 数値項目_193(様式24HF03WK(2, j))
                ' A column is written only when the CONTL lookup for this year, TCD and HCD
                ' converts to 1 and slot 3 converts to 1. VB's And evaluates both sides, so CDbl
                ' on slot 3 runs even when the lookup is not 1, and a blank slot 3 throws. pﾈﾝﾄﾞ
                ' must parse as a date; the lookup uses its yyyyMMdd form, while the WHERE clause
                ' below uses pﾈﾝﾄﾞ exactly as passed.
                If CDbl(ワーク参照2("CONTL", "SEL", "NENDO='" & Date.Parse(pﾈﾝﾄﾞ).ToString("yyyyMMdd") & "' AND TCD=" _
                                                            & tcd & " AND HCD=" & hcd, 0)) = 1 And
                   CDbl(様式24HF03WK(3, j)) = 1 Then

                    df = ""

                    ' df is "" for the first SET item and "," afterwards, so the list has no
                    ' leading comma.
                    df = ""
                    SQLSTR = ""
                    ' Only an UPDATE is issued, so a year, prefecture and insurer combination with
                    ' no existing row in 様式24HF03 receives no data.
                    SQLSTR = SQLSTR & "UPDATE 様式24HF03"
                    SQLSTR = SQLSTR & "   SET "
                    ' Each of the four blocks starts with a column written as a quoted string from
                    ' the raw slot text (slots 4, 25, 46 and 67), followed by eight numeric
                    ' columns; slot 4 holds CSV field 3.
                    SQLSTR = SQLSTR & df & "H01001 = '" & 様式24HF03WK(4, j) & "'"                         '4:特別療養費（70歳～）対象者_件数
                    df = ","
                    ' Val reads the leading number and gives 0 for "". Because 基024F3国WKIN never
                    ' fills slots 5 to 7, H07101, H07801 and H07901 are always set to 0; a value
                    ' of "12abc" would give 12.
                    SQLSTR = SQLSTR & df & "H07101 = " & Val(様式24HF03WK(5, j))                           '5:特別療養費（70歳～）対象者_療養費_総額
                    df = ","
                    SQLSTR = SQLSTR & df & "H07801 = " & Val(様式24HF03WK(6, j))                           '6:特別療養費（70歳～）対象者_療養費_保険適用
                    df = ","
                    SQLSTR = SQLSTR & df & "H07901 = " & Val(様式24HF03WK(7, j))                           '7:特別療養費（70歳～）対象者_療養費_保険外併用療養費
                    df = ","
                    SQLSTR = SQLSTR & df & "H08001 = " & Val(様式24HF03WK(8, j))                           '8:一部負担金軽減_一般分医療費集計用用_一般負担及び入院時食事療養標準負担額_件数
                    df = ","
                    ' Slots 9 to 12 are skipped; H08101 takes slot 13, which holds CSV field 12.
                    SQLSTR = SQLSTR & df & "H08101 = " & Val(様式24HF03WK(13, j))                          '13:一部負担金軽減_一般分医療費集計用用_一般負担及び入院時食事療養標準負担額_入院時食事療養費
                    df = ","
                    SQLSTR = SQLSTR & df & "H08801 = " & Val(様式24HF03WK(14, j))                          '14:一部負担金軽減_一般分医療費集計用用_一般負担及び入院時食事療養標準負担額_入院時生活療養費
                    df = ","
                    SQLSTR = SQLSTR & df & "H08901 = " & Val(様式24HF03WK(15, j))                          '15:一部負担金軽減_一般分医療費集計用用_一般負担及び入院時食事療養標準負担額_療養病床繰入額
                    df = ","
                    SQLSTR = SQLSTR & df & "H09001 = " & Val(様式24HF03WK(16, j))                          '16:一部負担金軽減_一般分医療費集計用用_一般負担及び入院時食事療養標準負担額_特定入所者介護サービス費等給付額
                    df = ","
                    ' Second block (suffix 02), built from slots 25 to 29 and 34 to 37.
                    SQLSTR = SQLSTR & df & "H01002 = '" & 様式24HF03WK(25, j) & "'"                        '25:高齢者一般負担額_入院時食事療養標準負担額_件数
                    df = ","
                    SQLSTR = SQLSTR & df & "H07102 = " & Val(様式24HF03WK(26, j))                          '26:高齢者一般負担額_入院時食事療養標準負担額_総額
                    df = ","
                    SQLSTR = SQLSTR & df & "H07802 = " & Val(様式24HF03WK(27, j))                          '27:高齢者一般負担額_入院時食事療養標準負担額_保険適用
                    df = ","
                    SQLSTR = SQLSTR & df & "H07902 = " & Val(様式24HF03WK(28, j))                          '28:高齢者一般負担額_入院時食事療養標準負担額_保険外併用療養費
                    df = ","
                    SQLSTR = SQLSTR & df & "H08002 = " & Val(様式24HF03WK(29, j))                          '29:高齢者一般負担額_入院時食事療養標準負担額_明細書発行対象外
                    df = ","
                    SQLSTR = SQLSTR & df & "H08102 = " & Val(様式24HF03WK(34, j))                          '34:高齢者一般負担額_外来_総額
                    df = ","
                    SQLSTR = SQLSTR & df & "H08802 = " & Val(様式24HF03WK(35, j))                          '35:高齢者一般負担額_外来_保険適用
                    df = ","
                    SQLSTR = SQLSTR & df & "H08902 = " & Val(様式24HF03WK(36, j))                          '36:高齢者一般負担額_外来_保険外併用療養費
                    df = ","
                    SQLSTR = SQLSTR & df & "H09002 = " & Val(様式24HF03WK(37, j))                          '37:高齢者一般負担額_外来_明細書発行対象外
                    df = ","
                    ' Third block (suffix 03), built from slots 46 to 50 and 55 to 58.
                    SQLSTR = SQLSTR & df & "H01003 = '" & 様式24HF03WK(46, j) & "'"                        '46:高齢者一般負担額_療養病床入院時食事療養標準負担額相当額_件数
                    df = ","
                    SQLSTR = SQLSTR & df & "H07103 = " & Val(様式24HF03WK(47, j))                          '47:高齢者一般負担額_療養病床入院時食事療養標準負担額相当額_総額
                    df = ","
                    SQLSTR = SQLSTR & df & "H07803 = " & Val(様式24HF03WK(48, j))                          '48:高齢者一般負担額_療養病床入院時食事療養標準負担額相当額_保険適用
                    df = ","
                    SQLSTR = SQLSTR & df & "H07903 = " & Val(様式24HF03WK(49, j))                          '49:高齢者一般負担額_療養病床入院時食事療養標準負担額相当額_保険外併用療養費
                    df = ","
                    SQLSTR = SQLSTR & df & "H08003 = " & Val(様式24HF03WK(50, j))                          '50:高齢者一般負担額_療養病床入院時食事療養標準負担額相当額_明細書発行対象外
                    df = ","
                    SQLSTR = SQLSTR & df & "H08103 = " & Val(様式24HF03WK(55, j))                          '55:高齢者一般負担額_療養病床入院時生活療養標準負担額相当額_総額
                    df = ","
                    SQLSTR = SQLSTR & df & "H08803 = " & Val(様式24HF03WK(56, j))                          '56:高齢者一般負担額_療養病床入院時生活療養標準負担額相当額_保険適用
                    df = ","
                    SQLSTR = SQLSTR & df & "H08903 = " & Val(様式24HF03WK(57, j))                          '57:高齢者一般負担額_療養病床入院時生活療養標準負担額相当額_保険外併用療養費
                    df = ","
                    SQLSTR = SQLSTR & df & "H09003 = " & Val(様式24HF03WK(58, j))                          '58:高齢者一般負担額_療養病床入院時生活療養標準負担額相当額_明細書発行対象外
                    df = ","
                    ' Fourth block (suffix 04), built from slots 67 to 71 and 76 to 79, which
                    ' makes 36 SET items in all.
                    SQLSTR = SQLSTR & df & "H01004 = '" & 様式24HF03WK(67, j) & "'"                        '67:高齢者一般負担額_特定療養費_先進医療_総額
                    df = ","
                    SQLSTR = SQLSTR & df & "H07104 = " & Val(様式24HF03WK(68, j))                          '68:高齢者一般負担額_特定療養費_先進医療_保険適用
                    df = ","
                    SQLSTR = SQLSTR & df & "H07804 = " & Val(様式24HF03WK(69, j))                          '69:高齢者一般負担額_特定療養費_先進医療_保険外併用療養費
                    df = ","
                    SQLSTR = SQLSTR & df & "H07904 = " & Val(様式24HF03WK(70, j))                          '70:高齢者一般負担額_特定療養費_先進医療_明細書発行対象外
                    df = ","
                    SQLSTR = SQLSTR & df & "H08004 = " & Val(様式24HF03WK(71, j))                          '71:高齢者一般負担額_特定療養費_その他_総額
                    df = ","
                    SQLSTR = SQLSTR & df & "H08104 = " & Val(様式24HF03WK(76, j))                          '76:高齢者一般負担額_特定療養費_その他_保険適用
                    df = ","
                    SQLSTR = SQLSTR & df & "H08804 = " & Val(様式24HF03WK(77, j))                          '77:高齢者一般負担額_特定療養費_その他_保険外併用療養費
                    df = ","
                    SQLSTR = SQLSTR & df & "H08904 = " & Val(様式24HF03WK(78, j))                          '78:高齢者一般負担額_特定療養費_その他_明細書発行対象外
                    df = ","
                    ' Last SET item, so the WHERE clause follows it directly.
                    SQLSTR = SQLSTR & df & "H09004 = " & Val(様式24HF03WK(79, j))                          '79:不明
                    df = ","

                    SQLSTR = SQLSTR & " WHERE "
                    ' 年度 is compared as a quoted string holding pﾈﾝﾄﾞ unchanged; the prefecture
                    ' and insurer numbers go in unquoted after the integer check.
                    SQLSTR = SQLSTR & "年度 = '" & pﾈﾝﾄﾞ & "'"
                    SQLSTR = SQLSTR & " AND 都道府県番号 = " & tcd
                    SQLSTR = SQLSTR & " AND 保険者番号 = " & hcd

                    ' One UPDATE is sent through DBC.ExecuteSql5 for each column that passes the
                    ' tests above.
                    Dim wkcount As Integer = DBC.ExecuteSql5(SQLSTR)       'MOD 2019/12/28

                End If

            Next

            基024F3国入 = True
        Catch ex As Exception
            ' Any failure, including the FormatException from 数値項目_193, ends the loop and is
            ' rethrown with the method name; columns processed before it have already had their
            ' UPDATE sent.
            Throw New Exception("基024F3国入 " & ex.Message, ex)
        End Try

    End Function

    '****************************************************************
    ' 数値項目_193
    '　機能：SQLに埋め込む番号項目が整数表記であることを確認
    '****************************************************************
    Private Function 数値項目_193(ByVal value As String) As String
        Dim n As Decimal
        ' NumberStyles.Integer allows surrounding whitespace and a leading sign but no decimal
        ' point or group separator. Decimal lets digit strings longer than an Integer can hold
        ' still pass. Nothing also fails the check.
        If value Is Nothing OrElse Not Decimal.TryParse(value, Globalization.NumberStyles.Integer, Globalization.CultureInfo.InvariantCulture, n) Then
            Throw New FormatException("数値項目_193 " & value)
        End If
        ' The original text is returned, not n, so " 13" keeps its spaces and "-5" keeps its sign
        ' in the SQL.
        Return value
    End Function

    '****************************************************************
    ' 様式24HF032国WKIN
    '   機能：個別KEY CSVファイル読込処理後、結果テーブル様式24HF032国を更新使用時、
    '         1行目はKEY名行
    '         入力：CSVファイル名
    '         出力：True(成功)/Exception（失敗）
    '****************************************************************
    Public Function 基024F32国WKIN(ByVal gFILE As String) As Boolean
        基024F32国WKIN = False
        ' Same role as in 基024F3国WKIN: Finally closes the parser only if it was opened.
        Dim MyReader As FileIO.TextFieldParser = Nothing

        Try
            ' A missing file returns False without an exception.
            If Not File.Exists(gFILE) Then
                基024F32国WKIN = False
                Exit Function
            End If

            ' Same counters: ix stays -1 until the first row, and jx is the first column this call
            ' writes.
            Dim ix As Integer = -1  ' データカウンタ
            Dim jx As Integer = 0
            ' Shift_JIS (code page 932), as in the other reader.
            Dim oEnc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
            MyReader = New FileIO.TextFieldParser(gFILE, oEnc)
            MyReader.TextFieldType = FileIO.FieldType.Delimited
            MyReader.SetDelimiters(",")

            ' Rows are appended to 様式24HF032WK, an array separate from 様式24HF03WK, using the same
            ' column bookkeeping.
            If 様式24HF032WK Is Nothing Then
                ReDim 様式24HF032WK(300, 0)  ' 初期化
                jx = 0
            Else
                ' Adds one column. With 3 existing columns, jx becomes 3 and the first row lands
                ' in column 3.
                ReDim Preserve 様式24HF032WK(300, 様式24HF032WK.GetLength(1) + 1 - 1)
                jx = 様式24HF032WK.GetLength(1) - 1
            End If

            While Not MyReader.EndOfData
                Dim CHECK() As String = MyReader.ReadFields()
                Dim editCHECK() As String = Nothing
                ' Padding to 500 fields keeps reads up to index 87 in range for short lines.
                ReDim editCHECK(500)
                ' Edit...
                For i = 0 To 500 - 1
                    If i <= CHECK.Length - 1 Then
                        ' Same stripping of comma, single quote and semicolon as the other reader,
                        ' for the same reason.
                        editCHECK(i) = CHECK(i).Replace(",", "").Replace("'", "").Replace(";", "")
                    Else
                        editCHECK(i) = ""
                    End If
                Next
                ix = ix + 1
                ' The first row reuses the reserved column; each later row adds one.
                If ix > 0 Then
                    ReDim Preserve 様式24HF032WK(300, 様式24HF032WK.GetLength(1) + 1 - 1)
                End If
                ' Clears the new column to "". The mapping differs from the other reader: fields 1
                ' and 2 go to slots 1 and 2, and field 3 is not stored, so slot 3 stays blank for
                ' 基024F32国WK_DIV. The copied fields k (8 to 11, 16 to 23, 29 to 32, 37 to 44, 50
                ' to 53, 58 to 65, 71 to 74 and 79 to 87) go to slot k+1, e.g. field 87 goes to
                ' slot 88.
                For i = 0 To 様式24HF032WK.GetLength(0) - 1
                    様式24HF032WK(i, ix + jx) = ""

                Next

                様式24HF032WK(1, ix + jx) = editCHECK(1).TrimEnd(Chr(0)).Replace("""", "")  '1:都道府県番号
                様式24HF032WK(2, ix + jx) = editCHECK(2).TrimEnd(Chr(0)).Replace("""", "")  '2:保険者番号

                '3:診療年月*****************************

                '9:一部負担金軽減_一般分医療費集計用用_一部負担金軽減_食事療養標準負担額_件数*
                '10:一部負担金軽減_一般分医療費集計用用_一部負担金軽減_入院時食事療養費*
                '11:一部負担金軽減_一般分医療費集計用用_一部負担金軽減_入院時生活療養費*
                '12:一部負担金軽減_一般分医療費集計用用_一部負担金軽減_療養病床繰入額*
                '17:一部負担金軽減_特定入所者介護サービス費等給付額_件数*
                '18:一部負担金軽減_特定入所者介護サービス費等給付額_総額*
                '19:一部負担金軽減_特定入所者介護サービス費等給付額_ユニット型個室*
                '20:一部負担金軽減_特定入所者介護サービス費等給付額_ユニット型準個室*
                '21:一部負担金軽減_特定入所者介護サービス費等給付額_従来型個室*
                '22:一部負担金軽減_特定入所者介護サービス費等給付額_多床室*
                '23:一部負担金軽減_特定入所者介護サービス費等給付額_その他*
                '24:一部負担金軽減_特定入所者介護サービス費等給付額_食費*
                '展開先該当データなし*****************************
                '25:高齢者一般負担額_療養費_総額*
                '26:高齢者一般負担額_療養費_保険適用*
                '27:高齢者一般負担額_療養費_保険外併用療養費*
                '28:高齢者一般負担額療養費明細書発行対象外*
                '29:高齢者一般負担額訪問看護療養費_件数*
                '30:高齢者一般負担額訪問看護療養費_総額*
                '31:高齢者一般負担額訪問看護療養費_保険適用*
                '32:高齢者一般負担額訪問看護療養費_保険外併用療養費*
                '33:高齢者一般負担額訪問看護療養費明細書発行対象外*
                '34:高齢者一般負担額_入院時生活療養標準負担額_件数*
                '35:高齢者一般負担額_入院時生活療養標準負担額_総額*
                '36:高齢者一般負担額_入院時生活療養標準負担額_保険適用*
                '37:高齢者一般負担額_入院時生活療養標準負担額_保険外併用療養費*
                '38:高齢者一般負担額_入院時生活療養標準負担額_明細書発行対象外*
                '39:高齢者一般負担額外来_総額*
                '40:高齢者一般負担額外来_保険適用*
                '41:高齢者一般負担額外来_保険外併用療養費*
                '42:高齢者一般負担額外来_明細書発行対象外*
                '43:高齢者一般負担額_療養病床入院時食事療養標準負担額相当額_件数*
                '44:高齢者一般負担額_療養病床入院時食事療養標準負担額相当額_総額*
                '45:高齢者一般負担額_療養病床入院時食事療養標準負担額相当額_保険適用*
                '46:高齢者一般負担額_療養病床入院時食事療養標準負担額相当額_保険外併用療養費*
                '47:高齢者一般負担額_療養病床入院時食事療養標準負担額相当額_明細書発行対象外*
                '48:高齢者一般負担額_療養病床入院時生活療養標準負担額相当額_件数*
                '49:高齢者一般負担額_療養病床入院時生活療養標準負担額相当額_総額*
                '50:高齢者一般負担額_療養病床入院時生活療養標準負担額相当額_保険適用*
                '51:高齢者一般負担額_療養病床入院時生活療養標準負担額相当額_保険外併用療養費*
                '52:高齢者一般負担額_療養病床入院時生活療養標準負担額相当額_明細書発行対象外*
                '53:高齢者一般負担額_療養病床外来時食事療養標準負担額相当額_件数*
                '54:高齢者一般負担額_療養病床外来時食事療養標準負担額相当額_総額*
                '55:高齢者一般負担額_療養病床外来時食事療養標準負担額相当額_保険適用*
                '56:高齢者一般負担額_療養病床外来時食事療養標準負担額相当額_保険外併用療養費*
                '57:高齢者一般負担額_療養病床外来時食事療養標準負担額相当額_明細書発行対象外*
                '58:高齢者一般負担額_療養病床外来時生活療養標準負担額相当額_件数*
                '59:高齢者一般負担額_療養病床外来時生活療養標準負担額相当額_総額*
                '60:高齢者一般負担額_療養病床外来時生活療養標準負担額相当額_保険適用*
                '61:高齢者一般負担額_療養病床外来時生活療養標準負担額相当額_保険外併用療養費*
                '62:高齢者一般負担額_療養病床外来時生活療養標準負担額相当額_明細書発行対象外*
                '63:高齢者一般負担額_特定療養費_先進医療累計_件数*
                '64:高齢者一般負担額_特定療養費_先進医療累計_総額*
                '65:高齢者一般負担額_特定療養費_先進医療累計_保険適用*
                '66:高齢者一般負担額_特定療養費_先進医療累計_保険外併用療養費*
                '67:高齢者一般負担額_特定療養費_先進医療累計_明細書発行対象外*
                '68:高齢者一般負担額_特定療養費_その他累計_件数*
                '69:高齢者一般負担額_特定療養費_その他累計_総額*
                '70:高齢者一般負担額_特定療養費_その他累計_保険適用*
                '71:高齢者一般負担額_特定療養費_その他累計_保険外併用療養費*
                '72:高齢者一般負担額_特定療養費_その他累計_明細書発行対象外*
                'データが無い*****************************
                '73:有所見者数（動機 20歳～64歳）前期高齢者（65歳～74歳）*
                '74:有所見者数（動機 75歳以上）*
                '75:医療給付対象者_件数_老人医療費の無料化を廃止した都道府県における老人外来医療の一部負担金軽減額に対する対応*

                様式24HF032WK(9, ix + jx) = editCHECK(8).TrimEnd(Chr(0)).Replace("""", "") '9:一部負担金軽減_一般分医療費集計用用_一部負担金軽減_件数
                様式24HF032WK(10, ix + jx) = editCHECK(9).TrimEnd(Chr(0)).Replace("""", "") '10:一部負担金軽減_一般分医療費集計用用_一部負担金軽減_入院時食事療養費
                様式24HF032WK(11, ix + jx) = editCHECK(10).TrimEnd(Chr(0)).Replace("""", "") '11:一部負担金軽減_一般分医療費集計用用_一部負担金軽減_入院時生活療養費
                様式24HF032WK(12, ix + jx) = editCHECK(11).TrimEnd(Chr(0)).Replace("""", "") '12:一部負担金軽減_一般分医療費集計用用_一部負担金軽減_療養病床繰入額

                様式24HF032WK(17, ix + jx) = editCHECK(16).TrimEnd(Chr(0)).Replace("""", "") '17:一部負担金軽減_特定入所者介護サービス費等給付額_件数
                様式24HF032WK(18, ix + jx) = editCHECK(17).TrimEnd(Chr(0)).Replace("""", "") '18:一部負担金軽減_特定入所者介護サービス費等給付額_総額
                様式24HF032WK(19, ix + jx) = editCHECK(18).TrimEnd(Chr(0)).Replace("""", "") '19:一部負担金軽減_特定入所者介護サービス費等給付額_ユニット型個室
                様式24HF032WK(20, ix + jx) = editCHECK(19).TrimEnd(Chr(0)).Replace("""", "") '20:一部負担金軽減_特定入所者介護サービス費等給付額_ユニット型準個室
                様式24HF032WK(21, ix + jx) = editCHECK(20).TrimEnd(Chr(0)).Replace("""", "") '21:一部負担金軽減_特定入所者介護サービス費等給付額_従来型個室
                様式24HF032WK(22, ix + jx) = editCHECK(21).TrimEnd(Chr(0)).Replace("""", "") '22:一部負担金軽減_特定入所者介護サービス費等給付額_多床室
                様式24HF032WK(23, ix + jx) = editCHECK(22).TrimEnd(Chr(0)).Replace("""", "") '23:一部負担金軽減_特定入所者介護サービス費等給付額_その他
                様式24HF032WK(24, ix + jx) = editCHECK(23).TrimEnd(Chr(0)).Replace("""", "") '24:一部負担金軽減_特定入所者介護サービス費等給付額_食費

                '展開先該当データなし*****************************

                様式24HF032WK(30, ix + jx) = editCHECK(29).TrimEnd(Chr(0)).Replace("""", "")   '30:高齢者一般負担額_療養費_総額
                様式24HF032WK(31, ix + jx) = editCHECK(30).TrimEnd(Chr(0)).Replace("""", "")   '31:高齢者一般負担額_療養費_保険適用
                様式24HF032WK(32, ix + jx) = editCHECK(31).TrimEnd(Chr(0)).Replace("""", "")   '32:高齢者一般負担額_療養費_保険外併用療養費
                様式24HF032WK(33, ix + jx) = editCHECK(32).TrimEnd(Chr(0)).Replace("""", "")   '33:高齢者一般負担額_療養費_明細書発行対象外

                様式24HF032WK(38, ix + jx) = editCHECK(37).TrimEnd(Chr(0)).Replace("""", "")   '38:高齢者一般負担額_訪問看護療養費_件数
                様式24HF032WK(39, ix + jx) = editCHECK(38).TrimEnd(Chr(0)).Replace("""", "")   '39:高齢者一般負担額_訪問看護療養費_総額
                様式24HF032WK(40, ix + jx) = editCHECK(39).TrimEnd(Chr(0)).Replace("""", "")   '40:高齢者一般負担額_訪問看護療養費_保険適用
                様式24HF032WK(41, ix + jx) = editCHECK(40).TrimEnd(Chr(0)).Replace("""", "")   '41:高齢者一般負担額_訪問看護療養費_保険外併用療養費
                様式24HF032WK(42, ix + jx) = editCHECK(41).TrimEnd(Chr(0)).Replace("""", "")   '42:高齢者一般負担額_訪問看護療養費_明細書発行対象外
                様式24HF032WK(43, ix + jx) = editCHECK(42).TrimEnd(Chr(0)).Replace("""", "")   '43:高齢者一般負担額_入院時生活療養標準負担額_件数
                様式24HF032WK(44, ix + jx) = editCHECK(43).TrimEnd(Chr(0)).Replace("""", "")   '44:高齢者一般負担額_入院時生活療養標準負担額_総額
                様式24HF032WK(45, ix + jx) = editCHECK(44).TrimEnd(Chr(0)).Replace("""", "")   '45:高齢者一般負担額_入院時生活療養標準負担額_保険適用

                様式24HF032WK(51, ix + jx) = editCHECK(50).TrimEnd(Chr(0)).Replace("""", "")   '51:高齢者一般負担額_療養病床入院時食事療養標準負担額相当額_保険外併用療養費
                様式24HF032WK(52, ix + jx) = editCHECK(51).TrimEnd(Chr(0)).Replace("""", "")   '52:高齢者一般負担額_療養病床入院時食事療養標準負担額相当額_明細書発行対象外
                様式24HF032WK(53, ix + jx) = editCHECK(52).TrimEnd(Chr(0)).Replace("""", "")   '53:高齢者一般負担額_療養病床入院時生活療養標準負担額相当額_件数
                様式24HF032WK(54, ix + jx) = editCHECK(53).TrimEnd(Chr(0)).Replace("""", "")   '54:高齢者一般負担額_療養病床入院時生活療養標準負担額相当額_総額

                様式24HF032WK(59, ix + jx) = editCHECK(58).TrimEnd(Chr(0)).Replace("""", "")   '59:高齢者一般負担額_療養病床外来時食事療養標準負担額相当額_件数
                様式24HF032WK(60, ix + jx) = editCHECK(59).TrimEnd(Chr(0)).Replace("""", "")   '60:高齢者一般負担額_療養病床外来時食事療養標準負担額相当額_総額
                様式24HF032WK(61, ix + jx) = editCHECK(60).TrimEnd(Chr(0)).Replace("""", "")   '61:高齢者一般負担額_療養病床外来時食事療養標準負担額相当額_保険適用
                様式24HF032WK(62, ix + jx) = editCHECK(61).TrimEnd(Chr(0)).Replace("""", "")   '62:高齢者一般負担額_療養病床外来時食事療養標準負担額相当額_保険外併用療養費
                様式24HF032WK(63, ix + jx) = editCHECK(62).TrimEnd(Chr(0)).Replace("""", "")   '63:高齢者一般負担額_療養病床外来時食事療養標準負担額相当額_明細書発行対象外
                様式24HF032WK(64, ix + jx) = editCHECK(63).TrimEnd(Chr(0)).Replace("""", "")   '64:高齢者一般負担額_療養病床外来時生活療養標準負担額相当額_件数
                様式24HF032WK(65, ix + jx) = editCHECK(64).TrimEnd(Chr(0)).Replace("""", "")   '65:高齢者一般負担額_療養病床外来時生活療養標準負担額相当額_総額
                様式24HF032WK(66, ix + jx) = editCHECK(65).TrimEnd(Chr(0)).Replace("""", "")   '66:高齢者一般負担額_療養病床外来時生活療養標準負担額相当額_保険適用

                様式24HF032WK(72, ix + jx) = editCHECK(71).TrimEnd(Chr(0)).Replace("""", "")   '72:高齢者一般負担額_特定療養費_先進医療累計_総額
                様式24HF032WK(73, ix + jx) = editCHECK(72).TrimEnd(Chr(0)).Replace("""", "")   '73:高齢者一般負担額_特定療養費_先進医療累計_保険適用
                様式24HF032WK(74, ix + jx) = editCHECK(73).TrimEnd(Chr(0)).Replace("""", "")   '74:高齢者一般負担額_特定療養費_先進医療累計_保険外併用療養費
                様式24HF032WK(75, ix + jx) = editCHECK(74).TrimEnd(Chr(0)).Replace("""", "")   '75:高齢者一般負担額_特定療養費_先進医療累計_明細書発行対象外

                様式24HF032WK(80, ix + jx) = editCHECK(79).TrimEnd(Chr(0)).Replace("""", "")   '80:高齢者一般負担額_特定療養費_その他累計_件数
                様式24HF032WK(81, ix + jx) = editCHECK(80).TrimEnd(Chr(0)).Replace("""", "")   '81:高齢者一般負担額_特定療養費_その他累計_総額
                様式24HF032WK(82, ix + jx) = editCHECK(81).TrimEnd(Chr(0)).Replace("""", "")   '82:高齢者一般負担額_特定療養費_その他累計_保険適用
                様式24HF032WK(83, ix + jx) = editCHECK(82).TrimEnd(Chr(0)).Replace("""", "")   '83:高齢者一般負担額_特定療養費_その他累計_保険外併用療養費
                様式24HF032WK(84, ix + jx) = editCHECK(83).TrimEnd(Chr(0)).Replace("""", "")   '84:高齢者一般負担額_特定療養費_その他累計_明細書発行対象外

                様式24HF032WK(85, ix + jx) = editCHECK(84).TrimEnd(Chr(0)).Replace("""", "")   '85:有所見者数（動機 20歳～64歳）
                様式24HF032WK(86, ix + jx) = editCHECK(85).TrimEnd(Chr(0)).Replace("""", "")   '86:有所見者数（動機 65歳～74歳）
                様式24HF032WK(87, ix + jx) = editCHECK(86).TrimEnd(Chr(0)).Replace("""", "")   '87:有所見者数（動機 75歳以上）
                様式24HF032WK(88, ix + jx) = editCHECK(87).TrimEnd(Chr(0)).Replace("""", "")   '88:医療給付対象者数

            End While

            ' With no rows read, the reserved column is dropped again, as in the other reader.
            If ix < 0 Then ReDim Preserve 様式24HF032WK(300, jx - 1)
            MyReader.Close()
            ' An empty file gives False; at least one row gives True.
            If ix >= 0 Then
                基024F32国WKIN = True
            End If

        Catch ex As Exception
            ' Wrapped with the method name, with the original kept as InnerException.
            Throw New Exception("基024F32国WKIN " & ex.Message, ex)
        Finally
            ' Releases the file on every exit path.
            If MyReader IsNot Nothing Then MyReader.Close()
        End Try

    End Function

    '****************************************************************
    ' 様式24HF032国WK_DIV
    '　機能：様式24HF032ファイル(WK)に保険者種別を設定
    '****************************************************************
    Public Function 基024F32国WK_DIV(ByVal gDIV As String) As Boolean
        基024F32国WK_DIV = False

        Try
            ' Needs 基024F32国WKIN to have run first; a Nothing array throws here and is rethrown
            ' wrapped.
            For i As Integer = 0 To 様式24HF032WK.GetLength(1) - 1
                ' Fills only blank slot 3 values, so rows from earlier files keep the kind they
                ' were given.
                If 様式24HF032WK(3, i) = "" Then
                    様式24HF032WK(3, i) = gDIV
                End If
            Next
            基024F32国WK_DIV = True

        Catch ex As Exception
            ' Wrapped with this method's name in front.
            Throw New Exception("基024F32国WK_DIV " & ex.Message, ex)
        End Try

    End Function


End Class
