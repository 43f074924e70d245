' Loads every row of the 保険者マスタ table into the two-dimensional array 保険者マスタ, using each row's HCD
' value as the array column and fixed first-index slots for the fields. It returns True when
' loading finishes; any failure is rethrown with a message.
Imports CHKIB.COMMON
Imports System.Data.Odbc
Imports CHKIB.ApplicationCommon

Partial Public Class CSVCLASS

    Function 保険者マスタ_READ() As Boolean

        ' ReDim without Preserve discards earlier contents; an HCD above 1000 falls outside the
        ' array and throws.
        ReDim 保険者マスタ(20, 1000)

        Dim sqlstr As String = ""
        Dim OdbcReader As OdbcDataReader = Nothing
        Dim cnt As Integer = 0

        保険者マスタ_READ = True

        Try
            sqlstr = "SELECT * FROM 保険者マスタ"
            OdbcReader = DBC.ExecuteSql2(sqlstr)   'SQL実行

            If OdbcReader.HasRows = True Then
                Do While OdbcReader.Read

                    ' A duplicate HCD overwrites the earlier row; for example, HCD 12 fills column
                    ' 12 and slot 1 gets "012".
                    cnt = OdbcReader("HCD")

                    保険者マスタ(0, cnt) = Decimal.Parse(OdbcReader("TCD").ToString()).ToString("00")
                    保険者マスタ(1, cnt) = Decimal.Parse(OdbcReader("HCD").ToString()).ToString("000")
                    保険者マスタ(2, cnt) = 0
                    保険者マスタ(3, cnt) = 0
                    保険者マスタ(4, cnt) = OdbcReader("DIV")
                    保険者マスタ(5, cnt) = 0
                    保険者マスタ(6, cnt) = OdbcReader("TNM")
                    保険者マスタ(7, cnt) = OdbcReader("HNM")
                    保険者マスタ(8, cnt) = ""
                    保険者マスタ(9, cnt) = ""
                    保険者マスタ(10, cnt) = ""
                    保険者マスタ(11, cnt) = OdbcReader("SEL")
                    保険者マスタ(12, cnt) = 0
                    保険者マスタ(13, cnt) = 0
                    保険者マスタ(14, cnt) = 0

                    ' Slots 15 and 16 are left unset when OLDHCD or NEWHCD is null.
                    If IsDBNull(OdbcReader("OLDHCD")) = False Then 保険者マスタ(15, cnt) = OdbcReader("OLDHCD")
                    If IsDBNull(OdbcReader("NEWHCD")) = False Then 保険者マスタ(16, cnt) = OdbcReader("NEWHCD")

                Loop
            End If

        Catch ex As Exception
            ' The original exception is kept as the inner exception.
            Throw New Exception("保険者マスタ取得エラー " & ex.Message, ex)
        Finally
            ' The reader is disposed even when reading fails.
            If OdbcReader IsNot Nothing Then OdbcReader.Dispose()    'OdbcDataReaderオブジェクト削除
        End Try

    End Function

End Class
