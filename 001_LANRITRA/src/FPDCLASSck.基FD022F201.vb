' Moves 様式22HF2 data between the database, Shift_JIS CSV export files and the 入力WK and CONTL work
' arrays. Three export methods each select the rows for one 年度, 都道府県番号 and 保険者番号, append one CSV
' line per row whose first field is a quoted record key, count the lines in the shared OUTCNT,
' then either delete a file left empty or add OUTCNT to the shared CHKCNT. Three import methods
' walk 入力WK, keep rows with record type "2F2", the expected selector in field 24 and a CONTL SEL
' value of 1, and issue one UPDATE per kept row. A delete method removes rows for CONTL entries
' flagged in fields 106 and 21. Numeric SQL values pass through SQL数値_117, and failures inside
' each Try are rethrown with the method name prefixed.
Imports System.Data.SqlClient
Imports System.Data.Odbc
Imports System.Text
Imports System.IO
Imports System.Web

Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Exports H001 as record type 2F201. It returns True when it finishes and otherwise throws.
    ''' Errors raised before the Try are not prefixed: SQL数値_117 rejecting a key, or the writer
    ''' failing to open.
    ''' </summary>
    Public Function 基FD022F201(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim odr As OdbcDataReader = Nothing
        Dim SQL As String = ""

        Dim OutD As String = ""
        Dim File1 As StreamWriter

        Dim Fl As Boolean = False

        SQL = "select "
        SQL &= " tb1.年度 As tb1_年度"
        SQL &= ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL &= ",tb1.保険者番号 As tb1_保険者番号"
        SQL &= ",tb1.H001 As tb1_H001"
        SQL &= " from 様式22HF2 As tb1 "
        ' The key values are checked before the file is opened, so a non-numeric prefecture or
        ' insurer number throws without creating or touching the file.
        SQL &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " & "  and   tb1.都道府県番号=" & SQL数値_117(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   tb1.保険者番号=" & SQL数値_117(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        SQL &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "


        基FD022F201 = False

        'ファイルオープン
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932) 'シフトJIS
        ' Append mode keeps any content already in the file, so several exports can add to one
        ' file. Code page 932 sets the byte encoding.
        File1 = New StreamWriter(pPATH, True, enc)
        ' Fl stays True while the writer still needs closing. The normal path closes it and clears
        ' the flag, so Finally closes it only when an exception interrupted the loop.
        Fl = True

        Try

            '初期設定
            OUTCNT = 0
            ' OUTCNT is reset here so that the Finally block counts only this call's lines before
            ' adding them to CHKCNT.
            odr = DBC.ExecuteSql2(SQL)
            If odr.HasRows Then
                While (odr.Read())
                    ' Only the year of this value is used, as its last two digits in the record
                    ' key.
                    Dim NENDO As Date = odr("tb1_年度")
                    Dim NENDOSTR As String = odr("tb1_年度")
                    Dim TDFKNO As String = odr("tb1_都道府県番号")
                    ' An OLDHCD value of "0" is treated the same as no value, so the key falls
                    ' back to 保険者番号.
                    Dim HHOKNO As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & odr("tb1_保険者番号"))
                    If HHOKNO = "0" Then
                        HHOKNO = ""
                    End If
                    ' Val takes the leading number and formats it to three digits. For example,
                    ' "42" becomes "042", and text with no leading digits becomes "000".
                    Dim HHOK3 As String = Val(CStr(If(HHOKNO <> "", HHOKNO, odr("tb1_保険者番号")))).ToString("000")

                    OutD = ""
                    ' The key is "2F201", the two-digit year, the two-digit prefecture and the
                    ' three-digit insurer. Prefecture 7 and insurer 42 give "2F201" & yy & "07" &
                    ' "042", wrapped in double quotes.
                    OutD &= """" & "2F201" & NENDO.ToString("yyyy").Substring(2, 2) & Val(odr("tb1_都道府県番号")).ToString("00") & HHOK3 & """"
                    OutD &= "," & odr("tb1_H001")

                    File1.WriteLine(CNM_CUT(OutD))
                    OUTCNT += 1
                End While
            End If

            ' The writer is closed inside the Try, so an error while flushing the last lines is
            ' also prefixed with the method name.
            File1.Close()
            Fl = False
        Catch ex As Exception
            Throw New Exception("基FD022F201 " & ex.Message, ex)
        Finally
            If Fl = True Then
                File1.Close()
            End If

            ' If nothing was written and the file is still empty, the file is deleted. This also
            ' runs while an exception is being rethrown, so
            ' rows written before the failure still add to CHKCNT.
            If OUTCNT = 0 And File.Exists(pPATH) AndAlso New FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If

            ' odr is still Nothing if ExecuteSql2 threw, hence the check. The reader is released
            ' only after the file has been handled.
            If odr IsNot Nothing Then
                odr.Dispose()
            End If

        End Try


        Return True

    End Function
    ''' <summary>
    ''' Works like 基FD022F201, but pINDX chooses which numbered column set is read and p行 sets the
    ''' record type. With pINDX 4 and p行 2, the method reads H01004 and H05604 to H06004 and writes
    ''' key prefix "2F202".
    ''' </summary>
    Public Function 基FD022F202(ByVal pPATH As String, ByVal pINDX As Integer, ByVal p行 As Integer, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim odr As OdbcDataReader = Nothing
        Dim SQL As String = ""

        Dim OutD As String = ""
        Dim File1 As StreamWriter

        Dim Fl As Boolean = False

        SQL = "select "
        SQL &= " tb1.年度 As tb1_年度"
        SQL &= ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL &= ",tb1.保険者番号 As tb1_保険者番号"
        ' Each suffixed column is aliased back to a fixed name, so the reading code below is the
        ' same for every pINDX.
        SQL &= ",tb1.H010" & pINDX.ToString("00") & " As tb1_H010"
        SQL &= ",tb1.H056" & pINDX.ToString("00") & " As tb1_H056"
        SQL &= ",tb1.H057" & pINDX.ToString("00") & " As tb1_H057"
        SQL &= ",tb1.H058" & pINDX.ToString("00") & " As tb1_H058"
        SQL &= ",tb1.H059" & pINDX.ToString("00") & " As tb1_H059"
        SQL &= ",tb1.H060" & pINDX.ToString("00") & " As tb1_H060"
        SQL &= " from 様式22HF2 As tb1 "
        SQL &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " & "  and   tb1.都道府県番号=" & SQL数値_117(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   tb1.保険者番号=" & SQL数値_117(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        SQL &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "


        基FD022F202 = False

        'ファイルオープン
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932) 'シフトJIS
        File1 = New StreamWriter(pPATH, True, enc)
        Fl = True

        Try

            '初期設定
            OUTCNT = 0
            odr = DBC.ExecuteSql2(SQL)
            If odr.HasRows Then
                While (odr.Read())
                    Dim NENDO As Date = odr("tb1_年度")
                    Dim NENDOSTR As String = odr("tb1_年度")
                    Dim TDFKNO As String = odr("tb1_都道府県番号")
                    Dim HHOKNO As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & odr("tb1_保険者番号"))
                    If HHOKNO = "0" Then
                        HHOKNO = ""
                    End If
                    Dim HHOK3 As String = Val(CStr(If(HHOKNO <> "", HHOKNO, odr("tb1_保険者番号")))).ToString("000")
                    Dim GYOD As String = p行.ToString("00")

                    OutD = ""
                    OutD &= """" & "2F2" & GYOD & NENDO.ToString("yyyy").Substring(2, 2) & Val(odr("tb1_都道府県番号")).ToString("00") & HHOK3 & """"
                    ' H010 is written as a CSV text field: it is quoted, with inner quotes
                    ' doubled, so a"b becomes "a""b". The numeric fields that follow are not
                    ' quoted.
                    OutD &= ",""" & odr("tb1_H010").ToString().Replace("""", """""") & """"
                    OutD &= "," & odr("tb1_H056")
                    OutD &= "," & odr("tb1_H057")
                    OutD &= "," & odr("tb1_H058")
                    OutD &= "," & odr("tb1_H059")
                    OutD &= "," & odr("tb1_H060")

                    File1.WriteLine(CNM_CUT(OutD))
                    OUTCNT += 1
                End While
            End If

            File1.Close()
            Fl = False
        Catch ex As Exception
            Throw New Exception("基FD022F202 " & ex.Message, ex)
        Finally
            If Fl = True Then
                File1.Close()
            End If

            If OUTCNT = 0 And File.Exists(pPATH) AndAlso New FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If

            If odr IsNot Nothing Then
                odr.Dispose()
            End If

        End Try


        Return True

    End Function
    ''' <summary>
    ''' Exports the I-suffixed columns under record type 2F206 with the same key and file handling
    ''' as 基FD022F201.
    ''' </summary>
    Public Function 基FD022F203(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim odr As OdbcDataReader = Nothing
        Dim SQL As String = ""

        Dim OutD As String = ""
        Dim File1 As StreamWriter

        Dim Fl As Boolean = False

        SQL = "select "
        SQL &= " tb1.年度 As tb1_年度"
        SQL &= ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL &= ",tb1.保険者番号 As tb1_保険者番号"
        SQL &= ",tb1.H056I As tb1_H056I"
        SQL &= ",tb1.H057I As tb1_H057I"
        SQL &= ",tb1.H058I As tb1_H058I"
        SQL &= ",tb1.H059I As tb1_H059I"
        SQL &= ",tb1.H060I As tb1_H060I"
        SQL &= " from 様式22HF2 As tb1 "
        SQL &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " & "  and   tb1.都道府県番号=" & SQL数値_117(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   tb1.保険者番号=" & SQL数値_117(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        SQL &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "


        基FD022F203 = False

        'ファイルオープン
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932) 'シフトJIS
        File1 = New StreamWriter(pPATH, True, enc)
        Fl = True

        Try

            '初期設定
            OUTCNT = 0
            odr = DBC.ExecuteSql2(SQL)
            If odr.HasRows Then
                While (odr.Read())
                    Dim NENDO As Date = odr("tb1_年度")
                    Dim NENDOSTR As String = odr("tb1_年度")
                    Dim TDFKNO As String = odr("tb1_都道府県番号")
                    Dim HHOKNO As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & odr("tb1_保険者番号"))
                    If HHOKNO = "0" Then
                        HHOKNO = ""
                    End If
                    Dim HHOK3 As String = Val(CStr(If(HHOKNO <> "", HHOKNO, odr("tb1_保険者番号")))).ToString("000")

                    OutD = ""
                    OutD &= """" & "2F206" & NENDO.ToString("yyyy").Substring(2, 2) & Val(odr("tb1_都道府県番号")).ToString("00") & HHOK3 & """"
                    ' A constant 0 fills the second field, so the five values take the same
                    ' positions as the five numeric fields after H010 in 2F2 lines.
                    OutD &= "," & 0
                    OutD &= "," & odr("tb1_H056I")
                    OutD &= "," & odr("tb1_H057I")
                    OutD &= "," & odr("tb1_H058I")
                    OutD &= "," & odr("tb1_H059I")
                    OutD &= "," & odr("tb1_H060I")

                    File1.WriteLine(CNM_CUT(OutD))
                    OUTCNT += 1
                End While
            End If

            File1.Close()
            Fl = False
        Catch ex As Exception
            Throw New Exception("基FD022F203 " & ex.Message, ex)
        Finally
            If Fl = True Then
                File1.Close()
            End If

            If OUTCNT = 0 And File.Exists(pPATH) AndAlso New FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If

            If odr IsNot Nothing Then
                odr.Dispose()
            End If

        End Try


        Return True

    End Function

    ''' <summary>
    ''' Writes field 1 of each selected 入力WK row into H001, selecting rows whose field 24 is 1. It
    ''' returns False only when 入力WK is Nothing.
    ''' </summary>
    Public Function 基FD022F2入1() As Boolean
        基FD022F2入1 = False

        Try

            If 入力WK Is Nothing Then
                基FD022F2入1 = False
                Exit Function
            End If

            Dim SQL As String = ""

            ' 入力WK is indexed as (field, row). The loop walks the rows and stops at the first row
            ' whose field 0 is Nothing or empty.
            For i As Integer = 0 To 入力WK.GetLength(1) - 1
                If 入力WK(0, i) Is Nothing OrElse 入力WK(0, i) = "" Then
                    Exit For
                End If

                Dim 年度 As String = 入力WK(21, i)
                ' Field 21 holds yyyymmdd and is rewritten as yyyy/mm/dd for the UPDATE. A value
                ' shorter than eight characters makes Substring throw, which ends the whole run.
                Dim NENDO As String = 年度.Substring(0, 4) & "/" & 年度.Substring(4, 2) & "/" & 年度.Substring(6, 2)

                ' And does not short-circuit, so the ワーク参照2 lookup runs for every row that reaches
                ' this test. The lookup uses the unformatted yyyymmdd value.
                If 入力WK(25, i) = "2F2" And
                                    入力WK(24, i) = 1 And
                                    ワーク参照2("CONTL", "SEL", "NENDO = " & 入力WK(21, i) & " AND TCD = " & 入力WK(22, i) & " AND HCD = " & 入力WK(23, i), 0) = 1 Then

                    Dim KANMA As String = ""

                    ' KANMA is empty before the first SET item and "," afterwards, so commas
                    ' appear only between items.
                    KANMA = ""
                    SQL = ""
                    SQL &= "UPDATE 様式22HF2"
                    SQL &= "   SET "
                    If 入力WK(24, i) = 1 Then
                        ' SQL数値_117 throws on blank or non-numeric input, and the rethrown exception
                        ' stops the remaining rows.
                        SQL &= KANMA & "H001 = " & SQL数値_117(入力WK(1, i)) : KANMA = ","
                    End If
                    SQL &= " WHERE "
                    SQL &= "年度 = " & "'" & Replace(NENDO, "'", "''") & "'"
                    SQL &= " AND 都道府県番号 = " & SQL数値_117(入力WK(22, i))
                    SQL &= " AND 保険者番号 = " & SQL数値_117(入力WK(23, i))

                    If 入力WK(24, i) = 1 Then
                        ' Each kept row gets its own UPDATE. If a later row throws, updates
                        ' already executed by this method stay in place.
                        Dim RCNT As Integer = DBC.ExecuteSql5(SQL)

                    End If
                End If
            Next

        Catch ex As Exception
            Throw New Exception("基FD022F2入1 " & ex.Message, ex)
        End Try
        基FD022F2入1 = True
    End Function

    ''' <summary>
    ''' Writes fields 1 to 6 of rows whose field 24 equals gNO1 into the column set picked by gINDX.
    ''' This mirrors the layout that 基FD022F202 exports.
    ''' </summary>
    Public Function 基FD022F2入2(ByVal gINDX As Integer, ByVal gNO1 As Integer) As Boolean
        基FD022F2入2 = False

        Try

            If 入力WK Is Nothing Then
                基FD022F2入2 = False
                Exit Function
            End If

            Dim SQL As String = ""

            For i As Integer = 0 To 入力WK.GetLength(1) - 1
                If 入力WK(0, i) Is Nothing OrElse 入力WK(0, i) = "" Then
                    Exit For
                End If

                Dim 年度 As String = 入力WK(21, i)
                Dim NENDO As String = 年度.Substring(0, 4) & "/" & 年度.Substring(4, 2) & "/" & 年度.Substring(6, 2)

                If 入力WK(25, i) = "2F2" And
                                    入力WK(24, i) = gNO1 And
                                    ワーク参照2("CONTL", "SEL", "NENDO = " & 入力WK(21, i) & " AND TCD = " & 入力WK(22, i) & " AND HCD = " & 入力WK(23, i), 0) = 1 Then

                    Dim KANMA As String = ""

                    KANMA = ""
                    SQL = ""
                    SQL &= "UPDATE 様式22HF2"
                    SQL &= "   SET "
                    If 入力WK(24, i) = gNO1 Then
                        ' Field 1 goes into the text column H010xx as a quoted literal with single
                        ' quotes doubled. With gINDX 3, the target column is H01003.
                        SQL &= KANMA & "H010" & Val(gINDX).ToString("00") & " = " & "'" & Replace(入力WK(1, i), "'", "''") & "'" : KANMA = ","
                    End If
                    If 入力WK(24, i) = gNO1 Then
                        SQL &= KANMA & "H056" & Val(gINDX).ToString("00") & " = " & SQL数値_117(入力WK(2, i)) : KANMA = ","
                    End If
                    If 入力WK(24, i) = gNO1 Then
                        SQL &= KANMA & "H057" & Val(gINDX).ToString("00") & " = " & SQL数値_117(入力WK(3, i)) : KANMA = ","
                    End If
                    If 入力WK(24, i) = gNO1 Then
                        SQL &= KANMA & "H058" & Val(gINDX).ToString("00") & " = " & SQL数値_117(入力WK(4, i)) : KANMA = ","
                    End If
                    If 入力WK(24, i) = gNO1 Then
                        SQL &= KANMA & "H059" & Val(gINDX).ToString("00") & " = " & SQL数値_117(入力WK(5, i)) : KANMA = ","
                    End If
                    If 入力WK(24, i) = gNO1 Then
                        SQL &= KANMA & "H060" & Val(gINDX).ToString("00") & " = " & SQL数値_117(入力WK(6, i)) : KANMA = ","
                    End If
                    SQL &= " WHERE "
                    SQL &= "年度 = " & "'" & Replace(NENDO, "'", "''") & "'"
                    SQL &= " AND 都道府県番号 = " & SQL数値_117(入力WK(22, i))
                    SQL &= " AND 保険者番号 = " & SQL数値_117(入力WK(23, i))

                    If 入力WK(24, i) = gNO1 Then
                        Dim RCNT As Integer = DBC.ExecuteSql5(SQL)

                    End If
                End If
            Next

        Catch ex As Exception
            Throw New Exception("基FD022F2入2 " & ex.Message, ex)
        End Try
        基FD022F2入2 = True
    End Function

    Public Function 基FD022F2入3() As Boolean
        基FD022F2入3 = False

        Try

            If 入力WK Is Nothing Then
                基FD022F2入3 = False
                Exit Function
            End If

            Dim SQL As String = ""

            For i As Integer = 0 To 入力WK.GetLength(1) - 1
                If 入力WK(0, i) Is Nothing OrElse 入力WK(0, i) = "" Then
                    Exit For
                End If

                Dim 年度 As String = 入力WK(21, i)
                Dim NENDO As String = 年度.Substring(0, 4) & "/" & 年度.Substring(4, 2) & "/" & 年度.Substring(6, 2)
                Dim 都道府県 As String = 入力WK(22, i)
                Dim 保険者 As String = 入力WK(23, i)

                If 入力WK(25, i) = "2F2" And
                                    入力WK(24, i) = 6 And
                                    ワーク参照2("CONTL", "SEL", "NENDO = " & 入力WK(21, i) & " AND TCD = " & 入力WK(22, i) & " AND HCD = " & 入力WK(23, i), 0) = 1 Then

                    Dim KANMA As String = ""

                    KANMA = ""
                    SQL = ""
                    SQL &= "UPDATE 様式22HF2"
                    SQL &= "   SET "
                    If 入力WK(24, i) = 6 Then
                        SQL &= KANMA & "H056I = " & SQL数値_117(入力WK(2, i)) : KANMA = ","
                    End If
                    If 入力WK(24, i) = 6 Then
                        SQL &= KANMA & "H057I = " & SQL数値_117(入力WK(3, i)) : KANMA = ","
                    End If
                    If 入力WK(24, i) = 6 Then
                        SQL &= KANMA & "H058I = " & SQL数値_117(入力WK(4, i)) : KANMA = ","
                    End If
                    If 入力WK(24, i) = 6 Then
                        SQL &= KANMA & "H059I = " & SQL数値_117(入力WK(5, i)) : KANMA = ","
                    End If
                    If 入力WK(24, i) = 6 Then
                        SQL &= KANMA & "H060I = " & SQL数値_117(入力WK(6, i)) : KANMA = ","
                    End If
                    ' Prefixing "" turns a Nothing result from ワーク参照2 into an empty string before
                    ' quoting. The lookup is keyed by the raw yyyymmdd, prefecture and insurer
                    ' strings.
                    SQL &= KANMA & "省令8条 = " & "'" & Replace("" & ワーク参照2("CONTL", "算定省令", "NENDO=" & 年度 & " AND TCD=" & 都道府県 & " AND HCD=" & 保険者, 0), "'", "''") & "'" : KANMA = ","
                    SQL &= " WHERE "
                    SQL &= "年度 = " & "'" & Replace(NENDO, "'", "''") & "'"
                    SQL &= " AND 都道府県番号 = " & SQL数値_117(入力WK(22, i))
                    SQL &= " AND 保険者番号 = " & SQL数値_117(入力WK(23, i))

                    If 入力WK(24, i) = 6 Then
                        Dim RCNT As Integer = DBC.ExecuteSql5(SQL)

                    End If
                End If
            Next

        Catch ex As Exception
            Throw New Exception("基FD022F2入3 " & ex.Message, ex)
        End Try
        基FD022F2入3 = True
    End Function
    ''' <summary>
    ''' Deletes the 様式22HF2 row for each CONTL entry whose field 106 is 1 and field 21 is 0, walking
    ''' CONTL until field 0 is empty.
    ''' </summary>
    Public Function 基FD022F2削() As Boolean
        基FD022F2削 = False


        Try

            Dim SQL As String = ""
            For i As Integer = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, i) = "" Then
                    Exit For
                End If
                If CONTL(106, i) = 1 And
                                    CONTL(21, i) = 0 Then

                    Dim NENDO As String = CONTL(1, i)
                    ' DateTime.Parse throws FormatException on an impossible date. Storing the
                    ' result in a String uses VB's implicit Date-to-String conversion, so the
                    ' literal follows the current culture's date format.
                    Dim 年度 As String = DateTime.Parse(NENDO.Substring(0, 4) & "/" & NENDO.Substring(4, 2) & "/" & NENDO.Substring(6, 2))

                    SQL = ""
                    SQL &= "DELETE FROM 様式22HF2"
                    SQL &= " WHERE "
                    SQL &= "年度 = " & "'" & 年度 & "'"
                    SQL &= " AND 都道府県番号 = " & SQL数値_117(CONTL(2, i))
                    SQL &= " AND 保険者番号 = " & SQL数値_117(CONTL(3, i))

                    Dim RCNT As Integer = DBC.ExecuteSql5(SQL)
                End If
            Next

            基FD022F2削 = True

        Catch ex As Exception
            Throw New Exception("基FD022F2削 " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Converts text to a culture-independent SQL number and throws FormatException if it cannot be
    ''' parsed. Thousands separators, a sign, a decimal point, exponents and surrounding spaces are
    ''' accepted: "1,234.5" gives "1234.5", " -2 " gives "-2", and "1e3" gives "1000".
    ''' </summary>
    Private Shared Function SQL数値_117(ByVal pVal As String) As String
        Dim d As Decimal
        If Not Decimal.TryParse(pVal, System.Globalization.NumberStyles.Float Or System.Globalization.NumberStyles.AllowThousands, System.Globalization.CultureInfo.InvariantCulture, d) Then
            Throw New FormatException("数値ではありません: " & pVal)
        End If
        ' Output always uses "." as the decimal point. Decimal keeps its scale, so "1.50" stays
        ' "1.50".
        Return d.ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function
End Class
