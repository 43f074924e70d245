Imports CHKIB.COMMON
Imports CHKIB.ComFunc
Imports CHKIB.ExClass
Imports System.Data.SqlClient
Imports System.Text

Partial Public Class FPDCLASSck

    ''' <summary>
    '''  帳票FD025Fck 
    ''' </summary>
    Public Function 基FD025F1続01(ByVal pPATH As String, p行 As Integer, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        ' Appends to pPATH one Shift-JIS line for each 様式24HF1N row of one year, prefecture and
        ' insurer, reading the twelve columns whose names end in p行 as two digits. The result is
        ' True or an exception: the Catch always rethrows, so the False set below is never
        ' returned.
        Dim SQLSTR As String = ""
        Dim OneLindedata As String = ""
        Dim OutFile As Boolean = False

        Dim wHCD As String

        Dim OldHCD As String

        Dim wｗDR As System.Data.Odbc.OdbcDataReader = Nothing

        SQLSTR = "select "
        SQLSTR += " tb1.年度 As tb1_年度"
        SQLSTR += ",tb1.都道府県番号 As tb1_都道府県番号"
        SQLSTR += ",tb1.保険者番号 As tb1_保険者番号"
        ' p行 picks the column suffix, e.g. p行 = 2 selects A01002, A03102 and so on. Each alias
        ' drops the suffix, so the reader below uses the same names for every p行.
        SQLSTR += ",tb1.A010" & p行.ToString("00") & " As tb1_A010"
        SQLSTR += ",tb1.A031" & p行.ToString("00") & " As tb1_A031"
        SQLSTR += ",tb1.A032" & p行.ToString("00") & " As tb1_A032"
        SQLSTR += ",tb1.A016" & p行.ToString("00") & " As tb1_A016"
        SQLSTR += ",tb1.A037" & p行.ToString("00") & " As tb1_A037"
        SQLSTR += ",tb1.A038" & p行.ToString("00") & " As tb1_A038"
        SQLSTR += ",tb1.A013" & p行.ToString("00") & " As tb1_A013"
        SQLSTR += ",tb1.A034" & p行.ToString("00") & " As tb1_A034"
        SQLSTR += ",tb1.A035" & p行.ToString("00") & " As tb1_A035"
        SQLSTR += ",tb1.A019" & p行.ToString("00") & " As tb1_A019"
        SQLSTR += ",tb1.A039" & p行.ToString("00") & " As tb1_A039"
        SQLSTR += ",tb1.A040" & p行.ToString("00") & " As tb1_A040"
        SQLSTR += " from 様式24HF1N As tb1 "

        ' The year goes between quotes as given, while the prefecture and insurer numbers are
        ' inserted as raw text, so callers must pass values the SQL can read.
        SQLSTR += "  where tb1.年度='" & pﾈﾝﾄﾞ & "'   and   tb1.都道府県番号=" & pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & "   and   tb1.保険者番号=" & pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        SQLSTR += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD025F1続01 = False

        'SJISで書き込む
        Dim enc As Encoding = Encoding.GetEncoding(932)
        ' The second argument True opens pPATH for appending, so successive calls add lines to the
        ' same file. It runs before the Try, so a failure here never reaches the Finally block.
        Dim sw As New System.IO.StreamWriter(pPATH, True, enc)

        ' Set once the writer exists, so the Finally block knows the writer may still need
        ' closing.
        OutFile = True
        Try
            ' OUTCNT is a shared field. Resetting it inside the Try means a failed query also
            ' leaves it at 0, and the file is then deleted below.
            OUTCNT = 0

            'DATA読込み
            wｗDR = DBC.ExecuteSql2(SQLSTR)

            If wｗDR.HasRows Then
                Do While wｗDR.Read()


                    ' The year column must convert to a Date, or the row throws.
                    Dim YYYY As Date = wｗDR("tb1_年度")

                    Dim tb1_年度 As String = wｗDR("tb1_年度")
                    Dim tb1_都道府県番号 As String = wｗDR("tb1_都道府県番号")


                    ' The insurer master lookup gives the former insurer code. A result of "0"
                    ' means there is none.
                    wHCD = "HCD=" & wｗDR("tb1_保険者番号")
                    OldHCD = Refer("保険者マスタ", "OLDHCD", wHCD)
                    If OldHCD = "0" Then OldHCD = ""

                    ' A former code, when found, replaces the current insurer number. Either is
                    ' padded to at least three digits, e.g. 7 gives "007".
                    Dim tb1_保険者番号 As String = ""
                    '2016/07/07 保険者統合対応
                    tb1_保険者番号 = Val(If(OldHCD <> "", OldHCD, wｗDR("tb1_保険者番号"))).ToString("000")


                    Dim pG行 As String = p行.ToString("00")


                    'データ出力
                    OneLindedata = ""
                    ' The first field is a quoted key made of "5F3", the two-digit row, the last
                    ' two digits of the year, the two-digit prefecture and the insurer code. For
                    ' example, p行 2, year 2023, prefecture 13 and insurer 7 give "5F3022313007".
                    OneLindedata = OneLindedata & """" & "5F3" & pG行 & YYYY.ToString("yyyy").Substring(2, 2) & Val(wｗDR("tb1_都道府県番号")).ToString("00") & tb1_保険者番号 & """"

                    ' Text fields are always wrapped in quotes, so an empty value is written as ""
                    ' rather than left blank. Numeric fields are written as read, without Val.
                    OneLindedata = OneLindedata & ",""" & wｗDR("tb1_A010") & """" '単位区分
                    OneLindedata = OneLindedata & "," & wｗDR("tb1_A031") '金額
                    OneLindedata = OneLindedata & "," & wｗDR("tb1_A032") '摘要
                    OneLindedata = OneLindedata & ",""" & wｗDR("tb1_A016") & """" '単位区分
                    OneLindedata = OneLindedata & "," & wｗDR("tb1_A037") '金額
                    OneLindedata = OneLindedata & "," & wｗDR("tb1_A038") '摘要
                    OneLindedata = OneLindedata & ",""" & wｗDR("tb1_A013") & """" '単位区分
                    OneLindedata = OneLindedata & "," & wｗDR("tb1_A034") '金額
                    OneLindedata = OneLindedata & "," & wｗDR("tb1_A035") '摘要
                    OneLindedata = OneLindedata & ",""" & wｗDR("tb1_A019") & """" '単位区分
                    OneLindedata = OneLindedata & "," & wｗDR("tb1_A039") '金額
                    OneLindedata = OneLindedata & "," & wｗDR("tb1_A040") '摘要

                    sw.WriteLine(CNM_CUT(OneLindedata))

                    OUTCNT += 1
                Loop
            End If

            ' Closing here and clearing the flag stops the Finally block from closing the writer a
            ' second time.
            sw.Close()
            OutFile = False

        Catch ex As Exception
            Throw New Exception("基FD025F1続01 " & ex.Message, ex)
        Finally
            ' The flag is still set only when an exception left the writer open.
            If OutFile = True Then sw.Close()

            '出力カウントゼロはファイル削除
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) = True Then
                ' The whole file is deleted, so lines appended to the same pPATH by earlier calls
                ' are also removed when this call writes none.
                System.IO.File.Delete(pPATH)
            Else
                ' CHKCNT keeps a running total across exports, while OUTCNT holds only this call's
                ' count.
                CHKCNT += OUTCNT
            End If

            ' The reader is disposed whether or not the export succeeded.
            If wｗDR IsNot Nothing Then wｗDR.Dispose()
        End Try

        基FD025F1続01 = True
    End Function

    ''' <summary>
    '''  帳票FD025Fck 
    ''' </summary>
    Public Function 基FD025F1続02(ByVal pPATH As String, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        ' This is the same export as 基FD025F1続01, but for the fixed fifth row. It reads the eight
        ' columns A041 to A050 and appends one line for each matching 様式24HF1N row.
        Dim SQLSTR As String = ""
        Dim OneLindedata As String = ""
        Dim OutFile As Boolean = False

        Dim wHCD As String

        Dim OldHCD As String

        Dim wｗDR As System.Data.Odbc.OdbcDataReader = Nothing

        SQLSTR = "select "
        SQLSTR += " tb1.年度 As tb1_年度"
        SQLSTR += ",tb1.都道府県番号 As tb1_都道府県番号"
        SQLSTR += ",tb1.保険者番号 As tb1_保険者番号"
        SQLSTR += ",tb1.A041 As tb1_A041"
        SQLSTR += ",tb1.A042 As tb1_A042"
        SQLSTR += ",tb1.A047 As tb1_A047"
        SQLSTR += ",tb1.A048 As tb1_A048"
        SQLSTR += ",tb1.A044 As tb1_A044"
        SQLSTR += ",tb1.A045 As tb1_A045"
        SQLSTR += ",tb1.A049 As tb1_A049"
        SQLSTR += ",tb1.A050 As tb1_A050"
        SQLSTR += " from 様式24HF1N As tb1 "

        SQLSTR += "  where tb1.年度='" & pﾈﾝﾄﾞ & "'   and   tb1.都道府県番号=" & pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & "   and   tb1.保険者番号=" & pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        SQLSTR += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD025F1続02 = False

        'SJISで書き込む
        Dim enc As Encoding = Encoding.GetEncoding(932)
        Dim sw As New System.IO.StreamWriter(pPATH, True, enc)

        OutFile = True
        Try
            OUTCNT = 0

            'DATA読込み
            wｗDR = DBC.ExecuteSql2(SQLSTR)

            If wｗDR.HasRows Then
                Do While wｗDR.Read()


                    Dim YYYY As Date = wｗDR("tb1_年度")

                    Dim tb1_年度 As String = wｗDR("tb1_年度")
                    Dim tb1_都道府県番号 As String = wｗDR("tb1_都道府県番号")


                    wHCD = "HCD=" & wｗDR("tb1_保険者番号")
                    OldHCD = Refer("保険者マスタ", "OLDHCD", wHCD)
                    If OldHCD = "0" Then OldHCD = ""

                    Dim tb1_保険者番号 As String = ""
                    '2016/07/07 保険者統合対応
                    tb1_保険者番号 = Val(If(OldHCD <> "", OldHCD, wｗDR("tb1_保険者番号"))).ToString("000")


                    'データ出力
                    OneLindedata = ""
                    ' The key hard-codes the row as "05". For example, year 2023, prefecture 13
                    ' and insurer 7 give "5F3052313007".
                    OneLindedata = OneLindedata & """" & "5F305" & YYYY.ToString("yyyy").Substring(2, 2) & Val(wｗDR("tb1_都道府県番号")).ToString("00") & tb1_保険者番号 & """"
                    ' Each group writes a literal 0 where the text field would be, then two stored
                    ' values. 基FD025F1続入2 stores no text for row 5, so there is nothing to read at
                    ' this position.
                    OneLindedata = OneLindedata & "," & 0 '単位区分
                    OneLindedata = OneLindedata & "," & wｗDR("tb1_A041") '金額
                    OneLindedata = OneLindedata & "," & wｗDR("tb1_A042") '摘要

                    ' The groups follow the pairs A041/A042, A047/A048, A044/A045 and A049/A050.
                    ' This matches the order in which 基FD025F1続入2 fills them from input columns
                    ' 2-3, 5-6, 8-9 and 11-12.
                    OneLindedata = OneLindedata & "," & 0 '単位区分
                    OneLindedata = OneLindedata & "," & wｗDR("tb1_A047") '金額
                    OneLindedata = OneLindedata & "," & wｗDR("tb1_A048") '摘要

                    OneLindedata = OneLindedata & "," & 0 '単位区分
                    OneLindedata = OneLindedata & "," & wｗDR("tb1_A044") '金額
                    OneLindedata = OneLindedata & "," & wｗDR("tb1_A045") '摘要

                    OneLindedata = OneLindedata & "," & 0 '単位区分
                    OneLindedata = OneLindedata & "," & wｗDR("tb1_A049") '金額
                    OneLindedata = OneLindedata & "," & wｗDR("tb1_A050") '摘要

                    sw.WriteLine(CNM_CUT(OneLindedata))

                    OUTCNT += 1
                Loop
            End If

            sw.Close()
            OutFile = False

        Catch ex As Exception
            Throw New Exception("基FD025F1続02 " & ex.Message, ex)
        Finally
            If OutFile = True Then sw.Close()

            '出力カウントゼロはファイル削除
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) = True Then
                ' As in 基FD025F1続01, the whole appended file is removed when this call writes no
                ' line.
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If

            If wｗDR IsNot Nothing Then wｗDR.Dispose()
        End Try

        基FD025F1続02 = True
    End Function
    '--------------------------------------------------------------------------------
    '　機能：入力データ一時テーブル更新処理(1) (FD025F1続)
    ''
    '　引数：gINDX (I)  帳票条件番号
    '
    '　戻値：True:正常terminate、False:異常terminate、エラーメッセージ
    ''
    '--------------------------------------------------------------------------------
    Public Function 基FD025F1続入1(ByVal gINDX As Integer) As Boolean
        基FD025F1続入1 = False

        Try
            ' A missing input table is the only case that returns False. Otherwise the method
            ' returns True or throws.
            If 入力WK Is Nothing Then Return False

            Dim wSQLSTR As String = ""
            Dim wKEY As String = ""
            Dim wFLD As String = ""


            ' Rows are scanned until the first one whose column 0 is Nothing or empty. Later rows
            ' are ignored.
            For ROW As Integer = 0 To 入力WK.GetLength(1) - 1
                '終端チェック
                If 入力WK(0, ROW) Is Nothing OrElse 入力WK(0, ROW) = "" Then
                    Exit For
                End If

                Dim WORK年度 As String = 入力WK(21, ROW)
                ' Column 21 is yyyyMMdd text, e.g. "20230401" becomes "2023/04/01" with no date
                ' parsing. This runs before the row filter, so any scanned row with fewer than
                ' eight characters there throws.
                Dim W年度 As String = WORK年度.Substring(0, 4) + "/" + WORK年度.Substring(4, 2) + "/" + WORK年度.Substring(6, 2)

                ' Only rows for "5F3" whose column 24 equals gINDX and whose CONTL SEL value is 1
                ' are updated. And does not short-circuit, so the ワーク参照2 lookup runs for every
                ' scanned row.
                If 入力WK(25, ROW) = "5F3" And 入力WK(24, ROW) = gINDX _
                     And ワーク参照2("CONTL", "SEL", "NENDO = " & 入力WK(21, ROW) & " AND TCD = " & 入力WK(22, ROW) & " AND HCD = " & 入力WK(23, ROW), 0) = 1 Then

                    ' wFLD is empty before the first assignment and a comma after it, so the SET
                    ' list gets separators. The comma left after the last assignment is never
                    ' used, because WHERE is appended directly.
                    wKEY = "" : wFLD = "" : wSQLSTR = ""

                    wSQLSTR += "UPDATE 様式24HF1N"
                    wSQLSTR += "   SET "
                    ' gINDX sets the column suffix, e.g. 3 gives A01003. Input columns 1 to 12
                    ' fill four groups of three: the first of each group as text and the other two
                    ' as numbers.
                    wSQLSTR += wFLD & "A010" & Val(gINDX).ToString("00") & " = " & ToSqlTextLiteral(入力WK(1, ROW)) : wFLD = ","
                    wSQLSTR += wFLD & "A031" & Val(gINDX).ToString("00") & " = " & 数値項目値(入力WK(2, ROW)) : wFLD = ","
                    wSQLSTR += wFLD & "A032" & Val(gINDX).ToString("00") & " = " & 数値項目値(入力WK(3, ROW)) : wFLD = ","

                    wSQLSTR += wFLD & "A016" & Val(gINDX).ToString("00") & " = " & ToSqlTextLiteral(入力WK(4, ROW)) : wFLD = ","
                    wSQLSTR += wFLD & "A037" & Val(gINDX).ToString("00") & " = " & 数値項目値(入力WK(5, ROW)) : wFLD = ","
                    wSQLSTR += wFLD & "A038" & Val(gINDX).ToString("00") & " = " & 数値項目値(入力WK(6, ROW)) : wFLD = ","

                    wSQLSTR += wFLD & "A013" & Val(gINDX).ToString("00") & " = " & ToSqlTextLiteral(入力WK(7, ROW)) : wFLD = ","
                    wSQLSTR += wFLD & "A034" & Val(gINDX).ToString("00") & " = " & 数値項目値(入力WK(8, ROW)) : wFLD = ","
                    wSQLSTR += wFLD & "A035" & Val(gINDX).ToString("00") & " = " & 数値項目値(入力WK(9, ROW)) : wFLD = ","

                    wSQLSTR += wFLD & "A019" & Val(gINDX).ToString("00") & " = " & ToSqlTextLiteral(入力WK(10, ROW)) : wFLD = ","
                    wSQLSTR += wFLD & "A039" & Val(gINDX).ToString("00") & " = " & 数値項目値(入力WK(11, ROW)) : wFLD = ","
                    wSQLSTR += wFLD & "A040" & Val(gINDX).ToString("00") & " = " & 数値項目値(入力WK(12, ROW)) : wFLD = ","

                    wSQLSTR += " WHERE "
                    wSQLSTR += "年度 = " & ToSqlTextLiteral(W年度)
                    wSQLSTR += " AND 都道府県番号 = " & 数値項目値(入力WK(22, ROW))
                    wSQLSTR += " AND 保険者番号 = " & 数値項目値(入力WK(23, ROW))

                    ' UPDATE changes only rows already present in 様式24HF1N. A row that is not
                    ' there receives no data.
                    Dim wCNT As Integer = DBC.ExecuteSql5(wSQLSTR)


                End If

            Next
        Catch ex As Exception
            Throw New Exception("基FD025F1続入1 " & ex.Message, ex)
        End Try

        Return True

    End Function
    '--------------------------------------------------------------------------------
    '　機能：入力データ一時テーブル更新処理(2) (FD025F1続)
    ''
    '　引数：なし
    '
    '　戻値：True:正常terminate、False:異常terminate、エラーメッセージ
    ''
    '--------------------------------------------------------------------------------
    Public Function 基FD025F1続入2() As Boolean
        基FD025F1続入2 = False

        Try
            If 入力WK Is Nothing Then Return False

            Dim wSQLSTR As String = ""
            Dim wTCD_KEY As String
            Dim wHCD_KEY As String

            Dim wKEY As String = ""
            Dim wFLD As String = ""

            For ROW As Integer = 0 To 入力WK.GetLength(1) - 1
                '終端チェック
                If 入力WK(0, ROW) Is Nothing OrElse 入力WK(0, ROW) = "" Then
                    Exit For
                End If

                Dim WORK年度 As String = 入力WK(21, ROW)
                Dim W年度 As String = WORK年度.Substring(0, 4) + "/" + WORK年度.Substring(4, 2) + "/" + WORK年度.Substring(6, 2)
                wTCD_KEY = 入力WK(22, ROW)
                wHCD_KEY = 入力WK(23, ROW)


                ' The fixed row 5 matches the "5F305" key written by 基FD025F1続02.
                If 入力WK(25, ROW) = "5F3" And 入力WK(24, ROW) = 5 _
                     And ワーク参照2("CONTL", "SEL", "NENDO = " & 入力WK(21, ROW) & " AND TCD = " & 入力WK(22, ROW) & " AND HCD = " & 入力WK(23, ROW), 0) = 1 Then

                    wKEY = "" : wFLD = "" : wSQLSTR = ""

                    wSQLSTR += "UPDATE 様式24HF1N"
                    wSQLSTR += "   SET "
                    ' Input columns 1, 4, 7 and 10 are not stored for row 5. The rest map to A041
                    ' through A050 in the order shown.
                    wSQLSTR += wFLD & "A041 = " & 数値項目値(入力WK(2, ROW)) : wFLD = ","
                    wSQLSTR += wFLD & "A042 = " & 数値項目値(入力WK(3, ROW)) : wFLD = ","
                    wSQLSTR += wFLD & "A047 = " & 数値項目値(入力WK(5, ROW)) : wFLD = ","
                    wSQLSTR += wFLD & "A048 = " & 数値項目値(入力WK(6, ROW)) : wFLD = ","
                    wSQLSTR += wFLD & "A044 = " & 数値項目値(入力WK(8, ROW)) : wFLD = ","
                    wSQLSTR += wFLD & "A045 = " & 数値項目値(入力WK(9, ROW)) : wFLD = ","
                    wSQLSTR += wFLD & "A049 = " & 数値項目値(入力WK(11, ROW)) : wFLD = ","
                    wSQLSTR += wFLD & "A050 = " & 数値項目値(入力WK(12, ROW)) : wFLD = ","

                    ' 省令8条 is copied from the CONTL 算定省令 value for the same prefecture and
                    ' insurer, keyed by the raw yyyyMMdd year.
                    wSQLSTR += wFLD & "省令8条 = " & ToSqlTextLiteral(ワーク参照2("CONTL", "算定省令", "NENDO=" & WORK年度 & " AND TCD=" & wTCD_KEY & " AND HCD=" & wHCD_KEY, 0)) : wFLD = ","

                    wSQLSTR += " WHERE "
                    wSQLSTR += "年度 = " & ToSqlTextLiteral(W年度)
                    wSQLSTR += " AND 都道府県番号 = " & 数値項目値(入力WK(22, ROW))
                    wSQLSTR += " AND 保険者番号 = " & 数値項目値(入力WK(23, ROW))

                    Dim wCNT As Integer = DBC.ExecuteSql5(wSQLSTR)

                End If

            Next
        Catch ex As Exception
            Throw New Exception("基FD025F1続入2 " & ex.Message, ex)
        End Try

        Return True

    End Function
    '--------------------------------------------------------------------------------
    '　機能：入力データ一時テーブル削除処理 (FD025F1続)
    ''
    '　引数：なし
    '
    '　戻値：True:正常terminate、False:異常terminate、エラーメッセージ
    ''
    '--------------------------------------------------------------------------------
    Public Function 基FD025F1続削() As Boolean
        基FD025F1続削 = False

        Try


            Dim wSQLSTR As String = ""


            ' The scan stops at the first row whose column 0 is empty.
            For ROW As Integer = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, ROW) = "" Then Exit For

                'REC条件"YN"
                If CONTL(106, ROW) = 1 And CONTL(38, ROW) = 0 Then

                    Dim WORK年度 As String = CONTL(1, ROW)
                    ' The year becomes a Date and then text in the current culture, unlike
                    ' 基FD025F1続入1, which builds "yyyy/MM/dd" directly. The WHERE text here
                    ' therefore depends on the culture setting.
                    Dim W年度 As String = DateTime.Parse(WORK年度.Substring(0, 4) & "/" & WORK年度.Substring(4, 2) & "/" & WORK年度.Substring(6, 2))


                    wSQLSTR = ""
                    wSQLSTR += "DELETE FROM 様式24HF1N"
                    wSQLSTR += " WHERE "
                    wSQLSTR += "年度 = '" & W年度 & "'"
                    ' The prefecture and insurer numbers go into the SQL as raw text from CONTL.
                    wSQLSTR += " AND 都道府県番号 = " & CONTL(2, ROW)
                    wSQLSTR += " AND 保険者番号 = " & CONTL(3, ROW)

                    Dim wCNT As Integer = DBC.ExecuteSql5(wSQLSTR)

                End If
            Next

            ' True is returned after every row up to the first empty one has been handled. Any
            ' failure is rethrown with the method name prefixed.
            Return True
        Catch ex As Exception
            Throw New Exception("基FD025F1続削 " & ex.Message, ex)
        End Try

    End Function


End Class
