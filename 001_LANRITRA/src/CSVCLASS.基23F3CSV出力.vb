' Exports rows of table 様式23HF03 for one year and prefecture to a CSV file in code page 932,
' either for one insurer or for every insurer whose SEL flag in 保険者マスタ is 1. One SQL string is
' built first. A 40-column header is written, then rows are read in year, prefecture and insurer
' order through DBC.ExecuteSql2, and each row is written as one line after passing through
' CNM_CUT. The class-level counters OUTCNT and CHKCNT are updated in Finally, and a run that
' writes no data rows deletes its file and adds nothing to CHKCNT.
Imports System.Data.Odbc
Imports System.Data.SqlClient
Imports System.IO
Imports System.Text


Partial Public Class CSVCLASS

    ''' <summary>
    ''' 基23F3CSV出力
    ''' </summary>
    ''' <param name="g選択">0:所属保険者選択 1:抽出された保険者選択</param>
    ''' <param name="pPATH">出力ファイルPATH</param>
    ''' <param name="pﾈﾝﾄﾞ">対象年度</param>
    ''' <param name="pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ">対象都道府県番号</param>
    ''' <param name="pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ">対象保険者番号</param>
    Public Function 基23F3CSV出力(ByVal g選択 As Integer, ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim RS As OdbcDataReader = Nothing
        Dim SQLSTR As String = ""
        Dim outSTR As String = ""
        ' True only while f1 is open and not yet closed by the normal path, so Finally closes the
        ' writer exactly once, including after an exception.
        Dim SW基 As Boolean = False

        SQLSTR = "select "
        SQLSTR += " tb1.年度 As tb1_年度"
        SQLSTR += ",tb1.都道府県番号 As tb1_都道府県番号"
        SQLSTR += ",tb1.保険者番号 As tb1_保険者番号"
        SQLSTR += ",tb1.H01001 As tb1_H01001"
        SQLSTR += ",tb1.H07101 As tb1_H07101"
        SQLSTR += ",tb1.H07801 As tb1_H07801"
        SQLSTR += ",tb1.H07901 As tb1_H07901"
        SQLSTR += ",tb1.H08001 As tb1_H08001"
        SQLSTR += ",tb1.H08101 As tb1_H08101"
        SQLSTR += ",tb1.H08801 As tb1_H08801"
        SQLSTR += ",tb1.H08901 As tb1_H08901"
        SQLSTR += ",tb1.H09001 As tb1_H09001"

        SQLSTR += ",tb1.H01002 As tb1_H01002"
        SQLSTR += ",tb1.H07102 As tb1_H07102"
        SQLSTR += ",tb1.H07802 As tb1_H07802"
        SQLSTR += ",tb1.H07902 As tb1_H07902"
        SQLSTR += ",tb1.H08002 As tb1_H08002"
        SQLSTR += ",tb1.H08102 As tb1_H08102"
        SQLSTR += ",tb1.H08802 As tb1_H08802"
        SQLSTR += ",tb1.H08902 As tb1_H08902"
        SQLSTR += ",tb1.H09002 As tb1_H09002"

        SQLSTR += ",tb1.H01003 As tb1_H01003"
        SQLSTR += ",tb1.H07103 As tb1_H07103"
        SQLSTR += ",tb1.H07803 As tb1_H07803"
        SQLSTR += ",tb1.H07903 As tb1_H07903"
        SQLSTR += ",tb1.H08003 As tb1_H08003"
        SQLSTR += ",tb1.H08103 As tb1_H08103"
        SQLSTR += ",tb1.H08803 As tb1_H08803"
        SQLSTR += ",tb1.H08903 As tb1_H08903"
        SQLSTR += ",tb1.H09003 As tb1_H09003"

        SQLSTR += ",tb1.H01004 As tb1_H01004"
        SQLSTR += ",tb1.H07104 As tb1_H07104"
        SQLSTR += ",tb1.H07804 As tb1_H07804"
        SQLSTR += ",tb1.H07904 As tb1_H07904"
        SQLSTR += ",tb1.H08004 As tb1_H08004"
        SQLSTR += ",tb1.H08104 As tb1_H08104"
        SQLSTR += ",tb1.H08804 As tb1_H08804"
        SQLSTR += ",tb1.H08904 As tb1_H08904"
        SQLSTR += ",tb1.H09004 As tb1_H09004"

        SQLSTR += " from 様式23HF03 As tb1 "

        ' Single quotes in the year are doubled so the value stays one SQL string literal, e.g.
        ' a'b becomes 'a''b'.
        SQLSTR += " where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        ' Val turns the text into a number, so "13" is compared as 13 and non-numeric text becomes
        ' 0.
        SQLSTR += "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString() & ""
        ' g選択 is written into the SQL as a literal, so the database picks the branch: with 0 the
        ' first condition reads 0=0 and filters on the given insurer number, while with 1 that
        ' branch is false and the given insurer number is ignored.
        SQLSTR += "   and   ((" & g選択 & "=0"
        SQLSTR += "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ).ToString() & ")"
        ' With 1, a row is kept only when the master row for the same prefecture and insurer has
        ' SEL=1, and a missing master row compares as NULL and drops the row.
        SQLSTR += "  or  (" & g選択 & "=1 and   (select SEL from 保険者マスタ where TCD=tb1.都道府県番号   and   HCD=tb1.保険者番号)=1)) "


        SQLSTR += " ORDER BY tb1.年度 ASC , tb1.都道府県番号 ASC , tb1.保険者番号 ASC "

        基23F3CSV出力 = False

        ' Code page 932 is Shift_JIS, so the Japanese header names and values are written in that
        ' encoding.
        Dim enc As Encoding = Encoding.GetEncoding(932)
        ' False overwrites any existing file at pPATH rather than appending.
        Dim f1 As New StreamWriter(pPATH, False, enc)

        ' The writer is created before Try, so Finally only closes it once this flag is set.
        SW基 = True

        Try
            Dim wrk1 As String = ""

            wrk1 = ""
            ' The header has 4 key columns plus four groups of nine columns (plain, A, B, C), and
            ' these groups line up with the data columns ending in 01, 02, 03 and 04.
            wrk1 += """" & "年度" & """"
            wrk1 += ",""都道府県番号"""
            wrk1 += ",""市町村番号"""
            wrk1 += ",""市町村名"""
            wrk1 += ",""#070"""
            wrk1 += ",""#071"""
            wrk1 += ",""#078"""
            wrk1 += ",""#079"""
            wrk1 += ",""#080"""
            wrk1 += ",""#081"""
            wrk1 += ",""#088"""
            wrk1 += ",""#089"""
            wrk1 += ",""#090"""
            wrk1 += ",""#070A"""
            wrk1 += ",""#071A"""
            wrk1 += ",""#078A"""
            wrk1 += ",""#079A"""
            wrk1 += ",""#080A"""
            wrk1 += ",""#081A"""
            wrk1 += ",""#088A"""
            wrk1 += ",""#089A"""
            wrk1 += ",""#090A"""
            wrk1 += ",""#070B"""
            wrk1 += ",""#071B"""
            wrk1 += ",""#078B"""
            wrk1 += ",""#079B"""
            wrk1 += ",""#080B"""
            wrk1 += ",""#081B"""
            wrk1 += ",""#088B"""
            wrk1 += ",""#089B"""
            wrk1 += ",""#090B"""
            wrk1 += ",""#070C"""
            wrk1 += ",""#071C"""
            wrk1 += ",""#078C"""
            wrk1 += ",""#079C"""
            wrk1 += ",""#080C"""
            wrk1 += ",""#081C"""
            wrk1 += ",""#088C"""
            wrk1 += ",""#089C"""
            wrk1 += ",""#090C"""

            f1.WriteLine(wrk1)

            ' OUTCNT is reset for each call and counts only data rows, not the header.
            OUTCNT = 0
            RS = DBC.ExecuteSql2(SQLSTR)
            If RS.HasRows Then
                Do While RS.Read
                    Dim wDATE As Date = RS("tb1_年度")

                    outSTR = ""

                    ' For the 2019/01/01 year row, five months are added first, so GetWareki2
                    ' receives 2019/06/01, while every other year is passed unchanged.
                    If RS("tb1_年度") = "2019/01/01" Then
                        outSTR += """" & GetWareki2(DateAdd("M", 5, RS("tb1_年度")), "ggJJ年度") & """"
                    Else
                        outSTR += """" & GetWareki2(RS("tb1_年度"), "ggJJ年度") & """"
                    End If

                    ' Zero-padded to two digits, e.g. 1 becomes 01.
                    outSTR += "," & Val(RS("tb1_都道府県番号")).ToString("00")
                    ' Zero-padded to three digits, e.g. 7 becomes 007.
                    outSTR += "," & Val(RS("tb1_保険者番号")).ToString("000")
                    ' The name is looked up by the row's own prefecture and insurer numbers, so it
                    ' matches the key written just before it.
                    outSTR += ",""" & Refer("保険者マスタ", "HNM",
                        "TCD=" & RS("tb1_都道府県番号") & " AND " & "HCD" & "=" & RS("tb1_保険者番号")) & """"

                    outSTR += ","
                    ' A text value is quoted with embedded double quotes doubled, e.g. a"b becomes
                    ' "a""b"; a null or zero-length value leaves the field empty between commas.
                    outSTR += If(IsDBNull(RS("tb1_H01001")) = False AndAlso RS("tb1_H01001").Length > 0, """" & Replace(CStr(RS("tb1_H01001")), """", """""") & """", "")
                    ' The H071 and H081 values are written as returned, while the other numeric
                    ' columns go through Int, which rounds down, e.g. 2.7 becomes 2 and -2.5
                    ' becomes -3.
                    outSTR += "," & RS("tb1_H07101")
                    outSTR += "," & Int(RS("tb1_H07801"))
                    outSTR += "," & Int(RS("tb1_H07901"))
                    outSTR += "," & Int(RS("tb1_H08001"))
                    outSTR += "," & RS("tb1_H08101")
                    outSTR += "," & Int(RS("tb1_H08801"))
                    outSTR += "," & Int(RS("tb1_H08901"))
                    outSTR += "," & Int(RS("tb1_H09001"))

                    outSTR += ","
                    outSTR += If(IsDBNull(RS("tb1_H01002")) = False AndAlso RS("tb1_H01002").Length > 0, """" & Replace(CStr(RS("tb1_H01002")), """", """""") & """", "")
                    outSTR += "," & RS("tb1_H07102")
                    outSTR += "," & Int(RS("tb1_H07802"))
                    outSTR += "," & Int(RS("tb1_H07902"))
                    outSTR += "," & Int(RS("tb1_H08002"))
                    outSTR += "," & RS("tb1_H08102")
                    outSTR += "," & Int(RS("tb1_H08802"))
                    outSTR += "," & Int(RS("tb1_H08902"))
                    outSTR += "," & Int(RS("tb1_H09002"))

                    outSTR += ","
                    outSTR += If(IsDBNull(RS("tb1_H01003")) = False AndAlso RS("tb1_H01003").Length > 0, """" & Replace(CStr(RS("tb1_H01003")), """", """""") & """", "")
                    outSTR += "," & RS("tb1_H07103")
                    outSTR += "," & Int(RS("tb1_H07803"))
                    outSTR += "," & Int(RS("tb1_H07903"))
                    outSTR += "," & Int(RS("tb1_H08003"))
                    outSTR += "," & RS("tb1_H08103")
                    outSTR += "," & Int(RS("tb1_H08803"))
                    outSTR += "," & Int(RS("tb1_H08903"))
                    outSTR += "," & Int(RS("tb1_H09003"))

                    outSTR += ","
                    outSTR += If(IsDBNull(RS("tb1_H01004")) = False AndAlso RS("tb1_H01004").Length > 0, """" & Replace(CStr(RS("tb1_H01004")), """", """""") & """", "")
                    outSTR += "," & RS("tb1_H07104")
                    outSTR += "," & Int(RS("tb1_H07804"))
                    outSTR += "," & Int(RS("tb1_H07904"))
                    outSTR += "," & Int(RS("tb1_H08004"))
                    outSTR += "," & RS("tb1_H08104")
                    outSTR += "," & Int(RS("tb1_H08804"))
                    outSTR += "," & Int(RS("tb1_H08904"))
                    outSTR += "," & Int(RS("tb1_H09004"))

                    ' CNM_CUT is applied to the whole finished line, not to single fields.
                    f1.WriteLine(CNM_CUT(outSTR))

                    OUTCNT = OUTCNT + 1

                Loop
            End If

            f1.Close()

            ' The normal close is done, so Finally must not close the writer again.
            SW基 = False

        Catch ex As Exception
            ' Zeroing the count makes Finally treat a failed run like an empty one.
            OUTCNT = 0
            ' The original exception is kept as InnerException and its message is prefixed with
            ' the method name, so a failure reaches the caller as an exception and not as a False
            ' result.
            Throw New Exception("基23F3CSV出力 " & ex.Message, ex)
        Finally
            If SW基 = True Then
                f1.Close()
            End If
            ' This also runs after an exception. A header-only file is deleted. A failure sets
            ' OUTCNT to 0 in Catch, so a partly written file is deleted too and not counted.
            If OUTCNT = 0 And File.Exists(pPATH) = True Then
                File.Delete(pPATH)
            Else
                ' CHKCNT is only added to here and never reset in this method, so it adds up data
                ' rows over successive calls.
                CHKCNT = CHKCNT + OUTCNT
            End If
            ' The reader is disposed last, after the file has been closed and either deleted or
            ' counted.
            If RS IsNot Nothing Then
                RS.Dispose()
            End If
        End Try

        基23F3CSV出力 = True

    End Function


End Class
