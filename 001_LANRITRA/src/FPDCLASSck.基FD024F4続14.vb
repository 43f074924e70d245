' Exports five record groups to a comma-separated file, each method reading one summary table for
' a single year, prefecture and insurer and appending one line per row to pPATH in code page 932.
' Every method follows the same path: build the filtered query, open the file for appending, read
' rows through DBC.ExecuteSql2, map the insurer number through a 保険者マスタ lookup, pass the line
' through CNM_CUT, write it, then tally the rows. They share the class fields OUTCNT, which each
' call resets and counts, and CHKCNT, which adds up OUTCNT across calls. Because the file is
' opened in append mode, several of these methods can target one path in turn and their lines
' accumulate.
Imports System.Data.Odbc
Imports System.IO
Imports System.Text
Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Writes one line per 様式24HF042N row with key prefix 4F826: the quoted key, then twelve values
    ''' where the fourth, eighth and twelfth come from H112I, H115I and H118I and every other value
    ''' is 0. Returns True when it completes; a failure reaches the caller only as a rethrown
    ''' exception.
    ''' </summary>
    Public Function 基FD024F4続14(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim DR As OdbcDataReader = Nothing
        Dim strSQL As String = ""
        Dim strLine As String = ""
        Dim ErrF As Boolean = False

        '第5特異的疾病治療後（再発予防）の外来実日数
        strSQL = "select "
        strSQL &= " tb1.年度 As tb1_年度"
        strSQL &= ",tb1.都道府県番号 As tb1_都道府県番号"
        strSQL &= ",tb1.保険者番号 As tb1_保険者番号"
        strSQL &= ",tb1.H112I As tb1_H112I"
        strSQL &= ",tb1.H115I As tb1_H115I"
        strSQL &= ",tb1.H118I As tb1_H118I"

        strSQL &= " from 様式24HF042N As tb1 "
        ' The year goes into the SQL as a quoted literal with each single quote doubled, so a year
        ' value such as 2021 becomes where tb1.年度='2021'.
        strSQL &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        ' Val keeps only the leading numeric part, so "13" and "13x" both filter on 13, while an
        ' empty or non-numeric argument filters on 0.
        strSQL &= "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)
        strSQL &= "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)


        strSQL &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD024F4続14 = False

        ' Code page 932 is the Japanese Shift_JIS encoding, so every line, including any kanji or
        ' half-width katakana in a value, is written in that byte form.
        Dim W_ENCODE As Encoding = Encoding.GetEncoding(932)
        ' Opening with append set to True creates the file when it is missing, which is why the
        ' Finally block may find an empty file that this call created.
        Dim writer As StreamWriter = New StreamWriter(pPATH, True, W_ENCODE)
        ' ErrF stays True until the writer has been closed on the normal path, so the Finally
        ' block closes it only when an exception skipped that close.
        ErrF = True
        Try

            ' OUTCNT is a shared field, reset here so the Finally block sees only this call's
            ' count. If the query throws, it stays 0 and an empty file is deleted.
            OUTCNT = 0
            DR = DBC.ExecuteSql2(strSQL)

            ' When the reader has no rows the loop is skipped, nothing is written and OUTCNT stays
            ' 0.
            If DR.HasRows = True Then
                Dim dtWDATE As Date
                Dim strWAREKI As String

                Do Until DR.Read = False

                    ' The year column is converted implicitly to Date; a value that cannot convert
                    ' throws and ends the export through the Catch block. Only its four-digit year
                    ' is used below.
                    dtWDATE = DR("tb1_年度")                            '年度
                    strWAREKI = DR("tb1_年度")                          '年度
                    Dim wken As String = DR("tb1_都道府県番号")          '県

                    'その他
                    Dim ﾎｹﾝｼｬ As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & DR("tb1_保険者番号"))
                    If ﾎｹﾝｼｬ = "0" Then
                        ﾎｹﾝｼｬ = ""
                    End If
                    ' Uses the mapped number when there is one, otherwise the row's own insurer
                    ' number, padded to at least three digits: 12 gives "012", a non-numeric value
                    ' gives "000", and 1234 stays "1234".
                    Dim ﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String = Val(CStr(If(ﾎｹﾝｼｬ <> "", ﾎｹﾝｼｬ, DR("tb1_保険者番号")))).ToString("000")
                    strLine = ""

                    ' The key joins the prefix, the last two digits of the year, a two-digit
                    ' prefecture and the insurer number: year 2021, prefecture 3 and insurer 12
                    ' give "4F826" & "21" & "03" & "012", written as "4F8262103012" inside quotes.
                    strLine &= """4F826" & dtWDATE.ToString("yyyy").Substring(2, 2) & Val(DR("tb1_都道府県番号")).ToString("00") & ﾎｹﾝｼｬﾊﾞﾝｺﾞｳ & """"     '②市町村番号
                    strLine &= "," & 0     '②cd
                    strLine &= "," & 0     '②cd
                    strLine &= "," & 0     '②cd
                    strLine &= "," & DR("tb1_H112I")     '②cd
                    strLine &= "," & 0     '②cd
                    strLine &= "," & 0     '②cd
                    strLine &= "," & 0     '②cd
                    strLine &= "," & DR("tb1_H115I")     '②cd
                    strLine &= "," & 0     '②cd
                    strLine &= "," & 0     '②cd
                    strLine &= "," & 0     '②cd
                    strLine &= "," & DR("tb1_H118I")     '②cd

                    ' Every line passes through CNM_CUT before it is written; strLine itself is
                    ' never written directly.
                    writer.WriteLine(CNM_CUT(strLine))

                    OUTCNT += 1
                Loop

            End If
            ' Closing here flushes the buffered lines to disk, so the length check in Finally sees
            ' the real file size.
            writer.Close()
            ErrF = False

        Catch ex As Exception
            ' Prefixes the message with the method name and keeps the original error as
            ' InnerException; the Finally block still runs before it propagates.
            Throw New Exception("基FD024F4続14 " & ex.Message, ex)

        Finally
            If ErrF Then writer.Close()
            ' Deletes the file at pPATH when this call wrote nothing and the file is empty, so lines
            ' appended earlier by other calls to the same path are kept. After a failure mid-loop
            ' OUTCNT is above 0, so the partial file is kept and counted.
            If OUTCNT = 0 And File.Exists(pPATH) = True AndAlso New FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)
            Else
                ' CHKCNT grows by this call's count whenever the file is kept, including after a
                ' failure part-way through the loop.
                CHKCNT = CHKCNT + OUTCNT
            End If
            ' The reader is released last, after the file decision, and is skipped when the query
            ' itself threw and DR was never set.
            If DR IsNot Nothing Then DR.Dispose()
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Same flow as 基FD024F4続14 but reads 様式24HF043N, uses key prefix 4F827, and places H172I,
    ''' H175I and H178I in the fourth, eighth and twelfth value positions.
    ''' </summary>
    Public Function 基FD024F4続15(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim DR As OdbcDataReader = Nothing
        Dim strSQL As String = ""
        Dim strLine As String = ""
        Dim ErrF As Boolean = False

        '第6特異的疾病治療後（再発予防）の外来実人数
        strSQL = "select "
        strSQL &= " tb1.年度 As tb1_年度"
        strSQL &= ",tb1.都道府県番号 As tb1_都道府県番号"
        strSQL &= ",tb1.保険者番号 As tb1_保険者番号"
        strSQL &= ",tb1.H172I As tb1_H172I"
        strSQL &= ",tb1.H175I As tb1_H175I"
        strSQL &= ",tb1.H178I As tb1_H178I"

        ' This method and 基FD024F4続18 read 様式24HF043N; the other three read 様式24HF042N.
        strSQL &= " from 様式24HF043N As tb1 "
        strSQL &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        strSQL &= "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)
        strSQL &= "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)


        strSQL &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD024F4続15 = False

        Dim W_ENCODE As Encoding = Encoding.GetEncoding(932)
        Dim writer As StreamWriter = New StreamWriter(pPATH, True, W_ENCODE)
        ErrF = True
        Try

            OUTCNT = 0
            DR = DBC.ExecuteSql2(strSQL)

            If DR.HasRows = True Then
                Dim dtWDATE As Date
                Dim strWAREKI As String

                Do Until DR.Read = False

                    dtWDATE = DR("tb1_年度")                            '年度
                    strWAREKI = DR("tb1_年度")                          '年度
                    Dim wken As String = DR("tb1_都道府県番号")          '県

                    'その他
                    Dim ﾎｹﾝｼｬ As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & DR("tb1_保険者番号"))
                    If ﾎｹﾝｼｬ = "0" Then
                        ﾎｹﾝｼｬ = ""
                    End If
                    Dim ﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String = Val(CStr(If(ﾎｹﾝｼｬ <> "", ﾎｹﾝｼｬ, DR("tb1_保険者番号")))).ToString("000")
                    strLine = ""

                    ' Only the prefix 4F827 differs; year, prefecture and insurer parts are built
                    ' exactly as in 基FD024F4続14.
                    strLine &= """4F827" & dtWDATE.ToString("yyyy").Substring(2, 2) & Val(DR("tb1_都道府県番号")).ToString("00") & ﾎｹﾝｼｬﾊﾞﾝｺﾞｳ & """"     '②市町村番号
                    strLine &= "," & 0     '②cd
                    strLine &= "," & 0     '②cd
                    strLine &= "," & 0     '②cd
                    strLine &= "," & DR("tb1_H172I")     '②cd
                    strLine &= "," & 0     '②cd
                    strLine &= "," & 0     '②cd
                    strLine &= "," & 0     '②cd
                    strLine &= "," & DR("tb1_H175I")     '②cd
                    strLine &= "," & 0     '②cd
                    strLine &= "," & 0     '②cd
                    strLine &= "," & 0     '②cd
                    strLine &= "," & DR("tb1_H178I")     '②cd

                    writer.WriteLine(CNM_CUT(strLine))

                    OUTCNT += 1
                Loop

            End If
            writer.Close()
            ErrF = False

        Catch ex As Exception
            Throw New Exception("基FD024F4続15 " & ex.Message, ex)

        Finally
            If ErrF Then writer.Close()
            ' AndAlso binds more loosely than And, so this reads as (OUTCNT = 0 And File.Exists)
            ' AndAlso length = 0, and FileInfo is only read for a file that exists.
            If OUTCNT = 0 And File.Exists(pPATH) = True AndAlso New FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            If DR IsNot Nothing Then DR.Dispose()
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Writes key prefix 4F828 from 様式24HF042N; unlike the other four layouts, every value after a
    ''' leading 0 comes from the table, giving fourteen values per line.
    ''' </summary>
    Public Function 基FD024F4続16(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim DR As OdbcDataReader = Nothing
        Dim strSQL As String = ""
        Dim strLine As String = ""
        Dim ErrF As Boolean = False

        '第7流産及び早産
        strSQL = "select "
        strSQL &= " tb1.年度 As tb1_年度"
        strSQL &= ",tb1.都道府県番号 As tb1_都道府県番号"
        strSQL &= ",tb1.保険者番号 As tb1_保険者番号"
        strSQL &= ",tb1.H131I As tb1_H131I"
        strSQL &= ",tb1.H221I As tb1_H221I"
        strSQL &= ",tb1.H132I As tb1_H132I"
        strSQL &= ",tb1.H133I As tb1_H133I"
        strSQL &= ",tb1.H134I As tb1_H134I"
        strSQL &= ",tb1.H222I As tb1_H222I"
        strSQL &= ",tb1.H135I As tb1_H135I"
        strSQL &= ",tb1.H136I As tb1_H136I"
        strSQL &= ",tb1.H137I As tb1_H137I"
        strSQL &= ",tb1.H223I As tb1_H223I"
        strSQL &= ",tb1.H138I As tb1_H138I"
        strSQL &= ",tb1.H139I As tb1_H139I"
        strSQL &= ",tb1.H140I As tb1_H140I"

        strSQL &= " from 様式24HF042N As tb1 "
        strSQL &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        strSQL &= "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)
        strSQL &= "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)


        strSQL &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD024F4続16 = False

        Dim W_ENCODE As Encoding = Encoding.GetEncoding(932)
        Dim writer As StreamWriter = New StreamWriter(pPATH, True, W_ENCODE)
        ErrF = True
        Try

            OUTCNT = 0
            DR = DBC.ExecuteSql2(strSQL)

            If DR.HasRows = True Then
                Dim dtWDATE As Date
                Dim strWAREKI As String

                Do Until DR.Read = False

                    dtWDATE = DR("tb1_年度")                            '年度
                    strWAREKI = DR("tb1_年度")                          '年度
                    Dim wken As String = DR("tb1_都道府県番号")          '県

                    'その他
                    Dim ﾎｹﾝｼｬ As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & DR("tb1_保険者番号"))
                    If ﾎｹﾝｼｬ = "0" Then
                        ﾎｹﾝｼｬ = ""
                    End If
                    Dim ﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String = Val(CStr(If(ﾎｹﾝｼｬ <> "", ﾎｹﾝｼｬ, DR("tb1_保険者番号")))).ToString("000")
                    strLine = ""

                    strLine &= """4F828" & dtWDATE.ToString("yyyy").Substring(2, 2) & Val(DR("tb1_都道府県番号")).ToString("00") & ﾎｹﾝｼｬﾊﾞﾝｺﾞｳ & """"     '②市町村番号
                    ' The leading 0 is followed by the thirteen selected columns in select order,
                    ' so H221I, H222I and H223I sit right after H131I, H134I and H137I.
                    strLine &= "," & 0     '②cd
                    strLine &= "," & DR("tb1_H131I")     '②cd
                    strLine &= "," & DR("tb1_H221I")     '②cd
                    strLine &= "," & DR("tb1_H132I")     '②cd
                    strLine &= "," & DR("tb1_H133I")     '②cd
                    strLine &= "," & DR("tb1_H134I")     '②cd
                    strLine &= "," & DR("tb1_H222I")     '②cd
                    strLine &= "," & DR("tb1_H135I")     '②cd
                    strLine &= "," & DR("tb1_H136I")     '②cd
                    strLine &= "," & DR("tb1_H137I")     '②cd
                    strLine &= "," & DR("tb1_H223I")     '②cd
                    strLine &= "," & DR("tb1_H138I")     '②cd
                    strLine &= "," & DR("tb1_H139I")     '②cd
                    strLine &= "," & DR("tb1_H140I")     '②cd

                    writer.WriteLine(CNM_CUT(strLine))

                    OUTCNT += 1
                Loop

            End If
            writer.Close()
            ErrF = False

        Catch ex As Exception
            Throw New Exception("基FD024F4続16 " & ex.Message, ex)

        Finally
            If ErrF Then writer.Close()
            If OUTCNT = 0 And File.Exists(pPATH) = True AndAlso New FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            If DR IsNot Nothing Then DR.Dispose()
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Same twelve-value layout as 基FD024F4続14 from 様式24HF042N, with key prefix 4F829 and H152I,
    ''' H155I and H158I in the fourth, eighth and twelfth positions.
    ''' </summary>
    Public Function 基FD024F4続17(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim DR As OdbcDataReader = Nothing
        Dim strSQL As String = ""
        Dim strLine As String = ""
        Dim ErrF As Boolean = False

        '第7流産及び早産の外来実日数
        strSQL = "select "
        strSQL &= " tb1.年度 As tb1_年度"
        strSQL &= ",tb1.都道府県番号 As tb1_都道府県番号"
        strSQL &= ",tb1.保険者番号 As tb1_保険者番号"
        strSQL &= ",tb1.H152I As tb1_H152I"
        strSQL &= ",tb1.H155I As tb1_H155I"
        strSQL &= ",tb1.H158I As tb1_H158I"

        strSQL &= " from 様式24HF042N As tb1 "
        strSQL &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        strSQL &= "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)
        strSQL &= "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)


        strSQL &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD024F4続17 = False

        Dim W_ENCODE As Encoding = Encoding.GetEncoding(932)
        Dim writer As StreamWriter = New StreamWriter(pPATH, True, W_ENCODE)
        ErrF = True
        Try

            OUTCNT = 0
            ' If ExecuteSql2 throws, DR stays Nothing and OUTCNT stays 0, so the Finally block
            ' deletes a still-empty file and skips the Dispose.
            DR = DBC.ExecuteSql2(strSQL)

            If DR.HasRows = True Then
                Dim dtWDATE As Date
                Dim strWAREKI As String

                Do Until DR.Read = False

                    dtWDATE = DR("tb1_年度")                            '年度
                    strWAREKI = DR("tb1_年度")                          '年度
                    Dim wken As String = DR("tb1_都道府県番号")          '県

                    'その他
                    Dim ﾎｹﾝｼｬ As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & DR("tb1_保険者番号"))
                    If ﾎｹﾝｼｬ = "0" Then
                        ﾎｹﾝｼｬ = ""
                    End If
                    Dim ﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String = Val(CStr(If(ﾎｹﾝｼｬ <> "", ﾎｹﾝｼｬ, DR("tb1_保険者番号")))).ToString("000")
                    strLine = ""

                    ' Prefix 4F829; the remaining key parts follow the same year, prefecture and
                    ' insurer rules as the other methods.
                    strLine &= """4F829" & dtWDATE.ToString("yyyy").Substring(2, 2) & Val(DR("tb1_都道府県番号")).ToString("00") & ﾎｹﾝｼｬﾊﾞﾝｺﾞｳ & """"     '②市町村番号
                    strLine &= "," & 0     '②cd
                    strLine &= "," & 0     '②cd
                    strLine &= "," & 0     '②cd
                    strLine &= "," & DR("tb1_H152I")     '②cd
                    strLine &= "," & 0     '②cd
                    strLine &= "," & 0     '②cd
                    strLine &= "," & 0     '②cd
                    strLine &= "," & DR("tb1_H155I")     '②cd
                    strLine &= "," & 0     '②cd
                    strLine &= "," & 0     '②cd
                    strLine &= "," & 0     '②cd
                    strLine &= "," & DR("tb1_H158I")     '②cd

                    writer.WriteLine(CNM_CUT(strLine))

                    OUTCNT += 1
                Loop

            End If
            writer.Close()
            ErrF = False

        Catch ex As Exception
            Throw New Exception("基FD024F4続17 " & ex.Message, ex)

        Finally
            If ErrF Then writer.Close()
            If OUTCNT = 0 And File.Exists(pPATH) = True AndAlso New FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            If DR IsNot Nothing Then DR.Dispose()
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Same twelve-value layout from 様式24HF043N, with key prefix 4F830 and H192I, H195I and H198I
    ''' in the fourth, eighth and twelfth positions.
    ''' </summary>
    Public Function 基FD024F4続18(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim DR As OdbcDataReader = Nothing
        Dim strSQL As String = ""
        Dim strLine As String = ""
        Dim ErrF As Boolean = False

        '第7ネフローゼの外来実人数
        strSQL = "select "
        strSQL &= " tb1.年度 As tb1_年度"
        strSQL &= ",tb1.都道府県番号 As tb1_都道府県番号"
        strSQL &= ",tb1.保険者番号 As tb1_保険者番号"
        strSQL &= ",tb1.H192I As tb1_H192I"
        strSQL &= ",tb1.H195I As tb1_H195I"
        strSQL &= ",tb1.H198I As tb1_H198I"

        strSQL &= " from 様式24HF043N As tb1 "
        strSQL &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        strSQL &= "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)
        strSQL &= "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)


        strSQL &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD024F4続18 = False

        Dim W_ENCODE As Encoding = Encoding.GetEncoding(932)
        ' The writer is created before the Try, so a failure to open pPATH throws without the
        ' method-name prefix and leaves OUTCNT and CHKCNT unchanged.
        Dim writer As StreamWriter = New StreamWriter(pPATH, True, W_ENCODE)
        ErrF = True
        Try

            OUTCNT = 0
            DR = DBC.ExecuteSql2(strSQL)

            If DR.HasRows = True Then
                Dim dtWDATE As Date
                Dim strWAREKI As String

                Do Until DR.Read = False

                    dtWDATE = DR("tb1_年度")                            '年度
                    strWAREKI = DR("tb1_年度")                          '年度
                    Dim wken As String = DR("tb1_都道府県番号")          '県

                    'その他
                    Dim ﾎｹﾝｼｬ As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & DR("tb1_保険者番号"))
                    If ﾎｹﾝｼｬ = "0" Then
                        ﾎｹﾝｼｬ = ""
                    End If
                    Dim ﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String = Val(CStr(If(ﾎｹﾝｼｬ <> "", ﾎｹﾝｼｬ, DR("tb1_保険者番号")))).ToString("000")
                    strLine = ""

                    ' Prefix 4F830 closes the run of codes 4F826 to 4F830 used by these five
                    ' methods, one code per method.
                    strLine &= """4F830" & dtWDATE.ToString("yyyy").Substring(2, 2) & Val(DR("tb1_都道府県番号")).ToString("00") & ﾎｹﾝｼｬﾊﾞﾝｺﾞｳ & """"     '②市町村番号
                    strLine &= "," & 0     '②cd
                    strLine &= "," & 0     '②cd
                    strLine &= "," & 0     '②cd
                    strLine &= "," & DR("tb1_H192I")     '②cd
                    strLine &= "," & 0     '②cd
                    strLine &= "," & 0     '②cd
                    strLine &= "," & 0     '②cd
                    strLine &= "," & DR("tb1_H195I")     '②cd
                    strLine &= "," & 0     '②cd
                    strLine &= "," & 0     '②cd
                    strLine &= "," & 0     '②cd
                    strLine &= "," & DR("tb1_H198I")     '②cd

                    writer.WriteLine(CNM_CUT(strLine))

                    OUTCNT += 1
                Loop

            End If
            writer.Close()
            ErrF = False

        Catch ex As Exception
            Throw New Exception("基FD024F4続18 " & ex.Message, ex)

        Finally
            If ErrF Then writer.Close()
            If OUTCNT = 0 And File.Exists(pPATH) = True AndAlso New FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            If DR IsNot Nothing Then DR.Dispose()
        End Try
        ' A call that finds no rows still returns True; callers can only tell that nothing was
        ' written from OUTCNT or from the file being absent.
        Return True
    End Function
End Class
