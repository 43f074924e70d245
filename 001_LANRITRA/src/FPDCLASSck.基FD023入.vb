Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Writes each qualifying row of 入力WK into 様式23H0. Field 24 picks which section (1 to 10)
    ''' receives fields 1–11, and every update also refreshes 省令8条 from CONTL. The method returns
    ''' False when 入力WK is Nothing, and True after walking rows up to the first one whose field 0 is
    ''' Nothing or empty.
    ''' </summary>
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
                ' The first eight characters of field 21 are split 4-2-2 to build the yyyy/MM/dd
                ' 年度 used in the WHERE clause. Fewer than eight characters makes Substring throw,
                ' which aborts the whole run through the Catch.
                Dim ﾃ1 As String = l_年度.Substring(0, 4) & "/" & l_年度.Substring(4, 2) & "/" & l_年度.Substring(6, 2)
                ' A row needs field 25 = "023" and a CONTL lookup result equal to 1. CDbl makes a
                ' non-numeric lookup result throw instead of just skipping the row.
                If 入力WK(25, c1) = "023" And CDbl(ワーク参照2("CONTL", "SEL", "NENDO = " & 入力WK(21, c1) & " AND TCD = " & 入力WK(22, c1) & " AND HCD = " & 入力WK(23, c1), 0)) = 1 Then
                    ' ﾄ is empty until the first column is appended and "," afterwards, so the SET
                    ' list never begins with a comma.
                    Dim ﾄ As String = ""
                    ﾄ = ""

                    SqlSTC = ""


                    SqlSTC += "UPDATE 様式23H0"
                    SqlSTC += "   SET "

                    ' Every section passes its fields through Val, so blank cells become 0 and
                    ' text stops at the first non-numeric character. Section 1 stores fields 1–10
                    ' in H011–H020 and field 11 in H022, leaving H021 untouched.
                    If CDbl(入力WK(24, c1)) = 1 Then    '基第4号様式その1
                        SqlSTC += ﾄ & "H011 = " & Val(入力WK(1, c1))
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 1 Then    '基第4号様式その1
                        SqlSTC += ﾄ & "H012 = " & Val(入力WK(2, c1))
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 1 Then    '基第4号様式その1
                        SqlSTC += ﾄ & "H013 = " & Val(入力WK(3, c1))
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 1 Then    '基第4号様式その1
                        SqlSTC += ﾄ & "H014 = " & Val(入力WK(4, c1))
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 1 Then    '基第4号様式その1
                        SqlSTC += ﾄ & "H015 = " & Val(入力WK(5, c1))
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 1 Then    '基第4号様式その1
                        SqlSTC += ﾄ & "H016 = " & Val(入力WK(6, c1))
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 1 Then    '基第4号様式その1
                        SqlSTC += ﾄ & "H017 = " & Val(入力WK(7, c1))
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 1 Then    '基第4号様式その1
                        SqlSTC += ﾄ & "H018 = " & Val(入力WK(8, c1))
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 1 Then    '基第4号様式その1
                        SqlSTC += ﾄ & "H019 = " & Val(入力WK(9, c1))
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 1 Then    '基第4号様式その1
                        SqlSTC += ﾄ & "H020 = " & Val(入力WK(10, c1))
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 1 Then    '基第4号様式その1
                        SqlSTC += ﾄ & "H022 = " & Val(入力WK(11, c1))
                        ﾄ = ","
                    End If
                    ' Section 2 ignores fields 1 and 2: field 11 goes to H041 and fields 3–10 go
                    ' to H023–H030.
                    If CDbl(入力WK(24, c1)) = 2 Then    '基第4号様式その2
                        SqlSTC += ﾄ & "H041 = " & Val(入力WK(11, c1))
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 2 Then    '基第4号様式その2
                        SqlSTC += ﾄ & "H023 = " & Val(入力WK(3, c1))
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 2 Then    '基第4号様式その2
                        SqlSTC += ﾄ & "H024 = " & Val(入力WK(4, c1))
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 2 Then    '基第4号様式その2
                        SqlSTC += ﾄ & "H025 = " & Val(入力WK(5, c1))
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 2 Then    '基第4号様式その2
                        SqlSTC += ﾄ & "H026 = " & Val(入力WK(6, c1))
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 2 Then    '基第4号様式その2
                        SqlSTC += ﾄ & "H027 = " & Val(入力WK(7, c1))
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 2 Then    '基第4号様式その2
                        SqlSTC += ﾄ & "H028 = " & Val(入力WK(8, c1))
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 2 Then    '基第4号様式その2
                        SqlSTC += ﾄ & "H029 = " & Val(入力WK(9, c1))
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 2 Then    '基第4号様式その2
                        SqlSTC += ﾄ & "H030 = " & Val(入力WK(10, c1))
                        ﾄ = ","
                    End If
                    ' Section 3 maps fields 1–5 one-to-one onto H056–H060.
                    If CDbl(入力WK(24, c1)) = 3 Then    '基第4号様式その3
                        SqlSTC += ﾄ & "H056 = " & Val(入力WK(1, c1))
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 3 Then    '基第4号様式その3
                        SqlSTC += ﾄ & "H057 = " & Val(入力WK(2, c1))
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 3 Then    '基第4号様式その3
                        SqlSTC += ﾄ & "H058 = " & Val(入力WK(3, c1))
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 3 Then    '基第4号様式その3
                        SqlSTC += ﾄ & "H059 = " & Val(入力WK(4, c1))
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 3 Then    '基第4号様式その3
                        SqlSTC += ﾄ & "H060 = " & Val(入力WK(5, c1))
                        ﾄ = ","
                    End If
                    ' Sections 4 and 5 each send field 1 to the first column of their block (H071,
                    ' H081) and fields 2–4 to its last three columns (H078–H080, H088–H090).
                    If CDbl(入力WK(24, c1)) = 4 Then    '基第4号様式その3の2
                        SqlSTC += ﾄ & "H071 = " & Val(入力WK(1, c1))
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 4 Then    '基第4号様式その3の2
                        SqlSTC += ﾄ & "H078 = " & Val(入力WK(2, c1))
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 4 Then    '基第4号様式その3の2
                        SqlSTC += ﾄ & "H079 = " & Val(入力WK(3, c1))
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 4 Then    '基第4号様式その3の2
                        SqlSTC += ﾄ & "H080 = " & Val(入力WK(4, c1))
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 5 Then    '基第4号様式その3の3
                        SqlSTC += ﾄ & "H081 = " & Val(入力WK(1, c1))
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 5 Then    '基第4号様式その3の3
                        SqlSTC += ﾄ & "H088 = " & Val(入力WK(2, c1))
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 5 Then    '基第4号様式その3の3
                        SqlSTC += ﾄ & "H089 = " & Val(入力WK(3, c1))
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 5 Then    '基第4号様式その3の3
                        SqlSTC += ﾄ & "H090 = " & Val(入力WK(4, c1))
                        ﾄ = ","
                    End If
                    ' Sections 6 and 7 share the H091–H100 block. Section 6 fills H091, H092,
                    ' H094, H095, H097, H098 and H100 from fields 1–7. Section 7 fills the gaps,
                    ' H093, H096 and H099, from fields 2, 4 and 6. Only rows of both kinds
                    ' together set all ten columns.
                    If CDbl(入力WK(24, c1)) = 6 Then    '基第4号様式その4
                        SqlSTC += ﾄ & "H091 = " & Val(入力WK(1, c1))
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 6 Then    '基第4号様式その4
                        SqlSTC += ﾄ & "H092 = " & Val(入力WK(2, c1))
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 6 Then    '基第4号様式その4
                        SqlSTC += ﾄ & "H094 = " & Val(入力WK(3, c1))
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 6 Then    '基第4号様式その4
                        SqlSTC += ﾄ & "H095 = " & Val(入力WK(4, c1))
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 6 Then    '基第4号様式その4
                        SqlSTC += ﾄ & "H097 = " & Val(入力WK(5, c1))
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 6 Then    '基第4号様式その4
                        SqlSTC += ﾄ & "H098 = " & Val(入力WK(6, c1))
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 6 Then    '基第4号様式その4
                        SqlSTC += ﾄ & "H100 = " & Val(入力WK(7, c1))
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 7 Then    '基第4号様式その4
                        SqlSTC += ﾄ & "H093 = " & Val(入力WK(2, c1))
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 7 Then    '基第4号様式その4
                        SqlSTC += ﾄ & "H096 = " & Val(入力WK(4, c1))
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 7 Then    '基第4号様式その4
                        SqlSTC += ﾄ & "H099 = " & Val(入力WK(6, c1))
                        ﾄ = ","
                    End If
                    ' Sections 8 and 9 split A111–A120 in the same way. Section 8 writes seven
                    ' columns from fields 1–7, and section 9 writes A113, A116 and A119 from
                    ' fields 2, 4 and 6.
                    If CDbl(入力WK(24, c1)) = 8 Then    '基別表の2のその1
                        SqlSTC += ﾄ & "A111 = " & Val(入力WK(1, c1))
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 8 Then    '基別表の2のその1
                        SqlSTC += ﾄ & "A112 = " & Val(入力WK(2, c1))
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 8 Then    '基別表の2のその1
                        SqlSTC += ﾄ & "A114 = " & Val(入力WK(3, c1))
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 8 Then    '基別表の2のその1
                        SqlSTC += ﾄ & "A115 = " & Val(入力WK(4, c1))
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 8 Then    '基別表の2のその1
                        SqlSTC += ﾄ & "A117 = " & Val(入力WK(5, c1))
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 8 Then    '基別表の2のその1
                        SqlSTC += ﾄ & "A118 = " & Val(入力WK(6, c1))
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 8 Then    '基別表の2のその1
                        SqlSTC += ﾄ & "A120 = " & Val(入力WK(7, c1))
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 9 Then    '基別表２の2のその2
                        SqlSTC += ﾄ & "A113 = " & Val(入力WK(2, c1))
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 9 Then    '基別表２の2のその2
                        SqlSTC += ﾄ & "A116 = " & Val(入力WK(4, c1))
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 9 Then    '基別表２の2のその2
                        SqlSTC += ﾄ & "A119 = " & Val(入力WK(6, c1))
                        ﾄ = ","
                    End If
                    ' Section 10 writes no data columns, only the three 入力フラグ values taken from
                    ' fields 1–3.
                    If CDbl(入力WK(24, c1)) = 10 Then    '入力後手入力Fg
                        SqlSTC += ﾄ & "入力フラグ = " & Val(入力WK(1, c1))
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 10 Then    '入力後手入力Fg
                        SqlSTC += ﾄ & "入力フラグ２ = " & Val(入力WK(2, c1))
                        ﾄ = ","
                    End If
                    If CDbl(入力WK(24, c1)) = 10 Then    '入力後手入力Fg
                        SqlSTC += ﾄ & "入力フラグ３ = " & Val(入力WK(3, c1))
                        ﾄ = ","
                    End If
                    ' 省令8条 is set on every update, using a CONTL lookup keyed by the raw year,
                    ' prefecture and insurer fields. For sections 1–10 ﾄ is already "," here, so
                    ' this clause always follows the section's columns correctly.
                    SqlSTC += ﾄ & "省令8条 = " & "'" & ワーク参照2("CONTL", "算定省令", "NENDO=" & l_年度 & " AND TCD=" & l_都道府県 & " AND HCD=" & l_保険者, 0) & "'"
                    ﾄ = ","


                    SqlSTC += " WHERE "
                    ' The WHERE clause uses the slash-formatted 年度 together with fields 22 and 23
                    ' unquoted, so those two fields must hold numeric text. An UPDATE that matches
                    ' no row changes nothing.
                    SqlSTC += "年度 = " & "'" & ﾃ1 & "'"
                    SqlSTC += " AND 都道府県番号 = " & 入力WK(22, c1)
                    SqlSTC += " AND 保険者番号 = " & 入力WK(23, c1)

                    ' If field 24 is outside 1–10, the statement built above holds only 省令8条 and
                    ' is never sent. A non-numeric field 24 has already made CDbl throw at the
                    ' first section check.
                    If CDbl(入力WK(24, c1)) = 1 Or CDbl(入力WK(24, c1)) = 2 Or CDbl(入力WK(24, c1)) = 3 _
                        Or CDbl(入力WK(24, c1)) = 4 Or CDbl(入力WK(24, c1)) = 5 Or CDbl(入力WK(24, c1)) = 6 Or CDbl(入力WK(24, c1)) = 7 _
                        Or CDbl(入力WK(24, c1)) = 8 Or CDbl(入力WK(24, c1)) = 9 Or CDbl(入力WK(24, c1)) = 10 Then
                        Dim qD023 As Object = DBC.ExecuteSql5(SqlSTC)
                        Dim vD023 As Integer = CInt(qD023)
                    End If

                End If 'If 入力WK(25, c1) = "023" Then

            Next c1

        Catch ex As Exception
            ' The failure is rethrown with the method name prefixed and the original kept as the
            ' inner exception. Rows updated before it stay updated.
            Throw New Exception("基FD023入 " + ex.Message, ex)
        End Try

        Return True

    End Function
    ''' <summary>
    ''' Deletes the 様式23H0 row for each CONTL entry with field 106 = 1 and field 8 = 0, keyed by 年度,
    ''' field 2 and field 3. This uses field 8 where the 様式23HF04N delete uses field 35. Entries are
    ''' read up to the first one with an empty field 0.
    ''' </summary>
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
                    ' Parsing to Date and implicitly converting back to String makes this 年度
                    ' follow the current culture's short date format, not the yyyy/MM/dd text that
                    ' 基FD023入 builds. An invalid date throws.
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

    ''' <summary>
    ''' Inserts a 様式23H0 row holding only the key columns and an empty 省令8条. This happens for each
    ''' CONTL entry in the requested prefecture with field 106 = 1 and field 8 = 1 for which
    ''' Exist(...) is True, so that 基FD023入 has a row to update.
    ''' </summary>
    Public Function 基FD023前(ByVal gﾈﾝﾄﾞ As String, ByVal gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean
        基FD023前 = False
        Try

            Dim SqlSTC As String = ""
            For c1 As Integer = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, c1) = "" Then
                    Exit For
                End If
                ' The prefecture parameter goes through Val and "00", so "7" and "07" both select
                ' CONTL entries whose field 2 is "07". Field 3 must parse as a Decimal, or the run
                ' aborts.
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
                    ' A blank 年度 is inserted as SQL null; otherwise the text goes in exactly as
                    ' passed.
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
