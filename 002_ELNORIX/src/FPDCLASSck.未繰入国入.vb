Imports System.Web.UI
Imports System.Data.Odbc

Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Copies the selected insurers' amounts from the work array 繰入金額表WK into 繰入金額表 for year NENDO,
    ''' updating each row and inserting it when the update matched nothing. Returns False when the
    ''' array is Nothing and True after the loop, and any failure is rethrown with the method name
    ''' in front of the message.
    ''' </summary>
    Public Function 未繰入国入(NENDO As String) As Boolean
        未繰入国入 = False
        Try
            If 繰入金額表WK Is Nothing Then
                未繰入国入 = False
                Exit Function
            End If
            ' The array is indexed (column, record): column 0 marks a used record, column 1 holds
            ' the prefecture and column 2 the insurer number.
            For ix As Integer = 0 To 繰入金額表WK.GetLength(1) - 1
                ' The first record with an empty column 0 ends the data, so no record after it is
                ' read.
                If 繰入金額表WK(0, ix) Is Nothing OrElse 繰入金額表WK(0, ix) = "" Then Exit For
                ' The CONTL lookup keys the year as yyyyMMdd, so "2024/04/01" gives "20240401",
                ' while the table keeps NENDO as given. A NENDO that DateTime.Parse rejects throws
                ' here and is rethrown below.
                Dim y As String = DateTime.Parse(NENDO).ToString("yyyyMMdd")
                Dim k As String = NENDO
                Dim b(1) As String
                b(0) = 繰入金額表WK(1, ix)
                b(1) = 繰入金額表WK(2, ix)

                '現在居住地特例コントロールマスタ（保険者マスタ）未登録
                Dim s As String = ""
                ' Records with insurer number 0 are skipped. A record is written only when ワーク参照2
                ' returns 1 for CONTL SEL with this year, prefecture and insurer.
                If b(1) <> 0 AndAlso ワーク参照2("CONTL", "SEL", "NENDO = " & y & " AND TCD = " & b(0) & " AND HCD = " & b(1), 0) = 1 Then
                    s = ""
                    s = s & "UPDATE 繰入金額表"
                    s = s & "   SET "
                    ' Array columns 3 to 16 map in order to M023 to M036, so column 3 goes to M023
                    ' and column 16 to M036. The INSERT below uses the same order.
                    s = s & " M023 = " & 繰入金額表WK(3, ix)
                    s = s & ",M024 = " & 繰入金額表WK(4, ix)
                    s = s & ",M025 = " & 繰入金額表WK(5, ix)
                    s = s & ",M026 = " & 繰入金額表WK(6, ix)
                    s = s & ",M027 = " & 繰入金額表WK(7, ix)
                    s = s & ",M028 = " & 繰入金額表WK(8, ix)
                    s = s & ",M029 = " & 繰入金額表WK(9, ix)
                    s = s & ",M030 = " & 繰入金額表WK(10, ix)
                    s = s & ",M031 = " & 繰入金額表WK(11, ix)
                    s = s & ",M032 = " & 繰入金額表WK(12, ix)
                    s = s & ",M033 = " & 繰入金額表WK(13, ix)
                    s = s & ",M034 = " & 繰入金額表WK(14, ix)
                    s = s & ",M035 = " & 繰入金額表WK(15, ix)
                    s = s & ",M036 = " & 繰入金額表WK(16, ix)

                    s = s & " WHERE "
                    s = s & "年度 = '" & k & "'"
                    s = s & " AND 都道府県番号 = " & b(0)
                    s = s & " AND 保険者番号 = " & b(1)
                    ' When ExecuteSql5 gives less than 1 for the UPDATE, it is taken as no row
                    ' matched, and the INSERT creates the row with the same values.
                    If CInt(DBC.ExecuteSql5(s)) < 1 Then

                        s = ""
                        s = s & "INSERT INTO 繰入金額表"
                        s = s & "   ("
                        s = s & " 年度"
                        s = s & ",都道府県番号"
                        s = s & ",保険者番号"
                        s = s & ",M023"
                        s = s & ",M024"
                        s = s & ",M025"
                        s = s & ",M026"
                        s = s & ",M027"
                        s = s & ",M028"
                        s = s & ",M029"
                        s = s & ",M030"
                        s = s & ",M031"
                        s = s & ",M032"
                        s = s & ",M033"
                        s = s & ",M034"
                        s = s & ",M035"
                        s = s & ",M036"

                        s = s & ") VALUES ("
                        s = s & " '" & k & "'"
                        s = s & "," & b(0)
                        s = s & "," & b(1)
                        s = s & "," & 繰入金額表WK(3, ix)
                        s = s & "," & 繰入金額表WK(4, ix)
                        s = s & "," & 繰入金額表WK(5, ix)
                        s = s & "," & 繰入金額表WK(6, ix)
                        s = s & "," & 繰入金額表WK(7, ix)
                        s = s & "," & 繰入金額表WK(8, ix)
                        s = s & "," & 繰入金額表WK(9, ix)
                        s = s & "," & 繰入金額表WK(10, ix)
                        s = s & "," & 繰入金額表WK(11, ix)
                        s = s & "," & 繰入金額表WK(12, ix)
                        s = s & "," & 繰入金額表WK(13, ix)
                        s = s & "," & 繰入金額表WK(14, ix)
                        s = s & "," & 繰入金額表WK(15, ix)
                        s = s & "," & 繰入金額表WK(16, ix)

                        s = s & " )"
                        DBC.ExecuteSql5(s)
                    End If
                End If


            Next
        Catch ex As Exception
            ' The original exception is kept as the inner exception, and the method name goes in
            ' front of its message.
            Throw New Exception("未繰入国入 " & ex.Message, ex)
        End Try

        未繰入国入 = True
    End Function


    ''' <summary>
    ''' Prepares, for the year, the prefecture row with insurer number 0 in 繰入金額計, with M123 to M136
    ''' all zero, ready for F未繰入計2 to fill. Returns False when 繰入金額WK is Nothing.
    ''' </summary>
    Public Function F未繰入計1(NENDO As String) As Boolean
        '繰入金額、繰入金額表WKより 計レコードに生成
        F未繰入計1 = False
        Try
            If 繰入金額WK Is Nothing Then
                F未繰入計1 = False
                Exit Function
            End If

            Dim ERRMSG As String
            ERRMSG = ""

            ' The layout matches the one in 未繰入国入: (column, record), with column 1 the prefecture
            ' and column 2 the insurer, and the first empty column 0 ends the scan.
            For ix As Integer = 0 To 繰入金額WK.GetLength(1) - 1
                If 繰入金額WK(0, ix) Is Nothing OrElse 繰入金額WK(0, ix) = "" Then Exit For
                Dim y As String = DateTime.Parse(NENDO).ToString("yyyyMMdd")
                Dim k As String = NENDO
                Dim b(1) As String
                b(0) = 繰入金額WK(1, ix)
                b(1) = 繰入金額WK(2, ix)

                '現在居住地特例コントロールマスタ（保険者マスタ）未登録
                Dim s As String = ""
                ' Unlike in 未繰入国入, the CONTL condition has no insurer, so any selected insurer in
                ' the prefecture qualifies the record.
                If ワーク参照2("CONTL", "SEL", "NENDO = " & y & " AND TCD = " & b(0), 0) = 1 Then

                    s = ""
                    s = s & "UPDATE 繰入金額計"
                    s = s & "   SET "
                    s = s & " M123=0"
                    s = s & ",M124=0"
                    s = s & ",M125=0"
                    s = s & ",M126=0"
                    s = s & ",M127=0"
                    s = s & ",M128=0"
                    s = s & ",M129=0"
                    s = s & ",M130=0"
                    s = s & ",M131=0"
                    s = s & ",M132=0"
                    s = s & ",M133=0"
                    s = s & ",M134=0"
                    s = s & ",M135=0"
                    s = s & ",M136=0"

                    s = s & " WHERE "
                    s = s & "年度 = '" & k & "'"
                    s = s & " AND 都道府県番号 = " & b(0)
                    ' Insurer number 0 picks the prefecture row rather than an insurer's row.
                    s = s & " AND 保険者番号 = 0"
                    ' An existing row is reset to zero. A zeroed row is inserted only when the
                    ' UPDATE gives less than 1.
                    If CInt(DBC.ExecuteSql5(s)) < 1 Then

                        s = ""
                        s = s & "INSERT INTO 繰入金額計"
                        s = s & "   ("
                        s = s & " 年度"
                        s = s & ",都道府県番号"
                        s = s & ",保険者番号"
                        s = s & ",M123"
                        s = s & ",M124"
                        s = s & ",M125"
                        s = s & ",M126"
                        s = s & ",M127"
                        s = s & ",M128"
                        s = s & ",M129"
                        s = s & ",M130"
                        s = s & ",M131"
                        s = s & ",M132"
                        s = s & ",M133"
                        s = s & ",M134"
                        s = s & ",M135"
                        s = s & ",M136"

                        s = s & ") VALUES ("
                        s = s & " '" & k & "'"
                        s = s & "," & b(0)
                        ' Fifteen zeros follow the prefecture: one for 保険者番号 and one each for M123
                        ' to M136.
                        s = s & ",0"
                        s = s & ",0"
                        s = s & ",0"
                        s = s & ",0"
                        s = s & ",0"
                        s = s & ",0"
                        s = s & ",0"
                        s = s & ",0"
                        s = s & ",0"
                        s = s & ",0"
                        s = s & ",0"
                        s = s & ",0"
                        s = s & ",0"
                        s = s & ",0"
                        s = s & ",0"
                        s = s & " )"
                        DBC.ExecuteSql5(s)
                    End If
                    ' Exit For stops after the first qualifying record, so each call prepares one
                    ' row, for that record's prefecture.
                    Exit For
                End If

            Next
        Catch ex As Exception
            Throw New Exception("F未繰入計1 " & ex.Message, ex)
        End Try

        F未繰入計1 = True
    End Function
    '******************************************************************************************
    '処理      ：繰入時対象となる計レコードの作成
    '入力      ：年度,市町村コード
    '出力      ：実行結果(True:正常終了、False：エラー)
    '******************************************************************************************
    Public Function F未繰入計2(NENDO As String, TCD As String) As Boolean
        '繰入金額表より 計レコードに生成
        F未繰入計2 = False
        ' Fills the insurer 0 row of prefecture TCD with sums from 繰入金額表. The reader is declared
        ' outside the Try so that Finally can dispose it on every path.
        Dim DR As Odbc.OdbcDataReader = Nothing

        Try
            Dim w_strsql As String

            '都道府県の計
            w_strsql = ""
            w_strsql = ""
            w_strsql = w_strsql & "SELECT "
            w_strsql = w_strsql & "    SUM(M023) AS M023"
            w_strsql = w_strsql & "   ,SUM(M024) AS M024"
            w_strsql = w_strsql & "   ,SUM(M025) AS M025"
            w_strsql = w_strsql & "   ,SUM(M026) AS M026"
            w_strsql = w_strsql & "   ,SUM(M027) AS M027"
            w_strsql = w_strsql & "   ,SUM(M028) AS M028"
            w_strsql = w_strsql & "   ,SUM(M029) AS M029"
            w_strsql = w_strsql & "   ,SUM(M030) AS M030"
            w_strsql = w_strsql & "   ,SUM(M031) AS M031"
            w_strsql = w_strsql & "   ,SUM(M032) AS M032"
            w_strsql = w_strsql & "   ,SUM(M033) AS M033"
            w_strsql = w_strsql & "   ,SUM(M034) AS M034"
            w_strsql = w_strsql & "   ,SUM(M035) AS M035"
            w_strsql = w_strsql & "   ,SUM(M036) AS M036"
            w_strsql = w_strsql & " FROM 繰入金額表"
            w_strsql = w_strsql & " WHERE 年度='" & NENDO & "'"
            w_strsql = w_strsql & "   AND 都道府県番号=" & TCD
            ' With year and prefecture fixed in the WHERE clause, the grouping gives at most one
            ' row. When no records match, there is no row and nothing is updated.
            w_strsql = w_strsql & " GROUP BY 年度 , 都道府県番号"
            w_strsql = w_strsql & ";"

            DR = DBC.ExecuteSql2(w_strsql)
            ' Only the first row is read, and it is the single group.
            If DR.HasRows = True Then
                DR.Read()

                w_strsql = ""
                w_strsql = w_strsql & "UPDATE 繰入金額計"
                w_strsql = w_strsql & "   SET "
                ' Each sum of M0nn goes to M1nn, so SUM(M023) goes into M123 and SUM(M036) into
                ' M136.
                w_strsql = w_strsql & " M123=" & DR("M023")
                w_strsql = w_strsql & ",M124=" & DR("M024")
                w_strsql = w_strsql & ",M125=" & DR("M025")
                w_strsql = w_strsql & ",M126=" & DR("M026")
                w_strsql = w_strsql & ",M127=" & DR("M027")
                w_strsql = w_strsql & ",M128=" & DR("M028")
                w_strsql = w_strsql & ",M129=" & DR("M029")
                w_strsql = w_strsql & ",M130=" & DR("M030")
                w_strsql = w_strsql & ",M131=" & DR("M031")
                w_strsql = w_strsql & ",M132=" & DR("M032")
                w_strsql = w_strsql & ",M133=" & DR("M033")
                w_strsql = w_strsql & ",M134=" & DR("M034")
                w_strsql = w_strsql & ",M135=" & DR("M035")
                w_strsql = w_strsql & ",M136=" & DR("M036")

                w_strsql = w_strsql & " WHERE "
                w_strsql = w_strsql & "年度 = '" & NENDO & "'"
                w_strsql = w_strsql & " AND 都道府県番号 = " & TCD
                ' This is only an UPDATE, so the insurer 0 row must already exist, as F未繰入計1
                ' creates it. Without that row, the sums are not stored.
                w_strsql = w_strsql & " AND 保険者番号 = 0"
                DBC.ExecuteSql5(w_strsql)
            End If
        Catch ex As Exception
            Throw New Exception("F未繰入計2 " & ex.Message, ex)
        Finally
            ' Disposing here also runs when the query or the update throws.
            If DR IsNot Nothing Then DR.Dispose()
        End Try

        ' This is reached only when nothing was thrown, and an empty query result also ends here
        ' with True.
        F未繰入計2 = True
    End Function


End Class
