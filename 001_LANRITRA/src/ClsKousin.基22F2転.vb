' Copies four answer fields, H01001 to H01004, from a 様式21 table into matching rows of a 様式22 or
' 様式23 table. It works only on rows for the year, prefecture number and insurer number held in
' gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ and gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ. Each method joins target to source on those three keys
' and reads the joined rows through db.ExecuteSql2. For each target row whose four fields are all
' blank, it issues an UPDATE through db.ExecuteSql while the reader is still open. The methods
' share no state beyond those globals and db, so they can run in any order.
Imports System.Data.Odbc

Partial Public Class ClsKousin

    ''' <summary>
    ''' Fills blank rows of 様式22HF2 from 様式21HF2. It returns True on completion and rethrows on any
    ''' failure, so False is never actually returned.
    ''' </summary>
    Public Function 基22F2転() As Boolean
        Dim dr As OdbcDataReader = Nothing
        基22F2転 = False
        Dim sql As String
        sql = "select "
        sql += " tb1.PKSEQ as tb1_PKSEQ"
        sql += ",tb1.年度 as tb1_年度"
        sql += ",tb1.都道府県番号 as tb1_都道府県番号"
        sql += ",tb1.保険者番号 as tb1_保険者番号"
        sql += ",tb1.H01001 as tb1_H01001"
        sql += ",tb1.H01002 as tb1_H01002"
        sql += ",tb1.H01003 as tb1_H01003"
        sql += ",tb1.H01004 as tb1_H01004"
        sql += ",tb2.H01001 as tb2_H01001"
        sql += ",tb2.H01002 as tb2_H01002"
        sql += ",tb2.H01003 as tb2_H01003"
        sql += ",tb2.H01004 as tb2_H01004"
        sql += " from 様式22HF2 as tb1"
        ' Because of the inner join, a target row with no source row for the same year, prefecture
        ' and insurer is never selected and stays as it is. If several source rows share those
        ' keys, the target row is updated once per source row, and the last one read wins.
        sql += " inner join 様式21HF2 as tb2 on tb1.年度 = tb2.年度 and tb1.都道府県番号 = tb2.都道府県番号 and tb1.保険者番号 = tb2.保険者番号"
        ' The year is quoted as text, but the prefecture and insurer numbers are spliced in
        ' unquoted, so they must hold numeric text for the query to parse.
        sql += " where tb1.年度 = '" & gﾈﾝﾄﾞ & "' and tb1.都道府県番号 = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " and tb1.保険者番号 = " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        Try
            dr = db.ExecuteSql2(sql)
            If dr.HasRows = True Then
                Do Until dr.Read = False
                    ' DBNull is turned into "", so a NULL field and an empty-string field both
                    ' count as blank in the test below.
                    Dim ﾌｧｲﾙ１項目１ As String = IIf(IsDBNull(dr("tb1_H01001")), "", dr("tb1_H01001"))
                    Dim ﾌｧｲﾙ１項目２ As String = IIf(IsDBNull(dr("tb1_H01002")), "", dr("tb1_H01002"))
                    Dim ﾌｧｲﾙ１項目３ As String = IIf(IsDBNull(dr("tb1_H01003")), "", dr("tb1_H01003"))
                    Dim ﾌｧｲﾙ１項目４ As String = IIf(IsDBNull(dr("tb1_H01004")), "", dr("tb1_H01004"))
                    Dim ﾌｧｲﾙ２項目１ As String = IIf(IsDBNull(dr("tb2_H01001")), "", dr("tb2_H01001"))
                    Dim ﾌｧｲﾙ２項目２ As String = IIf(IsDBNull(dr("tb2_H01002")), "", dr("tb2_H01002"))
                    Dim ﾌｧｲﾙ２項目３ As String = IIf(IsDBNull(dr("tb2_H01003")), "", dr("tb2_H01003"))
                    Dim ﾌｧｲﾙ２項目４ As String = IIf(IsDBNull(dr("tb2_H01004")), "", dr("tb2_H01004"))
                    ' All four target fields must be blank for the row to be copied. A row with,
                    ' say, H01003 = "5" and the rest NULL is skipped entirely, so data already
                    ' entered is never overwritten, and a rerun leaves filled rows alone.
                    If ﾌｧｲﾙ１項目１ = "" And ﾌｧｲﾙ１項目２ = "" And ﾌｧｲﾙ１項目３ = "" And ﾌｧｲﾙ１項目４ = "" Then
                        sql = "UPDATE 様式22HF2 Set "
                        ' Single quotes are doubled to keep the literal intact, so O'Neil is
                        ' written as 'O''Neil'. A NULL source field is written as an empty string,
                        ' not NULL.
                        sql += " H01001 =  '" & Replace(ﾌｧｲﾙ２項目１, "'", "''") & "'"
                        sql += ",H01002 =  '" & Replace(ﾌｧｲﾙ２項目２, "'", "''") & "'"
                        sql += ",H01003 =  '" & Replace(ﾌｧｲﾙ２項目３, "'", "''") & "'"
                        sql += ",H01004 =  '" & Replace(ﾌｧｲﾙ２項目４, "'", "''") & "'"
                        ' The row is addressed by tb1's PKSEQ, appended unquoted; only that one
                        ' target row changes per UPDATE.
                        sql += " where PKSEQ = " & dr("tb1_PKSEQ") & ";"
                        db.ExecuteSql(sql)
                    End If
                Loop
            End If
            Return True
        Catch ex As Exception
            ' The method name is prefixed to the message so the caller can tell which of the four
            ' copies failed; the original exception is kept as the inner exception.
            Throw New Exception("基22F2転 " & ex.Message, ex)
        Finally
            ' Runs on success and on failure, so the reader is released even when an UPDATE throws
            ' partway through the loop; earlier UPDATEs are not undone here.
            If dr IsNot Nothing Then dr.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Same blank-row copy as 基22F2転, but the target is 様式22HF2N and the source is 様式21HF2N.
    ''' </summary>
    Public Function 基22F2続転() As Boolean
        Dim dr As OdbcDataReader = Nothing
        基22F2続転 = False
        Dim sql As String
        sql = "select "
        sql += " tb1.PKSEQ as tb1_PKSEQ"
        sql += ",tb1.年度 as tb1_年度"
        sql += ",tb1.都道府県番号 as tb1_都道府県番号"
        sql += ",tb1.保険者番号 as tb1_保険者番号"
        sql += ",tb1.H01001 as tb1_H01001"
        sql += ",tb1.H01002 as tb1_H01002"
        sql += ",tb1.H01003 as tb1_H01003"
        sql += ",tb1.H01004 as tb1_H01004"
        sql += ",tb2.H01001 as tb2_H01001"
        sql += ",tb2.H01002 as tb2_H01002"
        sql += ",tb2.H01003 as tb2_H01003"
        sql += ",tb2.H01004 as tb2_H01004"
        sql += " from 様式22HF2N as tb1"
        ' As in 基22F2転, duplicate source keys cause repeated updates of the same target row.
        sql += " inner join 様式21HF2N as tb2 on tb1.年度 = tb2.年度 and tb1.都道府県番号 = tb2.都道府県番号 and tb1.保険者番号 = tb2.保険者番号"
        sql += " where tb1.年度 = '" & gﾈﾝﾄﾞ & "' and tb1.都道府県番号 = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " and tb1.保険者番号 = " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        Try
            dr = db.ExecuteSql2(sql)
            If dr.HasRows = True Then
                Do Until dr.Read = False
                    Dim ﾌｧｲﾙ１項目１ As String = IIf(IsDBNull(dr("tb1_H01001")), "", dr("tb1_H01001"))
                    Dim ﾌｧｲﾙ１項目２ As String = IIf(IsDBNull(dr("tb1_H01002")), "", dr("tb1_H01002"))
                    Dim ﾌｧｲﾙ１項目３ As String = IIf(IsDBNull(dr("tb1_H01003")), "", dr("tb1_H01003"))
                    Dim ﾌｧｲﾙ１項目４ As String = IIf(IsDBNull(dr("tb1_H01004")), "", dr("tb1_H01004"))
                    Dim ﾌｧｲﾙ２項目１ As String = IIf(IsDBNull(dr("tb2_H01001")), "", dr("tb2_H01001"))
                    Dim ﾌｧｲﾙ２項目２ As String = IIf(IsDBNull(dr("tb2_H01002")), "", dr("tb2_H01002"))
                    Dim ﾌｧｲﾙ２項目３ As String = IIf(IsDBNull(dr("tb2_H01003")), "", dr("tb2_H01003"))
                    Dim ﾌｧｲﾙ２項目４ As String = IIf(IsDBNull(dr("tb2_H01004")), "", dr("tb2_H01004"))
                    ' All four fields must be blank (NULL or "") before the row is filled; a
                    ' partly filled row is left untouched.
                    If ﾌｧｲﾙ１項目１ = "" And ﾌｧｲﾙ１項目２ = "" And ﾌｧｲﾙ１項目３ = "" And ﾌｧｲﾙ１項目４ = "" Then
                        sql = "UPDATE 様式22HF2N Set "
                        sql += " H01001 =  '" & Replace(ﾌｧｲﾙ２項目１, "'", "''") & "'"
                        sql += ",H01002 =  '" & Replace(ﾌｧｲﾙ２項目２, "'", "''") & "'"
                        sql += ",H01003 =  '" & Replace(ﾌｧｲﾙ２項目３, "'", "''") & "'"
                        sql += ",H01004 =  '" & Replace(ﾌｧｲﾙ２項目４, "'", "''") & "'"
                        sql += " where PKSEQ = " & dr("tb1_PKSEQ") & ";"
                        ' Executed per matching row while dr is still being read.
                        db.ExecuteSql(sql)
                    End If
                Loop
            End If
            Return True
        Catch ex As Exception
            ' The prefix identifies this method in the rethrown message.
            Throw New Exception("基22F2続転 " & ex.Message, ex)
        Finally
            If dr IsNot Nothing Then dr.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Same blank-row copy, but the target is 様式23HF02. Its source is 様式21HF2, the same table
    ''' 基22F2転 reads, so both targets receive the same values.
    ''' </summary>
    Public Function 基23F2転() As Boolean
        Dim dr As OdbcDataReader = Nothing
        基23F2転 = False
        Dim sql As String
        sql = "select "
        sql += " tb1.PKSEQ as tb1_PKSEQ"
        sql += ",tb1.年度 as tb1_年度"
        sql += ",tb1.都道府県番号 as tb1_都道府県番号"
        sql += ",tb1.保険者番号 as tb1_保険者番号"
        sql += ",tb1.H01001 as tb1_H01001"
        sql += ",tb1.H01002 as tb1_H01002"
        sql += ",tb1.H01003 as tb1_H01003"
        sql += ",tb1.H01004 as tb1_H01004"
        sql += ",tb2.H01001 as tb2_H01001"
        sql += ",tb2.H01002 as tb2_H01002"
        sql += ",tb2.H01003 as tb2_H01003"
        sql += ",tb2.H01004 as tb2_H01004"
        sql += " from 様式23HF02 as tb1"
        ' The join keys are the same three as in the 様式22 methods; target rows without a matching
        ' 様式21HF2 row are not touched.
        sql += " inner join 様式21HF2 as tb2 on tb1.年度 = tb2.年度 and tb1.都道府県番号 = tb2.都道府県番号 and tb1.保険者番号 = tb2.保険者番号"
        sql += " where tb1.年度 = '" & gﾈﾝﾄﾞ & "' and tb1.都道府県番号 = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " and tb1.保険者番号 = " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        Try
            dr = db.ExecuteSql2(sql)
            If dr.HasRows = True Then
                Do Until dr.Read = False
                    Dim ﾌｧｲﾙ１項目１ As String = IIf(IsDBNull(dr("tb1_H01001")), "", dr("tb1_H01001"))
                    Dim ﾌｧｲﾙ１項目２ As String = IIf(IsDBNull(dr("tb1_H01002")), "", dr("tb1_H01002"))
                    Dim ﾌｧｲﾙ１項目３ As String = IIf(IsDBNull(dr("tb1_H01003")), "", dr("tb1_H01003"))
                    Dim ﾌｧｲﾙ１項目４ As String = IIf(IsDBNull(dr("tb1_H01004")), "", dr("tb1_H01004"))
                    Dim ﾌｧｲﾙ２項目１ As String = IIf(IsDBNull(dr("tb2_H01001")), "", dr("tb2_H01001"))
                    Dim ﾌｧｲﾙ２項目２ As String = IIf(IsDBNull(dr("tb2_H01002")), "", dr("tb2_H01002"))
                    Dim ﾌｧｲﾙ２項目３ As String = IIf(IsDBNull(dr("tb2_H01003")), "", dr("tb2_H01003"))
                    Dim ﾌｧｲﾙ２項目４ As String = IIf(IsDBNull(dr("tb2_H01004")), "", dr("tb2_H01004"))
                    ' Only rows whose four fields are all NULL or "" are overwritten.
                    If ﾌｧｲﾙ１項目１ = "" And ﾌｧｲﾙ１項目２ = "" And ﾌｧｲﾙ１項目３ = "" And ﾌｧｲﾙ１項目４ = "" Then
                        sql = "UPDATE 様式23HF02 Set "
                        sql += " H01001 =  '" & Replace(ﾌｧｲﾙ２項目１, "'", "''") & "'"
                        sql += ",H01002 =  '" & Replace(ﾌｧｲﾙ２項目２, "'", "''") & "'"
                        sql += ",H01003 =  '" & Replace(ﾌｧｲﾙ２項目３, "'", "''") & "'"
                        sql += ",H01004 =  '" & Replace(ﾌｧｲﾙ２項目４, "'", "''") & "'"
                        sql += " where PKSEQ = " & dr("tb1_PKSEQ") & ";"
                        ' Each UPDATE is issued separately, with no transaction shown, so an error
                        ' midway leaves the earlier rows already filled.
                        db.ExecuteSql(sql)
                    End If
                Loop
            End If
            Return True
        Catch ex As Exception
            ' The prefix identifies this method in the rethrown message.
            Throw New Exception("基23F2転 " & ex.Message, ex)
        Finally
            If dr IsNot Nothing Then dr.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Same blank-row copy, but the target is 様式23HF02N and the source is 様式21HF2N, the pair also
    ''' read by 基22F2続転.
    ''' </summary>
    Public Function 基23F2続転() As Boolean
        Dim dr As OdbcDataReader = Nothing
        基23F2続転 = False
        Dim sql As String
        sql = "select "
        sql += " tb1.PKSEQ as tb1_PKSEQ"
        sql += ",tb1.年度 as tb1_年度"
        sql += ",tb1.都道府県番号 as tb1_都道府県番号"
        sql += ",tb1.保険者番号 as tb1_保険者番号"
        sql += ",tb1.H01001 as tb1_H01001"
        sql += ",tb1.H01002 as tb1_H01002"
        sql += ",tb1.H01003 as tb1_H01003"
        sql += ",tb1.H01004 as tb1_H01004"
        sql += ",tb2.H01001 as tb2_H01001"
        sql += ",tb2.H01002 as tb2_H01002"
        sql += ",tb2.H01003 as tb2_H01003"
        sql += ",tb2.H01004 as tb2_H01004"
        sql += " from 様式23HF02N as tb1"
        ' Target rows with no matching 様式21HF2N row for the three keys are left as they are.
        sql += " inner join 様式21HF2N as tb2 on tb1.年度 = tb2.年度 and tb1.都道府県番号 = tb2.都道府県番号 and tb1.保険者番号 = tb2.保険者番号"
        sql += " where tb1.年度 = '" & gﾈﾝﾄﾞ & "' and tb1.都道府県番号 = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " and tb1.保険者番号 = " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        Try
            dr = db.ExecuteSql2(sql)
            If dr.HasRows = True Then
                Do Until dr.Read = False
                    Dim ﾌｧｲﾙ１項目１ As String = IIf(IsDBNull(dr("tb1_H01001")), "", dr("tb1_H01001"))
                    Dim ﾌｧｲﾙ１項目２ As String = IIf(IsDBNull(dr("tb1_H01002")), "", dr("tb1_H01002"))
                    Dim ﾌｧｲﾙ１項目３ As String = IIf(IsDBNull(dr("tb1_H01003")), "", dr("tb1_H01003"))
                    Dim ﾌｧｲﾙ１項目４ As String = IIf(IsDBNull(dr("tb1_H01004")), "", dr("tb1_H01004"))
                    Dim ﾌｧｲﾙ２項目１ As String = IIf(IsDBNull(dr("tb2_H01001")), "", dr("tb2_H01001"))
                    Dim ﾌｧｲﾙ２項目２ As String = IIf(IsDBNull(dr("tb2_H01002")), "", dr("tb2_H01002"))
                    Dim ﾌｧｲﾙ２項目３ As String = IIf(IsDBNull(dr("tb2_H01003")), "", dr("tb2_H01003"))
                    Dim ﾌｧｲﾙ２項目４ As String = IIf(IsDBNull(dr("tb2_H01004")), "", dr("tb2_H01004"))
                    ' A row is copied only when every one of its four fields is blank.
                    If ﾌｧｲﾙ１項目１ = "" And ﾌｧｲﾙ１項目２ = "" And ﾌｧｲﾙ１項目３ = "" And ﾌｧｲﾙ１項目４ = "" Then
                        sql = "UPDATE 様式23HF02N Set "
                        sql += " H01001 =  '" & Replace(ﾌｧｲﾙ２項目１, "'", "''") & "'"
                        sql += ",H01002 =  '" & Replace(ﾌｧｲﾙ２項目２, "'", "''") & "'"
                        sql += ",H01003 =  '" & Replace(ﾌｧｲﾙ２項目３, "'", "''") & "'"
                        sql += ",H01004 =  '" & Replace(ﾌｧｲﾙ２項目４, "'", "''") & "'"
                        sql += " where PKSEQ = " & dr("tb1_PKSEQ") & ";"
                        db.ExecuteSql(sql)
                    End If
                Loop
            End If
            Return True
        Catch ex As Exception
            ' The prefix identifies this method in the rethrown message.
            Throw New Exception("基23F2続転 " & ex.Message, ex)
        Finally
            ' Releases the reader whether the loop finished or threw.
            If dr IsNot Nothing Then dr.Dispose()
        End Try
    End Function

End Class
