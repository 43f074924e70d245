' Exports rows of three 様式24 tables as comma-separated lines appended to a file written in code
' page 932 (Shift_JIS). Each of the four functions builds a query filtered by one year, prefecture
' number and insurer number, and runs it through DBC.ExecuteSql2. It then writes one line per row,
' starting with a quoted key made of a record prefix, the two-digit year, the prefecture and the
' insurer code. The class fields OUTCNT and CHKCNT are shared: OUTCNT is reset at each call to
' count that call's lines, and CHKCNT accumulates those counts. The file is opened for appending,
' so calls given the same path build one file, and a call that writes nothing removes the file
' only if it is still empty.
Option Explicit On

Imports System.Data.Odbc
Imports System.Text

Partial Public Class FPDCLASSck

#Region "様式第二十四 別Ｆ＿0024F4"
    '確認 OK
#Region "様式第二十四 別Ｆ＿0024F4"

    ''' <summary>
    ''' Writes 4F4 records for one row number. pINDX picks the column set by a two-digit suffix, so
    ''' pINDX = 7 reads H19207, H19507 and H19807. p行 becomes the two digits after 4F4 in the key.
    ''' Returns True when it finishes; a failure inside the Try reaches the caller as an exception,
    ''' not as False.
    ''' </summary>
    Public Function 基FD024F406(ByVal pPATH As String, ByVal pINDX As Integer, ByVal p行 As Integer, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, _
                        ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim sqlREADER As OdbcDataReader = Nothing
        Dim SQL文 As String = ""
        Dim wSTR As String = ""
        Dim FLAG As Boolean = False

        SQL文 = "select "
        SQL文 &= " tb1.年度 As tb1_年度"
        SQL文 &= ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL文 &= ",tb1.保険者番号 As tb1_保険者番号"
        SQL文 &= ",tb1.H192" & pINDX.ToString("00") & " As tb1_H192"
        SQL文 &= ",tb1.H195" & pINDX.ToString("00") & " As tb1_H195"
        SQL文 &= ",tb1.H198" & pINDX.ToString("00") & " As tb1_H198"
        SQL文 &= " from 様式24HF043 As tb1 "
        ' The year is embedded as a quoted string with single quotes doubled. Both numbers go
        ' through Val, so text that does not start with digits becomes 0 in the filter.
        SQL文 &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        ' All three sort keys are fixed by the WHERE clause, so the order only matters when the
        ' table holds several rows for one key.
        SQL文 &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD024F406 = False
        ' The writer is opened in append mode, so existing content at pPATH is kept and this
        ' call's lines follow it. The constructor runs before the Try, so an error opening the
        ' file reaches the caller unwrapped and without the Finally cleanup.
        Dim enc As Encoding = System.Text.Encoding.GetEncoding(932)
        Dim strFILE As IO.StreamWriter = New IO.StreamWriter(pPATH, True, enc)
        ' FLAG stays True while the writer is open. It is cleared right after the normal Close, so
        ' the Finally block closes the writer only when the Try was left early.
        FLAG = True
        Try

            ' OUTCNT is reset before the query so that, if ExecuteSql2 throws, the Finally block
            ' tests zero rather than a count left by an earlier call.
            OUTCNT = 0
            sqlREADER = DBC.ExecuteSql2(SQL文)
            ' An empty result only skips the loop; the writer is still closed below.
            If sqlREADER.HasRows = True Then


                While sqlREADER.Read()

                    ' 年度 must hold a value CDate accepts; one it cannot convert throws, ending the
                    ' export with the wrapped exception.
                    Dim W年度 = CDate(sqlREADER("tb1_年度"))
                    Dim W年度SEIREKI As String
                    Dim W都道府県番号 As String
                    W年度SEIREKI = sqlREADER("tb1_年度")
                    W都道府県番号 = sqlREADER("tb1_都道府県番号")
                    ' The insurer code written is OLDHCD from 保険者マスタ when Refer returns something
                    ' other than empty or "0"; otherwise it is the table's own 保険者番号. Either way
                    ' Val and the "000" format pad it to three digits, so 5 becomes 005.
                    Dim WHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & sqlREADER("tb1_保険者番号"))
                    If WHCD = "0" Then WHCD = ""
                    Dim W保険者番号 As String = Val(If(WHCD <> "", WHCD, sqlREADER("tb1_保険者番号"))).ToString("000")
                    ' Keeps the last two digits of the four-digit year, so a date in 2023 gives
                    ' 23.
                    Dim WYY As String = CDate(W年度).ToString("yyyy").Substring(2, 2)

                    Dim WKNO As String = p行.ToString("00")

                    wSTR = ""
                    ' With p行 = 3, a 2023 date, prefecture 13 and insurer 5, the key is
                    ' 4F4032313005 wrapped in double quotes.
                    wSTR &= """" & "4F4" & WKNO & WYY & Val(sqlREADER("tb1_都道府県番号")).ToString("00") & W保険者番号 & """"
                    ' Twelve fields follow the key: three zeros, then each fetched column followed
                    ' by three zero placeholders, with the last column ending the line.
                    wSTR &= "," & 0 '0028 連番
                    wSTR &= "," & 0 '0029 整理番号   
                    wSTR &= "," & 0 '0090 印刷フラグ
                    wSTR &= "," & sqlREADER("tb1_H192") '193 組合費
                    wSTR &= "," & 0 '00**-92共
                    wSTR &= "," & 0 '00**-93単組
                    wSTR &= "," & 0 '00**-93共
                    wSTR &= "," & sqlREADER("tb1_H195") '196 組合費
                    wSTR &= "," & 0 '00**-95共
                    wSTR &= "," & 0 '00**-96単組
                    wSTR &= "," & 0 '00**-96共
                    wSTR &= "," & sqlREADER("tb1_H198") '199 組合費

                    strFILE.WriteLine(CNM_CUT(wSTR))
                    ' OUTCNT is incremented only after WriteLine returns, so a row that throws
                    ' while being formatted is not counted.
                    OUTCNT = OUTCNT + 1
                End While
            End If
            ' Closing flushes the buffered lines. The Finally block also closes before measuring,
            ' so its length check sees everything this call wrote.
            strFILE.Close()
            FLAG = False
        Catch ex As Exception
            ' The method name is prefixed to the message and the original is kept as
            ' InnerException; the Finally block still runs before the exception leaves.
            Throw New Exception("基FD024F406 " & ex.Message, ex)
        Finally
            If FLAG = True Then
                strFILE.Close()
            End If
            ' When this call wrote no rows, the file at pPATH is deleted only while it is empty, so
            ' anything earlier calls appended to it is kept. Otherwise this call's rows are added to
            ' the running CHKCNT.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            ' The reader stays Nothing when ExecuteSql2 throws, so this check keeps Dispose from
            ' being called on it.
            If sqlREADER IsNot Nothing Then
                sqlREADER.Dispose()
            End If
        End Try
        基FD024F406 = True
    End Function
