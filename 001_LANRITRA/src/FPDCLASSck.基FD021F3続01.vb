' Each of the five methods queries rows from a 様式21 table that match one 年度, 都道府県番号 and 保険者番号 and
' appends one CSV line per row to the file at pPATH, using code page 932. Every line starts with a
' quoted key built the same way: "1F7", a two-digit line number, the year's last two digits, the
' prefecture number and a three-digit insurer code. The insurer code is resolved through 保険者マスタ.
' The methods share OUTCNT, which each call resets and then counts its rows in, and CHKCNT, which
' keeps adding those counts across calls, so a caller can run several of them into one file and
' read the running total afterwards.
Imports System.Data.Odbc
Imports CHKIB.ModuleCHKIB
Imports CHKIB.ModuleCHKOUT

Partial Public Class FPDCLASSck

#Region "基FD021F3続"

#Region "基FD021F3続01"
    ''' <summary>
    ''' Writes the H010/H071/H078/H079/H080 columns from 様式21HF3N, with pINDX picking the column set
    ''' and p行 going into the key. Because any exception is rethrown, the function returns True
    ''' whenever it returns at all, so the False assigned below is never seen by a caller.
    ''' </summary>
    Public Function 基FD021F3続01(pPATH As String,
                             pINDX As Integer,
                             p行 As Integer,
                             pﾈﾝﾄﾞ As String,
                             pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String,
                             pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim myReader As OdbcDataReader = Nothing
        Dim SQLtxt As String = ""

        Dim WW_LINEstr As String = ""

        Dim WW_PrintFLG As Boolean = False
        SQLtxt = "select "
        SQLtxt &= " tb1.年度 As tb1_年度"
        SQLtxt &= ",tb1.都道府県番号 As tb1_都道府県番号"
        SQLtxt &= ",tb1.保険者番号 As tb1_保険者番号"

        ' pINDX is padded to at least two digits and appended to each column prefix, e.g. pINDX=3
        ' selects H01003 and H07103. The alias drops the suffix, so the row-reading code stays the
        ' same for every pINDX.
        SQLtxt &= ",tb1.H010" & pINDX.ToString("00") & " As tb1_H010"
        SQLtxt &= ",tb1.H071" & pINDX.ToString("00") & " As tb1_H071"
        SQLtxt &= ",tb1.H078" & pINDX.ToString("00") & " As tb1_H078"
        SQLtxt &= ",tb1.H079" & pINDX.ToString("00") & " As tb1_H079"
        SQLtxt &= ",tb1.H080" & pINDX.ToString("00") & " As tb1_H080"

        SQLtxt &= " from 様式21HF3N As tb1 "
        ' The year is embedded as a quoted literal with single quotes doubled, while both numbers
        ' go through Val. Val reads leading digits only, so "13" stays 13, "12a" becomes 12 and an
        ' empty string becomes 0.
        SQLtxt &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " &
                                  "  and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) &
                                  "  and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        ' All three ORDER BY columns are already fixed by the WHERE clause, so this sort does not
        ' order several rows that match the same keys.
        SQLtxt &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        '★SQL

        基FD021F3続01 = False
        'CSV書き込み設定 
        Dim WW_ENC As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        ' The writer is opened in append mode before the Try. A failure to open therefore reaches
        ' the caller unwrapped, and OUTCNT and CHKCNT are left untouched.
        Dim objfile As New System.IO.StreamWriter(pPATH, True, WW_ENC)


        '一覧
        WW_PrintFLG = True

        Try
            ' Reset per call so that the Finally block sees only this call's rows, both for the
            ' empty-file check and for the amount added to CHKCNT.
            OUTCNT = 0
            myReader = DBC.ExecuteSql2(SQLtxt)
            If myReader.HasRows Then
                Do While myReader.Read

                    Dim WW_OUTREC_TMP As String = ""
                    Dim WW_RESULT_ As String = C_ERROR_STATUS.C_NORMAL_STATUS

                    ' The 年度 value must convert to Date here. Only the last two digits of its
                    ' four-digit year reach the key, e.g. a year of 2021 gives "21".
                    Dim wYMD As Date = myReader("tb1_年度")
                    Dim wYMDstr As String = myReader("tb1_年度")

                    Dim wTDSKN_NO As String = myReader("tb1_都道府県番号")
                    ' The OLDHCD stored for this insurer in 保険者マスタ takes priority. A result of "0"
                    ' is treated like an empty one, so the row's own 保険者番号 is used instead.
                    Dim wHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & myReader("tb1_保険者番号"))
                    If wHCD = "0" Then
                        wHCD = ""
                    End If

                    ' Val then "000" pads the chosen code to at least three digits, e.g. 7 becomes
                    ' "007" and 123 stays "123". Text with no leading digits becomes "000".
                    Dim wHCDstr As String = Val(If(wHCD = "", myReader("tb1_保険者番号"), wHCD)).ToString("000")

                    Dim wLINEstr As String = p行.ToString("00")


                    WW_LINEstr = ""

                    ' Worked example: p行=5, year 2021, prefecture 13, insurer code 7 gives the
                    ' quoted key "1F7052113007". The prefecture is padded to two digits, so 5
                    ' becomes "05".
                    WW_LINEstr &= """1F7" & wLINEstr & wYMD.ToString("yyyy").Substring(2, 2) & Val(myReader("tb1_都道府県番号")).ToString("00") & wHCDstr & """"

                    ' The text field is wrapped in double quotes, and any quote inside it is
                    ' doubled, so commas or quotes in the value do not split the CSV field.
                    WW_LINEstr &= ",""" & myReader("tb1_H010").ToString().Replace("""", """""") & """"
                    ' Fix truncates toward zero, so 12.7 is written as 12 and -3.5 as -3, leaving
                    ' whole numbers only in these four fields.
                    WW_LINEstr &= "," & Fix(myReader("tb1_H071"))
                    WW_LINEstr &= "," & Fix(myReader("tb1_H078"))
                    WW_LINEstr &= "," & Fix(myReader("tb1_H079"))
                    WW_LINEstr &= "," & Fix(myReader("tb1_H080"))

                    ''CSV出力
                    objfile.WriteLine(CNM_CUT(WW_LINEstr))

                    OUTCNT = OUTCNT + 1
                Loop
            End If
            'CSV出力
            objfile.Close()
            WW_PrintFLG = False

        Catch ex As Exception
            ' The message is prefixed with the method name and the original exception is kept as
            ' the inner one, so the caller can tell which of the five methods failed.
            Throw New Exception("基FD021F3続01 " & ex.Message, ex)
        Finally

            ' The flag is cleared only after the normal Close in the Try. The writer is therefore
            ' closed here only when an exception left it open, and never closed twice.
            If WW_PrintFLG = True Then
                objfile.Close()
            End If

            ' The writer opened in append mode, so when this call writes no rows the file at pPATH
            ' is deleted only while it is empty, keeping rows earlier calls appended to it. Otherwise this call's
            ' count is added to CHKCNT. This also runs after an exception, with OUTCNT holding the
            ' rows written before it.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If


            ' The reader stays Nothing if ExecuteSql2 threw before assigning it, hence the check
            ' before Dispose.
            If myReader IsNot Nothing Then myReader.Dispose()

        End Try

        基FD021F3続01 = True
    End Function
#End Region
#Region "基FD021F3続02"
    ''' <summary>
    ''' Same flow as 基FD021F3続01 over the H081/H088/H089/H090 columns of 様式21HF3N. It uses the same
    ''' pINDX suffix and p行 key rules, and it also returns True whenever it returns.
    ''' </summary>
    Public Function 基FD021F3続02(pPATH As String,
                             pINDX As Integer,
                             p行 As Integer,
                             pﾈﾝﾄﾞ As String,
                             pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String,
                             pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim myReader As OdbcDataReader = Nothing
        Dim SQLtxt As String = ""

        Dim WW_LINEstr As String = ""

        Dim WW_PrintFLG As Boolean = False
        SQLtxt = "select "
        SQLtxt &= " tb1.年度 As tb1_年度"
        SQLtxt &= ",tb1.都道府県番号 As tb1_都道府県番号"
        SQLtxt &= ",tb1.保険者番号 As tb1_保険者番号"

        ' As above, e.g. pINDX=12 selects H08112 and the other three columns with suffix 12 under
        ' fixed aliases.
        SQLtxt &= ",tb1.H081" & pINDX.ToString("00") & " As tb1_H081"
        SQLtxt &= ",tb1.H088" & pINDX.ToString("00") & " As tb1_H088"
        SQLtxt &= ",tb1.H089" & pINDX.ToString("00") & " As tb1_H089"
        SQLtxt &= ",tb1.H090" & pINDX.ToString("00") & " As tb1_H090"

        SQLtxt &= " from 様式21HF3N As tb1 "
        SQLtxt &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " &
                                  "  and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) &
                                  "  and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        SQLtxt &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        '★SQL

        基FD021F3続02 = False
        'CSV書き込み設定 
        Dim WW_ENC As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim objfile As New System.IO.StreamWriter(pPATH, True, WW_ENC)


        '一覧
        WW_PrintFLG = True

        Try
            OUTCNT = 0
            myReader = DBC.ExecuteSql2(SQLtxt)
            If myReader.HasRows Then
                Do While myReader.Read

                    Dim WW_OUTREC_TMP As String = ""
                    Dim WW_RESULT_ As String = C_ERROR_STATUS.C_NORMAL_STATUS

                    Dim wYMD As Date = myReader("tb1_年度")
                    Dim wYMDstr As String = myReader("tb1_年度")

                    Dim wTDSKN_NO As String = myReader("tb1_都道府県番号")
                    Dim wHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & myReader("tb1_保険者番号"))
                    If wHCD = "0" Then
                        wHCD = ""
                    End If

                    Dim wHCDstr As String = Val(If(wHCD = "", myReader("tb1_保険者番号"), wHCD)).ToString("000")

                    Dim wLINEstr As String = p行.ToString("00")


                    WW_LINEstr = ""

                    WW_LINEstr &= """1F7" & wLINEstr & wYMD.ToString("yyyy").Substring(2, 2) & Val(myReader("tb1_都道府県番号")).ToString("00") & wHCDstr & """"

                    ' A literal 0 takes the place of the quoted text field written by 基FD021F3続01.
                    ' Each line keeps six fields: the key, this 0 and four truncated numbers.
                    WW_LINEstr &= "," & 0
                    ' Truncated toward zero with Fix, as in 基FD021F3続01.
                    WW_LINEstr &= "," & Fix(myReader("tb1_H081"))
                    WW_LINEstr &= "," & Fix(myReader("tb1_H088"))
                    WW_LINEstr &= "," & Fix(myReader("tb1_H089"))
                    WW_LINEstr &= "," & Fix(myReader("tb1_H090"))

                    ''CSV出力
                    objfile.WriteLine(CNM_CUT(WW_LINEstr))

                    OUTCNT = OUTCNT + 1
                Loop
            End If
            'CSV出力
            objfile.Close()
            WW_PrintFLG = False

        Catch ex As Exception
            ' Wrapped with this method's name so the failing method can be identified.
            Throw New Exception("基FD021F3続02 " & ex.Message, ex)
        Finally

            If WW_PrintFLG = True Then
                objfile.Close()
            End If

            ' This applies the same empty-file rule as 基FD021F3続01. The And and AndAlso operators
            ' evaluate left to right, so FileInfo is built only after File.Exists has returned
            ' True.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If


            If myReader IsNot Nothing Then myReader.Dispose()

        End Try

        基FD021F3続02 = True
    End Function
#End Region
#Region "基FD021F3続03"
    ''' <summary>
    ''' Reads the H091/H098/H099/H100 columns, but from 様式21HF32N rather than 様式21HF3N. Its
    ''' parameters, key and six-field layout match 基FD021F3続02.
    ''' </summary>
    Public Function 基FD021F3続03(pPATH As String,
                             pINDX As Integer,
                             p行 As Integer,
                             pﾈﾝﾄﾞ As String,
                             pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String,
                             pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim myReader As OdbcDataReader = Nothing
        Dim SQLtxt As String = ""

        Dim WW_LINEstr As String = ""

        Dim WW_PrintFLG As Boolean = False
        SQLtxt = "select "
        SQLtxt &= " tb1.年度 As tb1_年度"
        SQLtxt &= ",tb1.都道府県番号 As tb1_都道府県番号"
        SQLtxt &= ",tb1.保険者番号 As tb1_保険者番号"
        SQLtxt &= ",tb1.H091" & pINDX.ToString("00") & " As tb1_H091"
        SQLtxt &= ",tb1.H098" & pINDX.ToString("00") & " As tb1_H098"
        SQLtxt &= ",tb1.H099" & pINDX.ToString("00") & " As tb1_H099"
        SQLtxt &= ",tb1.H100" & pINDX.ToString("00") & " As tb1_H100"
        ' The rest of the query is identical to the other methods. Only this table name and the
        ' selected columns change.
        SQLtxt &= " from 様式21HF32N As tb1 "
        SQLtxt &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " &
                                  "  and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) &
                                  "  and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        SQLtxt &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        '★SQL

        基FD021F3続03 = False
        'CSV書き込み設定 
        Dim WW_ENC As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim objfile As New System.IO.StreamWriter(pPATH, True, WW_ENC)


        '一覧
        WW_PrintFLG = True

        Try
            OUTCNT = 0
            myReader = DBC.ExecuteSql2(SQLtxt)
            If myReader.HasRows Then
                Do While myReader.Read

                    Dim WW_OUTREC_TMP As String = ""
                    Dim WW_RESULT_ As String = C_ERROR_STATUS.C_NORMAL_STATUS

                    Dim wYMD As Date = myReader("tb1_年度")
                    Dim wYMDstr As String = myReader("tb1_年度")

                    Dim wTDSKN_NO As String = myReader("tb1_都道府県番号")
                    Dim wHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & myReader("tb1_保険者番号"))
                    If wHCD = "0" Then
                        wHCD = ""
                    End If

                    Dim wHCDstr As String = Val(If(wHCD = "", myReader("tb1_保険者番号"), wHCD)).ToString("000")

                    Dim wLINEstr As String = p行.ToString("00")


                    WW_LINEstr = ""

                    WW_LINEstr &= """1F7" & wLINEstr & wYMD.ToString("yyyy").Substring(2, 2) & Val(myReader("tb1_都道府県番号")).ToString("00") & wHCDstr & """"

                    ' A literal 0 holds the second field so the layout stays the same six fields
                    ' as in 基FD021F3続02.
                    WW_LINEstr &= "," & 0
                    ' Unlike the first two methods, these values are not passed through Fix. Each
                    ' is concatenated in its string conversion, so any fractional digits are
                    ' written out rather than truncated.
                    WW_LINEstr &= "," & myReader("tb1_H091")
                    WW_LINEstr &= "," & myReader("tb1_H098")
                    WW_LINEstr &= "," & myReader("tb1_H099")
                    WW_LINEstr &= "," & myReader("tb1_H100")

                    ''CSV出力
                    objfile.WriteLine(CNM_CUT(WW_LINEstr))

                    OUTCNT = OUTCNT + 1
                Loop
            End If
            'CSV出力
            objfile.Close()
            WW_PrintFLG = False

        Catch ex As Exception
            ' Wrapped with this method's name, keeping the original exception as the inner one.
            Throw New Exception("基FD021F3続03 " & ex.Message, ex)
        Finally

            If WW_PrintFLG = True Then
                objfile.Close()
            End If

            ' Same empty-file rule as 基FD021F3続01. When rows were written, or the file already had
            ' content, this call's count is added to CHKCNT.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If


            If myReader IsNot Nothing Then myReader.Dispose()

        End Try

        基FD021F3続03 = True
    End Function
#End Region
#Region "基FD021F3続04"
    ''' <summary>
    ''' Same as 基FD021F3続03 over the H101/H108/H109/H110 columns of 様式21HF32N, writing values
    ''' without Fix. It returns True whenever it returns.
    ''' </summary>
    Public Function 基FD021F3続04(pPATH As String,
                             pINDX As Integer,
                             p行 As Integer,
                             pﾈﾝﾄﾞ As String,
                             pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String,
                             pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim myReader As OdbcDataReader = Nothing
        Dim SQLtxt As String = ""

        Dim WW_LINEstr As String = ""

        Dim WW_PrintFLG As Boolean = False
        SQLtxt = "select "
        SQLtxt &= " tb1.年度 As tb1_年度"
        SQLtxt &= ",tb1.都道府県番号 As tb1_都道府県番号"
        SQLtxt &= ",tb1.保険者番号 As tb1_保険者番号"

        SQLtxt &= ",tb1.H101" & pINDX.ToString("00") & " As tb1_H101"
        SQLtxt &= ",tb1.H108" & pINDX.ToString("00") & " As tb1_H108"
        SQLtxt &= ",tb1.H109" & pINDX.ToString("00") & " As tb1_H109"
        SQLtxt &= ",tb1.H110" & pINDX.ToString("00") & " As tb1_H110"

        ' Same table as 基FD021F3続03, so both methods' lines come from the same matching rows.
        SQLtxt &= " from 様式21HF32N As tb1 "
        SQLtxt &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " &
                                  "  and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) &
                                  "  and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        SQLtxt &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        '★SQL

        基FD021F3続04 = False
        'CSV書き込み設定 
        Dim WW_ENC As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim objfile As New System.IO.StreamWriter(pPATH, True, WW_ENC)


        '一覧
        WW_PrintFLG = True

        Try
            OUTCNT = 0
            myReader = DBC.ExecuteSql2(SQLtxt)
            If myReader.HasRows Then
                Do While myReader.Read

                    Dim WW_OUTREC_TMP As String = ""
                    Dim WW_RESULT_ As String = C_ERROR_STATUS.C_NORMAL_STATUS

                    Dim wYMD As Date = myReader("tb1_年度")
                    Dim wYMDstr As String = myReader("tb1_年度")

                    Dim wTDSKN_NO As String = myReader("tb1_都道府県番号")
                    Dim wHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & myReader("tb1_保険者番号"))
                    If wHCD = "0" Then
                        wHCD = ""
                    End If

                    Dim wHCDstr As String = Val(If(wHCD = "", myReader("tb1_保険者番号"), wHCD)).ToString("000")

                    Dim wLINEstr As String = p行.ToString("00")


                    WW_LINEstr = ""

                    WW_LINEstr &= """1F7" & wLINEstr & wYMD.ToString("yyyy").Substring(2, 2) & Val(myReader("tb1_都道府県番号")).ToString("00") & wHCDstr & """"

                    ' The placeholder 0 keeps the second field aligned with the other methods'
                    ' lines.
                    WW_LINEstr &= "," & 0
                    ' These four values are written untruncated, as in 基FD021F3続03.
                    WW_LINEstr &= "," & myReader("tb1_H101")
                    WW_LINEstr &= "," & myReader("tb1_H108")
                    WW_LINEstr &= "," & myReader("tb1_H109")
                    WW_LINEstr &= "," & myReader("tb1_H110")

                    ''CSV出力
                    objfile.WriteLine(CNM_CUT(WW_LINEstr))

                    OUTCNT = OUTCNT + 1
                Loop
            End If
            'CSV出力
            objfile.Close()
            WW_PrintFLG = False

        Catch ex As Exception
            ' Wrapped with this method's name so the failing method can be identified.
            Throw New Exception("基FD021F3続04 " & ex.Message, ex)
        Finally

            If WW_PrintFLG = True Then
                objfile.Close()
            End If

            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If


            If myReader IsNot Nothing Then myReader.Dispose()

        End Try

        基FD021F3続04 = True
    End Function
#End Region
#Region "基FD021F3続05"
    ''' <summary>
    ''' Writes a single 入力フラグ value per matching row of 様式21HF32N. It takes no pINDX or p行 because
    ''' the column has no suffix and the line number is fixed in the key.
    ''' </summary>
    Public Function 基FD021F3続05(pPATH As String,
                             pﾈﾝﾄﾞ As String,
                             pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String,
                             pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim myReader As OdbcDataReader = Nothing
        Dim SQLtxt As String = ""

        Dim WW_LINEstr As String = ""

        Dim WW_PrintFLG As Boolean = False
        SQLtxt = "select "
        SQLtxt &= " tb1.年度 As tb1_年度"
        SQLtxt &= ",tb1.都道府県番号 As tb1_都道府県番号"
        SQLtxt &= ",tb1.保険者番号 As tb1_保険者番号"

        ' The only data column selected. There is no pINDX suffix here, unlike the other four
        ' methods.
        SQLtxt &= ",tb1.入力フラグ As tb1_入力フラグ"

        SQLtxt &= " from 様式21HF32N As tb1 "
        SQLtxt &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " &
                                  "  and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) &
                                  "  and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        SQLtxt &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        '★SQL

        基FD021F3続05 = False
        'CSV書き込み設定 
        Dim WW_ENC As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim objfile As New System.IO.StreamWriter(pPATH, True, WW_ENC)


        '一覧
        WW_PrintFLG = True

        Try
            OUTCNT = 0
            myReader = DBC.ExecuteSql2(SQLtxt)
            If myReader.HasRows Then
                Do While myReader.Read

                    Dim WW_OUTREC_TMP As String = ""
                    Dim WW_RESULT_ As String = C_ERROR_STATUS.C_NORMAL_STATUS

                    Dim wYMD As Date = myReader("tb1_年度")
                    Dim wYMDstr As String = myReader("tb1_年度")

                    Dim wTDSKN_NO As String = myReader("tb1_都道府県番号")
                    Dim wHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & myReader("tb1_保険者番号"))
                    If wHCD = "0" Then
                        wHCD = ""
                    End If

                    Dim wHCDstr As String = Val(If(wHCD = "", myReader("tb1_保険者番号"), wHCD)).ToString("000")

                    WW_LINEstr = ""

                    ' The line number is hard-coded as 17. For example, year 2021, prefecture 13
                    ' and insurer code 7 give the key "1F717211 3007" without the space, i.e.
                    ' "1F717211300 7" joined as "1F7172113007".
                    WW_LINEstr &= """1F717" & wYMD.ToString("yyyy").Substring(2, 2) & Val(myReader("tb1_都道府県番号")).ToString("00") & wHCDstr & """"
                    ' Each line has only two fields: the key and the flag as its string
                    ' conversion, unquoted and untruncated.
                    WW_LINEstr &= "," & myReader("tb1_入力フラグ")

                    ''CSV出力
                    objfile.WriteLine(CNM_CUT(WW_LINEstr))

                    OUTCNT = OUTCNT + 1
                Loop
            End If
            'CSV出力
            objfile.Close()
            WW_PrintFLG = False

        Catch ex As Exception
            ' Wrapped with this method's name, keeping the original exception as the inner one.
            Throw New Exception("基FD021F3続05 " & ex.Message, ex)
        Finally

            If WW_PrintFLG = True Then
                objfile.Close()
            End If

            ' Same empty-file rule as 基FD021F3続01: the file is removed only when it is empty and
            ' this call wrote nothing.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If


            ' Disposed only when ExecuteSql2 got as far as returning a reader.
            If myReader IsNot Nothing Then myReader.Dispose()

        End Try

        基FD021F3続05 = True
    End Function
#End Region

#End Region
End Class
