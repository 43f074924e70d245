' Exports rows of the 様式2S and 様式7S tables as comma-separated records, appending them to a
' Shift-JIS (code page 932) file, with one public function per record type. Each function selects
' the rows for one year string, prefecture number and insurer number. It builds a quoted key from
' a five-digit type code, a two-digit year, a two-digit prefecture and a three-digit insurer code,
' then adds that type's fields and writes the line through CNM_CUT. All four functions share the
' class fields OUTCNT, which is reset at the start of each call to count its lines, and CHKCNT,
' which gathers those counts across calls. If a call writes nothing and the file is still empty,
' the call deletes the file, so several calls can share one path without losing earlier rows.
Option Explicit On

Imports System.Data.Odbc
Imports System.Web.UI.WebControls
Imports System.IO

Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Writes one 02003 record for each matching 様式2S row, carrying S031 and S032 as read, and
    ''' returns True. Any failure is rethrown with the function name in front, so False is never
    ''' returned.
    ''' </summary>
    Public Function 産FD0203(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim SQL As String = ""      'V1.3

        Dim Wﾃﾞｰﾀﾘｰﾀﾞ As OdbcDataReader = Nothing
        Dim WﾚｺｰﾄﾞSTR As String = ""
        Dim WﾎｹﾝｼｬCD As String
        Dim is_create As Boolean = False

        SQL = "select "
        SQL = SQL & " tb1.年度 As tb1_年度"
        SQL = SQL & ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL = SQL & ",tb1.保険者番号 As tb1_保険者番号"
        SQL = SQL & ",tb1.S031 As tb1_S031"
        SQL = SQL & ",tb1.S032 As tb1_S032"
        SQL = SQL & " from 様式2S As tb1 "
        ' The year is compared as a quoted string, with single quotes doubled. Prefecture and
        ' insurer pass through Val, so only a number reaches the SQL text: "13" gives 13 and "abc"
        ' gives 0.
        SQL = SQL & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        SQL = SQL & "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)
        SQL = SQL & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        ' The where clause fixes all three sort columns, so this ordering does not decide the
        ' order among the matching rows.
        SQL = SQL & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "


        Dim rtn As Boolean = False

        Dim HEADERstr As String = ""

        ' Code page 932 is Shift-JIS, so every line is encoded that way whatever the system
        ' default is.
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)                                 'V1.1.1
        ' The writer is opened before the Try, so if the path cannot be opened the exception
        ' leaves unwrapped and the Finally cleanup does not run. Append mode keeps earlier content
        ' and creates the file when it is absent.
        Dim CSV_FILE As New System.IO.StreamWriter(pPATH, True, enc)     'append=true
        is_create = True
        Try
            ' OUTCNT is a class field reset here, so the Finally block sees only this call's
            ' lines.
            OUTCNT = 0
            Wﾃﾞｰﾀﾘｰﾀﾞ = DBC.ExecuteSql2(SQL)

            ' HasRows only guards the loop. With no rows the writer is still closed and the
            ' empty-file check still runs.
            If Wﾃﾞｰﾀﾘｰﾀﾞ.HasRows = True Then
                While Wﾃﾞｰﾀﾘｰﾀﾞ.Read()

                    ' 年度 must convert implicitly to Date, and only its year is used in the key
                    ' below.
                    Dim Wﾈﾝﾄﾞ As Date = Wﾃﾞｰﾀﾘｰﾀﾞ("tb1_年度")
                    WﾎｹﾝｼｬCD = Wﾃﾞｰﾀﾘｰﾀﾞ("tb1_年度")
                    WﾎｹﾝｼｬCD = Wﾃﾞｰﾀﾘｰﾀﾞ("tb1_都道府県番号")
                    ' When Refer's OLDHCD result is not "0", it replaces the row's insurer number
                    ' in the key. The chosen value goes through Val and is padded to three digits,
                    ' so 7 becomes "007".
                    Dim wHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & Wﾃﾞｰﾀﾘｰﾀﾞ("tb1_保険者番号"))
                    If wHCD = "0" Then wHCD = "" '保険者マスタになければ変換しない(共通分があるため)

                    'V1.4
                    Dim outHCD As String = Val(CStr(If(wHCD <> "", wHCD, Wﾃﾞｰﾀﾘｰﾀﾞ("tb1_保険者番号")))).ToString("000")

                    WﾚｺｰﾄﾞSTR = ""
                    ' Key example: a 年度 in 2015, prefecture 13 and insurer code 7 give
                    ' "020031513007" inside quotes. The first five characters name the record type
                    ' and differ in each function.
                    WﾚｺｰﾄﾞSTR = WﾚｺｰﾄﾞSTR & """" & "02003" & Wﾈﾝﾄﾞ.ToString("yyyy").Substring(2, 2) & Val(Wﾃﾞｰﾀﾘｰﾀﾞ("tb1_都道府県番号")).ToString("00") & outHCD & """"
                    WﾚｺｰﾄﾞSTR = WﾚｺｰﾄﾞSTR & "," & Wﾃﾞｰﾀﾘｰﾀﾞ("tb1_S031")
                    WﾚｺｰﾄﾞSTR = WﾚｺｰﾄﾞSTR & "," & Wﾃﾞｰﾀﾘｰﾀﾞ("tb1_S032")

                    CSV_FILE.WriteLine(CNM_CUT(WﾚｺｰﾄﾞSTR))

                    ' OUTCNT counts lines written, which decides whether the Finally block deletes
                    ' the file or adds to CHKCNT.
                    OUTCNT += 1

                End While
            End If
            CSV_FILE.Close()
            is_create = False
            ' GoTo leaves the Try, so the Finally block still runs before endroutine. is_create is
            ' cleared first so the writer is not closed a second time.
            GoTo endroutine

        Catch ex As Exception
            ' Every failure is wrapped with the function name. The Finally block still closes the
            ' writer and disposes the reader before the exception leaves.
            Throw New Exception("産FD0203 " & ex.Message, ex)       '2010/09/06

        Finally
            If is_create = True Then CSV_FILE.Close()
            ' The file is opened for append, so when this call writes no rows it is deleted only
            ' while it is empty, keeping any rows an earlier call left in it. Otherwise this call's
            ' count is added to CHKCNT, which this class never resets.
            If (OUTCNT = 0) And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            If Wﾃﾞｰﾀﾘｰﾀﾞ IsNot Nothing Then Wﾃﾞｰﾀﾘｰﾀﾞ.Dispose()
        End Try

endroutine:

        ' This point is reached only when no exception was thrown, so the value returned is always
        ' True.
        rtn = True
        Return rtn

    End Function
    ''' <summary>
    ''' Writes one 07001 record for each matching 様式7S row. S011 and S017 to S020 are written as
    ''' quoted text, S012 is quoted only when it has content, and the S013 date is split into three
    ''' numbers.
    ''' </summary>
    Public Function 産FD0701(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim SQL As String = ""      'V1.3

        Dim Wﾃﾞｰﾀﾘｰﾀﾞ As OdbcDataReader = Nothing
        Dim WﾚｺｰﾄﾞSTR As String = ""
        Dim WﾎｹﾝｼｬCD As String

        Dim is_create As Boolean = False

        SQL = "select "
        SQL = SQL & " tb1.年度 As tb1_年度"
        SQL = SQL & ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL = SQL & ",tb1.保険者番号 As tb1_保険者番号"
        SQL = SQL & ",tb1.S011 As tb1_S011"
        SQL = SQL & ",tb1.S012 As tb1_S012"
        SQL = SQL & ",tb1.S013 As tb1_S013"
        SQL = SQL & ",tb1.S017 As tb1_S017"
        SQL = SQL & ",tb1.S018 As tb1_S018"
        SQL = SQL & ",tb1.S019 As tb1_S019"
        SQL = SQL & ",tb1.S020 As tb1_S020"
        SQL = SQL & " from 様式7S As tb1 "
        SQL = SQL & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        SQL = SQL & "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)
        SQL = SQL & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        SQL = SQL & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "


        Dim rtn As Boolean = False

        Dim HEADERstr As String = ""

        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)                                 'V1.1.1
        Dim CSV_FILE As New System.IO.StreamWriter(pPATH, True, enc)     'append=true
        is_create = True
        Try
            OUTCNT = 0
            Wﾃﾞｰﾀﾘｰﾀﾞ = DBC.ExecuteSql2(SQL)

            If Wﾃﾞｰﾀﾘｰﾀﾞ.HasRows = True Then
                While Wﾃﾞｰﾀﾘｰﾀﾞ.Read()

                    Dim Wﾈﾝﾄﾞ As Date = Wﾃﾞｰﾀﾘｰﾀﾞ("tb1_年度")
                    WﾎｹﾝｼｬCD = Wﾃﾞｰﾀﾘｰﾀﾞ("tb1_年度")
                    WﾎｹﾝｼｬCD = Wﾃﾞｰﾀﾘｰﾀﾞ("tb1_都道府県番号")
                    Dim wHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & Wﾃﾞｰﾀﾘｰﾀﾞ("tb1_保険者番号"))
                    If wHCD = "0" Then wHCD = "" '保険者マスタになければ変換しない(共通分があるため)

                    'V1.4
                    Dim outHCD As String = Val(CStr(If(wHCD <> "", wHCD, Wﾃﾞｰﾀﾘｰﾀﾞ("tb1_保険者番号")))).ToString("000")

                    WﾚｺｰﾄﾞSTR = ""
                    WﾚｺｰﾄﾞSTR = WﾚｺｰﾄﾞSTR & """" & "07001" & Wﾈﾝﾄﾞ.ToString("yyyy").Substring(2, 2) & Val(Wﾃﾞｰﾀﾘｰﾀﾞ("tb1_都道府県番号")).ToString("00") & outHCD & """"
                    ' A null or a single space becomes an empty quoted field; any other value is
                    ' quoted as it stands. S017 to S020 below follow the same rule.
                    WﾚｺｰﾄﾞSTR = WﾚｺｰﾄﾞSTR & "," & """" & If(IsDBNull(Wﾃﾞｰﾀﾘｰﾀﾞ("tb1_S011")) OrElse Wﾃﾞｰﾀﾘｰﾀﾞ("tb1_S011") = " ", "", Wﾃﾞｰﾀﾘｰﾀﾞ("tb1_S011")) & """"
                    ' Unlike the other text fields, a null or zero-length S012 writes nothing
                    ' between the commas rather than an empty pair of quotes. A single space is
                    ' quoted as it stands.
                    WﾚｺｰﾄﾞSTR = WﾚｺｰﾄﾞSTR & "," & If((Not IsDBNull(Wﾃﾞｰﾀﾘｰﾀﾞ("tb1_S012"))) AndAlso (Wﾃﾞｰﾀﾘｰﾀﾞ("tb1_S012").Length > 0), """" & Wﾃﾞｰﾀﾘｰﾀﾞ("tb1_S012") & """", "")
                    ' The S013 date becomes three numeric fields from GetWareki2 with the JJ, MM
                    ' and DD format arguments, each turned into a number by Val. A null date
                    ' writes 0 in all three, so the field count per line stays fixed.
                    WﾚｺｰﾄﾞSTR = WﾚｺｰﾄﾞSTR & "," & If(Not IsDBNull(Wﾃﾞｰﾀﾘｰﾀﾞ("tb1_S013")), Val(GetWareki2(Wﾃﾞｰﾀﾘｰﾀﾞ("tb1_S013"), "JJ")), 0)
                    WﾚｺｰﾄﾞSTR = WﾚｺｰﾄﾞSTR & "," & If(Not IsDBNull(Wﾃﾞｰﾀﾘｰﾀﾞ("tb1_S013")), Val(GetWareki2(Wﾃﾞｰﾀﾘｰﾀﾞ("tb1_S013"), "MM")), 0)
                    WﾚｺｰﾄﾞSTR = WﾚｺｰﾄﾞSTR & "," & If(Not IsDBNull(Wﾃﾞｰﾀﾘｰﾀﾞ("tb1_S013")), Val(GetWareki2(Wﾃﾞｰﾀﾘｰﾀﾞ("tb1_S013"), "DD")), 0)
                    WﾚｺｰﾄﾞSTR = WﾚｺｰﾄﾞSTR & "," & """" & If(IsDBNull(Wﾃﾞｰﾀﾘｰﾀﾞ("tb1_S017")) OrElse Wﾃﾞｰﾀﾘｰﾀﾞ("tb1_S017") = " ", "", Wﾃﾞｰﾀﾘｰﾀﾞ("tb1_S017")) & """"
                    WﾚｺｰﾄﾞSTR = WﾚｺｰﾄﾞSTR & "," & """" & If(IsDBNull(Wﾃﾞｰﾀﾘｰﾀﾞ("tb1_S018")) OrElse Wﾃﾞｰﾀﾘｰﾀﾞ("tb1_S018") = " ", "", Wﾃﾞｰﾀﾘｰﾀﾞ("tb1_S018")) & """"
                    WﾚｺｰﾄﾞSTR = WﾚｺｰﾄﾞSTR & "," & """" & If(IsDBNull(Wﾃﾞｰﾀﾘｰﾀﾞ("tb1_S019")) OrElse Wﾃﾞｰﾀﾘｰﾀﾞ("tb1_S019") = " ", "", Wﾃﾞｰﾀﾘｰﾀﾞ("tb1_S019")) & """"
                    WﾚｺｰﾄﾞSTR = WﾚｺｰﾄﾞSTR & "," & """" & If(IsDBNull(Wﾃﾞｰﾀﾘｰﾀﾞ("tb1_S020")) OrElse Wﾃﾞｰﾀﾘｰﾀﾞ("tb1_S020") = " ", "", Wﾃﾞｰﾀﾘｰﾀﾞ("tb1_S020")) & """"
                    CSV_FILE.WriteLine(CNM_CUT(WﾚｺｰﾄﾞSTR))
                    OUTCNT += 1

                End While
            End If
            CSV_FILE.Close()
            is_create = False
            GoTo endroutine

        Catch ex As Exception
            ' The prefix names the record type, so a wrapped message shows which export failed.
            Throw New Exception("産FD0701 " & ex.Message, ex)       '2010/09/06

        Finally
            If is_create = True Then CSV_FILE.Close()
            ' Same cleanup as in 産FD0203: the file is removed only when this call wrote nothing
            ' and the file holds no earlier rows.
            If (OUTCNT = 0) And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            If Wﾃﾞｰﾀﾘｰﾀﾞ IsNot Nothing Then Wﾃﾞｰﾀﾘｰﾀﾞ.Dispose()
        End Try

endroutine:

        rtn = True
        Return rtn

    End Function
    ''' <summary>
    ''' Writes one 07002 record for each matching 様式7S row carrying only S021, quoted, with a null
    ''' or a single space written as an empty quoted field.
    ''' </summary>
    Public Function 産FD0702(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim SQL As String = ""      'V1.3

        Dim Wﾃﾞｰﾀﾘｰﾀﾞ As OdbcDataReader = Nothing
        Dim WﾚｺｰﾄﾞSTR As String = ""
        Dim WﾎｹﾝｼｬCD As String

        Dim is_create As Boolean = False

        SQL = "select "
        SQL = SQL & " tb1.年度 As tb1_年度"
        SQL = SQL & ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL = SQL & ",tb1.保険者番号 As tb1_保険者番号"
        SQL = SQL & ",tb1.S021 As tb1_S021"
        SQL = SQL & " from 様式7S As tb1 "
        SQL = SQL & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        SQL = SQL & "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)
        SQL = SQL & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        SQL = SQL & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "


        Dim rtn As Boolean = False

        Dim HEADERstr As String = ""

        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)                                 'V1.1.1
        Dim CSV_FILE As New System.IO.StreamWriter(pPATH, True, enc)     'append=true
        is_create = True
        Try
            OUTCNT = 0
            Wﾃﾞｰﾀﾘｰﾀﾞ = DBC.ExecuteSql2(SQL)

            If Wﾃﾞｰﾀﾘｰﾀﾞ.HasRows = True Then
                While Wﾃﾞｰﾀﾘｰﾀﾞ.Read()

                    Dim Wﾈﾝﾄﾞ As Date = Wﾃﾞｰﾀﾘｰﾀﾞ("tb1_年度")
                    WﾎｹﾝｼｬCD = Wﾃﾞｰﾀﾘｰﾀﾞ("tb1_年度")
                    WﾎｹﾝｼｬCD = Wﾃﾞｰﾀﾘｰﾀﾞ("tb1_都道府県番号")
                    Dim wHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & Wﾃﾞｰﾀﾘｰﾀﾞ("tb1_保険者番号"))
                    If wHCD = "0" Then wHCD = "" '保険者マスタになければ変換しない(共通分があるため)

                    'V1.4
                    Dim outHCD As String = Val(CStr(If(wHCD <> "", wHCD, Wﾃﾞｰﾀﾘｰﾀﾞ("tb1_保険者番号")))).ToString("000")

                    WﾚｺｰﾄﾞSTR = ""
                    ' Type code 07002 uses the same year, prefecture and insurer key layout as the
                    ' other records, so records from all four functions can share one file.
                    WﾚｺｰﾄﾞSTR = WﾚｺｰﾄﾞSTR & """" & "07002" & Wﾈﾝﾄﾞ.ToString("yyyy").Substring(2, 2) & Val(Wﾃﾞｰﾀﾘｰﾀﾞ("tb1_都道府県番号")).ToString("00") & outHCD & """"
                    WﾚｺｰﾄﾞSTR = WﾚｺｰﾄﾞSTR & "," & """" & If(IsDBNull(Wﾃﾞｰﾀﾘｰﾀﾞ("tb1_S021")) OrElse Wﾃﾞｰﾀﾘｰﾀﾞ("tb1_S021") = " ", "", Wﾃﾞｰﾀﾘｰﾀﾞ("tb1_S021")) & """"
                    CSV_FILE.WriteLine(CNM_CUT(WﾚｺｰﾄﾞSTR))
                    OUTCNT += 1

                End While
            End If
            CSV_FILE.Close()
            is_create = False
            GoTo endroutine

        Catch ex As Exception
            ' The prefix names this function, so a caller can tell which export raised the error.
            Throw New Exception("産FD0702 " & ex.Message, ex)       '2010/09/06

        Finally
            If is_create = True Then CSV_FILE.Close()
            If (OUTCNT = 0) And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            If Wﾃﾞｰﾀﾘｰﾀﾞ IsNot Nothing Then Wﾃﾞｰﾀﾘｰﾀﾞ.Dispose()
        End Try

