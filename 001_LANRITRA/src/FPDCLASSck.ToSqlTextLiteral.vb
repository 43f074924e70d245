' Exports rows of yearly per-insurer summary tables as comma-separated lines appended to a
' caller-named file in code page 932. Each public method runs one SELECT filtered by year,
' prefecture number and insurer number. It picks its column variants by appending the two-digit
' pINDX to fixed column stems. It then writes one line per row, led by a quoted key built from p行,
' the year, the prefecture and a three-digit insurer number resolved through 保険者マスタ. Two private
' helpers turn the filter arguments into SQL literals. Each method resets OUTCNT, adds it to
' CHKCNT afterwards, and deletes the file if it is left empty.
Option Strict Off
Imports System
Imports System.Linq
Imports System.Web
Imports System.Data.SqlClient
Imports System.Data.Odbc

Imports System.Text
Imports System.IO
Imports System.Math
Imports System.Globalization


Partial Public Class FPDCLASSck

    ' Add 2017/06/29 期間抽出

    Private Shared Function ToSqlTextLiteral(ByVal value As String) As String
        ' Produces a quoted SQL string literal by doubling each embedded single quote, so ab'c
        ' becomes 'ab''c'; a Nothing argument becomes the empty literal ''.
        Return "'" & If(value, "").Replace("'", "''") & "'"
    End Function

    ''' <summary>
    ''' Accepts only text that parses as a 64-bit integer under NumberStyles.Integer (surrounding
    ''' spaces and a leading sign allowed) and emits the normalised digits, so " 013" becomes 13.
    ''' Any other text throws FormatException or OverflowException. The query is built before the
    ''' Try, so that exception reaches the caller unwrapped.
    ''' </summary>
    Private Shared Function ToSqlIntegerLiteral(ByVal value As String) As String
        Return Long.Parse(value, NumberStyles.Integer, CultureInfo.InvariantCulture).ToString(CultureInfo.InvariantCulture)
    End Function

    ' Add 2019/06/18
    Public Function 基FD022F1続01(ByVal pPATH As String, ByVal pINDX As Integer, ByVal p行 As Integer,
                                        ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        ' Starts as Nothing so the Finally block can tell whether the query ran before disposing
        ' the reader.
        Dim DBR As System.Data.Odbc.OdbcDataReader = Nothing
        Dim SQLSTR As String = ""    '' SQL文
        Dim WK年度 As DateTime
        Dim OFILE As String = ""

        Dim 都道府県番号 As String = ""
        Dim 保険者番号 As String = ""

        Dim sw As StreamWriter

        Dim iFlgOpen As Boolean = False

        SQLSTR = "select "
        SQLSTR &= " tb1.年度 As tb1_年度"
        SQLSTR &= ",tb1.都道府県番号 As tb1_都道府県番号"
        SQLSTR &= ",tb1.保険者番号 As tb1_保険者番号"
        ' pINDX picks the column variant: pINDX 5 formats as 05, so this selects H01005 but
        ' aliases it tb1_H010. The reading code below can therefore use fixed names for any index.
        ' A pINDX of 100 or more yields three digits and so a different column name.
        SQLSTR &= ",tb1.H010" & pINDX.ToString("00") & " As tb1_H010"
        SQLSTR &= ",tb1.H011" & pINDX.ToString("00") & " As tb1_H011"
        SQLSTR &= ",tb1.H012" & pINDX.ToString("00") & " As tb1_H012"
        SQLSTR &= ",tb1.H013" & pINDX.ToString("00") & " As tb1_H013"
        SQLSTR &= ",tb1.H014" & pINDX.ToString("00") & " As tb1_H014"
        SQLSTR &= ",tb1.H015" & pINDX.ToString("00") & " As tb1_H015"
        SQLSTR &= ",tb1.H016" & pINDX.ToString("00") & " As tb1_H016"
        SQLSTR &= ",tb1.H017" & pINDX.ToString("00") & " As tb1_H017"
        SQLSTR &= ",tb1.H018" & pINDX.ToString("00") & " As tb1_H018"
        SQLSTR &= ",tb1.H019" & pINDX.ToString("00") & " As tb1_H019"
        SQLSTR &= ",tb1.H020" & pINDX.ToString("00") & " As tb1_H020"
        SQLSTR &= ",tb1.H022" & pINDX.ToString("00") & " As tb1_H022"
        SQLSTR &= " from 様式22HF1N As tb1 "
        ' The year is compared as a quoted text literal and the two numbers as bare integer
        ' literals, all produced by the helpers above.
        SQLSTR &= "  where tb1.年度=" & ToSqlTextLiteral(pﾈﾝﾄﾞ) & "  " _
                & " and   tb1.都道府県番号=" & ToSqlIntegerLiteral(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "  " _
                & " and   tb1.保険者番号=" & ToSqlIntegerLiteral(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        ' All three sort keys are fixed by the WHERE clause, so the ORDER BY only matters among
        ' rows that share them.
        SQLSTR &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD022F1続01 = False

        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)

        ' Opens in append mode, creating the file if it is missing, and encodes with code page 932
        ' (Shift_JIS). This runs before the Try, so if opening fails, the Finally block's cleanup
        ' and counting do not run.
        sw = New StreamWriter(pPATH, True, enc)
        iFlgOpen = True

        Try
            ' OUTCNT counts only this call's lines. The Finally block reads it to decide between
            ' deleting the file and adding to CHKCNT.
            OUTCNT = 0
            DBR = DBC.ExecuteSql2(SQLSTR)

            If DBR.HasRows Then
                Do While DBR.Read
                    ' 年度 must convert to a date; CDate throws on other values, and the Catch wraps
                    ' that. Only the last two digits of its year reach the output.
                    WK年度 = CDate(DBR("tb1_年度"))
                    都道府県番号 = DBR("tb1_年度")
                    保険者番号 = DBR("tb1_都道府県番号")

                    '保険者マスタから旧保険者番号に該当したデータ範囲を設定
                    Dim pHCD As String
                    ' Looks up OLDHCD for the row's insurer number in 保険者マスタ; a result of "0" is
                    ' treated the same as having no old number.
                    pHCD = Refer("保険者マスタ", "OLDHCD", "HCD=" & DBR("tb1_保険者番号"))
                    If pHCD = "0" Then
                        pHCD = ""
                    End If
                    Dim pHCDVAL As String = ""

                    ' Uses the old number when one was found, otherwise the row's own number, then
                    ' pads it to three digits. An old number 7, or a current number 7 with no old
                    ' one, both give 007. Val reads only the leading numeric part of the text.
                    pHCDVAL = Val(CStr(If(pHCD <> "", pHCD, DBR("tb1_保険者番号")))).ToString("000")

                    Dim pGYOSU As String
                    ' p行 is padded to two digits; a value of 100 or more gives three digits and
                    ' lengthens the key.
                    pGYOSU = p行.ToString("00")

                    OFILE = ""

                    ' The quoted key field is 2F5, the two-digit row number, the two-digit year,
                    ' the two-digit prefecture and the three-digit insurer. For p行 3, year 2019,
                    ' prefecture 13 and insurer 7, the field is "2F5031913007".
                    OFILE &= """" '❶H'
                    OFILE &= "2F5"
                    OFILE &= pGYOSU
                    OFILE &= WK年度.ToString("yyyy").Substring(2, 2) '❺年度（2桁）'
                    ' Val turns the prefecture value into a number whatever its column type, and
                    ' it is then padded to two digits, so 1 becomes 01.
                    OFILE &= Val(DBR("tb1_都道府県番号")).ToString("00") '❻都道府県番号（2桁）'
                    OFILE &= pHCDVAL
                    OFILE &= """" '❼保険者番号（3桁）'

                    ' Only H010 is written as a quoted text field, with embedded double quotes
                    ' doubled; every later value is written unquoted, as the reader returns it.
                    OFILE &= ",""" & DBR("tb1_H010").ToString().Replace("""", """""") & """" '10'
                    OFILE &= "," & DBR("tb1_H011") '11'
                    OFILE &= "," & DBR("tb1_H012") '12'
                    OFILE &= "," & DBR("tb1_H013") '13'
                    OFILE &= "," & DBR("tb1_H014") '14'
                    OFILE &= "," & DBR("tb1_H015") '15'
                    OFILE &= "," & DBR("tb1_H016") '16'
                    OFILE &= "," & DBR("tb1_H017") '17'
                    OFILE &= "," & DBR("tb1_H018") '18'
                    OFILE &= "," & DBR("tb1_H019") '19'
                    OFILE &= "," & DBR("tb1_H020") '20'
                    OFILE &= "," & DBR("tb1_H022") '22'

                    ' Each assembled line passes through CNM_CUT before being written.
                    sw.WriteLine(CNM_CUT(OFILE))

                    'Add  2017/02/20
                    OUTCNT = OUTCNT + 1
                Loop
            End If
            ' Closing here and clearing the flag keeps the Finally block from closing the writer a
            ' second time. On an exception the flag is still set, so Finally closes it instead.
            sw.Close()
            iFlgOpen = False
        Catch ex As Exception
            ' Prefixes the method name to the message and keeps the original exception as
            ' InnerException. The Finally block runs before this exception leaves the method, so
            ' counting and file cleanup still happen on failure.
            Throw New Exception("基FD022F1続01 " & ex.Message, ex)
        Finally
            If iFlgOpen = True Then
                sw.Close()
            End If
            'Add 2017/02/20
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                ' Deletes the file only when this call wrote no lines and the file is empty, so
                ' lines added by earlier calls stay. If a row fails partway through, OUTCNT is already above
                ' 0, so the file stays and the partial count is added to CHKCNT.
                System.IO.File.Delete(pPATH)
            Else
                'Add 2017/06/29 期間抽出
                CHKCNT = CHKCNT + OUTCNT
            End If
            ' The reader is disposed on every path that got past opening the file, including
            ' failures while reading.
            If DBR IsNot Nothing Then
                DBR.Dispose()
            End If
        End Try

        ' Returns True whenever no exception escapes, including when no rows matched and the file
        ' was deleted; failures are reported only by the wrapped exception.
        Return True

    End Function
    ''' <summary>
    ''' Follows the same flow as 基FD022F1続01, but reads the H023 to H026 variants from 様式22HF12N.
    ''' </summary>
    Public Function 基FD022F1続02(ByVal pPATH As String, ByVal pINDX As Integer, ByVal p行 As Integer,
                                        ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim DBR As System.Data.Odbc.OdbcDataReader = Nothing
        Dim SQLSTR As String = ""    '' SQL文
        Dim WK年度 As DateTime
        Dim OFILE As String = ""

        Dim 都道府県番号 As String = ""
        Dim 保険者番号 As String = ""

        Dim sw As StreamWriter

        Dim iFlgOpen As Boolean = False

        SQLSTR = "select "
        SQLSTR &= " tb1.年度 As tb1_年度"
        SQLSTR &= ",tb1.都道府県番号 As tb1_都道府県番号"
        SQLSTR &= ",tb1.保険者番号 As tb1_保険者番号"
        SQLSTR &= ",tb1.H023" & pINDX.ToString("00") & " As tb1_H023"
        SQLSTR &= ",tb1.H024" & pINDX.ToString("00") & " As tb1_H024"
        SQLSTR &= ",tb1.H025" & pINDX.ToString("00") & " As tb1_H025"
        SQLSTR &= ",tb1.H026" & pINDX.ToString("00") & " As tb1_H026"
        SQLSTR &= " from 様式22HF12N As tb1 "
        SQLSTR &= "  where tb1.年度=" & ToSqlTextLiteral(pﾈﾝﾄﾞ) & "  " _
                & " and   tb1.都道府県番号=" & ToSqlIntegerLiteral(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "  " _
                & " and   tb1.保険者番号=" & ToSqlIntegerLiteral(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        SQLSTR &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD022F1続02 = False

        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)

        sw = New StreamWriter(pPATH, True, enc)
        iFlgOpen = True

        Try
            OUTCNT = 0
            DBR = DBC.ExecuteSql2(SQLSTR)

            If DBR.HasRows Then
                Do While DBR.Read
                    WK年度 = CDate(DBR("tb1_年度"))
                    都道府県番号 = DBR("tb1_年度")
                    保険者番号 = DBR("tb1_都道府県番号")

                    '保険者マスタから旧保険者番号に該当したデータ範囲を設定
                    Dim pHCD As String
                    pHCD = Refer("保険者マスタ", "OLDHCD", "HCD=" & DBR("tb1_保険者番号"))
                    If pHCD = "0" Then
                        pHCD = ""
                    End If
                    Dim pHCDVAL As String = ""

                    pHCDVAL = Val(CStr(If(pHCD <> "", pHCD, DBR("tb1_保険者番号")))).ToString("000")

                    Dim pGYOSU As String
                    pGYOSU = p行.ToString("00")

                    OFILE = ""

                    OFILE &= """" '❶H'
                    OFILE &= "2F5"
                    OFILE &= pGYOSU
                    OFILE &= WK年度.ToString("yyyy").Substring(2, 2) '❺年度（2桁）'
                    OFILE &= Val(DBR("tb1_都道府県番号")).ToString("00") '❻都道府県番号（2桁）'
                    OFILE &= pHCDVAL
                    OFILE &= """" '❼保険者番号（3桁）'

                    ' These three constant 0 fields sit where 基FD022F1続01 writes H010, H011 and
                    ' H012, so the selected values start at the fourth data field.
                    OFILE &= "," & 0
                    OFILE &= "," & 0
                    OFILE &= "," & 0

                    OFILE &= "," & DBR("tb1_H023") '23'
                    OFILE &= "," & DBR("tb1_H024") '24'
                    OFILE &= "," & DBR("tb1_H025") '25'
                    OFILE &= "," & DBR("tb1_H026") '26'

                    sw.WriteLine(CNM_CUT(OFILE))

                    'Add  2017/02/20
                    OUTCNT = OUTCNT + 1
                Loop
            End If
            sw.Close()
            iFlgOpen = False
        Catch ex As Exception
            Throw New Exception("基FD022F1続02 " & ex.Message, ex)
        Finally
            If iFlgOpen = True Then
                sw.Close()
            End If
            'Add 2017/02/20
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                ' Reached when this call produced no lines and the file it opened, and so created
                ' if it was absent, is still zero length.
                System.IO.File.Delete(pPATH)
            Else
                'Add 2017/06/29 期間抽出
                CHKCNT = CHKCNT + OUTCNT
            End If
            If DBR IsNot Nothing Then
                DBR.Dispose()
            End If
        End Try

        Return True

    End Function
    '⓬．ファイル３（ＮＥＣファイル）           
    Public Function 基FD022F1続03(ByVal pPATH As String, ByVal pINDX As Integer, ByVal p行 As Integer,
                                        ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim DBR As System.Data.Odbc.OdbcDataReader = Nothing
        Dim SQLSTR As String = ""    '' SQL文
        Dim WK年度 As DateTime
        Dim OFILE As String = ""

        Dim 都道府県番号 As String = ""
        Dim 保険者番号 As String = ""

        Dim sw As StreamWriter

        Dim iFlgOpen As Boolean = False

        SQLSTR = "select "
        SQLSTR &= " tb1.年度 As tb1_年度"
        SQLSTR &= ",tb1.都道府県番号 As tb1_都道府県番号"
        SQLSTR &= ",tb1.保険者番号 As tb1_保険者番号"
        ' Reads the H093 to H096 variants from 様式22HF13N; the key and the three leading 0 fields
        ' match the layout of 基FD022F1続02.
        SQLSTR &= ",tb1.H093" & pINDX.ToString("00") & " As tb1_H093"
        SQLSTR &= ",tb1.H094" & pINDX.ToString("00") & " As tb1_H094"
        SQLSTR &= ",tb1.H095" & pINDX.ToString("00") & " As tb1_H095"
        SQLSTR &= ",tb1.H096" & pINDX.ToString("00") & " As tb1_H096"
        SQLSTR &= " from 様式22HF13N As tb1 "
        SQLSTR &= "  where tb1.年度=" & ToSqlTextLiteral(pﾈﾝﾄﾞ) & "  " _
                & " and   tb1.都道府県番号=" & ToSqlIntegerLiteral(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "  " _
                & " and   tb1.保険者番号=" & ToSqlIntegerLiteral(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        SQLSTR &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD022F1続03 = False

        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)

        sw = New StreamWriter(pPATH, True, enc)
        iFlgOpen = True

        Try
            OUTCNT = 0
            DBR = DBC.ExecuteSql2(SQLSTR)

            If DBR.HasRows Then
                Do While DBR.Read
                    WK年度 = CDate(DBR("tb1_年度"))
                    都道府県番号 = DBR("tb1_年度")
                    保険者番号 = DBR("tb1_都道府県番号")

                    '保険者マスタから旧保険者番号に該当したデータ範囲を設定
                    Dim pHCD As String
                    pHCD = Refer("保険者マスタ", "OLDHCD", "HCD=" & DBR("tb1_保険者番号"))
                    If pHCD = "0" Then
                        pHCD = ""
                    End If
                    Dim pHCDVAL As String = ""

                    pHCDVAL = Val(CStr(If(pHCD <> "", pHCD, DBR("tb1_保険者番号")))).ToString("000")

                    Dim pGYOSU As String
                    pGYOSU = p行.ToString("00")

                    OFILE = ""

                    OFILE &= """" '❶H'
                    OFILE &= "2F5"
                    OFILE &= pGYOSU
                    OFILE &= WK年度.ToString("yyyy").Substring(2, 2) '❺年度（2桁）'
                    OFILE &= Val(DBR("tb1_都道府県番号")).ToString("00") '❻都道府県番号（2桁）'
                    OFILE &= pHCDVAL
                    OFILE &= """" '❼保険者番号（3桁）'

                    OFILE &= "," & 0
                    OFILE &= "," & 0
                    OFILE &= "," & 0

                    OFILE &= "," & DBR("tb1_H093") '93'
                    OFILE &= "," & DBR("tb1_H094") '94'
                    OFILE &= "," & DBR("tb1_H095") '95'
                    OFILE &= "," & DBR("tb1_H096") '96'

                    sw.WriteLine(CNM_CUT(OFILE))

                    'Add  2017/02/20
                    OUTCNT = OUTCNT + 1
                Loop
            End If
            sw.Close()
            iFlgOpen = False
        Catch ex As Exception
            ' The method name in the message identifies which of the four exports failed.
            Throw New Exception("基FD022F1続03 " & ex.Message, ex)
        Finally
            If iFlgOpen = True Then
                sw.Close()
            End If
            'Add 2017/02/20
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                'Add 2017/06/29 期間抽出
                CHKCNT = CHKCNT + OUTCNT
            End If
            If DBR IsNot Nothing Then
                DBR.Dispose()
            End If
        End Try

        Return True

    End Function

    '13．～19．ファイル４（歯科ファイル）
    Public Function 基FD022F1続04(ByVal pPATH As String, ByVal pINDX As Integer, ByVal p行 As Integer,
                                        ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim DBR As System.Data.Odbc.OdbcDataReader = Nothing
        Dim SQLSTR As String = ""    '' SQL文
        Dim WK年度 As DateTime
        Dim OFILE As String = ""

        Dim 都道府県番号 As String = ""
        Dim 保険者番号 As String = ""

        Dim sw As StreamWriter

        Dim iFlgOpen As Boolean = False

        ' Mod 2019/06/06
        SQLSTR = "select "
        SQLSTR &= " tb1.年度 As tb1_年度"
        SQLSTR &= ",tb1.都道府県番号 As tb1_都道府県番号"
        SQLSTR &= ",tb1.保険者番号 As tb1_保険者番号"
        ' Eight variants, H053 to H060, come from 様式22HF12N and one H041 variant from 様式22HF1N,
        ' all with the same pINDX suffix.
        SQLSTR &= ",tb1.H053" & pINDX.ToString("00") & " As tb1_H053"
        SQLSTR &= ",tb1.H054" & pINDX.ToString("00") & " As tb1_H054"
        SQLSTR &= ",tb1.H055" & pINDX.ToString("00") & " As tb1_H055"
        SQLSTR &= ",tb1.H056" & pINDX.ToString("00") & " As tb1_H056"
        SQLSTR &= ",tb1.H057" & pINDX.ToString("00") & " As tb1_H057"
        SQLSTR &= ",tb1.H058" & pINDX.ToString("00") & " As tb1_H058"
        SQLSTR &= ",tb1.H059" & pINDX.ToString("00") & " As tb1_H059"
        SQLSTR &= ",tb1.H060" & pINDX.ToString("00") & " As tb1_H060"
        SQLSTR &= ",tb2.H041" & pINDX.ToString("00") & " As tb2_H041"
        SQLSTR &= " from 様式22HF12N As tb1 "
        ' Because this is an inner join on year, prefecture and insurer, a line is written only
        ' when both tables hold a record for those keys.
        SQLSTR &= " inner join 様式22HF1N As tb2 On tb1.年度 = tb2.年度 And tb1.都道府県番号 = tb2.都道府県番号 And tb1.保険者番号 = tb2.保険者番号"
        ' Filtering on tb1 alone is enough, since the join equalities bind tb2 to the same key
        ' values.
        SQLSTR &= "  where tb1.年度=" & ToSqlTextLiteral(pﾈﾝﾄﾞ) & "  " _
                & " and   tb1.都道府県番号=" & ToSqlIntegerLiteral(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "  " _
                & " and   tb1.保険者番号=" & ToSqlIntegerLiteral(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        ' The sort columns are qualified with tb1 because both joined tables have columns named
        ' 年度, 都道府県番号 and 保険者番号, which would otherwise be ambiguous.
        SQLSTR &= " ORDER BY tb1.年度 ASC , tb1.都道府県番号 ASC , tb1.保険者番号 ASC "

        基FD022F1続04 = False

        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)

        sw = New StreamWriter(pPATH, True, enc)
        iFlgOpen = True

        Try
            OUTCNT = 0
            DBR = DBC.ExecuteSql2(SQLSTR)

            If DBR.HasRows Then
                Do While DBR.Read
                    WK年度 = CDate(DBR("tb1_年度"))
                    都道府県番号 = DBR("tb1_年度")
                    保険者番号 = DBR("tb1_都道府県番号")

                    '保険者マスタから旧保険者番号に該当したデータ範囲を設定
                    Dim pHCD As String
                    pHCD = Refer("保険者マスタ", "OLDHCD", "HCD=" & DBR("tb1_保険者番号"))
                    If pHCD = "0" Then
                        pHCD = ""
                    End If
                    Dim pHCDVAL As String = ""

                    pHCDVAL = Val(CStr(If(pHCD <> "", pHCD, DBR("tb1_保険者番号")))).ToString("000")

                    Dim pGYOSU As String
                    pGYOSU = p行.ToString("00")

                    OFILE = ""

                    OFILE &= """" '❶H'
                    OFILE &= "2F5"
                    OFILE &= pGYOSU
                    OFILE &= WK年度.ToString("yyyy").Substring(2, 2) '❺年度（2桁）'
                    OFILE &= Val(DBR("tb1_都道府県番号")).ToString("00") '❻都道府県番号（2桁）'
                    OFILE &= pHCDVAL
                    OFILE &= """" '❼保険者番号（3桁）'

                    OFILE &= "," & 0
                    OFILE &= "," & 0
                    OFILE &= "," & 0

                    ' H053 to H060 follow the three 0 fields, and H041 from the joined table is
                    ' appended last, giving twelve data values after the key.
                    OFILE &= "," & DBR("tb1_H053") '53'
                    OFILE &= "," & DBR("tb1_H054") '54'
                    OFILE &= "," & DBR("tb1_H055") '55'
                    OFILE &= "," & DBR("tb1_H056") '56'
                    OFILE &= "," & DBR("tb1_H057") '57'
                    OFILE &= "," & DBR("tb1_H058") '58'
                    OFILE &= "," & DBR("tb1_H059") '59'
                    OFILE &= "," & DBR("tb1_H060") '60'
                    ' Add 2019/06/18 ▽
                    OFILE &= "," & DBR("tb2_H041") '41'
                    ' Add 2019/06/18 △

                    sw.WriteLine(CNM_CUT(OFILE))

                    'Add  2017/02/20
                    OUTCNT = OUTCNT + 1
                Loop
            End If
            sw.Close()
            iFlgOpen = False
        Catch ex As Exception
            Throw New Exception("基FD022F1続04 " & ex.Message, ex)
        Finally
            If iFlgOpen = True Then
                sw.Close()
            End If
            'Add 2017/02/20
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                ' As in the other exports, this deletion and the CHKCNT update depend only on the
                ' lines written by this call.
                System.IO.File.Delete(pPATH)
            Else
                'Add 2017/06/29 期間抽出
                CHKCNT = CHKCNT + OUTCNT
            End If
            If DBR IsNot Nothing Then
                DBR.Dispose()
            End If
        End Try

        Return True

    End Function

End Class
