' Exports rows of 様式23H0 for one year and one prefecture to a Shift JIS CSV file, either for a
' single insurer or for every insurer flagged with SEL=1 in 保険者マスタ, depending on g選択. The method
' builds the query, writes a quoted header line, then reads rows through DBC.ExecuteSql2 and
' formats each one: the year goes through GetWareki2, the codes are zero-padded, the name comes
' from Refer and the whole line passes through CNM_CUT. Written rows are counted in OUTCNT, and
' the Finally block uses that count to keep or delete the file and to add to CHKCNT. Failures are
' rethrown with the method name prefixed.
Imports System
Imports System.IO
Imports System.Text
Imports System.Math
Imports System.Data.SqlClient
Imports System.Data.Odbc

Partial Public Class CSVCLASS

    ''' <summary>
    ''' Late-bound connection object; it must be assigned before the export runs, and its
    ''' ExecuteSql2 must return an OdbcDataReader.
    ''' </summary>
    Public DBC As Object

    ''' <summary>基本情報(23)県データCSV作成</summary>
    Public Function 基23CSV出力(ByVal g選択 As Integer, ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim DR As OdbcDataReader = Nothing
        Dim SQLSTR As String = ""
        Dim CSVSTR As String = ""
        Dim WW_ERR As Boolean = False

        ' Each column gets a tb1_ alias and is read back by that alias, so select order is free:
        ' H041 is selected after H022 but written after H030.
        SQLSTR = "select "
        SQLSTR &= " tb1.年度 As tb1_年度"
        SQLSTR &= ",tb1.都道府県番号 As tb1_都道府県番号"
        SQLSTR &= ",tb1.保険者番号 As tb1_保険者番号"
        SQLSTR &= ",tb1.H011 As tb1_H011"
        SQLSTR &= ",tb1.H012 As tb1_H012"
        SQLSTR &= ",tb1.H013 As tb1_H013"
        SQLSTR &= ",tb1.H014 As tb1_H014"
        SQLSTR &= ",tb1.H015 As tb1_H015"
        SQLSTR &= ",tb1.H016 As tb1_H016"
        SQLSTR &= ",tb1.H017 As tb1_H017"
        SQLSTR &= ",tb1.H018 As tb1_H018"
        SQLSTR &= ",tb1.H019 As tb1_H019"
        SQLSTR &= ",tb1.H020 As tb1_H020"
        SQLSTR &= ",tb1.H022 As tb1_H022"
        SQLSTR &= ",tb1.H041 As tb1_H041"
        SQLSTR &= ",tb1.H023 As tb1_H023"
        SQLSTR &= ",tb1.H024 As tb1_H024"
        SQLSTR &= ",tb1.H025 As tb1_H025"
        SQLSTR &= ",tb1.H026 As tb1_H026"
        SQLSTR &= ",tb1.H027 As tb1_H027"
        SQLSTR &= ",tb1.H028 As tb1_H028"
        SQLSTR &= ",tb1.H029 As tb1_H029"
        SQLSTR &= ",tb1.H030 As tb1_H030"
        SQLSTR &= ",tb1.H056 As tb1_H056"
        SQLSTR &= ",tb1.H057 As tb1_H057"
        SQLSTR &= ",tb1.H058 As tb1_H058"
        SQLSTR &= ",tb1.H059 As tb1_H059"
        SQLSTR &= ",tb1.H060 As tb1_H060"
        SQLSTR &= ",tb1.H071 As tb1_H071"
        SQLSTR &= ",tb1.H078 As tb1_H078"
        SQLSTR &= ",tb1.H079 As tb1_H079"
        SQLSTR &= ",tb1.H080 As tb1_H080"
        SQLSTR &= ",tb1.H081 As tb1_H081"
        SQLSTR &= ",tb1.H088 As tb1_H088"
        SQLSTR &= ",tb1.H089 As tb1_H089"
        SQLSTR &= ",tb1.H090 As tb1_H090"
        SQLSTR &= ",tb1.H091 As tb1_H091"
        SQLSTR &= ",tb1.H092 As tb1_H092"
        SQLSTR &= ",tb1.H093 As tb1_H093"
        SQLSTR &= ",tb1.H094 As tb1_H094"
        SQLSTR &= ",tb1.H095 As tb1_H095"
        SQLSTR &= ",tb1.H096 As tb1_H096"
        SQLSTR &= ",tb1.H097 As tb1_H097"
        SQLSTR &= ",tb1.H098 As tb1_H098"
        SQLSTR &= ",tb1.H099 As tb1_H099"
        SQLSTR &= ",tb1.H100 As tb1_H100"
        SQLSTR &= ",tb1.A111 As tb1_A111"
        SQLSTR &= ",tb1.A112 As tb1_A112"
        SQLSTR &= ",tb1.A113 As tb1_A113"
        SQLSTR &= ",tb1.A114 As tb1_A114"
        SQLSTR &= ",tb1.A115 As tb1_A115"
        SQLSTR &= ",tb1.A116 As tb1_A116"
        SQLSTR &= ",tb1.A117 As tb1_A117"
        SQLSTR &= ",tb1.A118 As tb1_A118"
        SQLSTR &= ",tb1.A119 As tb1_A119"
        SQLSTR &= ",tb1.A120 As tb1_A120"

        SQLSTR &= " from 様式23H0 As tb1 "
        ' The year is quoted with single quotes doubled. Both codes pass through Val, so text such
        ' as "13" gives 13 and non-numeric text gives 0. g選択 is inlined as a literal, so 0 tests
        ' one insurer, 1 tests the master SEL flag, and any other value matches no row. With 1, an
        ' insurer with no master row yields NULL and is excluded.
        SQLSTR &= " where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'   and   tb1.都道府県番号=" & CStr(Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)) & "   and   " &
                    "((" & g選択 & "=0   and   tb1.保険者番号=" & CStr(Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)) & ")  or  (" & g選択 & "=1 and   (select SEL from 保険者マスタ where TCD=tb1.都道府県番号   and   HCD=tb1.保険者番号)=1)) "

        SQLSTR &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基23CSV出力 = False

        Dim WW_lod_strem As StreamWriter
        ' Code page 932 is Shift JIS, applied to both the header and the data lines.
        Dim WW_lod_enc As Encoding = Encoding.GetEncoding(932) 'Shift JIS
        ' The writer is opened before the Try and overwrites any existing file; if opening fails,
        ' the exception escapes unwrapped and the Finally block never runs.
        WW_lod_strem = New StreamWriter(pPATH, False, WW_lod_enc)
        ' Marks the writer as still open so that Finally closes it if anything below throws.
        WW_ERR = True

        Try

            CSVSTR = ""
            ' Header labels must stay in the same order as the values appended in the read loop; a
            ' column added to one place needs the matching change in the other.
            CSVSTR &= """年度"""
            CSVSTR &= ",""都道府県番号"""
            CSVSTR &= ",""市町村番号"""
            CSVSTR &= ",""市町村名"""
            CSVSTR &= ",""#011"""
            CSVSTR &= ",""#012"""
            CSVSTR &= ",""#013"""
            CSVSTR &= ",""#014"""
            CSVSTR &= ",""#015"""
            CSVSTR &= ",""#016"""
            CSVSTR &= ",""#017"""
            CSVSTR &= ",""#018"""
            CSVSTR &= ",""#019"""
            CSVSTR &= ",""#020"""
            CSVSTR &= ",""#022"""
            CSVSTR &= ",""#023"""
            CSVSTR &= ",""#024"""
            CSVSTR &= ",""#025"""
            CSVSTR &= ",""#026"""
            CSVSTR &= ",""#027"""
            CSVSTR &= ",""#028"""
            CSVSTR &= ",""#029"""
            CSVSTR &= ",""#030"""
            CSVSTR &= ",""#041"""
            CSVSTR &= ",""#056"""
            CSVSTR &= ",""#057"""
            CSVSTR &= ",""#058"""
            CSVSTR &= ",""#059"""
            CSVSTR &= ",""#060"""
            CSVSTR &= ",""#071"""
            CSVSTR &= ",""#078"""
            CSVSTR &= ",""#079"""
            CSVSTR &= ",""#080"""
            CSVSTR &= ",""#081"""
            CSVSTR &= ",""#088"""
            CSVSTR &= ",""#089"""
            CSVSTR &= ",""#090"""
            CSVSTR &= ",""#091"""
            CSVSTR &= ",""#092"""
            CSVSTR &= ",""#093"""
            CSVSTR &= ",""#094"""
            CSVSTR &= ",""#095"""
            CSVSTR &= ",""#096"""
            CSVSTR &= ",""#097"""
            CSVSTR &= ",""#098"""
            CSVSTR &= ",""#099"""
            CSVSTR &= ",""#100"""
            CSVSTR &= ",""#111"""
            CSVSTR &= ",""#112"""
            CSVSTR &= ",""#113"""
            CSVSTR &= ",""#114"""
            CSVSTR &= ",""#115"""
            CSVSTR &= ",""#116"""
            CSVSTR &= ",""#117"""
            CSVSTR &= ",""#118"""
            CSVSTR &= ",""#119"""
            CSVSTR &= ",""#120"""

            WW_lod_strem.WriteLine(CSVSTR)

            ' OUTCNT is class-level state shared with Finally, so it is reset before any rows are
            ' counted.
            OUTCNT = 0
            DR = DBC.ExecuteSql2(SQLSTR)
            If DR.HasRows Then
                Do While DR.Read

                    Dim WW_年度 As Date = DR("tb1_年度")

                    CSVSTR = ""
                    ' GetWareki2 formats the year with the pattern ggJJ年度, and the result is
                    ' written quoted.
                    CSVSTR &= """" & GetWareki2(DR("tb1_年度"), "ggJJ年度") & """"
                    ' Val turns the value into a number before padding, so 1 becomes "01" and 13
                    ' stays "13".
                    CSVSTR &= "," & Val(DR("tb1_都道府県番号")).ToString("00")
                    ' Padded to three digits, so 5 becomes "005".
                    CSVSTR &= "," & Val(DR("tb1_保険者番号")).ToString("000")
                    ' One Refer lookup per row builds the name from the raw reader values as TCD=…
                    ' AND HCD=…, and the result is wrapped in double quotes.
                    CSVSTR &= ",""" & Refer("保険者マスタ", "HNM", "TCD=" & DR("tb1_都道府県番号") & " AND " & "HCD" & "=" & DR("tb1_保険者番号")) & """"

                    ' Numeric items are appended unquoted, in the reader's default string form.
                    CSVSTR &= "," & DR("tb1_H011")
                    CSVSTR &= "," & DR("tb1_H012")
                    CSVSTR &= "," & DR("tb1_H013")
                    CSVSTR &= "," & DR("tb1_H014")
                    CSVSTR &= "," & DR("tb1_H015")
                    CSVSTR &= "," & DR("tb1_H016")
                    CSVSTR &= "," & DR("tb1_H017")
                    CSVSTR &= "," & DR("tb1_H018")
                    CSVSTR &= "," & DR("tb1_H019")
                    CSVSTR &= "," & DR("tb1_H020")
                    CSVSTR &= "," & DR("tb1_H022")
                    CSVSTR &= "," & DR("tb1_H023")
                    CSVSTR &= "," & DR("tb1_H024")
                    CSVSTR &= "," & DR("tb1_H025")
                    CSVSTR &= "," & DR("tb1_H026")
                    CSVSTR &= "," & DR("tb1_H027")
                    CSVSTR &= "," & DR("tb1_H028")
                    CSVSTR &= "," & DR("tb1_H029")
                    CSVSTR &= "," & DR("tb1_H030")
                    CSVSTR &= "," & DR("tb1_H041")
                    CSVSTR &= "," & DR("tb1_H056")
                    CSVSTR &= "," & DR("tb1_H057")
                    CSVSTR &= "," & DR("tb1_H058")
                    CSVSTR &= "," & DR("tb1_H059")
                    CSVSTR &= "," & DR("tb1_H060")
                    CSVSTR &= "," & DR("tb1_H071")
                    ' Fix truncates toward zero, so 12.7 is written as 12 and -3.5 as -3; only
                    ' H078–H080 and H088–H090 are truncated.
                    CSVSTR &= "," & Fix(DR("tb1_H078"))
                    CSVSTR &= "," & Fix(DR("tb1_H079"))
                    CSVSTR &= "," & Fix(DR("tb1_H080"))
                    CSVSTR &= "," & DR("tb1_H081")
                    CSVSTR &= "," & Fix(DR("tb1_H088"))
                    CSVSTR &= "," & Fix(DR("tb1_H089"))
                    CSVSTR &= "," & Fix(DR("tb1_H090"))
                    CSVSTR &= "," & DR("tb1_H091")
                    CSVSTR &= "," & DR("tb1_H092")
                    CSVSTR &= "," & DR("tb1_H093")
                    CSVSTR &= "," & DR("tb1_H094")
                    CSVSTR &= "," & DR("tb1_H095")
                    CSVSTR &= "," & DR("tb1_H096")
                    CSVSTR &= "," & DR("tb1_H097")
                    CSVSTR &= "," & DR("tb1_H098")
                    CSVSTR &= "," & DR("tb1_H099")
                    CSVSTR &= "," & DR("tb1_H100")
                    CSVSTR &= "," & DR("tb1_A111")
                    CSVSTR &= "," & DR("tb1_A112")
                    CSVSTR &= "," & DR("tb1_A113")
                    CSVSTR &= "," & DR("tb1_A114")
                    CSVSTR &= "," & DR("tb1_A115")
                    CSVSTR &= "," & DR("tb1_A116")
                    CSVSTR &= "," & DR("tb1_A117")
                    CSVSTR &= "," & DR("tb1_A118")
                    CSVSTR &= "," & DR("tb1_A119")
                    CSVSTR &= "," & DR("tb1_A120")

                    ' CNM_CUT is applied to data lines only; the header was written directly.
                    WW_lod_strem.WriteLine(CNM_CUT(CSVSTR))
                    ' Counts only lines actually written, which decides later whether the file is
                    ' kept.
                    OUTCNT += 1
                Loop
            End If
            ' Closing here flushes the file before the Finally block checks it with File.Exists.
            WW_lod_strem.Close()
            ' Clearing the flag stops Finally from closing the writer a second time.
            WW_ERR = False
        Catch ex As Exception
            ' Zeroing the count makes Finally delete the partly written file and skip adding to
            ' CHKCNT.
            OUTCNT = 0
            ' The original exception is kept as InnerException, and the message gets the method
            ' name as a prefix.
            Throw New Exception("基23CSV出力 " & ex.Message, ex)
        Finally
            If WW_ERR Then
                WW_lod_strem.Close()
            End If
            ' This also runs after an exception, which sets OUTCNT to 0. If no rows were written
            ' or the export failed, the file is deleted, even one holding only the header.
            ' Otherwise the rows written are added to CHKCNT and the file is kept.
            If OUTCNT = 0 And File.Exists(pPATH) Then
                File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            ' The reader is released whether or not the loop finished.
            If DR IsNot Nothing Then
                DR.Dispose()
            End If
        End Try


        ' Reached only when nothing threw, so the result is True even when zero rows were
        ' exported; the earlier False assignment never reaches the caller, and failure shows only
        ' as an exception.
        Return True


    End Function

End Class
