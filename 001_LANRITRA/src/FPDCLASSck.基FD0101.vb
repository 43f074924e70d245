' Exports rows of table 様式1H to a Shift-JIS CSV file, loads edited values back into that table,
' and deletes rows the control table marks for removal. 基FD0101 creates or overwrites the output
' file. 基FD0102 and 基FD0103 append to it, so 基FD0101 has to run first for a fresh file. Each
' export sets the shared OUTCNT counter and adds it to CHKCNT. In 基FD01入, the group number in
' field 24 of each input row picks which of the three column sets it updates; these are the same
' sets the three exports write.
Option Explicit On
Imports System.IO

Partial Public Class FPDCLASSck


    ''' <summary>
    ''' Writes one CSV line per 様式1H row matching the given year, prefecture and insurer, covering
    ''' columns H011 to H020. Any error is rethrown with the method name in front of the message.
    ''' </summary>
    Public Function 基FD0101(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        基FD0101 = False

        Dim cn As Odbc.OdbcDataReader = Nothing
        Dim sql As String = ""
        ' The second argument False truncates any existing file. Code page 932 is Shift-JIS.
        Dim sw As New StreamWriter(pPATH, False, System.Text.Encoding.GetEncoding(932))
        Dim myTa As Odbc.OdbcTransaction

        Dim ff As String = "H地方負担率"

        Dim 前ﾎｹﾝ As String = ""
        Dim BUFSTR As String = ""
        Dim ﾎｹﾝｼｬﾒｲ As String = ""
        Dim ｼｬｷﾝ As String = ""
        Dim ﾋｮｳｼﾞｼﾞｮｳﾎｳ1 As String = ""
        Dim logical As Boolean = False

        myTa = Nothing
        ' Stays True until the writer is closed normally, so Finally closes the writer only when
        ' an exception skipped that step.
        logical = True
        Try
            ' OUTCNT is shared with the other export methods. It is reset here so that Finally
            ' deletes the file or adds to CHKCNT based on this method's lines only.
            OUTCNT = 0

            sql = ""
            sql = "select "
            sql &= " tb1.年度 As tb1_年度"                        '年度
            sql &= ",tb1.都道府県番号 As tb1_都道府県番号"        '都道府県番号
            sql &= ",tb1.保険者番号 As tb1_保険者番号"            '保険者番号
            sql &= ",tb1.H011 As tb1_H011"                        'H011
            sql &= ",tb1.H012A As tb1_H012A"                      'H012A
            sql &= ",tb1.H013 As tb1_H013"                        'H013
            sql &= ",tb1.H017 As tb1_H017"                        'H017
            sql &= ",tb1.H018 As tb1_H018"                        'H018
            sql &= ",tb1.H019 As tb1_H019"                        'H019
            sql &= ",tb1.H020 As tb1_H020"                        'H020
            sql &= " from 様式1H As tb1 "
            ' The year is sent as a quoted string with apostrophes doubled. Prefecture and insurer
            ' pass through 数値SQL_63, which throws on any text that does not parse as a decimal.
            sql &= "  where " _
                & "tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" _
                & "   and   tb1.都道府県番号=" & 数値SQL_63(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) _
                & "   and   tb1.保険者番号=" & 数値SQL_63(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
            sql &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

            cn = DBC.ExecuteSql2(sql)

            If cn.HasRows = True Then
                While cn.Read = True
                    Dim p1 As Date
                    p1 = cn("tb1_年度")
                    Dim p2 As String
                    p2 = cn("tb1_年度")
                    Dim p3 As String
                    p3 = cn("tb1_都道府県番号")
                    Dim wOLDHCD As String
                    ' A stored OLDHCD of "0" is treated as absent, so the current insurer number
                    ' is used instead.
                    wOLDHCD = Refer("保険者マスタ", "OLDHCD", "HCD=" & cn("tb1_保険者番号"))
                    If wOLDHCD = "0" Then
                        wOLDHCD = ""
                    End If
                    Dim p4 As String
                    ' The chosen number is padded to three digits, so "12" becomes "012". A longer
                    ' number such as 1234 stays "1234".
                    p4 = Val(CStr(If(wOLDHCD <> "", wOLDHCD, cn("tb1_保険者番号")))).ToString("000")

                    BUFSTR = ""
                    ' The key is a prefix, the last two digits of the year, a two-digit prefecture
                    ' and p4. For example, year 2023, prefecture 13 and insurer 5 give
                    ' "020012313005".
                    BUFSTR &= """" & "02001" & p1.ToString("yyyy").Substring(2, 2) & Val(cn("tb1_都道府県番号")).ToString("00") & p4 & """"
                    ' A null or single-space value becomes an empty quoted field. Embedded quotes
                    ' are doubled to keep the CSV well formed.
                    BUFSTR &= ",""" & If(IsDBNull(cn("tb1_H011")) OrElse cn("tb1_H011") = " ", "", cn("tb1_H011")).ToString().Replace("""", """""") & """"
                    ' Unlike the other text columns, an empty H012A writes nothing between the
                    ' commas, not "".
                    BUFSTR &= "," & If(Not IsDBNull(cn("tb1_H012A")) AndAlso cn("tb1_H012A").Length() > 0, """" & cn("tb1_H012A").ToString().Replace("""", """""") & """", "")
                    ' H013 is split into three numeric fields using GetWareki2 with "JJ", "MM" and
                    ' "DD". A null date writes 0,0,0.
                    BUFSTR &= "," & If(Not IsDBNull(cn("tb1_H013")), Val(GetWareki2(cn("tb1_H013"), "JJ")), 0)
                    BUFSTR &= "," & If(Not IsDBNull(cn("tb1_H013")), Val(GetWareki2(cn("tb1_H013"), "MM")), 0)
                    BUFSTR &= "," & If(Not IsDBNull(cn("tb1_H013")), Val(GetWareki2(cn("tb1_H013"), "DD")), 0)
                    BUFSTR &= ",""" & If(IsDBNull(cn("tb1_H017")) OrElse cn("tb1_H017") = " ", "", cn("tb1_H017")).ToString().Replace("""", """""") & """"
                    BUFSTR &= ",""" & If(IsDBNull(cn("tb1_H018")) OrElse cn("tb1_H018") = " ", "", cn("tb1_H018")).ToString().Replace("""", """""") & """"
                    BUFSTR &= ",""" & If(IsDBNull(cn("tb1_H019")) OrElse cn("tb1_H019") = " ", "", cn("tb1_H019")).ToString().Replace("""", """""") & """"
                    BUFSTR &= ",""" & If(IsDBNull(cn("tb1_H020")) OrElse cn("tb1_H020") = " ", "", cn("tb1_H020")).ToString().Replace("""", """""") & """"
                    ' The whole line passes through CNM_CUT, and only after that is it counted in
                    ' OUTCNT.
                    sw.WriteLine(CNM_CUT(BUFSTR))
                    OUTCNT = OUTCNT + 1
                End While
            End If

            sw.Close()
            logical = False

        Catch exp As Exception
            ' Finally still runs after this throw, so the file is closed, deleted or counted even
            ' on failure.
            Throw New Exception("基FD0101 " & exp.Message, exp)
        Finally
            If logical = True Then
                sw.Close()
            End If
            ' Because this method truncated the file, writing no lines leaves it empty, and it is
            ' removed.
            If OUTCNT = 0 And IO.File.Exists(pPATH) Then
                IO.File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If

            If cn IsNot Nothing Then cn.Dispose()
        End Try
        ' Returns True on success, and all failures surface as exceptions.
        Return True
    End Function

    ''' <summary>
    ''' Appends the H021 column as one quoted field per matching row, using the key format of
    ''' 基FD0101 with prefix 02002.
    ''' </summary>
    Public Function 基FD0102(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        基FD0102 = False

        Dim cn As Odbc.OdbcDataReader = Nothing
        Dim sql As String = ""
        ' True appends, which keeps the lines already written by 基FD0101.
        Dim sw As New StreamWriter(pPATH, True, System.Text.Encoding.GetEncoding(932))
        Dim myTa As Odbc.OdbcTransaction

        Dim ff As String = "H地方支給額"

        Dim 前ﾎｹﾝ As String = ""
        Dim BUFSTR As String = ""
        Dim ﾎｹﾝｼｬﾒｲ As String = ""
        Dim ｼｬｷﾝ As String = ""
        Dim ﾋｮｳｼﾞｼﾞｮｳﾎｳ1 As String = ""
        Dim logical As Boolean = False

        myTa = Nothing
        logical = True
        Try
            OUTCNT = 0

            sql = ""
            sql = "select "
            sql &= " tb1.年度 As tb1_年度"                        '年度
            sql &= ",tb1.都道府県番号 As tb1_都道府県番号"        '都道府県番号
            sql &= ",tb1.保険者番号 As tb1_保険者番号"            '保険者番号
            sql &= ",tb1.H021 As tb1_H021"                        'H021
            sql &= " from 様式1H As tb1 "
            sql &= "  where " _
                & "tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" _
                & "   and   tb1.都道府県番号=" & 数値SQL_63(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) _
                & "   and   tb1.保険者番号=" & 数値SQL_63(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
            sql &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

            cn = DBC.ExecuteSql2(sql)

            If cn.HasRows = True Then
                While cn.Read = True
                    Dim p1 As Date
                    p1 = cn("tb1_年度")
                    Dim p2 As String
                    p2 = cn("tb1_年度")
                    Dim p3 As String
                    p3 = cn("tb1_都道府県番号")
                    Dim wOLDHCD As String
                    wOLDHCD = Refer("保険者マスタ", "OLDHCD", "HCD=" & cn("tb1_保険者番号"))
                    If wOLDHCD = "0" Then
                        wOLDHCD = ""
                    End If
                    Dim p4 As String
                    p4 = Val(CStr(If(wOLDHCD <> "", wOLDHCD, cn("tb1_保険者番号")))).ToString("000")

                    BUFSTR = ""
                    BUFSTR &= """" & "02002" & p1.ToString("yyyy").Substring(2, 2) & Val(cn("tb1_都道府県番号")).ToString("00") & p4 & """"
                    BUFSTR &= ",""" & If(IsDBNull(cn("tb1_H021")) OrElse cn("tb1_H021") = " ", "", cn("tb1_H021")).ToString().Replace("""", """""") & """"
                    sw.WriteLine(CNM_CUT(BUFSTR))
                    OUTCNT = OUTCNT + 1
                End While
            End If

            sw.Close()
            logical = False

        Catch exp As Exception
            Throw New Exception("基FD0102 " & exp.Message, exp)
        Finally
            If logical = True Then
                sw.Close()
            End If
            ' The length check stops the delete when earlier methods already wrote lines to the
            ' shared file.
            If OUTCNT = 0 And IO.File.Exists(pPATH) AndAlso New IO.FileInfo(pPATH).Length = 0 Then
                IO.File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If

            If cn IsNot Nothing Then cn.Dispose()
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Appends H031 and H032 per matching row, using prefix 02003 and the same key, cleanup and
    ''' error handling as 基FD0102.
    ''' </summary>
    Public Function 基FD0103(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        基FD0103 = False

        Dim cn As Odbc.OdbcDataReader = Nothing
        Dim sql As String = ""
        Dim sw As New StreamWriter(pPATH, True, System.Text.Encoding.GetEncoding(932))
        Dim myTa As Odbc.OdbcTransaction

        Dim ff As String = "H標準報酬総額"

        Dim 前ﾎｹﾝ As String = ""
        Dim BUFSTR As String = ""
        Dim ﾎｹﾝｼｬﾒｲ As String = ""
        Dim ｼｬｷﾝ As String = ""
        Dim ﾋｮｳｼﾞｼﾞｮｳﾎｳ1 As String = ""
        Dim logical As Boolean = False

        myTa = Nothing
        logical = True
        Try
            OUTCNT = 0

            sql = ""
            sql = "select "
            sql &= " tb1.年度 As tb1_年度"                        '年度
            sql &= ",tb1.都道府県番号 As tb1_都道府県番号"        '都道府県番号
            sql &= ",tb1.保険者番号 As tb1_保険者番号"            '保険者番号
            sql &= ",tb1.H031 As tb1_H031"                        'H031
            sql &= ",tb1.H032 As tb1_H032"                        'H032
            sql &= " from 様式1H As tb1 "
            sql &= "  where " _
                & "tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" _
                & "   and   tb1.都道府県番号=" & 数値SQL_63(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) _
                & "   and   tb1.保険者番号=" & 数値SQL_63(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
            sql &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

            cn = DBC.ExecuteSql2(sql)

            If cn.HasRows = True Then
                While cn.Read = True
                    Dim p1 As Date
                    p1 = cn("tb1_年度")
                    Dim p2 As String
                    p2 = cn("tb1_年度")
                    Dim p3 As String
                    p3 = cn("tb1_都道府県番号")
                    Dim wOLDHCD As String
                    wOLDHCD = Refer("保険者マスタ", "OLDHCD", "HCD=" & cn("tb1_保険者番号"))
                    If wOLDHCD = "0" Then
                        wOLDHCD = ""
                    End If
                    Dim p4 As String
                    p4 = Val(CStr(If(wOLDHCD <> "", wOLDHCD, cn("tb1_保険者番号")))).ToString("000")

                    BUFSTR = ""
                    BUFSTR &= """" & "02003" & p1.ToString("yyyy").Substring(2, 2) & Val(cn("tb1_都道府県番号")).ToString("00") & p4 & """"
                    ' Both columns are appended unquoted, as the reader returns them.
                    BUFSTR &= "," & cn("tb1_H031")
                    BUFSTR &= "," & cn("tb1_H032")
                    sw.WriteLine(CNM_CUT(BUFSTR))
                    OUTCNT = OUTCNT + 1
                End While
            End If

            sw.Close()
            logical = False

        Catch exp As Exception
            Throw New Exception("基FD0103 " & exp.Message, exp)
        Finally
            If logical = True Then
                sw.Close()
            End If
            If OUTCNT = 0 And IO.File.Exists(pPATH) AndAlso New IO.FileInfo(pPATH).Length = 0 Then
                IO.File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If

            If cn IsNot Nothing Then cn.Dispose()
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Turns each filled row of 入力WK into an UPDATE of 様式1H. It returns False only when 入力WK is
    ''' Nothing.
    ''' </summary>
    Public Function 基FD01入() As Boolean
        基FD01入 = False
        Try
            If 入力WK Is Nothing Then
                Return False
            End If
            Dim sql As String = ""
            ' The second dimension holds the rows. Processing stops at the first row whose field 0
            ' is Nothing or empty.
            For i As Integer = 0 To 入力WK.GetLength(1) - 1
                If 入力WK(0, i) Is Nothing OrElse 入力WK(0, i) = "" Then
                    Exit For
                End If
                Dim s1 As String = 入力WK(21, i)
                ' Field 21 must be a yyyyMMdd string of at least eight characters; for example,
                ' "20230401" becomes "2023/04/01" for the WHERE clause.
                Dim s21 As String = s1.Substring(0, 4) & "/" & s1.Substring(4, 2) & "/" & s1.Substring(6, 2)
                Dim s22 As String = 入力WK(22, i)
                Dim s23 As String = 入力WK(23, i)
                ' A row is applied only when field 25 is "020" and the CONTL SEL value for the
                ' same year, prefecture and insurer is 1.
                If 入力WK(25, i) = "020" And ワーク参照2("CONTL", "SEL", "NENDO = " & 入力WK(21, i) & " AND TCD = " & 入力WK(22, i) & " AND HCD = " & 入力WK(23, i), 0) = 1 Then

                    Dim wCam As String = ""

                    '更新
                    wCam = ""
                    sql = ""
                    sql &= "UPDATE 様式1H" 'TABLE mae・new
                    sql &= "   SET "
                    ' Group 1 sets H011 through H020 from fields 1 to 9.
                    If 入力WK(24, i) = 1 Then
                        sql &= wCam & "H011 = '" & Replace(入力WK(1, i), "'", "''") & "'" 'nvarchar(20)
                        wCam = ","
                    End If
                    If 入力WK(24, i) = 1 Then
                        sql &= wCam & "H012A = '" & Replace(入力WK(2, i), "'", "''") & "'" 'varchar(12)
                        wCam = ","
                    End If
                    If 入力WK(24, i) = 1 Then
                        ' Field 3 is a year number that is added to one of two WORK変数 offsets,
                        ' chosen by whether it is below 20. Zero stores null.
                        If Val(入力WK(3, i)) = 0 Then
                            sql &= wCam & "H013 = null" 'char(10)
                        ElseIf Val(入力WK(3, i)) >= 20 Then
                            ' Year, month and day are concatenated and reformatted; for example,
                            ' if the lookup returned 2000, field 3 = 3, 4 = 4 and 5 = 1 give
                            ' 20030401 and then "2003/04/01".
                            sql &= wCam & "H013 = '" & Val((Convert.ToDouble(Refer2("WORK変数", "和暦西暦変換変数", "")) + Val(入力WK(3, i))).ToString("0000") & Val(入力WK(4, i)).ToString("00") & Val(入力WK(5, i)).ToString("00")).ToString("0000/00/00") & "'"
                        Else
                            sql &= wCam & "H013 = '" & Val((Convert.ToDouble(Refer2("WORK変数", "和暦西暦変数年", "")) + Val(入力WK(3, i))).ToString("0000") & Val(入力WK(4, i)).ToString("00") & Val(入力WK(5, i)).ToString("00")).ToString("0000/00/00") & "'"
                        End If
                        wCam = ","
                    End If
                    If 入力WK(24, i) = 1 Then
                        sql &= wCam & "H017 = '" & Replace(入力WK(6, i), "'", "''") & "'" 'varchar(4)
                        wCam = ","
                    End If
                    If 入力WK(24, i) = 1 Then
                        sql &= wCam & "H018 = '" & Replace(入力WK(7, i), "'", "''") & "'" 'varchar(1)
                        wCam = ","
                    End If
                    If 入力WK(24, i) = 1 Then
                        sql &= wCam & "H019 = '" & Replace(入力WK(8, i), "'", "''") & "'" 'varchar(1)
                        wCam = ","
                    End If
                    If 入力WK(24, i) = 1 Then
                        sql &= wCam & "H020 = '" & Replace(入力WK(9, i), "'", "''") & "'" 'varchar(1)
                        wCam = ","
                    End If
                    ' Group 2 sets only H021 from field 1.
                    If 入力WK(24, i) = 2 Then
                        sql &= wCam & "H021 = '" & Replace(入力WK(1, i), "'", "''") & "'" 'varchar(14)
                        wCam = ","
                    End If
                    ' Group 3 sets H031 and H032 from fields 1 and 2 as numeric literals.
                    If 入力WK(24, i) = 3 Then
                        sql &= wCam & "H031 = " & 数値SQL_63(入力WK(1, i)) 'decimal(13,2)
                        wCam = ","
                    End If
                    If 入力WK(24, i) = 3 Then
                        sql &= wCam & "H032 = " & 数値SQL_63(入力WK(2, i)) 'decimal(13,2)
                        wCam = ","
                    End If
                    ' 省令8条 is added for every group from the CONTL 算定省令 value, so wCam is always
                    ' "," by the time WHERE is added.
                    sql &= wCam & "省令8条 = '" & Replace(CStr(ワーク参照2("CONTL", "算定省令", "NENDO=" & s1 & " AND TCD=" & s22 & " AND HCD=" & s23, 0)), "'", "''") & "'" 'varchar(5)
                    wCam = ","

                    sql &= " WHERE "
                    sql &= "年度 = '" & Replace(s21, "'", "''") & "'" 'date
                    sql &= " AND 都道府県番号 = " & 数値SQL_63(入力WK(22, i)) 'numeric(22)
                    sql &= " AND 保険者番号 = " & 数値SQL_63(入力WK(23, i)) 'numeric(12)

                    ' Rows with any other group value build a statement that is never executed.
                    If 入力WK(24, i) = 1 Or 入力WK(24, i) = 2 Or 入力WK(24, i) = 3 Then
                        Dim ret As Integer = DBC.ExecuteSql5(sql)
                    End If
                End If
            Next
        Catch exp As Exception
            Throw New Exception("基FD01入 " & exp.Message, exp)
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Deletes the 様式1H row for each CONTL entry whose field 106 is 1 and field 10 is 0, stopping
    ''' at the first entry with an empty field 0.
    ''' </summary>
    Public Function 基FD01削() As Boolean
        基FD01削 = False
        Try
            Dim sql As String = ""
            For i As Integer = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, i) = "" Then
                    Exit For
                End If
                If CONTL(106, i) = 1 And CONTL(10, i) = 0 Then '再処理不要 And データ存在なしの場合
                    Dim s1 As String = CONTL(1, i)
                    ' Field 1 is a yyyyMMdd string. The parsed Date is assigned to a String, so
                    ' the literal in the DELETE uses the current culture's date format.
                    Dim s31 As String = Date.Parse(s1.Substring(0, 4) & "/" & s1.Substring(4, 2) & "/" & s1.Substring(6, 2))
                    sql = ""
                    sql &= "DELETE FROM 様式1H" 'TABLE mae・new
                    sql &= " WHERE "
                    sql &= "年度 = '" & s31 & "'" 'date
                    sql &= " AND 都道府県番号 = " & 数値SQL_63(CONTL(2, i)) 'numeric(22)
                    sql &= " AND 保険者番号 = " & 数値SQL_63(CONTL(3, i)) 'numeric(12)
                    Dim ret As Integer = DBC.ExecuteSql5(sql)
                End If
            Next
            ' Returns True once all entries are processed. Errors are rethrown with the method
            ' name in front.
            Return True
        Catch exp As Exception
            Throw New Exception("基FD01削 " & exp.Message, exp)
        End Try
    End Function

    ''' <summary>
    ''' Produces the numeric literals that every method here places into SQL. Surrounding spaces are
    ''' trimmed, and the text is parsed and printed in the invariant culture, so " 1.50 " becomes
    ''' "1.50". Empty or non-numeric text throws, and the calling method wraps the exception.
    ''' </summary>
    Private Shared Function 数値SQL_63(ByVal value As String) As String
        Dim d As Decimal = Decimal.Parse(value.Trim(), System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.InvariantCulture)
        Return d.ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function


End Class
