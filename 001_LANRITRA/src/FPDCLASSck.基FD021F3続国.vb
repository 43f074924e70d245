' Exports one CSV file for a year and prefecture by joining 様式21HF3N with 様式21HF32N on year,
' prefecture number and insurer number, keeping only insurers that 県集計保険者 marks with DIV 'K' and
' 集計SEL01 = 1. Each result row becomes one line: a two-digit year, a two-digit prefecture number
' and a three-digit insurer code, then four groups of one quoted text field and sixteen numbers,
' then 入力フラグ. The class members DBC, Refer and CNM_CUT are used here. OUTCNT is reset and then
' added to CHKCNT when the file is kept, and a file with no lines is deleted.
Option Strict Off
Option Explicit On

Imports System.IO
Imports System.IO.Directory
Imports System.IO.Path
Imports System.Data.OleDb
Imports System.Data.Odbc
Imports System.Text


Partial Public Class FPDCLASSck

    ''' <summary>
    ''' pﾈﾝﾄﾞ is used twice: as quoted text in the SQL, and parsed with CDate for the output year,
    ''' so it must work both ways. Any failure is rethrown as an exception rather than returned as
    ''' False.
    ''' </summary>
    Public Function 基FD021F3続国(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim retValue As Boolean
        Dim DR As System.Data.Odbc.OdbcDataReader = Nothing

        Dim strSQL As String = ""
        Dim strLINE As String = ""
        Dim tmpHCD As String
        Dim pHCD As String

        Dim sw As StreamWriter
        ' Code page 932 is Shift_JIS, so the Japanese text in the output is written in that
        ' encoding.
        Dim enc As Encoding = Encoding.GetEncoding(932)
        ' This flag is True only while the writer is open, so the Finally block closes it only if
        ' the normal path has not already done so.
        Dim blnSW As Boolean = False
        Dim pJY As Date


        strSQL = "select "
        strSQL &= " tb1.年度 As tb1_年度"
        strSQL &= ",tb1.都道府県番号 As tb1_都道府県番号"
        strSQL &= ",tb1.保険者番号 As tb1_保険者番号"
        strSQL &= ",tb1.H01001 As tb1_H01001"
        strSQL &= ",tb1.H07101 As tb1_H07101"
        strSQL &= ",tb1.H07801 As tb1_H07801"
        strSQL &= ",tb1.H07901 As tb1_H07901"
        strSQL &= ",tb1.H08001 As tb1_H08001"
        strSQL &= ",tb1.H08101 As tb1_H08101"
        strSQL &= ",tb1.H08801 As tb1_H08801"
        strSQL &= ",tb1.H08901 As tb1_H08901"
        strSQL &= ",tb1.H09001 As tb1_H09001"
        strSQL &= ",tb1.H01002 As tb1_H01002"
        strSQL &= ",tb1.H07102 As tb1_H07102"
        strSQL &= ",tb1.H07802 As tb1_H07802"
        strSQL &= ",tb1.H07902 As tb1_H07902"
        strSQL &= ",tb1.H08002 As tb1_H08002"
        strSQL &= ",tb1.H08102 As tb1_H08102"
        strSQL &= ",tb1.H08802 As tb1_H08802"
        strSQL &= ",tb1.H08902 As tb1_H08902"
        strSQL &= ",tb1.H09002 As tb1_H09002"
        strSQL &= ",tb1.H01003 As tb1_H01003"
        strSQL &= ",tb1.H07103 As tb1_H07103"
        strSQL &= ",tb1.H07803 As tb1_H07803"
        strSQL &= ",tb1.H07903 As tb1_H07903"
        strSQL &= ",tb1.H08003 As tb1_H08003"
        strSQL &= ",tb1.H08103 As tb1_H08103"
        strSQL &= ",tb1.H08803 As tb1_H08803"
        strSQL &= ",tb1.H08903 As tb1_H08903"
        strSQL &= ",tb1.H09003 As tb1_H09003"
        strSQL &= ",tb1.H01004 As tb1_H01004"
        strSQL &= ",tb1.H07104 As tb1_H07104"
        strSQL &= ",tb1.H07804 As tb1_H07804"
        strSQL &= ",tb1.H07904 As tb1_H07904"
        strSQL &= ",tb1.H08004 As tb1_H08004"
        strSQL &= ",tb1.H08104 As tb1_H08104"
        strSQL &= ",tb1.H08804 As tb1_H08804"
        strSQL &= ",tb1.H08904 As tb1_H08904"
        strSQL &= ",tb1.H09004 As tb1_H09004"
        ' The tb2 columns follow the same four-suffix layout as the tb1 columns, so each output
        ' group can take eight tb1 values and eight tb2 values with the same suffix.
        strSQL &= ",tb2.H09101 As tb2_H09101"
        strSQL &= ",tb2.H09801 As tb2_H09801"
        strSQL &= ",tb2.H09901 As tb2_H09901"
        strSQL &= ",tb2.H10001 As tb2_H10001"
        strSQL &= ",tb2.H10101 As tb2_H10101"
        strSQL &= ",tb2.H10801 As tb2_H10801"
        strSQL &= ",tb2.H10901 As tb2_H10901"
        strSQL &= ",tb2.H11001 As tb2_H11001"
        strSQL &= ",tb2.H09102 As tb2_H09102"
        strSQL &= ",tb2.H09802 As tb2_H09802"
        strSQL &= ",tb2.H09902 As tb2_H09902"
        strSQL &= ",tb2.H10002 As tb2_H10002"
        strSQL &= ",tb2.H10102 As tb2_H10102"
        strSQL &= ",tb2.H10802 As tb2_H10802"
        strSQL &= ",tb2.H10902 As tb2_H10902"
        strSQL &= ",tb2.H11002 As tb2_H11002"
        strSQL &= ",tb2.H09103 As tb2_H09103"
        strSQL &= ",tb2.H09803 As tb2_H09803"
        strSQL &= ",tb2.H09903 As tb2_H09903"
        strSQL &= ",tb2.H10003 As tb2_H10003"
        strSQL &= ",tb2.H10103 As tb2_H10103"
        strSQL &= ",tb2.H10803 As tb2_H10803"
        strSQL &= ",tb2.H10903 As tb2_H10903"
        strSQL &= ",tb2.H11003 As tb2_H11003"
        strSQL &= ",tb2.H09104 As tb2_H09104"
        strSQL &= ",tb2.H09804 As tb2_H09804"
        strSQL &= ",tb2.H09904 As tb2_H09904"
        strSQL &= ",tb2.H10004 As tb2_H10004"
        strSQL &= ",tb2.H10104 As tb2_H10104"
        strSQL &= ",tb2.H10804 As tb2_H10804"
        strSQL &= ",tb2.H10904 As tb2_H10904"
        strSQL &= ",tb2.H11004 As tb2_H11004"
        strSQL &= ",tb2.入力フラグ As tb2_入力フラグ"
        strSQL &= " from 様式21HF3N As tb1 "
        ' Both joins are inner joins, so an insurer missing from either form table, or not listed
        ' in 県集計保険者 for that year, produces no line.
        strSQL &= " inner join 様式21HF32N As tb2 On tb1.年度 = tb2.年度 And tb1.都道府県番号 = tb2.都道府県番号 And tb1.保険者番号 = tb2.保険者番号"
        ' 県集計保険者 is matched on year and insurer number only; the prefecture is filtered through
        ' tb1 in the WHERE clause.
        strSQL &= " inner join 県集計保険者 As tb3 On tb1.年度 = tb3.NENDO And tb1.保険者番号 = tb3.HCD"
        ' Quotes in the year are doubled before it is placed in the SQL. The prefecture is passed
        ' through Val, so "13" becomes 13 and non-numeric text becomes 0. Rows whose insurer
        ' number is 0 are excluded.
        strSQL &= "  where  tb3.DIV='K'   and   tb3.集計SEL01=1   and   tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   tb1.保険者番号<>0 "
        ' The sort on year, prefecture and insurer gives the file a stable line order.
        strSQL &= " ORDER BY tb1.年度 ASC , tb1.都道府県番号 ASC , tb1.保険者番号 ASC "

        retValue = False

        ' The writer is opened before the Try block, so an error creating the file escapes without
        ' the wrapped message and without the cleanup. Passing False truncates any existing file.
        sw = New StreamWriter(pPATH, False, enc)
        blnSW = True
        Try
            ' The counter is reset per export because the Finally block uses it to decide between
            ' deleting the file and adding to CHKCNT.
            OUTCNT = 0
            DR = DBC.ExecuteSql2(strSQL)
            ' With no rows the loop is skipped, the empty file is closed, and the Finally block
            ' deletes it.
            If DR.HasRows Then
                Do While DR.Read
                    ' The same year text is parsed on every row. A date in 2021 formats as "21"
                    ' with "yy", and Val(...).ToString("00") keeps it as "21".
                    pJY = CDate(pﾈﾝﾄﾞ)
                    ' A looked-up value of "0" counts as no old code, the same as an empty one.
                    tmpHCD = Refer("保険者マスタ", "OLDHCD", "HCD=" & DR("tb1_保険者番号"))
                    If tmpHCD = "0" Then tmpHCD = ""
                    ' The old insurer code from 保険者マスタ is preferred, and the current insurer
                    ' number is the fallback.
                    pHCD = If(tmpHCD <> "", tmpHCD, DR("tb1_保険者番号"))

                    strLINE = ""
                    strLINE &= Val(pJY.ToString("yy")).ToString("00")
                    strLINE &= "," & Val(DR("tb1_都道府県番号")).ToString("00")
                    ' The insurer code is zero-padded to three digits, so 5 becomes "005"; a value
                    ' above 999 keeps all its digits.
                    strLINE &= "," & Val(pHCD).ToString("000")
                    ' Non-empty text is wrapped in double quotes with inner quotes doubled, so a
                    ' value such as A"B is written as "A""B". Empty text leaves nothing between
                    ' the commas.
                    strLINE &= "," & If(DR("tb1_H01001") <> "", """" & DR("tb1_H01001").ToString().Replace("""", """""") & """", "")
                    ' Val turns empty or non-numeric text into 0, so the numeric columns are never
                    ' blank.
                    strLINE &= "," & Val(DR("tb1_H07101"))
                    strLINE &= "," & Val(DR("tb1_H07801"))
                    strLINE &= "," & Val(DR("tb1_H07901"))
                    strLINE &= "," & Val(DR("tb1_H08001"))
                    strLINE &= "," & Val(DR("tb1_H08101"))
                    strLINE &= "," & Val(DR("tb1_H08801"))
                    strLINE &= "," & Val(DR("tb1_H08901"))
                    strLINE &= "," & Val(DR("tb1_H09001"))
                    strLINE &= "," & Val(DR("tb2_H09101"))
                    strLINE &= "," & Val(DR("tb2_H09801"))
                    strLINE &= "," & Val(DR("tb2_H09901"))
                    strLINE &= "," & Val(DR("tb2_H10001"))
                    strLINE &= "," & Val(DR("tb2_H10101"))
                    strLINE &= "," & Val(DR("tb2_H10801"))
                    strLINE &= "," & Val(DR("tb2_H10901"))
                    strLINE &= "," & Val(DR("tb2_H11001"))
                    ' The second group repeats the first pattern with suffix 02: one quoted text
                    ' field, eight tb1 numbers, then eight tb2 numbers.
                    strLINE &= "," & If(DR("tb1_H01002") <> "", """" & DR("tb1_H01002").ToString().Replace("""", """""") & """", "")
                    strLINE &= "," & Val(DR("tb1_H07102"))
                    strLINE &= "," & Val(DR("tb1_H07802"))
                    strLINE &= "," & Val(DR("tb1_H07902"))
                    strLINE &= "," & Val(DR("tb1_H08002"))
                    strLINE &= "," & Val(DR("tb1_H08102"))
                    strLINE &= "," & Val(DR("tb1_H08802"))
                    strLINE &= "," & Val(DR("tb1_H08902"))
                    strLINE &= "," & Val(DR("tb1_H09002"))
                    strLINE &= "," & Val(DR("tb2_H09102"))
                    strLINE &= "," & Val(DR("tb2_H09802"))
                    strLINE &= "," & Val(DR("tb2_H09902"))
                    strLINE &= "," & Val(DR("tb2_H10002"))
                    strLINE &= "," & Val(DR("tb2_H10102"))
                    strLINE &= "," & Val(DR("tb2_H10802"))
                    strLINE &= "," & Val(DR("tb2_H10902"))
                    strLINE &= "," & Val(DR("tb2_H11002"))
                    strLINE &= "," & If(DR("tb1_H01003") <> "", """" & DR("tb1_H01003").ToString().Replace("""", """""") & """", "")
                    strLINE &= "," & Val(DR("tb1_H07103"))
                    strLINE &= "," & Val(DR("tb1_H07803"))
                    strLINE &= "," & Val(DR("tb1_H07903"))
                    strLINE &= "," & Val(DR("tb1_H08003"))
                    strLINE &= "," & Val(DR("tb1_H08103"))
                    strLINE &= "," & Val(DR("tb1_H08803"))
                    strLINE &= "," & Val(DR("tb1_H08903"))
                    strLINE &= "," & Val(DR("tb1_H09003"))
                    strLINE &= "," & Val(DR("tb2_H09103"))
                    strLINE &= "," & Val(DR("tb2_H09803"))
                    strLINE &= "," & Val(DR("tb2_H09903"))
                    strLINE &= "," & Val(DR("tb2_H10003"))
                    strLINE &= "," & Val(DR("tb2_H10103"))
                    strLINE &= "," & Val(DR("tb2_H10803"))
                    strLINE &= "," & Val(DR("tb2_H10903"))
                    strLINE &= "," & Val(DR("tb2_H11003"))
                    strLINE &= "," & If(DR("tb1_H01004") <> "", """" & DR("tb1_H01004").ToString().Replace("""", """""") & """", "")
                    strLINE &= "," & Val(DR("tb1_H07104"))
                    strLINE &= "," & Val(DR("tb1_H07804"))
                    strLINE &= "," & Val(DR("tb1_H07904"))
                    strLINE &= "," & Val(DR("tb1_H08004"))
                    strLINE &= "," & Val(DR("tb1_H08104"))
                    strLINE &= "," & Val(DR("tb1_H08804"))
                    strLINE &= "," & Val(DR("tb1_H08904"))
                    strLINE &= "," & Val(DR("tb1_H09004"))
                    strLINE &= "," & Val(DR("tb2_H09104"))
                    strLINE &= "," & Val(DR("tb2_H09804"))
                    strLINE &= "," & Val(DR("tb2_H09904"))
                    strLINE &= "," & Val(DR("tb2_H10004"))
                    strLINE &= "," & Val(DR("tb2_H10104"))
                    strLINE &= "," & Val(DR("tb2_H10804"))
                    strLINE &= "," & Val(DR("tb2_H10904"))
                    strLINE &= "," & Val(DR("tb2_H11004"))
                    ' 入力フラグ is appended as it comes from the reader, without Val or quoting.
                    strLINE &= "," & DR("tb2_入力フラグ")
                    ' The whole assembled line passes through CNM_CUT before it is written.
                    sw.WriteLine(CNM_CUT(strLINE))
                    OUTCNT += 1
                Loop
            End If
            ' The writer is closed inside the Try block and the flag is cleared, so the Finally
            ' block does not close it a second time.
            sw.Close()
            blnSW = False

            retValue = True

        Catch ex As Exception
            ' The function name is put in front of the message, and the original exception is kept
            ' as the inner exception.
            Throw New Exception("基FD021F3続国 " & ex.Message, ex)
        Finally
            If blnSW = True Then
                sw.Close()
            End If
            ' The file is deleted when nothing was written, including when an error occurs before
            ' the first line. If an error occurs after some lines, the partial file is kept and
            ' its count is still added to CHKCNT.
            If OUTCNT = 0 And File.Exists(pPATH) Then
                File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            ' The reader is disposed here whether or not the export succeeded.
            If DR IsNot Nothing Then
                DR.Dispose()
            End If
        End Try

        ' This is reached only on success, because the Catch block always rethrows.
        Return retValue
    End Function

End Class
