Option Explicit On
Imports System.Data.Odbc
Imports System.IO
Imports System.Text

Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Takes input records from the columns of 入力WK and writes them into 様式7S with UPDATE
    ''' statements. It returns False only when 入力WK is Nothing; any failure is rethrown with the
    ''' method name added.
    ''' </summary>
    Public Function 産FD07入() As Boolean
        産FD07入 = False
        Try
            If 入力WK Is Nothing Then
                産FD07入 = False
                Exit Function
            End If

            Dim strSQL As String
            strSQL = ""

            ' The second dimension indexes records, and each column is one record. The loop stops
            ' at the first column whose row 0 is Nothing or empty, so later columns are ignored.
            For iX As Integer = 0 To 入力WK.GetLength(1) - 1

                If 入力WK(0, iX) Is Nothing OrElse 入力WK(0, iX) = "" Then Exit For
                ' Row 21 holds the year as yyyymmdd text, for example "20100401". Row 22 holds the
                ' prefecture and row 23 the insurer.
                Dim wdt1 As String = 入力WK(21, iX)
                ' This rebuilds the yyyymmdd text as yyyy/mm/dd to match the 年度 column, so
                ' "20100401" becomes "2010/04/01". Text shorter than eight characters makes
                ' Substring throw, and the Catch block then wraps that error.
                Dim wdt As String = wdt1.Substring(0, 4) + "/" + wdt1.Substring(4, 2) + "/" + wdt1.Substring(6, 2)
                Dim wTCD As String = 入力WK(22, iX)
                Dim wHCD As String = 入力WK(23, iX)

                ' Only records whose row 25 is "070" are written, and only when the CONTL SEL flag
                ' for the same year, prefecture and insurer equals 1. Every other record is
                ' skipped without any error.
                If 入力WK(25, iX) = "070" And ワーク参照2("CONTL", "SEL", "NENDO = " + 入力WK(21, iX) + " AND TCD = " + 入力WK(22, iX) + " AND HCD = " + 入力WK(23, iX), 0) = 1 Then
                    '支払システム採用
                    Dim strDel As String = ""

                    ' Both buffers are reset for each record, so the SET list holds only this
                    ' record's columns. strDel stays empty until the first assignment, which keeps
                    ' a leading comma out of the list.
                    strDel = ""
                    strSQL = ""

                    strSQL = strSQL & "UPDATE 様式7S"
                    strSQL = strSQL & "   SET "

                    ' Row 24 chooses which column group the record fills: 1 for S011 to S020, 2
                    ' for S021 and 3 for S031 to S037. The other values in rows 1 to 9 are read
                    ' differently for each group.
                    If 入力WK(24, iX) = 1 Then
                        '支払決定日
                        strSQL = strSQL & strDel & "S011 = '" & 入力WK(1, iX) & "'" : strDel = ","
                        '支払コード
                        strSQL = strSQL & strDel & "S012 = '" & 入力WK(2, iX) & "'" : strDel = ","
                        ' An era year of 0 in row 3 stores null. Otherwise row 3, row 4 and row 5
                        ' are treated as year, month and day.
                        If Val(入力WK(3, iX)) = 0 Then
                            strSQL = strSQL & strDel & "S013 = null"
                        ElseIf Val(入力WK(3, iX)) >= 20 Then
                            ' Era years of 20 or more add one WORK変数 value and smaller years add
                            ' another. For example, if the lookup gave 2000 and rows 3 to 5 held
                            ' 5, 3 and 7, the pieces would join as "20050307". Val followed by
                            ' ToString("0000/00/00") then gives 2005/03/07.
                            strSQL = strSQL & strDel & "S013 = '" & Val((Convert.ToDouble(Refer2("WORK変数", "和暦西暦変換変数", "")) + Val(入力WK(3, iX))).ToString("0000") & (Val(入力WK(4, iX))).ToString("00") & (Val(入力WK(5, iX))).ToString("00")).ToString("0000/00/00") & "'"
                        Else
                            ' The same assembly as the branch above, but it uses the offset for
                            ' era years below 20.
                            strSQL = strSQL & strDel & "S013 = '" & Val((Convert.ToDouble(Refer2("WORK変数", "和暦西暦変数年", "")) + Val(入力WK(3, iX))).ToString("0000") & (Val(入力WK(4, iX))).ToString("00") & (Val(入力WK(5, iX))).ToString("00")).ToString("0000/00/00") & "'"
                        End If
                        '支払日
                        strSQL = strSQL & strDel & "S017 = '" & 入力WK(6, iX) & "'" : strDel = ","
                        '支払方法
                        strSQL = strSQL & strDel & "S018 = '" & 入力WK(7, iX) & "'" : strDel = ","
                        '振込金融機関コード
                        strSQL = strSQL & strDel & "S019 = '" & 入力WK(8, iX) & "'" : strDel = ","
                        '振込明細番号
                        strSQL = strSQL & strDel & "S020 = '" & 入力WK(9, iX) & "'" : strDel = ","
                    End If

                    ' Group 2 writes only S021, taken from row 1.
                    If 入力WK(24, iX) = 2 Then
                        strSQL = strSQL & strDel & "S021 = '" & 入力WK(1, iX) & "'" : strDel = ","
                    End If

                    ' Group 3 reads its date from rows 1 to 3 in the same way the S013 date is
                    ' read.
                    If 入力WK(24, iX) = 3 Then
                        '国保連へ請求月
                        If Val(入力WK(1, iX)) = 0 Then
                            ' None of the S031 branches sets strDel. That is why the assignment on
                            ' the next lines after them sets it explicitly.
                            strSQL = strSQL & strDel & "S031 = null"
                        ElseIf Val(入力WK(1, iX)) >= 20 Then
                            strSQL = strSQL & strDel & "S031 = '" & Val((Convert.ToDouble(Refer2("WORK変数", "和暦西暦変換変数", "")) + Val(入力WK(1, iX))).ToString("0000") & (Val(入力WK(2, iX))).ToString("00") & (Val(入力WK(3, iX))).ToString("00")).ToString("0000/00/00") & "'"
                        Else
                            strSQL = strSQL & strDel & "S031 = '" & Val((Convert.ToDouble(Refer2("WORK変数", "和暦西暦変数年", "")) + Val(入力WK(1, iX))).ToString("0000") & (Val(入力WK(2, iX))).ToString("00") & (Val(入力WK(3, iX))).ToString("00")).ToString("0000/00/00") & "'"
                        End If
                        ' Without this line, S034 would follow S031 with no comma between them
                        ' when the record is group 3.
                        strDel = ","
                        '請求先都道府県
                        strSQL = strSQL & strDel & "S034 = " & Val(入力WK(4, iX)) & "" : strDel = ","
                        '請求先保険者
                        strSQL = strSQL & strDel & "S035 = " & Val(入力WK(5, iX)) & "" : strDel = ","
                        ' S034 to S037 go through Val and are written unquoted, so non-numeric
                        ' text becomes 0.
                        strSQL = strSQL & strDel & "S036 = " & Val(入力WK(6, iX)) & "" : strDel = ","
                        strSQL = strSQL & strDel & "S037 = " & Val(入力WK(7, iX)) & "" : strDel = ","
                    End If

                    ' 省令8条 is added for every record that reaches this point. Its value is the
                    ' CONTL 算定省令 lookup, which is keyed on the raw yyyymmdd year.
                    strSQL = strSQL & strDel & "省令8条 = '" & ワーク参照2("CONTL", "算定省令", "NENDO=" & wdt1 & " AND TCD=" & wTCD & " AND HCD=" & wHCD, 0) & "'" : strDel = ","


                    strSQL = strSQL & " WHERE "
                    ' The year is matched as yyyy/mm/dd text. The prefecture and insurer are
                    ' matched as unquoted numbers.
                    strSQL = strSQL & "年度 = '" & wdt & "'"
                    strSQL = strSQL & " AND 都道府県番号 = " & 入力WK(22, iX)
                    strSQL = strSQL & " AND 保険者番号 = " & 入力WK(23, iX)

                    ' The statement is run only for groups 1 to 3. A record with any other value
                    ' in row 24 builds SQL that is never executed.
                    If 入力WK(24, iX) = 1 Or 入力WK(24, iX) = 2 Or 入力WK(24, iX) = 3 Then DBC.ExecuteSql5(strSQL)

                End If
            Next iX

        Catch ex As Exception
            Throw New Exception("産FD07入 " + ex.Message, ex)
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Writes one line per matching row of 都道府県ﾏｽﾀ to pPATH, giving the two-digit year, the
    ''' two-digit prefecture and the quoted name.
    ''' </summary>
    Public Function 進達国出(pPATH As String, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim objRD1 As OdbcDataReader = Nothing
        Dim CnvSQL As String = "" '変換用
        Dim strKEI As String = ""
        Dim Enc As Encoding = Encoding.GetEncoding(932)
        Dim st As StreamWriter
        Dim IsStreamAlive As Boolean = False

        CnvSQL = "select "
        CnvSQL = CnvSQL & " tb1.TCD As tb1_TCD"
        CnvSQL = CnvSQL & ",tb1.TNM As tb1_TNM"
        CnvSQL = CnvSQL & " from 都道府県ﾏｽﾀ As tb1 "
        CnvSQL = CnvSQL & "  where tb1.TCD=" & pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ

        進達国出 = False
        ' The writer opens with append False, so any earlier content of pPATH is replaced.
        st = New StreamWriter(pPATH, False, Enc)
        IsStreamAlive = True
        Try
            OUTCNT = 0
            objRD1 = DBC.ExecuteSql2(CnvSQL)
            If objRD1.HasRows Then
                Do While objRD1.Read()
                    ' pﾈﾝﾄﾞ is converted to a Date on each row. Text that is not a date throws,
                    ' and the error is rethrown with the method name.
                    Dim Ｗ対象 As Date = pﾈﾝﾄﾞ
                    strKEI = ""
                    '前ゼロ
                    strKEI = strKEI & Val(Ｗ対象.ToString("yy")).ToString("00")
                    '2018.3.20 旧の頃は、進達国出では、都道府県を2桁、CSV国出では3桁で出していたようだが、一本化して2桁で出す
                    strKEI = strKEI & "," & Val(objRD1("tb1_TCD")).ToString("00")
                    ' A name is wrapped in double quotes only when it is non-empty, so an empty
                    ' name leaves an empty field.
                    strKEI = strKEI & "," & If(objRD1("tb1_TNM") <> "", """" & objRD1("tb1_TNM") & """", "")
                    st.WriteLine(CNM_CUT(strKEI))
                    OUTCNT += 1
                Loop
            End If
            ' Closing here flushes the file before Finally checks it. Clearing the flag then stops
            ' Finally from closing the writer a second time.
            st.Close()
            IsStreamAlive = False

            進達国出 = True
        Catch ex As Exception
            Throw New Exception("進達国出 " + ex.Message, ex)
        Finally
            If IsStreamAlive Then
                st.Close()
            End If
            ' The file was just created by this call, so zero rows always means an empty file, and
            ' it is deleted without checking its length. Any other count is added to the running
            ' total in CHKCNT.
            If OUTCNT = 0 And File.Exists(pPATH) Then
                File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If

            If objRD1 IsNot Nothing Then objRD1.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Appends one 30-field line to pPATH for each selected 繰入金額S row, using the same insurer
    ''' filter and old-number substitution as the 様式 exports.
    ''' </summary>
    Public Function 産FD001国(pPATH As String, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim objRD1 As OdbcDataReader = Nothing
        Dim CnvSQL As String = "" '変換用
        Dim strKEI As String = ""
        Dim Enc As Encoding = Encoding.GetEncoding(932)
        Dim st As StreamWriter
        Dim IsStreamAlive As Boolean = False
        Dim 新保険者番号 As String

        CnvSQL = "SELECT "
        CnvSQL = CnvSQL & " tb1.年度 As tb1_年度"
        CnvSQL = CnvSQL & ",tb1.都道府県番号 As tb1_都道府県番号"
        CnvSQL = CnvSQL & ",tb1.保険者番号 As tb1_保険者番号"
        CnvSQL = CnvSQL & ",tb1.S011 As tb1_S011"
        CnvSQL = CnvSQL & ",tb1.S012 As tb1_S012"
        CnvSQL = CnvSQL & ",tb1.S014 As tb1_S014"
        CnvSQL = CnvSQL & ",tb1.S015 As tb1_S015"
        CnvSQL = CnvSQL & ",tb1.S017 As tb1_S017"
        CnvSQL = CnvSQL & ",tb1.S018 As tb1_S018"
        CnvSQL = CnvSQL & ",tb1.S021 As tb1_S021"
        CnvSQL = CnvSQL & ",tb1.S022 As tb1_S022"
        CnvSQL = CnvSQL & ",tb1.S024 As tb1_S024"
        CnvSQL = CnvSQL & ",tb1.S025 As tb1_S025"
        CnvSQL = CnvSQL & ",tb1.S027 As tb1_S027"
        CnvSQL = CnvSQL & ",tb1.S028 As tb1_S028"
        CnvSQL = CnvSQL & ",tb1.S031 As tb1_S031"
        CnvSQL = CnvSQL & ",tb1.S032 As tb1_S032"
        CnvSQL = CnvSQL & ",tb1.S033 As tb1_S033"
        CnvSQL = CnvSQL & ",tb1.S034 As tb1_S034"
        CnvSQL = CnvSQL & ",tb1.S035 As tb1_S035"
        CnvSQL = CnvSQL & ",tb1.S036 As tb1_S036"
        CnvSQL = CnvSQL & ",tb1.S037 As tb1_S037"
        CnvSQL = CnvSQL & ",tb1.S038 As tb1_S038"
        CnvSQL = CnvSQL & ",tb1.S039 As tb1_S039"
        CnvSQL = CnvSQL & ",tb1.S041 As tb1_S041"
        CnvSQL = CnvSQL & ",tb1.S051 As tb1_S051"

        CnvSQL = CnvSQL & " FROM 繰入金額S    As tb1 "
        CnvSQL = CnvSQL & "     ,県集計保険者 As tb2 "

        CnvSQL = CnvSQL & "  WHERE tb1.年度=tb2.NENDO AND tb1.保険者番号=tb2.HCD AND tb2.DIV='S' AND tb2.集計SEL01=1"
        ' The year and the prefecture are placed into the SQL text as given, with no quote
        ' doubling and no Val.
        CnvSQL = CnvSQL & " AND tb1.年度='" & pﾈﾝﾄﾞ & "'"
        CnvSQL = CnvSQL & " AND tb1.都道府県番号=" & pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & ""
        CnvSQL = CnvSQL & " AND tb1.保険者番号<>0"

        CnvSQL = CnvSQL & " ORDER BY 年度 ASC"
        CnvSQL = CnvSQL & ", 都道府県番号 ASC"
        CnvSQL = CnvSQL & ", 保険者番号 ASC "

        産FD001国 = False

        ' This writer appends, so pPATH may already contain lines from earlier calls.
        st = New StreamWriter(pPATH, True, Enc)
        IsStreamAlive = True
        Try
            OUTCNT = 0
            objRD1 = DBC.ExecuteSql2(CnvSQL)
            If objRD1.HasRows Then
                Do While objRD1.Read()
                    Dim Ｗ対象 As Date = objRD1("tb1_年度")
                    Dim Ｗ年度 As String = objRD1("tb1_年度")
                    Dim Ｗ局番号 As String = objRD1("tb1_都道府県番号")

                    Dim 新保険者番号0 As String = ""
                    新保険者番号0 = Refer("保険者マスタ", "OLDHCD", "HCD=" & objRD1("tb1_保険者番号"))
                    ' An OLDHCD of "0" means there is no old number, so the current number is used
                    ' instead. For example, current insurer 12 gives "012", while an old number of
                    ' 7 gives "007".
                    If 新保険者番号0 = "0" Then 新保険者番号0 = ""
                    新保険者番号 = Val(CStr(If(新保険者番号0 <> "", 新保険者番号0, objRD1("tb1_保険者番号")))).ToString("000")

                    strKEI = ""
                    '要素0
                    strKEI = strKEI & Ｗ対象.ToString("yyyy").Substring(2, 2)
                    '要素1
                    strKEI = strKEI & "," & Val(objRD1("tb1_都道府県番号")).ToString("00")
                    '要素2
                    strKEI = strKEI & "," & 新保険者番号
                    '要素3
                    strKEI = strKEI & "," & objRD1("tb1_S011")
                    '要素4
                    strKEI = strKEI & "," & objRD1("tb1_S012")
                    '要素5
                    strKEI = strKEI & "," & 0
                    '要素6
                    strKEI = strKEI & "," & objRD1("tb1_S014")
                    '要素7
                    strKEI = strKEI & "," & objRD1("tb1_S015")
                    '要素8
                    strKEI = strKEI & "," & 0
                    '要素9
                    strKEI = strKEI & "," & objRD1("tb1_S017")
                    '要素10
                    strKEI = strKEI & "," & objRD1("tb1_S018")
                    '要素11
                    strKEI = strKEI & "," & objRD1("tb1_S021")
                    '要素12
                    strKEI = strKEI & "," & objRD1("tb1_S022")
                    '要素13
                    strKEI = strKEI & "," & 0
                    '要素14
                    strKEI = strKEI & "," & objRD1("tb1_S024")
                    '要素15
                    strKEI = strKEI & "," & objRD1("tb1_S025")
                    '要素16
                    strKEI = strKEI & "," & 0
                    '要素17
                    strKEI = strKEI & "," & objRD1("tb1_S027")
                    '要素18
                    strKEI = strKEI & "," & objRD1("tb1_S028")
                    '要素19
                    strKEI = strKEI & "," & objRD1("tb1_S031")
                    '要素20
                    strKEI = strKEI & "," & objRD1("tb1_S032")
                    '要素21
                    strKEI = strKEI & "," & objRD1("tb1_S033")
                    '要素22
                    strKEI = strKEI & "," & objRD1("tb1_S034")
                    '要素23
                    strKEI = strKEI & "," & objRD1("tb1_S035")
                    '要素24
                    strKEI = strKEI & "," & objRD1("tb1_S036")
                    '要素25
                    strKEI = strKEI & "," & objRD1("tb1_S037")
                    '要素26
                    strKEI = strKEI & "," & objRD1("tb1_S038")
                    '要素27
                    strKEI = strKEI & "," & objRD1("tb1_S039")
                    '要素28
                    strKEI = strKEI & "," & objRD1("tb1_S041")
                    '要素29
                    strKEI = strKEI & "," & objRD1("tb1_S051")

                    ' Values from the reader are written exactly as stored, with no quoting.
                    ' CNM_CUT is applied to the whole line before it is written.
                    st.WriteLine(CNM_CUT(strKEI))

                    OUTCNT += 1
                Loop
            End If

            st.Close()
            IsStreamAlive = False

        Catch ex As Exception
            Throw New Exception("産FD001国 " + ex.Message, ex)
        Finally
            If IsStreamAlive Then
                st.Close()
            End If
            ' The file is deleted only when no rows were written and it is empty. An appended file
            ' that already had content from an earlier call is kept.
            If OUTCNT = 0 And File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If

            If objRD1 IsNot Nothing Then objRD1.Dispose()
        End Try
        ' This returns True on success; every failure comes back as a rethrown exception instead
        ' of False.
        Return True
    End Function

End Class
