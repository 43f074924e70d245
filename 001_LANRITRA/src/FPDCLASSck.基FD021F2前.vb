' Prepares and exports the 様式21HF2 data for one year and prefecture. 基FD021F2前 seeds empty 様式21HF2
' rows from the CONTL column table. 基FD021F2国 reads 様式21HF2 joined with 県集計保険者 and overwrites a
' Shift_JIS CSV with one line per insurer. 基FD021F2続01 and 基FD021F2続02 read 様式21HF2N for a single
' insurer and append keyed records to a file, 続02 for one numbered column group per call. Each
' export resets the class counter OUTCNT, adds its line count to CHKCNT, and prints the OLDHCD
' from 保険者マスタ instead of the insurer number when one is set.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.FileIO
Imports System
Imports System.Math
Imports System.Data.SqlClient
Imports System.IO
Imports System.Text
Imports CHKIB.common
Imports CHKIB.ExcelOutput
Partial Public Class FPDCLASSck

    ''' <summary>
    ''' The False set first is never returned: the method either finishes the scan and returns True
    ''' or rethrows.
    ''' </summary>
    Function 基FD021F2前(gﾈﾝﾄﾞ As String, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean
        基FD021F2前 = False
        Try

            Dim mSQL As String = ""

            Dim ColCnt As Integer

            ' CONTL is read column by column. Row 2 of a column is the prefecture number and row 3
            ' the insurer number. Rows 13 and 106 must both equal 1 for the column to be inserted.
            For ColCnt = 0 To CONTL.GetLength(1) - 1
                ' The first column whose row 0 is empty ends the scan, so filled columns after a
                ' gap are never considered.
                If CONTL(0, ColCnt) = "" Then Exit For

                '対象データなら登録
                If CONTL(2, ColCnt) = Val(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString("00") And _
                    Exist(2, Decimal.Parse(CONTL(3, ColCnt)), "様式21HF2", "保険者番号", "年度 = '" & Replace(gﾈﾝﾄﾞ, "'", "''") & "' AND 都道府県番号 = " & CONTL(2, ColCnt)) And _
                    CONTL(106, ColCnt) = 1 And CONTL(13, ColCnt) = 1 Then

                    ' A row is inserted only when the column's prefecture equals the argument
                    ' padded to two digits (3 gives 03), Exist accepts the insurer for this year
                    ' and prefecture, and rows 106 and 13 are both 1. The test uses And rather
                    ' than AndAlso, so Exist and Decimal.Parse run for every non-empty column. A
                    ' non-numeric insurer number in row 3 throws.
                    mSQL = ""
                    mSQL = mSQL & "Insert Into 様式21HF2"
                    mSQL = mSQL & "  ("
                    mSQL = mSQL & "年度"
                    mSQL = mSQL & ",都道府県番号"
                    mSQL = mSQL & ",保険者番号"
                    mSQL = mSQL & ",H01001"
                    mSQL = mSQL & ",H01002"
                    mSQL = mSQL & ",H01003"
                    mSQL = mSQL & ",H01004"
                    mSQL = mSQL & ",H01005"
                    mSQL = mSQL & ",H01006"
                    mSQL = mSQL & ",H01007"
                    mSQL = mSQL & ",H01008"
                    mSQL = mSQL & ",H01009"
                    mSQL = mSQL & ",省令8条"

                    ' The values must match the column list one for one: year, prefecture and
                    ' insurer, then ten empty strings for H01001 to H01009 and 省令8条.
                    mSQL = mSQL & ") Values  ("

                    ' A blank year is stored as SQL null; otherwise quotes are doubled so the
                    ' value stays one SQL literal.
                    mSQL = mSQL & If(gﾈﾝﾄﾞ.Trim = "", "null", "'" & Replace(gﾈﾝﾄﾞ, "'", "''") & "'") '年度
                    ' Prefecture and insurer numbers go in unquoted, as numeric literals.
                    mSQL = mSQL & "," & CONTL(2, ColCnt) '都道府県番号
                    mSQL = mSQL & "," & CONTL(3, ColCnt) '保険者番号

                    'データ
                    mSQL = mSQL & ",''"
                    mSQL = mSQL & ",''"
                    mSQL = mSQL & ",''"
                    mSQL = mSQL & ",''"
                    mSQL = mSQL & ",''"
                    mSQL = mSQL & ",''"
                    mSQL = mSQL & ",''"
                    mSQL = mSQL & ",''"
                    mSQL = mSQL & ",''"
                    mSQL = mSQL & ",''"

                    mSQL = mSQL & ")"

                    Dim mRET As Integer = DBC.ExecuteSql5(mSQL)
                End If
            Next
            基FD021F2前 = True
        Catch ex As Exception
            ' The original exception is kept as InnerException; only the message gains the method
            ' name.
            Throw New Exception("基FD021F2前 " + ex.Message, ex)
        Finally

        End Try
    End Function

    ''' <summary>
    ''' Overwrites pPATH with one CSV line per 様式21HF2 row of the given year and prefecture,
    ''' skipping insurer 0. A run that finds no rows leaves no file behind.
    ''' </summary>
    Function 基FD021F2国(ByVal pPATH As String, _
                         ByVal pﾈﾝﾄﾞ As String, _
                         ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim DR As Odbc.OdbcDataReader = Nothing
        Dim mSQL As String = ""
        Dim 出力データ As String = ""

        Dim flg As Boolean = False

        mSQL = "select "
        mSQL += " tb1.年度 As tb1_年度"
        mSQL += ",tb1.都道府県番号 As tb1_都道府県番号"
        mSQL += ",tb1.保険者番号 As tb1_保険者番号"
        mSQL += ",tb1.H001 As tb1_H001"
        mSQL += ",tb1.H01001 As tb1_H01001"
        mSQL += ",tb1.H05601 As tb1_H05601"
        mSQL += ",tb1.H05701 As tb1_H05701"
        mSQL += ",tb1.H05801 As tb1_H05801"
        mSQL += ",tb1.H05901 As tb1_H05901"
        mSQL += ",tb1.H06001 As tb1_H06001"

        mSQL += ",tb1.H01002 As tb1_H01002"
        mSQL += ",tb1.H05602 As tb1_H05602"
        mSQL += ",tb1.H05702 As tb1_H05702"
        mSQL += ",tb1.H05802 As tb1_H05802"
        mSQL += ",tb1.H05902 As tb1_H05902"
        mSQL += ",tb1.H06002 As tb1_H06002"


        mSQL += ",tb1.H01003 As tb1_H01003"
        mSQL += ",tb1.H05603 As tb1_H05603"
        mSQL += ",tb1.H05703 As tb1_H05703"
        mSQL += ",tb1.H05803 As tb1_H05803"
        mSQL += ",tb1.H05903 As tb1_H05903"
        mSQL += ",tb1.H06003 As tb1_H06003"

        mSQL += ",tb1.H01004 As tb1_H01004"
        mSQL += ",tb1.H05604 As tb1_H05604"
        mSQL += ",tb1.H05704 As tb1_H05704"
        mSQL += ",tb1.H05804 As tb1_H05804"
        mSQL += ",tb1.H05904 As tb1_H05904"
        mSQL += ",tb1.H06004 As tb1_H06004"

        mSQL += ",tb1.H056I As tb1_H056I"
        mSQL += ",tb1.H057I As tb1_H057I"
        mSQL += ",tb1.H058I As tb1_H058I"
        mSQL += ",tb1.H059I As tb1_H059I"
        mSQL += ",tb1.H060I As tb1_H060I"

        mSQL += " from 様式21HF2 As tb1 "
        ' The join matches 県集計保険者 on NENDO and HCD, so a 様式21HF2 row with no such entry is not
        ' exported.
        mSQL += " inner join 県集計保険者 As tb2 On tb1.年度 = tb2.NENDO And tb1.保険者番号 = tb2.HCD"

        ' The year is quoted with its quotes doubled. The prefecture goes through Val, so a
        ' non-numeric argument becomes 0 instead of breaking the SQL.
        mSQL += "  where  tb2.DIV='K'" & _
               "   and   tb2.集計SEL01=1" & _
               "   and   tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" & _
               "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & _
               "   and   tb1.保険者番号<>0 "


        ' The sort by year, prefecture and insurer number fixes the line order of the file.
        mSQL += " ORDER BY tb1.年度 ASC , tb1.都道府県番号 ASC , tb1.保険者番号 ASC "

        基FD021F2国 = False

        ' Code page 932 is Shift_JIS, so the Japanese text fields are written in that encoding.
        Dim enc As Encoding = Encoding.GetEncoding(932)
        ' Append is False, so an existing file is replaced. The writer is opened before the Try,
        ' so a failure here propagates without touching OUTCNT, CHKCNT or the file cleanup.
        Dim neworder As New StreamWriter(pPATH, False, enc)
        ' flg marks the writer as still open. The Finally block closes it only while flg is True,
        ' which happens only when an exception skipped the normal Close.
        flg = True

        Try

            ' OUTCNT is shared by all the exports and is reset here so it counts only this file's
            ' lines.
            OUTCNT = 0
            DR = DBC.ExecuteSql2(mSQL)
            If DR.HasRows Then
                Do
                    If Not DR.Read() Then Exit Do

                    ' The two-digit year comes from the year argument, not from the row, and is
                    ' parsed with CDate. An argument CDate cannot read throws on the first row.
                    Dim G_NEN As DateTime = CDate(pﾈﾝﾄﾞ)

                    '保険者マスタにて旧保険者番号が指定されている場合は旧保険者番号を出力する
                    Dim OLDHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & DR("tb1_保険者番号"))
                    ' An OLDHCD of 0 counts as no old number, so the current insurer number is
                    ' printed.
                    If OLDHCD = "0" Then
                        OLDHCD = ""
                    End If
                    ' PHCD is later padded to three digits through Val, so 12 prints as 012, while
                    ' a number above 999 keeps all its digits.
                    Dim PHCD As String = If(OLDHCD <> "", OLDHCD, DR("tb1_保険者番号"))

                    出力データ = ""
                    '1. 年度
                    出力データ &= Val(G_NEN.ToString("yy")).ToString("00")

                    '2. 都道府県
                    出力データ &= "," & Val(DR("tb1_都道府県番号")).ToString("00")

                    '3. 保険者番号
                    出力データ &= "," & Val(PHCD).ToString("000")

                    出力データ &= "," & DR("tb1_H001")         '01 届出年月

                    出力データ &= "," & If(DR("tb1_H01001") <> "", """" & DR("tb1_H01001").ToString().Replace("""", """""") & """", "") '01001 所在地

                    出力データ &= "," & Val(DR("tb1_H05601"))         '056 被保険者数 01
                    出力データ &= "," & Val(DR("tb1_H05701"))         '057 被保険者数 02
                    出力データ &= "," & Val(DR("tb1_H05801"))         '058 被保険者数 03
                    出力データ &= "," & Val(DR("tb1_H05901"))         '059 被保険者数 04
                    出力データ &= "," & Val(DR("tb1_H06001"))         '060 被保険者数 05

                    出力データ &= "," & If(DR("tb1_H01002") <> "", """" & DR("tb1_H01002").ToString().Replace("""", """""") & """", "")

                    出力データ &= "," & Val(DR("tb1_H05602"))         '056 被保険者数 01
                    出力データ &= "," & Val(DR("tb1_H05702"))         '057 被保険者数 02
                    出力データ &= "," & Val(DR("tb1_H05802"))         '058 被保険者数 03
                    出力データ &= "," & Val(DR("tb1_H05902"))         '059 被保険者数 04
                    出力データ &= "," & Val(DR("tb1_H06002"))         '060 被保険者数 05

                    出力データ &= "," & If(DR("tb1_H01003") <> "", """" & DR("tb1_H01003").ToString().Replace("""", """""") & """", "")

                    出力データ &= "," & Val(DR("tb1_H05603"))         '056 被保険者数 01
                    出力データ &= "," & Val(DR("tb1_H05703"))         '057 被保険者数 02
                    出力データ &= "," & Val(DR("tb1_H05803"))         '058 被保険者数 03
                    出力データ &= "," & Val(DR("tb1_H05903"))         '059 被保険者数 04
                    出力データ &= "," & Val(DR("tb1_H06003"))         '060 被保険者数 05

                    出力データ &= "," & If(DR("tb1_H01004") <> "", """" & DR("tb1_H01004").ToString().Replace("""", """""") & """", "")

                    出力データ &= "," & Val(DR("tb1_H05604"))         '056 被保険者数 01
                    出力データ &= "," & Val(DR("tb1_H05704"))         '057 被保険者数 02
                    出力データ &= "," & Val(DR("tb1_H05804"))         '058 被保険者数 03
                    出力データ &= "," & Val(DR("tb1_H05904"))         '059 被保険者数 04
                    出力データ &= "," & Val(DR("tb1_H06004"))         '060 被保険者数 05

                    出力データ &= "," & Val(DR("tb1_H056I"))         '01 国No
                    出力データ &= "," & Val(DR("tb1_H057I"))         '02 国No
                    出力データ &= "," & Val(DR("tb1_H058I"))         '03 国No
                    出力データ &= "," & Val(DR("tb1_H059I"))         '04 国No
                    出力データ &= "," & Val(DR("tb1_H060I"))         '05 国No

                    ' Each line has 33 fields: year, prefecture, insurer and H001, then four
                    ' groups of one address and five counts, then the five H05xI values. Addresses
                    ' are quoted with embedded quotes doubled and left empty when blank. Counts go
                    ' through Val, so non-numeric text prints as 0.
                    neworder.WriteLine(CNM_CUT(出力データ))
                    OUTCNT = OUTCNT + 1

                Loop
            End If
            neworder.Close()
            flg = False
            基FD021F2国 = True

            ' Exit Function still runs the Finally block below.
            Exit Function

        Catch ex As Exception
            Throw New Exception("基FD021F2国 " + ex.Message, ex)

        Finally
            If flg = True Then neworder.Close()
            ' The writer is already closed here, so the empty file can be deleted. Since Append is
            ' False, a run with no rows also removes any earlier file at this path. Otherwise
            ' OUTCNT is added to CHKCNT, even when an exception stopped the loop after some lines.
            If OUTCNT = 0 And File.Exists(pPATH) Then
                File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            If DR IsNot Nothing Then DR.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Appends to pPATH one keyed record per 様式21HF2N row of one year, prefecture and insurer,
    ''' carrying only H001. True is returned only when no exception escapes.
    ''' </summary>
    Function 基FD021F2続01(ByVal pPATH As String, _
                         ByVal pﾈﾝﾄﾞ As String, _
                         ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, _
                         ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim DR As Odbc.OdbcDataReader = Nothing
        Dim mSQL As String = ""
        Dim 出力データ As String = ""

        Dim flg As Boolean = False

        mSQL = "select "
        mSQL += " tb1.年度 As tb1_年度"
        mSQL += ",tb1.都道府県番号 As tb1_都道府県番号"
        mSQL += ",tb1.保険者番号 As tb1_保険者番号"
        mSQL += ",tb1.H001 As tb1_H001"

        mSQL += " from 様式21HF2N As tb1 "

        mSQL += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" & _
               "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & _
               "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)

        mSQL += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD021F2続01 = False

        Dim enc As Encoding = Encoding.GetEncoding(932)
        ' Append is True, so records follow whatever earlier calls wrote to the same path.
        Dim neworder As New StreamWriter(pPATH, True, enc)
        flg = True

        Try

            OUTCNT = 0
            DR = DBC.ExecuteSql2(mSQL)
            If DR.HasRows Then
                Do
                    If Not DR.Read() Then Exit Do

                    ' Unlike the 国 export, the year here is parsed from the row's own 年度 value.
                    Dim G_NEN As DateTime = CDate(DR("tb1_年度"))

                    Dim G_ketu As String = DR("tb1_年度")
                    Dim G_kentod As String = DR("tb1_都道府県番号")

                    '保険者マスタにて旧保険者番号が指定されている場合は旧保険者番号を出力する
                    Dim OLDHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & DR("tb1_保険者番号"))
                    If OLDHCD = "0" Then
                        OLDHCD = ""
                    End If
                    ' PHCD is the old number when set, otherwise the row's insurer number, padded
                    ' to three digits: 5 becomes 005.
                    Dim PHCD As String = Val(CStr(If(OLDHCD <> "", OLDHCD, DR("tb1_保険者番号")))).ToString("000")

                    出力データ = ""
                    出力データ &= """1F601" & G_NEN.ToString("yyyy").Substring(2, 2) & Val(DR("tb1_都道府県番号")).ToString("00") & PHCD & """"

                    出力データ &= "," & DR("tb1_H001")         '基本

                    ' The first field is a quoted key: 1F601, then the last two digits of the
                    ' four-digit year, the prefecture padded to two digits, and PHCD. For
                    ' prefecture 13 and insurer 5 the key is 1F601, the year digits, 13 and 005.
                    ' H001 follows unquoted.
                    neworder.WriteLine(CNM_CUT(出力データ))

                    OUTCNT = OUTCNT + 1

                Loop
            End If
            ' Closing before the Finally flushes the writer, so the length check there sees
            ' everything written.
            neworder.Close()
            flg = False

        Catch ex As Exception
            Throw New Exception("基FD021F2続01 " + ex.Message, ex)

        Finally
            If flg = True Then neworder.Close()
            ' The file is opened for append, so a call that reads no rows deletes pPATH only while
            ' it is empty, keeping anything earlier calls appended to it.
            If OUTCNT = 0 And File.Exists(pPATH) AndAlso New FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            If DR IsNot Nothing Then DR.Dispose()
        End Try

        基FD021F2続01 = True

    End Function

    ''' <summary>
    ''' Works like 基FD021F2続01, except that pINDX picks one numbered group of 様式21HF2N columns and
    ''' p行 is stamped into the record key.
    ''' </summary>
    Function 基FD021F2続02(ByVal pPATH As String, _
                         ByVal pINDX As Integer, _
                         ByVal p行 As Integer, _
                         ByVal pﾈﾝﾄﾞ As String, _
                         ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, _
                         ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim DR As Odbc.OdbcDataReader = Nothing
        Dim mSQL As String = ""
        Dim 出力データ As String = ""

        Dim flg As Boolean = False

        mSQL = "select "
        mSQL += " tb1.年度 As tb1_年度"
        mSQL += ",tb1.都道府県番号 As tb1_都道府県番号"
        mSQL += ",tb1.保険者番号 As tb1_保険者番号"

        ' pINDX is padded to two digits to choose the column group, so 3 reads H01003 and H05603
        ' to H06003. The fixed aliases let the loop below read any group by the same names.
        mSQL += ",tb1.H010" & pINDX.ToString("00") & " As tb1_H010"
        mSQL += ",tb1.H056" & pINDX.ToString("00") & " As tb1_H056"
        mSQL += ",tb1.H057" & pINDX.ToString("00") & " As tb1_H057"
        mSQL += ",tb1.H058" & pINDX.ToString("00") & " As tb1_H058"
        mSQL += ",tb1.H059" & pINDX.ToString("00") & " As tb1_H059"
        mSQL += ",tb1.H060" & pINDX.ToString("00") & " As tb1_H060"

        mSQL += " from 様式21HF2N As tb1 "

        mSQL += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" & _
               "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & _
               "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)

        mSQL += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD021F2続02 = False

        Dim enc As Encoding = Encoding.GetEncoding(932)
        Dim neworder As New StreamWriter(pPATH, True, enc)
        flg = True

        Try

            OUTCNT = 0
            DR = DBC.ExecuteSql2(mSQL)
            If DR.HasRows Then
                Do
                    If Not DR.Read() Then Exit Do

                    Dim G_NEN As DateTime = CDate(DR("tb1_年度"))

                    Dim G_ketu As String = DR("tb1_年度")
                    Dim G_kentod As String = DR("tb1_都道府県番号")

                    '保険者マスタにて旧保険者番号が指定されている場合は旧保険者番号を出力する
                    Dim OLDHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & DR("tb1_保険者番号"))
                    If OLDHCD = "0" Then
                        OLDHCD = ""
                    End If
                    Dim PHCD As String = Val(CStr(If(OLDHCD <> "", OLDHCD, DR("tb1_保険者番号")))).ToString("000")

                    ' p行 becomes the two digits after 1F6 in the key, so 2 gives 1F602, and 1
                    ' would give the same prefix as the 01 record.
                    Dim G_GYO As String = p行.ToString("00")

                    出力データ = ""
                    出力データ &= """1F6" & G_GYO & G_NEN.ToString("yyyy").Substring(2, 2) & Val(DR("tb1_都道府県番号")).ToString("00") & PHCD & """"

                    出力データ &= ",""" & DR("tb1_H010").ToString().Replace("""", """""") & """"         '基本

                    出力データ &= "," & DR("tb1_H056")         'I
                    出力データ &= "," & DR("tb1_H057")         'I
                    出力データ &= "," & DR("tb1_H058")         'I
                    出力データ &= "," & DR("tb1_H059")         'I
                    出力データ &= "," & DR("tb1_H060")         'I

                    ' Unlike the 国 export, the address is quoted even when empty, and the five
                    ' counts are written as read, without Val.
                    neworder.WriteLine(CNM_CUT(出力データ))

                    OUTCNT = OUTCNT + 1

                Loop
            End If
            neworder.Close()
            flg = False

        Catch ex As Exception
            Throw New Exception("基FD021F2続02 " + ex.Message, ex)

        Finally
            ' On an exception the writer is closed here first, so the length test and delete below
            ' act on a closed file.
            If flg = True Then neworder.Close()
            ' Same rule as the 01 record: a call with zero rows deletes the appended file only
            ' while it is empty.
            If OUTCNT = 0 And File.Exists(pPATH) AndAlso New FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            If DR IsNot Nothing Then DR.Dispose()
        End Try

        基FD021F2続02 = True

    End Function

End Class
