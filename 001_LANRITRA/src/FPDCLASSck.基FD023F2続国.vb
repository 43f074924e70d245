' Four export routines each query one 様式23 table through DBC.ExecuteSql2 and write comma-separated
' lines in code page 932 to pPATH. The first routine overwrites the file with one line per insurer
' of a prefecture, as selected through 県集計保険者. The other three append to the file and filter to a
' single insurer, so repeated calls can build up one file. Each routine resets the class-level
' OUTCNT, adds it to CHKCNT at the end, and swaps in the insurer's OLDHCD from 保険者マスタ when that
' value is set and is not "0". Every line passes through CNM_CUT before it is written.
Imports System.IO
Imports System.Text
Imports System.Data.Odbc

Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Writes a new file for the year and prefecture and returns True on success. Any failure is
    ''' rethrown with the method name prefixed to the message.
    ''' </summary>
    Public Function 基FD023F2続国(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String,
                                      ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim wcn As OdbcDataReader = Nothing
        Dim MySql As String = ""
        Dim WW_LINE As String = ""
        Dim SW_SW As Boolean = False
        MySql = "select "
        MySql += " tb1.年度 As tb1_年度"
        MySql += ",tb1.都道府県番号 As tb1_都道府県番号"
        MySql += ",tb1.保険者番号 As tb1_保険者番号"
        MySql += ",tb1.H001 As tb1_H001"
        MySql += ",tb1.H01001 As tb1_H01001"
        MySql += ",tb1.H05601 As tb1_H05601"
        MySql += ",tb1.H05701 As tb1_H05701"
        MySql += ",tb1.H05801 As tb1_H05801"
        MySql += ",tb1.H05901 As tb1_H05901"
        MySql += ",tb1.H06001 As tb1_H06001"
        MySql += ",tb1.H01002 As tb1_H01002"
        MySql += ",tb1.H05602 As tb1_H05602"
        MySql += ",tb1.H05702 As tb1_H05702"
        MySql += ",tb1.H05802 As tb1_H05802"
        MySql += ",tb1.H05902 As tb1_H05902"
        MySql += ",tb1.H06002 As tb1_H06002"
        MySql += ",tb1.H01003 As tb1_H01003"
        MySql += ",tb1.H05603 As tb1_H05603"
        MySql += ",tb1.H05703 As tb1_H05703"
        MySql += ",tb1.H05803 As tb1_H05803"
        MySql += ",tb1.H05903 As tb1_H05903"
        MySql += ",tb1.H06003 As tb1_H06003"
        MySql += ",tb1.H01004 As tb1_H01004"
        MySql += ",tb1.H05604 As tb1_H05604"
        MySql += ",tb1.H05704 As tb1_H05704"
        MySql += ",tb1.H05804 As tb1_H05804"
        MySql += ",tb1.H05904 As tb1_H05904"
        MySql += ",tb1.H06004 As tb1_H06004"
        MySql += ",tb1.H056I As tb1_H056I"
        MySql += ",tb1.H057I As tb1_H057I"
        MySql += ",tb1.H058I As tb1_H058I"
        MySql += ",tb1.H059I As tb1_H059I"
        MySql += ",tb1.H060I As tb1_H060I"
        MySql += " from 様式23HF02N As tb1 "
        ' The inner join plus the DIV and 集計SEL01 filters keep only insurers listed in 県集計保険者 for
        ' the same year with flag 1.
        MySql += " inner join 県集計保険者 As tb2 On tb1.年度 = tb2.NENDO And tb1.保険者番号 = tb2.HCD"
        MySql += "  where  tb2.DIV='K'"
        MySql += "   and   tb2.集計SEL01=1"
        ' Single quotes are doubled so the year text stays one SQL literal. The prefecture goes
        ' through Val, so "13" becomes 13 and non-numeric text becomes 0.
        MySql += "   and   tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        MySql += "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & ""
        ' Rows with insurer number 0 are left out.
        MySql += "   and   tb1.保険者番号<>0 "
        MySql += " ORDER BY tb1.年度 ASC"
        MySql += " , tb1.都道府県番号 ASC"
        MySql += " , tb1.保険者番号 ASC "
        基FD023F2続国 = False
        Dim Sw_param As Encoding = Encoding.GetEncoding(932)
        ' The second argument False overwrites any existing file. The file is created before the
        ' query runs, so it exists even if no rows come back.
        Dim objFile As New StreamWriter(pPATH, False, Sw_param)
        ' SW_SW records that the writer is still open, so Finally closes it only when the Try
        ' block did not get that far.
        SW_SW = True
        Try


            ' OUTCNT is shared state that Finally reads to choose between deleting the file and
            ' adding to CHKCNT.
            OUTCNT = 0
            wcn = DBC.ExecuteSql2(MySql)

            If wcn.HasRows = True Then
                While wcn.Read
                    Dim AA As Date
                    ' The year text is implicitly converted to a Date. Text that cannot be read as
                    ' a date throws here, and the Catch rewraps that exception.
                    AA = pﾈﾝﾄﾞ
                    Dim 旧保険者番号 As String
                    旧保険者番号 = Refer("保険者マスタ", "OLDHCD", "HCD=" & wcn("tb1_保険者番号"))
                    ' "0" counts as "no old number", so the current number is used.
                    If 旧保険者番号 = "0" Then
                        旧保険者番号 = ""
                    End If
                    Dim w保険者番号 As String
                    w保険者番号 = If(旧保険者番号 <> "", 旧保険者番号, wcn("tb1_保険者番号"))

                    WW_LINE = ""
                    ' The two-digit year goes through Val and "00", so a year such as 2005 gives
                    ' "05".
                    WW_LINE += Val(AA.ToString("yy")).ToString("00")
                    WW_LINE += "," & Val(wcn("tb1_都道府県番号")).ToString("00")
                    WW_LINE += "," & Val(w保険者番号).ToString("000")
                    WW_LINE += "," & wcn("tb1_H001")
                    ' Text columns are wrapped in double quotes only when non-empty. An empty
                    ' value leaves an empty field between commas.
                    WW_LINE += "," & If(wcn("tb1_H01001") <> "", """" & wcn("tb1_H01001") & """", "")
                    ' Numeric columns go through Val, so blank or non-numeric text becomes "0",
                    ' and 12.5 stays "12.5".
                    WW_LINE += "," & CStr(Val(wcn("tb1_H05601")))
                    WW_LINE += "," & CStr(Val(wcn("tb1_H05701")))
                    WW_LINE += "," & CStr(Val(wcn("tb1_H05801")))
                    WW_LINE += "," & CStr(Val(wcn("tb1_H05901")))
                    WW_LINE += "," & CStr(Val(wcn("tb1_H06001")))
                    WW_LINE += "," & If(wcn("tb1_H01002") <> "", """" & wcn("tb1_H01002") & """", "")
                    WW_LINE += "," & CStr(Val(wcn("tb1_H05602")))
                    WW_LINE += "," & CStr(Val(wcn("tb1_H05702")))
                    WW_LINE += "," & CStr(Val(wcn("tb1_H05802")))
                    WW_LINE += "," & CStr(Val(wcn("tb1_H05902")))
                    WW_LINE += "," & CStr(Val(wcn("tb1_H06002")))
                    WW_LINE += "," & If(wcn("tb1_H01003") <> "", """" & wcn("tb1_H01003") & """", "")
                    WW_LINE += "," & CStr(Val(wcn("tb1_H05603")))
                    WW_LINE += "," & CStr(Val(wcn("tb1_H05703")))
                    WW_LINE += "," & CStr(Val(wcn("tb1_H05803")))
                    WW_LINE += "," & CStr(Val(wcn("tb1_H05903")))
                    WW_LINE += "," & CStr(Val(wcn("tb1_H06003")))
                    WW_LINE += "," & If(wcn("tb1_H01004") <> "", """" & wcn("tb1_H01004") & """", "")
                    WW_LINE += "," & CStr(Val(wcn("tb1_H05604")))
                    WW_LINE += "," & CStr(Val(wcn("tb1_H05704")))
                    WW_LINE += "," & CStr(Val(wcn("tb1_H05804")))
                    WW_LINE += "," & CStr(Val(wcn("tb1_H05904")))
                    WW_LINE += "," & CStr(Val(wcn("tb1_H06004")))
                    ' The five I-suffixed columns follow the four groups of six columns, giving 33
                    ' fields per line.
                    WW_LINE += "," & CStr(Val(wcn("tb1_H056I")))
                    WW_LINE += "," & CStr(Val(wcn("tb1_H057I")))
                    WW_LINE += "," & CStr(Val(wcn("tb1_H058I")))
                    WW_LINE += "," & CStr(Val(wcn("tb1_H059I")))
                    WW_LINE += "," & CStr(Val(wcn("tb1_H060I")))
                    objFile.WriteLine(CNM_CUT(WW_LINE))
                    OUTCNT += 1
                End While
            End If
            ' The writer is closed before SW_SW is cleared, so Finally does not close it a second
            ' time.
            objFile.Close()
            SW_SW = False
            基FD023F2続国 = True
            Exit Function
        Catch ex As Exception
            Throw New Exception("基FD023F2続国 " & ex.Message, ex)
        Finally
            If SW_SW = True Then objFile.Close()
            ' The file was opened for overwrite, so a run with no rows leaves an empty file, and
            ' that file is removed here. Otherwise the rows written are added to CHKCNT.
            If OUTCNT = 0 And File.Exists(pPATH) Then
                File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            ' The reader is disposed last, whether the routine succeeded or threw.
            If wcn IsNot Nothing Then wcn.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Appends lines for one insurer. pINDX chooses the two-digit column suffix, and p行 becomes the
    ''' row code inside the quoted key.
    ''' </summary>
    Public Function 基FD023F301(ByVal pPATH As String, ByVal pINDX As Integer, ByVal p行 As Integer, ByVal pﾈﾝﾄﾞ As String,
                                     ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim wcn As OdbcDataReader = Nothing
        Dim MySql As String = ""
        Dim WW_LINE As String = ""
        Dim SW_SW As Boolean = False
        'データ取得用SQL文作成
        MySql = "select "
        MySql += " tb1.年度 As tb1_年度"
        MySql += ",tb1.都道府県番号 As tb1_都道府県番号"
        MySql += ",tb1.保険者番号 As tb1_保険者番号"
        ' pINDX 3 selects H01003. The alias has no suffix, so the reads below do not depend on
        ' pINDX.
        MySql += ",tb1.H010" & pINDX.ToString("00") & " As tb1_H010"
        MySql += ",tb1.H071" & pINDX.ToString("00") & " As tb1_H071"
        MySql += ",tb1.H078" & pINDX.ToString("00") & " As tb1_H078"
        MySql += ",tb1.H079" & pINDX.ToString("00") & " As tb1_H079"
        MySql += ",tb1.H080" & pINDX.ToString("00") & " As tb1_H080"
        MySql += " from 様式23HF03 As tb1 "
        MySql += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        MySql += "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & ""
        MySql += "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ) & ""
        MySql += " ORDER BY 年度 ASC"
        MySql += " , 都道府県番号 ASC"
        MySql += " , 保険者番号 ASC "
        基FD023F301 = False
        Dim Sw_param As Encoding = Encoding.GetEncoding(932)
        ' The second argument True appends, so lines from earlier calls on the same path are kept.
        Dim objFile As New StreamWriter(pPATH, True, Sw_param)
        SW_SW = True
        Try
            OUTCNT = 0
            wcn = DBC.ExecuteSql2(MySql)

            If wcn.HasRows = True Then
                While wcn.Read
                    ' The stored 年度 value is converted to a Date to extract the year digits.
                    Dim Aa As Date = wcn("tb1_年度")
                    Dim Bb As String = wcn("tb1_年度")
                    Dim Cc As String = wcn("tb1_都道府県番号")
                    Dim 旧保険者番号 As String
                    旧保険者番号 = Refer("保険者マスタ", "OLDHCD", "HCD=" & wcn("tb1_保険者番号"))
                    If 旧保険者番号 = "0" Then
                        旧保険者番号 = ""
                    End If
                    Dim w保険者番号 As String
                    w保険者番号 = If(旧保険者番号 <> "", 旧保険者番号, wcn("tb1_保険者番号"))
                    ' Normalises the chosen number to at least three digits before it goes into
                    ' the key.
                    w保険者番号 = Val(w保険者番号).ToString("000")

                    Dim w行 As String = p行.ToString("00")
                    WW_LINE = ""
                    ' The key is built from "3F3", the row, the year's last two digits, the
                    ' prefecture and the insurer. For example, row 5, year 2023, prefecture 13 and
                    ' insurer 7 give "3F3052313007", written with its quotes.
                    WW_LINE += """" & "3F3" & w行 & Aa.ToString("yyyy").Substring(2, 2) & Val(wcn("tb1_都道府県番号")).ToString("00") & w保険者番号 & """"
                    ' The H010 text is always quoted, even when empty, unlike the conditional
                    ' quoting in the first routine.
                    WW_LINE += ",""" & wcn("tb1_H010") & """"
                    ' Fix drops the fraction toward zero, so 12.7 becomes 12 and -3.5 becomes -3.
                    WW_LINE += "," & Fix(wcn("tb1_H071"))
                    WW_LINE += "," & Fix(wcn("tb1_H078"))
                    WW_LINE += "," & Fix(wcn("tb1_H079"))
                    WW_LINE += "," & Fix(wcn("tb1_H080"))
                    objFile.WriteLine(CNM_CUT(WW_LINE))
                    OUTCNT += 1
                End While
            End If
            objFile.Close()
            SW_SW = False

            ' Leaving through GoTo still runs Finally before p_exit sets the result.
            GoTo p_exit

        Catch ex As Exception
            Throw New Exception("基FD023F301 " & ex.Message, ex)
        Finally
            If SW_SW = True Then objFile.Close()
            ' The file was opened for appending, so a call with no matching row deletes the file
            ' only when it is still empty, keeping rows earlier calls wrote to it.
            If OUTCNT = 0 And File.Exists(pPATH) AndAlso New FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            If wcn IsNot Nothing Then wcn.Dispose()
        End Try
' Reached only on success, because the Catch always rethrows.
p_exit:
        基FD023F301 = True
    End Function

    ''' <summary>
    ''' Same flow as 基FD023F301 but reads the H081 and H088–H090 column family for the chosen
    ''' suffix.
    ''' </summary>
    Public Function 基FD023F302(ByVal pPATH As String, ByVal pINDX As Integer, ByVal p行 As Integer, ByVal pﾈﾝﾄﾞ As String,
                                     ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim wcn As OdbcDataReader = Nothing
        Dim MySql As String = ""
        Dim WW_LINE As String = ""
        Dim SW_SW As Boolean = False
        'データ取得用SQL文作成
        MySql = "select "
        MySql += " tb1.年度 As tb1_年度"
        MySql += ",tb1.都道府県番号 As tb1_都道府県番号"
        MySql += ",tb1.保険者番号 As tb1_保険者番号"
        MySql += ",tb1.H081" & pINDX.ToString("00") & " As tb1_H081"
        MySql += ",tb1.H088" & pINDX.ToString("00") & " As tb1_H088"
        MySql += ",tb1.H089" & pINDX.ToString("00") & " As tb1_H089"
        MySql += ",tb1.H090" & pINDX.ToString("00") & " As tb1_H090"
        MySql += " from 様式23HF03 As tb1 "
        MySql += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        MySql += "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & ""
        MySql += "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ) & ""
        MySql += " ORDER BY 年度 ASC"
        MySql += " , 都道府県番号 ASC"
        MySql += " , 保険者番号 ASC "
        基FD023F302 = False
        Dim Sw_param As Encoding = Encoding.GetEncoding(932)
        Dim objFile As New StreamWriter(pPATH, True, Sw_param)
        SW_SW = True
        Try


            OUTCNT = 0
            wcn = DBC.ExecuteSql2(MySql)

            If wcn.HasRows = True Then
                While wcn.Read
                    Dim Aa As Date = wcn("tb1_年度")
                    Dim Bb As String = wcn("tb1_年度")
                    Dim Cc As String = wcn("tb1_都道府県番号")
                    Dim 旧保険者番号 As String
                    旧保険者番号 = Refer("保険者マスタ", "OLDHCD", "HCD=" & wcn("tb1_保険者番号"))
                    If 旧保険者番号 = "0" Then
                        旧保険者番号 = ""
                    End If
                    Dim w保険者番号 As String
                    w保険者番号 = If(旧保険者番号 <> "", 旧保険者番号, wcn("tb1_保険者番号"))
                    w保険者番号 = Val(w保険者番号).ToString("000")

                    Dim w行 As String = p行.ToString("00")
                    WW_LINE = ""
                    WW_LINE += """" & "3F3" & w行 & Aa.ToString("yyyy").Substring(2, 2) & Val(wcn("tb1_都道府県番号")).ToString("00") & w保険者番号 & """"
                    ' A fixed 0 sits where the other routine writes the quoted H010 text, so both
                    ' routines produce six fields per line.
                    WW_LINE += "," & 0
                    WW_LINE += "," & Fix(wcn("tb1_H081"))
                    WW_LINE += "," & Fix(wcn("tb1_H088"))
                    WW_LINE += "," & Fix(wcn("tb1_H089"))
                    WW_LINE += "," & Fix(wcn("tb1_H090"))
                    objFile.WriteLine(CNM_CUT(WW_LINE))
                    OUTCNT += 1
                End While
            End If
            objFile.Close()
            SW_SW = False

            GoTo p_exit

        Catch ex As Exception
            Throw New Exception("基FD023F302 " & ex.Message, ex)
        Finally
            If SW_SW = True Then objFile.Close()
            ' Same rule as in 基FD023F301: the appended file is deleted only when no row was
            ' written and the file is still empty.
            If OUTCNT = 0 And File.Exists(pPATH) AndAlso New FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            If wcn IsNot Nothing Then wcn.Dispose()
        End Try
p_exit:
        基FD023F302 = True
    End Function

    ''' <summary>
    ''' Appends one line per matching row carrying only the 入力フラグ value for the insurer.
    ''' </summary>
    Public Function 基FD023F303(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String,
                                     ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim wcn As OdbcDataReader = Nothing
        Dim MySql As String = ""
        Dim WW_LINE As String = ""
        Dim SW_SW As Boolean = False
        'データ取得用SQL文作成
        MySql = "select "
        MySql += " tb1.年度 As tb1_年度"
        MySql += ",tb1.都道府県番号 As tb1_都道府県番号"
        MySql += ",tb1.保険者番号 As tb1_保険者番号"
        MySql += ",tb1.入力フラグ As tb1_入力フラグ"
        MySql += " from 様式23HF03 As tb1 "
        MySql += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        MySql += "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & ""
        MySql += "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ) & ""
        MySql += " ORDER BY 年度 ASC"
        MySql += " , 都道府県番号 ASC"
        MySql += " , 保険者番号 ASC "
        基FD023F303 = False
        Dim Sw_param As Encoding = Encoding.GetEncoding(932)
        Dim objFile As New StreamWriter(pPATH, True, Sw_param)
        SW_SW = True
        Try
            OUTCNT = 0
            wcn = DBC.ExecuteSql2(MySql)

            If wcn.HasRows = True Then
                While wcn.Read
                    Dim Aa As Date = wcn("tb1_年度")
                    Dim Bb As String = wcn("tb1_年度")
                    Dim Cc As String = wcn("tb1_都道府県番号")
                    Dim 旧保険者番号 As String
                    旧保険者番号 = Refer("保険者マスタ", "OLDHCD", "HCD=" & wcn("tb1_保険者番号"))
                    If 旧保険者番号 = "0" Then
                        旧保険者番号 = ""
                    End If
                    Dim w保険者番号 As String
                    w保険者番号 = If(旧保険者番号 <> "", 旧保険者番号, wcn("tb1_保険者番号"))
                    w保険者番号 = Val(w保険者番号).ToString("000")

                    WW_LINE = ""
                    ' The row part of the key is fixed at "09". For example, year 2023, prefecture
                    ' 13 and insurer 7 give "3F309231300 7" without the space, that is
                    ' "3F3092313007".
                    WW_LINE += """" & "3F309" & Aa.ToString("yyyy").Substring(2, 2) & Val(wcn("tb1_都道府県番号")).ToString("00") & w保険者番号 & """"
                    ' The flag is written unquoted and without conversion.
                    WW_LINE += "," & wcn("tb1_入力フラグ")
                    objFile.WriteLine(CNM_CUT(WW_LINE))
                    OUTCNT += 1
                End While
            End If
            objFile.Close()
            SW_SW = False

            GoTo p_exit

        Catch ex As Exception
            Throw New Exception("基FD023F303 " & ex.Message, ex)
        Finally
            If SW_SW = True Then objFile.Close()
            ' Deletion again requires both zero rows and an empty file, so an appended file from
            ' earlier calls survives.
            If OUTCNT = 0 And File.Exists(pPATH) AndAlso New FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            If wcn IsNot Nothing Then wcn.Dispose()
        End Try
p_exit:
        基FD023F303 = True
    End Function
End Class
