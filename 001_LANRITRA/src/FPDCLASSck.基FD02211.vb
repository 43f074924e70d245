' Exports rows of the 様式22H table as comma-separated lines encoded in code page 932, with one
' method for each record kind from 02211 to 02215. Each method appends to the file at pPATH. Every
' method follows the same sequence: build a query filtered by year, prefecture number and insurer
' number; open an appending writer; read the rows and write one line per row through CNM_CUT;
' close the writer; then either delete a file that is still empty or add the row count to CHKCNT.
' The methods share two class fields: OUTCNT, which each call resets and uses to count its own
' rows, and CHKCNT, which keeps adding up across calls. In the 02213 and 02215 layouts, each block
' of four values holds three literal zeros and one table column.
Imports System.Data.Common
Imports System.Data.Odbc
Imports System.IO
Imports System.Text

Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Writes one line per matching row, with H081B, H088B, H089B and H090B after the quoted key.
    ''' It returns True whenever it finishes, so callers learn of failures only through exceptions.
    ''' A failure while opening the writer happens before the Try, so it propagates unwrapped and
    ''' leaves OUTCNT and CHKCNT untouched.
    ''' </summary>
    Public Function 基FD02211(pPATH As String,
                          pﾈﾝﾄﾞ As String,
                          pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String,
                          pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim RTN As Boolean = False
        'データリーダー
        Dim dr As OdbcDataReader = Nothing
        Dim SQL As String = ""
        Dim Inf As String = ""
        ' Set once the writer is open and cleared after the normal Close, so the Finally block
        ' closes the writer only on the failure path.
        Dim 処理中 As Boolean = False

        'SQL文の編集
        SQL = "select "
        SQL += " tb1.年度 As tb1_年度"
        SQL += ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL += ",tb1.保険者番号 As tb1_保険者番号"
        SQL += ",tb1.H081B As tb1_H081B"
        SQL += ",tb1.H088B As tb1_H088B"
        SQL += ",tb1.H089B As tb1_H089B"
        SQL += ",tb1.H090B As tb1_H090B"
        SQL += " from 様式22H As tb1 "
        ' The year goes in as a quoted string with any single quote doubled. The two numbers pass
        ' through Val, so text with no leading digits becomes 0 and leading digits are kept, e.g.
        ' "13abc" gives 13.
        SQL += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" & _
             "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & _
             "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        ' The filter fixes all three sort columns, so the order among matching rows is left to the
        ' database.
        SQL += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "


        ' Code page 932 is Shift-JIS, so the key and values are written as Shift-JIS bytes.
        Dim ENC = Encoding.GetEncoding(932)
        ' Append mode keeps existing lines and creates a missing file. A file newly created here
        ' stays empty when no row is read, which is what lets the Finally block delete it.
        Dim sw = New StreamWriter(pPATH, True, ENC)
        処理中 = True

        Try
            ' OUTCNT is a class field; resetting it here means the Finally block tests and adds up
            ' only this call's rows.
            OUTCNT = 0

            dr = DBC.ExecuteSql2(SQL)
            ' When HasRows is false the loop is skipped and OUTCNT stays 0, so a new empty file is
            ' removed afterwards.
            If dr.HasRows Then
                Do While dr.Read

                    '出力情報
                    Dim w_年度 As Date = dr("tb1_年度") ' 年度
                    Dim w_年 As String = dr("tb1_年度") ' 回送年月(年度)
                    Dim w_都道府県番号 As String = dr("tb1_都道府県番号") ' 都道府県番号
                    ' Refer is called with 保険者マスタ, OLDHCD and the condition HCD=<row insurer
                    ' number>. A result of "0" is treated as empty, and a non-empty result
                    ' replaces the row's own insurer number in the key.
                    Dim HCD = Refer("保険者マスタ", "OLDHCD", "HCD=" & dr("tb1_保険者番号"))
                    If HCD = "0" Then HCD = ""
                    ' Val followed by ToString("000") pads to three digits, so "5" gives "005". A
                    ' number of four or more digits is written in full and lengthens the key.
                    Dim 保険者番号 As String = Val(CStr(If(HCD <> "", HCD, dr("tb1_保険者番号")))).ToString("000") ' 保険者番号

                    Inf = ""
                    ' The key sits inside one pair of double quotes. For example, year 2023,
                    ' prefecture 1 and insurer 5 give "022112301005": the five-character kind,
                    ' then 23, then 01, then 005.
                    Inf += """" + "02211"									' データ区分
                    ' Substring(2, 2) keeps the last two digits of the four-digit year, e.g. 2023
                    ' gives 23. The prefecture below is padded to two digits, so 1 gives 01.
                    Inf += w_年度.ToString("yyyy").Substring(2, 2)							' 年度
                    Inf += Val(dr("tb1_都道府県番号")).ToString("00")				' 都道府県
                    Inf += 保険者番号			    		'保険者番号
                    Inf += """"
                    ' Values follow the key unquoted and in select order. Each one is read by its
                    ' alias, so adding a field needs both a select alias and a line here.
                    Inf = Inf & "," & dr("tb1_H081B")				' 棟数
                    Inf = Inf & "," & dr("tb1_H088B")				' 保健事業の実施に要した費用　　　　Ａ
                    Inf = Inf & "," & dr("tb1_H089B")				' 上記Ａの事業運営に要した費用　　　Ｃ
                    Inf = Inf & "," & dr("tb1_H090B")				' そのうち人件費　　　　　　　　　　Ｅ
                    sw.WriteLine(CNM_CUT(Inf))
                    OUTCNT += 1
                Loop
            End If
            ' Closing here flushes the buffered lines before the Finally block checks the file
            ' length. Without it, a file whose rows were still buffered could measure zero bytes
            ' and be deleted.
            sw.Close()
            処理中 = False
        Catch ex As Exception
            ' The method name is put in front of the message, and the original exception is passed
            ' on as the inner exception.
            Throw New Exception("基FD02211 " + ex.Message, ex)
        Finally
            ' True only when the Try failed after the writer opened, so lines written so far are
            ' flushed before the length check.
            If 処理中 Then
                sw.Close()
            End If
            ' With no rows written, the file is deleted only while it is empty, so lines earlier
            ' exports appended to it are kept. This also runs after a failure, so a file holding some rows is kept
            ' and those rows are counted.
            If OUTCNT = 0 And File.Exists(pPATH) AndAlso New FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If

            ' The reader is disposed last. It is still Nothing if ExecuteSql2 threw before
            ' returning.
            If dr IsNot Nothing Then dr.Dispose()

        End Try
        ' Reached only when no exception was thrown, so the result is always True.
        RTN = True
        Return RTN

    End Function
    ''' <summary>
    ''' Same flow as 基FD02211 with kind 02212. It writes thirteen values: H091 to H100 in three
    ''' blocks of four, then one final value.
    ''' </summary>
    Public Function 基FD02212(pPATH As String,
                          pﾈﾝﾄﾞ As String,
                          pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String,
                          pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim RTN As Boolean = False
        'データリーダー
        Dim dr As OdbcDataReader = Nothing
        Dim SQL As String = ""
        Dim Inf As String = ""
        Dim 処理中 As Boolean = False

        'SQL文の編集
        SQL = "select "
        SQL += " tb1.年度 As tb1_年度"
        SQL += ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL += ",tb1.保険者番号 As tb1_保険者番号"
        SQL += ",tb1.H091 As tb1_H091"
        SQL += ",tb1.H092 As tb1_H092"
        SQL += ",tb1.H092A As tb1_H092A"
        SQL += ",tb1.H092B As tb1_H092B"
        SQL += ",tb1.H094 As tb1_H094"
        SQL += ",tb1.H095 As tb1_H095"
        SQL += ",tb1.H095A As tb1_H095A"
        SQL += ",tb1.H095B As tb1_H095B"
        SQL += ",tb1.H097 As tb1_H097"
        SQL += ",tb1.H098 As tb1_H098"
        SQL += ",tb1.H098A As tb1_H098A"
        SQL += ",tb1.H098B As tb1_H098B"
        SQL += ",tb1.H100 As tb1_H100"
        SQL += " from 様式22H As tb1 "
        SQL += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" & _
             "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & _
             "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        SQL += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        Dim ENC = Encoding.GetEncoding(932)
        Dim sw = New StreamWriter(pPATH, True, ENC)
        処理中 = True

        Try
            ' Reset for each call, as in 基FD02211, so CHKCNT receives only this call's rows.
            OUTCNT = 0

            dr = DBC.ExecuteSql2(SQL)
            If dr.HasRows Then
                Do While dr.Read

                    '出力情報
                    Dim w_年度 As Date = dr("tb1_年度") ' 年度
                    Dim w_年 As String = dr("tb1_年度") ' 回送年月(年度)
                    Dim w_都道府県番号 As String = dr("tb1_都道府県番号") ' 都道府県番号
                    ' The same insurer lookup runs once per row, so each line costs one Refer call
                    ' in addition to the reader.
                    Dim HCD = Refer("保険者マスタ", "OLDHCD", "HCD=" & dr("tb1_保険者番号"))
                    If HCD = "0" Then HCD = ""
                    Dim 保険者番号 As String = Val(CStr(If(HCD <> "", HCD, dr("tb1_保険者番号")))).ToString("000") ' 保険者番号

                    Inf = ""
                    Inf += """" + "02212"									' データ区分
                    Inf += w_年度.ToString("yyyy").Substring(2, 2)							' 年度
                    Inf += Val(dr("tb1_都道府県番号")).ToString("00")				' 都道府県
                    Inf += 保険者番号			    		'保険者番号
                    Inf += """"
                    ' The thirteen fields are appended in select order. Moving a line changes the
                    ' column position in the file without any error.
                    Inf = Inf & "," & dr("tb1_H091")			' ①ア.被保険者数　　　　　　　　　　　　　年度末
                    Inf = Inf & "," & dr("tb1_H092")			' イ.被扶養者数　　　　　　　　　　　　　　年度末
                    Inf = Inf & "," & dr("tb1_H092A")			' ａ.　うち20歳以上40歳未満　　　　　　　　年度末
                    Inf = Inf & "," & dr("tb1_H092B")			' ｂ.　うち40歳以上65歳未満　　　　　　　　年度末
                    Inf = Inf & "," & dr("tb1_H094")			' ②ア.被保険者数　　　　　　　　　　　　　年度平均
                    Inf = Inf & "," & dr("tb1_H095")			' イ.被扶養者数　　　　　　　　　　　　　　年度平均
                    Inf = Inf & "," & dr("tb1_H095A")			' ａ.　うち20歳以上40歳未満　　　　　　　　年度平均
                    Inf = Inf & "," & dr("tb1_H095B")			' ｂ.　うち40歳以上65歳未満　　　　　　　　年度平均
                    Inf = Inf & "," & dr("tb1_H097")			' ①ア.被保険者数　　　　　　　　　　　　　出産育児時一時金
                    Inf = Inf & "," & dr("tb1_H098")			' イ.被扶養者数　　　　　　　　　　　　　　出産育児時一時金
                    Inf = Inf & "," & dr("tb1_H098A")			' ａ.　うち20歳以上40歳未満　　　　　　　　出産育児時一時金
                    Inf = Inf & "," & dr("tb1_H098B")			' ｂ.　うち40歳以上65歳未満　　　　　　　　出産育児時一時金
                    Inf = Inf & "," & dr("tb1_H100")			' 出産育児交付金
                    sw.WriteLine(CNM_CUT(Inf))
                    OUTCNT += 1
                Loop
            End If
            ' Flushes the lines before the length test in the Finally block.
            sw.Close()
            処理中 = False
        Catch ex As Exception
            Throw New Exception("基FD02212 " + ex.Message, ex)
        Finally
            If 処理中 Then
                sw.Close()
            End If
            ' When this call wrote nothing but the file already held earlier lines, the file is
            ' kept and zero is added to CHKCNT.
            If OUTCNT = 0 And File.Exists(pPATH) AndAlso New FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If

            If dr IsNot Nothing Then dr.Dispose()

        End Try
        RTN = True
        Return RTN

    End Function
    ''' <summary>
    ''' Same flow with kind 02213. It writes twelve values in three blocks of four; in each block
    ''' the first three values are the literal 0 and the fourth comes from H093, H096 or H099.
    ''' </summary>
    Public Function 基FD02213(pPATH As String,
                          pﾈﾝﾄﾞ As String,
                          pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String,
                          pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim RTN As Boolean = False
        'データリーダー
        Dim dr As OdbcDataReader = Nothing
        Dim SQL As String = ""
        Dim Inf As String = ""
        Dim 処理中 As Boolean = False

        'SQL文の編集
        SQL = "select "
        SQL += " tb1.年度 As tb1_年度"
        SQL += ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL += ",tb1.保険者番号 As tb1_保険者番号"
        SQL += ",tb1.H093 As tb1_H093"
        SQL += ",tb1.H096 As tb1_H096"
        SQL += ",tb1.H099 As tb1_H099"
        SQL += " from 様式22H As tb1 "
        SQL += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" & _
             "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & _
             "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        SQL += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        Dim ENC = Encoding.GetEncoding(932)
        Dim sw = New StreamWriter(pPATH, True, ENC)
        処理中 = True

        Try
            OUTCNT = 0

            ' The reader comes from DBC.ExecuteSql2 and is read only forward, one row per line.
            dr = DBC.ExecuteSql2(SQL)
            If dr.HasRows Then
                Do While dr.Read

                    '出力情報
                    Dim w_年度 As Date = dr("tb1_年度") ' 年度
                    Dim w_年 As String = dr("tb1_年度") ' 回送年月(年度)
                    Dim w_都道府県番号 As String = dr("tb1_都道府県番号") ' 都道府県番号
                    Dim HCD = Refer("保険者マスタ", "OLDHCD", "HCD=" & dr("tb1_保険者番号"))
                    If HCD = "0" Then HCD = ""
                    Dim 保険者番号 As String = Val(CStr(If(HCD <> "", HCD, dr("tb1_保険者番号")))).ToString("000") ' 保険者番号

                    Inf = ""
                    Inf += """" + "02213"									' データ区分
                    Inf += w_年度.ToString("yyyy").Substring(2, 2)							' 年度
                    Inf += Val(dr("tb1_都道府県番号")).ToString("00")				' 都道府県
                    Inf += 保険者番号			    		'保険者番号
                    Inf += """"
                    ' The integer 0 concatenates as the text "0", so a line reads
                    ' key,0,0,0,H093,0,0,0,H096,0,0,0,H099.
                    Inf += "," & 0			' ①ア.退職被保険者等数　　　　　　　　　　年度末
                    Inf += "," & 0			' イ.退職被扶養者数　　　　　　　　　　　年度末
                    Inf += "," & 0			' ａ.　うち20歳以上40歳未満　　　　　　　年度末
                    Inf = Inf & "," & dr("tb1_H093")			' ｂ.　うち40歳以上65歳未満　　　　　　　年度末
                    Inf += "," & 0			' ②ア.退職被保険者等数　　　　　　　　　　年度平均
                    Inf += "," & 0			' イ.退職被扶養者数　　　　　　　　　　　年度平均
                    Inf += "," & 0			' ａ.　うち20歳以上40歳未満　　　　　　　年度平均
                    Inf = Inf & "," & dr("tb1_H096")			' ｂ.　うち40歳以上65歳未満　　　　　　　年度平均
                    Inf += "," & 0			' ①ア.退職被保険者等数　　　　　　　　　　出産育児時一時金
                    Inf += "," & 0			' イ.退職被扶養者数　　　　　　　　　　　出産育児時一時金
                    Inf += "," & 0			' ａ.　うち20歳以上40歳未満　　　　　　　出産育児時一時金
                    Inf = Inf & "," & dr("tb1_H099")			' ｂ.　うち40歳以上65歳未満　　　　　　　出産育児時一時金
                    sw.WriteLine(CNM_CUT(Inf))
                    OUTCNT += 1
                Loop
            End If
            ' Closes before the Finally check, so the written lines count toward the file length.
            sw.Close()
            処理中 = False
        Catch ex As Exception
            Throw New Exception("基FD02213 " + ex.Message, ex)
        Finally
            If 処理中 Then
                sw.Close()
            End If
            ' A file created by this call and left with no rows is removed, so no empty file
            ' remains.
            If OUTCNT = 0 And File.Exists(pPATH) AndAlso New FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If

            If dr IsNot Nothing Then dr.Dispose()

        End Try
        ' Any failure has already left through the Catch, so True is the only value returned.
        RTN = True
        Return RTN

    End Function
    ''' <summary>
    ''' Same flow with kind 02214 and thirteen values taken from A111 through A120, in the same
    ''' block layout as 基FD02212.
    ''' </summary>
    Public Function 基FD02214(pPATH As String,
                          pﾈﾝﾄﾞ As String,
                          pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String,
                          pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim RTN As Boolean = False
        'データリーダー
        Dim dr As OdbcDataReader = Nothing
        Dim SQL As String = ""
        Dim Inf As String = ""
        Dim 処理中 As Boolean = False

        'SQL文の編集
        SQL = "select "
        SQL += " tb1.年度 As tb1_年度"
        SQL += ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL += ",tb1.保険者番号 As tb1_保険者番号"
        SQL += ",tb1.A111 As tb1_A111"
        SQL += ",tb1.A112 As tb1_A112"
        SQL += ",tb1.A112A As tb1_A112A"
        SQL += ",tb1.A112B As tb1_A112B"
        SQL += ",tb1.A114 As tb1_A114"
        SQL += ",tb1.A115 As tb1_A115"
        SQL += ",tb1.A115A As tb1_A115A"
        SQL += ",tb1.A115B As tb1_A115B"
        SQL += ",tb1.A117 As tb1_A117"
        SQL += ",tb1.A118 As tb1_A118"
        SQL += ",tb1.A118A As tb1_A118A"
        SQL += ",tb1.A118B As tb1_A118B"
        SQL += ",tb1.A120 As tb1_A120"
        SQL += " from 様式22H As tb1 "
        SQL += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" & _
             "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & _
             "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        SQL += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        Dim ENC = Encoding.GetEncoding(932)
        Dim sw = New StreamWriter(pPATH, True, ENC)
        処理中 = True

        Try
            OUTCNT = 0

            ' Rows come back already filtered to one year, prefecture and insurer. The loop still
            ' writes every row that matches.
            dr = DBC.ExecuteSql2(SQL)
            If dr.HasRows Then
                Do While dr.Read

                    '出力情報
                    Dim w_年度 As Date = dr("tb1_年度") ' 年度
                    Dim w_年 As String = dr("tb1_年度") ' 回送年月(年度)
                    Dim w_都道府県番号 As String = dr("tb1_都道府県番号") ' 都道府県番号
                    Dim HCD = Refer("保険者マスタ", "OLDHCD", "HCD=" & dr("tb1_保険者番号"))
                    If HCD = "0" Then HCD = ""
                    Dim 保険者番号 As String = Val(CStr(If(HCD <> "", HCD, dr("tb1_保険者番号")))).ToString("000") ' 保険者番号

                    Inf = ""
                    Inf += """" + "02214"									' データ区分
                    Inf += w_年度.ToString("yyyy").Substring(2, 2)							' 年度
                    Inf += Val(dr("tb1_都道府県番号")).ToString("00")				' 都道府県
                    Inf += 保険者番号			    		'保険者番号
                    Inf += """"
                    Inf = Inf & "," & dr("tb1_A111")			' ①ア.被保険者数　　　　　　　　　　　　　年度末
                    Inf = Inf & "," & dr("tb1_A112")			' イ.被扶養者数　　　　　　　　　　　　　　年度末
                    Inf = Inf & "," & dr("tb1_A112A")			' ａ.　うち20歳以上40歳未満　　　　　　　　年度末
                    Inf = Inf & "," & dr("tb1_A112B")			' ｂ.　うち40歳以上65歳未満　　　　　　　　年度末
                    Inf = Inf & "," & dr("tb1_A114")			' ②ア.被保険者数　　　　　　　　　　　　　年度平均
                    Inf = Inf & "," & dr("tb1_A115")			' イ.被扶養者数　　　　　　　　　　　　　　年度平均
                    Inf = Inf & "," & dr("tb1_A115A")			' ａ.　うち20歳以上40歳未満　　　　　　　　年度平均
                    Inf = Inf & "," & dr("tb1_A115B")			' ｂ.　うち40歳以上65歳未満　　　　　　　　年度平均
                    Inf = Inf & "," & dr("tb1_A117")			' ①ア.被保険者数　　　　　　　　　　　　　出産育児時一時金
                    Inf = Inf & "," & dr("tb1_A118")			' イ.被扶養者数　　　　　　　　　　　　　　出産育児時一時金
                    Inf = Inf & "," & dr("tb1_A118A")			' ａ.　うち20歳以上40歳未満　　　　　　　　出産育児時一時金
                    Inf = Inf & "," & dr("tb1_A118B")			' ｂ.　うち40歳以上65歳未満　　　　　　　　出産育児時一時金
                    Inf = Inf & "," & dr("tb1_A120")			' 出産育児交付金
                    ' An exception from Refer, CNM_CUT or a conversion leaves earlier lines in the
                    ' stream, and the Finally block still closes the writer and counts them.
                    sw.WriteLine(CNM_CUT(Inf))
                    OUTCNT += 1
                Loop
            End If
            sw.Close()
            処理中 = False
        Catch ex As Exception
            Throw New Exception("基FD02214 " + ex.Message, ex)
        Finally
            If 処理中 Then
                sw.Close()
            End If
            ' Because OUTCNT was reset at the start, a count from an earlier call is never added
            ' to CHKCNT a second time.
            If OUTCNT = 0 And File.Exists(pPATH) AndAlso New FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If

            If dr IsNot Nothing Then dr.Dispose()

        End Try
        RTN = True
        Return RTN

    End Function
    ''' <summary>
    ''' Same flow with kind 02215, laid out like 基FD02213, with A113, A116 and A119 in the fourth
    ''' slot of each block.
    ''' </summary>
    Public Function 基FD02215(pPATH As String,
                          pﾈﾝﾄﾞ As String,
                          pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String,
                          pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim RTN As Boolean = False
        'データリーダー
        Dim dr As OdbcDataReader = Nothing
        Dim SQL As String = ""
        Dim Inf As String = ""
        Dim 処理中 As Boolean = False

        'SQL文の編集
        SQL = "select "
        SQL += " tb1.年度 As tb1_年度"
        SQL += ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL += ",tb1.保険者番号 As tb1_保険者番号"
        SQL += ",tb1.A113 As tb1_A113"
        SQL += ",tb1.A116 As tb1_A116"
        SQL += ",tb1.A119 As tb1_A119"
        SQL += " from 様式22H As tb1 "
        SQL += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" & _
             "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & _
             "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        SQL += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        Dim ENC = Encoding.GetEncoding(932)
        ' Opened before the Try, so this method's Catch does not wrap a failure to open the file.
        Dim sw = New StreamWriter(pPATH, True, ENC)
        処理中 = True

        Try
            OUTCNT = 0

            dr = DBC.ExecuteSql2(SQL)
            If dr.HasRows Then
                Do While dr.Read

                    '出力情報
                    Dim w_年度 As Date = dr("tb1_年度") ' 年度
                    Dim w_年 As String = dr("tb1_年度") ' 回送年月(年度)
                    Dim w_都道府県番号 As String = dr("tb1_都道府県番号") ' 都道府県番号
                    Dim HCD = Refer("保険者マスタ", "OLDHCD", "HCD=" & dr("tb1_保険者番号"))
                    If HCD = "0" Then HCD = ""
                    Dim 保険者番号 As String = Val(CStr(If(HCD <> "", HCD, dr("tb1_保険者番号")))).ToString("000") ' 保険者番号

                    Inf = ""
                    Inf += """" + "02215"									' データ区分
                    Inf += w_年度.ToString("yyyy").Substring(2, 2)							' 年度
                    Inf += Val(dr("tb1_都道府県番号")).ToString("00")				' 都道府県
                    Inf += 保険者番号			    		'保険者番号
                    Inf += """"
                    ' Each placeholder adds ",0", so the zero positions never depend on the
                    ' database.
                    Inf += "," & 0			' ①ア.退職被保険者等数　　　　　　　　　　年度末
                    Inf += "," & 0			' イ.退職被扶養者数　　　　　　　　　　　年度末
                    Inf += "," & 0			' ａ.　うち20歳以上40歳未満　　　　　　　年度末
                    Inf = Inf & "," & dr("tb1_A113")			' ｂ.　うち40歳以上65歳未満　　　　　　　年度末
                    Inf += "," & 0			' ②ア.退職被保険者等数　　　　　　　　　　年度平均
                    Inf += "," & 0			' イ.退職被扶養者数　　　　　　　　　　　年度平均
                    Inf += "," & 0			' ａ.　うち20歳以上40歳未満　　　　　　　年度平均
                    Inf = Inf & "," & dr("tb1_A116")			' ｂ.　うち40歳以上65歳未満　　　　　　　年度平均
                    Inf += "," & 0			' ①ア.退職被保険者等数　　　　　　　　　　出産育児時一時金
                    Inf += "," & 0			' イ.退職被扶養者数　　　　　　　　　　　出産育児時一時金
                    Inf += "," & 0			' ａ.　うち20歳以上40歳未満　　　　　　　出産育児時一時金
                    Inf = Inf & "," & dr("tb1_A119")			' ｂ.　うち40歳以上65歳未満　　　　　　　出産育児時一時金
                    sw.WriteLine(CNM_CUT(Inf))
                    OUTCNT += 1
                Loop
            End If
            ' Flushing here makes the length check in the Finally block see every line written.
            sw.Close()
            処理中 = False
        Catch ex As Exception
            Throw New Exception("基FD02215 " + ex.Message, ex)
        Finally
            If 処理中 Then
                sw.Close()
            End If
            If OUTCNT = 0 And File.Exists(pPATH) AndAlso New FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If

            If dr IsNot Nothing Then dr.Dispose()

        End Try
        ' Returned only after the Finally block has closed the writer, updated the counts and
        ' disposed the reader.
        RTN = True
        Return RTN

    End Function

End Class
