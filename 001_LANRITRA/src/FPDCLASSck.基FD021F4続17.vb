' Two functions each read one summary table for a given year, prefecture number and insurer
' number, and append each row as a comma-separated line to the file at pPATH, encoded with code
' page 932. Each line begins with a quoted key: a fixed prefix, the two-digit year, the two-digit
' prefecture number and a three-digit insurer code. Nine fields follow, and only the third, sixth
' and ninth come from the table. Both functions reset the shared OUTCNT on each call and add it to
' CHKCNT, which accumulates across calls. Errors are rethrown with the function name prefixed.
Option Strict Off
Option Explicit On

Imports System.Data.Odbc
Imports System.Text
Imports System.IO


Partial Public Class FPDCLASSck

    Function 基FD021F4続17(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim 保険者 As String

        Dim DBw1 As System.Data.Odbc.OdbcDataReader
        DBw1 = Nothing

        Dim SQL As String
        Dim SW1 As String

        Dim RecCNT As Integer
        Dim wrec As Boolean

        SQL = ""
        SQL = SQL & "select "
        SQL = SQL & " tb1.年度 As tb1_年度"
        SQL = SQL & ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL = SQL & ",tb1.保険者番号 As tb1_保険者番号"
        SQL = SQL & ",tb1.H152I As tb1_H152I"
        SQL = SQL & ",tb1.H155I As tb1_H155I"
        SQL = SQL & ",tb1.H158I As tb1_H158I"
        SQL = SQL & " from 様式21HF42N As tb1 "

        ' The year is quoted with its single quotes doubled. The two numbers pass through Val, so
        ' only a numeric value reaches the SQL, and non-numeric input becomes 0.
        SQL = SQL & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        SQL = SQL & "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)
        SQL = SQL & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)

        SQL = SQL & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "


        基FD021F4続17 = False

        ' The file is opened in append mode before the Try, so earlier content is kept, and a
        ' failure to open is not wrapped with the function name.
        Dim sw As StreamWriter = New StreamWriter(pPATH, True, System.Text.Encoding.GetEncoding(932))
        wrec = True

        Try

            ' OUTCNT is reset here so that the empty-file check and the CHKCNT addition count only
            ' this call's rows.
            OUTCNT = 0

            DBw1 = DBC.ExecuteSql2(SQL)

            If DBw1.HasRows = True Then

                Do Until DBw1.Read = False

                    Dim 年度 As Date = DBw1("tb1_年度")
                    Dim 都道府県番号 As String = DBw1("tb1_年度")
                    Dim 旧都道府県番号 As String = DBw1("tb1_都道府県番号")
                    保険者 = Refer("保険者マスタ", "OLDHCD", "HCD=" & DBw1("tb1_保険者番号"))
                    ' A lookup result of "0" is treated like no mapping, so the table's own
                    ' insurer number is used.
                    If 保険者 = "0" Then
                        保険者 = ""
                    End If
                    ' Example: insurer 7 with no mapped code gives "007"; a mapped code "123"
                    ' gives "123".
                    Dim 保険者番号 As String = Val(IIf(保険者 = "", DBw1("tb1_保険者番号"), 保険者)).ToString("000")


                    SW1 = ""
                    ' Example: a year date in 2023, prefecture 13 and insurer "007" give the key
                    ' "1F8292313007" in double quotes.
                    SW1 = SW1 & """1F829" & 年度.ToString("yyyy").Substring(2, 2) & Val(DBw1("tb1_都道府県番号")).ToString("00") & 保険者番号 & """"

                    SW1 = SW1 & "," & "0"
                    SW1 = SW1 & "," & "0"
                    SW1 = SW1 & "," & DBw1("tb1_H152I")
                    SW1 = SW1 & "," & "0"
                    SW1 = SW1 & "," & "0"
                    SW1 = SW1 & "," & DBw1("tb1_H155I")
                    SW1 = SW1 & "," & "0"
                    SW1 = SW1 & "," & "0"
                    SW1 = SW1 & "," & DBw1("tb1_H158I")

                    ' CNM_CUT is applied to the whole assembled line before it is written.
                    sw.WriteLine(CNM_CUT(SW1))
                    OUTCNT = OUTCNT + 1

                Loop
            End If

            sw.Close()

            ' Clearing the flag after a normal close stops Finally from closing the writer a
            ' second time. On an exception the flag stays set and Finally closes it.
            wrec = False

        Catch ex As Exception
            Throw New Exception("基FD021F4続17 " & ex.Message, ex)
        Finally
            If wrec = True Then
                sw.Close()
            End If

            ' The file is deleted only when this call wrote nothing and the file is empty. A file
            ' holding lines from earlier appends is kept.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If

            ' The reader is disposed last, whether the loop finished or threw.
            If DBw1 IsNot Nothing Then DBw1.Dispose()

        End Try
        基FD021F4続17 = True


    End Function

    ''' <summary>
    ''' Same flow as 基FD021F4続17, but reads H192I, H195I and H198I from 様式21HF43N and uses the key
    ''' prefix "1F830".
    ''' </summary>
    Function 基FD021F4続18(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim 保険者 As String

        Dim DBw1 As System.Data.Odbc.OdbcDataReader
        DBw1 = Nothing

        Dim SQL As String
        Dim SW1 As String

        Dim RecCNT As Integer
        Dim wrec As Boolean

        SQL = ""
        SQL = SQL & "select "
        SQL = SQL & " tb1.年度 As tb1_年度"
        SQL = SQL & ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL = SQL & ",tb1.保険者番号 As tb1_保険者番号"
        SQL = SQL & ",tb1.H192I As tb1_H192I"
        SQL = SQL & ",tb1.H195I As tb1_H195I"
        SQL = SQL & ",tb1.H198I As tb1_H198I"
        SQL = SQL & " from 様式21HF43N As tb1 "

        SQL = SQL & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        SQL = SQL & "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)
        SQL = SQL & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)

        SQL = SQL & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "


        基FD021F4続18 = False

        Dim sw As StreamWriter = New StreamWriter(pPATH, True, System.Text.Encoding.GetEncoding(932))
        wrec = True

        Try

            OUTCNT = 0

            DBw1 = DBC.ExecuteSql2(SQL)

            If DBw1.HasRows = True Then

                Do Until DBw1.Read = False

                    Dim 年度 As Date = DBw1("tb1_年度")
                    Dim 都道府県番号 As String = DBw1("tb1_年度")
                    Dim 旧都道府県番号 As String = DBw1("tb1_都道府県番号")
                    保険者 = Refer("保険者マスタ", "OLDHCD", "HCD=" & DBw1("tb1_保険者番号"))
                    If 保険者 = "0" Then
                        保険者 = ""
                    End If
                    Dim 保険者番号 As String = Val(IIf(保険者 = "", DBw1("tb1_保険者番号"), 保険者)).ToString("000")


                    SW1 = ""
                    ' Example: year 2023, prefecture 1 and insurer "045" give "1F830" & "23" &
                    ' "01" & "045".
                    SW1 = SW1 & """1F830" & 年度.ToString("yyyy").Substring(2, 2) & Val(DBw1("tb1_都道府県番号")).ToString("00") & 保険者番号 & """"

                    SW1 = SW1 & "," & "0"
                    SW1 = SW1 & "," & "0"
                    SW1 = SW1 & "," & DBw1("tb1_H192I")
                    SW1 = SW1 & "," & "0"
                    SW1 = SW1 & "," & "0"
                    SW1 = SW1 & "," & DBw1("tb1_H195I")
                    SW1 = SW1 & "," & "0"
                    SW1 = SW1 & "," & "0"
                    SW1 = SW1 & "," & DBw1("tb1_H198I")

                    sw.WriteLine(CNM_CUT(SW1))
                    OUTCNT = OUTCNT + 1

                Loop
            End If

            sw.Close()

            wrec = False

        Catch ex As Exception
            Throw New Exception("基FD021F4続18 " & ex.Message, ex)
        Finally
            If wrec = True Then
                sw.Close()
            End If

            ' Because this uses And rather than AndAlso, OUTCNT = 0 never short-circuits the file
            ' checks.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If

            If DBw1 IsNot Nothing Then DBw1.Dispose()

        End Try
        基FD021F4続18 = True


    End Function

End Class