#End Region
#End Region

#Region "様式第二十四の七　別Ｆ＿0024F4"


    '状況報告書(補助簿）　必要所掌事務費の内訳、助成額等　　
    '基金向けデータ
    Function 基FD024F413(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, _
                        ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        ' Writes one 4F425 record per row of 様式24HF04. Thirteen I-suffixed columns follow the key
        ' and a single zero, with no zero placeholders between them. Its lines therefore hold
        ' fifteen fields, against thirteen in the other three methods.
        Dim sqlREADER As OdbcDataReader = Nothing
        Dim SQL文 As String = ""
        Dim wSTR As String = ""
        Dim FLAG As Boolean = False

        SQL文 = "select "
        SQL文 &= " tb1.年度 As tb1_年度"
        SQL文 &= ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL文 &= ",tb1.保険者番号 As tb1_保険者番号"
        SQL文 &= ",tb1.H091I As tb1_H091I" '事務費 36	人件費小計	人件費
        SQL文 &= ",tb1.H211I As tb1_H211I" '事務費 36	人件費小計	人件費
        SQL文 &= ",tb1.H092I As tb1_H092I" '事務費 41	事務費小計	報酬  （39+40)
        SQL文 &= ",tb1.H093I As tb1_H093I" '事務費 41	事務費小計	報酬  （39+40)
        SQL文 &= ",tb1.H094I As tb1_H094I" '事務費 41	事務費小計	報酬  （39+40)
        SQL文 &= ",tb1.H212I As tb1_H212I" '事務費 41	事務費小計	報酬  （39+40)
        SQL文 &= ",tb1.H095I As tb1_H095I" '事務費 51	事務費小計	超勤	52	事務費小計	法定福利費
        SQL文 &= ",tb1.H096I As tb1_H096I" '事務費 51	事務費小計	超勤	52	事務費小計	法定福利費
        SQL文 &= ",tb1.H097I As tb1_H097I" '事務費 51	事務費小計	超勤	52	事務費小計	法定福利費
        SQL文 &= ",tb1.H213I As tb1_H213I" '事務費 51	事務費小計	超勤	52	事務費小計	法定福利費
        SQL文 &= ",tb1.H098I As tb1_H098I"
        SQL文 &= ",tb1.H099I As tb1_H099I"
        SQL文 &= ",tb1.H100I As tb1_H100I"
        SQL文 &= " from 様式24HF04 As tb1 "
        SQL文 &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        SQL文 &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD024F413 = False
        Dim enc As Encoding = System.Text.Encoding.GetEncoding(932)
        Dim strFILE As IO.StreamWriter = New IO.StreamWriter(pPATH, True, enc)
        FLAG = True
        Try

            ' Reset before the query for the same reason as in 基FD024F406, so a failed query
            ' leaves this call's count at zero.
            OUTCNT = 0
            sqlREADER = DBC.ExecuteSql2(SQL文)
            If sqlREADER.HasRows = True Then


                While sqlREADER.Read()

                    ' Same year, insurer-code and two-digit-year derivation as 基FD024F406, with
                    ' the same CDate requirement on 年度.
                    Dim W年度 = CDate(sqlREADER("tb1_年度"))
                    Dim W年度SEIREKI As String
                    Dim W都道府県番号 As String
                    W年度SEIREKI = sqlREADER("tb1_年度")
                    W都道府県番号 = sqlREADER("tb1_都道府県番号")
                    Dim WHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & sqlREADER("tb1_保険者番号"))
                    If WHCD = "0" Then WHCD = ""
                    Dim W保険者番号 As String = Val(If(WHCD <> "", WHCD, sqlREADER("tb1_保険者番号"))).ToString("000")
                    Dim WYY As String = CDate(W年度).ToString("yyyy").Substring(2, 2)
                    wSTR = ""
                    ' The fixed 25 fills the two digits where 基FD024F406 puts p行. A 2023 row for
                    ' prefecture 13 and insurer 5 gets the key 4F4252313005.
                    wSTR &= """" & "4F425" & WYY & Val(sqlREADER("tb1_都道府県番号")).ToString("00") & W保険者番号 & """"
                    wSTR &= "," & 0 '0028 連番
                    wSTR &= "," & sqlREADER("tb1_H091I") ''8.人件費　労務費、業務費、企画費
                    wSTR &= "," & sqlREADER("tb1_H211I") ''8.人件費　労務費、業務費、企画費
                    wSTR &= "," & sqlREADER("tb1_H092I") ''9.事務費 直接人件費小計
                    wSTR &= "," & sqlREADER("tb1_H093I") ''9.事務費 直接人件費小計
                    wSTR &= "," & sqlREADER("tb1_H094I") ''9.事務費 直接人件費小計
                    wSTR &= "," & sqlREADER("tb1_H212I") ''9.事務費 直接人件費小計
                    wSTR &= "," & sqlREADER("tb1_H095I") ''9.事務費 事務所賃貸料
                    wSTR &= "," & sqlREADER("tb1_H096I") ''9.事務費 事務所賃貸料
                    wSTR &= "," & sqlREADER("tb1_H097I") ''9.事務費 事務所賃貸料
                    wSTR &= "," & sqlREADER("tb1_H213I") ''9.事務費 事務所賃貸料
                    wSTR &= "," & sqlREADER("tb1_H098I")
                    wSTR &= "," & sqlREADER("tb1_H099I")
                    wSTR &= "," & sqlREADER("tb1_H100I")
                    strFILE.WriteLine(CNM_CUT(wSTR))
                    OUTCNT = OUTCNT + 1
                End While
            End If
            strFILE.Close()
            FLAG = False
        Catch ex As Exception
            Throw New Exception("基FD024F413 " & ex.Message, ex)
        Finally
            If FLAG = True Then
                strFILE.Close()
            End If
            ' FileInfo.Length throws for a missing file, so AndAlso reads it only after
            ' File.Exists is true. The plain And still calls File.Exists even when rows were
            ' written.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                ' With no rows written but a file other calls already filled, this branch runs and
                ' adds 0.
                CHKCNT += OUTCNT
            End If
            If sqlREADER IsNot Nothing Then
                sqlREADER.Dispose()
            End If
        End Try
        基FD024F413 = True
    End Function
