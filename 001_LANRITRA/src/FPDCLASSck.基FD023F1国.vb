' Writes one CSV line per insurer for a given year and prefecture number to the file at pPATH,
' using Japanese Shift-JIS (code page 932). It builds a SELECT over two joined form tables,
' filtered by a third table, and runs it through DBC.ExecuteSql2. For each row it maps the insurer
' number through Refer, formats the fields in a fixed column order and passes the line to CNM_CUT
' before writing. It shares OUTCNT and CHKCNT with the rest of the class: OUTCNT is reset on each
' call, a file with no lines is deleted, and otherwise the count is added to CHKCNT. Option Strict
' Off is needed because the code compares reader values with strings and assigns a string to a
' Date through late binding.
Option Strict Off
Option Explicit On

Imports System.Data.Odbc
Partial Public Class FPDCLASSck

    '基本情報 有り
    Public Function 基FD023F1国(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean
        ' Starts as Nothing so the Finally block can tell whether the query ever returned a reader
        ' before disposing it.
        Dim RS As OdbcDataReader = Nothing
        Dim SQLSTR As String = ""
        Dim wOUT As String = ""
        Dim sw As System.IO.StreamWriter = Nothing
        Dim enc As System.Text.Encoding

        ' Every column gets an alias with a tb1_ or tb2_ prefix, and the loop reads columns only
        ' by these aliases. The SELECT order therefore does not have to match the output order,
        ' and it does not: the tb2 columns are placed inside each tb1 group when the line is
        ' built.
        SQLSTR = "select "
        SQLSTR &= " tb1.年度 As tb1_年度"
        SQLSTR &= ",tb1.都道府県番号 As tb1_都道府県番号"
        SQLSTR &= ",tb1.保険者番号 As tb1_保険者番号"
        SQLSTR &= ",tb1.H01001 As tb1_H01001"
        SQLSTR &= ",tb1.H01101 As tb1_H01101"
        SQLSTR &= ",tb1.H01201 As tb1_H01201"
        SQLSTR &= ",tb1.H01301 As tb1_H01301"
        SQLSTR &= ",tb1.H01401 As tb1_H01401"
        SQLSTR &= ",tb1.H01501 As tb1_H01501"
        SQLSTR &= ",tb1.H01601 As tb1_H01601"
        SQLSTR &= ",tb1.H01701 As tb1_H01701"
        SQLSTR &= ",tb1.H01801 As tb1_H01801"
        SQLSTR &= ",tb1.H01901 As tb1_H01901"
        SQLSTR &= ",tb1.H02001 As tb1_H02001"
        SQLSTR &= ",tb1.H02201 As tb1_H02201"
        SQLSTR &= ",tb1.H04101 As tb1_H04101"
        SQLSTR &= ",tb1.H01002 As tb1_H01002"
        SQLSTR &= ",tb1.H01102 As tb1_H01102"
        SQLSTR &= ",tb1.H01202 As tb1_H01202"
        SQLSTR &= ",tb1.H01302 As tb1_H01302"
        SQLSTR &= ",tb1.H01402 As tb1_H01402"
        SQLSTR &= ",tb1.H01502 As tb1_H01502"
        SQLSTR &= ",tb1.H01602 As tb1_H01602"
        SQLSTR &= ",tb1.H01702 As tb1_H01702"
        SQLSTR &= ",tb1.H01802 As tb1_H01802"
        SQLSTR &= ",tb1.H01902 As tb1_H01902"
        SQLSTR &= ",tb1.H02002 As tb1_H02002"
        SQLSTR &= ",tb1.H02202 As tb1_H02202"
        SQLSTR &= ",tb1.H04102 As tb1_H04102"
        SQLSTR &= ",tb1.H01003 As tb1_H01003"
        SQLSTR &= ",tb1.H01103 As tb1_H01103"
        SQLSTR &= ",tb1.H01203 As tb1_H01203"
        SQLSTR &= ",tb1.H01303 As tb1_H01303"
        SQLSTR &= ",tb1.H01403 As tb1_H01403"
        SQLSTR &= ",tb1.H01503 As tb1_H01503"
        SQLSTR &= ",tb1.H01603 As tb1_H01603"
        SQLSTR &= ",tb1.H01703 As tb1_H01703"
        SQLSTR &= ",tb1.H01803 As tb1_H01803"
        SQLSTR &= ",tb1.H01903 As tb1_H01903"
        SQLSTR &= ",tb1.H02003 As tb1_H02003"
        SQLSTR &= ",tb1.H02203 As tb1_H02203"
        SQLSTR &= ",tb1.H04103 As tb1_H04103"
        SQLSTR &= ",tb1.H01004 As tb1_H01004"
        SQLSTR &= ",tb1.H01104 As tb1_H01104"
        SQLSTR &= ",tb1.H01204 As tb1_H01204"
        SQLSTR &= ",tb1.H01304 As tb1_H01304"
        SQLSTR &= ",tb1.H01404 As tb1_H01404"
        SQLSTR &= ",tb1.H01504 As tb1_H01504"
        SQLSTR &= ",tb1.H01604 As tb1_H01604"
        SQLSTR &= ",tb1.H01704 As tb1_H01704"
        SQLSTR &= ",tb1.H01804 As tb1_H01804"
        SQLSTR &= ",tb1.H01904 As tb1_H01904"
        SQLSTR &= ",tb1.H02004 As tb1_H02004"
        SQLSTR &= ",tb1.H02204 As tb1_H02204"
        SQLSTR &= ",tb1.H04104 As tb1_H04104"
        SQLSTR &= ",tb1.H011I As tb1_H011I"
        SQLSTR &= ",tb1.H012I As tb1_H012I"
        SQLSTR &= ",tb1.H013I As tb1_H013I"
        SQLSTR &= ",tb1.H014I As tb1_H014I"
        SQLSTR &= ",tb1.H015I As tb1_H015I"
        SQLSTR &= ",tb1.H016I As tb1_H016I"
        SQLSTR &= ",tb1.H017I As tb1_H017I"
        SQLSTR &= ",tb1.H018I As tb1_H018I"
        SQLSTR &= ",tb1.H019I As tb1_H019I"
        SQLSTR &= ",tb1.H020I As tb1_H020I"
        SQLSTR &= ",tb1.H022I As tb1_H022I"
        SQLSTR &= ",tb2.H05301 As tb2_H05301"
        SQLSTR &= ",tb2.H05401 As tb2_H05401"
        SQLSTR &= ",tb2.H05501 As tb2_H05501"
        SQLSTR &= ",tb2.H05601 As tb2_H05601"
        SQLSTR &= ",tb2.H05701 As tb2_H05701"
        SQLSTR &= ",tb2.H05801 As tb2_H05801"
        SQLSTR &= ",tb2.H05901 As tb2_H05901"
        SQLSTR &= ",tb2.H06001 As tb2_H06001"
        SQLSTR &= ",tb2.H05302 As tb2_H05302"
        SQLSTR &= ",tb2.H05402 As tb2_H05402"
        SQLSTR &= ",tb2.H05502 As tb2_H05502"
        SQLSTR &= ",tb2.H05602 As tb2_H05602"
        SQLSTR &= ",tb2.H05702 As tb2_H05702"
        SQLSTR &= ",tb2.H05802 As tb2_H05802"
        SQLSTR &= ",tb2.H05902 As tb2_H05902"
        SQLSTR &= ",tb2.H06002 As tb2_H06002"
        SQLSTR &= ",tb2.H05303 As tb2_H05303"
        SQLSTR &= ",tb2.H05403 As tb2_H05403"
        SQLSTR &= ",tb2.H05503 As tb2_H05503"
        SQLSTR &= ",tb2.H05603 As tb2_H05603"
        SQLSTR &= ",tb2.H05703 As tb2_H05703"
        SQLSTR &= ",tb2.H05803 As tb2_H05803"
        SQLSTR &= ",tb2.H05903 As tb2_H05903"
        SQLSTR &= ",tb2.H06003 As tb2_H06003"
        SQLSTR &= ",tb2.H05304 As tb2_H05304"
        SQLSTR &= ",tb2.H05404 As tb2_H05404"
        SQLSTR &= ",tb2.H05504 As tb2_H05504"
        SQLSTR &= ",tb2.H05604 As tb2_H05604"
        SQLSTR &= ",tb2.H05704 As tb2_H05704"
        SQLSTR &= ",tb2.H05804 As tb2_H05804"
        SQLSTR &= ",tb2.H05904 As tb2_H05904"
        SQLSTR &= ",tb2.H06004 As tb2_H06004"
        SQLSTR &= ",tb2.H053I As tb2_H053I"
        SQLSTR &= ",tb2.H054I As tb2_H054I"
        SQLSTR &= ",tb2.H055I As tb2_H055I"
        SQLSTR &= ",tb2.H056I As tb2_H056I"
        SQLSTR &= ",tb2.H057I As tb2_H057I"
        SQLSTR &= ",tb2.H058I As tb2_H058I"
        SQLSTR &= ",tb2.H059I As tb2_H059I"
        SQLSTR &= ",tb2.H060I As tb2_H060I"
        ' The inner joins keep only insurers that have a row in both form tables and in 県集計保険者.
        ' tb3 is matched on year and insurer number only, not on prefecture.
        SQLSTR &= " from 様式23HF01 As tb1 "
        SQLSTR &= " inner join 様式23HF012 As tb2 On tb1.年度 = tb2.年度 And tb1.都道府県番号 = tb2.都道府県番号 And tb1.保険者番号 = tb2.保険者番号"
        SQLSTR &= " inner join 県集計保険者 As tb3 On tb1.年度 = tb3.NENDO And tb1.保険者番号 = tb3.HCD"
        ' The year is embedded as a quoted literal with single quotes doubled. The prefecture goes
        ' through Val, so "13" and "13x" both become 13 and text with no leading digits becomes 0.
        ' Insurer number 0 is excluded.
        SQLSTR &= "  where " _
                & " tb3.DIV='K'" _
                & "   and " _
                & "  tb3.集計SEL01=1" _
                & "   and " _
                & "  tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" _
                & "   and " _
                & "  tb1.都道府県番号=" & CStr(Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)) _
                & "   and " _
                & "  tb1.保険者番号<>0 "
        ' The fixed sort keeps the line order of the file stable between runs.
        SQLSTR &= " ORDER BY tb1.年度 ASC , tb1.都道府県番号 ASC , tb1.保険者番号 ASC "

        基FD023F1国 = False

        enc = System.Text.Encoding.GetEncoding(932)
        ' Opened before the Try with append False, so an existing file is overwritten. If opening
        ' fails, the exception leaves the method unwrapped and the Finally cleanup is never
        ' reached.
        sw = New System.IO.StreamWriter(pPATH, False, enc)
        Try
            ' The count is reset here because the Finally block uses it to decide between deleting
            ' the file and adding to CHKCNT.
            OUTCNT = 0
            RS = DBC.ExecuteSql2(SQLSTR)
            ' With no rows the writer is just closed, OUTCNT stays 0, and Finally deletes the
            ' empty file.
            If RS.HasRows Then
                Do Until Not RS.Read
                    ' The year string is converted to a Date by late binding, so it must parse as
                    ' a date or an exception is raised. Only its two-digit year is used below; for
                    ' example, a date in 2019 gives 19.
                    Dim wｹﾝｼｭｭｹｲﾋｮｳ_日付 As Date = pﾈﾝﾄﾞ

                    'マスター変換有り
                    Dim 保険者番号CNV As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & RS("tb1_保険者番号")) '保険者番号
                    If 保険者番号CNV = "0" Then
                        保険者番号CNV = ""
                    End If
                    保険者番号CNV = If(保険者番号CNV <> "", 保険者番号CNV, RS("tb1_保険者番号"))

                    ' Each line starts with three code fields. Four groups follow, with suffixes
                    ' 01 to 04. Each group holds a quoted text field, eleven tb1 numbers (H011 to
                    ' H020 and H022), eight tb2 numbers (H053 to H060) and tb1 H041. The line ends
                    ' with eleven tb1 and eight tb2 columns ending in I.
                    wOUT = ""
                    ' The year goes through Val and then the "00" format, so "19" stays "19" and
                    ' "05" stays "05".
                    wOUT &= Val(wｹﾝｼｭｭｹｲﾋｮｳ_日付.ToString("yy")).ToString("00")
                    wOUT &= "," & Val(RS("tb1_都道府県番号")).ToString("00")
                    ' Val drops leading zeros and "000" pads back to three digits, so "7" gives
                    ' "007" and "0012" gives "012". A longer number keeps all its digits, and text
                    ' with no leading digits gives "000".
                    wOUT &= "," & Val(保険者番号CNV).ToString("000")
                    ' A text field is wrapped in double quotes only when it is non-empty; an empty
                    ' value leaves an empty field between the commas.
                    wOUT &= "," & If(RS("tb1_H01001") <> "", """" & RS("tb1_H01001") & """", "")
                    ' Numeric fields go through Val and CStr, so an empty or non-numeric value is
                    ' written as 0 and "12.50" is written as 12.5.
                    wOUT &= "," & CStr(Val(RS("tb1_H01101")))
                    wOUT &= "," & CStr(Val(RS("tb1_H01201")))
                    wOUT &= "," & CStr(Val(RS("tb1_H01301")))
                    wOUT &= "," & CStr(Val(RS("tb1_H01401")))
                    wOUT &= "," & CStr(Val(RS("tb1_H01501")))
                    wOUT &= "," & CStr(Val(RS("tb1_H01601")))
                    wOUT &= "," & CStr(Val(RS("tb1_H01701")))
                    wOUT &= "," & CStr(Val(RS("tb1_H01801")))
                    wOUT &= "," & CStr(Val(RS("tb1_H01901")))
                    wOUT &= "," & CStr(Val(RS("tb1_H02001")))
                    wOUT &= "," & CStr(Val(RS("tb1_H02201")))
                    ' The tb2 values for this group sit between tb1 H022 and tb1 H041. This
                    ' follows the file layout, not the SELECT order.
                    wOUT &= "," & CStr(Val(RS("tb2_H05301")))
                    wOUT &= "," & CStr(Val(RS("tb2_H05401")))
                    wOUT &= "," & CStr(Val(RS("tb2_H05501")))
                    wOUT &= "," & CStr(Val(RS("tb2_H05601")))
                    wOUT &= "," & CStr(Val(RS("tb2_H05701")))
                    wOUT &= "," & CStr(Val(RS("tb2_H05801")))
                    wOUT &= "," & CStr(Val(RS("tb2_H05901")))
                    wOUT &= "," & CStr(Val(RS("tb2_H06001")))
                    ' H041 closes the first group. The same pattern repeats for suffixes 02, 03
                    ' and 04.
                    wOUT &= "," & CStr(Val(RS("tb1_H04101")))
                    wOUT &= "," & If(RS("tb1_H01002") <> "", """" & RS("tb1_H01002") & """", "")
                    wOUT &= "," & CStr(Val(RS("tb1_H01102")))
                    wOUT &= "," & CStr(Val(RS("tb1_H01202")))
                    wOUT &= "," & CStr(Val(RS("tb1_H01302")))
                    wOUT &= "," & CStr(Val(RS("tb1_H01402")))
                    wOUT &= "," & CStr(Val(RS("tb1_H01502")))
                    wOUT &= "," & CStr(Val(RS("tb1_H01602")))
                    wOUT &= "," & CStr(Val(RS("tb1_H01702")))
                    wOUT &= "," & CStr(Val(RS("tb1_H01802")))
                    wOUT &= "," & CStr(Val(RS("tb1_H01902")))
                    wOUT &= "," & CStr(Val(RS("tb1_H02002")))
                    wOUT &= "," & CStr(Val(RS("tb1_H02202")))
                    wOUT &= "," & CStr(Val(RS("tb2_H05302")))
                    wOUT &= "," & CStr(Val(RS("tb2_H05402")))
                    wOUT &= "," & CStr(Val(RS("tb2_H05502")))
                    wOUT &= "," & CStr(Val(RS("tb2_H05602")))
                    wOUT &= "," & CStr(Val(RS("tb2_H05702")))
                    wOUT &= "," & CStr(Val(RS("tb2_H05802")))
                    wOUT &= "," & CStr(Val(RS("tb2_H05902")))
                    wOUT &= "," & CStr(Val(RS("tb2_H06002")))
                    wOUT &= "," & CStr(Val(RS("tb1_H04102")))
                    wOUT &= "," & If(RS("tb1_H01003") <> "", """" & RS("tb1_H01003") & """", "")
                    wOUT &= "," & CStr(Val(RS("tb1_H01103")))
                    wOUT &= "," & CStr(Val(RS("tb1_H01203")))
                    wOUT &= "," & CStr(Val(RS("tb1_H01303")))
                    wOUT &= "," & CStr(Val(RS("tb1_H01403")))
                    wOUT &= "," & CStr(Val(RS("tb1_H01503")))
                    wOUT &= "," & CStr(Val(RS("tb1_H01603")))
                    wOUT &= "," & CStr(Val(RS("tb1_H01703")))
                    wOUT &= "," & CStr(Val(RS("tb1_H01803")))
                    wOUT &= "," & CStr(Val(RS("tb1_H01903")))
                    wOUT &= "," & CStr(Val(RS("tb1_H02003")))
                    wOUT &= "," & CStr(Val(RS("tb1_H02203")))
                    wOUT &= "," & CStr(Val(RS("tb2_H05303")))
                    wOUT &= "," & CStr(Val(RS("tb2_H05403")))
                    wOUT &= "," & CStr(Val(RS("tb2_H05503")))
                    wOUT &= "," & CStr(Val(RS("tb2_H05603")))
                    wOUT &= "," & CStr(Val(RS("tb2_H05703")))
                    wOUT &= "," & CStr(Val(RS("tb2_H05803")))
                    wOUT &= "," & CStr(Val(RS("tb2_H05903")))
                    wOUT &= "," & CStr(Val(RS("tb2_H06003")))
                    wOUT &= "," & CStr(Val(RS("tb1_H04103")))
                    wOUT &= "," & If(RS("tb1_H01004") <> "", """" & RS("tb1_H01004") & """", "")
                    wOUT &= "," & CStr(Val(RS("tb1_H01104")))
                    wOUT &= "," & CStr(Val(RS("tb1_H01204")))
                    wOUT &= "," & CStr(Val(RS("tb1_H01304")))
                    wOUT &= "," & CStr(Val(RS("tb1_H01404")))
                    wOUT &= "," & CStr(Val(RS("tb1_H01504")))
                    wOUT &= "," & CStr(Val(RS("tb1_H01604")))
                    wOUT &= "," & CStr(Val(RS("tb1_H01704")))
                    wOUT &= "," & CStr(Val(RS("tb1_H01804")))
                    wOUT &= "," & CStr(Val(RS("tb1_H01904")))
                    wOUT &= "," & CStr(Val(RS("tb1_H02004")))
                    wOUT &= "," & CStr(Val(RS("tb1_H02204")))
                    wOUT &= "," & CStr(Val(RS("tb2_H05304")))
                    wOUT &= "," & CStr(Val(RS("tb2_H05404")))
                    wOUT &= "," & CStr(Val(RS("tb2_H05504")))
                    wOUT &= "," & CStr(Val(RS("tb2_H05604")))
                    wOUT &= "," & CStr(Val(RS("tb2_H05704")))
                    wOUT &= "," & CStr(Val(RS("tb2_H05804")))
                    wOUT &= "," & CStr(Val(RS("tb2_H05904")))
                    wOUT &= "," & CStr(Val(RS("tb2_H06004")))
                    wOUT &= "," & CStr(Val(RS("tb1_H04104")))
                    wOUT &= "," & CStr(Val(RS("tb1_H011I")))
                    wOUT &= "," & CStr(Val(RS("tb1_H012I")))
                    wOUT &= "," & CStr(Val(RS("tb1_H013I")))
                    wOUT &= "," & CStr(Val(RS("tb1_H014I")))
                    wOUT &= "," & CStr(Val(RS("tb1_H015I")))
                    wOUT &= "," & CStr(Val(RS("tb1_H016I")))
                    wOUT &= "," & CStr(Val(RS("tb1_H017I")))
                    wOUT &= "," & CStr(Val(RS("tb1_H018I")))
                    wOUT &= "," & CStr(Val(RS("tb1_H019I")))
                    wOUT &= "," & CStr(Val(RS("tb1_H020I")))
                    wOUT &= "," & CStr(Val(RS("tb1_H022I")))
                    wOUT &= "," & CStr(Val(RS("tb2_H053I")))
                    wOUT &= "," & CStr(Val(RS("tb2_H054I")))
                    wOUT &= "," & CStr(Val(RS("tb2_H055I")))
                    wOUT &= "," & CStr(Val(RS("tb2_H056I")))
                    wOUT &= "," & CStr(Val(RS("tb2_H057I")))
                    wOUT &= "," & CStr(Val(RS("tb2_H058I")))
                    wOUT &= "," & CStr(Val(RS("tb2_H059I")))
                    wOUT &= "," & CStr(Val(RS("tb2_H060I")))
                    ' Whatever CNM_CUT returns for the whole line is what gets written. OUTCNT
                    ' counts written lines, so it drives the delete-or-count choice in Finally.
                    sw.WriteLine(CNM_CUT(wOUT))
                    OUTCNT += 1
                Loop
            End If
            ' Setting sw to Nothing after closing makes the Finally check skip a second close on
            ' the normal path.
            sw.Close()
            sw = Nothing

            基FD023F1国 = True
            ' Exit Function still runs the Finally block, so the count update and reader disposal
            ' happen on success too.
            Exit Function
        Catch ex As Exception
            ' The message is prefixed with the method name and the original exception is kept as
            ' the inner exception. Callers therefore see either True or an exception.
            Throw New Exception("基FD023F1国 " & ex.Message, ex)
        Finally
            ' Reached with sw still set only when an exception left the writer open; closing it
            ' flushes any lines already written.
            If sw IsNot Nothing Then
                sw.Close()
            End If
            ' A file with no lines is removed, including after a failure before the first row.
            ' Otherwise OUTCNT is added to CHKCNT, even when an exception came after some lines,
            ' and the partial file is kept.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            ' The reader is disposed whether the loop finished or threw, and it is skipped when
            ' ExecuteSql2 never returned one.
            If RS IsNot Nothing Then
                RS.Dispose()
            End If
        End Try
    End Function

End Class