endroutine:

        ' True is returned only after the writer has closed and the count has been added to CHKCNT
        ' or the empty file deleted.
        rtn = True
        Return rtn

    End Function
    ''' <summary>
    ''' Writes one 07003 record for each matching 様式7S row: the S031 date as three numbers, followed
    ''' by S034 to S037 as read, without quotes.
    ''' </summary>
    Public Function 産FD0703(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim SQL As String = ""      'V1.3

        Dim Wﾃﾞｰﾀﾘｰﾀﾞ As OdbcDataReader = Nothing
        Dim WﾚｺｰﾄﾞSTR As String = ""
        Dim WﾎｹﾝｼｬCD As String

        Dim is_create As Boolean = False

        SQL = "select "
        SQL = SQL & " tb1.年度 As tb1_年度"
        SQL = SQL & ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL = SQL & ",tb1.保険者番号 As tb1_保険者番号"
        SQL = SQL & ",tb1.S031 As tb1_S031"
        SQL = SQL & ",tb1.S034 As tb1_S034"
        SQL = SQL & ",tb1.S035 As tb1_S035"
        SQL = SQL & ",tb1.S036 As tb1_S036"
        SQL = SQL & ",tb1.S037 As tb1_S037"
        SQL = SQL & " from 様式7S As tb1 "
        SQL = SQL & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        SQL = SQL & "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)
        SQL = SQL & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        SQL = SQL & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "


        Dim rtn As Boolean = False

        Dim HEADERstr As String = ""

        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)                                 'V1.1.1
        Dim CSV_FILE As New System.IO.StreamWriter(pPATH, True, enc)     'append=true
        is_create = True
        Try
            OUTCNT = 0
            Wﾃﾞｰﾀﾘｰﾀﾞ = DBC.ExecuteSql2(SQL)

            If Wﾃﾞｰﾀﾘｰﾀﾞ.HasRows = True Then
                While Wﾃﾞｰﾀﾘｰﾀﾞ.Read()

                    Dim Wﾈﾝﾄﾞ As Date = Wﾃﾞｰﾀﾘｰﾀﾞ("tb1_年度")
                    WﾎｹﾝｼｬCD = Wﾃﾞｰﾀﾘｰﾀﾞ("tb1_年度")
                    WﾎｹﾝｼｬCD = Wﾃﾞｰﾀﾘｰﾀﾞ("tb1_都道府県番号")
                    Dim wHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & Wﾃﾞｰﾀﾘｰﾀﾞ("tb1_保険者番号"))
                    If wHCD = "0" Then wHCD = "" '保険者マスタになければ変換しない(共通分があるため)

                    'V1.4
                    Dim outHCD As String = Val(CStr(If(wHCD <> "", wHCD, Wﾃﾞｰﾀﾘｰﾀﾞ("tb1_保険者番号")))).ToString("000")

                    WﾚｺｰﾄﾞSTR = ""
                    WﾚｺｰﾄﾞSTR = WﾚｺｰﾄﾞSTR & """" & "07003" & Wﾈﾝﾄﾞ.ToString("yyyy").Substring(2, 2) & Val(Wﾃﾞｰﾀﾘｰﾀﾞ("tb1_都道府県番号")).ToString("00") & outHCD & """"

                    ' Same date split that 産FD0701 applies to S013, here on S031. A null S031
                    ' writes 0,0,0.
                    WﾚｺｰﾄﾞSTR = WﾚｺｰﾄﾞSTR & "," & If(Not IsDBNull(Wﾃﾞｰﾀﾘｰﾀﾞ("tb1_S031")), Val(GetWareki2(Wﾃﾞｰﾀﾘｰﾀﾞ("tb1_S031"), "JJ")), 0)
                    WﾚｺｰﾄﾞSTR = WﾚｺｰﾄﾞSTR & "," & If(Not IsDBNull(Wﾃﾞｰﾀﾘｰﾀﾞ("tb1_S031")), Val(GetWareki2(Wﾃﾞｰﾀﾘｰﾀﾞ("tb1_S031"), "MM")), 0)
                    WﾚｺｰﾄﾞSTR = WﾚｺｰﾄﾞSTR & "," & If(Not IsDBNull(Wﾃﾞｰﾀﾘｰﾀﾞ("tb1_S031")), Val(GetWareki2(Wﾃﾞｰﾀﾘｰﾀﾞ("tb1_S031"), "DD")), 0)

                    ' S034 to S037 are appended unquoted, as the reader returns them, in the same
                    ' way as S031 and S032 in 産FD0203.
                    WﾚｺｰﾄﾞSTR = WﾚｺｰﾄﾞSTR & "," & Wﾃﾞｰﾀﾘｰﾀﾞ("tb1_S034")
                    WﾚｺｰﾄﾞSTR = WﾚｺｰﾄﾞSTR & "," & Wﾃﾞｰﾀﾘｰﾀﾞ("tb1_S035")
                    WﾚｺｰﾄﾞSTR = WﾚｺｰﾄﾞSTR & "," & Wﾃﾞｰﾀﾘｰﾀﾞ("tb1_S036")
                    WﾚｺｰﾄﾞSTR = WﾚｺｰﾄﾞSTR & "," & Wﾃﾞｰﾀﾘｰﾀﾞ("tb1_S037")
                    CSV_FILE.WriteLine(CNM_CUT(WﾚｺｰﾄﾞSTR))
                    OUTCNT += 1

                End While
            End If
            CSV_FILE.Close()
            is_create = False
            GoTo endroutine

        Catch ex As Exception
            Throw New Exception("産FD0703 " & ex.Message, ex)       '2010/09/06

        Finally
            If is_create = True Then CSV_FILE.Close()
            ' OUTCNT was reset for this call, so CHKCNT gains exactly the lines written here, or
            ' nothing when the empty file is deleted.
            If (OUTCNT = 0) And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            ' The reader is disposed after the writer is closed, on both the normal path and the
            ' exception path.
            If Wﾃﾞｰﾀﾘｰﾀﾞ IsNot Nothing Then Wﾃﾞｰﾀﾘｰﾀﾞ.Dispose()
        End Try

endroutine:

        rtn = True
        Return rtn

    End Function
End Class
