' Writes one Shift-JIS CSV file with one line per insurer for a given year and prefecture, taken
' from two form tables joined on year, prefecture and insurer number and limited by the
' prefectural aggregation insurer table. For each row, Refer looks up a replacement insurer code
' in the insurer master. The row is then laid out as four repeating groups, each a quoted text
' field followed by numeric values, and passed through CNM_CUT before writing. The class-level
' OUTCNT counts the lines written; the Finally block either deletes the file when that count is
' zero or adds it to the class-level CHKCNT.
Imports System.IO
Imports System.Data.SqlClient
Imports System.Text
Imports System.Web.UI
Imports System.Math

Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Returns True once every row is written; any failure inside the Try comes back as an
    ''' exception, not as False. pﾈﾝﾄﾞ is used both as a SQL string literal and as a Date, so it
    ''' must convert to both.
    ''' </summary>
    Public Function 基FD022F3国(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim READ_DR As System.Data.Odbc.OdbcDataReader = Nothing
        Dim SQLSTR As String = ""
        Dim WW_DATA As String = ""
        ' Tracks whether sw is still open, so Finally closes it only when the Try exited before
        ' its own Close.
        Dim FILEOPENFLG As Boolean = False

        ' Selects four groups of columns with suffixes 01 to 04 from tb1 and four matching groups
        ' from tb2; the CSV interleaves them by suffix rather than by table.
        SQLSTR = "select "
        SQLSTR &= " tb1.年度 As tb1_年度"
        SQLSTR &= ",tb1.都道府県番号 As tb1_都道府県番号"
        SQLSTR &= ",tb1.保険者番号 As tb1_保険者番号"
        SQLSTR &= ",tb1.H01001 As tb1_H01001"
        SQLSTR &= ",tb1.H07101 As tb1_H07101"
        SQLSTR &= ",tb1.H07801 As tb1_H07801"
        SQLSTR &= ",tb1.H07901 As tb1_H07901"
        SQLSTR &= ",tb1.H08001 As tb1_H08001"
        SQLSTR &= ",tb1.H08101 As tb1_H08101"
        SQLSTR &= ",tb1.H08801 As tb1_H08801"
        SQLSTR &= ",tb1.H08901 As tb1_H08901"
        SQLSTR &= ",tb1.H09001 As tb1_H09001"
        SQLSTR &= ",tb1.H01002 As tb1_H01002"
        SQLSTR &= ",tb1.H07102 As tb1_H07102"
        SQLSTR &= ",tb1.H07802 As tb1_H07802"
        SQLSTR &= ",tb1.H07902 As tb1_H07902"
        SQLSTR &= ",tb1.H08002 As tb1_H08002"
        SQLSTR &= ",tb1.H08102 As tb1_H08102"
        SQLSTR &= ",tb1.H08802 As tb1_H08802"
        SQLSTR &= ",tb1.H08902 As tb1_H08902"
        SQLSTR &= ",tb1.H09002 As tb1_H09002"
        SQLSTR &= ",tb1.H01003 As tb1_H01003"
        SQLSTR &= ",tb1.H07103 As tb1_H07103"
        SQLSTR &= ",tb1.H07803 As tb1_H07803"
        SQLSTR &= ",tb1.H07903 As tb1_H07903"
        SQLSTR &= ",tb1.H08003 As tb1_H08003"
        SQLSTR &= ",tb1.H08103 As tb1_H08103"
        SQLSTR &= ",tb1.H08803 As tb1_H08803"
        SQLSTR &= ",tb1.H08903 As tb1_H08903"
        SQLSTR &= ",tb1.H09003 As tb1_H09003"
        SQLSTR &= ",tb1.H01004 As tb1_H01004"
        SQLSTR &= ",tb1.H07104 As tb1_H07104"
        SQLSTR &= ",tb1.H07804 As tb1_H07804"
        SQLSTR &= ",tb1.H07904 As tb1_H07904"
        SQLSTR &= ",tb1.H08004 As tb1_H08004"
        SQLSTR &= ",tb1.H08104 As tb1_H08104"
        SQLSTR &= ",tb1.H08804 As tb1_H08804"
        SQLSTR &= ",tb1.H08904 As tb1_H08904"
        SQLSTR &= ",tb1.H09004 As tb1_H09004"
        SQLSTR &= ",tb2.H09101 As tb2_H09101"
        SQLSTR &= ",tb2.H09801 As tb2_H09801"
        SQLSTR &= ",tb2.H09901 As tb2_H09901"
        SQLSTR &= ",tb2.H10001 As tb2_H10001"
        SQLSTR &= ",tb2.H10101 As tb2_H10101"
        SQLSTR &= ",tb2.H10801 As tb2_H10801"
        SQLSTR &= ",tb2.H10901 As tb2_H10901"
        SQLSTR &= ",tb2.H11001 As tb2_H11001"
        SQLSTR &= ",tb2.H09102 As tb2_H09102"
        SQLSTR &= ",tb2.H09802 As tb2_H09802"
        SQLSTR &= ",tb2.H09902 As tb2_H09902"
        SQLSTR &= ",tb2.H10002 As tb2_H10002"
        SQLSTR &= ",tb2.H10102 As tb2_H10102"
        SQLSTR &= ",tb2.H10802 As tb2_H10802"
        SQLSTR &= ",tb2.H10902 As tb2_H10902"
        SQLSTR &= ",tb2.H11002 As tb2_H11002"
        SQLSTR &= ",tb2.H09103 As tb2_H09103"
        SQLSTR &= ",tb2.H09803 As tb2_H09803"
        SQLSTR &= ",tb2.H09903 As tb2_H09903"
        SQLSTR &= ",tb2.H10003 As tb2_H10003"
        SQLSTR &= ",tb2.H10103 As tb2_H10103"
        SQLSTR &= ",tb2.H10803 As tb2_H10803"
        SQLSTR &= ",tb2.H10903 As tb2_H10903"
        SQLSTR &= ",tb2.H11003 As tb2_H11003"
        SQLSTR &= ",tb2.H09104 As tb2_H09104"
        SQLSTR &= ",tb2.H09804 As tb2_H09804"
        SQLSTR &= ",tb2.H09904 As tb2_H09904"
        SQLSTR &= ",tb2.H10004 As tb2_H10004"
        SQLSTR &= ",tb2.H10104 As tb2_H10104"
        SQLSTR &= ",tb2.H10804 As tb2_H10804"
        SQLSTR &= ",tb2.H10904 As tb2_H10904"
        SQLSTR &= ",tb2.H11004 As tb2_H11004"
        SQLSTR &= ",tb2.入力フラグ As tb2_入力フラグ"
        SQLSTR &= " from 様式22HF3 As tb1 "
        ' Inner joins drop any insurer that is missing from either form table.
        SQLSTR &= " inner join 様式22HF32 As tb2 On tb1.年度 = tb2.年度 And tb1.都道府県番号 = tb2.都道府県番号 And tb1.保険者番号 = tb2.保険者番号"
        ' tb3 is matched on year and insurer number only, not on prefecture.
        SQLSTR &= " inner join 県集計保険者 As tb3 On tb1.年度 = tb3.NENDO And tb1.保険者番号 = tb3.HCD"

        ' The year is quoted with single quotes doubled. The prefecture goes through Val, so "13"
        ' becomes 13 and a non-numeric value becomes 0. Insurer number 0 is excluded.
        SQLSTR &= "  where " &
        " tb3.DIV='K'  " &
        " and   tb3.集計SEL01=1  " &
        " and   tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " &
        " and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & " " &
        " and   tb1.保険者番号<>0 "

        ' Output lines therefore follow ascending insurer number within the single year and
        ' prefecture.
        SQLSTR &= " ORDER BY tb1.年度 ASC , tb1.都道府県番号 ASC , tb1.保険者番号 ASC "

        基FD022F3国 = False

        ' Code page 932 is Shift_JIS. The writer overwrites any existing file and is opened before
        ' the Try, so a failure to open it is neither prefixed with the method name nor followed
        ' by the Finally cleanup.
        Dim sjis As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim sw As New StreamWriter(pPATH, False, sjis)
        FILEOPENFLG = True

        Try
            ' Finally relies on this count to choose between deleting the file and adding the
            ' count to CHKCNT.
            OUTCNT = 0

            READ_DR = DBC.ExecuteSql2(SQLSTR)

            ' An empty result writes no lines, so OUTCNT stays 0 and Finally deletes the file.
            If READ_DR.HasRows = True Then

                Do Until READ_DR.Read = False

                    ' Implicit string-to-Date conversion; a year string that does not parse as a
                    ' date throws, and the Catch wraps that error.
                    Dim wx000YYMM As Date = pﾈﾝﾄﾞ

                    Dim wKOBETSU_HCD As String
                    ' Looks up OLDHCD in the insurer master for this HCD. A result of "0" is
                    ' treated as no replacement code.
                    wKOBETSU_HCD = Refer("保険者マスタ", "OLDHCD", "HCD=" & READ_DR("tb1_保険者番号"))
                    If wKOBETSU_HCD = "0" Then
                        wKOBETSU_HCD = ""
                    End If
                    ' Falls back to the row's own insurer number when no replacement code exists.
                    Dim csv_HCD As String = If(wKOBETSU_HCD <> "", wKOBETSU_HCD, READ_DR("tb1_保険者番号"))

                    WW_DATA = ""

                    ' Two-digit year with a leading zero kept, e.g. a date in 2005 gives "05".
                    WW_DATA &= Val(wx000YYMM.ToString("yy")).ToString("00")
                    WW_DATA &= "," & Val(READ_DR("tb1_都道府県番号")).ToString("00")
                    ' Pads to three digits, e.g. 7 becomes "007"; a longer code is printed in
                    ' full.
                    WW_DATA &= "," & Val(csv_HCD).ToString("000")
                    ' A non-empty text field is wrapped in double quotes with embedded quotes
                    ' doubled, e.g. a"b becomes "a""b"; an empty value leaves the field empty.
                    WW_DATA &= "," & If(READ_DR("tb1_H01001") <> "", """" & READ_DR("tb1_H01001").ToString().Replace("""", """""") & """", "")
                    ' Val turns non-numeric text into 0, and the resulting Double is concatenated
                    ' in its default string form.
                    WW_DATA &= "," & Val(READ_DR("tb1_H07101"))
                    WW_DATA &= "," & Val(READ_DR("tb1_H07801"))
                    WW_DATA &= "," & Val(READ_DR("tb1_H07901"))
                    WW_DATA &= "," & Val(READ_DR("tb1_H08001"))
                    WW_DATA &= "," & Val(READ_DR("tb1_H08101"))
                    WW_DATA &= "," & Val(READ_DR("tb1_H08801"))
                    WW_DATA &= "," & Val(READ_DR("tb1_H08901"))
                    WW_DATA &= "," & Val(READ_DR("tb1_H09001"))
                    ' The tb2 values for suffix 01 follow directly after the tb1 values for the
                    ' same suffix.
                    WW_DATA &= "," & Val(READ_DR("tb2_H09101"))
                    WW_DATA &= "," & Val(READ_DR("tb2_H09801"))
                    WW_DATA &= "," & Val(READ_DR("tb2_H09901"))
                    WW_DATA &= "," & Val(READ_DR("tb2_H10001"))
                    WW_DATA &= "," & Val(READ_DR("tb2_H10101"))
                    WW_DATA &= "," & Val(READ_DR("tb2_H10801"))
                    WW_DATA &= "," & Val(READ_DR("tb2_H10901"))
                    WW_DATA &= "," & Val(READ_DR("tb2_H11001"))
                    ' Group 02 repeats the group 01 layout: text field, eight tb1 values, eight
                    ' tb2 values.
                    WW_DATA &= "," & If(READ_DR("tb1_H01002") <> "", """" & READ_DR("tb1_H01002").ToString().Replace("""", """""") & """", "")
                    WW_DATA &= "," & Val(READ_DR("tb1_H07102"))
                    WW_DATA &= "," & Val(READ_DR("tb1_H07802"))
                    WW_DATA &= "," & Val(READ_DR("tb1_H07902"))
                    WW_DATA &= "," & Val(READ_DR("tb1_H08002"))
                    WW_DATA &= "," & Val(READ_DR("tb1_H08102"))
                    WW_DATA &= "," & Val(READ_DR("tb1_H08802"))
                    WW_DATA &= "," & Val(READ_DR("tb1_H08902"))
                    WW_DATA &= "," & Val(READ_DR("tb1_H09002"))
                    WW_DATA &= "," & Val(READ_DR("tb2_H09102"))
                    WW_DATA &= "," & Val(READ_DR("tb2_H09802"))
                    WW_DATA &= "," & Val(READ_DR("tb2_H09902"))
                    WW_DATA &= "," & Val(READ_DR("tb2_H10002"))
                    WW_DATA &= "," & Val(READ_DR("tb2_H10102"))
                    WW_DATA &= "," & Val(READ_DR("tb2_H10802"))
                    WW_DATA &= "," & Val(READ_DR("tb2_H10902"))
                    WW_DATA &= "," & Val(READ_DR("tb2_H11002"))
                    ' Group 03, same layout.
                    WW_DATA &= "," & If(READ_DR("tb1_H01003") <> "", """" & READ_DR("tb1_H01003").ToString().Replace("""", """""") & """", "")
                    WW_DATA &= "," & Val(READ_DR("tb1_H07103"))
                    WW_DATA &= "," & Val(READ_DR("tb1_H07803"))
                    WW_DATA &= "," & Val(READ_DR("tb1_H07903"))
                    WW_DATA &= "," & Val(READ_DR("tb1_H08003"))
                    WW_DATA &= "," & Val(READ_DR("tb1_H08103"))
                    WW_DATA &= "," & Val(READ_DR("tb1_H08803"))
                    WW_DATA &= "," & Val(READ_DR("tb1_H08903"))
                    WW_DATA &= "," & Val(READ_DR("tb1_H09003"))
                    WW_DATA &= "," & Val(READ_DR("tb2_H09103"))
                    WW_DATA &= "," & Val(READ_DR("tb2_H09803"))
                    WW_DATA &= "," & Val(READ_DR("tb2_H09903"))
                    WW_DATA &= "," & Val(READ_DR("tb2_H10003"))
                    WW_DATA &= "," & Val(READ_DR("tb2_H10103"))
                    WW_DATA &= "," & Val(READ_DR("tb2_H10803"))
                    WW_DATA &= "," & Val(READ_DR("tb2_H10903"))
                    WW_DATA &= "," & Val(READ_DR("tb2_H11003"))
                    ' Group 04, same layout.
                    WW_DATA &= "," & If(READ_DR("tb1_H01004") <> "", """" & READ_DR("tb1_H01004").ToString().Replace("""", """""") & """", "")
                    WW_DATA &= "," & Val(READ_DR("tb1_H07104"))
                    WW_DATA &= "," & Val(READ_DR("tb1_H07804"))
                    WW_DATA &= "," & Val(READ_DR("tb1_H07904"))
                    WW_DATA &= "," & Val(READ_DR("tb1_H08004"))
                    WW_DATA &= "," & Val(READ_DR("tb1_H08104"))
                    WW_DATA &= "," & Val(READ_DR("tb1_H08804"))
                    WW_DATA &= "," & Val(READ_DR("tb1_H08904"))
                    WW_DATA &= "," & Val(READ_DR("tb1_H09004"))
                    WW_DATA &= "," & Val(READ_DR("tb2_H09104"))
                    WW_DATA &= "," & Val(READ_DR("tb2_H09804"))
                    WW_DATA &= "," & Val(READ_DR("tb2_H09904"))
                    WW_DATA &= "," & Val(READ_DR("tb2_H10004"))
                    WW_DATA &= "," & Val(READ_DR("tb2_H10104"))
                    WW_DATA &= "," & Val(READ_DR("tb2_H10804"))
                    WW_DATA &= "," & Val(READ_DR("tb2_H10904"))
                    WW_DATA &= "," & Val(READ_DR("tb2_H11004"))
                    ' The flag is written as it is, unquoted and not passed through Val.
                    WW_DATA &= "," & READ_DR("tb2_入力フラグ")

                    ' CNM_CUT is applied to the whole assembled line, not to individual fields.
                    sw.WriteLine(CNM_CUT(WW_DATA))
                    OUTCNT += 1

                Loop
            End If

            ' Closing here and then clearing the flag keeps Finally from closing the writer a
            ' second time.
            sw.Close()

            FILEOPENFLG = False

            Return True

        Catch ex As Exception
            ' Keeps the original exception as the inner exception and prefixes the message with
            ' the method name.
            Throw New Exception("基FD022F3国 " & ex.Message, ex)
        Finally

            If FILEOPENFLG = True Then
                sw.Close()
            End If

            ' If an exception occurs after some lines were written, the partial file is kept and
            ' the partial count is still added to CHKCNT.
            If OUTCNT = 0 And IO.File.Exists(pPATH) Then
                IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If

            ' Runs on both success and failure; READ_DR is still Nothing if ExecuteSql2 threw.
            If READ_DR IsNot Nothing Then
                READ_DR.Dispose()
            End If

        End Try

    End Function

End Class
