' Seeds and exports the 様式22HF2 form data for one year and prefecture. 基FD022F2前 inserts blank
' rows into 様式22HF2 for insurers taken from the shared CONTL array. 基FD022F2国 then writes those
' rows as a fresh code page 932 (Shift_JIS) comma-separated file, while 基FD022F2続01 and
' 基FD022F2続02 append keyed records read from 様式22HF2N. Because 基FD022F2国 overwrites its path and
' the other two append, calling it after them on the same path discards their lines. The exporters
' share the class fields OUTCNT and CHKCNT: each resets OUTCNT, counts the lines it writes, and in
' Finally either deletes an empty file or adds OUTCNT to CHKCNT.
Option Strict Off
Option Explicit On
Imports System.Web.HttpContext
Imports System.Data.SqlClient
Imports System.Data.Odbc
Imports Microsoft.VisualBasic
Imports System.Math

Partial Public Class FPDCLASSck

    '--------------------------------------------------------------
    'CHECK
    '--------------------------------------------------------------
    Public Function 基FD022F2前(ByVal gﾈﾝﾄﾞ As String, ByVal gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim SWKSCN As Integer
        Dim sql As String = ""
        基FD022F2前 = False

        Try

            ' Rows of CONTL are its second dimension, so the loop walks every column index, and
            ' the first index whose CONTL(0, …) is an empty string ends the scan.
            SWKSCN = CONTL.GetLength(1) - 1
            For I1 As Integer = 0 To SWKSCN

                If CONTL(0, I1) = "" Then Exit For

                '1
                If CONTL(2, I1) = Val(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString("00") _
                    And Exist(2, Decimal.Parse(CONTL(3, I1)), "様式22HF2", "保険者番号", "年度 = '" & Replace(gﾈﾝﾄﾞ, "'", "''") & "' AND 都道府県番号 = " & CONTL(2, I1)) _
                    And CONTL(106, I1) = 1 And CONTL(21, I1) = 1 Then
                    ' A row is inserted only when its CONTL(2, …) equals the prefecture number
                    ' padded to two digits (e.g. "7" becomes "07"), Exist returns True for it, and
                    ' CONTL(106, …) and CONTL(21, …) are both 1. Because the condition uses And
                    ' rather than AndAlso, Exist and Decimal.Parse(CONTL(3, …)) are evaluated for
                    ' every scanned row, so a non-numeric CONTL(3, …) throws even for another
                    ' prefecture.
                    sql = ""
                    sql = sql & "Insert Into 様式22HF2"
                    sql = sql & "  ("
                    sql = sql & "年度"
                    sql = sql & ",都道府県番号"
                    sql = sql & ",保険者番号"
                    sql = sql & ",H01001"
                    sql = sql & ",H01002"
                    sql = sql & ",H01003"
                    sql = sql & ",H01004"
                    sql = sql & ",H01005"
                    sql = sql & ",H01006"
                    sql = sql & ",H01007"
                    sql = sql & ",H01008"
                    sql = sql & ",H01009"
                    sql = sql & ",省令8条"
                    sql = sql & ") Values  ("
                    ' A blank or whitespace-only year is stored as SQL null; otherwise it is
                    ' quoted with embedded single quotes doubled.
                    sql = sql & If(gﾈﾝﾄﾞ.Trim() = "", "null", "'" & Replace(gﾈﾝﾄﾞ, "'", "''") & "'")
                    sql = sql & "," & CONTL(2, I1)
                    sql = sql & "," & CONTL(3, I1)
                    ' The ten empty strings fill, in order, H01001 to H01009 and 省令8条, so the
                    ' column list and this value list must stay the same length.
                    sql = sql & ",''"
                    sql = sql & ",''"
                    sql = sql & ",''"
                    sql = sql & ",''"
                    sql = sql & ",''"
                    sql = sql & ",''"
                    sql = sql & ",''"
                    sql = sql & ",''"
                    sql = sql & ",''"
                    sql = sql & ",''"
                    sql = sql & ")"
                    Dim RCNT As Integer = DBC.ExecuteSql5(sql)
                End If

            Next

            ' True is returned only after every matching row has been inserted; any failure
            ' surfaces as the exception below instead of False.
            Return True
        Catch ex As Exception
            ' The method name is prefixed to the message and the original exception is kept as
            ' InnerException.
            Throw New Exception("基FD022F2前 " & ex.Message, ex)
        End Try

    End Function

    '--------------------------------------------------------------
    '保険者・既存
    '--------------------------------------------------------------
    Public Function 基FD022F2国(ByVal pPATH As String,
                            ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim ODR As OdbcDataReader = Nothing
        Dim sql As String = ""
        Dim OPST As Boolean = False
        Dim OT As String

        sql = "select "
        sql = sql & " tb1.年度 As tb1_年度"
        sql = sql & ",tb1.都道府県番号 As tb1_都道府県番号"
        sql = sql & ",tb1.保険者番号 As tb1_保険者番号"
        sql = sql & ",tb1.H001 As tb1_H001"
        sql = sql & ",tb1.H01001 As tb1_H01001"
        sql = sql & ",tb1.H05601 As tb1_H05601"
        sql = sql & ",tb1.H05701 As tb1_H05701"
        sql = sql & ",tb1.H05801 As tb1_H05801"
        sql = sql & ",tb1.H05901 As tb1_H05901"
        sql = sql & ",tb1.H06001 As tb1_H06001"
        sql = sql & ",tb1.H01002 As tb1_H01002"
        sql = sql & ",tb1.H05602 As tb1_H05602"
        sql = sql & ",tb1.H05702 As tb1_H05702"
        sql = sql & ",tb1.H05802 As tb1_H05802"
        sql = sql & ",tb1.H05902 As tb1_H05902"
        sql = sql & ",tb1.H06002 As tb1_H06002"
        sql = sql & ",tb1.H01003 As tb1_H01003"
        sql = sql & ",tb1.H05603 As tb1_H05603"
        sql = sql & ",tb1.H05703 As tb1_H05703"
        sql = sql & ",tb1.H05803 As tb1_H05803"
        sql = sql & ",tb1.H05903 As tb1_H05903"
        sql = sql & ",tb1.H06003 As tb1_H06003"
        sql = sql & ",tb1.H01004 As tb1_H01004"
        sql = sql & ",tb1.H05604 As tb1_H05604"
        sql = sql & ",tb1.H05704 As tb1_H05704"
        sql = sql & ",tb1.H05804 As tb1_H05804"
        sql = sql & ",tb1.H05904 As tb1_H05904"
        sql = sql & ",tb1.H06004 As tb1_H06004"
        sql = sql & ",tb1.H056I As tb1_H056I"
        sql = sql & ",tb1.H057I As tb1_H057I"
        sql = sql & ",tb1.H058I As tb1_H058I"
        sql = sql & ",tb1.H059I As tb1_H059I"
        sql = sql & ",tb1.H060I As tb1_H060I"

        sql = sql & " from 様式22HF2 As tb1 "
        ' The inner join with 県集計保険者 keeps only insurers whose row for the same year has DIV 'K'
        ' and 集計SEL01 = 1, and insurer number 0 is excluded.
        sql = sql & " inner join 県集計保険者 As tb2 On tb1.年度 = tb2.NENDO And tb1.保険者番号 = tb2.HCD"
        sql = sql & "  where  tb2.DIV='K'" _
                  & "   and   tb2.集計SEL01=1" _
                  & "   and   tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" _
                  & "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) _
                  & "   and   tb1.保険者番号<>0 "


        ' The ordering makes the file's line order follow year, prefecture and insurer number.
        sql = sql & " ORDER BY tb1.年度 ASC , tb1.都道府県番号 ASC , tb1.保険者番号 ASC "

        基FD022F2国 = False

        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        ' The writer truncates or creates the file (append False). It is opened before the Try, so
        ' an exception here skips the Finally cleanup.
        Dim sw As New System.IO.StreamWriter(pPATH, False, enc)
        OPST = True

        Try

            ' OUTCNT is a shared field; resetting it here means the Finally block sees only this
            ' call's line count.
            OUTCNT = 0
            ODR = DBC.ExecuteSql2(sql)
            If ODR.HasRows Then
                Do Until Not ODR.Read
                    ' pﾈﾝﾄﾞ must be parseable by CDate; only its two-digit year reaches the
                    ' output.
                    Dim dt As Date = CDate(pﾈﾝﾄﾞ)
                    ' Refer is looked up once per row. A result of "0" is cleared so that the
                    ' current insurer number is written instead.
                    Dim OLDHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & ODR("tb1_保険者番号"))
                    If OLDHCD = "0" Then OLDHCD = "" '廃止された

                    ' For example, a Refer result of "12" makes the third field "012", while an
                    ' empty result uses tb1_保険者番号 padded to three digits.
                    Dim wHCD As String = If(OLDHCD <> "", OLDHCD, ODR("tb1_保険者番号"))
                    OT = ""
                    OT = OT & Val(dt.ToString("yy")).ToString("00")
                    OT = OT & "," & Val(ODR("tb1_都道府県番号")).ToString("00")

                    '保険者番号2、3ケタ？
                    OT = OT & "," & Val(wHCD).ToString("000")
                    OT = OT & "," & ODR("tb1_H001")
                    ' Text fields are wrapped in double quotes with inner quotes doubled, and an
                    ' empty value becomes an unquoted empty field.
                    OT = OT & "," & If(ODR("tb1_H01001") <> "", """" & ODR("tb1_H01001").ToString().Replace("""", """""") & """", "")
                    ' Numeric fields pass through Val, so non-numeric text is written as 0.
                    OT = OT & "," & Val(ODR("tb1_H05601"))
                    OT = OT & "," & Val(ODR("tb1_H05701"))
                    OT = OT & "," & Val(ODR("tb1_H05801"))
                    OT = OT & "," & Val(ODR("tb1_H05901"))
                    OT = OT & "," & Val(ODR("tb1_H06001"))
                    OT = OT & "," & If(ODR("tb1_H01002") <> "", """" & ODR("tb1_H01002").ToString().Replace("""", """""") & """", "")
                    OT = OT & "," & Val(ODR("tb1_H05602"))
                    OT = OT & "," & Val(ODR("tb1_H05702"))
                    OT = OT & "," & Val(ODR("tb1_H05802"))
                    OT = OT & "," & Val(ODR("tb1_H05902"))
                    OT = OT & "," & Val(ODR("tb1_H06002"))
                    OT = OT & "," & If(ODR("tb1_H01003") <> "", """" & ODR("tb1_H01003").ToString().Replace("""", """""") & """", "")
                    OT = OT & "," & Val(ODR("tb1_H05603"))
                    OT = OT & "," & Val(ODR("tb1_H05703"))
                    OT = OT & "," & Val(ODR("tb1_H05803"))
                    OT = OT & "," & Val(ODR("tb1_H05903"))
                    OT = OT & "," & Val(ODR("tb1_H06003"))
                    OT = OT & "," & If(ODR("tb1_H01004") <> "", """" & ODR("tb1_H01004").ToString().Replace("""", """""") & """", "")
                    OT = OT & "," & Val(ODR("tb1_H05604"))
                    OT = OT & "," & Val(ODR("tb1_H05704"))
                    OT = OT & "," & Val(ODR("tb1_H05804"))
                    OT = OT & "," & Val(ODR("tb1_H05904"))
                    OT = OT & "," & Val(ODR("tb1_H06004"))
                    OT = OT & "," & Val(ODR("tb1_H056I"))
                    OT = OT & "," & Val(ODR("tb1_H057I"))
                    OT = OT & "," & Val(ODR("tb1_H058I"))
                    OT = OT & "," & Val(ODR("tb1_H059I"))
                    OT = OT & "," & Val(ODR("tb1_H060I"))

                    ' Each assembled line is passed through CNM_CUT before it is written.
                    sw.WriteLine(CNM_CUT(OT))
                    OUTCNT = OUTCNT + 1

                Loop
            End If

            ' The writer is closed on success and OPST is cleared so that Finally does not close
            ' it a second time.
            sw.Close()
            OPST = False
            Return True

        Catch ex As Exception
            Throw New Exception("基FD022F2国 " & ex.Message, ex)

        Finally

            ' Closing before the delete check releases the file on the exception path, so
            ' File.Delete can remove it.
            If OPST = True Then sw.Close()
            ' A call that writes no rows removes the file it created; otherwise its count is added
            ' to the shared CHKCNT.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) = True Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            If ODR IsNot Nothing Then ODR.Dispose()

        End Try

    End Function

    ''' <summary>
    ''' Appends one record per 様式22HF2N row for a single year, prefecture and insurer, holding a
    ''' quoted key followed by H001.
    ''' </summary>
    Public Function 基FD022F2続01(ByVal pPATH As String,
                                   ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String,
                                   ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim ODR As OdbcDataReader = Nothing
        Dim sql As String = ""
        Dim OPST As Boolean = False
        Dim OT As String

        sql = "select "
        sql = sql & " tb1.年度 As tb1_年度"
        sql = sql & ",tb1.都道府県番号 As tb1_都道府県番号"
        sql = sql & ",tb1.保険者番号 As tb1_保険者番号"
        sql = sql & ",tb1.H001 As tb1_H001"
        sql = sql & " from 様式22HF2N As tb1 "
        sql = sql & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" _
                  & "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) _
                  & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)


        sql = sql & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD022F2続01 = False

        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        ' The writer appends (True), so several calls can build one file; the line order depends
        ' on the order of the calls.
        Dim sw As New System.IO.StreamWriter(pPATH, True, enc)
        OPST = True

        Try

            OUTCNT = 0
            ODR = DBC.ExecuteSql2(sql)
            If ODR.HasRows Then
                Do Until Not ODR.Read
                    ' tb1_年度 must be parseable by CDate because the key uses the last two digits
                    ' of its four-digit year.
                    Dim dt As Date = CDate(ODR("tb1_年度"))
                    Dim wNENDO As String = ODR("tb1_年度")
                    Dim wKEN As String = ODR("tb1_都道府県番号")
                    Dim OLDHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & ODR("tb1_保険者番号"))
                    If OLDHCD = "0" Then OLDHCD = "" '廃止された

                    Dim wHCD As String = If(OLDHCD <> "", OLDHCD, ODR("tb1_保険者番号"))
                    ' Padding is applied before the key is built, so insurer 5 becomes "005";
                    ' numbers over three digits keep every digit.
                    wHCD = Val(wHCD).ToString("000")
                    OT = ""
                    ' The key is "2F60", "1", the two-digit year, the two-digit prefecture and the
                    ' three-digit insurer; for example prefecture 13 and insurer 5 give "2F601",
                    ' the year digits, then "13005". This matches the prefix 基FD022F2続02 writes
                    ' when p行 is 1.
                    OT = OT & """" & "2F60" _
                             & "1" _
                             & dt.ToString("yyyy").Substring(2, 2) _
                             & Val(ODR("tb1_都道府県番号")).ToString("00") _
                             & wHCD _
                             & """"
                    ' H001 is concatenated without quoting or Val, so its text goes out as stored.
                    OT = OT & "," & ODR("tb1_H001")
                    sw.WriteLine(CNM_CUT(OT))
                    OUTCNT = OUTCNT + 1

                Loop
            End If

            sw.Close()
            OPST = False

        Catch ex As Exception
            Throw New Exception("基FD022F2続01 " & ex.Message, ex)

        Finally

            ' The writer is still open only when the Try failed before it was closed.
            If OPST = True Then sw.Close()
            ' The writer appends. A call that writes no rows deletes the file only when it is
            ' still empty, so lines written to it by earlier calls are kept.
            If OUTCNT = 0 AndAlso System.IO.File.Exists(pPATH) = True AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                ' A call that writes nothing to a non-empty file still reaches this branch and
                ' adds 0.
                CHKCNT = CHKCNT + OUTCNT
            End If
            If ODR IsNot Nothing Then ODR.Dispose()

        End Try
        基FD022F2続01 = True
    End Function

    ''' <summary>
    ''' Appends one record per 様式22HF2N row for one insurer, taking the six columns whose names end
    ''' in pINDX, with p行 placed in the key.
    ''' </summary>
    Public Function 基FD022F2続02(ByVal pPATH As String, ByVal pINDX As Integer, ByVal p行 As Integer,
                                   ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String,
                                   ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim ODR As OdbcDataReader = Nothing
        Dim sql As String = ""
        Dim OPST As Boolean = False
        Dim OT As String

        sql = "select "
        sql = sql & " tb1.年度 As tb1_年度"
        sql = sql & ",tb1.都道府県番号 As tb1_都道府県番号"
        sql = sql & ",tb1.保険者番号 As tb1_保険者番号"
        ' pINDX chooses the column set, so pINDX 2 reads H01002, H05602 and so on through H06002.
        ' A value above 99 would produce a three-digit suffix, and any column name that does not
        ' exist fails the query.
        sql = sql & ",tb1.H010" & pINDX.ToString("00") & " As tb1_H010"
        sql = sql & ",tb1.H056" & pINDX.ToString("00") & " As tb1_H056"
        sql = sql & ",tb1.H057" & pINDX.ToString("00") & " As tb1_H057"
        sql = sql & ",tb1.H058" & pINDX.ToString("00") & " As tb1_H058"
        sql = sql & ",tb1.H059" & pINDX.ToString("00") & " As tb1_H059"
        sql = sql & ",tb1.H060" & pINDX.ToString("00") & " As tb1_H060"

        sql = sql & " from 様式22HF2N As tb1 "
        sql = sql & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" _
                  & "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) _
                  & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)

        sql = sql & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD022F2続02 = False

        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        ' The writer appends, as in 基FD022F2続01.
        Dim sw As New System.IO.StreamWriter(pPATH, True, enc)
        OPST = True

        Try

            OUTCNT = 0
            ODR = DBC.ExecuteSql2(sql)
            If ODR.HasRows Then
                Do Until Not ODR.Read
                    Dim dt As Date = CDate(ODR("tb1_年度"))
                    Dim wNENDO As String = ODR("tb1_年度")
                    Dim wKEN As String = ODR("tb1_都道府県番号")
                    Dim OLDHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & ODR("tb1_保険者番号"))
                    If OLDHCD = "0" Then OLDHCD = "" '廃止された

                    Dim wHCD As String = If(OLDHCD <> "", OLDHCD, ODR("tb1_保険者番号"))
                    wHCD = Val(wHCD).ToString("000")
                    ' p行 becomes two digits, so 3 gives "03" and a key starting "2F603".
                    Dim ROW = p行.ToString("00")
                    OT = ""
                    ' The key layout is "2F6", the two-digit row, the two-digit year, the
                    ' two-digit prefecture and the three-digit insurer.
                    OT = OT & """" & "2F6" _
                            & ROW _
                             & dt.ToString("yyyy").Substring(2, 2) _
                             & Val(ODR("tb1_都道府県番号")).ToString("00") _
                             & wHCD _
                             & """"
                    ' Unlike in 基FD022F2国, H010 is always quoted, so an empty value is written as
                    ' "" rather than as an empty field.
                    OT = OT & ",""" & ODR("tb1_H010").ToString().Replace("""", """""") & """"
                    ' These five values are concatenated without Val, so they appear exactly as
                    ' the reader returns them.
                    OT = OT & "," & ODR("tb1_H056")
                    OT = OT & "," & ODR("tb1_H057")
                    OT = OT & "," & ODR("tb1_H058")
                    OT = OT & "," & ODR("tb1_H059")
                    OT = OT & "," & ODR("tb1_H060")
                    sw.WriteLine(CNM_CUT(OT))
                    OUTCNT = OUTCNT + 1

                Loop
            End If

            sw.Close()
            OPST = False

        Catch ex As Exception
            Throw New Exception("基FD022F2続02 " & ex.Message, ex)

        Finally

            If OPST = True Then sw.Close()
            ' As in 基FD022F2続01, an empty result deletes the appended file only when it is
            ' still empty.
            If OUTCNT = 0 AndAlso System.IO.File.Exists(pPATH) = True AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                ' OUTCNT holds only this call's rows because it was reset at the start of the Try.
                CHKCNT = CHKCNT + OUTCNT
            End If
            If ODR IsNot Nothing Then ODR.Dispose()

        End Try
        基FD022F2続02 = True
    End Function

End Class
