' Exports rows of the 様式21HF2N and 様式21HF3 tables to Shift_JIS (code page 932) comma-separated
' text files, one line per database row. 基FD021F2続国 overwrites its file with every insurer
' selected for aggregation in one year and prefecture. The two 基FD021F3xx functions append lines
' for a single insurer and pick a column set by a two-digit index. All three functions reset the
' shared OUTCNT counter, add it to CHKCNT when lines were written, and delete an output file that
' ends up empty. Each function maps the insurer number through Refer on 保険者マスタ and passes each
' finished line through CNM_CUT before writing it.
Imports System.Text
Imports System.Web.HttpContext
Imports System.Data.OleDb
Imports System.Data.Odbc
Imports System.IO
Imports System.Text.Encoding
Imports System.Math
Imports iTextSharp
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports Microsoft.Office
Imports Microsoft.Office.Core
Imports System.IO.Compression.ZipFile
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports Microsoft.AspNet
Imports Microsoft.AspNet.Identity
Imports Microsoft.AspNet.Identity.Owin
Imports Microsoft.Owin
Imports Microsoft.Owin.Security
Imports Microsoft.Owin.Security.Cookies
Imports Microsoft.Owin.Security.DataProtection
Imports System.Linq
Imports System.Security.Claims
Imports System.Web.ModelBinding
Imports System.Web.Routing
Imports FILEERR.FILEIN
Imports FILEERR.FILEOPN
Imports FILEERR.CHKSTD
Imports FILEERR.FILEINIBIKOU
Imports FILEERR.FILESYOとり3
Imports FILEERR
Imports Microsoft.ReportingServices.RdlExpressions.ExpressionHostObjectModel

Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Joins 様式21HF2N with 県集計保険者 on year and insurer code, keeping rows where DIV is 'K', 集計SEL01
    ''' is 1 and the insurer number is nonzero. It returns True on success, and any failure is
    ''' rethrown with the function name as a prefix.
    ''' </summary>
    Public Function 基FD021F2続国(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim wW2 As String = ""

        Dim MySr As OdbcDataReader = Nothing
        Dim SQLTX As String = ""
        Dim Errsw As Boolean

        ' kan stays True while the writer still needs closing, so the Finally block closes it only
        ' when the Try body did not get that far.
        Dim kan As Boolean = False

        SQLTX = "select "
        SQLTX &= " tb1.年度 As tb1_年度"
        SQLTX &= ",tb1.都道府県番号 As tb1_都道府県番号"
        SQLTX &= ",tb1.保険者番号 As tb1_保険者番号"
        SQLTX &= ",tb1.H001 As tb1_H001"
        SQLTX &= ",tb1.H01001 As tb1_H01001"
        SQLTX &= ",tb1.H05601 As tb1_H05601"
        SQLTX &= ",tb1.H05701 As tb1_H05701"
        SQLTX &= ",tb1.H05801 As tb1_H05801"
        SQLTX &= ",tb1.H05901 As tb1_H05901"
        SQLTX &= ",tb1.H06001 As tb1_H06001"
        SQLTX &= ",tb1.H01002 As tb1_H01002"
        SQLTX &= ",tb1.H05602 As tb1_H05602"
        SQLTX &= ",tb1.H05702 As tb1_H05702"
        SQLTX &= ",tb1.H05802 As tb1_H05802"
        SQLTX &= ",tb1.H05902 As tb1_H05902"
        SQLTX &= ",tb1.H06002 As tb1_H06002"
        SQLTX &= ",tb1.H01003 As tb1_H01003"
        SQLTX &= ",tb1.H05603 As tb1_H05603"
        SQLTX &= ",tb1.H05703 As tb1_H05703"
        SQLTX &= ",tb1.H05803 As tb1_H05803"
        SQLTX &= ",tb1.H05903 As tb1_H05903"
        SQLTX &= ",tb1.H06003 As tb1_H06003"
        SQLTX &= ",tb1.H01004 As tb1_H01004"
        SQLTX &= ",tb1.H05604 As tb1_H05604"
        SQLTX &= ",tb1.H05704 As tb1_H05704"
        SQLTX &= ",tb1.H05804 As tb1_H05804"
        SQLTX &= ",tb1.H05904 As tb1_H05904"
        SQLTX &= ",tb1.H06004 As tb1_H06004"
        SQLTX &= ",tb1.H056I As tb1_H056I"
        SQLTX &= ",tb1.H057I As tb1_H057I"
        SQLTX &= ",tb1.H058I As tb1_H058I"
        SQLTX &= ",tb1.H059I As tb1_H059I"
        SQLTX &= ",tb1.H060I As tb1_H060I"
        SQLTX &= " from 様式21HF2N As tb1 "
        SQLTX &= " inner join 県集計保険者 As tb2 On tb1.年度 = tb2.NENDO And tb1.保険者番号 = tb2.HCD"
        ' The year is quoted with embedded single quotes doubled. The prefecture goes through Val,
        ' so text such as "13abc" becomes 13 and non-numeric text becomes 0.
        SQLTX &= "  where " _
                    & " tb2.DIV='K'" _
                    & "   and " _
                    & "  tb2.集計SEL01=1" _
                    & "   and " _
                    & "  tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " _
                    & "  and " _
                    & "  tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & " " _
                    & "  and " _
                    & "  tb1.保険者番号<>0 "

        SQLTX &= " ORDER BY tb1.年度 ASC , tb1.都道府県番号 ASC , tb1.保険者番号 ASC "

        Errsw = False
        Dim objEnc As Encoding = Encoding.GetEncoding(932)
        ' Passing False truncates any existing file at pPATH. Because the file is created before
        ' the query runs, a failed query leaves it empty, and the Finally block then deletes it.
        Dim SW As StreamWriter = New StreamWriter(pPATH, False, objEnc)
        kan = True
        Try
            ' OUTCNT is not local, so it is reset here so that the Finally block sees only this
            ' call's line count.
            OUTCNT = 0

            MySr = DBC.ExecuteSql2(SQLTX)

            If MySr.HasRows Then

                Do While MySr.Read()

                    ' The year parameter must parse as a date, and an unparsable value throws,
                    ' which is rethrown below. For example, "2023/04/01" yields the field "23",
                    ' and a year of 2005 yields "05" through the "00" format.
                    Dim targetDate As Date = CDate(pﾈﾝﾄﾞ)

                    ' When Refer returns an OLDHCD for this insurer, that value replaces the row's
                    ' number, and "0" counts as no mapping. For example, insurer 5 with OLDHCD 12
                    ' is written as "012", while insurer 5 with OLDHCD 0 is written as "005".
                    Dim 新保険者番号 As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & MySr("tb1_保険者番号"))
                    If 新保険者番号 = "0" Then 新保険者番号 = ""
                    Dim 保険者番号 As String = If(新保険者番号 <> "", 新保険者番号, MySr("tb1_保険者番号"))

                    wW2 = ""
                    wW2 &= Val(targetDate.ToString("yy")).ToString("00")
                    wW2 &= "," & Val(MySr("tb1_都道府県番号")).ToString("00")
                    wW2 &= "," & Val(保険者番号).ToString("000")
                    wW2 &= "," & MySr("tb1_H001")
                    ' A text field is quoted only when it is non-empty, with embedded double
                    ' quotes doubled. An empty value leaves nothing between the two commas.
                    wW2 &= "," & (If(MySr("tb1_H01001") <> "", """" & MySr("tb1_H01001").ToString().Replace("""", """""") & """", ""))
                    wW2 &= "," & Val(MySr("tb1_H05601"))
                    wW2 &= "," & Val(MySr("tb1_H05701"))
                    wW2 &= "," & Val(MySr("tb1_H05801"))
                    wW2 &= "," & Val(MySr("tb1_H05901"))
                    wW2 &= "," & Val(MySr("tb1_H06001"))
                    wW2 &= "," & (If(MySr("tb1_H01002") <> "", """" & MySr("tb1_H01002").ToString().Replace("""", """""") & """", ""))
                    wW2 &= "," & Val(MySr("tb1_H05602"))
                    wW2 &= "," & Val(MySr("tb1_H05702"))
                    wW2 &= "," & Val(MySr("tb1_H05802"))
                    wW2 &= "," & Val(MySr("tb1_H05902"))
                    wW2 &= "," & Val(MySr("tb1_H06002"))
                    wW2 &= "," & (If(MySr("tb1_H01003") <> "", """" & MySr("tb1_H01003").ToString().Replace("""", """""") & """", ""))
                    wW2 &= "," & Val(MySr("tb1_H05603"))
                    wW2 &= "," & Val(MySr("tb1_H05703"))
                    wW2 &= "," & Val(MySr("tb1_H05803"))
                    wW2 &= "," & Val(MySr("tb1_H05903"))
                    wW2 &= "," & Val(MySr("tb1_H06003"))
                    wW2 &= "," & (If(MySr("tb1_H01004") <> "", """" & MySr("tb1_H01004").ToString().Replace("""", """""") & """", ""))
                    wW2 &= "," & Val(MySr("tb1_H05604"))
                    wW2 &= "," & Val(MySr("tb1_H05704"))
                    wW2 &= "," & Val(MySr("tb1_H05804"))
                    wW2 &= "," & Val(MySr("tb1_H05904"))
                    wW2 &= "," & Val(MySr("tb1_H06004"))
                    ' The four groups of six columns, suffixed 01 to 04, are followed by the five
                    ' I-suffixed totals, giving 33 fields per line in all.
                    wW2 &= "," & Val(MySr("tb1_H056I"))
                    wW2 &= "," & Val(MySr("tb1_H057I"))
                    wW2 &= "," & Val(MySr("tb1_H058I"))
                    wW2 &= "," & Val(MySr("tb1_H059I"))
                    wW2 &= "," & Val(MySr("tb1_H060I"))

                    SW.WriteLine(CNM_CUT(wW2))

                    OUTCNT = OUTCNT + 1

                Loop
            End If

            ' Closing here flushes the data before kan is cleared. The Return inside Try still
            ' runs the Finally block.
            SW.Close()
            kan = False

            Return True
        Catch ex As Exception
            Throw New Exception("基FD021F2続国 " & ex.Message, ex)
        Finally
            If kan Then
                SW.Close()
            End If
            ' When no rows were written, the file is removed so that no empty export is left
            ' behind. Otherwise, this call's count is added to the running CHKCNT.
            If OUTCNT = 0 And File.Exists(pPATH) Then
                File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            If MySr IsNot Nothing Then MySr.Dispose()
        End Try
    End Function


    ''' <summary>
    ''' Appends lines from 様式21HF3 for one year, prefecture and insurer. pINDX chooses the column
    ''' suffix, so pINDX 3 reads H01003, H07103, H07803, H07903 and H08003, and the aliases keep the
    ''' reader's field names fixed.
    ''' </summary>
    Public Function 基FD021F301(ByVal pPATH As String, ByVal pINDX As Integer, ByVal p行 As Integer, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim wW2 As String = ""

        Dim MySr As OdbcDataReader = Nothing
        Dim SQLTX As String = ""
        Dim Errsw As Boolean

        Dim kan As Boolean = False

        SQLTX = "select "
        SQLTX &= " tb1.年度 As tb1_年度"
        SQLTX &= ",tb1.都道府県番号 As tb1_都道府県番号"
        SQLTX &= ",tb1.保険者番号 As tb1_保険者番号"
        SQLTX &= ",tb1.H010" & pINDX.ToString("00") & " As tb1_H010"
        SQLTX &= ",tb1.H071" & pINDX.ToString("00") & " As tb1_H071"
        SQLTX &= ",tb1.H078" & pINDX.ToString("00") & " As tb1_H078"
        SQLTX &= ",tb1.H079" & pINDX.ToString("00") & " As tb1_H079"
        SQLTX &= ",tb1.H080" & pINDX.ToString("00") & " As tb1_H080"
        SQLTX &= " from 様式21HF3 As tb1 "

        SQLTX &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" _
                 & "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "" _
                 & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)

        SQLTX &= " ORDER BY 年度 ASC" _
                  & " , 都道府県番号 ASC" _
                  & " , 保険者番号 ASC "

        Errsw = False
        Dim objEnc As Encoding = Encoding.GetEncoding(932)
        ' Passing True appends to the file, so repeated calls with different pINDX or p行 values
        ' build up one file.
        Dim SW As StreamWriter = New StreamWriter(pPATH, True, objEnc)
        kan = True
        Try
            OUTCNT = 0

            MySr = DBC.ExecuteSql2(SQLTX)

            If MySr.HasRows Then

                Do While MySr.Read()

                    ' The year comes from the row itself rather than from the parameter. It must
                    ' still parse as a date, or the call throws.
                    Dim targetDate As Date = CDate(MySr("tb1_年度"))
                    Dim 年度 As String = MySr("tb1_年度")
                    Dim 都道府県 As String = MySr("tb1_都道府県番号")

                    Dim 新保険者番号 As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & MySr("tb1_保険者番号"))
                    If 新保険者番号 = "0" Then 新保険者番号 = ""
                    ' The insurer number, whether mapped or original, is padded to three digits,
                    ' so "7" becomes "007".
                    Dim 保険者番号 As String = Val(If(新保険者番号 <> "", 新保険者番号, MySr("tb1_保険者番号"))).ToString("000")

                    Dim 行番号 As String = p行.ToString("00")

                    wW2 = ""
                    ' The first field is a quoted key made of "1F3", the two-digit p行, the last
                    ' two digits of the four-digit year, the two-digit prefecture and the
                    ' three-digit insurer. For example, p行 2, year 2023, prefecture 13 and insurer
                    ' 7 give "1F3022313007".
                    wW2 &= """1F3" & 行番号 & targetDate.ToString("yyyy").Substring(2, 2) & Val(MySr("tb1_都道府県番号")).ToString("00") & 保険者番号 & """"
                    ' The text column is always quoted, even when it is empty, with embedded
                    ' double quotes doubled.
                    wW2 &= ",""" & MySr("tb1_H010").ToString().Replace("""", """""") & """"
                    ' Fix truncates toward zero, so 12.9 is written as 12 and -12.9 as -12.
                    wW2 &= "," & Fix(MySr("tb1_H071"))
                    wW2 &= "," & Fix(MySr("tb1_H078"))
                    wW2 &= "," & Fix(MySr("tb1_H079"))
                    wW2 &= "," & Fix(MySr("tb1_H080"))

                    SW.WriteLine(CNM_CUT(wW2))

                    OUTCNT = OUTCNT + 1

                Loop
            End If

            SW.Close()
            kan = False

        Catch ex As Exception
            Throw New Exception("基FD021F301 " & ex.Message, ex)
        Finally
            If kan Then
                SW.Close()
            End If
            ' The file is deleted only when this call wrote nothing and the file has zero length.
            ' Lines appended by earlier calls therefore survive a call that finds no rows.
            If OUTCNT = 0 And File.Exists(pPATH) AndAlso New FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            If MySr IsNot Nothing Then MySr.Dispose()
        End Try

        ' This line is reached only when no exception was thrown, because the Catch always
        ' rethrows.
        Return True
    End Function

    ''' <summary>
    ''' Follows the same pattern as 基FD021F301 but reads the H081, H088, H089 and H090 columns for
    ''' the chosen suffix, for example H08105 when pINDX is 5.
    ''' </summary>
    Public Function 基FD021F302(ByVal pPATH As String, ByVal pINDX As Integer, ByVal p行 As Integer, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim wW2 As String = ""

        Dim MySr As OdbcDataReader = Nothing
        Dim SQLTX As String = ""
        Dim Errsw As Boolean

        Dim kan As Boolean = False

        SQLTX = "select "
        SQLTX &= " tb1.年度 As tb1_年度"
        SQLTX &= ",tb1.都道府県番号 As tb1_都道府県番号"
        SQLTX &= ",tb1.保険者番号 As tb1_保険者番号"
        SQLTX &= ",tb1.H081" & pINDX.ToString("00") & " As tb1_H081"
        SQLTX &= ",tb1.H088" & pINDX.ToString("00") & " As tb1_H088"
        SQLTX &= ",tb1.H089" & pINDX.ToString("00") & " As tb1_H089"
        SQLTX &= ",tb1.H090" & pINDX.ToString("00") & " As tb1_H090"
        SQLTX &= " from 様式21HF3 As tb1 "

        SQLTX &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" _
                 & "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "" _
                 & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)

        SQLTX &= " ORDER BY 年度 ASC" _
                  & " , 都道府県番号 ASC" _
                  & " , 保険者番号 ASC "

        Errsw = False
        Dim objEnc As Encoding = Encoding.GetEncoding(932)
        Dim SW As StreamWriter = New StreamWriter(pPATH, True, objEnc)
        kan = True
        Try
            OUTCNT = 0

            MySr = DBC.ExecuteSql2(SQLTX)

            If MySr.HasRows Then

                Do While MySr.Read()

                    Dim targetDate As Date = CDate(MySr("tb1_年度"))
                    Dim 年度 As String = MySr("tb1_年度")
                    Dim 都道府県 As String = MySr("tb1_都道府県番号")

                    Dim 新保険者番号 As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & MySr("tb1_保険者番号"))
                    If 新保険者番号 = "0" Then 新保険者番号 = ""
                    Dim 保険者番号 As String = Val(If(新保険者番号 <> "", 新保険者番号, MySr("tb1_保険者番号"))).ToString("000")

                    Dim 行番号 As String = p行.ToString("00")

                    wW2 = ""
                    wW2 &= """1F3" & 行番号 & targetDate.ToString("yyyy").Substring(2, 2) & Val(MySr("tb1_都道府県番号")).ToString("00") & 保険者番号 & """"
                    ' A literal 0 takes the place of 基FD021F301's text field, so both functions
                    ' write six fields per line with the same key layout.
                    wW2 &= "," & 0
                    wW2 &= "," & Fix(MySr("tb1_H081"))
                    wW2 &= "," & Fix(MySr("tb1_H088"))
                    wW2 &= "," & Fix(MySr("tb1_H089"))
                    wW2 &= "," & Fix(MySr("tb1_H090"))

                    SW.WriteLine(CNM_CUT(wW2))

                    OUTCNT = OUTCNT + 1

                Loop
            End If

            SW.Close()
            kan = False

        Catch ex As Exception
            Throw New Exception("基FD021F302 " & ex.Message, ex)
        Finally
            If kan Then
                SW.Close()
            End If
            ' Deletion uses the same rule as in 基FD021F301, so a file that already holds appended
            ' lines is kept even when this call writes none.
            If OUTCNT = 0 And File.Exists(pPATH) AndAlso New FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            If MySr IsNot Nothing Then MySr.Dispose()
        End Try

        Return True
    End Function


End Class
