' Exports rows for one year, prefecture number and insurer number as comma-separated lines
' appended to a Shift-JIS text file. Each method covers a different group of columns. Each one
' builds an ODBC query whose column names end in the two-digit pINDX and runs it through
' DBC.ExecuteSql2. For every row it writes a quoted key, three zero fields and the selected
' values, passing the line through CNM_CUT. The shared counters OUTCNT and CHKCNT link the calls:
' OUTCNT is reset and counted per call and then added to CHKCNT, so calls that write to one path
' build up a running total.
Imports System.Data.OleDb
Imports System.Data.Odbc
Imports System.Data.SqlClient
Imports System.Text
Imports System.Math
Imports System.Web

Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Writes one line per matching row of 様式24HF012N joined to 様式24HF013N, taking four H0xx
    ''' columns from each table for column set pINDX; p行 goes into the key of every line. It returns
    ''' True whenever it completes, and a failure inside the query or write loop reaches the caller
    ''' as an exception rather than a False result.
    ''' </summary>
    Public Function 基FD024F1続02(pPATH As String, pINDX As Integer, p行 As Integer, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim dr As OdbcDataReader = Nothing
        Dim SSSQL As String = ""
        Dim WW_HDKNSGYOINF2 As String = ""
        Dim sw As System.IO.StreamWriter = Nothing
        Dim 廃止 As Boolean = False
        Dim enc As System.Text.Encoding =
            System.Text.Encoding.GetEncoding(932)
        'SJIS(932)でストリームを作成

        '*** 2020/06/09 Mod
        'SQL文作成
        SSSQL = "select "
        SSSQL &= " tb1.年度 As tb1_年度"
        SSSQL &= ",tb1.都道府県番号 As tb1_都道府県番号"
        SSSQL &= ",tb1.保険者番号 As tb1_保険者番号"
        ' pINDX is formatted with two digits, so 5 selects H02305 and 12 selects H02312; a value
        ' of 100 or more gives three digits and a different column name. The alias drops the
        ' suffix, so the reader lookups below stay fixed whatever pINDX is.
        SSSQL &= ",tb1.H023" & pINDX.ToString("00") & " As tb1_H023"
        SSSQL &= ",tb1.H024" & pINDX.ToString("00") & " As tb1_H024"
        SSSQL &= ",tb1.H025" & pINDX.ToString("00") & " As tb1_H025"
        SSSQL &= ",tb1.H026" & pINDX.ToString("00") & " As tb1_H026"
        SSSQL &= ",tb2.H037" & pINDX.ToString("00") & " As tb2_H037"
        SSSQL &= ",tb2.H038" & pINDX.ToString("00") & " As tb2_H038"
        SSSQL &= ",tb2.H039" & pINDX.ToString("00") & " As tb2_H039"
        SSSQL &= ",tb2.H040" & pINDX.ToString("00") & " As tb2_H040"
        SSSQL &= " from 様式24HF012N As tb1 "
        ' The inner join keeps only keys present in both tables, so an insurer with a row in
        ' 様式24HF012N alone produces no line.
        SSSQL &= " inner join 様式24HF013N As tb2 On tb1.年度 = tb2.年度 And tb1.都道府県番号 = tb2.都道府県番号 And tb1.保険者番号 = tb2.保険者番号"
        ' The year is quoted with its single quotes doubled, while both numbers pass through Val,
        ' so "013" filters on 13 and text that is not numeric becomes 0 instead of entering the
        ' statement.
        SSSQL &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" &
                  "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString() &
                  "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ).ToString()
        SSSQL &= " ORDER BY tb1.年度 ASC , tb1.都道府県番号 ASC , tb1.保険者番号 ASC "
        '*** Mod End 2020/06/09

        基FD024F1続02 = False
        ' Opening with append set to True adds to any existing file; this happens before the Try,
        ' so an error opening the file escapes without the method-name prefix and leaves OUTCNT
        ' and CHKCNT untouched.
        sw = New System.IO.StreamWriter(pPATH, True, enc)
        廃止 = True
        Try
            ' The count is reset before the query, so a failed query leaves it at 0 and the
            ' Finally block deletes the file if it is empty.
            OUTCNT = 0
            dr = DBC.ExecuteSql2(SSSQL)
            ' An empty result skips the loop entirely and leaves OUTCNT at 0, so the Finally block
            ' can remove a file that this call created empty.
            If dr.HasRows = True Then
                Do Until dr.Read = False

                    ' Only the year of this value reaches the key below: it is formatted as four
                    ' digits and cut to the last two, so 2019 contributes "19".
                    Dim W_年度 As Date = dr("tb1_年度")
                    Dim W_都道府県番号 As String = dr("tb1_年度") '*** ここ怪しい
                    Dim W_保険者番号 As String = dr("tb1_都道府県番号")

                    Dim Ｐ保険者番号 As String
                    Dim Ｐ行 As String
                    Ｐ保険者番号 = Refer("保険者マスタ", "OLDHCD", "HCD=" & dr("tb1_保険者番号"))
                    ' A lookup result of "0" is treated like an empty one, and in both cases the
                    ' row's own insurer number is used instead. Either value then goes through Val
                    ' and is padded to three digits, so 7 becomes "007" while 1234 stays "1234".
                    If Ｐ保険者番号 = "0" Then
                        Ｐ保険者番号 = ""
                    End If
                    Ｐ保険者番号 = Val(CStr(If(Ｐ保険者番号 <> "", Ｐ保険者番号, dr("tb1_保険者番号")))).ToString("000")
                    Ｐ行 = p行.ToString("00")

                    WW_HDKNSGYOINF2 = ""
                    ' Worked key: p行 3, year 2019, prefecture 13 and insurer 7 give "4F5" & "03" &
                    ' "19" & "13" & "007", written inside double quotes as "4F5031913007".
                    WW_HDKNSGYOINF2 &= """" & "4F5" & Ｐ行 & W_年度.ToString("yyyy").Substring(2, 2) & Val(dr("tb1_都道府県番号")).ToString("00") & Ｐ保険者番号 & """"
                    ' Three literal zero fields follow the key in every line, so the selected
                    ' values start at the fifth field.
                    WW_HDKNSGYOINF2 &= "," & "0"
                    WW_HDKNSGYOINF2 &= "," & "0"
                    WW_HDKNSGYOINF2 &= "," & "0"

                    ' Values are appended unchanged in SELECT order, tb1 columns before tb2
                    ' columns, so the field order of the output follows the column list built
                    ' above.
                    WW_HDKNSGYOINF2 &= "," & dr("tb1_H023")
                    WW_HDKNSGYOINF2 &= "," & dr("tb1_H024")
                    WW_HDKNSGYOINF2 &= "," & dr("tb1_H025")
                    WW_HDKNSGYOINF2 &= "," & dr("tb1_H026")
                    WW_HDKNSGYOINF2 &= "," & dr("tb2_H037")
                    WW_HDKNSGYOINF2 &= "," & dr("tb2_H038")
                    WW_HDKNSGYOINF2 &= "," & dr("tb2_H039")
                    WW_HDKNSGYOINF2 &= "," & dr("tb2_H040")

                    ' The whole line, key included, passes through CNM_CUT before it is written,
                    ' and OUTCNT counts lines written.
                    sw.WriteLine(CNM_CUT(WW_HDKNSGYOINF2))
                    OUTCNT += 1
                Loop
            End If
            ' Closing here flushes the buffered lines before the Finally block checks the file
            ' length. Clearing 廃止 afterwards stops the Finally block from closing the writer a
            ' second time.
            sw.Close()
            廃止 = False
        Catch ex As Exception
            ' The message is prefixed with the method name and the original exception is kept as
            ' the inner exception. The Finally block still runs, so lines already written stay in
            ' the file and their count is still added to CHKCNT.
            Throw New Exception("基FD024F1続02 " & ex.Message, ex)
        Finally
            ' 廃止 is still True here only when the Try block failed before its own Close, so the
            ' writer is closed now to release the file before its length is read.
            If 廃止 Then
                sw.Close()
            End If
            ' Because the writer appends, a zero count deletes the file only when it is empty, so
            ' lines written by earlier calls on the same path are kept. Otherwise the count is added
            ' to CHKCNT.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                ' The condition groups as (OUTCNT = 0 And file exists) AndAlso length, so the file
                ' length is read only when nothing was written and the file is present.
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            ' dr stays Nothing if ExecuteSql2 throws, and this check keeps Finally from raising a
            ' second exception over the first.
            If dr IsNot Nothing Then
                dr.Dispose()
            End If
        End Try

        Return True
    End Function


    ''' <summary>
    ''' Uses the same key, zero fields, counting and cleanup as 基FD024F1続02, but reads only
    ''' 様式24HF013N with no join and writes H093 to H096 for column set pINDX.
    ''' </summary>
    Public Function 基FD024F1続03(pPATH As String, pINDX As Integer, p行 As Integer, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim dr As OdbcDataReader = Nothing
        Dim SSSQL As String = ""
        Dim WW_HDKNSGYOINF2 As String = ""
        Dim sw As System.IO.StreamWriter = Nothing
        Dim 廃止 As Boolean = False
        Dim enc As System.Text.Encoding =
            System.Text.Encoding.GetEncoding(932)
        'SJIS(932)でストリームを作成

        '*** 2020/06/09 Mod
        'SQL文作成
        SSSQL = "select "
        SSSQL &= " tb1.年度 As tb1_年度"
        SSSQL &= ",tb1.都道府県番号 As tb1_都道府県番号"
        SSSQL &= ",tb1.保険者番号 As tb1_保険者番号"
        SSSQL &= ",tb1.H093" & pINDX.ToString("00") & " As tb1_H093"
        SSSQL &= ",tb1.H094" & pINDX.ToString("00") & " As tb1_H094"
        SSSQL &= ",tb1.H095" & pINDX.ToString("00") & " As tb1_H095"
        SSSQL &= ",tb1.H096" & pINDX.ToString("00") & " As tb1_H096"
        SSSQL &= " from 様式24HF013N As tb1 "
        SSSQL &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" &
                  "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString() &
                  "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ).ToString()
        ' With a single table, the unqualified names in ORDER BY resolve to tb1's columns.
        SSSQL &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "
        '*** Mod End 2020/06/09

        基FD024F1続03 = False
        sw = New System.IO.StreamWriter(pPATH, True, enc)
        廃止 = True
        Try
            OUTCNT = 0
            dr = DBC.ExecuteSql2(SSSQL)
            If dr.HasRows = True Then
                Do Until dr.Read = False

                    Dim W_年度 As Date = dr("tb1_年度")
                    Dim W_都道府県番号 As String = dr("tb1_年度") '*** ここ怪しい
                    Dim W_保険者番号 As String = dr("tb1_都道府県番号")

                    Dim Ｐ保険者番号 As String
                    Dim Ｐ行 As String
                    Ｐ保険者番号 = Refer("保険者マスタ", "OLDHCD", "HCD=" & dr("tb1_保険者番号"))
                    If Ｐ保険者番号 = "0" Then
                        Ｐ保険者番号 = ""
                    End If
                    Ｐ保険者番号 = Val(CStr(If(Ｐ保険者番号 <> "", Ｐ保険者番号, dr("tb1_保険者番号")))).ToString("000")
                    Ｐ行 = p行.ToString("00")

                    WW_HDKNSGYOINF2 = ""
                    WW_HDKNSGYOINF2 &= """" & "4F5" & Ｐ行 & W_年度.ToString("yyyy").Substring(2, 2) & Val(dr("tb1_都道府県番号")).ToString("00") & Ｐ保険者番号 & """"
                    WW_HDKNSGYOINF2 &= "," & "0"
                    WW_HDKNSGYOINF2 &= "," & "0"
                    WW_HDKNSGYOINF2 &= "," & "0"

                    ' Only four values follow the zero fields, so these lines carry fewer fields
                    ' than those written by the joined methods.
                    WW_HDKNSGYOINF2 &= "," & dr("tb1_H093")
                    WW_HDKNSGYOINF2 &= "," & dr("tb1_H094")
                    WW_HDKNSGYOINF2 &= "," & dr("tb1_H095")
                    WW_HDKNSGYOINF2 &= "," & dr("tb1_H096")
                    sw.WriteLine(CNM_CUT(WW_HDKNSGYOINF2))
                    OUTCNT += 1
                Loop
            End If
            sw.Close()
            廃止 = False
        Catch ex As Exception
            Throw New Exception("基FD024F1続03 " & ex.Message, ex)
        Finally
            If 廃止 Then
                sw.Close()
            End If
            ' When this call wrote nothing but earlier calls left content at the path, the file is
            ' kept and the Else branch adds zero to CHKCNT.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            If dr IsNot Nothing Then
                dr.Dispose()
            End If
        End Try

        Return True
    End Function


    ''' <summary>
    ''' Joins 様式24HF012N with 様式24HF01N and writes eight tb1 columns, H053 to H060, then one tb2
    ''' column, H041, all for column set pINDX, after the usual key and zero fields.
    ''' </summary>
    Public Function 基FD024F1続04(pPATH As String, pINDX As Integer, p行 As Integer, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim dr As OdbcDataReader = Nothing
        Dim SSSQL As String = ""
        Dim WW_HDKNSGYOINF2 As String = ""
        Dim sw As System.IO.StreamWriter = Nothing
        Dim 廃止 As Boolean = False
        Dim enc As System.Text.Encoding =
            System.Text.Encoding.GetEncoding(932)
        'SJIS(932)でストリームを作成

        '*** 2020/06/09 Mod
        'SQL文作成
        SSSQL = "select "
        SSSQL &= " tb1.年度 As tb1_年度"
        SSSQL &= ",tb1.都道府県番号 As tb1_都道府県番号"
        SSSQL &= ",tb1.保険者番号 As tb1_保険者番号"
        SSSQL &= ",tb1.H053" & pINDX.ToString("00") & " As tb1_H053"
        SSSQL &= ",tb1.H054" & pINDX.ToString("00") & " As tb1_H054"
        SSSQL &= ",tb1.H055" & pINDX.ToString("00") & " As tb1_H055"
        SSSQL &= ",tb1.H056" & pINDX.ToString("00") & " As tb1_H056"
        SSSQL &= ",tb1.H057" & pINDX.ToString("00") & " As tb1_H057"
        SSSQL &= ",tb1.H058" & pINDX.ToString("00") & " As tb1_H058"
        SSSQL &= ",tb1.H059" & pINDX.ToString("00") & " As tb1_H059"
        SSSQL &= ",tb1.H060" & pINDX.ToString("00") & " As tb1_H060"
        SSSQL &= ",tb2.H041" & pINDX.ToString("00") & " As tb2_H041"
        SSSQL &= " from 様式24HF012N As tb1 "
        ' The second table here is 様式24HF01N, so a line appears only for keys that also have a row
        ' in that table.
        SSSQL &= " inner join 様式24HF01N As tb2 On tb1.年度 = tb2.年度 And tb1.都道府県番号 = tb2.都道府県番号 And tb1.保険者番号 = tb2.保険者番号"
        SSSQL &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" &
                  "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString() &
                  "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ).ToString()
        SSSQL &= " ORDER BY tb1.年度 ASC , tb1.都道府県番号 ASC , tb1.保険者番号 ASC "
        '*** Mod End 2020/06/09

        基FD024F1続04 = False
        sw = New System.IO.StreamWriter(pPATH, True, enc)
        廃止 = True
        Try
            OUTCNT = 0
            dr = DBC.ExecuteSql2(SSSQL)
            If dr.HasRows = True Then
                Do Until dr.Read = False

                    Dim W_年度 As Date = dr("tb1_年度")
                    Dim W_都道府県番号 As String = dr("tb1_年度") '*** ここ怪しい
                    Dim W_保険者番号 As String = dr("tb1_都道府県番号")

                    Dim Ｐ保険者番号 As String
                    Dim Ｐ行 As String
                    Ｐ保険者番号 = Refer("保険者マスタ", "OLDHCD", "HCD=" & dr("tb1_保険者番号"))
                    If Ｐ保険者番号 = "0" Then
                        Ｐ保険者番号 = ""
                    End If
                    Ｐ保険者番号 = Val(CStr(If(Ｐ保険者番号 <> "", Ｐ保険者番号, dr("tb1_保険者番号")))).ToString("000")
                    Ｐ行 = p行.ToString("00")

                    WW_HDKNSGYOINF2 = ""
                    WW_HDKNSGYOINF2 &= """" & "4F5" & Ｐ行 & W_年度.ToString("yyyy").Substring(2, 2) & Val(dr("tb1_都道府県番号")).ToString("00") & Ｐ保険者番号 & """"
                    WW_HDKNSGYOINF2 &= "," & "0"
                    WW_HDKNSGYOINF2 &= "," & "0"
                    WW_HDKNSGYOINF2 &= "," & "0"
                    WW_HDKNSGYOINF2 &= "," & dr("tb1_H053")
                    WW_HDKNSGYOINF2 &= "," & dr("tb1_H054")
                    WW_HDKNSGYOINF2 &= "," & dr("tb1_H055")
                    WW_HDKNSGYOINF2 &= "," & dr("tb1_H056")
                    WW_HDKNSGYOINF2 &= "," & dr("tb1_H057")
                    WW_HDKNSGYOINF2 &= "," & dr("tb1_H058")
                    WW_HDKNSGYOINF2 &= "," & dr("tb1_H059")
                    WW_HDKNSGYOINF2 &= "," & dr("tb1_H060")

                    ' The single tb2 value comes last, making it the ninth selected value after
                    ' the three zeros.
                    WW_HDKNSGYOINF2 &= "," & dr("tb2_H041")

                    sw.WriteLine(CNM_CUT(WW_HDKNSGYOINF2))
                    OUTCNT += 1
                Loop
            End If
            sw.Close()
            廃止 = False
        Catch ex As Exception
            Throw New Exception("基FD024F1続04 " & ex.Message, ex)
        Finally
            If 廃止 Then
                sw.Close()
            End If
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            If dr IsNot Nothing Then
                dr.Dispose()
            End If
        End Try

        Return True
    End Function


    ''' <summary>
    ''' Follows the same pattern, taking H063 to H066 from 様式24HF012N and H077 to H080 from
    ''' 様式24HF013N through the same three-column join.
    ''' </summary>
    Public Function 基FD024F1続05(pPATH As String, pINDX As Integer, p行 As Integer, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim dr As OdbcDataReader = Nothing
        Dim SSSQL As String = ""
        Dim WW_HDKNSGYOINF2 As String = ""
        Dim sw As System.IO.StreamWriter = Nothing
        Dim 廃止 As Boolean = False
        Dim enc As System.Text.Encoding =
            System.Text.Encoding.GetEncoding(932)
        'SJIS(932)でストリームを作成

        '*** 2020/06/09 Mod
        'SQL文作成
        SSSQL = "select "
        SSSQL &= " tb1.年度 As tb1_年度"
        SSSQL &= ",tb1.都道府県番号 As tb1_都道府県番号"
        SSSQL &= ",tb1.保険者番号 As tb1_保険者番号"
        SSSQL &= ",tb1.H063" & pINDX.ToString("00") & " As tb1_H063"
        SSSQL &= ",tb1.H064" & pINDX.ToString("00") & " As tb1_H064"
        SSSQL &= ",tb1.H065" & pINDX.ToString("00") & " As tb1_H065"
        SSSQL &= ",tb1.H066" & pINDX.ToString("00") & " As tb1_H066"
        SSSQL &= ",tb2.H077" & pINDX.ToString("00") & " As tb2_H077"
        SSSQL &= ",tb2.H078" & pINDX.ToString("00") & " As tb2_H078"
        SSSQL &= ",tb2.H079" & pINDX.ToString("00") & " As tb2_H079"
        SSSQL &= ",tb2.H080" & pINDX.ToString("00") & " As tb2_H080"
        SSSQL &= " from 様式24HF012N As tb1 "
        SSSQL &= " inner join 様式24HF013N As tb2 On tb1.年度 = tb2.年度 And tb1.都道府県番号 = tb2.都道府県番号 And tb1.保険者番号 = tb2.保険者番号"
        SSSQL &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" &
                  "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString() &
                  "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ).ToString()
        SSSQL &= " ORDER BY tb1.年度 ASC , tb1.都道府県番号 ASC , tb1.保険者番号 ASC "
        '*** Mod End 2020/06/09

        基FD024F1続05 = False
        ' The writer appends here as in the other methods, so a zero count below removes the file
        ' only while it is empty and keeps anything earlier calls wrote to this path.
        sw = New System.IO.StreamWriter(pPATH, True, enc)
        廃止 = True
        Try
            OUTCNT = 0
            dr = DBC.ExecuteSql2(SSSQL)
            If dr.HasRows = True Then
                Do Until dr.Read = False

                    Dim W_年度 As Date = dr("tb1_年度")
                    Dim W_都道府県番号 As String = dr("tb1_年度") '*** ここ怪しい
                    Dim W_保険者番号 As String = dr("tb1_都道府県番号")

                    Dim Ｐ保険者番号 As String
                    Dim Ｐ行 As String
                    Ｐ保険者番号 = Refer("保険者マスタ", "OLDHCD", "HCD=" & dr("tb1_保険者番号"))
                    If Ｐ保険者番号 = "0" Then
                        Ｐ保険者番号 = ""
                    End If
                    Ｐ保険者番号 = Val(CStr(If(Ｐ保険者番号 <> "", Ｐ保険者番号, dr("tb1_保険者番号")))).ToString("000")
                    Ｐ行 = p行.ToString("00")

                    WW_HDKNSGYOINF2 = ""
                    WW_HDKNSGYOINF2 &= """" & "4F5" & Ｐ行 & W_年度.ToString("yyyy").Substring(2, 2) & Val(dr("tb1_都道府県番号")).ToString("00") & Ｐ保険者番号 & """"
                    WW_HDKNSGYOINF2 &= "," & "0"
                    WW_HDKNSGYOINF2 &= "," & "0"
                    WW_HDKNSGYOINF2 &= "," & "0"
                    WW_HDKNSGYOINF2 &= "," & dr("tb1_H063")
                    WW_HDKNSGYOINF2 &= "," & dr("tb1_H064")
                    WW_HDKNSGYOINF2 &= "," & dr("tb1_H065")
                    WW_HDKNSGYOINF2 &= "," & dr("tb1_H066")

                    ' The four tb2 values follow the four tb1 values, matching the layout of
                    ' 基FD024F1続02 with different column numbers.
                    WW_HDKNSGYOINF2 &= "," & dr("tb2_H077")
                    WW_HDKNSGYOINF2 &= "," & dr("tb2_H078")
                    WW_HDKNSGYOINF2 &= "," & dr("tb2_H079")
                    WW_HDKNSGYOINF2 &= "," & dr("tb2_H080")

                    sw.WriteLine(CNM_CUT(WW_HDKNSGYOINF2))
                    OUTCNT += 1
                Loop
            End If
            sw.Close()
            廃止 = False
        Catch ex As Exception
            Throw New Exception("基FD024F1続05 " & ex.Message, ex)
        Finally
            If 廃止 Then
                sw.Close()
            End If
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                ' OUTCNT is reset at the start of each call, so CHKCNT grows by exactly this
                ' call's line count.
                CHKCNT += OUTCNT
            End If
            If dr IsNot Nothing Then
                dr.Dispose()
            End If
        End Try

        ' True is returned on every normal exit; a caller that needs to detect failure has to
        ' catch the wrapped exception.
        Return True
    End Function



End Class
