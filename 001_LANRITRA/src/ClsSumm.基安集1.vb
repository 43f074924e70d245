' Prepares the 基盤安定表計 table for the prefecture in gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ and the year in gﾈﾝﾄﾞ. 基安集1 adds
' a row for that pair when none exists, and 基安集2 sets the counter columns of the matching rows
' back to zero. Both read a result set through db.ExecuteSql2 and issue one statement per row read
' through db.ExecuteSql. Calling 基安集1 first means 基安集2 finds a row to reset whenever the
' prefecture is present in 都道府県ﾏｽﾀ.
Imports System.Data.Odbc
Imports System.Data.SqlTypes
Imports System.Web
Imports System.Data.SqlClient

Partial Public Class ClsSumm

#Region "基盤安定表計"
    ''' <summary>
    ''' 基盤安定表計
    ''' </summary>
    ''' <returns></returns>
    Public Function 基安集1() As Boolean
        Dim rs As OdbcDataReader = Nothing
        Dim ret As Boolean = False

        ' The query returns the master code only when no 基盤安定表計 row already has that code and
        ' year, so calling this again inserts nothing.
        Dim sqlstr As String = "select "
        sqlstr = sqlstr & " tb1.TCD as tb1_TCD"
        sqlstr = sqlstr & " from 都道府県ﾏｽﾀ as tb1"
        ' The year is embedded as a quoted string, while the prefecture number is appended
        ' unquoted.
        sqlstr = sqlstr & "  where tb1.TCD =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & "  and   " _
                        & "NOT EXISTS(SELECT 都道府県番号 FROM 基盤安定表計 WHERE 都道府県番号 = " & " tb1.TCD " _
                        & "and 年度 =  " + "'" & gﾈﾝﾄﾞ & "'" + ") " & "  "

        Try
            rs = db.ExecuteSql2(sqlstr)
            Dim sqlstr2 As String
            ' With no rows returned, nothing is inserted and the method still returns True.
            If rs.HasRows Then
                Do While rs.Read
                    sqlstr2 = "insert into 基盤安定表計("
                    sqlstr2 = sqlstr2 & "  年度"
                    sqlstr2 = sqlstr2 & " ,都道府県番号"
                    sqlstr2 = sqlstr2 & " ,保険者番号"
                    sqlstr2 = sqlstr2 & ")"
                    sqlstr2 = sqlstr2 & " values("
                    sqlstr2 = sqlstr2 & " " + "'" & gﾈﾝﾄﾞ & "'" + ""
                    ' The code read from the master row becomes 都道府県番号, and 保険者番号 is fixed at 0.
                    sqlstr2 = sqlstr2 & "," & rs.Item("tb1_TCD")
                    sqlstr2 = sqlstr2 & "," & 0

                    sqlstr2 = sqlstr2 & ");"

                    ' Each insert runs while the reader is still open on the select.
                    db.ExecuteSql(sqlstr2)
                Loop
            End If
            ' Reached only when every statement succeeded; failures leave through the Catch, so
            ' False is never returned.
            ret = True
        Catch ex As Exception
            ' The method name is prefixed to the message, and the original exception is kept as
            ' the inner exception.
            Throw New Exception("基安集1 " & ex.Message, ex)
        Finally
            ' The reader is disposed on both the success and the failure path.
            If rs IsNot Nothing Then rs.Dispose()
        End Try

        Return ret
    End Function

    ''' <summary>
    ''' 基盤安定表計
    ''' </summary>
    ''' <returns></returns>
    Public Function 基安集2() As Boolean
        Dim rs As OdbcDataReader = Nothing
        Dim ret As Boolean = False

        ' Only PKSEQ is used below; the other selected columns are read but not referenced.
        Dim sqlstr As String = "select "
        sqlstr = sqlstr & " tb1.PKSEQ as tb1_PKSEQ"
        sqlstr = sqlstr & ",tb1.年度 as tb1_年度"
        sqlstr = sqlstr & ",tb1.都道府県番号 as tb1_都道府県番号"
        sqlstr = sqlstr & ",tb1.保険者番号 as tb1_保険者番号"
        sqlstr = sqlstr & ",tb1.X10 as tb1_X10"
        sqlstr = sqlstr & " from 基盤安定表計 as tb1"
        ' Matches every row for the current year and prefecture, so duplicates left by other
        ' inserts are reset too.
        sqlstr = sqlstr & "  where tb1.年度 =  " + "'" & gﾈﾝﾄﾞ & "'" + "  and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString

        Try
            rs = db.ExecuteSql2(sqlstr)
            Dim sqlstr2 As String
            If rs.HasRows Then
                Do While rs.Read
                    ' One UPDATE zeroes 49 columns: twelve 件数 columns, six columns each for the
                    ' X04 to X09 groups (36), and X10.
                    sqlstr2 = "UPDATE 基盤安定表計 SET "
                    sqlstr2 = sqlstr2 & " 件数0101 =  0"
                    sqlstr2 = sqlstr2 & ",件数0102 =  0"
                    sqlstr2 = sqlstr2 & ",件数0103 =  0"
                    sqlstr2 = sqlstr2 & ",件数0104 =  0"
                    sqlstr2 = sqlstr2 & ",件数0105 =  0"
                    sqlstr2 = sqlstr2 & ",件数0106 =  0"
                    sqlstr2 = sqlstr2 & ",件数0107 =  0"
                    sqlstr2 = sqlstr2 & ",件数0108 =  0"
                    sqlstr2 = sqlstr2 & ",件数0109 =  0"
                    sqlstr2 = sqlstr2 & ",件数0110 =  0"
                    sqlstr2 = sqlstr2 & ",件数0111 =  0"
                    sqlstr2 = sqlstr2 & ",件数0112 =  0"


                    sqlstr2 = sqlstr2 & ",X0401 =  0"
                    sqlstr2 = sqlstr2 & ",X0402 =  0"
                    sqlstr2 = sqlstr2 & ",X0403 =  0"
                    sqlstr2 = sqlstr2 & ",X0404 =  0"
                    sqlstr2 = sqlstr2 & ",X0405 =  0"
                    sqlstr2 = sqlstr2 & ",X0406 =  0"
                    sqlstr2 = sqlstr2 & ",X0501 =  0"
                    sqlstr2 = sqlstr2 & ",X0502 =  0"
                    sqlstr2 = sqlstr2 & ",X0503 =  0"
                    sqlstr2 = sqlstr2 & ",X0504 =  0"
                    sqlstr2 = sqlstr2 & ",X0505 =  0"
                    sqlstr2 = sqlstr2 & ",X0506 =  0"
                    sqlstr2 = sqlstr2 & ",X0601 =  0"
                    sqlstr2 = sqlstr2 & ",X0602 =  0"
                    sqlstr2 = sqlstr2 & ",X0603 =  0"
                    sqlstr2 = sqlstr2 & ",X0604 =  0"
                    sqlstr2 = sqlstr2 & ",X0605 =  0"
                    sqlstr2 = sqlstr2 & ",X0606 =  0"
                    sqlstr2 = sqlstr2 & ",X0701 =  0"
                    sqlstr2 = sqlstr2 & ",X0702 =  0"
                    sqlstr2 = sqlstr2 & ",X0703 =  0"
                    sqlstr2 = sqlstr2 & ",X0704 =  0"
                    sqlstr2 = sqlstr2 & ",X0705 =  0"
                    sqlstr2 = sqlstr2 & ",X0706 =  0"
                    sqlstr2 = sqlstr2 & ",X0801 =  0"
                    sqlstr2 = sqlstr2 & ",X0802 =  0"
                    sqlstr2 = sqlstr2 & ",X0803 =  0"
                    sqlstr2 = sqlstr2 & ",X0804 =  0"
                    sqlstr2 = sqlstr2 & ",X0805 =  0"
                    sqlstr2 = sqlstr2 & ",X0806 =  0"

                    sqlstr2 = sqlstr2 & ",X0901 =  0"
                    sqlstr2 = sqlstr2 & ",X0902 =  0"
                    sqlstr2 = sqlstr2 & ",X0903 =  0"
                    sqlstr2 = sqlstr2 & ",X0904 =  0"
                    sqlstr2 = sqlstr2 & ",X0905 =  0"
                    sqlstr2 = sqlstr2 & ",X0906 =  0"

                    sqlstr2 = sqlstr2 & ",X10 =  0"

                    ' PKSEQ pins each update to the single row just read.
                    sqlstr2 = sqlstr2 & " where PKSEQ = " & rs.Item("tb1_PKSEQ") & ";"

                    db.ExecuteSql(sqlstr2)
                Loop
            End If
            ' As in 基安集1, True means no statement threw, even when no rows matched.
            ret = True
        Catch ex As Exception
            Throw New Exception("基安集2 " & ex.Message, ex)
        Finally
            If rs IsNot Nothing Then rs.Dispose()
        End Try

        Return ret
    End Function

#End Region


End Class
