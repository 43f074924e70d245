' Writes rows of table 繰入金額S for one year, prefecture and insurer as comma-separated lines,
' appended to a file in code page 932 (Shift_JIS). The five exporters, 00101 to 00105, share one
' flow and differ only in the group of S columns they read. Each one builds a quoted key from its
' record type, the year, the prefecture and a three-digit insurer code looked up in 保険者マスタ. It
' resets the shared OUTCNT, adds OUTCNT to CHKCNT, and deletes the file if nothing was written and
' the file is empty. 産FD001前 inserts zero-valued 繰入金額S rows for qualifying CONTL records, so those
' insurers get lines only if it runs before the exporters. Every method rethrows errors with its
' own name in front; on success it returns True.
Imports System.Data.Odbc
Imports System.Text

Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Appends one 00101 line per matching row. The early False assignment is always replaced by
    ''' Return True, so callers learn of a failure only through the rethrown exception.
    ''' </summary>
    Public Function 産FD00101(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim DR As OdbcDataReader = Nothing
        Dim SQL, strOUT As String
        Dim W_BURKB, W_HKNJANUM As String
        Dim gNENGP As DateTime
        Dim swOUT As Boolean = False

        SQL = "select "
        SQL += " tb1.年度 As tb1_年度"
        SQL += ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL += ",tb1.保険者番号 As tb1_保険者番号"
        SQL += ",tb1.S011 As tb1_S011"
        SQL += ",tb1.S012 As tb1_S012"
        SQL += ",tb1.S014 As tb1_S014"
        SQL += ",tb1.S015 As tb1_S015"
        SQL += ",tb1.S017 As tb1_S017"
        SQL += ",tb1.S018 As tb1_S018"
        SQL += " from 繰入金額S As tb1 "
        ' The year is quoted with single quotes doubled. Prefecture and insurer pass through Val,
        ' so non-numeric text becomes 0 and "13a" becomes 13, which changes which rows match.
        SQL += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        SQL += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "
        産FD00101 = False

        ' The writer is opened in append mode, so lines that earlier calls wrote to the same path
        ' stay in place. It is opened before Try, so a failure to open it escapes without the
        ' method-name prefix.
        Dim UTF8 As Encoding = Encoding.GetEncoding(932)
        Dim sw As New System.IO.StreamWriter(pPATH, True, UTF8)
        swOUT = True

        Try


            ' OUTCNT is a class-level counter that all five exporters share. It is reset here so
            ' that the Finally block counts only this call's lines.
            OUTCNT = 0
            DR = DBC.ExecuteSql2(SQL)
            If DR.HasRows Then
                While DR.Read
                    ' The 年度 column must convert to DateTime. Only its four-digit year is used
                    ' later.
                    gNENGP = DR("tb1_年度")
                    strOUT = DR("tb1_年度")
                    strOUT = DR("tb1_都道府県番号")
                    ' The row's insurer number is mapped to its old code in 保険者マスタ. A result of
                    ' "0" counts as no mapping, and in that case the row's own insurer number
                    ' feeds W_BURKB.
                    W_HKNJANUM = Refer("保険者マスタ", "OLDHCD", "HCD=" & DR("tb1_保険者番号"))
                    If W_HKNJANUM = "0" Then W_HKNJANUM = ""
                    'ﾌｧｲﾙ情報
                    W_BURKB = Val(CStr(If(W_HKNJANUM = "", DR("tb1_保険者番号"), W_HKNJANUM))).ToString("000")

                    strOUT = ""
                    ' The key is "00101", the last two digits of the year, the prefecture as two
                    ' digits and W_BURKB as three digits, all inside double quotes. For year 2024,
                    ' prefecture 13 and insurer 5 with no old code, the key is "001012413005". A
                    ' code above 999 keeps all its digits, so the key gets longer.
                    strOUT &= """00101" & gNENGP.ToString("yyyy").Substring(2, 2) & Val(DR("tb1_都道府県番号")).ToString("00") & W_BURKB & """"
                    strOUT &= "," & DR("tb1_S011")
                    strOUT &= "," & DR("tb1_S012")
                    ' Literal zeros fill the third and sixth value positions, which are not read
                    ' from the table.
                    strOUT &= "," & 0
                    strOUT &= "," & DR("tb1_S014")
                    strOUT &= "," & DR("tb1_S015")
                    strOUT &= "," & 0
                    strOUT &= "," & DR("tb1_S017")
                    strOUT &= "," & DR("tb1_S018")

                    ' The line goes through CNM_CUT before it is written. The count rises only
                    ' after WriteLine returns.
                    sw.WriteLine(CNM_CUT(strOUT))
                    OUTCNT = OUTCNT + 1

                End While
            End If
            ' Closing here and clearing swOUT stops Finally from closing the writer a second time.
            ' If anything above throws, Finally closes it instead.
            sw.Close()
            swOUT = False
        Catch ex As Exception
            ' The original exception is kept as the inner exception, and its message gets the
            ' method name in front.
            Throw New Exception("産FD00101 " & ex.Message, ex)
        Finally
            If swOUT = True Then
                sw.Close()
            End If

            ' With no rows the file is deleted only while it is empty, keeping lines earlier calls
            ' wrote. Otherwise the count is added to CHKCNT, which this method never resets.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If

            ' The reader is disposed last, after the file check, whether or not an exception
            ' occurred.
            If DR IsNot Nothing Then DR.Dispose()
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Works like 産FD00101 but writes record type 00102 from columns S021 to S028.
    ''' </summary>
    Public Function 産FD00102(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim DR As OdbcDataReader = Nothing
        Dim SQL, strOUT As String
        Dim W_BURKB, W_HKNJANUM As String
        Dim gNENGP As DateTime
        Dim swOUT As Boolean = False

        SQL = "select "
        SQL += " tb1.年度 As tb1_年度"
        SQL += ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL += ",tb1.保険者番号 As tb1_保険者番号"
        SQL += ",tb1.S021 As tb1_S021"
        SQL += ",tb1.S022 As tb1_S022"
        SQL += ",tb1.S024 As tb1_S024"
        SQL += ",tb1.S025 As tb1_S025"
        SQL += ",tb1.S027 As tb1_S027"
        SQL += ",tb1.S028 As tb1_S028"
        SQL += " from 繰入金額S As tb1 "
        SQL += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        SQL += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "
        産FD00102 = False

        Dim UTF8 As Encoding = Encoding.GetEncoding(932)
        Dim sw As New System.IO.StreamWriter(pPATH, True, UTF8)
        swOUT = True

        Try


            OUTCNT = 0
            DR = DBC.ExecuteSql2(SQL)
            If DR.HasRows Then
                While DR.Read
                    gNENGP = DR("tb1_年度")
                    strOUT = DR("tb1_年度")
                    strOUT = DR("tb1_都道府県番号")
                    W_HKNJANUM = Refer("保険者マスタ", "OLDHCD", "HCD=" & DR("tb1_保険者番号"))
                    If W_HKNJANUM = "0" Then W_HKNJANUM = ""
                    'ﾌｧｲﾙ情報
                    W_BURKB = Val(CStr(If(W_HKNJANUM = "", DR("tb1_保険者番号"), W_HKNJANUM))).ToString("000")

                    strOUT = ""
                    ' Same key layout with the prefix "00102". For example, year 2023, prefecture
                    ' 1 and insurer 12 give "001022301012".
                    strOUT &= """00102" & gNENGP.ToString("yyyy").Substring(2, 2) & Val(DR("tb1_都道府県番号")).ToString("00") & W_BURKB & """"
                    strOUT &= "," & DR("tb1_S021")
                    strOUT &= "," & DR("tb1_S022")
                    ' The zeros here and two fields later fill the same fixed positions as in
                    ' 00101.
                    strOUT &= "," & 0
                    strOUT &= "," & DR("tb1_S024")
                    strOUT &= "," & DR("tb1_S025")
                    strOUT &= "," & 0
                    strOUT &= "," & DR("tb1_S027")
                    strOUT &= "," & DR("tb1_S028")

                    sw.WriteLine(CNM_CUT(strOUT))
                    OUTCNT = OUTCNT + 1

                End While
            End If
            sw.Close()
            swOUT = False
        Catch ex As Exception
            Throw New Exception("産FD00102 " & ex.Message, ex)
        Finally
            If swOUT = True Then
                sw.Close()
            End If

            ' And binds tighter than AndAlso, so FileInfo is built only when no lines were written
            ' and the file exists.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If

            If DR IsNot Nothing Then DR.Dispose()
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Works like the other exporters but writes record type 00103 with nine columns, S031 to S039.
    ''' Every value in this line comes from the table.
    ''' </summary>
    Public Function 産FD00103(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim DR As OdbcDataReader = Nothing
        Dim SQL, strOUT As String
        Dim W_BURKB, W_HKNJANUM As String
        Dim gNENGP As DateTime
        Dim swOUT As Boolean = False

        SQL = "select "
        SQL += " tb1.年度 As tb1_年度"
        SQL += ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL += ",tb1.保険者番号 As tb1_保険者番号"
        SQL += ",tb1.S031 As tb1_S031"
        SQL += ",tb1.S032 As tb1_S032"
        SQL += ",tb1.S033 As tb1_S033"
        SQL += ",tb1.S034 As tb1_S034"
        SQL += ",tb1.S035 As tb1_S035"
        SQL += ",tb1.S036 As tb1_S036"
        SQL += ",tb1.S037 As tb1_S037"
        SQL += ",tb1.S038 As tb1_S038"
        SQL += ",tb1.S039 As tb1_S039"
        SQL += " from 繰入金額S As tb1 "
        SQL += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        SQL += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "
        産FD00103 = False

        Dim UTF8 As Encoding = Encoding.GetEncoding(932)
        Dim sw As New System.IO.StreamWriter(pPATH, True, UTF8)
        swOUT = True

        Try


            OUTCNT = 0
            DR = DBC.ExecuteSql2(SQL)
            If DR.HasRows Then
                While DR.Read
                    gNENGP = DR("tb1_年度")
                    strOUT = DR("tb1_年度")
                    strOUT = DR("tb1_都道府県番号")
                    W_HKNJANUM = Refer("保険者マスタ", "OLDHCD", "HCD=" & DR("tb1_保険者番号"))
                    If W_HKNJANUM = "0" Then W_HKNJANUM = ""
                    'ﾌｧｲﾙ情報
                    W_BURKB = Val(CStr(If(W_HKNJANUM = "", DR("tb1_保険者番号"), W_HKNJANUM))).ToString("000")

                    strOUT = ""
                    ' The key uses the prefix "00103" and is followed by nine values in column
                    ' order.
                    strOUT &= """00103" & gNENGP.ToString("yyyy").Substring(2, 2) & Val(DR("tb1_都道府県番号")).ToString("00") & W_BURKB & """"
                    strOUT &= "," & DR("tb1_S031")
                    strOUT &= "," & DR("tb1_S032")
                    strOUT &= "," & DR("tb1_S033")
                    strOUT &= "," & DR("tb1_S034")
                    strOUT &= "," & DR("tb1_S035")
                    strOUT &= "," & DR("tb1_S036")
                    strOUT &= "," & DR("tb1_S037")
                    strOUT &= "," & DR("tb1_S038")
                    strOUT &= "," & DR("tb1_S039")

                    ' Each line is key plus nine values. It passes through CNM_CUT like the other
                    ' exporters.
                    sw.WriteLine(CNM_CUT(strOUT))
                    OUTCNT = OUTCNT + 1

                End While
            End If
            sw.Close()
            swOUT = False
        Catch ex As Exception
            Throw New Exception("産FD00103 " & ex.Message, ex)
        Finally
            If swOUT = True Then
                sw.Close()
            End If

            ' The writer is already closed at this point, so the file length counts every line
            ' written.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If

            If DR IsNot Nothing Then DR.Dispose()
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Works like the other exporters but writes record type 00104: the key and the single value
    ''' S041.
    ''' </summary>
    Public Function 産FD00104(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim DR As OdbcDataReader = Nothing
        Dim SQL, strOUT As String
        Dim W_BURKB, W_HKNJANUM As String
        Dim gNENGP As DateTime
        Dim swOUT As Boolean = False

        SQL = "select "
        SQL += " tb1.年度 As tb1_年度"
        SQL += ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL += ",tb1.保険者番号 As tb1_保険者番号"
        SQL += ",tb1.S041 As tb1_S041"
        SQL += " from 繰入金額S As tb1 "
        SQL += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        SQL += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "
        産FD00104 = False

        Dim UTF8 As Encoding = Encoding.GetEncoding(932)
        Dim sw As New System.IO.StreamWriter(pPATH, True, UTF8)
        swOUT = True

        Try


            OUTCNT = 0
            DR = DBC.ExecuteSql2(SQL)
            If DR.HasRows Then
                While DR.Read
                    gNENGP = DR("tb1_年度")
                    strOUT = DR("tb1_年度")
                    strOUT = DR("tb1_都道府県番号")
                    W_HKNJANUM = Refer("保険者マスタ", "OLDHCD", "HCD=" & DR("tb1_保険者番号"))
                    If W_HKNJANUM = "0" Then W_HKNJANUM = ""
                    'ﾌｧｲﾙ情報
                    W_BURKB = Val(CStr(If(W_HKNJANUM = "", DR("tb1_保険者番号"), W_HKNJANUM))).ToString("000")

                    strOUT = ""
                    ' For year 2024, prefecture 13 and insurer 5, the line starts "001042413005",
                    ' followed by a comma and S041.
                    strOUT &= """00104" & gNENGP.ToString("yyyy").Substring(2, 2) & Val(DR("tb1_都道府県番号")).ToString("00") & W_BURKB & """"
                    strOUT &= "," & DR("tb1_S041")

                    sw.WriteLine(CNM_CUT(strOUT))
                    OUTCNT = OUTCNT + 1

                End While
            End If
            sw.Close()
            swOUT = False
        Catch ex As Exception
            Throw New Exception("産FD00104 " & ex.Message, ex)
        Finally
            If swOUT = True Then
                sw.Close()
            End If

            ' A file that still holds earlier lines is kept, and CHKCNT then grows by zero.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If

            If DR IsNot Nothing Then DR.Dispose()
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Works like the other exporters but writes record type 00105: the key and the single value
    ''' S051.
    ''' </summary>
    Public Function 産FD00105(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim DR As OdbcDataReader = Nothing
        Dim SQL, strOUT As String
        Dim W_BURKB, W_HKNJANUM As String
        Dim gNENGP As DateTime
        Dim swOUT As Boolean = False

        SQL = "select "
        SQL += " tb1.年度 As tb1_年度"
        SQL += ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL += ",tb1.保険者番号 As tb1_保険者番号"
        SQL += ",tb1.S051 As tb1_S051"
        SQL += " from 繰入金額S As tb1 "
        SQL += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        SQL += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "
        産FD00105 = False

        Dim UTF8 As Encoding = Encoding.GetEncoding(932)
        Dim sw As New System.IO.StreamWriter(pPATH, True, UTF8)
        swOUT = True

        Try


            OUTCNT = 0
            DR = DBC.ExecuteSql2(SQL)
            If DR.HasRows Then
                While DR.Read
                    gNENGP = DR("tb1_年度")
                    strOUT = DR("tb1_年度")
                    strOUT = DR("tb1_都道府県番号")
                    W_HKNJANUM = Refer("保険者マスタ", "OLDHCD", "HCD=" & DR("tb1_保険者番号"))
                    If W_HKNJANUM = "0" Then W_HKNJANUM = ""
                    'ﾌｧｲﾙ情報
                    W_BURKB = Val(CStr(If(W_HKNJANUM = "", DR("tb1_保険者番号"), W_HKNJANUM))).ToString("000")

                    strOUT = ""
                    ' The key uses the prefix "00105" and the same year, prefecture and insurer
                    ' digits as the other record types.
                    strOUT &= """00105" & gNENGP.ToString("yyyy").Substring(2, 2) & Val(DR("tb1_都道府県番号")).ToString("00") & W_BURKB & """"
                    strOUT &= "," & DR("tb1_S051")

                    sw.WriteLine(CNM_CUT(strOUT))
                    OUTCNT = OUTCNT + 1

                End While
            End If
            sw.Close()
            swOUT = False
        Catch ex As Exception
            Throw New Exception("産FD00105 " & ex.Message, ex)
        Finally
            If swOUT = True Then
                sw.Close()
            End If

            ' OUTCNT stays 0 if the query fails, so an empty file can be deleted even on the error
            ' path before the exception leaves.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If

            If DR IsNot Nothing Then DR.Dispose()
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Adds one zero-filled 繰入金額S row for each CONTL record that matches the prefecture and passes
    ''' the checks. It returns True after the loop; any error is rethrown with the method name in
    ''' front.
    ''' </summary>
    Public Function 産FD001前(ByVal gﾈﾝﾄﾞ As String, ByVal gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean

        産FD001前 = False

        Try


            Dim SQL As String
            Dim RET As Integer
            ' CONTL is indexed by field and then by record, so the loop runs over the second
            ' dimension. It stops at the first record whose field 0 is empty.
            For RECCNT = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, RECCNT) = "" Then Exit For
                ' The prefecture must equal the two-digit form of the argument, so "7" matches
                ' "07". VB And does not short-circuit, so Exist and Decimal.Parse run for every
                ' record before the empty one, even records from other prefectures. A non-numeric
                ' CONTL(3, RECCNT) therefore throws FormatException, which is rethrown below.
                If CONTL(2, RECCNT) = Val(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString("00") And
                Exist(2, Decimal.Parse(CONTL(3, RECCNT)), "繰入金額S", "保険者番号", "年度 = '" & Replace(gﾈﾝﾄﾞ, "'", "''") & "' AND " & "都道府県番号 = " & CONTL(2, RECCNT)) And
                CONTL(106, RECCNT) = 1 And CONTL(6, RECCNT) = 1 Then
                    SQL = ""
                    SQL &= "Insert Into 繰入金額S"
                    SQL &= "  ("
                    SQL &= "年度"
                    SQL &= ",都道府県番号"
                    SQL &= ",保険者番号"
                    SQL &= ",S011"
                    SQL &= ",S012"
                    SQL &= ",S014"
                    SQL &= ",S015"
                    SQL &= ",S017"
                    SQL &= ",S018"
                    SQL &= ",S021"
                    SQL &= ",S022"
                    SQL &= ",S024"
                    SQL &= ",S025"
                    SQL &= ",S027"
                    SQL &= ",S028"
                    SQL &= ",S031"
                    SQL &= ",S032"
                    SQL &= ",S033"
                    SQL &= ",S034"
                    SQL &= ",S035"
                    SQL &= ",S036"
                    SQL &= ",S037"
                    SQL &= ",S038"
                    SQL &= ",S039"
                    SQL &= ",S041"
                    SQL &= ",S051"
                    SQL &= ",省令8条"
                    SQL &= ") Values  ("

                    ' A blank year is inserted as null. Otherwise it is quoted, with single quotes
                    ' doubled.
                    SQL &= If(gﾈﾝﾄﾞ.Trim() = "", "null", "'" & gﾈﾝﾄﾞ.Replace("'", "''") & "'")
                    ' Prefecture and insurer are taken from CONTL and embedded as they are,
                    ' without quotes, so they must be valid numeric literals.
                    SQL &= "," & CONTL(2, RECCNT)
                    SQL &= "," & CONTL(3, RECCNT)
                    ' One zero goes in for each of the 23 S columns, in the same order as the
                    ' column list. 省令8条 then gets an empty string.
                    SQL &= "," & 0
                    SQL &= "," & 0
                    SQL &= "," & 0
                    SQL &= "," & 0
                    SQL &= "," & 0
                    SQL &= "," & 0
                    SQL &= "," & 0
                    SQL &= "," & 0
                    SQL &= "," & 0
                    SQL &= "," & 0
                    SQL &= "," & 0
                    SQL &= "," & 0
                    SQL &= "," & 0
                    SQL &= "," & 0
                    SQL &= "," & 0
                    SQL &= "," & 0
                    SQL &= "," & 0
                    SQL &= "," & 0
                    SQL &= "," & 0
                    SQL &= "," & 0
                    SQL &= "," & 0
                    SQL &= "," & 0
                    SQL &= "," & 0
                    SQL &= "," & "''"
                    SQL &= ")"
                    ' The return value of ExecuteSql5 is not checked. Each qualifying record leads
                    ' to exactly one insert on each call.
                    RET = DBC.ExecuteSql5(SQL)
                End If
            Next
            産FD001前 = True
        Catch ex As Exception
            ' An exception from any insert stops the loop. Rows already inserted are not removed
            ' here.
            Throw New Exception("産FD001前 " & ex.Message, ex)
        End Try
    End Function
End Class
