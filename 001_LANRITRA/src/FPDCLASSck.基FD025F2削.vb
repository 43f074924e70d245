' Deletes and inserts 様式24HF2 rows driven by CONTL, whose second index picks a column and whose
' first index picks a field. 基FD025F2削 deletes the year/prefecture/insurer row for each column
' with field 106 = 1 and field 37 = 0, taking the year from field 1. 基FD025F2前 inserts a row for
' columns of the given prefecture with field 37 = 1, using the caller's year, when Exist returns
' true. Both stop at the first column whose field 0 is empty and run their SQL through
' DBC.ExecuteSql5.
Partial Public Class FPDCLASSck

    Public Function 基FD025F2削() As Boolean
        Dim flg As Boolean = False
        Try
            Dim cmd As String = ""
            Dim ｶｳﾝﾄ As Integer
            Dim 年度 As String

            For c = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, c) = "" Then
                    Exit For
                End If
                ' Field 37 = 1 columns are not deleted here; 基FD025F2前 takes that case.
                If CONTL(106, c) = 1 And CONTL(37, c) = 0 Then
                    ' Column 1 needs at least 8 yyyyMMdd characters. The parsed date is stored
                    ' back as yyyy/MM/dd text, whatever the current culture.
                    Dim w年度 As String = CONTL(1, c)
                    年度 = DateTime.Parse(w年度.Substring(0, 4) & "/" & w年度.Substring(4, 2) & "/" & w年度.Substring(6, 2), System.Globalization.CultureInfo.InvariantCulture).ToString("yyyy/MM/dd", System.Globalization.CultureInfo.InvariantCulture)
                    cmd = ""
                    cmd += "DELETE FROM 様式24HF2"
                    cmd += " WHERE "
                    ' The year comes from the parsed date, so it holds only digits and slashes.
                    cmd += "年度 = '" & 年度 & "'"
                    ' Decimal.Parse throws on non-numeric text, and the Catch wraps it. For
                    ' example, "013" is written as 13.
                    cmd += " AND 都道府県番号 = " & Decimal.Parse(CONTL(2, c)).ToString(System.Globalization.CultureInfo.InvariantCulture)
                    cmd += " AND 保険者番号 = " & Decimal.Parse(CONTL(3, c)).ToString(System.Globalization.CultureInfo.InvariantCulture)
                    ｶｳﾝﾄ = DBC.ExecuteSql5(cmd)
                End If
            Next
            'HFクリア
            flg = True
        Catch ex As Exception
            ' The original exception is kept as the inner one, so the method returns True or
            ' throws, never False.
            Throw New Exception("基FD025F2削 " & ex.Message, ex)
        End Try
        Return flg
    End Function
    Public Function 基FD025F2前(ByVal gﾈﾝﾄﾞ As String, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim flg As Boolean = False
        Try
            Dim cmd As String = ""
            Dim ｶｳﾝﾄ As Integer

            'hf2
            For r = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, r) = "" Then
                    Exit For
                End If

                ' 7 pads to "07" to match column 2. AndAlso short-circuits, so Exist and
                ' Decimal.Parse run only for columns of this prefecture.
                If CONTL(2, r) = Val(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString("00") AndAlso Exist(2, Decimal.Parse(CONTL(3, r)), "様式24HF2", "保険者番号", "年度 = '" & gﾈﾝﾄﾞ.Replace("'", "''") & "' AND 都道府県番号 = " & Val(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString("00")) And
                    CONTL(106, r) = 1 And CONTL(37, r) = 1 Then
                    cmd = ""
                    cmd += "Insert Into 様式24HF2"
                    cmd += "  ("
                    cmd += "年度"
                    cmd += ",都道府県番号"
                    cmd += ",保険者番号"
                    cmd += ",省令8条"
                    cmd += ") Values  ("
                    ' A blank year is written as SQL null. Otherwise single quotes are doubled.
                    cmd += If(gﾈﾝﾄﾞ.Trim = "", "null", "'" & gﾈﾝﾄﾞ.Replace("'", "''") & "'")
                    ' For example, "7" becomes the unquoted literal 07.
                    cmd += "," & Val(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString("00")
                    cmd += "," & Decimal.Parse(CONTL(3, r)).ToString(System.Globalization.CultureInfo.InvariantCulture)
                    cmd += ",''"
                    cmd += ")"
                    ｶｳﾝﾄ = DBC.ExecuteSql5(cmd)
                End If
            Next
            flg = True
        Catch ex As Exception
            Throw New Exception("基FD025F2前 " & ex.Message, ex)
        End Try
        Return flg
    End Function

End Class
