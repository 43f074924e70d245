' Writes Shift-JIS CSV lines, one per matching database row, for five record layouts that all
' begin with the same quoted identification code. Each 基FD021F4続 method builds a SELECT whose data
' columns are picked by a two-digit pINDX suffix. The query is filtered to one year, prefecture
' and insurer, and the formatted lines are appended to pPATH. The methods share two class-level
' counters: OUTCNT, which each call resets and uses to count its own lines, and CHKCNT, to which
' that count is added. Because every writer appends, several methods can be called in turn on one
' path to build a single file, and a call that writes nothing removes the file only while it is
' still empty.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.FileIO
Imports System.IO
Imports System.Data.Odbc
Imports System.Text

Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Returns True whenever it returns at all. Any failure in the query or the write loop is
    ''' rethrown with the method name prefixed, so callers detect errors by exception, not by the
    ''' result. pINDX picks the column set, p行 goes into the identification code, and the last three
    ''' arguments select the rows.
    ''' </summary>
    Public Function 基FD021F4続01(ByVal pPATH As String, ByVal pINDX As Integer, ByVal p行 As Integer, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim ret As Boolean = False

        Dim DR As OdbcDataReader = Nothing

        Dim SQLSTR As String = ""
        Dim wstr As String = ""
        Dim flg_out As Boolean = False

        SQLSTR = "select "
        SQLSTR = SQLSTR & " tb1.年度 As tb1_年度"
        SQLSTR = SQLSTR & ",tb1.都道府県番号 As tb1_都道府県番号"
        SQLSTR = SQLSTR & ",tb1.保険者番号 As tb1_保険者番号"

        ' pINDX is formatted to two digits and appended to each column stem, while the alias stays
        ' fixed, so the row reader below needs no pINDX; for example pINDX = 5 reads H01005 into
        ' tb1_H010, and pINDX = 12 reads H01012.
        SQLSTR = SQLSTR & ",tb1.H010" & pINDX.ToString("00") & " As tb1_H010"

        SQLSTR = SQLSTR & ",tb1.H091" & pINDX.ToString("00") & " As tb1_H091"
        SQLSTR = SQLSTR & ",tb1.H092" & pINDX.ToString("00") & " As tb1_H092"
        SQLSTR = SQLSTR & ",tb1.H093" & pINDX.ToString("00") & " As tb1_H093"
        SQLSTR = SQLSTR & ",tb1.H094" & pINDX.ToString("00") & " As tb1_H094"
        SQLSTR = SQLSTR & ",tb1.H095" & pINDX.ToString("00") & " As tb1_H095"
        SQLSTR = SQLSTR & ",tb1.H096" & pINDX.ToString("00") & " As tb1_H096"
        SQLSTR = SQLSTR & ",tb1.H097" & pINDX.ToString("00") & " As tb1_H097"
        SQLSTR = SQLSTR & ",tb1.H098" & pINDX.ToString("00") & " As tb1_H098"
        SQLSTR = SQLSTR & ",tb1.H099" & pINDX.ToString("00") & " As tb1_H099"
        SQLSTR = SQLSTR & ",tb1.H100" & pINDX.ToString("00") & " As tb1_H100"


        SQLSTR = SQLSTR & " from 様式21HF4N As tb1 "

        ' The year is compared as a quoted string with any single quotes doubled, while both
        ' numbers pass through Val. A non-numeric argument therefore becomes 0, and leading zeros
        ' vanish ("013" gives 13).
        SQLSTR = SQLSTR & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'  " _
             & " and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "  " _
             & " and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)

        ' All three sort keys are fixed by the filter, so this order only matters among rows that
        ' share them.
        SQLSTR = SQLSTR & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        ret = False

        Dim wIDX As Integer

        Dim 出力 As StreamWriter = Nothing

        'ユニコード->SJIS変換
        Dim enc As Encoding = Encoding.GetEncoding(932)
        出力 = New StreamWriter(pPATH, True, enc)

        ' The writer is opened in append mode with code page 932 before the Try. A bad path
        ' therefore throws straight to the caller without the method-name prefix and without
        ' touching OUTCNT or CHKCNT. flg_out tells the Finally block the writer is still open.
        flg_out = True

        Try

            ' OUTCNT is shared class state, and resetting it here means it holds only this call's
            ' line count when the Finally block decides between deleting the file and adding to
            ' CHKCNT.
            OUTCNT = 0

            DR = DBC.ExecuteSql2(SQLSTR)

            If DR.HasRows Then

                While DR.Read
                    '年度
                    Dim 年度 As Date = DR("tb1_年度")
                    Dim byoki As String

                    Dim ﾈﾝﾄﾞ, ﾄﾄﾞｳﾌｹﾝ, 保険者番号, ﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String

                    ﾈﾝﾄﾞ = DR("tb1_年度") : ﾄﾄﾞｳﾌｹﾝ = DR("tb1_都道府県番号")

                    '医療保険者
                    保険者番号 = Refer("保険者マスタ", "OLDHCD", "HCD=" & DR("tb1_保険者番号"))
                    ' The row's insurer number is looked up through Refer in 保険者マスタ. A result of
                    ' "0" is blanked so that, like an empty result, it falls back to the row's own
                    ' number on the next line.
                    If 保険者番号 = "0" Then 保険者番号 = ""

                    ﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = (Val(CStr(If(保険者番号 = "", DR("tb1_保険者番号"), 保険者番号)))).ToString("000")

                    'タイトル行なし

                    wstr = ""

                    '識別コード
                    wIDX = 1
                    ' The code is "1F8", p行 as two digits, the year's last two digits, the
                    ' prefecture as two digits and the insurer as at least three digits, all in
                    ' double quotes. For example, p行 = 3, year 2019-04-01, prefecture 13 and
                    ' insurer 7 give "1F8031913007". tb1_年度 must convert to a Date or the row
                    ' throws, a non-numeric insurer becomes 000, and an insurer over 999 keeps all
                    ' its digits and lengthens the code.
                    wstr = wstr & """1F8" & p行.ToString("00") &
                            年度.ToString("yyyy").Substring(2, 2) &
                            Val(DR("tb1_都道府県番号")).ToString("00") &
                            ﾎｹﾝｼｬﾊﾞﾝｺﾞｳ & """"

                    '番号
                    wIDX = 2
                    ' This is the only quoted data field. Doubling embedded quotes keeps a quote
                    ' or comma in the value from breaking the CSV field, and a NULL yields "".
                    wstr = wstr & ",""" & DR("tb1_H010").ToString().Replace("""", """""") & """"



                    'データ
                    wIDX = 3
                    ' The numeric fields are appended unquoted, just as the reader returns them.
                    ' With the & operator a NULL column adds nothing and leaves an empty field
                    ' between commas. Each line holds twelve fields: the code, the number and ten
                    ' values.
                    wstr = wstr & "," & DR("tb1_H091")

                    wIDX = 4
                    wstr = wstr & "," & DR("tb1_H092")

                    wIDX = 5
                    wstr = wstr & "," & DR("tb1_H093")

                    wIDX = 6
                    wstr = wstr & "," & DR("tb1_H094")

                    wIDX = 7
                    wstr = wstr & "," & DR("tb1_H095")

                    wIDX = 8
                    wstr = wstr & "," & DR("tb1_H096")

                    wIDX = 9
                    wstr = wstr & "," & DR("tb1_H097")

                    wIDX = 10
                    wstr = wstr & "," & DR("tb1_H098")

                    wIDX = 11
                    wstr = wstr & "," & DR("tb1_H099")

                    wIDX = 12
                    wstr = wstr & "," & DR("tb1_H100")

                    出力.WriteLine(CNM_CUT(wstr))
                    ' OUTCNT rises only after the line is handed to the writer, so after a failure
                    ' it counts the lines already written.
                    OUTCNT += 1

                End While

            End If

            出力.Close()

            ' Clearing flg_out after the normal Close stops the Finally block from closing again;
            ' it stays True only when the loop threw.
            flg_out = False

        Catch ex As Exception
            ' The original exception is kept as the inner exception, and the Finally block still
            ' runs, so lines written before the failure remain in the file and still count toward
            ' CHKCNT.
            Throw New Exception("基FD021F4続01 " & ex.Message, ex)
        Finally

            ' Closing here flushes anything buffered before the exception, so the length check
            ' below sees the real file size.
            If flg_out = True Then
                出力.Close()
            End If
            ' A call that writes no rows deletes the file only while it is empty. Because the writer
            ' appends, lines an earlier call put in the same path stay.
            If OUTCNT = 0 And IO.File.Exists(pPATH) AndAlso New IO.FileInfo(pPATH).Length = 0 Then
                ' Code page 932 writes no byte-order mark, so a file this writer created but never
                ' wrote to is zero bytes long and is removed here.
                IO.File.Delete(pPATH)
            Else
                ' CHKCNT accumulates lines across calls; when the file is kept with OUTCNT at
                ' zero, this adds nothing.
                CHKCNT += OUTCNT
            End If

            ' The reader is disposed whether or not the loop succeeded; DR is still Nothing if
            ' ExecuteSql2 itself threw.
            If DR IsNot Nothing Then DR.Dispose()

        End Try

        Return True

    End Function

    ''' <summary>
    ''' Follows the same flow as 基FD021F4続01 but reads 様式21HF42N and writes ten fields per line:
    ''' three taken from the table and the rest literal zeros.
    ''' </summary>
    Public Function 基FD021F4続02(ByVal pPATH As String, ByVal pINDX As Integer, ByVal p行 As Integer, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim ret As Boolean = False

        Dim DR As OdbcDataReader = Nothing

        Dim SQLSTR As String = ""
        Dim wstr As String = ""

        Dim flg_out As Boolean = False

        SQLSTR = "select "
        SQLSTR = SQLSTR & " tb1.年度 As tb1_年度"
        SQLSTR = SQLSTR & ",tb1.都道府県番号 As tb1_都道府県番号"
        SQLSTR = SQLSTR & ",tb1.保険者番号 As tb1_保険者番号"

        ' Only three columns of the group are read; with pINDX = 2 they are H11202, H11502 and
        ' H11802.
        SQLSTR = SQLSTR & ",tb1.H112" & pINDX.ToString("00") & " As tb1_H112"

        SQLSTR = SQLSTR & ",tb1.H115" & pINDX.ToString("00") & " As tb1_H115"

        SQLSTR = SQLSTR & ",tb1.H118" & pINDX.ToString("00") & " As tb1_H118"


        SQLSTR = SQLSTR & " from 様式21HF42N As tb1 "

        SQLSTR = SQLSTR & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'  " _
             & " and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "  " _
             & " and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)

        SQLSTR = SQLSTR & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        ret = False

        Dim 出力 As StreamWriter = Nothing

        Dim wIDX As Integer

        'ユニコード->SJIS変換
        Dim enc As Encoding = Encoding.GetEncoding(932)
        出力 = New StreamWriter(pPATH, True, enc)

        flg_out = True

        Try

            OUTCNT = 0

            DR = DBC.ExecuteSql2(SQLSTR)

            If DR.HasRows Then

                While DR.Read
                    '年度
                    Dim 年度 As Date = DR("tb1_年度")
                    Dim byoki As String

                    Dim ﾈﾝﾄﾞ, ﾄﾄﾞｳﾌｹﾝ, 保険者番号, ﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String

                    ﾈﾝﾄﾞ = DR("tb1_年度") : ﾄﾄﾞｳﾌｹﾝ = DR("tb1_都道府県番号")

                    '医療保険者
                    保険者番号 = Refer("保険者マスタ", "OLDHCD", "HCD=" & DR("tb1_保険者番号"))
                    If 保険者番号 = "0" Then 保険者番号 = ""

                    ﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = (Val(CStr(If(保険者番号 = "", DR("tb1_保険者番号"), 保険者番号)))).ToString("000")

                    'タイトル行なし

                    wstr = ""

                    '識別コード
                    wIDX = 1
                    wstr = wstr & """1F8" & p行.ToString("00") &
                            年度.ToString("yyyy").Substring(2, 2) &
                            Val(DR("tb1_都道府県番号")).ToString("00") &
                            ﾎｹﾝｼｬﾊﾞﾝｺﾞｳ & """"

                    '番号
                    wIDX = 2
                    ' Fields 2 and 3 are a literal 0 rather than table values. The three selected
                    ' columns land in fields 4, 7 and 10 with zeros between, so a line reads like
                    ' "1F8…",0,0,x,0,0,y,0,0,z.
                    wstr = wstr & "," & 0

                    '医療保険者番号
                    wIDX = 3
                    wstr = wstr & "," & 0



                    'データ
                    wIDX = 4
                    wstr = wstr & "," & DR("tb1_H112")

                    wIDX = 5
                    wstr = wstr & "," & 0

                    wIDX = 6
                    wstr = wstr & "," & 0

                    wIDX = 7
                    wstr = wstr & "," & DR("tb1_H115")

                    wIDX = 8
                    wstr = wstr & "," & 0

                    wIDX = 9
                    wstr = wstr & "," & 0

                    wIDX = 10
                    wstr = wstr & "," & DR("tb1_H118")


                    出力.WriteLine(CNM_CUT(wstr))
                    OUTCNT += 1

                End While

            End If

            出力.Close()

            flg_out = False

        Catch ex As Exception
            Throw New Exception("基FD021F4続02 " & ex.Message, ex)
        Finally

            If flg_out = True Then
                出力.Close()
            End If

            ' Deletion needs both no rows from this call and a zero-length file, so lines appended
            ' to the same path by an earlier call survive.
            If OUTCNT = 0 And IO.File.Exists(pPATH) AndAlso New IO.FileInfo(pPATH).Length = 0 Then
                IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If

            If DR IsNot Nothing Then DR.Dispose()

        End Try

        Return True

    End Function

    ''' <summary>
    ''' Uses the same layout as 基FD021F4続02 but reads H172, H175 and H178 from 様式21HF43N, the only
    ''' method here that uses that table.
    ''' </summary>
    Public Function 基FD021F4続03(ByVal pPATH As String, ByVal pINDX As Integer, ByVal p行 As Integer, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim ret As Boolean = False

        Dim DR As OdbcDataReader = Nothing

        Dim SQLSTR As String = ""

        Dim wstr As String = ""

        Dim flg_out As Boolean = False

        SQLSTR = "select "
        SQLSTR = SQLSTR & " tb1.年度 As tb1_年度"
        SQLSTR = SQLSTR & ",tb1.都道府県番号 As tb1_都道府県番号"
        SQLSTR = SQLSTR & ",tb1.保険者番号 As tb1_保険者番号"

        SQLSTR = SQLSTR & ",tb1.H172" & pINDX.ToString("00") & " As tb1_H172"

        SQLSTR = SQLSTR & ",tb1.H175" & pINDX.ToString("00") & " As tb1_H175"

        SQLSTR = SQLSTR & ",tb1.H178" & pINDX.ToString("00") & " As tb1_H178"

        SQLSTR = SQLSTR & " from 様式21HF43N As tb1 "

        SQLSTR = SQLSTR & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'  " _
             & " and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "  " _
             & " and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)

        SQLSTR = SQLSTR & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "


        ret = False


        Dim 出力 As StreamWriter = Nothing

        Dim wIDX As Integer

        'ユニコード->SJIS変換
        Dim enc As Encoding = Encoding.GetEncoding(932)
        出力 = New StreamWriter(pPATH, True, enc)

        flg_out = True

        Try

            OUTCNT = 0

            ' If the query throws, DR stays Nothing, the Finally block skips Dispose, and the file
            ' just opened is deleted if it is still empty.
            DR = DBC.ExecuteSql2(SQLSTR)

            If DR.HasRows Then

                While DR.Read
                    '年度
                    Dim 年度 As Date = DR("tb1_年度")
                    Dim byoki As String

                    Dim ﾈﾝﾄﾞ, ﾄﾄﾞｳﾌｹﾝ, 保険者番号, ﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String

                    ﾈﾝﾄﾞ = DR("tb1_年度") : ﾄﾄﾞｳﾌｹﾝ = DR("tb1_都道府県番号")

                    '医療保険者
                    保険者番号 = Refer("保険者マスタ", "OLDHCD", "HCD=" & DR("tb1_保険者番号"))
                    If 保険者番号 = "0" Then 保険者番号 = ""

                    ﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = (Val(CStr(If(保険者番号 = "", DR("tb1_保険者番号"), 保険者番号)))).ToString("000")

                    'タイトル行なし

                    wstr = ""

                    '識別コード
                    wIDX = 1
                    wstr = wstr & """1F8" & p行.ToString("00") &
                            年度.ToString("yyyy").Substring(2, 2) &
                            Val(DR("tb1_都道府県番号")).ToString("00") &
                            ﾎｹﾝｼｬﾊﾞﾝｺﾞｳ & """"

                    '番号
                    wIDX = 2
                    wstr = wstr & "," & 0

                    '医療保険者番号
                    wIDX = 3
                    wstr = wstr & "," & 0



                    'データ
                    wIDX = 4
                    ' H172 fills field 4, H175 field 7 and H178 field 10; the zeros in between
                    ' keep the ten-field shape.
                    wstr = wstr & "," & DR("tb1_H172")

                    wIDX = 5
                    wstr = wstr & "," & 0

                    wIDX = 6
                    wstr = wstr & "," & 0

                    wIDX = 7
                    wstr = wstr & "," & DR("tb1_H175")

                    wIDX = 8
                    wstr = wstr & "," & 0

                    wIDX = 9
                    wstr = wstr & "," & 0

                    wIDX = 10
                    wstr = wstr & "," & DR("tb1_H178")


                    出力.WriteLine(CNM_CUT(wstr))
                    OUTCNT += 1

                End While

            End If

            出力.Close()

            flg_out = False

        Catch ex As Exception
            ' The caller sees "基FD021F4続03 " followed by the original message.
            Throw New Exception("基FD021F4続03 " & ex.Message, ex)
        Finally

            If flg_out = True Then
                出力.Close()
            End If

            If OUTCNT = 0 And IO.File.Exists(pPATH) AndAlso New IO.FileInfo(pPATH).Length = 0 Then
                IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If

            If DR IsNot Nothing Then DR.Dispose()

        End Try

        Return True

    End Function

    ''' <summary>
    ''' Reads ten consecutive columns, H131 to H140, from 様式21HF42N, the same table as 続02 and 続05.
    ''' Each line has twelve fields: the code, a literal 0, then the ten values in column order.
    ''' </summary>
    Public Function 基FD021F4続04(ByVal pPATH As String, ByVal pINDX As Integer, ByVal p行 As Integer, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean


        Dim ret As Boolean = False

        Dim DR As OdbcDataReader = Nothing

        Dim SQLSTR As String = ""

        Dim wstr As String = ""

        Dim flg_out As Boolean = False

        SQLSTR = "select "
        SQLSTR = SQLSTR & " tb1.年度 As tb1_年度"
        SQLSTR = SQLSTR & ",tb1.都道府県番号 As tb1_都道府県番号"
        SQLSTR = SQLSTR & ",tb1.保険者番号 As tb1_保険者番号"

        ' With pINDX = 1 the list runs from H13101 through H14001; each alias drops the suffix, so
        ' the row access below is the same for any pINDX.
        SQLSTR = SQLSTR & ",tb1.H131" & pINDX.ToString("00") & " As tb1_H131"
        SQLSTR = SQLSTR & ",tb1.H132" & pINDX.ToString("00") & " As tb1_H132"
        SQLSTR = SQLSTR & ",tb1.H133" & pINDX.ToString("00") & " As tb1_H133"
        SQLSTR = SQLSTR & ",tb1.H134" & pINDX.ToString("00") & " As tb1_H134"
        SQLSTR = SQLSTR & ",tb1.H135" & pINDX.ToString("00") & " As tb1_H135"
        SQLSTR = SQLSTR & ",tb1.H136" & pINDX.ToString("00") & " As tb1_H136"
        SQLSTR = SQLSTR & ",tb1.H137" & pINDX.ToString("00") & " As tb1_H137"
        SQLSTR = SQLSTR & ",tb1.H138" & pINDX.ToString("00") & " As tb1_H138"
        SQLSTR = SQLSTR & ",tb1.H139" & pINDX.ToString("00") & " As tb1_H139"
        SQLSTR = SQLSTR & ",tb1.H140" & pINDX.ToString("00") & " As tb1_H140"

        SQLSTR = SQLSTR & " from 様式21HF42N As tb1 "

        SQLSTR = SQLSTR & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'  " _
             & " and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "  " _
             & " and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)

        SQLSTR = SQLSTR & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "


        ret = False

        Dim 出力 As StreamWriter = Nothing

        Dim wIDX As Integer

        'ユニコード->SJIS変換
        Dim enc As Encoding = Encoding.GetEncoding(932)
        出力 = New StreamWriter(pPATH, True, enc)

        flg_out = True

        Try

            OUTCNT = 0

            DR = DBC.ExecuteSql2(SQLSTR)

            If DR.HasRows Then

                While DR.Read
                    '年度
                    Dim 年度 As Date = DR("tb1_年度")
                    Dim byoki As String

                    Dim ﾈﾝﾄﾞ, ﾄﾄﾞｳﾌｹﾝ, 保険者番号, ﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String

                    ﾈﾝﾄﾞ = DR("tb1_年度") : ﾄﾄﾞｳﾌｹﾝ = DR("tb1_都道府県番号")

                    '医療保険者
                    保険者番号 = Refer("保険者マスタ", "OLDHCD", "HCD=" & DR("tb1_保険者番号"))
                    If 保険者番号 = "0" Then 保険者番号 = ""

                    ﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = (Val(CStr(If(保険者番号 = "", DR("tb1_保険者番号"), 保険者番号)))).ToString("000")

                    'タイトル行なし

                    wstr = ""

                    '識別コード
                    wIDX = 1
                    wstr = wstr & """1F8" & p行.ToString("00") &
                            年度.ToString("yyyy").Substring(2, 2) &
                            Val(DR("tb1_都道府県番号")).ToString("00") &
                            ﾎｹﾝｼｬﾊﾞﾝｺﾞｳ & """"

                    '番号
                    wIDX = 2
                    ' Unlike in 基FD021F4続01, field 2 here is a fixed unquoted 0 rather than a
                    ' quoted table value.
                    wstr = wstr & "," & 0



                    'データ
                    wIDX = 3
                    wstr = wstr & "," & DR("tb1_H131")

                    wIDX = 4
                    wstr = wstr & "," & DR("tb1_H132")

                    wIDX = 5
                    wstr = wstr & "," & DR("tb1_H133")

                    wIDX = 6
                    wstr = wstr & "," & DR("tb1_H134")

                    wIDX = 7
                    wstr = wstr & "," & DR("tb1_H135")

                    wIDX = 8
                    wstr = wstr & "," & DR("tb1_H136")

                    wIDX = 9
                    wstr = wstr & "," & DR("tb1_H137")

                    wIDX = 10
                    wstr = wstr & "," & DR("tb1_H138")

                    wIDX = 11
                    wstr = wstr & "," & DR("tb1_H139")

                    wIDX = 12
                    wstr = wstr & "," & DR("tb1_H140")

                    出力.WriteLine(CNM_CUT(wstr))
                    ' Each row read yields exactly one line, so OUTCNT ends equal to the number of
                    ' rows returned.
                    OUTCNT += 1

                End While

            End If

            出力.Close()

            flg_out = False

        Catch ex As Exception
            Throw New Exception("基FD021F4続04 " & ex.Message, ex)
        Finally

            If flg_out = True Then
                出力.Close()
            End If

            If OUTCNT = 0 And IO.File.Exists(pPATH) AndAlso New IO.FileInfo(pPATH).Length = 0 Then
                IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If

            If DR IsNot Nothing Then DR.Dispose()

        End Try

        Return True

    End Function

    ''' <summary>
    ''' Has the same ten-field shape as 基FD021F4続02 on the same table, taking H152, H155 and H158
    ''' for fields 4, 7 and 10.
    ''' </summary>
    Public Function 基FD021F4続05(ByVal pPATH As String, ByVal pINDX As Integer, ByVal p行 As Integer, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean


        Dim ret As Boolean = False

        Dim DR As OdbcDataReader = Nothing

        Dim SQLSTR As String = ""

        Dim wstr As String = ""

        Dim flg_out As Boolean = False

        SQLSTR = "select "
        SQLSTR = SQLSTR & " tb1.年度 As tb1_年度"
        SQLSTR = SQLSTR & ",tb1.都道府県番号 As tb1_都道府県番号"
        SQLSTR = SQLSTR & ",tb1.保険者番号 As tb1_保険者番号"

        ' With pINDX = 7 these read H15207, H15507 and H15807 under fixed aliases.
        SQLSTR = SQLSTR & ",tb1.H152" & pINDX.ToString("00") & " As tb1_H152"

        SQLSTR = SQLSTR & ",tb1.H155" & pINDX.ToString("00") & " As tb1_H155"

        SQLSTR = SQLSTR & ",tb1.H158" & pINDX.ToString("00") & " As tb1_H158"

        SQLSTR = SQLSTR & " from 様式21HF42N As tb1 "

        SQLSTR = SQLSTR & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'  " _
             & " and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "  " _
             & " and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)

        SQLSTR = SQLSTR & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "


        ret = False

        Dim 出力 As StreamWriter = Nothing

        Dim wIDX As Integer

        'ユニコード->SJIS変換
        Dim enc As Encoding = Encoding.GetEncoding(932)
        出力 = New StreamWriter(pPATH, True, enc)

        flg_out = True

        Try

            OUTCNT = 0

            DR = DBC.ExecuteSql2(SQLSTR)

            If DR.HasRows Then

                While DR.Read
                    '年度
                    Dim 年度 As Date = DR("tb1_年度")
                    Dim byoki As String

                    Dim ﾈﾝﾄﾞ, ﾄﾄﾞｳﾌｹﾝ, 保険者番号, ﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String

                    ﾈﾝﾄﾞ = DR("tb1_年度") : ﾄﾄﾞｳﾌｹﾝ = DR("tb1_都道府県番号")

                    '医療保険者
                    保険者番号 = Refer("保険者マスタ", "OLDHCD", "HCD=" & DR("tb1_保険者番号"))
                    If 保険者番号 = "0" Then 保険者番号 = ""

                    ﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = (Val(CStr(If(保険者番号 = "", DR("tb1_保険者番号"), 保険者番号)))).ToString("000")

                    'タイトル行なし

                    wstr = ""

                    '識別コード
                    wIDX = 1
                    wstr = wstr & """1F8" & p行.ToString("00") &
                            年度.ToString("yyyy").Substring(2, 2) &
                            Val(DR("tb1_都道府県番号")).ToString("00") &
                            ﾎｹﾝｼｬﾊﾞﾝｺﾞｳ & """"

                    '番号
                    wIDX = 2
                    wstr = wstr & "," & 0

                    '医療保険者番号
                    wIDX = 3
                    wstr = wstr & "," & 0



                    'データ
                    wIDX = 4
                    wstr = wstr & "," & DR("tb1_H152")

                    wIDX = 5
                    wstr = wstr & "," & 0

                    wIDX = 6
                    wstr = wstr & "," & 0

                    wIDX = 7
                    wstr = wstr & "," & DR("tb1_H155")

                    wIDX = 8
                    wstr = wstr & "," & 0

                    wIDX = 9
                    wstr = wstr & "," & 0

                    wIDX = 10
                    wstr = wstr & "," & DR("tb1_H158")

                    出力.WriteLine(CNM_CUT(wstr))
                    ' The count is taken after CNM_CUT has processed the line and it has been
                    ' written, one per row.
                    OUTCNT += 1

                End While

            End If

            出力.Close()

            flg_out = False

        Catch ex As Exception
            Throw New Exception("基FD021F4続05 " & ex.Message, ex)
        Finally

            If flg_out = True Then
                出力.Close()
            End If

            ' An empty file is only deleted when this call wrote nothing; otherwise OUTCNT is
            ' added to CHKCNT, even when an exception is propagating.
            If OUTCNT = 0 And IO.File.Exists(pPATH) AndAlso New IO.FileInfo(pPATH).Length = 0 Then
                IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If

            If DR IsNot Nothing Then DR.Dispose()

        End Try

        ' Reached only when no exception escaped, so the value returned is True.
        Return True

    End Function


End Class
