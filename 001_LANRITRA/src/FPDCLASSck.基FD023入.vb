Partial Public Class FPDCLASSck

    Public Function 基FD023入() As Boolean
        基FD023入 = False
        Try
            If 入力WK Is Nothing Then
                Return False
            End If

            Dim SqlSTC As String = ""
            For c1 As Integer = 0 To 入力WK.GetLength(1) - 1
                If 入力WK(0, c1) Is Nothing OrElse 入力WK(0, c1) = "" Then
                    Exit For
                End If


                Dim l_年度 As String = 入力WK(21, c1)
                Dim l_都道府県 As String = 入力WK(22, c1)
                Dim l_保険者 As String = 入力WK(23, c1)
                Dim ﾃ1 As String = l_年度.Substring(0, 4) & "/" & l_年度.Substring(4, 2) & "/" & l_年度.Substring(6, 2)
                If 入力WK(25, c1) = "023" And CDbl(ワーク参照2("CONTL", "SEL", "NENDO = " & 入力WK(21, c1) & " AND TCD = " & 入力WK(22, c1) & " AND HCD = " & 入力WK(23, c1), 0)) = 1 Then
                    Dim ﾄ As String = ""
                    ﾄ = ""

                    SqlSTC = ""


                    SqlSTC += "UPDATE 様式23H0"
                    SqlSTC += "   SET "

                    If CDbl(入力WK(24, c1)) = 1 Then    '基第4号様式その1
                        SqlSTC += ﾄ & "H011 = " & 入力WK(1, c1)
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 1 Then    '基第4号様式その1
                        SqlSTC += ﾄ & "H012 = " & 入力WK(2, c1)
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 1 Then    '基第4号様式その1
                        SqlSTC += ﾄ & "H013 = " & 入力WK(3, c1)
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 1 Then    '基第4号様式その1
                        SqlSTC += ﾄ & "H014 = " & 入力WK(4, c1)
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 1 Then    '基第4号様式その1
                        SqlSTC += ﾄ & "H015 = " & 入力WK(5, c1)
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 1 Then    '基第4号様式その1
                        SqlSTC += ﾄ & "H016 = " & 入力WK(6, c1)
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 1 Then    '基第4号様式その1
                        SqlSTC += ﾄ & "H017 = " & 入力WK(7, c1)
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 1 Then    '基第4号様式その1
                        SqlSTC += ﾄ & "H018 = " & 入力WK(8, c1)
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 1 Then    '基第4号様式その1
                        SqlSTC += ﾄ & "H019 = " & 入力WK(9, c1)
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 1 Then    '基第4号様式その1
                        SqlSTC += ﾄ & "H020 = " & 入力WK(10, c1)
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 1 Then    '基第4号様式その1
                        SqlSTC += ﾄ & "H022 = " & 入力WK(11, c1)
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 2 Then    '基第4号様式その2
                        SqlSTC += ﾄ & "H041 = " & 入力WK(11, c1)
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 2 Then    '基第4号様式その2
                        SqlSTC += ﾄ & "H023 = " & 入力WK(3, c1)
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 2 Then    '基第4号様式その2
                        SqlSTC += ﾄ & "H024 = " & 入力WK(4, c1)
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 2 Then    '基第4号様式その2
                        SqlSTC += ﾄ & "H025 = " & 入力WK(5, c1)
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 2 Then    '基第4号様式その2
                        SqlSTC += ﾄ & "H026 = " & 入力WK(6, c1)
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 2 Then    '基第4号様式その2
                        SqlSTC += ﾄ & "H027 = " & 入力WK(7, c1)
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 2 Then    '基第4号様式その2
                        SqlSTC += ﾄ & "H028 = " & 入力WK(8, c1)
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 2 Then    '基第4号様式その2
                        SqlSTC += ﾄ & "H029 = " & 入力WK(9, c1)
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 2 Then    '基第4号様式その2
                        SqlSTC += ﾄ & "H030 = " & 入力WK(10, c1)
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 3 Then    '基第4号様式その3
                        SqlSTC += ﾄ & "H056 = " & 入力WK(1, c1)
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 3 Then    '基第4号様式その3
                        SqlSTC += ﾄ & "H057 = " & 入力WK(2, c1)
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 3 Then    '基第4号様式その3
                        SqlSTC += ﾄ & "H058 = " & 入力WK(3, c1)
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 3 Then    '基第4号様式その3
                        SqlSTC += ﾄ & "H059 = " & 入力WK(4, c1)
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 3 Then    '基第4号様式その3
                        SqlSTC += ﾄ & "H060 = " & 入力WK(5, c1)
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 4 Then    '基第4号様式その3の2
                        SqlSTC += ﾄ & "H071 = " & 入力WK(1, c1)
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 4 Then    '基第4号様式その3の2
                        SqlSTC += ﾄ & "H078 = " & 入力WK(2, c1)
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 4 Then    '基第4号様式その3の2
                        SqlSTC += ﾄ & "H079 = " & 入力WK(3, c1)
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 4 Then    '基第4号様式その3の2
                        SqlSTC += ﾄ & "H080 = " & 入力WK(4, c1)
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 5 Then    '基第4号様式その3の3
                        SqlSTC += ﾄ & "H081 = " & 入力WK(1, c1)
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 5 Then    '基第4号様式その3の3
                        SqlSTC += ﾄ & "H088 = " & 入力WK(2, c1)
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 5 Then    '基第4号様式その3の3
                        SqlSTC += ﾄ & "H089 = " & 入力WK(3, c1)
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 5 Then    '基第4号様式その3の3
                        SqlSTC += ﾄ & "H090 = " & 入力WK(4, c1)
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 6 Then    '基第4号様式その4
                        SqlSTC += ﾄ & "H091 = " & 入力WK(1, c1)
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 6 Then    '基第4号様式その4
                        SqlSTC += ﾄ & "H092 = " & 入力WK(2, c1)
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 6 Then    '基第4号様式その4
                        SqlSTC += ﾄ & "H094 = " & 入力WK(3, c1)
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 6 Then    '基第4号様式その4
                        SqlSTC += ﾄ & "H095 = " & 入力WK(4, c1)
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 6 Then    '基第4号様式その4
                        SqlSTC += ﾄ & "H097 = " & 入力WK(5, c1)
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 6 Then    '基第4号様式その4
                        SqlSTC += ﾄ & "H098 = " & 入力WK(6, c1)
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 6 Then    '基第4号様式その4
                        SqlSTC += ﾄ & "H100 = " & 入力WK(7, c1)
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 7 Then    '基第4号様式その4
                        SqlSTC += ﾄ & "H093 = " & 入力WK(2, c1)
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 7 Then    '基第4号様式その4
                        SqlSTC += ﾄ & "H096 = " & 入力WK(4, c1)
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 7 Then    '基第4号様式その4
                        SqlSTC += ﾄ & "H099 = " & 入力WK(6, c1)
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 8 Then    '基別表の2のその1
                        SqlSTC += ﾄ & "A111 = " & 入力WK(1, c1)
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 8 Then    '基別表の2のその1
                        SqlSTC += ﾄ & "A112 = " & 入力WK(2, c1)
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 8 Then    '基別表の2のその1
                        SqlSTC += ﾄ & "A114 = " & 入力WK(3, c1)
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 8 Then    '基別表の2のその1
                        SqlSTC += ﾄ & "A115 = " & 入力WK(4, c1)
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 8 Then    '基別表の2のその1
                        SqlSTC += ﾄ & "A117 = " & 入力WK(5, c1)
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 8 Then    '基別表の2のその1
                        SqlSTC += ﾄ & "A118 = " & 入力WK(6, c1)
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 8 Then    '基別表の2のその1
                        SqlSTC += ﾄ & "A120 = " & 入力WK(7, c1)
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 9 Then    '基別表２の2のその2
                        SqlSTC += ﾄ & "A113 = " & 入力WK(2, c1)
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 9 Then    '基別表２の2のその2
                        SqlSTC += ﾄ & "A116 = " & 入力WK(4, c1)
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 9 Then    '基別表２の2のその2
                        SqlSTC += ﾄ & "A119 = " & 入力WK(6, c1)
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 10 Then    '入力後手入力Fg
                        SqlSTC += ﾄ & "入力フラグ = " & 入力WK(1, c1)
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 10 Then    '入力後手入力Fg
                        SqlSTC += ﾄ & "入力フラグ２ = " & 入力WK(2, c1)
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 10 Then    '入力後手入力Fg
                        SqlSTC += ﾄ & "入力フラグ３ = " & 入力WK(3, c1)
                        ﾄ = ","
                    End If
                    SqlSTC += ﾄ & "省令8条 = " & "'" & ワーク参照2("CONTL", "算定省令", "NENDO=" & l_年度 & " AND TCD=" & l_都道府県 & " AND HCD=" & l_保険者, 0) & "'"
                    ﾄ = ","


                    SqlSTC += " WHERE "
                    SqlSTC += "年度 = " & "'" & ﾃ1 & "'"
                    SqlSTC += " AND 都道府県番号 = " & 入力WK(22, c1)
                    SqlSTC += " AND 保険者番号 = " & 入力WK(23, c1)

                    If CDbl(入力WK(24, c1)) = 1 Or CDbl(入力WK(24, c1)) = 2 Or CDbl(入力WK(24, c1)) = 3 _
                        Or CDbl(入力WK(24, c1)) = 4 Or CDbl(入力WK(24, c1)) = 5 Or CDbl(入力WK(24, c1)) = 6 Or CDbl(入力WK(24, c1)) = 7 _
                        Or CDbl(入力WK(24, c1)) = 8 Or CDbl(入力WK(24, c1)) = 9 Or CDbl(入力WK(24, c1)) = 10 Then
                        Dim qD023 As Object = DBC.ExecuteSql5(SqlSTC)
                        Dim vD023 As Integer = CInt(qD023)
                    End If

                End If 'If 入力WK(25, c1) = "023" Then

            Next c1

        Catch ex As Exception
            Throw New Exception("基FD023入 " + ex.Message, ex)
        End Try

        Return True

    End Function
    Public Function 基FD023削() As Boolean
        基FD023削 = False
        Try
            Dim SqlSTC As String = ""
            For c1 As Integer = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, c1) = "" Then
                    Exit For
                End If

                If CDbl(CONTL(106, c1)) = 1 And CDbl(CONTL(8, c1)) = 0 Then
                    Dim l_年度 As String = CONTL(1, c1)
                    Dim ﾃ1 As String = Date.Parse(l_年度.Substring(0, 4) & "/" & l_年度.Substring(4, 2) & "/" & l_年度.Substring(6, 2))

                    SqlSTC = ""
                    SqlSTC += "DELETE FROM 様式23H0"
                    SqlSTC += " WHERE "
                    SqlSTC += "年度 = " & "'" & ﾃ1 & "'"
                    SqlSTC += " AND 都道府県番号 = " & CONTL(2, c1)
                    SqlSTC += " AND 保険者番号 = " & CONTL(3, c1)

                    Dim qD023 As Object = DBC.ExecuteSql5(SqlSTC)
                    Dim vD023 As Integer = CInt(qD023)
                End If
            Next c1

        Catch ex As Exception
            Throw New Exception("基FD023削 " + ex.Message, ex)
        End Try

        Return True

    End Function

    Public Function 基FD023前(ByVal gﾈﾝﾄﾞ As String, ByVal gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean
        基FD023前 = False
        Try

            Dim SqlSTC As String = ""
            For c1 As Integer = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, c1) = "" Then
                    Exit For
                End If
                If CONTL(2, c1) = Val(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString("00") _
                    And Exist(2, Decimal.Parse(CONTL(3, c1)), "様式23H0", "保険者番号", "年度 = '" & gﾈﾝﾄﾞ & "' AND 都道府県番号 = " & CONTL(2, c1)) = True _
                    And CDbl(CONTL(106, c1)) = 1 And CDbl(CONTL(8, c1)) = 1 Then
                    SqlSTC = ""

                    SqlSTC += "Insert Into 様式23H0"
                    SqlSTC += "  ("
                    SqlSTC += "年度"
                    SqlSTC += ",都道府県番号"
                    SqlSTC += ",保険者番号"
                    SqlSTC += ",省令8条"

                    SqlSTC += ") Values  ("
                    SqlSTC += If(gﾈﾝﾄﾞ.Trim = "", "null", "'" & gﾈﾝﾄﾞ & "'")
                    SqlSTC += "," & CONTL(2, c1)
                    SqlSTC += "," & CONTL(3, c1)
                    SqlSTC += ",''"

                    SqlSTC += ")"
                    Dim qR6 As Object = DBC.ExecuteSql5(SqlSTC)
                    Dim vR6 As Integer = CInt(qR6)
                End If
            Next c1
        Catch ex As Exception
            Throw New Exception("基FD023前 " + ex.Message, ex)
        End Try

        Return True
    End Function


End Class
