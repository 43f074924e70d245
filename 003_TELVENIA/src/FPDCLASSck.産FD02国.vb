' Exports one fiscal year's insurer report rows for one prefecture to a comma-separated text file
' in code page 932 (Japanese Shift-JIS), appending to any existing file. Each method joins its
' form table with 県集計保険者, reads the rows in year, prefecture and insurer order, builds one line
' per row, passes it through CNM_CUT and writes it. Both methods reset the shared OUTCNT counter.
' In Finally, they add it to CHKCNT unless this call wrote no rows and the file is empty, in which
' case the file is deleted. Errors raised inside the Try are rethrown with the method name as a
' prefix.
Imports System.IO

Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Writes one line per 様式2S row selected by year and prefecture to pPATH. It returns True once
    ''' the rows are written and the file is cleaned up; failures surface as exceptions rather than
    ''' as False.
    ''' </summary>
    Public Function 産FD02国(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim DR As System.Data.Odbc.OdbcDataReader = Nothing
        Dim SQL As String = ""
        Dim STR As String = ""
        Dim bWriterOpen As Boolean = False
        Dim WW_年度 As Date
        Dim WW_実施年度 As String
        Dim WW_保険者番号 As String
        Dim WW_都道府県番号 As String

        SQL = "SELECT "
        SQL = SQL & " tb1.年度 As tb1_年度"
        SQL = SQL & ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL = SQL & ",tb1.保険者番号 As tb1_保険者番号"
        SQL = SQL & ",tb1.S011 As tb1_S011"
        SQL = SQL & ",tb1.S012 As tb1_S012"
        SQL = SQL & ",tb1.S013 As tb1_S013"
        SQL = SQL & ",tb1.S017 As tb1_S017"
        SQL = SQL & ",tb1.S018 As tb1_S018"
        SQL = SQL & ",tb1.S019 As tb1_S019"
        SQL = SQL & ",tb1.S020 As tb1_S020"
        SQL = SQL & ",tb1.S021 As tb1_S021"
        SQL = SQL & ",tb1.S031 As tb1_S031"
        SQL = SQL & ",tb1.S032 As tb1_S032"

        SQL = SQL & " FROM 様式2S       As tb1 "
        SQL = SQL & "     ,県集計保険者 As tb2 "
        ' Keeps only insurers whose 県集計保険者 entry has DIV 'S' and 集計SEL01 = 1, and excludes insurer
        ' number 0. Single quotes in the year are doubled so the value stays inside its string
        ' literal. The prefecture goes through Val, so "13" becomes 13 and a non-numeric value
        ' becomes 0.
        SQL = SQL & "  WHERE tb1.年度=tb2.NENDO AND tb1.保険者番号=tb2.HCD AND tb2.DIV='S' AND tb2.集計SEL01=1 AND tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' AND tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & " AND tb1.保険者番号<>0"
        ' The column names are unqualified, and this ordering fixes the line order in the output
        ' file.
        SQL = SQL & " ORDER BY 年度 ASC, 都道府県番号 ASC, 保険者番号 ASC "

        産FD02国 = False
        ' Opened before the Try, so a failure to open the file is not wrapped with the method
        ' name. Append mode lets repeated calls add to the same file, and the file is created if
        ' it does not exist.
        Dim Encoder As System.Text.Encoding = _
                         System.Text.Encoding.GetEncoding(932)
        'ファイルに書く
        Dim writer As New StreamWriter( _
            pPATH, _
            True, Encoder)
        ' Tells Finally whether the writer still needs closing.
        bWriterOpen = True

        Try

            ' OUTCNT is shared state and not a local, and Finally reads it to decide between
            ' deleting the file and adding to CHKCNT.
            OUTCNT = 0

            DR = DBC.ExecuteSql2(SQL)

            If DR.HasRows Then
                While DR.Read

                    ' Held as a Date so the two-digit year can be taken with "yy"; for example, a
                    ' year of 2009-04-01 gives "09".
                    WW_年度 = DR("tb1_年度")
                    WW_実施年度 = DR("tb1_年度")

                    '2009/11/09
                    WW_都道府県番号 = DR("tb1_都道府県番号")

                    'ファイル出力は旧保険者番号で
                    WW_保険者番号 = Refer("保険者マスタ", "OLDHCD", "HCD=" & DR("tb1_保険者番号"))
                    ' Refer looks up OLDHCD in 保険者マスタ for the current insurer number.
                    If WW_保険者番号 = "0" Then
                        '旧保険者マスタにない場合は、旧保険者は0ではなく、ブランクセットする（0は対象者ゼロを意味する）
                        WW_保険者番号 = ""
                    End If
                    ' Falls back to the current insurer number when no old one was found. For
                    ' example, OLDHCD "0" becomes blank, so insurer 45 is used and later written
                    ' as "045".
                    Dim WW_保険者番号セット As String = If(WW_保険者番号 <> "", WW_保険者番号, DR("tb1_保険者番号"))

                    STR = ""

                    '年度
                    STR = STR & Val(WW_年度.ToString("yy")).ToString("00")
                    '都道府県番号
                    STR = STR & "," & Val(DR("tb1_都道府県番号")).ToString("00")
                    '保険者番号
                    STR = STR & "," & Val(WW_保険者番号セット).ToString("000")
                    'S011
                    STR = STR & "," & (If(DR("tb1_S011") <> "", """" & DR("tb1_S011") & """", ""))
                    'S012 様式２（その２）作成年月日
                    STR = STR & "," & (If(DR("tb1_S012") <> "", """" & DR("tb1_S012") & """", ""))
                    'S013 様式２（その３）作成年月日から年月日の項目に変換
                    STR = STR & "," & Val(If(IsDBNull(DR("tb1_S013")) = False, GetWareki2(DR("tb1_S013"), "JJ"), 0)).ToString("00")
                    ' Together with the era-year field before it, splits S013 into era year, month
                    ' and day, each padded to two digits. A date in April on the 1st gives "04"
                    ' and "01"; a NULL gives "00" for all three.
                    STR = STR & "," & Val(If(IsDBNull(DR("tb1_S013")) = False, DateTime.Parse(DR("tb1_S013")).ToString("MM"), 0)).ToString("00")
                    STR = STR & "," & Val(If(IsDBNull(DR("tb1_S013")) = False, DateTime.Parse(DR("tb1_S013")).ToString("dd"), 0)).ToString("00")
                    'S017 様式２（その２）作成者(姓)
                    STR = STR & "," & (If(DR("tb1_S017") <> "", """" & DR("tb1_S017") & """", ""))
                    'S018 様式２（その２）作成者(名)
                    STR = STR & "," & (If(DR("tb1_S018") <> "", """" & DR("tb1_S018") & """", ""))
                    'S019 様式２（その３）作成者(姓)
                    STR = STR & "," & (If(DR("tb1_S019") <> "", """" & DR("tb1_S019") & """", ""))
                    'S020 様式２（その３）作成者(名)
                    STR = STR & "," & (If(DR("tb1_S020") <> "", """" & DR("tb1_S020") & """", ""))
                    'S021 様式２（その１）作成者所属名称
                    STR = STR & "," & (If(DR("tb1_S021") <> "", """" & DR("tb1_S021") & """", ""))
                    'S031
                    STR = STR & "," & DR("tb1_S031")
                    'S032
                    STR = STR & "," & DR("tb1_S032")

                    ' CNM_CUT is applied to the whole assembled line just before it is written.
                    writer.WriteLine(CNM_CUT(STR))

                    ' Counts only lines actually written.
                    OUTCNT = OUTCNT + 1
                End While
            End If
            ' Closing here flushes the file on success. Clearing the flag stops Finally from
            ' closing it a second time.
            writer.Close()
            bWriterOpen = False

        Catch ex As Exception
            ' The original exception is kept as the inner exception.
            Throw New Exception("産FD02国 " & ex.Message, ex)

        Finally

            ' On the error path, this releases the file before its size is checked.
            If bWriterOpen Then
                writer.Close()
            End If

            '-0件の場合はファイルを削除する
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) = True AndAlso New FileInfo(pPATH).Length = 0 Then
                ' Deletes only a file that is still empty. If earlier calls appended lines to
                ' pPATH, the file is kept even when this call wrote nothing.
                System.IO.File.Delete(pPATH)
            Else
                ' Adds this call's line count to the running total, which may add zero.
                CHKCNT += OUTCNT
            End If
            If DR IsNot Nothing Then
                ' The reader is disposed last, after the file handling.
                DR.Dispose()
            End If
        End Try

        産FD02国 = True

    End Function

    ''' <summary>
    ''' Follows the same flow as 産FD02国 but reads 様式7S. It splits S031 into era year, month and day
    ''' like S013, and adds the S034–S037 columns.
    ''' </summary>
    Public Function 産FD07国(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim DR As System.Data.Odbc.OdbcDataReader = Nothing
        Dim SQL As String = ""
        Dim STR As String = ""
        Dim bWriterOpen As Boolean = False
        Dim WW_年度 As Date
        Dim WW_実施年度 As String
        Dim WW_保険者番号 As String
        Dim WW_都道府県番号 As String

        SQL = "SELECT "
        SQL = SQL & " tb1.年度 As tb1_年度"
        SQL = SQL & ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL = SQL & ",tb1.保険者番号 As tb1_保険者番号"
        SQL = SQL & ",tb1.S011 As tb1_S011"
        SQL = SQL & ",tb1.S012 As tb1_S012"
        SQL = SQL & ",tb1.S013 As tb1_S013"
        SQL = SQL & ",tb1.S017 As tb1_S017"
        SQL = SQL & ",tb1.S018 As tb1_S018"
        SQL = SQL & ",tb1.S019 As tb1_S019"
        SQL = SQL & ",tb1.S020 As tb1_S020"
        SQL = SQL & ",tb1.S021 As tb1_S021"
        SQL = SQL & ",tb1.S031 As tb1_S031"
        ' S034–S037 take the place of S032 from 産FD02国.
        SQL = SQL & ",tb1.S034 As tb1_S034"
        SQL = SQL & ",tb1.S035 As tb1_S035"
        SQL = SQL & ",tb1.S036 As tb1_S036"
        SQL = SQL & ",tb1.S037 As tb1_S037"

        SQL = SQL & " FROM 様式7S       As tb1 "
        SQL = SQL & "     ,県集計保険者 As tb2 "
        SQL = SQL & "  WHERE tb1.年度=tb2.NENDO AND tb1.保険者番号=tb2.HCD AND tb2.DIV='S' AND tb2.集計SEL01=1 AND tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' AND tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & " AND tb1.保険者番号<>0"
        SQL = SQL & " ORDER BY 年度 ASC, 都道府県番号 ASC, 保険者番号 ASC "

        産FD07国 = False
        Dim Encoder As System.Text.Encoding = _
                         System.Text.Encoding.GetEncoding(932)
        'ファイルに書く
        Dim writer As New StreamWriter( _
            pPATH, _
            True, Encoder)
        bWriterOpen = True

        Try

            OUTCNT = 0

            DR = DBC.ExecuteSql2(SQL)

            If DR.HasRows Then
                While DR.Read

                    WW_年度 = DR("tb1_年度")
                    WW_実施年度 = DR("tb1_年度")

                    '2009/11/09
                    WW_都道府県番号 = DR("tb1_都道府県番号")

                    'ファイル出力は旧保険者番号で
                    WW_保険者番号 = Refer("保険者マスタ", "OLDHCD", "HCD=" & DR("tb1_保険者番号"))
                    If WW_保険者番号 = "0" Then
                        '旧保険者マスタにない場合は、旧保険者は0ではなく、ブランクセットする（0は対象者ゼロを意味する）
                        WW_保険者番号 = ""
                    End If
                    Dim WW_保険者番号セット As String = If(WW_保険者番号 <> "", WW_保険者番号, DR("tb1_保険者番号"))

                    STR = ""

                    '年度
                    STR = STR & Val(WW_年度.ToString("yy")).ToString("00")
                    '都道府県番号
                    STR = STR & "," & Val(DR("tb1_都道府県番号")).ToString("00")
                    '保険者番号
                    STR = STR & "," & Val(WW_保険者番号セット).ToString("000")
                    'S011
                    STR = STR & "," & (If(DR("tb1_S011") <> "", """" & DR("tb1_S011") & """", ""))
                    'S012 様式２（その２）作成年月日
                    STR = STR & "," & (If(DR("tb1_S012") <> "", """" & DR("tb1_S012") & """", ""))
                    'S013 様式２（その３）作成年月日から年月日の項目に変換
                    STR = STR & "," & Val(If(IsDBNull(DR("tb1_S013")) = False, GetWareki2(DR("tb1_S013"), "JJ"), 0)).ToString("00")
                    STR = STR & "," & Val(If(IsDBNull(DR("tb1_S013")) = False, DateTime.Parse(DR("tb1_S013")).ToString("MM"), 0)).ToString("00")
                    STR = STR & "," & Val(If(IsDBNull(DR("tb1_S013")) = False, DateTime.Parse(DR("tb1_S013")).ToString("dd"), 0)).ToString("00")
                    'S017 様式２（その２）作成者(姓)
                    STR = STR & "," & (If(DR("tb1_S017") <> "", """" & DR("tb1_S017") & """", ""))
                    'S018 様式２（その２）作成者(名)
                    STR = STR & "," & (If(DR("tb1_S018") <> "", """" & DR("tb1_S018") & """", ""))
                    'S019 様式２（その３）作成者(姓)
                    STR = STR & "," & (If(DR("tb1_S019") <> "", """" & DR("tb1_S019") & """", ""))
                    'S020 様式２（その３）作成者(名)
                    STR = STR & "," & (If(DR("tb1_S020") <> "", """" & DR("tb1_S020") & """", ""))
                    'S021 様式２（その１）作成者所属名称
                    STR = STR & "," & (If(DR("tb1_S021") <> "", """" & DR("tb1_S021") & """", ""))
                    'S031 年月日の項目に変換
                    STR = STR & "," & Val(If(IsDBNull(DR("tb1_S031")) = False, GetWareki2(DR("tb1_S031"), "JJ"), 0)).ToString("00")
                    ' S031 uses the same date split as S013, so a NULL gives three "00" fields.
                    STR = STR & "," & Val(If(IsDBNull(DR("tb1_S031")) = False, DateTime.Parse(DR("tb1_S031")).ToString("MM"), 0)).ToString("00")
                    STR = STR & "," & Val(If(IsDBNull(DR("tb1_S031")) = False, DateTime.Parse(DR("tb1_S031")).ToString("dd"), 0)).ToString("00")

                    'S034 報告委託機関名称(フリガナ)
                    STR = STR & "," & DR("tb1_S034")
                    'S035 報告委託機関名称(漢字)
                    STR = STR & "," & DR("tb1_S035")
                    'S036 委託内容(フリガナ)
                    STR = STR & "," & DR("tb1_S036")
                    'S037 委託内容(漢字)
                    STR = STR & "," & DR("tb1_S037")

                    ' S034–S037 were appended as-is without quotes, unlike the quoted S011–S021
                    ' text fields.
                    writer.WriteLine(CNM_CUT(STR))

                    ' Read in Finally to choose between deleting the file and adding to CHKCNT.
                    OUTCNT = OUTCNT + 1
                End While
            End If
            writer.Close()
            bWriterOpen = False

        Catch ex As Exception
            ' The method name prefix identifies which export failed.
            Throw New Exception("産FD07国 " & ex.Message, ex)

        Finally

            If bWriterOpen Then
                ' Covers the case where an exception skipped the close inside the Try.
                writer.Close()
            End If

            '-0件の場合はファイルを削除する
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) = True AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                ' Requires both zero rows from this call and an empty file before deleting.
                System.IO.File.Delete(pPATH)
            Else
                ' Accumulates into the shared total that is kept across export calls.
                CHKCNT += OUTCNT
            End If
            If DR IsNot Nothing Then
                ' DR is Nothing if ExecuteSql2 failed, so the check prevents a second error in
                ' Finally.
                DR.Dispose()
            End If
        End Try

        産FD07国 = True

    End Function

End Class