#End Region

    ''' <summary>
    ''' Writes 4F426 records from 様式24HF042 in the same thirteen-field layout as 基FD024F406. H112I,
    ''' H115I and H118I are the fourth, eighth and twelfth fields after the key, and zeros fill the
    ''' rest.
    ''' </summary>
    Function 基FD024F414(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, _
                        ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean


        Dim sqlREADER As OdbcDataReader = Nothing
        Dim SQL文 As String = ""
        Dim wSTR As String = ""
        Dim FLAG As Boolean = False

        SQL文 = "select "
        SQL文 &= " tb1.年度 As tb1_年度"
        SQL文 &= ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL文 &= ",tb1.保険者番号 As tb1_保険者番号"
        SQL文 &= ",tb1.H112I As tb1_H112I"   '住民一人あたりの助成額
        SQL文 &= ",tb1.H115I As tb1_H115I"   '住民一人あたりの助成額
        SQL文 &= ",tb1.H118I As tb1_H118I"   '住民一人あたりの助成額
        SQL文 &= " from 様式24HF042 As tb1 "
        ' The year is quoted with doubled single quotes; the prefecture and insurer numbers pass
        ' through Val.
        SQL文 &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        SQL文 &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD024F414 = False
        Dim enc As Encoding = System.Text.Encoding.GetEncoding(932)
        Dim strFILE As IO.StreamWriter = New IO.StreamWriter(pPATH, True, enc)
        FLAG = True
        Try

            ' Reset before the query so the Finally block never sees a previous call's count.
            OUTCNT = 0
            sqlREADER = DBC.ExecuteSql2(SQL文)
            If sqlREADER.HasRows = True Then


                While sqlREADER.Read()

                    Dim W年度 = CDate(sqlREADER("tb1_年度"))
                    Dim W年度SEIREKI As String
                    Dim W都道府県番号 As String
                    W年度SEIREKI = sqlREADER("tb1_年度")
                    W都道府県番号 = sqlREADER("tb1_都道府県番号")
                    Dim WHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & sqlREADER("tb1_保険者番号"))
                    If WHCD = "0" Then WHCD = ""
                    Dim W保険者番号 As String = Val(If(WHCD <> "", WHCD, sqlREADER("tb1_保険者番号"))).ToString("000")
                    Dim WYY As String = CDate(W年度).ToString("yyyy").Substring(2, 2)
                    wSTR = ""
                    ' A 2023 row for prefecture 13 and insurer 5 gets the key 4F4262313005; only
                    ' the two digits after 4F4 tell these records apart from the 4F425 and 4F427
                    ' lines.
                    wSTR &= """" & "4F426" & WYY & Val(sqlREADER("tb1_都道府県番号")).ToString("00") & W保険者番号 & """"
                    wSTR &= "," & 0 '0028 連番
                    wSTR &= "," & 0 ''0029 整理番号
                    wSTR &= "," & 0 ''0090 印刷フラグ
                    wSTR &= "," & sqlREADER("tb1_H112I") ''11. 新これ未あたり
                    wSTR &= "," & 0
                    wSTR &= "," & 0
                    wSTR &= "," & 0
                    wSTR &= "," & sqlREADER("tb1_H115I") ''15. +40歳以上
                    wSTR &= "," & 0
                    wSTR &= "," & 0
                    wSTR &= "," & 0
                    wSTR &= "," & sqlREADER("tb1_H118I")
                    strFILE.WriteLine(CNM_CUT(wSTR))
                    OUTCNT = OUTCNT + 1
                End While
            End If
            strFILE.Close()
            FLAG = False
        Catch ex As Exception
            Throw New Exception("基FD024F414 " & ex.Message, ex)
        Finally
            ' Reached with FLAG still True only when the Try ended early, closing the writer
            ' before the length check.
            If FLAG = True Then
                strFILE.Close()
            End If
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            If sqlREADER IsNot Nothing Then
                sqlREADER.Dispose()
            End If
        End Try
        基FD024F414 = True
    End Function
    ''' <summary>
    ''' Reads the same table as 基FD024F406 but fixed I-suffixed columns H172I, H175I and H178I. They
    ''' are written as 4F427 records in the same thirteen-field layout, so p行 and pINDX are not
    ''' needed.
    ''' </summary>
    Function 基FD024F415(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, _
                       ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim sqlREADER As OdbcDataReader = Nothing
        Dim SQL文 As String = ""
        Dim wSTR As String = ""
        Dim FLAG As Boolean = False

        SQL文 = "select "
        SQL文 &= " tb1.年度 As tb1_年度"
        SQL文 &= ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL文 &= ",tb1.保険者番号 As tb1_保険者番号"
        SQL文 &= ",tb1.H172I As tb1_H172I"
        SQL文 &= ",tb1.H175I As tb1_H175I"
        SQL文 &= ",tb1.H178I As tb1_H178I"
        SQL文 &= " from 様式24HF043 As tb1 "
        SQL文 &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        SQL文 &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD024F415 = False
        Dim enc As Encoding = System.Text.Encoding.GetEncoding(932)
        Dim strFILE As IO.StreamWriter = New IO.StreamWriter(pPATH, True, enc)
        FLAG = True
        Try

            ' Reset before the query so the Finally block never sees a previous call's count.
            OUTCNT = 0
            sqlREADER = DBC.ExecuteSql2(SQL文)
            If sqlREADER.HasRows = True Then


                While sqlREADER.Read()

                    Dim W年度 = CDate(sqlREADER("tb1_年度"))
                    Dim W年度SEIREKI As String
                    Dim W都道府県番号 As String
                    W年度SEIREKI = sqlREADER("tb1_年度")
                    W都道府県番号 = sqlREADER("tb1_都道府県番号")
                    Dim WHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & sqlREADER("tb1_保険者番号"))
                    If WHCD = "0" Then WHCD = ""
                    Dim W保険者番号 As String = Val(If(WHCD <> "", WHCD, sqlREADER("tb1_保険者番号"))).ToString("000")
                    Dim WYY As String = CDate(W年度).ToString("yyyy").Substring(2, 2)
                    wSTR = ""
                    ' A 2023 row for prefecture 13 and insurer 5 gets the key 4F4272313005.
                    wSTR &= """" & "4F427" & WYY & Val(sqlREADER("tb1_都道府県番号")).ToString("00") & W保険者番号 & """"
                    wSTR &= "," & 0 '0028 連番
                    wSTR &= "," & 0 '0029 整理番号a
                    wSTR &= "," & 0 '0090 印刷フラグ
                    wSTR &= "," & sqlREADER("tb1_H172I") ''17.事務費 人件費小計
                    wSTR &= "," & 0
                    wSTR &= "," & 0
                    wSTR &= "," & 0
                    wSTR &= "," & sqlREADER("tb1_H175I") ''17.事務費 人件費小計
                    wSTR &= "," & 0
                    wSTR &= "," & 0
                    wSTR &= "," & 0
                    wSTR &= "," & sqlREADER("tb1_H178I") ''17.事務費 人件費小計
                    strFILE.WriteLine(CNM_CUT(wSTR))
                    OUTCNT = OUTCNT + 1
                End While
            End If
            strFILE.Close()
            FLAG = False
        Catch ex As Exception
            ' The method name is prefixed to the message and the original is kept as
            ' InnerException; cleanup in Finally runs first.
            Throw New Exception("基FD024F415 " & ex.Message, ex)
        Finally
            If FLAG = True Then
                strFILE.Close()
            End If
            ' The file is removed only when this call wrote nothing and the file is empty. Lines
            ' appended by earlier calls, for example by 基FD024F406 to the same path, are kept.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            ' The reader is disposed last, after the file has been closed and checked.
            If sqlREADER IsNot Nothing Then
                sqlREADER.Dispose()
            End If
        End Try
        基FD024F415 = True
    End Function

End Class
