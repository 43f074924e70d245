' Copies edited rows from the shared work array 様式24HF032WK back into table 様式24HF032, and exports
' one year/prefecture/insurer record from 様式24HF03N or 様式24HF032N as quoted-key CSV lines.
' 基024F32国入 walks the array column by column and issues one UPDATE per row that passes a CONTL
' check and has its field 3 set to 1. The three 基FD024F3続 exporters each take a pINDX, which picks
' a numbered set of columns, and a p行 that goes into the line key. Each exporter appends Shift_JIS
' (code page 932) text to pPATH. The exporters share OUTCNT, the count for the current call, and
' add it to CHKCNT unless they delete an output file that is still empty.
Imports System.IO

Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Running total of lines written by the three exporters across calls; nothing in this file
    ''' resets it.
    ''' </summary>
    Public CHKCNT%

    ''' <summary>
    ''' Returns False only when the work array is Nothing, and True after the loop ends normally;
    ''' any failure is rethrown with the method name prefixed.
    ''' </summary>
    Function 基024F32国入(pﾈﾝﾄﾞ As String) As Boolean
        基024F32国入 = False
        Try
            If 様式24HF032WK Is Nothing = True Then
                Return False
            End If
            Dim SQLS As String = ""
            ' The second array dimension indexes rows and the first indexes fields, so KENSUU
            ' selects one row and the constants 0 to 88 select its fields.
            For KENSUU = 0 To 様式24HF032WK.GetLength(1) - 1
                ' The loop stops at the first row whose field 0 is Nothing or whose field 1 is
                ' empty, so filled rows after such a gap are never written.
                If 様式24HF032WK(0, KENSUU) Is Nothing = True Then
                    Exit For
                End If
                If 様式24HF032WK(1, KENSUU) = "" Then
                    Exit For
                End If
                If 様式24HF032WK(0, KENSUU) Is Nothing = True Then
                    Exit For
                End If
                If 様式24HF032WK(1, KENSUU) = "" Then
                    Exit For
                End If
                ' A row is updated only when ワーク参照2 returns 1 for the CONTL key built from the
                ' parsed year (yyyyMMdd), Val of field 1 and Val of field 2, and field 3 equals 1;
                ' other rows are skipped silently. Date.Parse throws on an unparsable pﾈﾝﾄﾞ, and
                ' that ends the whole call.
                If ワーク参照2("CONTL", "SEL", "NENDO='" & Date.Parse(pﾈﾝﾄﾞ).ToString("yyyyMMdd") & "' AND TCD=" & Val(様式24HF032WK(1, KENSUU)) & " AND HCD=" & Val(様式24HF032WK(2, KENSUU)), 0) = 1 And 様式24HF032WK(3, KENSUU) = 1 Then
                    ' The first SET item must not have a leading comma, so カンマ starts empty and
                    ' becomes "," after the first column is added.
                    Dim カンマ As String = ""
                    カンマ = ""
                    SQLS = ""
                    SQLS = SQLS & "UPDATE 様式24HF032"
                    SQLS = SQLS & "   SET "
                    ' Fields map in four blocks of 21, one per column suffix 01 to 04. H111, H118,
                    ' H119 and H120 come from fields 9 to 12 and H091 through H110 from fields 17
                    ' to 24, each plus 21 per block. For example, suffix 03 takes H11103 from
                    ' field 9 + 42 = 51.
                    SQLS = SQLS & カンマ & "H11101 = " & Val(様式24HF032WK(9, KENSUU))
                    カンマ = ","
                    SQLS = SQLS & カンマ & "H11801 = " & Val(様式24HF032WK(10, KENSUU))
                    カンマ = ","
                    SQLS = SQLS & カンマ & "H11901 = " & Val(様式24HF032WK(11, KENSUU))
                    カンマ = ","
                    SQLS = SQLS & カンマ & "H12001 = " & Val(様式24HF032WK(12, KENSUU))
                    カンマ = ","
                    SQLS = SQLS & カンマ & "H09101 = " & Val(様式24HF032WK(17, KENSUU))
                    カンマ = ","
                    SQLS = SQLS & カンマ & "H09801 = " & Val(様式24HF032WK(18, KENSUU))
                    カンマ = ","
                    SQLS = SQLS & カンマ & "H09901 = " & Val(様式24HF032WK(19, KENSUU))
                    カンマ = ","
                    SQLS = SQLS & カンマ & "H10001 = " & Val(様式24HF032WK(20, KENSUU))
                    カンマ = ","
                    SQLS = SQLS & カンマ & "H10101 = " & Val(様式24HF032WK(21, KENSUU))
                    カンマ = ","
                    SQLS = SQLS & カンマ & "H10801 = " & Val(様式24HF032WK(22, KENSUU))
                    カンマ = ","
                    SQLS = SQLS & カンマ & "H10901 = " & Val(様式24HF032WK(23, KENSUU))
                    カンマ = ","
                    SQLS = SQLS & カンマ & "H11001 = " & Val(様式24HF032WK(24, KENSUU))
                    カンマ = ","
                    SQLS = SQLS & カンマ & "H11102 = " & Val(様式24HF032WK(30, KENSUU))
                    カンマ = ","
                    SQLS = SQLS & カンマ & "H11802 = " & Val(様式24HF032WK(31, KENSUU))
                    カンマ = ","
                    SQLS = SQLS & カンマ & "H11902 = " & Val(様式24HF032WK(32, KENSUU))
                    カンマ = ","
                    SQLS = SQLS & カンマ & "H12002 = " & Val(様式24HF032WK(33, KENSUU))
                    カンマ = ","
                    SQLS = SQLS & カンマ & "H09102 = " & Val(様式24HF032WK(38, KENSUU))
                    カンマ = ","
                    SQLS = SQLS & カンマ & "H09802 = " & Val(様式24HF032WK(39, KENSUU))
                    カンマ = ","
                    SQLS = SQLS & カンマ & "H09902 = " & Val(様式24HF032WK(40, KENSUU))
                    カンマ = ","
                    SQLS = SQLS & カンマ & "H10002 = " & Val(様式24HF032WK(41, KENSUU))
                    カンマ = ","
                    SQLS = SQLS & カンマ & "H10102 = " & Val(様式24HF032WK(42, KENSUU))
                    カンマ = ","
                    SQLS = SQLS & カンマ & "H10802 = " & Val(様式24HF032WK(43, KENSUU))
                    カンマ = ","
                    SQLS = SQLS & カンマ & "H10902 = " & Val(様式24HF032WK(44, KENSUU))
                    カンマ = ","
                    SQLS = SQLS & カンマ & "H11002 = " & Val(様式24HF032WK(45, KENSUU))
                    カンマ = ","
                    SQLS = SQLS & カンマ & "H11103 = " & Val(様式24HF032WK(51, KENSUU))
                    カンマ = ","
                    SQLS = SQLS & カンマ & "H11803 = " & Val(様式24HF032WK(52, KENSUU))
                    カンマ = ","
                    SQLS = SQLS & カンマ & "H11903 = " & Val(様式24HF032WK(53, KENSUU))
                    カンマ = ","
                    SQLS = SQLS & カンマ & "H12003 = " & Val(様式24HF032WK(54, KENSUU))
                    カンマ = ","
                    SQLS = SQLS & カンマ & "H09103 = " & Val(様式24HF032WK(59, KENSUU))
                    カンマ = ","
                    SQLS = SQLS & カンマ & "H09803 = " & Val(様式24HF032WK(60, KENSUU))
                    カンマ = ","
                    SQLS = SQLS & カンマ & "H09903 = " & Val(様式24HF032WK(61, KENSUU))
                    カンマ = ","
                    SQLS = SQLS & カンマ & "H10003 = " & Val(様式24HF032WK(62, KENSUU))
                    カンマ = ","
                    SQLS = SQLS & カンマ & "H10103 = " & Val(様式24HF032WK(63, KENSUU))
                    カンマ = ","
                    SQLS = SQLS & カンマ & "H10803 = " & Val(様式24HF032WK(64, KENSUU))
                    カンマ = ","
                    SQLS = SQLS & カンマ & "H10903 = " & Val(様式24HF032WK(65, KENSUU))
                    カンマ = ","
                    SQLS = SQLS & カンマ & "H11003 = " & Val(様式24HF032WK(66, KENSUU))
                    カンマ = ","
                    SQLS = SQLS & カンマ & "H11104 = " & Val(様式24HF032WK(72, KENSUU))
                    カンマ = ","
                    SQLS = SQLS & カンマ & "H11804 = " & Val(様式24HF032WK(73, KENSUU))
                    カンマ = ","
                    SQLS = SQLS & カンマ & "H11904 = " & Val(様式24HF032WK(74, KENSUU))
                    カンマ = ","
                    SQLS = SQLS & カンマ & "H12004 = " & Val(様式24HF032WK(75, KENSUU))
                    カンマ = ","
                    SQLS = SQLS & カンマ & "H09104 = " & Val(様式24HF032WK(80, KENSUU))
                    カンマ = ","
                    SQLS = SQLS & カンマ & "H09804 = " & Val(様式24HF032WK(81, KENSUU))
                    カンマ = ","
                    SQLS = SQLS & カンマ & "H09904 = " & Val(様式24HF032WK(82, KENSUU))
                    カンマ = ","
                    SQLS = SQLS & カンマ & "H10004 = " & Val(様式24HF032WK(83, KENSUU))
                    カンマ = ","
                    SQLS = SQLS & カンマ & "H10104 = " & Val(様式24HF032WK(84, KENSUU))
                    カンマ = ","
                    SQLS = SQLS & カンマ & "H10804 = " & Val(様式24HF032WK(85, KENSUU))
                    カンマ = ","
                    SQLS = SQLS & カンマ & "H10904 = " & Val(様式24HF032WK(86, KENSUU))
                    カンマ = ","
                    SQLS = SQLS & カンマ & "H11004 = " & Val(様式24HF032WK(87, KENSUU))
                    カンマ = ","
                    ' Val turns every value into a number, so text that is not numeric goes in as
                    ' 0, and "12a" goes in as 12.
                    SQLS = SQLS & カンマ & "入力フラグ = " & Val(様式24HF032WK(88, KENSUU))
                    カンマ = ","
                    SQLS = SQLS & " WHERE "
                    ' The UPDATE matches the raw pﾈﾝﾄﾞ text with its quotes doubled, while the
                    ' CONTL check used the reparsed date, so both forms must name the same year
                    ' row.
                    SQLS = SQLS & "年度 = '" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
                    SQLS = SQLS & " AND 都道府県番号 = " & Val(様式24HF032WK(1, KENSUU))
                    SQLS = SQLS & " AND 保険者番号 = " & Val(様式24HF032WK(2, KENSUU))
                    ' Each UPDATE runs on its own, so rows executed before a later failure are not
                    ' undone by this method.
                    Dim RET As Integer = DBC.ExecuteSql5(SQLS)
                End If
            Next
            基024F32国入 = True
            Exit Function
        Catch ex As Exception
            ' Wrapping keeps the original exception as InnerException and adds the method name to
            ' the message.
            Throw New Exception("基024F32国入 " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Appends one CSV line per matching row to pPATH. It returns True whenever no exception
    ''' escapes, including when nothing was found and the empty file was deleted.
    ''' </summary>
    Function 基FD024F3続01(pPATH As String, pINDX%, p行%, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        ' Shared pattern of the three exporters: build a query for one key, open pPATH for append,
        ' write one line per row, then either delete the file if it is still empty or add this
        ' call's count to CHKCNT.
        Dim mdr As Odbc.OdbcDataReader = Nothing
        Dim strsql As String = ""
        Dim 保険者番号WK As String
        Dim ｼﾞﾄﾞｳ行 As Integer
        Dim 行データ As String = ""
        Dim OPENflg As Boolean = False

        strsql = "select "
        strsql = strsql & " tb1.年度 As tb1_年度"
        strsql = strsql & ",tb1.都道府県番号 As tb1_都道府県番号"
        strsql = strsql & ",tb1.保険者番号 As tb1_保険者番号"
        ' pINDX picks the column set by a two-digit suffix (pINDX 3 reads H01003 and so on). The
        ' aliases drop the suffix, so the row-reading code does not depend on pINDX.
        strsql = strsql & ",tb1.H010" & pINDX.ToString("00") & " As tb1_H010"
        strsql = strsql & ",tb1.H071" & pINDX.ToString("00") & " As tb1_H071"
        strsql = strsql & ",tb1.H078" & pINDX.ToString("00") & " As tb1_H078"
        strsql = strsql & ",tb1.H079" & pINDX.ToString("00") & " As tb1_H079"
        strsql = strsql & ",tb1.H080" & pINDX.ToString("00") & " As tb1_H080"

        strsql = strsql & " from 様式24HF03N As tb1 "
        ' Prefecture and insurer numbers go through Val, so a non-numeric argument becomes 0 and
        ' matches key 0 rather than failing.
        strsql = strsql & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)

        strsql = strsql & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD024F3続01 = False

        ' Code page 932 is Shift_JIS, so the Japanese text in the file is written in that
        ' encoding, not UTF-8.
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim objSWF As System.IO.StreamWriter

        ' The writer opens in append mode before the Try block. If opening fails, the exception
        ' escapes without the method-name prefix and the Finally cleanup does not run.
        objSWF = New System.IO.StreamWriter(pPATH, True, enc)
        OPENflg = True

        Try
            ' OUTCNT is reset here and counts only this call's lines, which the Finally block
            ' relies on.
            OUTCNT = 0
            mdr = DBC.ExecuteSql2(strsql)
            If mdr.HasRows Then
                Do While (mdr.Read())

                    ' The year column must convert with CDate. Only the last two digits of its
                    ' four-digit year are used in the key.
                    Dim NENDO As DateTime = CDate(mdr("tb1_年度"))

                    Dim 年度 As String = mdr("tb1_年度")
                    Dim 都道府県 As String = mdr("tb1_都道府県番号")
                    保険者番号WK = Refer("保険者マスタ", "OLDHCD", "HCD=" & mdr("tb1_保険者番号"))
                    If 保険者番号WK = "0" Then
                        保険者番号WK = ""
                    End If
                    ' The number is padded to at least three digits, so 7 becomes "007", while a
                    ' four-digit value keeps four digits and lengthens the key.
                    Dim 保険者番号 As String = Val(If(保険者番号WK <> "", 保険者番号WK, mdr("tb1_保険者番号"))).ToString("000")



                    ｼﾞﾄﾞｳ行 = p行
                    ' The key is "4F7", then p行 in two digits, the two-digit year, the two-digit
                    ' prefecture and the insurer number. For example, p行 5, prefecture 13 and
                    ' insurer 7 give "4F705", the year digits, then "13007". Every row in one call
                    ' gets the same p行.
                    Dim Wｼﾞﾄﾞｳ行 As String = ｼﾞﾄﾞｳ行.ToString("00")

                    行データ = ""
                    行データ = 行データ & """" & "4F7" & Wｼﾞﾄﾞｳ行 & NENDO.ToString("yyyy").Substring(2, 2) & Val(mdr("tb1_都道府県番号")).ToString("00") & 保険者番号 & """"

                    行データ = 行データ & "," & """" & mdr("tb1_H010") & """"
                    行データ = 行データ & "," & mdr("tb1_H071")
                    行データ = 行データ & "," & mdr("tb1_H078")
                    行データ = 行データ & "," & mdr("tb1_H079")
                    行データ = 行データ & "," & mdr("tb1_H080")

                    ' The line is counted only after WriteLine returns, so OUTCNT matches the
                    ' lines handed to the writer even if a later row fails.
                    objSWF.WriteLine(CNM_CUT(行データ))
                    OUTCNT += 1
                Loop
            End If
            ' Closing here and clearing OPENflg keeps the Finally block from closing the writer
            ' again on the normal path.
            objSWF.Close()
            OPENflg = False
        Catch ex As Exception
            Throw New Exception("基FD024F3続01 " & ex.Message, ex)
        Finally
            ' This close runs only when an exception left the writer open, so a partly written
            ' file is still flushed and released.
            If OPENflg = True Then
                objSWF.Close()
            End If
            ' The file is opened for append, so when this call writes no rows the file is
            ' deleted only if it is empty, keeping lines earlier calls appended to the same path.
            ' Otherwise this call's rows are added to CHKCNT.
            If OUTCNT = 0 AndAlso File.Exists(pPATH) = True AndAlso (New FileInfo(pPATH)).Length = 0 Then
                File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If

            ' mdr stays Nothing if ExecuteSql2 threw, so the check avoids a second exception
            ' inside Finally.
            If mdr IsNot Nothing Then
                mdr.Dispose()
            End If
        End Try
        基FD024F3続01 = True
    End Function

    ''' <summary>
    ''' Same flow as 基FD024F3続01, but it reads 様式24HF032N and writes a literal 0 in place of the
    ''' quoted text column, followed by the four H111/H118/H119/H120 values for the chosen suffix.
    ''' </summary>
    Function 基FD024F3続02(pPATH As String, pINDX%, p行%, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim mdr As Odbc.OdbcDataReader = Nothing
        Dim strsql As String = ""
        Dim 保険者番号WK As String
        Dim ｼﾞﾄﾞｳ行 As Integer
        Dim 行データ As String = ""
        Dim OPENflg As Boolean = False

        strsql = "select "
        strsql = strsql & " tb1.年度 As tb1_年度"
        strsql = strsql & ",tb1.都道府県番号 As tb1_都道府県番号"
        strsql = strsql & ",tb1.保険者番号 As tb1_保険者番号"
        ' pINDX 12, for example, reads H11112, H11812, H11912 and H12012.
        strsql = strsql & ",tb1.H111" & pINDX.ToString("00") & " As tb1_H111"
        strsql = strsql & ",tb1.H118" & pINDX.ToString("00") & " As tb1_H118"
        strsql = strsql & ",tb1.H119" & pINDX.ToString("00") & " As tb1_H119"
        strsql = strsql & ",tb1.H120" & pINDX.ToString("00") & " As tb1_H120"

        ' This is the only exporter that reads 様式24HF032N, the view of the table 基024F32国入
        ' updates; the other two read 様式24HF03N.
        strsql = strsql & " from 様式24HF032N As tb1 "
        strsql = strsql & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)

        strsql = strsql & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD024F3続02 = False

        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim objSWF As System.IO.StreamWriter

        objSWF = New System.IO.StreamWriter(pPATH, True, enc)
        OPENflg = True


        Try
            OUTCNT = 0
            mdr = DBC.ExecuteSql2(strsql)
            If mdr.HasRows Then
                Do While (mdr.Read())

                    Dim NENDO As DateTime = CDate(mdr("tb1_年度"))

                    Dim 年度 As String = mdr("tb1_年度")
                    Dim 都道府県 As String = mdr("tb1_都道府県番号")
                    保険者番号WK = Refer("保険者マスタ", "OLDHCD", "HCD=" & mdr("tb1_保険者番号"))
                    If 保険者番号WK = "0" Then
                        保険者番号WK = ""
                    End If
                    Dim 保険者番号 As String = Val(If(保険者番号WK <> "", 保険者番号WK, mdr("tb1_保険者番号"))).ToString("000")



                    ｼﾞﾄﾞｳ行 = p行
                    Dim Wｼﾞﾄﾞｳ行 As String = ｼﾞﾄﾞｳ行.ToString("00")

                    行データ = ""
                    行データ = 行データ & """" & "4F7" & Wｼﾞﾄﾞｳ行 & NENDO.ToString("yyyy").Substring(2, 2) & Val(mdr("tb1_都道府県番号")).ToString("00") & 保険者番号 & """"
                    行データ = 行データ & "," & 0

                    行データ = 行データ & "," & mdr("tb1_H111")
                    行データ = 行データ & "," & mdr("tb1_H118")
                    行データ = 行データ & "," & mdr("tb1_H119")
                    行データ = 行データ & "," & mdr("tb1_H120")

                    ' Lines go to the same appended file as the other exporters when given the
                    ' same pPATH, so the order of calls sets the order of lines.
                    objSWF.WriteLine(CNM_CUT(行データ))
                    OUTCNT += 1
                Loop
            End If
            objSWF.Close()
            OPENflg = False
        Catch ex As Exception
            Throw New Exception("基FD024F3続02 " & ex.Message, ex)
        Finally
            If OPENflg = True Then
                objSWF.Close()
            End If
            ' Because the file is opened for append, a call that finds no rows leaves lines from
            ' earlier calls in place and deletes the file only if it has no content at all.
            If OUTCNT = 0 AndAlso File.Exists(pPATH) = True AndAlso (New FileInfo(pPATH)).Length = 0 Then
                File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If

            If mdr IsNot Nothing Then
                mdr.Dispose()
            End If
        End Try
        基FD024F3続02 = True
    End Function

    ''' <summary>
    ''' Like 基FD024F3続02 but reading H081/H088/H089/H090 from 様式24HF03N. Fix truncates each value
    ''' toward zero before writing, so 12.7 becomes 12 and -12.7 becomes -12, and a null column
    ''' makes Fix throw.
    ''' </summary>
    Function 基FD024F3続03(pPATH As String, pINDX%, p行%, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim mdr As Odbc.OdbcDataReader = Nothing
        Dim strsql As String = ""
        Dim 保険者番号WK As String
        Dim ｼﾞﾄﾞｳ行 As Integer
        Dim 行データ As String = ""
        Dim OPENflg As Boolean = False

        strsql = "select "
        strsql = strsql & " tb1.年度 As tb1_年度"
        strsql = strsql & ",tb1.都道府県番号 As tb1_都道府県番号"
        strsql = strsql & ",tb1.保険者番号 As tb1_保険者番号"
        ' The suffix comes from pINDX as in the other exporters, e.g. pINDX 1 reads H08101 through
        ' H09001.
        strsql = strsql & ",tb1.H081" & pINDX.ToString("00") & " As tb1_H081"
        strsql = strsql & ",tb1.H088" & pINDX.ToString("00") & " As tb1_H088"
        strsql = strsql & ",tb1.H089" & pINDX.ToString("00") & " As tb1_H089"
        strsql = strsql & ",tb1.H090" & pINDX.ToString("00") & " As tb1_H090"

        ' The key columns and ORDER BY match the other exporters, so each exporter returns the
        ' rows for one key in the same order.
        strsql = strsql & " from 様式24HF03N As tb1 "
        strsql = strsql & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)

        strsql = strsql & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD024F3続03 = False

        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim objSWF As System.IO.StreamWriter

        objSWF = New System.IO.StreamWriter(pPATH, True, enc)
        OPENflg = True


        Try
            OUTCNT = 0
            mdr = DBC.ExecuteSql2(strsql)
            If mdr.HasRows Then
                Do While (mdr.Read())

                    Dim NENDO As DateTime = CDate(mdr("tb1_年度"))

                    Dim 年度 As String = mdr("tb1_年度")
                    Dim 都道府県 As String = mdr("tb1_都道府県番号")
                    保険者番号WK = Refer("保険者マスタ", "OLDHCD", "HCD=" & mdr("tb1_保険者番号"))
                    If 保険者番号WK = "0" Then
                        保険者番号WK = ""
                    End If
                    Dim 保険者番号 As String = Val(If(保険者番号WK <> "", 保険者番号WK, mdr("tb1_保険者番号"))).ToString("000")



                    ｼﾞﾄﾞｳ行 = p行
                    Dim Wｼﾞﾄﾞｳ行 As String = ｼﾞﾄﾞｳ行.ToString("00")

                    行データ = ""
                    行データ = 行データ & """" & "4F7" & Wｼﾞﾄﾞｳ行 & NENDO.ToString("yyyy").Substring(2, 2) & Val(mdr("tb1_都道府県番号")).ToString("00") & 保険者番号 & """"

                    行データ = 行データ & "," & 0
                    行データ = 行データ & "," & Fix(mdr("tb1_H081"))
                    行データ = 行データ & "," & Fix(mdr("tb1_H088"))
                    行データ = 行データ & "," & Fix(mdr("tb1_H089"))
                    行データ = 行データ & "," & Fix(mdr("tb1_H090"))

                    ' CNM_CUT receives the finished line, including the quoted key, before it is
                    ' written.
                    objSWF.WriteLine(CNM_CUT(行データ))
                    OUTCNT += 1
                Loop
            End If
            objSWF.Close()
            OPENflg = False
        Catch ex As Exception
            Throw New Exception("基FD024F3続03 " & ex.Message, ex)
        Finally
            If OPENflg = True Then
                objSWF.Close()
            End If
            ' If a row fails midway, OUTCNT still holds the lines already written, and they are
            ' added to CHKCNT before the wrapped exception leaves the method.
            If OUTCNT = 0 AndAlso File.Exists(pPATH) = True AndAlso (New FileInfo(pPATH)).Length = 0 Then
                File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If

            If mdr IsNot Nothing Then
                mdr.Dispose()
            End If
        End Try
        基FD024F3続03 = True
    End Function


End Class
