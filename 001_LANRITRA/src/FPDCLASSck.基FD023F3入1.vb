Option Strict Off
Option Explicit On
Imports System.Data.Odbc
Imports System.Globalization
Imports System.IO

Partial Public Class FPDCLASSck

#Region "国保連提出用データ作成"

    ''' <summary>
    ''' 国保連-様式23HF03 被保険者数更新
    ''' </summary>
    ''' <param name="gINDX"></param>
    ''' <param name="gNO1">移し変え保険者(H10101)</param>
    ''' <param name="gNO2">移し変え保険者(H10102)</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function 基FD023F3入1(gINDX As Integer, gNO1 As Integer, gNO2 As Integer) As Boolean

        基FD023F3入1 = False

        ' Any exception below, including one from a blank or badly formed value in 入力WK, is
        ' rethrown with the method name prefixed, and the result stays False; rows already sent to
        ' ExecuteSql5 are not undone here.
        Try
            ' With no input loaded there is nothing to apply, so the method returns False without
            ' throwing.
            If 入力WK Is Nothing Then
                基FD023F3入1 = False
                Exit Function
            End If

            Dim sSql As String = ""
            Dim wUpdCda As String
            Dim wNN As String

            ' 入力WK is indexed (column, row). The second dimension counts rows, and columns 21 to
            ' 25 hold the year, prefecture, insurer, row number and table code used below.
            For i As Integer = 0 To 入力WK.GetLength(1) - 1
                '初期
                sSql = ""

                ' The first row with an empty column 0 ends the scan, so rows after a gap are
                ' never applied.
                If 入力WK(0, i) Is Nothing OrElse 入力WK(0, i) = "" Then
                    Exit For
                End If

                wNN = 入力WK(21, i)
                ' The eight-digit year is reshaped for the WHERE clause, e.g. "20190401" gives
                ' "2019/04/01"; a shorter value makes Substring throw, and the Catch rethrows it.
                wNN = wNN.Substring(0, 4) & "/" & wNN.Substring(4, 2) & "/" & wNN.Substring(6, 2)
                wNN = Replace(wNN, "'", "''")
                Dim wTCD As String = 入力WK(22, i)
                ' wTCD and wHCD are used only in the 省令8条 lookup.
                Dim wHCD As String = 入力WK(23, i)

                ' A row is applied only when its table code is 3F3, its row number equals gNO1 or
                ' gNO2, and its CONTL entry has SEL 1. Because And does not short-circuit, the
                ' CONTL lookup runs for every row, including rows the first two tests already
                ' reject. Under Option Strict Off, the row-number text is compared numerically
                ' with the Integer arguments.
                If 入力WK(25, i) = "3F3" And
                   (入力WK(24, i) = gNO1 Or 入力WK(24, i) = gNO2) And
                   ワーク参照2("CONTL", "SEL", "NENDO = " & 入力WK(21, i) & " AND TCD = " & 入力WK(22, i) & " AND HCD = " & 入力WK(23, i), 0) = 1 Then
                    ' wUpdCda is the separator placed before each SET item. It is empty for the
                    ' first item and a comma after that, so the list builds as "A = 1,B = 2".
                    wUpdCda = ""

                    wUpdCda = ""
                    sSql = ""
                    sSql &= "UPDATE 様式23HF03"
                    sSql &= "   SET "

                    '基盤2 移し変え保険者(H010101)
                    If 入力WK(24, i) = gNO1 Then
                        ' gINDX picks the column suffix, e.g. gINDX 3 sets H01003, the text column
                        ' that 基FD023F301 reads back for the same index. Quotes in the value are
                        ' doubled.
                        sSql &= wUpdCda & "H010" & Val(gINDX).ToString("00") & " = " & "'" & Replace(入力WK(1, i), "'", "''") & "'"
                        wUpdCda = ","
                    End If

                    '被保険者数(第1表)・65～69歳
                    If 入力WK(24, i) = gNO1 Then
                        ' Row gNO1 fills H071, H078, H079 and H080 from input columns 2 to 5.
                        ' These are the numbers 基FD023F301 exports for the same index.
                        sSql &= wUpdCda & "H071" & Val(gINDX).ToString("00") & " = " & SQL数値_151(入力WK(2, i))
                        wUpdCda = ","
                    End If
                    '被保険者数(第1表)・70～74歳
                    If 入力WK(24, i) = gNO1 Then
                        sSql &= wUpdCda & "H078" & Val(gINDX).ToString("00") & " = " & SQL数値_151(入力WK(3, i))
                        wUpdCda = ","
                    End If
                    '被保険者数(第1表)・75歳以上 前期高齢者
                    If 入力WK(24, i) = gNO1 Then
                        sSql &= wUpdCda & "H079" & Val(gINDX).ToString("00") & " = " & SQL数値_151(入力WK(4, i))
                        wUpdCda = ","
                    End If
                    '被保険者数(第1表)・75歳以上 後期高齢者
                    If 入力WK(24, i) = gNO1 Then
                        sSql &= wUpdCda & "H080" & Val(gINDX).ToString("00") & " = " & SQL数値_151(入力WK(5, i))
                        wUpdCda = ","
                    End If

                    '被保険者数(第2表)・65～69歳
                    If 入力WK(24, i) = gNO2 Then
                        ' Row gNO2 puts the same input columns 2 to 5 into H081, H088, H089 and
                        ' H090, the set that 基FD023F302 exports. If gNO1 equals gNO2, one
                        ' statement sets both groups.
                        sSql &= wUpdCda & "H081" & Val(gINDX).ToString("00") & " = " & SQL数値_151(入力WK(2, i))
                        wUpdCda = ","
                    End If
                    '被保険者数(第2表)・70～74歳
                    If 入力WK(24, i) = gNO2 Then
                        sSql &= wUpdCda & "H088" & Val(gINDX).ToString("00") & " = " & SQL数値_151(入力WK(3, i))
                        wUpdCda = ","
                    End If
                    '被保険者数(第2表)・75歳以上 前期高齢者
                    If 入力WK(24, i) = gNO2 Then
                        sSql &= wUpdCda & "H089" & Val(gINDX).ToString("00") & " = " & SQL数値_151(入力WK(4, i))
                        wUpdCda = ","
                    End If
                    '被保険者数(第2表)・75歳以上 後期高齢者
                    If 入力WK(24, i) = gNO2 Then
                        sSql &= wUpdCda & "H090" & Val(gINDX).ToString("00") & " = " & SQL数値_151(入力WK(5, i))
                        wUpdCda = ","
                    End If

                    '省令8条
                    sSql &= wUpdCda & "省令8条 = '" & ワーク参照2("CONTL", "算定省令", "NENDO=" & 入力WK(21, i) & " AND TCD=" & wTCD & " AND HCD=" & wHCD, 0) & "'"
                    wUpdCda = ","

                    ' 省令8条 is appended for every matched row, taken from CONTL for the same year,
                    ' prefecture and insurer, so the SET list always has at least that item.
                    sSql &= " WHERE "
                    ' 年度 is matched with the slashed form built above, while the CONTL lookups use
                    ' the raw eight-digit value.
                    sSql &= "年度 = '" & wNN & "'"
                    ' SQL数値_151 drops leading zeros from the keys, e.g. "013" becomes 13. A blank
                    ' key makes it throw.
                    sSql &= " AND 都道府県番号 = " & SQL数値_151(入力WK(22, i))
                    sSql &= " AND 保険者番号 = " & SQL数値_151(入力WK(23, i))

                    ' This repeats the row-number test, so the UPDATE is sent only for gNO1 or
                    ' gNO2 rows.
                    If 入力WK(24, i) = gNO1 Or 入力WK(24, i) = gNO2 Then
                        '更新
                        DBC.ExecuteSql5(sSql)
                    End If

                End If

            Next i

        Catch ex As Exception
            Throw New Exception("基FD023F3入1 " & ex.Message, ex)
        End Try

        基FD023F3入1 = True


    End Function

    ''' <summary>
    ''' The value is parsed with the current culture and written in invariant form, so the SQL
    ''' always gets "." as the decimal point. Under a culture that groups with commas, "1,234" gives
    ''' "1234". A blank or non-numeric value throws FormatException.
    ''' </summary>
    Private Function SQL数値_151(ByVal pValue As String) As String
        Return Decimal.Parse(pValue).ToString(CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' 国保連-様式23HF03 入力フラグ更新
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function 基FD023F3入2() As Boolean

        基FD023F3入2 = False

        Try
            ' With no input loaded, the method returns False without an exception.
            If 入力WK Is Nothing Then
                基FD023F3入2 = False
                Exit Function
            End If

            Dim sSql As String = ""
            Dim wUpdCda As String
            Dim wNN As String

            ' 入力WK is scanned the same way as in 基FD023F3入1, stopping at the first row with an
            ' empty column 0.
            For i As Integer = 0 To 入力WK.GetLength(1) - 1
                '初期
                sSql = ""

                If 入力WK(0, i) Is Nothing OrElse 入力WK(0, i) = "" Then
                    Exit For
                End If

                wNN = 入力WK(21, i)
                wNN = wNN.Substring(0, 4) & "/" & wNN.Substring(4, 2) & "/" & wNN.Substring(6, 2)
                wNN = Replace(wNN, "'", "''")

                ' Row number 9 carries the input flag and matches the "3F309" key that 基FD023F303
                ' writes. The CONTL SEL lookup again runs for every row.
                If 入力WK(25, i) = "3F3" And 入力WK(24, i) = 9 And
                    ワーク参照2("CONTL", "SEL", "NENDO = " & 入力WK(21, i) & " AND TCD = " & 入力WK(22, i) & " AND HCD = " & 入力WK(23, i), 0) = 1 Then
                    wUpdCda = ""

                    wUpdCda = ""
                    sSql = ""
                    sSql &= "UPDATE 様式23HF03"
                    sSql &= "   SET "

                    '基盤2 入力フラグ
                    If 入力WK(24, i) = 9 Then
                        ' The flag goes through SQL数値_151, so it must be numeric text; e.g. "1" is
                        ' written unquoted as 1.
                        sSql &= wUpdCda & "入力フラグ = " & SQL数値_151(入力WK(1, i))
                        wUpdCda = ","
                    End If

                    sSql &= " WHERE "
                    ' The key is built as in 基FD023F3入1: the slashed year, plus the prefecture and
                    ' insurer with leading zeros removed.
                    sSql &= "年度 = '" & wNN & "'"
                    sSql &= " AND 都道府県番号 = " & SQL数値_151(入力WK(22, i))
                    sSql &= " AND 保険者番号 = " & SQL数値_151(入力WK(23, i))

                    If 入力WK(24, i) = 9 Then
                        '更新
                        DBC.ExecuteSql5(sSql)
                    End If

                End If

            Next i

        Catch ex As Exception
            Throw New Exception("基FD023F3入2 " & ex.Message, ex)
        End Try

        基FD023F3入2 = True


    End Function
    ''' <summary>
    ''' 国保連-様式23HF03 削除
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function 基FD023F3削() As Boolean

        基FD023F3削 = False

        ' Any failure is rethrown with the method name and the result stays False; deletes already
        ' sent are not undone here.
        Try

            Dim sSql As String = ""
            Dim wNN As String


            ' CONTL is indexed (column, row), and an empty column 0 marks the end of the loaded
            ' rows.
            For i As Integer = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, i) = "" Then
                    Exit For
                End If

                ' The table-3 row is deleted for entries whose column 106 is 1 and column 30 is 0.
                ' 基FD023F3前 inserts for the same column-106 value when column 30 is 1, so the two
                ' methods cover opposite cases. No prefecture filter is applied here.
                If CONTL(106, i) = 1 And CONTL(30, i) = 0 Then

                    wNN = CONTL(1, i)
                    ' The eight-digit value is parsed into a DateTime and assigned back to a
                    ' String. The text placed in the query therefore follows the current culture's
                    ' date format, not the slashed input.
                    wNN = DateTime.Parse(wNN.Substring(0, 4) & "/" & wNN.Substring(4, 2) & "/" & wNN.Substring(6, 2))

                    '初期
                    sSql = ""
                    sSql &= "DELETE FROM 様式23HF03"
                    sSql &= " WHERE "
                    sSql &= "年度 = '" & wNN & "'"
                    ' The prefecture and insurer from CONTL go into the SQL exactly as they are
                    ' stored.
                    sSql &= " AND 都道府県番号 = " & CONTL(2, i)
                    sSql &= " AND 保険者番号 = " & CONTL(3, i)

                    '更新
                    DBC.ExecuteSql5(sSql)

                End If
            Next i


            基FD023F3削 = True

        Catch ex As Exception
            Throw New Exception("基FD023F3削 " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' 国保連-被保険者台帳(第1表)作成
    ''' </summary>
    ''' <param name="gﾈﾝﾄﾞ">年度</param>
    ''' <param name="gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ">都道府県番号</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function 基FD023F3前(gﾈﾝﾄﾞ As String, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean

        基FD023F3前 = False

        ' Rows inserted before an error remain, the exception is rethrown with the method name,
        ' and the result stays False.
        Try
            Dim sSql As String = ""

            For i As Integer = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, i) = "" Then
                    Exit For
                End If

                ' The CONTL prefecture is compared with the argument padded to two digits, e.g.
                ' "1" becomes "01". Because And does not short-circuit, all four tests, including
                ' the Exist call, run for every entry.
                If CONTL(2, i) = Val(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString("00") And
                     Exist(2, Decimal.Parse(CONTL(3, i)), "様式23HF03", "保険者番号", "年度 = '" & gﾈﾝﾄﾞ & "' AND 都道府県番号 = " & CONTL(2, i)) And
                     CONTL(106, i) = 1 And CONTL(30, i) = 1 Then

                    '初期
                    sSql = ""
                    sSql &= "Insert Into 様式23HF03"
                    sSql &= "  ("
                    sSql &= "年度"
                    sSql &= ",都道府県番号"
                    sSql &= ",保険者番号"
                    sSql &= ",H01001"
                    sSql &= ",H01002"
                    sSql &= ",H01003"
                    sSql &= ",H01004"
                    sSql &= ",H01005"
                    sSql &= ",H01006"
                    sSql &= ",H01007"
                    sSql &= ",H01008"
                    sSql &= ",H01009"
                    sSql &= ",省令8条"
                    sSql &= ") Values  ("
                    ' A blank year is stored as null rather than an empty string.
                    sSql &= "" & If(gﾈﾝﾄﾞ.Trim = "", "null", "'" & gﾈﾝﾄﾞ & "'")
                    sSql &= "," & CONTL(2, i)
                    sSql &= "," & CONTL(3, i)
                    ' The ten empty strings match H01001 to H01009 and 省令8条, one for each listed
                    ' column after the key. 基FD023F3入1 later overwrites them by year, prefecture
                    ' and insurer.
                    sSql &= ",''"
                    sSql &= ",''"
                    sSql &= ",''"
                    sSql &= ",''"
                    sSql &= ",''"
                    sSql &= ",''"
                    sSql &= ",''"
                    sSql &= ",''"
                    sSql &= ",''"
                    sSql &= ",''"
                    sSql &= ")"

                    '更新
                    DBC.ExecuteSql5(sSql)

                End If
            Next i

            基FD023F3前 = True

        Catch ex As Exception
            Throw New Exception("基FD023F3前 " & ex.Message, ex)
        End Try

    End Function
    '★国
    ''' <summary>
    ''' 国保連-身体状況調査票項目（第1表）作成
    ''' </summary>
    ''' <param name="pPATH">出力パス</param>
    ''' <param name="pﾈﾝﾄﾞ">年度</param>
    ''' <param name="pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ">都道府県番号</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function 基FD023F3国(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim mySR As OdbcDataReader = Nothing
        Dim sSQL As String = ""
        Dim wLine As String = ""
        Dim myExist As Boolean = False

        sSQL = "select "
        sSQL &= " tb1.年度 As tb1_年度"
        sSQL &= ",tb1.都道府県番号 As tb1_都道府県番号"
        sSQL &= ",tb1.保険者番号 As tb1_保険者番号"
        sSQL &= ",tb1.H01001 As tb1_H01001"
        sSQL &= ",tb1.H07101 As tb1_H07101"
        sSQL &= ",tb1.H07801 As tb1_H07801"
        sSQL &= ",tb1.H07901 As tb1_H07901"
        sSQL &= ",tb1.H08001 As tb1_H08001"
        sSQL &= ",tb1.H08101 As tb1_H08101"
        sSQL &= ",tb1.H08801 As tb1_H08801"
        sSQL &= ",tb1.H08901 As tb1_H08901"
        sSQL &= ",tb1.H09001 As tb1_H09001"
        sSQL &= ",tb1.H01002 As tb1_H01002"
        sSQL &= ",tb1.H07102 As tb1_H07102"
        sSQL &= ",tb1.H07802 As tb1_H07802"
        sSQL &= ",tb1.H07902 As tb1_H07902"
        sSQL &= ",tb1.H08002 As tb1_H08002"
        sSQL &= ",tb1.H08102 As tb1_H08102"
        sSQL &= ",tb1.H08802 As tb1_H08802"
        sSQL &= ",tb1.H08902 As tb1_H08902"
        sSQL &= ",tb1.H09002 As tb1_H09002"
        sSQL &= ",tb1.H01003 As tb1_H01003"
        sSQL &= ",tb1.H07103 As tb1_H07103"
        sSQL &= ",tb1.H07803 As tb1_H07803"
        sSQL &= ",tb1.H07903 As tb1_H07903"
        sSQL &= ",tb1.H08003 As tb1_H08003"
        sSQL &= ",tb1.H08103 As tb1_H08103"
        sSQL &= ",tb1.H08803 As tb1_H08803"
        sSQL &= ",tb1.H08903 As tb1_H08903"
        sSQL &= ",tb1.H09003 As tb1_H09003"
        sSQL &= ",tb1.H01004 As tb1_H01004"
        sSQL &= ",tb1.H07104 As tb1_H07104"
        sSQL &= ",tb1.H07804 As tb1_H07804"
        sSQL &= ",tb1.H07904 As tb1_H07904"
        sSQL &= ",tb1.H08004 As tb1_H08004"
        sSQL &= ",tb1.H08104 As tb1_H08104"
        sSQL &= ",tb1.H08804 As tb1_H08804"
        sSQL &= ",tb1.H08904 As tb1_H08904"
        sSQL &= ",tb1.H09004 As tb1_H09004"
        sSQL &= ",tb1.入力フラグ As tb1_入力フラグ"
        sSQL &= " from 様式23HF03 As tb1 "
        sSQL &= " inner join 県集計保険者 As tb2 On tb1.年度 = tb2.NENDO And tb1.保険者番号 = tb2.HCD"
        sSQL &= "  where  tb2.DIV='K'   and   tb2.集計SEL01=1   and   tb1.年度='" & pﾈﾝﾄﾞ & "'   and   tb1.都道府県番号=" & pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & "   and   tb1.保険者番号<>0 "
        sSQL &= " ORDER BY tb1.年度 ASC , tb1.都道府県番号 ASC , tb1.保険者番号 ASC "

        基FD023F3国 = False

        'Shift JIS で書き込む
        Dim fs2 As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        ' The writer is created before the Try, so a failure to open pPATH propagates unwrapped
        ' and the Finally block does not run. Passing False replaces any existing file.
        Dim ST As New System.IO.StreamWriter(pPATH, False, fs2)

        ' myExist stays True until the normal Close, so the Finally block closes the writer only
        ' when an error cut the loop short.
        myExist = True

        Try
            ' OUTCNT is reset before the query, so a failure there counts zero rows and the
            ' Finally block deletes the empty file. The other exports in this class use the same
            ' OUTCNT.
            OUTCNT = 0
            mySR = DBC.ExecuteSql2(sSQL)

            If mySR.HasRows = True Then

                Do While mySR.Read
                    ' The year string becomes a Date through implicit conversion, so it must be
                    ' date text such as "2019/04/01".
                    Dim wNENDO As Date = pﾈﾝﾄﾞ
                    ' An OLDHCD of "0" means no old number, so the current insurer number is kept;
                    ' otherwise the old number replaces it in the output.
                    Dim wNEWHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & mySR("tb1_保険者番号"))
                    If wNEWHCD = "0" Then
                        wNEWHCD = ""
                    End If
                    Dim wHCD As String = If(wNEWHCD <> "", wNEWHCD, mySR("tb1_保険者番号"))
                    wLine = ""

                    ' This produces a two-digit year, e.g. 2005 gives "05", Val turns that into 5,
                    ' and the format pads it back to "05".
                    wLine &= Val(wNENDO.ToString("yy")).ToString("00")
                    wLine &= "," & Val(mySR("tb1_都道府県番号")).ToString("00")
                    ' The insurer number is padded to three digits, e.g. 7 gives "007".
                    wLine &= "," & Val(wHCD).ToString("000")
                    ' Text columns are quoted only when non-empty. Numeric columns go through Val,
                    ' so a blank becomes 0.
                    wLine &= "," & If(mySR("tb1_H01001") <> "", """" & mySR("tb1_H01001") & """", "")
                    wLine &= "," & Val(mySR("tb1_H07101"))
                    wLine &= "," & Val(mySR("tb1_H07801"))
                    wLine &= "," & Val(mySR("tb1_H07901"))
                    wLine &= "," & Val(mySR("tb1_H08001"))
                    wLine &= "," & Val(mySR("tb1_H08101"))
                    wLine &= "," & Val(mySR("tb1_H08801"))
                    wLine &= "," & Val(mySR("tb1_H08901"))
                    wLine &= "," & Val(mySR("tb1_H09001"))
                    wLine &= "," & If(mySR("tb1_H01002") <> "", """" & mySR("tb1_H01002") & """", "")
                    wLine &= "," & Val(mySR("tb1_H07102"))
                    wLine &= "," & Val(mySR("tb1_H07802"))
                    wLine &= "," & Val(mySR("tb1_H07902"))
                    wLine &= "," & Val(mySR("tb1_H08002"))
                    wLine &= "," & Val(mySR("tb1_H08102"))
                    wLine &= "," & Val(mySR("tb1_H08802"))
                    wLine &= "," & Val(mySR("tb1_H08902"))
                    wLine &= "," & Val(mySR("tb1_H09002"))
                    wLine &= "," & If(mySR("tb1_H01003") <> "", """" & mySR("tb1_H01003") & """", "")
                    wLine &= "," & Val(mySR("tb1_H07103"))
                    wLine &= "," & Val(mySR("tb1_H07803"))
                    wLine &= "," & Val(mySR("tb1_H07903"))
                    wLine &= "," & Val(mySR("tb1_H08003"))
                    wLine &= "," & Val(mySR("tb1_H08103"))
                    wLine &= "," & Val(mySR("tb1_H08803"))
                    wLine &= "," & Val(mySR("tb1_H08903"))
                    wLine &= "," & Val(mySR("tb1_H09003"))
                    wLine &= "," & If(mySR("tb1_H01004") <> "", """" & mySR("tb1_H01004") & """", "")
                    wLine &= "," & Val(mySR("tb1_H07104"))
                    wLine &= "," & Val(mySR("tb1_H07804"))
                    wLine &= "," & Val(mySR("tb1_H07904"))
                    wLine &= "," & Val(mySR("tb1_H08004"))
                    wLine &= "," & Val(mySR("tb1_H08104"))
                    wLine &= "," & Val(mySR("tb1_H08804"))
                    wLine &= "," & Val(mySR("tb1_H08904"))
                    wLine &= "," & Val(mySR("tb1_H09004"))
                    ' The input flag is written as stored, unquoted, as the last field.
                    wLine &= "," & mySR("tb1_入力フラグ")

                    ST.WriteLine(CNM_CUT(wLine))
                    OUTCNT += 1

                Loop

            End If

            ' After the normal close, clearing myExist keeps the Finally block from closing the
            ' writer a second time.
            ST.Close()
            myExist = False

            基FD023F3国 = True
        Catch ex As Exception
            ' Rows written before an error stay in the file. Because OUTCNT is then above zero,
            ' the Finally block keeps the file and adds those rows to CHKCNT.
            Throw New Exception("基FD023F3国 " & ex.Message, ex)
        Finally
            If myExist = True Then
                ST.Close()
            End If
            '出力件数が０件の場合はファイルを消す
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) Then
                System.IO.File.Delete(pPATH)
            Else
                ' CHKCNT is never reset by these methods, so it totals the rows of every file
                ' these exports keep.
                CHKCNT += OUTCNT
            End If
            If mySR IsNot Nothing Then
                mySR.Dispose()
            End If
        End Try

    End Function

#End Region

End Class
