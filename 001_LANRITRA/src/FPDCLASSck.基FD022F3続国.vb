' Exports one prefecture's insurer rows for a given year to a comma-separated text file in code
' page 932, one line per insurer. A single query joins two form tables with a selection table, and
' each reader row is flattened into a fixed 72-field line of three key fields, four groups of 17
' fields and a trailing flag. The key values written are the two-digit year, the prefecture number
' and either the insurer's older code from a master lookup or its current code. An empty export
' deletes the file, and a non-empty one adds its line count to CHKCNT.
Option Strict Off
Option Explicit On
Imports System.Data.Odbc
Partial Public Class FPDCLASSck

    '保険者マスタ

#Region "FD022F(国保連⇒)"
    Public Function 基FD022F3続国(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim WW_SERCH As OdbcDataReader = Nothing

        Dim sql As String = ""
        Dim SqlPARA As System.Text.StringBuilder   '20131113日追加
        Dim WW_PATH As System.IO.File       'ファイル書込み
        Dim WW_ENC As System.Text.Encoding    '20131113日追加     'エンコード
        Dim WW_FS As System.IO.FileStream '追加 集計用
        Dim WW As System.IO.StreamWriter
        Dim wLINE As String = ""
        ' True only while the writer is open and has not yet been closed on the normal path;
        ' Finally uses it to close the writer after a failure without closing it twice.
        Dim outFlg As Boolean = False

        ' Filled from the year argument through an implicit String-to-Date conversion, which
        ' Option Strict Off allows, so the year argument must be parseable as a date.
        Dim WW_YY As Date

        '基本情報  '各々の県で設定されている該当保険者を対象とする
        '2014/01/17 保険者マスタを署名で対象とする  101 - 588
        sql = ""
        ' The selected columns come in four groups by numeric suffix 01 to 04. Each group has one
        ' text column and eight numeric columns from tb1, plus eight numeric columns from tb2; the
        ' write loop reads them back interleaved in that grouping.
        sql += "select "
        sql += " tb1.年度" & " As tb1_年度"
        sql += ",tb1.都道府県番号" & " As tb1_都道府県番号"
        sql += ",tb1.保険者番号" & " As tb1_保険者番号"
        sql += ",tb1.H01001" & " As tb1_H01001"
        sql += ",tb1.H07101" & " As tb1_H07101"
        sql += ",tb1.H07801" & " As tb1_H07801"
        sql += ",tb1.H07901" & " As tb1_H07901"
        sql += ",tb1.H08001" & " As tb1_H08001"
        sql += ",tb1.H08101" & " As tb1_H08101"
        sql += ",tb1.H08801" & " As tb1_H08801"
        sql += ",tb1.H08901" & " As tb1_H08901"
        sql += ",tb1.H09001" & " As tb1_H09001"
        sql += ",tb1.H01002" & " As tb1_H01002"
        sql += ",tb1.H07102" & " As tb1_H07102"
        sql += ",tb1.H07802" & " As tb1_H07802"
        sql += ",tb1.H07902" & " As tb1_H07902"
        sql += ",tb1.H08002" & " As tb1_H08002"
        sql += ",tb1.H08102" & " As tb1_H08102"
        sql += ",tb1.H08802" & " As tb1_H08802"
        sql += ",tb1.H08902" & " As tb1_H08902"
        sql += ",tb1.H09002" & " As tb1_H09002"
        sql += ",tb1.H01003" & " As tb1_H01003"
        sql += ",tb1.H07103" & " As tb1_H07103"
        sql += ",tb1.H07803" & " As tb1_H07803"
        sql += ",tb1.H07903" & " As tb1_H07903"
        sql += ",tb1.H08003" & " As tb1_H08003"
        sql += ",tb1.H08103" & " As tb1_H08103"
        sql += ",tb1.H08803" & " As tb1_H08803"
        sql += ",tb1.H08903" & " As tb1_H08903"
        sql += ",tb1.H09003" & " As tb1_H09003"
        sql += ",tb1.H01004" & " As tb1_H01004"
        sql += ",tb1.H07104" & " As tb1_H07104"
        sql += ",tb1.H07804" & " As tb1_H07804"
        sql += ",tb1.H07904" & " As tb1_H07904"
        sql += ",tb1.H08004" & " As tb1_H08004"
        sql += ",tb1.H08104" & " As tb1_H08104"
        sql += ",tb1.H08804" & " As tb1_H08804"
        sql += ",tb1.H08904" & " As tb1_H08904"
        sql += ",tb1.H09004" & " As tb1_H09004"
        sql += ",tb2.H09101" & " As tb2_H09101"
        sql += ",tb2.H09801" & " As tb2_H09801"
        sql += ",tb2.H09901" & " As tb2_H09901"
        sql += ",tb2.H10001" & " As tb2_H10001"
        sql += ",tb2.H10101" & " As tb2_H10101"
        sql += ",tb2.H10801" & " As tb2_H10801"
        sql += ",tb2.H10901" & " As tb2_H10901"
        sql += ",tb2.H11001" & " As tb2_H11001"
        sql += ",tb2.H09102" & " As tb2_H09102"
        sql += ",tb2.H09802" & " As tb2_H09802"
        sql += ",tb2.H09902" & " As tb2_H09902"
        sql += ",tb2.H10002" & " As tb2_H10002"
        sql += ",tb2.H10102" & " As tb2_H10102"
        sql += ",tb2.H10802" & " As tb2_H10802"
        sql += ",tb2.H10902" & " As tb2_H10902"
        sql += ",tb2.H11002" & " As tb2_H11002"
        sql += ",tb2.H09103" & " As tb2_H09103"
        sql += ",tb2.H09803" & " As tb2_H09803"
        sql += ",tb2.H09903" & " As tb2_H09903"
        sql += ",tb2.H10003" & " As tb2_H10003"
        sql += ",tb2.H10103" & " As tb2_H10103"
        sql += ",tb2.H10803" & " As tb2_H10803"
        sql += ",tb2.H10903" & " As tb2_H10903"
        sql += ",tb2.H11003" & " As tb2_H11003"
        sql += ",tb2.H09104" & " As tb2_H09104"
        sql += ",tb2.H09804" & " As tb2_H09804"
        sql += ",tb2.H09904" & " As tb2_H09904"
        sql += ",tb2.H10004" & " As tb2_H10004"
        sql += ",tb2.H10104" & " As tb2_H10104"
        sql += ",tb2.H10804" & " As tb2_H10804"
        sql += ",tb2.H10904" & " As tb2_H10904"
        sql += ",tb2.H11004" & " As tb2_H11004"
        sql += ",tb2.入力フラグ" & " As tb2_入力フラグ"

        sql += " from 様式22HF3N As tb1 "
        ' tb1 and tb2 must both hold a row with the same year, prefecture and insurer number, so
        ' an insurer missing from either table produces no line.
        sql += " inner join 様式22HF32N As tb2 On tb1.年度 = tb2.年度 And tb1.都道府県番号 = tb2.都道府県番号 And tb1.保険者番号 = tb2.保険者番号"
        ' tb3 is joined on year and insurer only, not on prefecture; the WHERE clause then keeps
        ' only tb3 rows with DIV 'K' and 集計SEL01 = 1.
        sql += " inner join 県集計保険者 As tb3 On tb1.年度 = tb3.NENDO And tb1.保険者番号 = tb3.HCD"

        ' The year is inserted as a quoted literal with single quotes doubled. The prefecture goes
        ' through Val, so non-numeric input becomes 0. Insurer number 0 is excluded.
        sql += "  where  tb3.DIV='K' " & "  and   tb3.集計SEL01=1 " & "  and  " & " tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " & "  and  " & " tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & " " & "  and  " & " tb1.保険者番号<>0 "
        ' Sorting by insurer number fixes the line order of the output file.
        sql += " ORDER BY tb1.年度 ASC , tb1.都道府県番号 ASC , tb1.保険者番号 ASC "

        基FD022F3続国 = False

        ' The file is created before the Try, so if the path cannot be opened the exception
        ' reaches the caller unwrapped and the Finally block does not run.
        WW_ENC = System.Text.Encoding.GetEncoding(932)
        ' Append is False, so any existing file at pPATH is overwritten.
        WW = New System.IO.StreamWriter(pPATH, False, WW_ENC)

        outFlg = True
        Try
            ' Reset before the query so the Finally block can judge from this call's lines alone
            ' whether anything was written.
            OUTCNT = 0
            WW_SERCH = DBC.ExecuteSql2(sql)
            ' With no rows nothing is written, OUTCNT stays 0, and Finally deletes the empty file.
            If WW_SERCH.HasRows = True Then
                Do Until WW_SERCH.Read = False
                    WW_YY = pﾈﾝﾄﾞ
                    ' Looks up OLDHCD for the row's current insurer number; a result of "0" is
                    ' treated as no older code.
                    Dim WW_保険者番号 As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & WW_SERCH("tb1_保険者番号"))
                    If WW_保険者番号 = "0" Then
                        WW_保険者番号 = ""
                    End If
                    ' The older code wins when present. For example, an insurer numbered 123 with
                    ' OLDHCD "45" is written as 045, and with OLDHCD "0" it is written as 123.
                    Dim WW_HCDC As String = If(WW_保険者番号 <> "", WW_保険者番号, WW_SERCH("tb1_保険者番号"))
                    wLINE = ""
                    ' Only the last two digits of the parsed year are kept. For example, a year
                    ' that parses to 2013 gives "13", and one that parses to 2005 gives "05".
                    wLINE += Val(WW_YY.ToString("yy")).ToString("00")
                    wLINE += "," & Val(WW_SERCH("tb1_都道府県番号")).ToString("00")
                    wLINE += "," & Val(WW_HCDC).ToString("000")
                    ' Non-empty text is wrapped in double quotes with embedded quotes doubled, so
                    ' ab"c is written as "ab""c". An empty value leaves an empty field between the
                    ' commas.
                    wLINE = wLINE & "," & If(WW_SERCH("tb1_H01001") <> "", """" & WW_SERCH("tb1_H01001").ToString().Replace("""", """""") & """", "")
                    ' Numeric columns pass through Val, so a non-numeric text value is written as
                    ' 0 rather than stopping the export.
                    wLINE += "," & Val(WW_SERCH("tb1_H07101"))
                    wLINE += "," & Val(WW_SERCH("tb1_H07801"))
                    wLINE += "," & Val(WW_SERCH("tb1_H07901"))
                    wLINE += "," & Val(WW_SERCH("tb1_H08001"))
                    wLINE += "," & Val(WW_SERCH("tb1_H08101"))
                    wLINE += "," & Val(WW_SERCH("tb1_H08801"))
                    wLINE += "," & Val(WW_SERCH("tb1_H08901"))
                    wLINE += "," & Val(WW_SERCH("tb1_H09001"))
                    wLINE += "," & Val(WW_SERCH("tb2_H09101"))
                    wLINE += "," & Val(WW_SERCH("tb2_H09801"))
                    wLINE += "," & Val(WW_SERCH("tb2_H09901"))
                    wLINE += "," & Val(WW_SERCH("tb2_H10001"))
                    wLINE += "," & Val(WW_SERCH("tb2_H10101"))
                    wLINE += "," & Val(WW_SERCH("tb2_H10801"))
                    wLINE += "," & Val(WW_SERCH("tb2_H10901"))
                    wLINE += "," & Val(WW_SERCH("tb2_H11001"))
                    ' The suffix-02 group follows the same layout as the 01 group: quoted text,
                    ' eight tb1 numbers, then eight tb2 numbers.
                    wLINE = wLINE & "," & If(WW_SERCH("tb1_H01002") <> "", """" & WW_SERCH("tb1_H01002").ToString().Replace("""", """""") & """", "")
                    wLINE += "," & Val(WW_SERCH("tb1_H07102"))
                    wLINE += "," & Val(WW_SERCH("tb1_H07802"))
                    wLINE += "," & Val(WW_SERCH("tb1_H07902"))
                    wLINE += "," & Val(WW_SERCH("tb1_H08002"))
                    wLINE += "," & Val(WW_SERCH("tb1_H08102"))
                    wLINE += "," & Val(WW_SERCH("tb1_H08802"))
                    wLINE += "," & Val(WW_SERCH("tb1_H08902"))
                    wLINE += "," & Val(WW_SERCH("tb1_H09002"))
                    wLINE += "," & Val(WW_SERCH("tb2_H09102"))
                    wLINE += "," & Val(WW_SERCH("tb2_H09802"))
                    wLINE += "," & Val(WW_SERCH("tb2_H09902"))
                    wLINE += "," & Val(WW_SERCH("tb2_H10002"))
                    wLINE += "," & Val(WW_SERCH("tb2_H10102"))
                    wLINE += "," & Val(WW_SERCH("tb2_H10802"))
                    wLINE += "," & Val(WW_SERCH("tb2_H10902"))
                    wLINE += "," & Val(WW_SERCH("tb2_H11002"))
                    wLINE = wLINE & "," & If(WW_SERCH("tb1_H01003") <> "", """" & WW_SERCH("tb1_H01003").ToString().Replace("""", """""") & """", "")
                    wLINE += "," & Val(WW_SERCH("tb1_H07103"))
                    wLINE += "," & Val(WW_SERCH("tb1_H07803"))
                    wLINE += "," & Val(WW_SERCH("tb1_H07903"))
                    wLINE += "," & Val(WW_SERCH("tb1_H08003"))
                    wLINE += "," & Val(WW_SERCH("tb1_H08103"))
                    wLINE += "," & Val(WW_SERCH("tb1_H08803"))
                    wLINE += "," & Val(WW_SERCH("tb1_H08903"))
                    wLINE += "," & Val(WW_SERCH("tb1_H09003"))
                    wLINE += "," & Val(WW_SERCH("tb2_H09103"))
                    wLINE += "," & Val(WW_SERCH("tb2_H09803"))
                    wLINE += "," & Val(WW_SERCH("tb2_H09903"))
                    wLINE += "," & Val(WW_SERCH("tb2_H10003"))
                    wLINE += "," & Val(WW_SERCH("tb2_H10103"))
                    wLINE += "," & Val(WW_SERCH("tb2_H10803"))
                    wLINE += "," & Val(WW_SERCH("tb2_H10903"))
                    wLINE += "," & Val(WW_SERCH("tb2_H11003"))
                    wLINE = wLINE & "," & If(WW_SERCH("tb1_H01004") <> "", """" & WW_SERCH("tb1_H01004").ToString().Replace("""", """""") & """", "")
                    wLINE += "," & Val(WW_SERCH("tb1_H07104"))
                    wLINE += "," & Val(WW_SERCH("tb1_H07804"))
                    wLINE += "," & Val(WW_SERCH("tb1_H07904"))
                    wLINE += "," & Val(WW_SERCH("tb1_H08004"))
                    wLINE += "," & Val(WW_SERCH("tb1_H08104"))
                    wLINE += "," & Val(WW_SERCH("tb1_H08804"))
                    wLINE += "," & Val(WW_SERCH("tb1_H08904"))
                    wLINE += "," & Val(WW_SERCH("tb1_H09004"))
                    wLINE += "," & Val(WW_SERCH("tb2_H09104"))
                    wLINE += "," & Val(WW_SERCH("tb2_H09804"))
                    wLINE += "," & Val(WW_SERCH("tb2_H09904"))
                    wLINE += "," & Val(WW_SERCH("tb2_H10004"))
                    wLINE += "," & Val(WW_SERCH("tb2_H10104"))
                    wLINE += "," & Val(WW_SERCH("tb2_H10804"))
                    wLINE += "," & Val(WW_SERCH("tb2_H10904"))
                    wLINE += "," & Val(WW_SERCH("tb2_H11004"))
                    ' The input flag is appended as it stands, without quoting or Val.
                    wLINE = wLINE & "," & WW_SERCH("tb2_入力フラグ")
                    ' The assembled line passes through CNM_CUT before being written; OUTCNT
                    ' counts lines written.
                    WW.WriteLine(CNM_CUT(wLINE))
                    OUTCNT += 1
                Loop
            End If
            ' The writer is closed here on success and outFlg is cleared, so Finally does not
            ' close it a second time.
            WW.Close()
            outFlg = False
            Return True
        Catch ex As Exception
            ' The original exception is kept as InnerException, and its message is prefixed with
            ' this method's name.
            Throw New Exception("基FD022F3続国 " & ex.Message, ex)
        Finally
            If outFlg = True Then
                WW.Close()
            End If
            ' When no line was written, the file is deleted. Otherwise the count is added to
            ' CHKCNT, which also happens after a failure part-way through the loop, leaving the
            ' lines already written in the file.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) = True Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If

            ' The reader is disposed on every path, because the query call sits inside the Try.
            If WW_SERCH IsNot Nothing Then
                WW_SERCH.Dispose()
            End If
        End Try

    End Function
#End Region

End Class
