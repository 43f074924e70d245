' Copies insurer master rows into a per-year target table, adding only rows that the target table
' does not already hold. Open must succeed before KIB前, because all three methods share the one
' OdbcDbIf instance in db. KIB前 reads the master and, for each master row, runs a second query to
' check the target table, inserting a row when that check comes back empty. Close then disconnects
' and disposes that instance. Each method either returns True or throws an Exception that wraps
' the cause.
Imports System.Data.SqlClient
Imports CHKIB.ClsCommon
Imports CHKIB.OdbcDbIf
Imports System.Data.Odbc
Public Class ClsMaek
    Private cm As New ClsCommon
    Private db As New OdbcDbIf
    ''' <summary>
    ''' Mirrors whether Open has succeeded without a later Close.
    ''' </summary>
    Private ConFlg As Boolean = False

    Public Function Open() As Boolean
        Open = False

        Try
            'データベースオープン
            db.Connect("kokuho", "kokuho", "YOUR_PASSWORD", -1)
            ConFlg = True
            Open = True
        Catch ex As Exception
            ' Failures surface as an Exception whose message starts with the method name and which
            ' keeps the original as InnerException, so this function never returns False.
            Throw New Exception("Open " + ex.Message, ex)
        End Try

    End Function

    Public Function Close() As Boolean
        Close = False

        Try
            'データベースクローズ
            db.Disconnect()
            ' Disconnect runs before Dispose; if Disconnect throws, Dispose is skipped and ConFlg
            ' stays True.
            db.Dispose()
            ConFlg = False
            Return True
        Catch ex As Exception
            Throw New Exception("Close " + ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' gTBL is the target table, gNENDO is the year written to 年度, gTCD is the prefecture filter,
    ''' gSEL chooses between one insurer and all flagged ones, and gSHCD and gEHCD bound the HCD
    ''' range inclusively.
    ''' </summary>
    Public Function KIB前(ByVal gTBL As String,
                          ByVal gNENDO As DateTime,
                          ByVal gTCD As Integer,
                          ByVal gHCD As Integer,
                          ByVal gSEL As Integer,
                          ByVal gSHCD As Integer,
                          ByVal gEHCD As Integer) As Boolean

        KIB前 = False
        Dim dbReader As OdbcDataReader = Nothing
        Dim w_dbReader As OdbcDataReader = Nothing
        Dim w_Sql As String = ""

        w_Sql = "Select"
        w_Sql += " TCD"
        w_Sql += ",HCD"
        w_Sql += ",HNM"
        w_Sql += ",ADD1"
        w_Sql += ",ADD2"
        w_Sql += " From 保険者マスタ"

        w_Sql += " Where TCD =" & gTCD
        ' When gSEL is 0, only the insurer gHCD is taken; any other value takes every master row
        ' flagged SEL=1 for the prefecture.
        If gSEL = 0 Then
            w_Sql += " And HCD =" & gHCD
        Else
            w_Sql += " And SEL =1"
        End If

        ' The HCD range is added unless gHCD is between 900 and 998 inclusive, and this test runs
        ' even when gSEL is nonzero. For example, gHCD=950 skips the range, while gHCD=120 with
        ' gSHCD=100 and gEHCD=199 appends " And HCD Between 100 And 199".
        If Not (gHCD >= 900 And gHCD <= 998) Then
            w_Sql += " And HCD Between " & gSHCD & " And " & gEHCD
        End If

        w_Sql += " Order By HCD"

        w_Sql += ";"
        Try
            ' The outer reader stays open for the whole loop while the probe and insert statements
            ' run on the same db.
            dbReader = db.ExecuteSql2(w_Sql, -1)
            While (dbReader.Read())
                w_Sql = "Select"
                w_Sql += " 年度"
                w_Sql += ",都道府県番号"
                w_Sql += ",保険者番号"
                w_Sql += " From " & gTBL
                ' gNENDO becomes text through VB's default DateTime-to-string conversion, and the
                ' insert below writes the same text, so the check and the insert agree on the
                ' format.
                w_Sql += " Where 年度 ='" & gNENDO & "'"
                w_Sql += "   And 都道府県番号 =" & dbReader("TCD")
                w_Sql += "   And 保険者番号 =" & dbReader("HCD")
                w_Sql += ";"

                w_dbReader = db.ExecuteSql2(w_Sql, -1)
                ' Only an empty check leads to an insert, so rerunning with the same arguments
                ' adds nothing for keys already present.
                If w_dbReader.HasRows = False Then
                    ' Only 様式1H gets the master's address lines and name, written to H017, H018
                    ' and H019 in that order; every other table gets just the three key columns.
                    If gTBL = "様式1H" Then
                        w_Sql = "Insert Into " & gTBL & " ("
                        w_Sql += " 年度"
                        w_Sql += ",都道府県番号"
                        w_Sql += ",保険者番号"

                        w_Sql += ",H017"
                        w_Sql += ",H018"
                        w_Sql += ",H019"
                        w_Sql += ")"

                        w_Sql += " Values("
                        w_Sql += " '" & gNENDO & "'"
                        w_Sql += ", " & dbReader("TCD")
                        w_Sql += ", " & dbReader("HCD")

                        ' Nulls become empty strings, and each single quote is doubled, so ab'c is
                        ' written as 'ab''c' and the literal stays closed.
                        w_Sql += ",'" & If(IsDBNull(dbReader("ADD1")), "", Replace(CStr(dbReader("ADD1")), "'", "''")) & "'"
                        w_Sql += ",'" & If(IsDBNull(dbReader("ADD2")), "", Replace(CStr(dbReader("ADD2")), "'", "''")) & "'"
                        w_Sql += ",'" & If(IsDBNull(dbReader("HNM")), "", Replace(CStr(dbReader("HNM")), "'", "''")) & "'"
                        w_Sql += ");"
                    Else
                        w_Sql = "Insert Into " & gTBL & " ("
                        w_Sql += " 年度"
                        w_Sql += ",都道府県番号"
                        w_Sql += ",保険者番号"

                        w_Sql += ")"

                        w_Sql += " Values("
                        w_Sql += " '" & gNENDO & "'"
                        w_Sql += ", " & dbReader("TCD")
                        w_Sql += ", " & dbReader("HCD")

                        w_Sql += ");"
                    End If

                    db.ExecuteSql(w_Sql, -1)
                End If
                ' The check reader is released before the next master row is read.
                w_dbReader.Dispose()
            End While
            dbReader.Dispose()

            ' True is set only after every selected master row has been processed.
            KIB前 = True
        Catch ex As Exception
            Throw New Exception("KIB前", ex)
        Finally
            ' If an exception is thrown mid-loop, these calls release whichever readers were still
            ' open.
            If w_dbReader IsNot Nothing Then w_dbReader.Dispose()
            If dbReader IsNot Nothing Then dbReader.Dispose()
        End Try

    End Function

End Class
