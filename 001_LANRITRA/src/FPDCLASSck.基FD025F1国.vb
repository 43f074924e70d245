' Exports one comma-separated text line per insurer for a given fiscal year and prefecture,
' reading the 様式24HF1 table joined to the 県集計保険者 selection table and writing the result to pPATH
' in code page 932. Each row gets a two-digit year, a two-digit prefecture number and an insurer
' code, followed by four repeated groups of one quoted text column and two numeric columns (three
' triples per group) and eight more numeric columns. The OUTCNT counter drives the cleanup: an
' export that writes no lines deletes its file, and otherwise the count is added to CHKCNT.
Imports System.Text

Partial Public Class FPDCLASSck

#Region "editF00101(国定形式帳票）"
    Public Function 基FD025F1国(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String,
                                 ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean
        基FD025F1国 = False
        Dim dr As Odbc.OdbcDataReader = Nothing
        Dim SQLSTR As String = ""
        Dim OutDATA As String = ""

        Dim openFLG As Boolean = False
        ' The order of the selected columns sets nothing in the output by itself. The output order
        ' comes from the sequence of OutDATA appends below, so both lists must be changed
        ' together.
        SQLSTR = "select "
        SQLSTR += " tb1.年度 As tb1_年度"
        SQLSTR += ",tb1.都道府県番号 As tb1_都道府県番号"
        SQLSTR += ",tb1.保険者番号 As tb1_保険者番号"
        SQLSTR += ",tb1.A01001 As tb1_A01001"
        SQLSTR += ",tb1.A03101 As tb1_A03101"
        SQLSTR += ",tb1.A03201 As tb1_A03201"
        SQLSTR += ",tb1.A01601 As tb1_A01601"
        SQLSTR += ",tb1.A03701 As tb1_A03701"
        SQLSTR += ",tb1.A03801 As tb1_A03801"
        SQLSTR += ",tb1.A01301 As tb1_A01301"
        SQLSTR += ",tb1.A03401 As tb1_A03401"
        SQLSTR += ",tb1.A03501 As tb1_A03501"
        SQLSTR += ",tb1.A01901 As tb1_A01901"
        SQLSTR += ",tb1.A03901 As tb1_A03901"
        SQLSTR += ",tb1.A04001 As tb1_A04001"
        SQLSTR += ",tb1.A01002 As tb1_A01002"
        SQLSTR += ",tb1.A03102 As tb1_A03102"
        SQLSTR += ",tb1.A03202 As tb1_A03202"
        SQLSTR += ",tb1.A01602 As tb1_A01602"
        SQLSTR += ",tb1.A03702 As tb1_A03702"
        SQLSTR += ",tb1.A03802 As tb1_A03802"
        SQLSTR += ",tb1.A01302 As tb1_A01302"
        SQLSTR += ",tb1.A03402 As tb1_A03402"
        SQLSTR += ",tb1.A03502 As tb1_A03502"
        SQLSTR += ",tb1.A01902 As tb1_A01902"
        SQLSTR += ",tb1.A03902 As tb1_A03902"
        SQLSTR += ",tb1.A04002 As tb1_A04002"
        SQLSTR += ",tb1.A01003 As tb1_A01003"
        SQLSTR += ",tb1.A03103 As tb1_A03103"
        SQLSTR += ",tb1.A03203 As tb1_A03203"
        SQLSTR += ",tb1.A01603 As tb1_A01603"
        SQLSTR += ",tb1.A03703 As tb1_A03703"
        SQLSTR += ",tb1.A03803 As tb1_A03803"
        SQLSTR += ",tb1.A01303 As tb1_A01303"
        SQLSTR += ",tb1.A03403 As tb1_A03403"
        SQLSTR += ",tb1.A03503 As tb1_A03503"
        SQLSTR += ",tb1.A01903 As tb1_A01903"
        SQLSTR += ",tb1.A03903 As tb1_A03903"
        SQLSTR += ",tb1.A04003 As tb1_A04003"
        SQLSTR += ",tb1.A01004 As tb1_A01004"
        SQLSTR += ",tb1.A03104 As tb1_A03104"
        SQLSTR += ",tb1.A03204 As tb1_A03204"
        SQLSTR += ",tb1.A01604 As tb1_A01604"
        SQLSTR += ",tb1.A03704 As tb1_A03704"
        SQLSTR += ",tb1.A03804 As tb1_A03804"
        SQLSTR += ",tb1.A01304 As tb1_A01304"
        SQLSTR += ",tb1.A03404 As tb1_A03404"
        SQLSTR += ",tb1.A03504 As tb1_A03504"
        SQLSTR += ",tb1.A01904 As tb1_A01904"
        SQLSTR += ",tb1.A03904 As tb1_A03904"
        SQLSTR += ",tb1.A04004 As tb1_A04004"
        SQLSTR += ",tb1.A041 As tb1_A041"
        SQLSTR += ",tb1.A042 As tb1_A042"
        SQLSTR += ",tb1.A047 As tb1_A047"
        SQLSTR += ",tb1.A048 As tb1_A048"
        SQLSTR += ",tb1.A044 As tb1_A044"
        SQLSTR += ",tb1.A045 As tb1_A045"
        SQLSTR += ",tb1.A049 As tb1_A049"
        SQLSTR += ",tb1.A050 As tb1_A050"
        SQLSTR += " from 様式24HF1 As tb1 "
        ' The inner join keeps only insurers that have a matching 県集計保険者 row for the same year and
        ' code. The where clause further limits these to rows with DIV 'K' and 集計SEL01 = 1.
        SQLSTR += " inner join 県集計保険者 As tb2 On tb1.年度 = tb2.NENDO And tb1.保険者番号 = tb2.HCD"
        ' The year is quoted with each single quote doubled, and the prefecture is embedded as a
        ' number. For example, "13" becomes 13 and "abc" becomes 0. Rows whose insurer number is 0
        ' are excluded.
        SQLSTR += " " & " where " & " " & " tb2.DIV='K'  " & " and  " & " tb2.集計SEL01=1  " & " and  " & " tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'  " & " and  " & " tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "  " & " and  " & " tb1.保険者番号<>0 "
        ' The ORDER BY fixes the line order in the file: by year, then prefecture, then insurer
        ' number.
        SQLSTR += " ORDER BY tb1.年度 ASC , tb1.都道府県番号 ASC , tb1.保険者番号 ASC "
        Dim enc As Encoding = Encoding.GetEncoding(932)
        ' The writer is created outside the Try with append set to False, so any existing file is
        ' overwritten. If this constructor throws, the exception escapes without the method-name
        ' prefix.
        Dim wf = New System.IO.StreamWriter(pPATH, False, enc)
        ' This flag tells the Finally block whether the writer still needs closing.
        openFLG = True
        Try
            OUTCNT = 0
            dr = DBC.ExecuteSql2(SQLSTR)
            If dr.HasRows Then
                Do While dr.Read
                    Dim ﾈﾝﾄﾞ As Date = pﾈﾝﾄﾞ
                    ' Each row triggers its own Refer lookup, keyed by the current insurer number.
                    Dim wOLDHCD As String = Refer(
                         "保険者マスタ", "OLDHCD", "HCD=" & dr("tb1_保険者番号"))
                    ' An old code of "0" is treated as absent, so the current insurer number is
                    ' used instead.
                    If wOLDHCD = "0" Then wOLDHCD = ""
                    Dim wHCD As String = If(wOLDHCD <> "", wOLDHCD, dr("tb1_保険者番号"))
                    OutDATA = ""
                    ' The "yy" format gives the last two year digits, and Val then "00" keeps the
                    ' leading zero. For example, a 2005 date gives "05" → 5 → "05".
                    OutDATA = OutDATA & Val(ﾈﾝﾄﾞ.ToString("yy")).ToString("00")
                    OutDATA = OutDATA & "," & Val(dr("tb1_都道府県番号")).ToString("00")
                    ' The code is zero-padded to at least three digits. For example, "7" becomes
                    ' "007", while 1234 stays "1234".
                    OutDATA = OutDATA & "," & Val(wHCD).ToString("000")
                    ' A text column is wrapped in double quotes only when it is non-empty. An
                    ' empty or null value leaves an empty field between the commas, so the column
                    ' count never changes.
                    OutDATA = OutDATA & "," & If(dr("tb1_A01001").ToString() <> "", """" & dr("tb1_A01001") & """", "")
                    OutDATA = OutDATA & "," & Val(dr("tb1_A03101"))
                    OutDATA = OutDATA & "," & Val(dr("tb1_A03201"))
                    OutDATA = OutDATA & "," & If(dr("tb1_A01601").ToString() <> "", """" & dr("tb1_A01601") & """", "")
                    OutDATA = OutDATA & "," & Val(dr("tb1_A03701"))
                    OutDATA = OutDATA & "," & Val(dr("tb1_A03801"))
                    OutDATA = OutDATA & "," & If(dr("tb1_A01301").ToString() <> "", """" & dr("tb1_A01301") & """", "")
                    OutDATA = OutDATA & "," & Val(dr("tb1_A03401"))
                    OutDATA = OutDATA & "," & Val(dr("tb1_A03501"))
                    OutDATA = OutDATA & "," & If(dr("tb1_A01901").ToString() <> "", """" & dr("tb1_A01901") & """", "")
                    OutDATA = OutDATA & "," & Val(dr("tb1_A03901"))
                    OutDATA = OutDATA & "," & Val(dr("tb1_A04001"))

                    OutDATA = OutDATA & "," & If(dr("tb1_A01002").ToString() <> "", """" & dr("tb1_A01002") & """", "")
                    OutDATA = OutDATA & "," & Val(dr("tb1_A03102"))
                    OutDATA = OutDATA & "," & Val(dr("tb1_A03202"))
                    OutDATA = OutDATA & "," & If(dr("tb1_A01602").ToString() <> "", """" & dr("tb1_A01602") & """", "")
                    OutDATA = OutDATA & "," & Val(dr("tb1_A03702"))
                    OutDATA = OutDATA & "," & Val(dr("tb1_A03802"))
                    OutDATA = OutDATA & "," & If(dr("tb1_A01302").ToString() <> "", """" & dr("tb1_A01302") & """", "")
                    OutDATA = OutDATA & "," & Val(dr("tb1_A03402"))
                    OutDATA = OutDATA & "," & Val(dr("tb1_A03502"))
                    OutDATA = OutDATA & "," & If(dr("tb1_A01902").ToString() <> "", """" & dr("tb1_A01902") & """", "")
                    OutDATA = OutDATA & "," & Val(dr("tb1_A03902"))
                    OutDATA = OutDATA & "," & Val(dr("tb1_A04002"))

                    OutDATA = OutDATA & "," & If(dr("tb1_A01003").ToString() <> "", """" & dr("tb1_A01003") & """", "")
                    OutDATA = OutDATA & "," & Val(dr("tb1_A03103"))
                    OutDATA = OutDATA & "," & Val(dr("tb1_A03203"))
                    OutDATA = OutDATA & "," & If(dr("tb1_A01603").ToString() <> "", """" & dr("tb1_A01603") & """", "")
                    OutDATA = OutDATA & "," & Val(dr("tb1_A03703"))
                    OutDATA = OutDATA & "," & Val(dr("tb1_A03803"))
                    OutDATA = OutDATA & "," & If(dr("tb1_A01303").ToString() <> "", """" & dr("tb1_A01303") & """", "")
                    OutDATA = OutDATA & "," & Val(dr("tb1_A03403"))
                    OutDATA = OutDATA & "," & Val(dr("tb1_A03503"))
                    OutDATA = OutDATA & "," & If(dr("tb1_A01903").ToString() <> "", """" & dr("tb1_A01903") & """", "")
                    OutDATA = OutDATA & "," & Val(dr("tb1_A03903"))
                    OutDATA = OutDATA & "," & Val(dr("tb1_A04003"))

                    OutDATA = OutDATA & "," & If(dr("tb1_A01004").ToString() <> "", """" & dr("tb1_A01004") & """", "")
                    OutDATA = OutDATA & "," & Val(dr("tb1_A03104"))
                    OutDATA = OutDATA & "," & Val(dr("tb1_A03204"))
                    OutDATA = OutDATA & "," & If(dr("tb1_A01604").ToString() <> "", """" & dr("tb1_A01604") & """", "")
                    OutDATA = OutDATA & "," & Val(dr("tb1_A03704"))
                    OutDATA = OutDATA & "," & Val(dr("tb1_A03804"))
                    OutDATA = OutDATA & "," & If(dr("tb1_A01304").ToString() <> "", """" & dr("tb1_A01304") & """", "")
                    OutDATA = OutDATA & "," & Val(dr("tb1_A03404"))
                    OutDATA = OutDATA & "," & Val(dr("tb1_A03504"))
                    OutDATA = OutDATA & "," & If(dr("tb1_A01904").ToString() <> "", """" & dr("tb1_A01904") & """", "")
                    OutDATA = OutDATA & "," & Val(dr("tb1_A03904"))
                    OutDATA = OutDATA & "," & Val(dr("tb1_A04004"))

                    ' These eight numeric columns are written in the order A041, A042, A047, A048,
                    ' A044, A045, A049, A050, not in numeric order.
                    OutDATA = OutDATA & "," & Val(dr("tb1_A041"))
                    OutDATA = OutDATA & "," & Val(dr("tb1_A042"))
                    OutDATA = OutDATA & "," & Val(dr("tb1_A047"))
                    OutDATA = OutDATA & "," & Val(dr("tb1_A048"))
                    OutDATA = OutDATA & "," & Val(dr("tb1_A044"))
                    OutDATA = OutDATA & "," & Val(dr("tb1_A045"))
                    OutDATA = OutDATA & "," & Val(dr("tb1_A049"))
                    OutDATA = OutDATA & "," & Val(dr("tb1_A050"))

                    ' CNM_CUT is applied to the completed line before it is written.
                    wf.WriteLine(CNM_CUT(OutDATA))

                    OUTCNT = OUTCNT + 1
                Loop
            End If
            ' The writer is closed and the flag cleared before success is reported, so the Finally
            ' block does not close the writer a second time.
            wf.Close()
            openFLG = False
            基FD025F1国 = True
        Catch ex As Exception
            ' The method name is prefixed to the message, and the original exception is kept as
            ' the inner exception.
            Throw New Exception("基FD025F1国 " & ex.Message, ex)
        Finally
            If openFLG = True Then wf.Close()
            ' When no lines were written, the empty file is deleted and CHKCNT is left unchanged.
            ' When at least one line was written, the file is kept and OUTCNT is added to CHKCNT,
            ' including when an exception interrupted the loop after some lines.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) = True _
                Then System.IO.File.Delete(pPATH) _
            Else CHKCNT += OUTCNT
            ' The reader is disposed on both the success and failure paths.
            If dr IsNot Nothing Then dr.Dispose()
        End Try
    End Function
#End Region

End Class
