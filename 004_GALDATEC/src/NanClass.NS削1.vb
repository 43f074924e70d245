' Refreshes the per-table flags of 月年有無表 rows with DIV = 2 for one TCD and a range of NENDO
' values. Each row is checked against 21 related tables, and the 0/1 results and their count are
' written back into that row. A SELECT picks the rows, and for each row read the code builds one
' UPDATE from 21 Exist lookups and runs it through the shared db object. The connection is opened
' inside the method and closed in Finally, so callers do not connect beforehand. Any error is
' rethrown with the method name prefixed.
Imports System.Data.Odbc

Partial Public Class NanClass
    '20180908520 - for NS削除
    Public Function NS削1(ByVal gTCD As Integer, ByVal gHCD As Integer, ByVal gSYYYY As Date, ByVal gEYYYY As Date, ByVal g選択 As Integer) As Boolean
        Dim sqlCommand As String = ""
        Dim dbDataReader As OdbcDataReader = Nothing
        Dim cClsCommon As New ClsCommon
        ' Counts how many of the 21 Exist checks matched the current row; it becomes 削除後TOTAL.
        Dim cnt2 As Integer
        Try
            sqlCommand = ""
            sqlCommand &= " SELECT * FROM 月年有無表 as t1"
            ' The Date parameters are concatenated into quoted literals, so the text compared
            ' against NENDO depends on how each Date converts to a string.
            sqlCommand &= "  WHERE t1.NENDO between '" & gSYYYY & "' AND '" & gEYYYY & "'"
            sqlCommand &= "    AND t1.TCD  = " & gTCD
            sqlCommand &= "    AND t1.DIV  = 2"
            ' When g選択 = 0 every row in range passes. When it is 1, only rows whose 保険者マスタ entry
            ' for the same TCD and HCD has SEL = 1 pass. For example, with g選択 = 1 and SEL = 0 the
            ' row is skipped. Any other g選択 value satisfies neither branch, so no rows are
            ' selected.
            sqlCommand &= "    AND ((" & g選択 & " = 0) OR "
            sqlCommand &= "         ((SELECT SEL FROM 保険者マスタ WHERE TCD=t1.TCD AND HCD=t1.HCD)=1 AND " & g選択 & " = 1))"

            ' Opened here and always closed in Finally, whether the loop finishes or throws.
            db.Connect("kokuho", "kokuho", "kokuho", -1)
            dbDataReader = db.ExecuteSql2(sqlCommand, -1)
            ' With no matching rows nothing is updated and the method still returns True.
            If dbDataReader.HasRows Then
                While dbDataReader.Read
                    ' Reset per row so matches from the previous row are not carried into this
                    ' row's count.
                    cnt2 = 0
                    sqlCommand = ""
                    sqlCommand &= "UPDATE 月年有無表"
                    sqlCommand &= "   SET "
                    ' NENDO, TCD and HCD are set to the values the WHERE clause already matches
                    ' on, so in effect only the flags and 削除後TOTAL change.
                    sqlCommand &= "   NENDO  = '" & dbDataReader.Item("NENDO") & "'"
                    sqlCommand &= "  ,TCD    = " & dbDataReader.Item("TCD")
                    sqlCommand &= "  ,HCD    = " & dbDataReader.Item("HCD")
                    sqlCommand &= "      ,FLG01 = "
                    ' Each FLG column is tied to one fixed table, checked by NENDO, TCD and HCD
                    ' from the current row. A True result appends 1 and bumps cnt2, anything else
                    ' appends 0. The FLG numbering does not follow the table names; for example
                    ' FLG09 checks NENB3 and FLG21 checks NENB02. If only NENA0 and NENC0 have a
                    ' match, FLG01 = 1, FLG04 = 1, every other flag is 0 and cnt2 = 2.
                    If Exist(1, "NENA0", "HCD", "NENDO = '" & dbDataReader.Item("NENDO") & "' And TCD = " & dbDataReader.Item("TCD") & " And HCD = " & dbDataReader.Item("HCD")) = True Then sqlCommand &= "1" : cnt2 = cnt2 + 1 Else sqlCommand &= "0"
                    sqlCommand &= "      ,FLG02 = "
                    If Exist(1, "NENB0", "HCD", "NENDO = '" & dbDataReader.Item("NENDO") & "' And TCD = " & dbDataReader.Item("TCD") & " And HCD = " & dbDataReader.Item("HCD")) = True Then sqlCommand &= "1" : cnt2 = cnt2 + 1 Else sqlCommand &= "0"
                    sqlCommand &= "      ,FLG03 = "
                    If Exist(1, "NENB2", "HCD", "NENDO = '" & dbDataReader.Item("NENDO") & "' And TCD = " & dbDataReader.Item("TCD") & " And HCD = " & dbDataReader.Item("HCD")) = True Then sqlCommand &= "1" : cnt2 = cnt2 + 1 Else sqlCommand &= "0"
                    sqlCommand &= "      ,FLG04 = "
                    If Exist(1, "NENC0", "HCD", "NENDO = '" & dbDataReader.Item("NENDO") & "' And TCD = " & dbDataReader.Item("TCD") & " And HCD = " & dbDataReader.Item("HCD")) = True Then sqlCommand &= "1" : cnt2 = cnt2 + 1 Else sqlCommand &= "0"
                    sqlCommand &= "      ,FLG05 = "
                    If Exist(1, "NEND0", "HCD", "NENDO = '" & dbDataReader.Item("NENDO") & "' And TCD = " & dbDataReader.Item("TCD") & " And HCD = " & dbDataReader.Item("HCD")) = True Then sqlCommand &= "1" : cnt2 = cnt2 + 1 Else sqlCommand &= "0"
                    sqlCommand &= "      ,FLG06 = "
                    If Exist(1, "NENE0", "HCD", "NENDO = '" & dbDataReader.Item("NENDO") & "' And TCD = " & dbDataReader.Item("TCD") & " And HCD = " & dbDataReader.Item("HCD")) = True Then sqlCommand &= "1" : cnt2 = cnt2 + 1 Else sqlCommand &= "0"
                    sqlCommand &= "      ,FLG07 = "
                    If Exist(1, "NENF0", "HCD", "NENDO = '" & dbDataReader.Item("NENDO") & "' And TCD = " & dbDataReader.Item("TCD") & " And HCD = " & dbDataReader.Item("HCD")) = True Then sqlCommand &= "1" : cnt2 = cnt2 + 1 Else sqlCommand &= "0"
                    sqlCommand &= "      ,FLG08 = "
                    If Exist(1, "NENG0", "HCD", "NENDO = '" & dbDataReader.Item("NENDO") & "' And TCD = " & dbDataReader.Item("TCD") & " And HCD = " & dbDataReader.Item("HCD")) = True Then sqlCommand &= "1" : cnt2 = cnt2 + 1 Else sqlCommand &= "0"
                    sqlCommand &= "      ,FLG09 = "
                    If Exist(1, "NENB3", "HCD", "NENDO = '" & dbDataReader.Item("NENDO") & "' And TCD = " & dbDataReader.Item("TCD") & " And HCD = " & dbDataReader.Item("HCD")) = True Then sqlCommand &= "1" : cnt2 = cnt2 + 1 Else sqlCommand &= "0"
                    sqlCommand &= "      ,FLG10 = "
                    If Exist(1, "NENE2", "HCD", "NENDO = '" & dbDataReader.Item("NENDO") & "' And TCD = " & dbDataReader.Item("TCD") & " And HCD = " & dbDataReader.Item("HCD")) = True Then sqlCommand &= "1" : cnt2 = cnt2 + 1 Else sqlCommand &= "0"
                    sqlCommand &= "      ,FLG11 = "
                    If Exist(1, "NENE3", "HCD", "NENDO = '" & dbDataReader.Item("NENDO") & "' And TCD = " & dbDataReader.Item("TCD") & " And HCD = " & dbDataReader.Item("HCD")) = True Then sqlCommand &= "1" : cnt2 = cnt2 + 1 Else sqlCommand &= "0"
                    sqlCommand &= "      ,FLG12 = "
                    If Exist(1, "NENC02", "HCD", "NENDO = '" & dbDataReader.Item("NENDO") & "' And TCD = " & dbDataReader.Item("TCD") & " And HCD = " & dbDataReader.Item("HCD")) = True Then sqlCommand &= "1" : cnt2 = cnt2 + 1 Else sqlCommand &= "0"
                    sqlCommand &= "      ,FLG13 = "
                    If Exist(1, "NENC03", "HCD", "NENDO = '" & dbDataReader.Item("NENDO") & "' And TCD = " & dbDataReader.Item("TCD") & " And HCD = " & dbDataReader.Item("HCD")) = True Then sqlCommand &= "1" : cnt2 = cnt2 + 1 Else sqlCommand &= "0"
                    sqlCommand &= "      ,FLG14 = "
                    If Exist(1, "NENC04", "HCD", "NENDO = '" & dbDataReader.Item("NENDO") & "' And TCD = " & dbDataReader.Item("TCD") & " And HCD = " & dbDataReader.Item("HCD")) = True Then sqlCommand &= "1" : cnt2 = cnt2 + 1 Else sqlCommand &= "0"
                    sqlCommand &= "      ,FLG15 = "
                    If Exist(1, "NENF02", "HCD", "NENDO = '" & dbDataReader.Item("NENDO") & "' And TCD = " & dbDataReader.Item("TCD") & " And HCD = " & dbDataReader.Item("HCD")) = True Then sqlCommand &= "1" : cnt2 = cnt2 + 1 Else sqlCommand &= "0"
                    sqlCommand &= "      ,FLG16 = "
                    If Exist(1, "NENF03", "HCD", "NENDO = '" & dbDataReader.Item("NENDO") & "' And TCD = " & dbDataReader.Item("TCD") & " And HCD = " & dbDataReader.Item("HCD")) = True Then sqlCommand &= "1" : cnt2 = cnt2 + 1 Else sqlCommand &= "0"
                    sqlCommand &= "      ,FLG17 = "
                    If Exist(1, "NENF04", "HCD", "NENDO = '" & dbDataReader.Item("NENDO") & "' And TCD = " & dbDataReader.Item("TCD") & " And HCD = " & dbDataReader.Item("HCD")) = True Then sqlCommand &= "1" : cnt2 = cnt2 + 1 Else sqlCommand &= "0"
                    sqlCommand &= "      ,FLG18 = "
                    If Exist(1, "NENB4", "HCD", "NENDO = '" & dbDataReader.Item("NENDO") & "' And TCD = " & dbDataReader.Item("TCD") & " And HCD = " & dbDataReader.Item("HCD")) = True Then sqlCommand &= "1" : cnt2 = cnt2 + 1 Else sqlCommand &= "0"
                    sqlCommand &= "      ,FLG19 = "
                    If Exist(1, "NENC05", "HCD", "NENDO = '" & dbDataReader.Item("NENDO") & "' And TCD = " & dbDataReader.Item("TCD") & " And HCD = " & dbDataReader.Item("HCD")) = True Then sqlCommand &= "1" : cnt2 = cnt2 + 1 Else sqlCommand &= "0"
                    sqlCommand &= "      ,FLG20 = "
                    If Exist(1, "NENF05", "HCD", "NENDO = '" & dbDataReader.Item("NENDO") & "' And TCD = " & dbDataReader.Item("TCD") & " And HCD = " & dbDataReader.Item("HCD")) = True Then sqlCommand &= "1" : cnt2 = cnt2 + 1 Else sqlCommand &= "0"
                    sqlCommand &= "      ,FLG21 = "
                    If Exist(1, "NENB02", "HCD", "NENDO = '" & dbDataReader.Item("NENDO") & "' And TCD = " & dbDataReader.Item("TCD") & " And HCD = " & dbDataReader.Item("HCD")) = True Then sqlCommand &= "1" : cnt2 = cnt2 + 1 Else sqlCommand &= "0"

                    ' The existing TOTAL is written back as read, so the stored total stays beside
                    ' the recounted 削除後TOTAL for comparison.
                    sqlCommand &= "      ,TOTAL = " & dbDataReader.Item("TOTAL")
                    sqlCommand &= "      ,削除後TOTAL = " & cnt2
                    sqlCommand &= " WHERE NENDO = '" & dbDataReader.Item("NENDO") & "'"
                    sqlCommand &= "   AND TCD   = " & dbDataReader.Item("TCD")
                    sqlCommand &= "   AND HCD   = " & dbDataReader.Item("HCD")
                    ' DIV comes from the row read, which the SELECT has limited to 2.
                    sqlCommand &= "   AND DIV   = " & dbDataReader.Item("DIV")

                    ' One UPDATE runs per selected row. This method does not undo rows already
                    ' updated if a later lookup or update fails.
                    db.ExecuteSql5(sqlCommand, -1)
                End While
            End If

        Catch ex As Exception
            ' The method name is added to the message, and the original exception is kept as
            ' InnerException.
            Throw New Exception("NS削1 " & ex.Message, ex)
        Finally
            ' The reader is disposed before the connection is closed. It is still Nothing if the
            ' query itself failed.
            If dbDataReader IsNot Nothing Then dbDataReader.Dispose()
            db.Disconnect()
        End Try
        ' Reached only when every update succeeded; failures surface as exceptions, so this method
        ' never returns False.
        Return True
    End Function

End Class
