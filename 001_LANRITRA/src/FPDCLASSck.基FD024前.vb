' Scans the columns of CONTL and inserts one 様式24H0 row for the given year for each entry that
' matches the given prefecture and passes the flag checks, returning True once the scan completes.
Partial Public Class FPDCLASSck

    Function 基FD024前(ByVal gﾈﾝﾄﾞ As String, ByVal gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim WW As String
        Dim WW都道府県番号数 As Integer
        Dim WW件数 As Integer

        基FD024前 = False

        Try

            WW = ""

            For WW都道府県番号数 = 0 To CONTL.GetLength(1) - 1
                ' A blank cell in row 0 ends the scan.
                If CONTL(0, WW都道府県番号数) = "" Then Exit For
                ' The input is padded to two digits before comparing, e.g. "7" becomes "07"; Exist
                ' must also return True, and rows 106 and 39 must both hold 1.
                If CONTL(2, WW都道府県番号数) = Val(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString("00") And Exist(2, Decimal.Parse(CONTL(3, WW都道府県番号数)), "様式24H0", "保険者番号", "年度 = '" & Replace(gﾈﾝﾄﾞ, "'", "''") & "' AND 都道府県番号 = " & CONTL(2, WW都道府県番号数)) = True And CONTL(106, WW都道府県番号数) = 1 And CONTL(39, WW都道府県番号数) = 1 Then

                    WW = ""
                    WW = WW & "Insert Into 様式24H0"
                    WW = WW & "  ("
                    WW = WW & "年度"
                    WW = WW & ",都道府県番号"
                    WW = WW & ",保険者番号"
                    WW = WW & ",省令8条"
                    WW = WW & ") Values  ("
                    ' A blank year becomes SQL null; single quotes are doubled.
                    WW = WW & If(gﾈﾝﾄﾞ.Trim = "", "null", "'" & Replace(gﾈﾝﾄﾞ, "'", "''") & "'")
                    WW = WW & "," & CONTL(2, WW都道府県番号数)
                    WW = WW & "," & CONTL(3, WW都道府県番号数)
                    WW = WW & ",''"
                    WW = WW & ")"
                    WW件数 = DBC.ExecuteSql5(WW)

                End If

            Next

            基FD024前 = True
        Catch ex As Exception
            ' The message is prefixed with the method name, with the original exception kept as
            ' the inner exception.
            Throw New Exception("基FD024前 " & ex.Message, ex)
        End Try

        Return 基FD024前

    End Function

End Class
