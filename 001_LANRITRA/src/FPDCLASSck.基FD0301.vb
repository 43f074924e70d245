Partial Public Class FPDCLASSck

#Region "100% 市町村 基本情報"

    ' ---------------------------------------------
    '   ■100% 市町村 基本情報
    ' ---------------------------------------------
    Public Function 基FD0301(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        基FD0301 = False
        ' 基FD0301 selects the 様式3H rows for one year, prefecture and insurer and writes each as
        ' one Shift-JIS CSV line to pPATH. The first field is a quoted key, and the rest are H011
        ' to H020. It opens pPATH for overwrite, so it starts a new file; 基FD0302 and 基FD0303
        ' build the same key and append their lines to whatever this call left. OUTCNT and CHKCNT
        ' are the counters shared with the other writers.
        Dim dr As Data.Odbc.OdbcDataReader = Nothing
        Dim strSQL As String = "" : Dim strLINE As String = ""
        Dim BlnOpen As Boolean = False

        strSQL = "select "
        strSQL &= " tb1.年度 As tb1_年度"
        strSQL &= ",tb1.都道府県番号 As tb1_都道府県番号"
        strSQL &= ",tb1.保険者番号 As tb1_保険者番号"
        strSQL &= ",tb1.H011 As tb1_H011"
        strSQL &= ",tb1.H012A As tb1_H012A"
        strSQL &= ",tb1.H013 As tb1_H013"
        strSQL &= ",tb1.H017 As tb1_H017"
        strSQL &= ",tb1.H018 As tb1_H018"
        strSQL &= ",tb1.H019 As tb1_H019"
        strSQL &= ",tb1.H020 As tb1_H020"
        strSQL &= " from 様式3H As tb1 "
        ' The year is quoted with its single quotes doubled. Prefecture and insurer pass through
        ' SQL数値_238, so a non-numeric value throws here, before the file is opened and outside the
        ' Try, without the method name added.
        strSQL &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" & _
                  "   and   tb1.都道府県番号=" & SQL数値_238(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & _
                  "   and   tb1.保険者番号=" & SQL数値_238(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        strSQL &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        Dim SW_INSERT As Boolean = False

        Dim ADR As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        ' SW_INSERT is False, so pPATH is opened for overwrite and any earlier contents are
        ' replaced.
        Dim writer As New System.IO.StreamWriter(pPATH, SW_INSERT, ADR)     'Shift JIS

        ' BlnOpen marks the writer as open, so Finally closes it if the Try throws before the
        ' normal close.
        BlnOpen = True
        Try
            OUTCNT = 0
            ' OUTCNT is reset first so that it counts only the lines written by this call.
            dr = DBC.ExecuteSql2(strSQL)
            If dr.HasRows Then
                While dr.Read
                    ' The year column is converted implicitly to a Date and only its last two year
                    ' digits are used. A year that cannot convert throws and is rethrown with the
                    ' method name.
                    Dim ＣＳＶ出力日付 As Date = dr("tb1_年度")
                    Dim ﾈﾝﾄﾞ As String = dr("tb1_年度")
                    Dim 都道府県番号 As String = dr("tb1_都道府県番号")
                    ' The insurer's old code from 保険者マスタ replaces the row's insurer number unless
                    ' it is "0" or empty. Either one is then padded to at least three digits, so
                    ' 12 gives "012".
                    Dim HCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & dr("tb1_保険者番号"))
                    If HCD = "0" Then HCD = ""

                    Dim 保険者番号 As String = Val(CStr(If(HCD <> "", HCD, dr("tb1_保険者番号")))).ToString("000")
                    strLINE = ""
                    ' Key example: year 2005, prefecture 3 and insurer 12 give "07001" & "05" &
                    ' "03" & "012", written as the quoted field "070010503012".
                    strLINE &= """" & "07001" & ＣＳＶ出力日付.ToString("yyyy").Substring(2, 2) & Val(dr("tb1_都道府県番号")).ToString("00") & 保険者番号 & """"

                    '保険者空白項目4A 1- 4  
                    strLINE &= ",""" & If(IsDBNull(dr("tb1_H011")) OrElse dr("tb1_H011") = " ", "", dr("tb1_H011")) & """"

                    '保険者空白項目16 1- 16  
                    strLINE &= "," & If(Not IsDBNull(dr("tb1_H012A")) AndAlso dr("tb1_H012A").Length > 0, """" & dr("tb1_H012A") & """", "")

                    '平成年度  
                    strLINE &= "," & If(IsDBNull(dr("tb1_H013")) = False, Val(GetWareki2(dr("tb1_H013"), "JJ")), 0)

                    '平成月  
                    strLINE &= "," & If(IsDBNull(dr("tb1_H013")) = False, Val(GetWareki2(dr("tb1_H013"), "MM")), 0)

                    '平成日  
                    strLINE &= "," & If(IsDBNull(dr("tb1_H013")) = False, Val(GetWareki2(dr("tb1_H013"), "DD")), 0)

                    '保険者空白項目100 1- 20  
                    strLINE &= ",""" & If(IsDBNull(dr("tb1_H017")) OrElse dr("tb1_H017") = " ", "", dr("tb1_H017")) & """"

                    '保険者空白項目100 21-40  
                    strLINE &= ",""" & If(IsDBNull(dr("tb1_H018")) OrElse dr("tb1_H018") = " ", "", dr("tb1_H018")) & """"

                    '保険者空白項目100 41-60  
                    strLINE &= ",""" & If(IsDBNull(dr("tb1_H019")) OrElse dr("tb1_H019") = " ", "", dr("tb1_H019")) & """"

                    '保険者空白項目100 61-80  
                    strLINE &= ",""" & If(IsDBNull(dr("tb1_H020")) OrElse dr("tb1_H020") = " ", "", dr("tb1_H020")) & """"

                    ' Text fields that are null or a single space become an empty quoted field.
                    ' H012A is quoted only when it has text and is otherwise left bare. Each of
                    ' the three date parts taken from H013 is 0 when that date is null.
                    writer.WriteLine(CNM_CUT(strLINE))
                    OUTCNT = OUTCNT + 1
                End While
            End If
            ' The writer is closed on success and BlnOpen is cleared, so Finally does not close it
            ' again.
            writer.Close() : BlnOpen = False
        Catch ex As Exception
            Throw New Exception("基FD0301 " & ex.Message, ex)
        Finally
            If BlnOpen = True Then
                writer.Close()
            End If
            ' Because the file was opened for overwrite, an OUTCNT of 0 means the file is empty,
            ' and it is deleted. Otherwise the lines are added to CHKCNT. The Catch does not reset
            ' OUTCNT, so after a failure part-way the lines already written are kept and counted.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) = True Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            dr.Dispose() '120305
        End Try

        基FD0301 = True
    End Function
    ''' <summary>
    ''' 基FD0302 writes the H021 value from the same 様式3H row under the key prefix "07002" and
    ''' appends it to pPATH.
    ''' </summary>
    Public Function 基FD0302(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        基FD0302 = False
        Dim dr As Data.Odbc.OdbcDataReader = Nothing
        Dim strSQL As String = "" : Dim strLINE As String = ""
        Dim BlnOpen As Boolean = False

        strSQL = "select "
        strSQL &= " tb1.年度 As tb1_年度"
        strSQL &= ",tb1.都道府県番号 As tb1_都道府県番号"
        strSQL &= ",tb1.保険者番号 As tb1_保険者番号"
        strSQL &= ",tb1.H021 As tb1_H021"
        strSQL &= " from 様式3H As tb1 "
        strSQL &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" & _
                  "   and   tb1.都道府県番号=" & SQL数値_238(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & _
                  "   and   tb1.保険者番号=" & SQL数値_238(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        strSQL &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        ' SW_INSERT is True, so the file is opened for append: lines from an earlier call on pPATH
        ' stay and this call's lines follow them. A missing file is created.
        Dim SW_INSERT As Boolean = True

        Dim ADR As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim writer As New System.IO.StreamWriter(pPATH, SW_INSERT, ADR)     'Shift JIS

        BlnOpen = True
        Try
            OUTCNT = 0
            dr = DBC.ExecuteSql2(strSQL)
            If dr.HasRows Then
                While dr.Read
                    Dim ＣＳＶ出力日付 As Date = dr("tb1_年度")
                    Dim ﾈﾝﾄﾞ As String = dr("tb1_年度")
                    Dim 都道府県番号 As String = dr("tb1_都道府県番号")
                    Dim HCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & dr("tb1_保険者番号"))
                    If HCD = "0" Then HCD = ""

                    Dim 保険者番号 As String = Val(CStr(If(HCD <> "", HCD, dr("tb1_保険者番号")))).ToString("000")
                    strLINE = ""
                    strLINE &= """" & "07002" & ＣＳＶ出力日付.ToString("yyyy").Substring(2, 2) & Val(dr("tb1_都道府県番号")).ToString("00") & 保険者番号 & """"

                    '連合会名
                    strLINE &= ",""" & If(IsDBNull(dr("tb1_H021")) OrElse dr("tb1_H021") = " ", "", dr("tb1_H021")) & """"

                    writer.WriteLine(CNM_CUT(strLINE))
                    OUTCNT = OUTCNT + 1
                End While
            End If
            writer.Close() : BlnOpen = False
        Catch ex As Exception
            Throw New Exception("基FD0302 " & ex.Message, ex)
        Finally
            If BlnOpen = True Then
                writer.Close()
            End If
            ' The extra length test keeps a file that already holds earlier lines. Example:
            ' 基FD0301 wrote one line and this call finds no row, so OUTCNT is 0 but the length is
            ' above 0; the file is kept and CHKCNT is unchanged.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) = True AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            dr.Dispose() '120305
        End Try

        基FD0302 = True
    End Function
    ''' <summary>
    ''' 基FD0303 appends one line under the key prefix "07003". It holds the H031 date split into
    ''' three parts, followed by H034 to H037.
    ''' </summary>
    Public Function 基FD0303(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        基FD0303 = False
        Dim dr As Data.Odbc.OdbcDataReader = Nothing
        Dim strSQL As String = "" : Dim strLINE As String = ""
        Dim BlnOpen As Boolean = False

        strSQL = "select "
        strSQL &= " tb1.年度 As tb1_年度"
        strSQL &= ",tb1.都道府県番号 As tb1_都道府県番号"
        strSQL &= ",tb1.保険者番号 As tb1_保険者番号"
        strSQL &= ",tb1.H031 As tb1_H031"
        strSQL &= ",tb1.H034 As tb1_H034"
        strSQL &= ",tb1.H035 As tb1_H035"
        strSQL &= ",tb1.H036 As tb1_H036"
        strSQL &= ",tb1.H037 As tb1_H037"
        strSQL &= " from 様式3H As tb1 "
        strSQL &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" & _
                  "   and   tb1.都道府県番号=" & SQL数値_238(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & _
                  "   and   tb1.保険者番号=" & SQL数値_238(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        strSQL &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        Dim SW_INSERT As Boolean = True

        Dim ADR As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim writer As New System.IO.StreamWriter(pPATH, SW_INSERT, ADR)     'Shift JIS

        BlnOpen = True
        Try
            OUTCNT = 0
            dr = DBC.ExecuteSql2(strSQL)
            If dr.HasRows Then
                While dr.Read
                    Dim ＣＳＶ出力日付 As Date = dr("tb1_年度")
                    Dim ﾈﾝﾄﾞ As String = dr("tb1_年度")
                    Dim 都道府県番号 As String = dr("tb1_都道府県番号")
                    Dim HCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & dr("tb1_保険者番号"))
                    If HCD = "0" Then HCD = ""

                    Dim 保険者番号 As String = Val(CStr(If(HCD <> "", HCD, dr("tb1_保険者番号")))).ToString("000")
                    strLINE = ""
                    strLINE &= """" & "07003" & ＣＳＶ出力日付.ToString("yyyy").Substring(2, 2) & Val(dr("tb1_都道府県番号")).ToString("00") & 保険者番号 & """"

                    '監査日  
                    strLINE &= "," & If(IsDBNull(dr("tb1_H031")) = False, Val(GetWareki2(dr("tb1_H031"), "JJ")), 0)

                    '監査日  
                    strLINE &= "," & If(IsDBNull(dr("tb1_H031")) = False, Val(GetWareki2(dr("tb1_H031"), "MM")), 0)

                    '監査日  
                    strLINE &= "," & If(IsDBNull(dr("tb1_H031")) = False, Val(GetWareki2(dr("tb1_H031"), "DD")), 0)

                    ' H034 to H037 are written as read, without Val or quotes. The date parts
                    ' before them become 0 when H031 is null.
                    strLINE &= "," & dr("tb1_H034")

                    strLINE &= "," & dr("tb1_H035")

                    strLINE &= "," & dr("tb1_H036")

                    strLINE &= "," & dr("tb1_H037")

                    writer.WriteLine(CNM_CUT(strLINE))
                    OUTCNT = OUTCNT + 1
                End While
            End If
            writer.Close() : BlnOpen = False
        Catch ex As Exception
            Throw New Exception("基FD0303 " & ex.Message, ex)
        Finally
            If BlnOpen = True Then
                writer.Close()
            End If
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) = True AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            dr.Dispose() '120305
        End Try

        基FD0303 = True
    End Function
    ''' <summary>
    ''' 基FD03入 writes edited values from 入力WK back into 様式3H, with one UPDATE per qualifying row.
    ''' Column 24 picks the group of columns to set: 1 for H011 to H020, 2 for H021, and 3 for H031
    ''' and H034 to H037. These are the same fields the three writers above read.
    ''' </summary>
    Public Function 基FD03入() As Boolean
        基FD03入 = False
        Try
            ' With no input array the method returns False and does not touch the database.
            If 入力WK Is Nothing Then Return False
            Dim SETSTR As String = ""
            For ROW As Integer = 0 To 入力WK.GetLength(1) - 1

                ' Rows are read in column order until the first row whose column 0 is Nothing or
                ' empty.
                If 入力WK(0, ROW) Is Nothing OrElse 入力WK(0, ROW) = "" Then Exit For
                Dim ﾈﾝﾄﾞ As String = 入力WK(21, ROW)
                ' Column 21 must hold at least eight characters as yyyyMMdd; "20050401" becomes
                ' "2005/04/01" for the WHERE clause. A shorter value throws and is rethrown with
                ' the method name.
                Dim 年度 As String = ﾈﾝﾄﾞ.Substring(0, 4) & "/" & ﾈﾝﾄﾞ.Substring(4, 2) & "/" & ﾈﾝﾄﾞ.Substring(6, 2)
                Dim 都道府県番号 As String = 入力WK(22, ROW)
                Dim 保険者番号 As String = 入力WK(23, ROW)

                ' A row is updated only when column 25 is "070" and the CONTL work row for the
                ' same year, prefecture and insurer has SEL 1. Those three values go into that
                ' lookup unquoted.
                If 入力WK(25, ROW) = "070" And ワーク参照2("CONTL", "SEL", "NENDO = " & 入力WK(21, ROW) & " AND TCD = " & 入力WK(22, ROW) & " AND HCD = " & 入力WK(23, ROW), 0) = 1 Then
                    Dim DELIM As String = ""

                    ' DELIM starts empty so that the first SET item has no leading comma; each
                    ' added item sets it to ",".
                    DELIM = ""
                    '  *** UPDATE 様式3H

                    SETSTR = "" : SETSTR &= "UPDATE 様式3H"
                    SETSTR &= "   SET "

                    '保険者空白項目4A 1- 4 12
                    If 入力WK(24, ROW) = 1 Then
                        SETSTR &= DELIM & "H011 = '" & Replace(入力WK(1, ROW), "'", "''") & "'"
                        DELIM = ","
                    End If
                    '保険者空白項目16 1- 16 12
                    If 入力WK(24, ROW) = 1 Then
                        SETSTR &= DELIM & "H012A = '" & Replace(入力WK(2, ROW), "'", "''") & "'"
                        DELIM = ","
                    End If
                    '平成年度
                    If 入力WK(24, ROW) = 1 Then
                        ' A year of 0 stores null. Otherwise the year is added to a number read
                        ' from WORK変数: under 和暦西暦変換変数 when the year is 20 or more, and under
                        ' 和暦西暦変数年 below 20. Example: if the sum is 2005, month "4" and day "1"
                        ' give "20050401", and Val with the "0000/00/00" format turns it into
                        ' "2005/04/01".
                        If Val(入力WK(3, ROW)) = 0 Then
                            SETSTR &= DELIM & "H013 = null"
                        ElseIf Val(入力WK(3, ROW)) >= 20 Then  '和暦
                            SETSTR &= DELIM & "H013 = '" & Val((Convert.ToDouble(Refer2("WORK変数", "和暦西暦変換変数", "")) + Val(入力WK(3, ROW))).ToString("0000") & Val(入力WK(4, ROW)).ToString("00") & Val(入力WK(5, ROW)).ToString("00")).ToString("0000/00/00") & "'"
                        Else  '西暦
                            SETSTR &= DELIM & "H013 = '" & Val((Convert.ToDouble(Refer2("WORK変数", "和暦西暦変数年", "")) + Val(入力WK(3, ROW))).ToString("0000") & Val(入力WK(4, ROW)).ToString("00") & Val(入力WK(5, ROW)).ToString("00")).ToString("0000/00/00") & "'"
                        End If
                        DELIM = ","
                    End If
                    '保険者空白項目100 1- 20 4
                    If 入力WK(24, ROW) = 1 Then
                        SETSTR &= DELIM & "H017 = '" & Replace(入力WK(6, ROW), "'", "''") & "'"
                        DELIM = ","
                    End If
                    '保険者空白項目100 21-40 4
                    If 入力WK(24, ROW) = 1 Then
                        SETSTR &= DELIM & "H018 = '" & Replace(入力WK(7, ROW), "'", "''") & "'"
                        DELIM = ","
                    End If
                    '保険者空白項目100 41-60 4
                    If 入力WK(24, ROW) = 1 Then
                        SETSTR &= DELIM & "H019 = '" & Replace(入力WK(8, ROW), "'", "''") & "'"
                        DELIM = ","
                    End If
                    '保険者空白項目100 61-80 4
                    If 入力WK(24, ROW) = 1 Then
                        SETSTR &= DELIM & "H020 = '" & Replace(入力WK(9, ROW), "'", "''") & "'"
                        DELIM = ","
                    End If

                    '連合会名
                    If 入力WK(24, ROW) = 2 Then
                        SETSTR &= DELIM & "H021 = '" & Replace(入力WK(1, ROW), "'", "''") & "'"
                        DELIM = ","
                    End If
                    '監査日
                    If 入力WK(24, ROW) = 3 Then
                        ' The audit date H031 is built from columns 1 to 3 by the same rule as
                        ' H013 above.
                        If Val(入力WK(1, ROW)) = 0 Then
                            SETSTR &= DELIM & "H031 = null"
                        ElseIf Val(入力WK(1, ROW)) >= 20 Then  '和暦
                            SETSTR &= DELIM & "H031 = '" & Val((Convert.ToDouble(Refer2("WORK変数", "和暦西暦変換変数", "")) + Val(入力WK(1, ROW))).ToString("0000") & Val(入力WK(2, ROW)).ToString("00") & Val(入力WK(3, ROW)).ToString("00")).ToString("0000/00/00") & "'"
                        Else  '西暦
                            SETSTR &= DELIM & "H031 = '" & Val((Convert.ToDouble(Refer2("WORK変数", "和暦西暦変数年", "")) + Val(入力WK(1, ROW))).ToString("0000") & Val(入力WK(2, ROW)).ToString("00") & Val(入力WK(3, ROW)).ToString("00")).ToString("0000/00/00") & "'"
                        End If
                        DELIM = ","
                    End If
                    If 入力WK(24, ROW) = 3 Then
                        ' SQL数値_238 throws on a blank or non-numeric column, so every group-3 row
                        ' needs numbers in columns 4 to 7.
                        SETSTR &= DELIM & "H034 = " & SQL数値_238(入力WK(4, ROW))
                        DELIM = ","
                    End If
                    If 入力WK(24, ROW) = 3 Then
                        SETSTR &= DELIM & "H035 = " & SQL数値_238(入力WK(5, ROW))
                        DELIM = ","
                    End If
                    If 入力WK(24, ROW) = 3 Then
                        SETSTR &= DELIM & "H036 = " & SQL数値_238(入力WK(6, ROW))
                        DELIM = ","
                    End If
                    If 入力WK(24, ROW) = 3 Then
                        SETSTR &= DELIM & "H037 = " & SQL数値_238(入力WK(7, ROW))
                        DELIM = ","

                    End If
                    ' 省令8条 is set on every update, from the CONTL work row's 算定省令. The raw year
                    ' string goes into that lookup unquoted.
                    SETSTR &= DELIM & "省令8条 = '" & ワーク参照2("CONTL", "算定省令", "NENDO=" & ﾈﾝﾄﾞ & " AND TCD=" & 都道府県番号 & " AND HCD=" & 保険者番号, 0) & "'"
                    DELIM = ","
                    SETSTR &= " WHERE "
                    SETSTR &= "年度 = '" & Replace(年度, "'", "''") & "'"
                    SETSTR &= " AND 都道府県番号 = " & SQL数値_238(入力WK(22, ROW))
                    SETSTR &= " AND 保険者番号 = " & SQL数値_238(入力WK(23, ROW))

                    ' Only groups 1, 2 and 3 are executed. For any other value the built statement
                    ' is dropped, which includes the case where 省令8条 would be the only SET item.
                    If 入力WK(24, ROW) = 1 Or 入力WK(24, ROW) = 2 Or 入力WK(24, ROW) = 3 Then
                        Dim intRET As Integer = DBC.ExecuteSql5(SETSTR)
                    End If

                End If
            Next
        Catch ex As Exception
            Throw New Exception("基FD03入 " & ex.Message, ex)
        End Try
        基FD03入 = True
    End Function

    ''' <summary>
    ''' SQL数値_238 parses the text as a decimal with invariant culture and Number style, so
    ''' surrounding spaces and thousands separators are accepted: " 1,234 " becomes "1234". Other
    ''' text, including an empty string, throws FormatException, and Nothing throws
    ''' ArgumentNullException.
    ''' </summary>
    Private Shared Function SQL数値_238(ByVal pVALUE As String) As String
        Return Decimal.Parse(pVALUE, System.Globalization.NumberStyles.Number, System.Globalization.CultureInfo.InvariantCulture).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

#End Region

End Class
