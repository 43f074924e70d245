' Two export routines each look up one year, prefecture and insurer in the 様式24HF042 table and
' append every matching row to a text file as a Shift_JIS comma-separated line. 基FD024F416 writes
' record type 4F428 with all thirteen H-columns it selects. 基FD024F417 writes type 4F429, which
' places three selected columns among zero fields. Both reset the class counter OUTCNT, add the
' lines they wrote to CHKCNT, and delete the output file when a call writes nothing.
Imports System.Data.Odbc
Imports System.Text
Imports System.IO
Partial Public Class FPDCLASSck

#Region "電算データ作成　国保連　標準化関連"
#Region "２４表"
    ''' <summary>
    ''' Writes 4F428 lines for the given keys and returns True, or throws with the method name
    ''' prefixed to the message.
    ''' </summary>
    Public Function 基FD024F416(pPATH As String, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim dbErrFlg As Boolean
        Dim dbREADER As OdbcDataReader
        Dim dbSelectCommand As String
        Dim rec As String
        Dim OUT As System.IO.StreamWriter
        ' Code page 932 is Shift_JIS, so the output file is written in that encoding.
        Dim sjis As Encoding = Encoding.GetEncoding(932)
        Dim txtに書込成功 As Boolean

        dbREADER = Nothing
        dbSelectCommand = ""
        rec = ""
        txtに書込成功 = False

        dbSelectCommand = "select "
        dbSelectCommand &= " tb1.年度 As tb1_年度"
        dbSelectCommand &= ",tb1.都道府県番号 As tb1_都道府県番号"
        dbSelectCommand &= ",tb1.保険者番号 As tb1_保険者番号"
        dbSelectCommand &= ",tb1.H131I As tb1_H131I"
        dbSelectCommand &= ",tb1.H221I As tb1_H221I"
        dbSelectCommand &= ",tb1.H132I As tb1_H132I"
        dbSelectCommand &= ",tb1.H133I As tb1_H133I"
        dbSelectCommand &= ",tb1.H134I As tb1_H134I"
        dbSelectCommand &= ",tb1.H222I As tb1_H222I"
        dbSelectCommand &= ",tb1.H135I As tb1_H135I"
        dbSelectCommand &= ",tb1.H136I As tb1_H136I"
        dbSelectCommand &= ",tb1.H137I As tb1_H137I"
        dbSelectCommand &= ",tb1.H223I As tb1_H223I"
        dbSelectCommand &= ",tb1.H138I As tb1_H138I"
        dbSelectCommand &= ",tb1.H139I As tb1_H139I"
        dbSelectCommand &= ",tb1.H140I As tb1_H140I"
        dbSelectCommand &= " from 様式24HF042 As tb1 "
        ' The year is quoted with single quotes doubled. The two numbers pass through Val, so text
        ' such as "abc" becomes 0 and "12abc" becomes 12.
        dbSelectCommand &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " & _
                         "  and " & _
                         "  tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & " " & _
                         "  and " & _
                         "  tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        dbSelectCommand &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "



        dbErrFlg = False

        ' The file is opened in append mode before the Try, so an open failure reaches the caller
        ' unwrapped and the Finally block does not run.
        OUT = New StreamWriter(pPATH, True, sjis)     '第二引数をfalseにすると上書き出力
        ' The flag stays True while the writer is open, so Finally closes it only on the exception
        ' path.
        txtに書込成功 = True

        Try

            OUTCNT = 0

            dbREADER = DBC.ExecuteSql2(dbSelectCommand)

            If dbREADER.HasRows = True Then

                Do Until dbREADER.Read = False
                    ' The year column is read as a Date, and only the last two digits of its year
                    ' go into the key.
                    Dim 年度 As Date = dbREADER("tb1_年度")
                    Dim 都道府県番号 As String = dbREADER("tb1_年度")
                    Dim 旧保険者番号 As String = dbREADER("tb1_都道府県番号")

                    Dim 保険者番号 As String
                    保険者番号 = Refer("保険者マスタ", "OLDHCD", "HCD=" & dbREADER("tb1_保険者番号"))
                    If 保険者番号 = "0" Then 保険者番号 = ""
                    保険者番号 = Val(If(保険者番号 <> "", 保険者番号, dbREADER("tb1_保険者番号"))).ToString("000")

                    rec = ""
                    ' For example, a year in 2023, prefecture 7 and insurer "012" give the key
                    ' "4F4282307012", written with its quotes.
                    rec &= """" & "4F428" & 年度.ToString("yyyy").Substring(2, 2) & Val(dbREADER("tb1_都道府県番号")).ToString("00") & 保険者番号 & """"
                    ' A fixed zero field comes before the thirteen values, which follow in SELECT
                    ' order.
                    rec &= "," & 0
                    rec &= "," & dbREADER("tb1_H131I")
                    rec &= "," & dbREADER("tb1_H221I")
                    rec &= "," & dbREADER("tb1_H132I")
                    rec &= "," & dbREADER("tb1_H133I")
                    rec &= "," & dbREADER("tb1_H134I")
                    rec &= "," & dbREADER("tb1_H222I")
                    rec &= "," & dbREADER("tb1_H135I")
                    rec &= "," & dbREADER("tb1_H136I")
                    rec &= "," & dbREADER("tb1_H137I")
                    rec &= "," & dbREADER("tb1_H223I")
                    rec &= "," & dbREADER("tb1_H138I")
                    rec &= "," & dbREADER("tb1_H139I")
                    rec &= "," & dbREADER("tb1_H140I")

                    OUT.WriteLine(CNM_CUT(rec))

                    OUTCNT = OUTCNT + 1
                Loop

            End If

            ' On success the writer is closed here and the flag is cleared, so Finally does not
            ' close it a second time.
            OUT.Close()
            txtに書込成功 = False

            Exit Try

        Catch ex As Exception
            ' The original exception is kept as the inner exception.
            Throw New Exception("基FD024F416 " & ex.Message, ex)
        Finally
            If txtに書込成功 = True Then OUT.Close()
            ' Because the file is opened in append mode, a call that writes no rows deletes the
            ' whole file, including lines appended earlier.
            If OUTCNT = 0 And File.Exists(pPATH) Then
                File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            If dbREADER IsNot Nothing Then dbREADER.Dispose()
        End Try
        ' This is reached only when no exception is thrown.
        Return True

    End Function

    ''' <summary>
    ''' Works like 基FD024F416 but writes type 4F429 lines that use columns H152I, H155I and H158I.
    ''' </summary>
    Public Function 基FD024F417(pPATH As String, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim dbErrFlg As Boolean
        Dim dbREADER As OdbcDataReader
        Dim dbSelectCommand As String
        Dim rec As String
        Dim OUT As System.IO.StreamWriter
        Dim sjis As Encoding = Encoding.GetEncoding(932)
        Dim txtに書込成功 As Boolean

        dbREADER = Nothing
        dbSelectCommand = ""
        rec = ""
        txtに書込成功 = False

        dbSelectCommand = "select "
        dbSelectCommand &= " tb1.年度 As tb1_年度"
        dbSelectCommand &= ",tb1.都道府県番号 As tb1_都道府県番号"
        dbSelectCommand &= ",tb1.保険者番号 As tb1_保険者番号"
        dbSelectCommand &= ",tb1.H152I As tb1_H152I"
        dbSelectCommand &= ",tb1.H155I As tb1_H155I"
        dbSelectCommand &= ",tb1.H158I As tb1_H158I"
        dbSelectCommand &= " from 様式24HF042 As tb1 "
        dbSelectCommand &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " & _
                         "  and " & _
                         "  tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & " " & _
                         "  and " & _
                         "  tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        dbSelectCommand &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "



        dbErrFlg = False

        OUT = New StreamWriter(pPATH, True, sjis)     '第二引数をfalseにすると上書き出力
        txtに書込成功 = True

        Try

            OUTCNT = 0

            dbREADER = DBC.ExecuteSql2(dbSelectCommand)

            If dbREADER.HasRows = True Then

                Do Until dbREADER.Read = False
                    ' The year, prefecture and insurer handling is the same as in 基FD024F416.
                    Dim 年度 As Date = dbREADER("tb1_年度")
                    Dim 都道府県番号 As String = dbREADER("tb1_年度")
                    Dim 旧保険者番号 As String = dbREADER("tb1_都道府県番号")

                    Dim 保険者番号 As String
                    保険者番号 = Refer("保険者マスタ", "OLDHCD", "HCD=" & dbREADER("tb1_保険者番号"))
                    If 保険者番号 = "0" Then 保険者番号 = ""
                    保険者番号 = Val(If(保険者番号 <> "", 保険者番号, dbREADER("tb1_保険者番号"))).ToString("000")

                    rec = ""
                    ' The key layout matches 4F428 but starts with "4F429".
                    rec &= """" & "4F429" & 年度.ToString("yyyy").Substring(2, 2) & Val(dbREADER("tb1_都道府県番号")).ToString("00") & 保険者番号 & """"
                    ' Each selected value follows three zero fields, which gives twelve fields
                    ' after the key.
                    rec &= "," & 0
                    rec &= "," & 0
                    rec &= "," & 0
                    rec &= "," & dbREADER("tb1_H152I")
                    rec &= "," & 0
                    rec &= "," & 0
                    rec &= "," & 0
                    rec &= "," & dbREADER("tb1_H155I")
                    rec &= "," & 0
                    rec &= "," & 0
                    rec &= "," & 0
                    rec &= "," & dbREADER("tb1_H158I")

                    OUT.WriteLine(CNM_CUT(rec))

                    OUTCNT = OUTCNT + 1
                Loop

            End If

            OUT.Close()
            txtに書込成功 = False

            Exit Try

        Catch ex As Exception
            Throw New Exception("基FD024F417 " & ex.Message, ex)
        Finally
            If txtに書込成功 = True Then OUT.Close()
            ' As in 基FD024F416, a call that writes nothing deletes the appended file.
            If OUTCNT = 0 And File.Exists(pPATH) Then
                File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            If dbREADER IsNot Nothing Then dbREADER.Dispose()
        End Try
        Return True

    End Function
#End Region
#End Region

End Class
