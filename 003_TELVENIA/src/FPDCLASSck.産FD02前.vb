Imports JBC = Core.JsonBindingCls
Imports System.Data.SqlClient
Imports System.Web
Imports Microsoft.VisualBasic.FileIO

Partial Public Class FPDCLASSck
    ''' <summary>
    ''' Keeps the 繰入金額S, 様式2S and 様式7S tables in step with the entries in CONTL and the input rows
    ''' in 入力WK. The 前 methods insert a placeholder row for each matching CONTL entry, the 削 methods
    ''' delete rows for entries whose flag column is 0, and the 入 methods turn each 入力WK row into an
    ''' UPDATE of one row. An UPDATE changes nothing when no row matches its year, prefecture and
    ''' insurer, so a row must already exist, for example from a 前 call, before a 入 call can fill
    ''' it. Every loop walks the second dimension of its array and stops at the first entry whose
    ''' first cell is empty. Each failure is rethrown with the method name in front.
    ''' </summary>
    Public Function 産FD02前(ByVal gﾈﾝﾄﾞ As String, ByVal gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean
        産FD02前 = False
        Try
            Dim sSQL As String = ""

            'CONTLｶｳﾝﾄ
            For ix As Integer = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, ix) = "" Then
                    Exit For
                End If
                ' The conditions are joined with And, not AndAlso, so all of them are evaluated.
                ' Decimal.Parse of column 3 and the Exist call therefore run even for entries from
                ' another prefecture, and a non-numeric column 3 throws. The prefecture is
                ' compared as two-digit text: an argument of "7" becomes "07", so column 2 must
                ' hold the padded form to match.
                If CONTL(2, ix) = Val(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString("00") And
                Exist(2, Decimal.Parse(CONTL(3, ix)), "様式2S", "保険者番号", "年度 = '" & gﾈﾝﾄﾞ & "' AND 都道府県番号 = " & CONTL(2, ix)) = True And
                CONTL(106, ix) = 1 And
                CONTL(7, ix) = 1 Then

                    sSQL = ""
                    sSQL += "Insert Into 様式2S"
                    sSQL += "  ("
                    sSQL += "年度"
                    sSQL += ",都道府県番号"
                    sSQL += ",保険者番号"
                    sSQL += ",S011"
                    sSQL += ",S012"
                    sSQL += ",S013"
                    sSQL += ",S017"
                    sSQL += ",S018"
                    sSQL += ",S019"
                    sSQL += ",S020"
                    sSQL += ",S021"
                    sSQL += ",S031"
                    sSQL += ",S032"
                    sSQL += ",省令8条"
                    sSQL += ") Values  ("
                    ' A blank or whitespace-only year is stored as null; any other year is quoted
                    ' exactly as given.
                    sSQL += If(gﾈﾝﾄﾞ.Trim = "", "null", "'" & gﾈﾝﾄﾞ & "'")
                    sSQL += "," & CONTL(2, ix)
                    sSQL += "," & CONTL(3, ix)
                    ' The placeholder values are empty text for the text fields, null for the S013
                    ' date and 0 for the numeric S031 and S032. The 入 methods later overwrite
                    ' them.
                    sSQL += ",''" 'S011
                    sSQL += ",''" 'S012
                    sSQL += ",null" 'S013
                    sSQL += ",''" 'S017
                    sSQL += ",''" 'S018
                    sSQL += ",''" 'S019
                    sSQL += ",''" 'S020
                    sSQL += ",''" 'S021
                    sSQL += ",0" 'S031
                    sSQL += ",0" 'S032
                    sSQL += ",''" '省令8条
                    sSQL += ")"

                    ' Each matching entry runs its own statement. An exception leaves the loop, so
                    ' entries after the failing one are not inserted.
                    DBC.ExecuteSql5(sSQL)

                End If
            Next

            産FD02前 = True
        Catch ex As Exception
            Throw New Exception("産FD02前 " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Works like 産FD02前 but targets 様式7S and tests flag column 8 instead of 7.
    ''' </summary>
    Public Function 産FD07前(ByVal gﾈﾝﾄﾞ As String, ByVal gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean
        産FD07前 = False
        Try
            Dim sSQL As String = ""

            'CONTLｶｳﾝﾄ
            For ix As Integer = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, ix) = "" Then
                    Exit For
                End If
                If CONTL(2, ix) = Val(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString("00") And
                Exist(2, Decimal.Parse(CONTL(3, ix)), "様式7S", "保険者番号", "年度 = '" & gﾈﾝﾄﾞ & "' AND 都道府県番号 = " & CONTL(2, ix)) = True And
                CONTL(106, ix) = 1 And
                CONTL(8, ix) = 1 Then

                    sSQL = ""
                    sSQL += "Insert Into 様式7S"
                    sSQL += "  ("
                    sSQL += "年度"
                    sSQL += ",都道府県番号"
                    sSQL += ",保険者番号"
                    sSQL += ",S011"
                    sSQL += ",S012"
                    sSQL += ",S013"
                    sSQL += ",S017"
                    sSQL += ",S018"
                    sSQL += ",S019"
                    sSQL += ",S020"
                    sSQL += ",S021"
                    sSQL += ",S031"
                    sSQL += ",S034"
                    sSQL += ",S035"
                    sSQL += ",S036"
                    sSQL += ",S037"
                    sSQL += ",省令8条"
                    sSQL += ") Values  ("
                    sSQL += If(gﾈﾝﾄﾞ.Trim = "", "null", "'" & gﾈﾝﾄﾞ & "'")
                    sSQL += "," & CONTL(2, ix)
                    sSQL += "," & CONTL(3, ix)
                    sSQL += ",''" 'S011
                    sSQL += ",''" 'S012
                    sSQL += ",null" 'S013
                    sSQL += ",''" 'S017
                    sSQL += ",''" 'S018
                    sSQL += ",''" 'S019
                    sSQL += ",''" 'S020
                    sSQL += ",''" 'S021
                    ' S031 is inserted as null here, not 0. 産FD0703 splits S031 as a date and
                    ' writes 0,0,0 when it is null.
                    sSQL += ",null" 'S031
                    sSQL += ",0" 'S034
                    sSQL += ",0" 'S035
                    sSQL += ",0" 'S036
                    sSQL += ",0" 'S037
                    sSQL += ",''" '省令8条
                    sSQL += ")"

                    DBC.ExecuteSql5(sSQL)

                End If
            Next

            産FD07前 = True
        Catch ex As Exception
            Throw New Exception("産FD07前 " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Takes no year or prefecture, so it acts on every CONTL entry where column 106 is 1 and
    ''' column 6 is 0.
    ''' </summary>
    Public Function 産FD001削() As Boolean
        産FD001削 = False
        Try
            Dim sSQL As String = ""
            Dim 和暦 As String
            Dim 西暦 As String

            'CONTLｶｳﾝﾄ
            For ix As Integer = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, ix) = "" Then
                    Exit For
                End If
                If CONTL(106, ix) = 1 And
            CONTL(6, ix) = 0 Then

                    和暦 = CONTL(1, ix)
                    西暦 = Date.Parse(和暦.Substring(0, 4) & "/" & 和暦.Substring(4, 2) & "/" & 和暦.Substring(6, 2))
                    ' Column 1 is read as eight digits, year then month then day: "20210401" is
                    ' parsed as 2021/04/01. Text shorter than eight characters throws. The parsed
                    ' Date is then assigned to a String, so the text compared with 年度 is the date
                    ' in the current culture's format.
                    sSQL = ""
                    sSQL += "DELETE FROM 繰入金額S"
                    sSQL += " WHERE "
                    sSQL += "年度 = '" & 西暦 & "'"
                    sSQL += " AND 都道府県番号 = " & CONTL(2, ix)
                    sSQL += " AND 保険者番号 = " & CONTL(3, ix)

                    DBC.ExecuteSql5(sSQL)

                End If
            Next

            産FD001削 = True
        Catch ex As Exception
            Throw New Exception("産FD001削 " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Deletes from 様式2S using flag column 7. 産FD02前 inserts only when column 7 is 1, so one entry
    ''' is never both inserted and deleted by these two methods.
    ''' </summary>
    Public Function 産FD02削() As Boolean
        産FD02削 = False
        Try
            Dim sSQL As String = ""
            Dim 和暦 As String
            Dim 西暦 As String

            'CONTLｶｳﾝﾄ
            For ix As Integer = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, ix) = "" Then
                    Exit For
                End If
                If CONTL(106, ix) = 1 And
            CONTL(7, ix) = 0 Then

                    和暦 = CONTL(1, ix)
                    西暦 = Date.Parse(和暦.Substring(0, 4) & "/" & 和暦.Substring(4, 2) & "/" & 和暦.Substring(6, 2))
                    sSQL = ""
                    sSQL += "DELETE FROM 様式2S"
                    sSQL += " WHERE "
                    sSQL += "年度 = '" & 西暦 & "'"
                    sSQL += " AND 都道府県番号 = " & CONTL(2, ix)
                    sSQL += " AND 保険者番号 = " & CONTL(3, ix)

                    DBC.ExecuteSql5(sSQL)

                End If
            Next

            産FD02削 = True
        Catch ex As Exception
            Throw New Exception("産FD02削 " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' The same pattern for 様式7S, using flag column 8, which is the column 産FD07前 tests for 1.
    ''' </summary>
    Public Function 産FD07削() As Boolean
        産FD07削 = False
        Try
            Dim sSQL As String = ""
            Dim 和暦 As String
            Dim 西暦 As String

            'CONTLｶｳﾝﾄ
            For ix As Integer = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, ix) = "" Then
                    Exit For
                End If
                If CONTL(106, ix) = 1 And
            CONTL(8, ix) = 0 Then

                    和暦 = CONTL(1, ix)
                    西暦 = Date.Parse(和暦.Substring(0, 4) & "/" & 和暦.Substring(4, 2) & "/" & 和暦.Substring(6, 2))
                    sSQL = ""
                    sSQL += "DELETE FROM 様式7S"
                    sSQL += " WHERE "
                    sSQL += "年度 = '" & 西暦 & "'"
                    sSQL += " AND 都道府県番号 = " & CONTL(2, ix)
                    sSQL += " AND 保険者番号 = " & CONTL(3, ix)

                    DBC.ExecuteSql5(sSQL)

                End If
            Next

            産FD07削 = True
        Catch ex As Exception
            Throw New Exception("産FD07削 " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Returns False without touching the database when 入力WK is Nothing. In each row, columns 21,
    ''' 22 and 23 give the year, prefecture and insurer, column 24 the group and column 25 the
    ''' section code.
    ''' </summary>
    Public Function 産FD001入() As Boolean
        産FD001入 = False
        Try
            If 入力WK Is Nothing Then
                産FD001入 = False
                Exit Function
            End If

            Dim SQL As String = ""

            For ix As Integer = 0 To 入力WK.GetLength(1) - 1
                ' The Nothing check must come before the comparison with "", and either one ends
                ' the loop at that row.
                If 入力WK(0, ix) Is Nothing Then
                    Exit For
                End If
                If 入力WK(0, ix) = "" Then
                    Exit For
                End If
                Dim 和暦 As String = 入力WK(21, ix)
                ' Built by slicing, not parsing, so it does not depend on the culture: "20210401"
                ' becomes "2021/04/01". The year text must be at least eight characters.
                Dim 西暦 As String = 和暦.Substring(0, 4) & "/" & 和暦.Substring(4, 2) & "/" & 和暦.Substring(6, 2)
                Dim tcd As String = 入力WK(22, ix)
                Dim hcd As String = 入力WK(23, ix)
                'FD001
                '                                                ⇓ﾃｰﾌﾞﾙ   ⇓SELECT   ⇓WHERE      ⇓0固定ﾌﾗｸﾞ
                If 入力WK(25, ix) = "001" And ワーク参照2("CONTL", "SEL", "NENDO = " & 入力WK(21, ix) & " AND TCD = " & 入力WK(22, ix) & " AND HCD = " & 入力WK(23, ix), 0) = 1 Then
                    ' Only rows with section "001", and for which the CONTL lookup on the same
                    ' year, prefecture and insurer returns 1, are updated. The year goes into that
                    ' lookup unquoted.
                    Dim カンマ As String = ""

                    '----------------------------------------------------------------
                    ' 共通項目更新
                    '----------------------------------------------------------------
                    カンマ = ""
                    ' カンマ starts empty so the first SET clause has no leading comma. Each clause
                    ' then sets it to "," for the next one.
                    SQL = ""
                    SQL += "UPDATE 繰入金額S"
                    SQL += "   SET "

                    ' The group chooses which columns the input cells fill. Groups 1 and 2 skip
                    ' input cells 3 and 6, and group 3 uses cells 1 to 9. Val turns non-numeric
                    ' input into 0, so group 2 with cell 1 = "12" gives "S021 = 12" and with "abc"
                    ' gives "S021 = 0".
                    Select Case Val(入力WK(24, ix))
                        Case 1
                            SQL += カンマ & "S011 = " & Val(入力WK(1, ix)) : カンマ = "," '調整率等分子
                            SQL += カンマ & "S012 = " & Val(入力WK(2, ix)) : カンマ = ","  '調整率等分母
                            SQL += カンマ & "S014 = " & Val(入力WK(4, ix)) : カンマ = "," '被保険者に係る調整率(割/分)
                            SQL += カンマ & "S015 = " & Val(入力WK(5, ix)) : カンマ = "," '被保険者に係る調整率(厘毛)
                            SQL += カンマ & "S017 = " & Val(入力WK(7, ix)) : カンマ = "," '繰入額
                            SQL += カンマ & "S018 = " & Val(入力WK(8, ix)) : カンマ = ","  '非該当
                        Case 2
                            SQL += カンマ & "S021 = " & Val(入力WK(1, ix)) : カンマ = "," '調整率等分子
                            SQL += カンマ & "S022 = " & Val(入力WK(2, ix)) : カンマ = ","  '調整率等分母
                            SQL += カンマ & "S024 = " & Val(入力WK(4, ix)) : カンマ = "," '被保険者に係る調整率(割/分)
                            SQL += カンマ & "S025 = " & Val(入力WK(5, ix)) : カンマ = "," '被保険者に係る調整率(厘毛)
                            SQL += カンマ & "S027 = " & Val(入力WK(7, ix)) : カンマ = "," '繰入額
                            SQL += カンマ & "S028 = " & Val(入力WK(8, ix)) : カンマ = ","  '非該当
                        Case 3
                            SQL += カンマ & "S031 = " & Val(入力WK(1, ix)) : カンマ = "," '調整率等分子
                            SQL += カンマ & "S032 = " & Val(入力WK(2, ix)) : カンマ = ","  '調整率等分母
                            SQL += カンマ & "S033 = " & Val(入力WK(3, ix)) : カンマ = "," '被保険者に係る調整率(割/分)
                            SQL += カンマ & "S034 = " & Val(入力WK(4, ix)) : カンマ = "," '被保険者に係る調整率(厘毛)
                            SQL += カンマ & "S035 = " & Val(入力WK(5, ix)) : カンマ = "," '繰入額
                            SQL += カンマ & "S036 = " & Val(入力WK(6, ix)) : カンマ = "," '繰入額
                            SQL += カンマ & "S037 = " & Val(入力WK(7, ix)) : カンマ = "," '一部負担
                            SQL += カンマ & "S038 = " & Val(入力WK(8, ix)) : カンマ = "," '一部負担
                            SQL += カンマ & "S039 = " & Val(入力WK(9, ix)) : カンマ = ","  '非該当
                        Case 4
                            SQL += カンマ & "S041 = " & Val(入力WK(1, ix)) : カンマ = ","  '保険者分非該当
                        Case 5
                            SQL += カンマ & "S051 = " & Val(入力WK(1, ix)) : カンマ = ","  '国保組合分非該当
                    End Select
                    ' 省令8条 is set for every group, so the SET list is never empty, even when the
                    ' group matches no Case.
                    SQL += カンマ & "省令8条 = '" & ワーク参照2("CONTL", "算定省令", "NENDO=" & 和暦 & " AND TCD=" & tcd & " AND HCD=" & hcd, 0) & "'" : カンマ = ","
                    SQL += " WHERE "
                    SQL += "年度 = '" & 西暦 & "'"
                    SQL += " AND 都道府県番号 = " & 入力WK(22, ix)
                    SQL += " AND 保険者番号 = " & 入力WK(23, ix)

                    ' A statement is built for any group but run only for groups 1 to 5, so other
                    ' group values update nothing.
                    If 入力WK(24, ix) = 1 Or 入力WK(24, ix) = 2 Or 入力WK(24, ix) = 3 Or 入力WK(24, ix) = 4 Or 入力WK(24, ix) = 5 Then
                        DBC.ExecuteSql5(SQL)
                    End If
                End If
            Next
        Catch ex As Exception
            Throw New Exception("産FD001入 " & ex.Message, ex)
        End Try
        産FD001入 = True
    End Function
    ''' <summary>
    ''' Follows 産FD001入 for 様式2S, with section "020" and groups 1 to 3.
    ''' </summary>
    Function 産FD02入() As Boolean
        産FD02入 = False
        Try
            If 入力WK Is Nothing Then
                産FD02入 = False
                Exit Function
            End If

            Dim SQL As String = ""

            For ix As Integer = 0 To 入力WK.GetLength(1) - 1
                If 入力WK(0, ix) Is Nothing Then
                    Exit For
                End If
                If 入力WK(0, ix) = "" Then
                    Exit For
                End If
                Dim 和暦 As String = 入力WK(21, ix)
                Dim 西暦 As String = 和暦.Substring(0, 4) & "/" & 和暦.Substring(4, 2) & "/" & 和暦.Substring(6, 2)
                Dim tcd As String = 入力WK(22, ix)
                Dim hcd As String = 入力WK(23, ix)
                'FD02
                '                                                ⇓ﾃｰﾌﾞﾙ   ⇓SELECT   ⇓WHERE      ⇓0固定ﾌﾗｸﾞ
                If 入力WK(25, ix) = "020" And ワーク参照2("CONTL", "SEL", "NENDO = " & 入力WK(21, ix) & " AND TCD = " & 入力WK(22, ix) & " AND HCD = " & 入力WK(23, ix), 0) = 1 Then
                    Dim カンマ As String = ""
                    '----------------------------------------------------------------
                    ' 共通項目更新
                    '----------------------------------------------------------------
                    カンマ = ""
                    SQL = ""
                    SQL += "UPDATE 様式2S"
                    SQL += "   SET "

                    Select Case Val(入力WK(24, ix))
                        Case 1
                            ' Text cells for group 1 are placed between single quotes exactly as
                            ' given.
                            SQL += カンマ & "S011 = '" & 入力WK(1, ix) & "'" : カンマ = "," '差引額　注 CONTLにて+-あり
                            SQL += カンマ & "S012 = '" & 入力WK(2, ix) & "'" : カンマ = ","  '備考01
                            '****************************************************************************
                            If Val(入力WK(3, ix)) = 0 Then
                                ' An era year cell of 0, or of non-numeric text, stores a null
                                ' date.
                                SQL += カンマ & "S013 = null" : カンマ = ","  '負担金精算基準日
                            Else
                                ' The year is the lookup value plus the era year cell, padded to
                                ' four digits. The month and day are padded to two, joined, read
                                ' as a number and formatted "0000/00/00". For example, a lookup of
                                ' 2000 with cells 5, 4 and 1 gives "20050401", which becomes
                                ' "2005/04/01". Whether the era year is 20 or more chooses which
                                ' WORK変数 entry is read.
                                If Val(入力WK(3, ix)) >= 20 Then
                                    SQL += カンマ & "S013 = '" & Val((Convert.ToDouble(Refer2("WORK変数", "和暦西暦変換変数", "")) + Val(入力WK(3, ix))).ToString("0000") & Val(入力WK(4, ix)).ToString("00") & Val(入力WK(5, ix)).ToString("00")).ToString("0000/00/00") & "'" : カンマ = ","  '負担金精算基準日
                                Else
                                    SQL += カンマ & "S013 = '" & Val((Convert.ToDouble(Refer2("WORK変数", "和暦西暦変数年", "")) + Val(入力WK(3, ix))).ToString("0000") & Val(入力WK(4, ix)).ToString("00") & Val(入力WK(5, ix)).ToString("00")).ToString("0000/00/00") & "'" : カンマ = ","  '負担金精算基準日
                                End If
                            End If
                            SQL += カンマ & "S017 = '" & 入力WK(6, ix) & "'" : カンマ = ","  '精算額見込み額への計上
                            SQL += カンマ & "S018 = '" & 入力WK(7, ix) & "'" : カンマ = ","  '老健電算への報告対象額
                            SQL += カンマ & "S019 = '" & 入力WK(8, ix) & "'" : カンマ = ","  '都道府県への請求額
                            SQL += カンマ & "S020 = '" & 入力WK(9, ix) & "'" : カンマ = ","  '精算額
                        Case 2
                            SQL += カンマ & "S021 = '" & 入力WK(1, ix) & "'" : カンマ = "," '差引額　注 CONTLにて+-あり
                        Case 3
                            ' Unlike groups 1 and 2, group 3 stores numbers through Val, unquoted.
                            SQL += カンマ & "S031 = " & Val(入力WK(1, ix)) : カンマ = ","  '差引額　注 CONTLにて+-あり
                            SQL += カンマ & "S032 = " & Val(入力WK(2, ix)) : カンマ = ","  '備考01

                    End Select
                    SQL += カンマ & "省令8条 = '" & ワーク参照2("CONTL", "算定省令", "NENDO=" & 和暦 & " AND TCD=" & tcd & " AND HCD=" & hcd, 0) & "'" : カンマ = ","
                    SQL += " WHERE "
                    SQL += "年度 = '" & 西暦 & "'"
                    SQL += " AND 都道府県番号 = " & 入力WK(22, ix)
                    SQL += " AND 保険者番号 = " & 入力WK(23, ix)

                    ' Only groups 1 to 3 run; a row with any other group is left unchanged.
                    If 入力WK(24, ix) = 1 Or 入力WK(24, ix) = 2 Or 入力WK(24, ix) = 3 Then
                        DBC.ExecuteSql5(SQL)
                    End If
                End If
            Next
        Catch ex As Exception
            Throw New Exception("産FD02入 " & ex.Message, ex)
        End Try
        産FD02入 = True
    End Function
End Class
