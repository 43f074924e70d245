' Opens an ODBC connection and fills a per-year table named by the caller with one row per insurer
' that has no row for that year yet. Open connects the shared db object and Close disconnects and
' disposes it, so MIS前 only works between the two. MIS前 reads insurer master rows, checks the
' target table for each one, and inserts the missing keys. For the table 様式2M it also copies
' address and name columns.
Imports System.Data.Odbc

Public Class ClsMaem
    Dim cm As New ClsCommon
    Dim db As New OdbcDbIf
    ''' <summary>
    ''' Set to True by Open and back to False by Close.
    ''' </summary>
    Dim ConFlg As Boolean = False

    Public Function Open() As Boolean

        ' Open only ever returns True, because every failure is rethrown with an "Open" prefix and
        ' the original exception kept as its inner exception.
        Open = False
        Try
            db.Connect("kokuho", "kokuho", "<password>", -1)
            ConFlg = True
            Return (True)
        Catch ex As Exception
            Throw New Exception("Open " & ex.Message, ex)
        End Try

    End Function
    Public Function Close() As Boolean

        Close = False
        Try
            db.Disconnect()
            db.Dispose()
            ConFlg = False
            Return (True)
        Catch ex As Exception
            Throw New Exception("Close " & ex.Message, ex)
        End Try

    End Function
    ''' <summary>
    ''' Always returns True when it finishes, because failures are rethrown.
    ''' </summary>
    Public Function MIS前(ByVal gTBL As String, ByVal gNENDO As Date, _
                          ByVal gTCD As Integer, ByVal gHCD As Integer, ByVal gSEL As Integer, _
                          ByVal gSHCD As Integer, ByVal gEHCD As Integer) As Boolean
        Dim adoRec As OdbcDataReader = Nothing
        Dim adoRec1 As OdbcDataReader = Nothing

        MIS前 = False
        Dim sSql As String

        Try

            sSql = "Select"
            sSql &= " TCD"
            sSql &= ",HCD"
            sSql &= ",HNM"
            sSql &= ",ADD1"
            sSql &= ",ADD2"
            sSql &= " From 保険者マスタ"
            sSql = sSql & " Where TCD =" & gTCD
            ' A gSEL of 0 limits the query to the single insurer gHCD. Any other value takes every
            ' master row flagged SEL = 1.
            If gSEL = 0 Then
                sSql = sSql & " And HCD =" & gHCD
            Else
                sSql &= " And SEL =1"
            End If
            ' The range filter is skipped when gHCD is between 900 and 998. For example, gHCD =
            ' 950 adds no Between clause, while gHCD = 10 with gSHCD = 1 and gEHCD = 47 adds "And
            ' HCD Between 1 And 47".
            If gHCD >= 900 And gHCD <= 998 Then
            Else
                sSql = sSql & " And HCD Between " & gSHCD & " And " & gEHCD
            End If
            sSql &= " Order By HCD"
            sSql &= ";"

            adoRec = db.ExecuteSql2(sSql, -1)
            Do Until adoRec.Read = False

                Dim sSql1 As String

                sSql1 = "Select"
                sSql1 &= " 年度"
                sSql1 &= ",都道府県番号"
                sSql1 &= ",保険者番号"
                sSql1 = sSql1 & " From " & gTBL
                ' The date is turned into text the same way here and in both inserts, so the
                ' existence check matches the rows this method writes.
                sSql1 = sSql1 & " Where 年度 ='" & gNENDO & "'"
                sSql1 &= "   And 都道府県番号 =" & adoRec("TCD")
                sSql1 &= "   And 保険者番号 =" & adoRec("HCD")
                sSql1 &= ";"

                adoRec1 = db.ExecuteSql2(sSql1, -1)
                ' An existing row is left alone, so running the method again adds no duplicates.
                If adoRec1.HasRows = True Then
                Else
                    Dim sSql_Ins As String

                    If gTBL = "様式2M" Then
                        sSql_Ins = "Insert Into " & gTBL & " ("
                        sSql_Ins &= " 年度"
                        sSql_Ins &= ",都道府県番号"
                        sSql_Ins &= ",保険者番号"
                        sSql_Ins &= ",M017"
                        sSql_Ins &= ",M018"
                        sSql_Ins &= ",M019"
                        sSql_Ins &= ")"

                        sSql_Ins &= " Values("
                        sSql_Ins = sSql_Ins & " '" & gNENDO & "'"
                        sSql_Ins &= ", " & adoRec("TCD")
                        sSql_Ins &= ", " & adoRec("HCD")

                        ' ADD1, ADD2 and HNM go to M017, M018 and M019. A null becomes an empty
                        ' string, and single quotes are doubled so the text stays one SQL literal.
                        sSql_Ins &= ",'" & Replace(CStr(If(IsDBNull(adoRec("ADD1")), "", adoRec("ADD1"))), "'", "''") & "'"

                        sSql_Ins &= ",'" & Replace(CStr(If(IsDBNull(adoRec("ADD2")), "", adoRec("ADD2"))), "'", "''") & "'"

                        sSql_Ins &= ",'" & Replace(CStr(If(IsDBNull(adoRec("HNM")), "", adoRec("HNM"))), "'", "''") & "'"

                        sSql_Ins &= ");"
                    Else
                        sSql_Ins = "Insert Into " & gTBL & " ("
                        sSql_Ins &= " 年度"
                        sSql_Ins &= ",都道府県番号"
                        sSql_Ins &= ",保険者番号"
                        sSql_Ins &= ")"

                        sSql_Ins &= " Values("
                        sSql_Ins = sSql_Ins & " '" & gNENDO & "'"
                        sSql_Ins &= ", " & adoRec("TCD")
                        sSql_Ins &= ", " & adoRec("HCD")

                        sSql_Ins &= ");"
                    End If
                    db.ExecuteSql(sSql_Ins, -1)
                End If
                ' Each inner reader is disposed before the next master row is read, so only one
                ' stays open at a time. The Finally block disposes whichever reader is left.
                adoRec1.Dispose()
            Loop

            MIS前 = True
            Exit Function

        Catch ex As Exception
            Throw New Exception("MIS前", ex)
        Finally
            If adoRec1 IsNot Nothing Then adoRec1.Dispose()
            If adoRec IsNot Nothing Then adoRec.Dispose()
        End Try

    End Function
End Class
