Imports System.IO

Partial Public Class FPDCLASSck

    '処理数

    'コントロールマスタ項目バッファ

    '入力ワークバッファ

    '保険者マスタ項目バッファ

    'チェック件数

    '数値項目をSQL文用の数値表記に変換する
    Private Function 数値項目SQL(ByVal pVAL As String) As String
        ' NumberStyles.Number allows surrounding spaces, a sign, thousands separators and a
        ' decimal point, but not an exponent. "1,234" becomes "1234", "-5.0" stays "-5.0", and
        ' "1E3" or an empty string throws, which the callers' Catch blocks wrap.
        Return Decimal.Parse(pVAL, System.Globalization.NumberStyles.Number, System.Globalization.CultureInfo.InvariantCulture).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function
    '---------------------------------------------------------------------------
    '    テキスト出力２　サブ処理
    '   【引数】pPATH   = 出力先ファイル名
    '           pINDX   = 行をカウントするインデックス
    '           p行     = 行数
    '           pﾈﾝﾄﾞ       = 西暦年度（yyyy）
    '           pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = 都道府県番号
    '           pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ   = 保険者番号
    '   【戻値】True=正常、False=異常
    '---------------------------------------------------------------------------
    '基FD023F3続01
    Public Function 基FD023F3続01(ByVal pPATH As String, ByVal pINDX As Integer, ByVal p行 As Integer, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim rsDATA As Odbc.OdbcDataReader = Nothing
        Dim wSql As String = ""
        Dim wLINE As String = ""
        Dim ioFILE As StreamWriter
        Dim wDate As Date
        Dim w行 As String = ""

        基FD023F3続01 = False

        Dim FileExist As Boolean = False
        FileExist = False

        '抽出データを選択
        wSql = "select "
        wSql += " tb1.年度 As tb1_年度"
        wSql += ",tb1.都道府県番号 As tb1_都道府県番号"
        wSql += ",tb1.保険者番号 As tb1_保険者番号"

        ' pINDX is appended as two digits to each column name, so pINDX = 3 selects H01003, H07103
        ' and so on. The aliases drop the suffix, so the reading code below is the same for every
        ' index. An index above 99 produces three digits.
        wSql += ",tb1.H010" & pINDX.ToString("00") & " As tb1_H010"
        wSql += ",tb1.H071" & pINDX.ToString("00") & " As tb1_H071"
        wSql += ",tb1.H078" & pINDX.ToString("00") & " As tb1_H078"
        wSql += ",tb1.H079" & pINDX.ToString("00") & " As tb1_H079"
        wSql += ",tb1.H080" & pINDX.ToString("00") & " As tb1_H080"

        wSql += " from 様式23HF03N As tb1 "
        ' Only the year has its quotes doubled. Prefecture and insurer numbers are inserted into
        ' the query as given.
        wSql += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        wSql += "   and   tb1.都道府県番号=" & pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        wSql += "   and   tb1.保険者番号=" & pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        wSql += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "
        ' The file is opened for appending in code page 932 (Shift_JIS) before the Try. An error
        ' while opening is therefore not wrapped, and the Finally block does not run for it.
        ' Opening also creates the file when it is missing.
        ioFILE = New StreamWriter(pPATH, True, System.Text.Encoding.GetEncoding(932))
        FileExist = True

        Try

            '処理件数の初期化
            OUTCNT = 0
            ' OUTCNT is shared class state. It is reset here and counts the lines written by this
            ' call only.
            rsDATA = DBC.ExecuteSql2(wSql)
            If rsDATA.HasRows Then

                Do Until rsDATA.Read = False

                    ' With Option Strict Off the year column is converted to Date, and only its
                    ' year is used in the key.
                    wDate = rsDATA("tb1_年度")

                    Dim pLOGNM As String = ""
                    Dim w年度 As String = rsDATA("tb1_年度")
                    Dim w都道府県 As String = rsDATA("tb1_都道府県番号")
                    ' The insurer master's OLDHCD replaces the current insurer number when it is
                    ' present. A value of "0" is treated the same as no old code.
                    Dim w保険者 As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & rsDATA("tb1_保険者番号"))

                    If w保険者 = "0" Then
                        w保険者 = ""
                    End If

                    ' For example, no old code with insurer 7 gives "007", while an old code "123"
                    ' gives "123".
                    Dim wHCD As String = Val(CStr(If(w保険者 <> "", w保険者, rsDATA("tb1_保険者番号")))).ToString("000")

                    w行 = p行.ToString("00")

                    wLINE = ""
                    ' The key is "3F7", the two-digit line number, the last two digits of the
                    ' year, a two-digit prefecture and the three-digit insurer. For example, p行 1,
                    ' year 2017, prefecture 13 and insurer 7 give "3F7011713007".
                    wLINE = wLINE & """" & "3F7" & w行 & wDate.ToString("yyyy").Substring(2, 2) & Val(rsDATA("tb1_都道府県番号")).ToString("00") & wHCD & """"

                    wLINE = wLINE & ",""" & rsDATA("tb1_H010") & """"

                    ' Fix truncates toward zero, so 12.9 is written as 12 and -3.7 as -3.
                    wLINE = wLINE & "," & Fix(rsDATA("tb1_H071"))
                    wLINE = wLINE & "," & Fix(rsDATA("tb1_H078"))
                    wLINE = wLINE & "," & Fix(rsDATA("tb1_H079"))
                    wLINE = wLINE & "," & Fix(rsDATA("tb1_H080"))

                    ' Every line passes through CNM_CUT before it is written, and OUTCNT counts
                    ' each line written.
                    ioFILE.WriteLine(CNM_CUT(wLINE))
                    OUTCNT += 1

                Loop
            Else
            End If

            '終了処理
            ioFILE.Close()
            ' FileExist is cleared so the Finally block does not close the writer a second time.
            ' The Return still runs the Finally block.
            FileExist = False
            Return True
        Catch ex As Exception
            Throw New Exception("基FD023F3続01" & " " & ex.Message, ex)
        Finally
            If FileExist = True Then
                ioFILE.Close()
            End If

            ' An empty file is deleted only when this call wrote nothing and the file has length
            ' zero, which means the append-open just created it. Otherwise OUTCNT is added to the
            ' running total CHKCNT; when nothing was written to an existing non-empty file, this
            ' adds zero.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) = True AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If

            ' The reader is disposed on every path, including after an exception.
            If rsDATA IsNot Nothing Then rsDATA.Dispose()

        End Try

    End Function
    '---------------------------------------------------------------------------
    '    テキスト出力２　サブ処理
    '   【引数】pPATH   = 出力先ファイル名
    '           pINDX   = 行をカウントするインデックス
    '           p行     = 行数
    '           pﾈﾝﾄﾞ       = 西暦年度（yyyy）
    '           pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = 都道府県番号
    '           pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ   = 保険者番号
    '   【戻値】True=正常、False=異常
    '---------------------------------------------------------------------------
    '基FD023F3続02
    Public Function 基FD023F3続02(ByVal pPATH As String, ByVal pINDX As Integer, ByVal p行 As Integer, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim rsDATA As Odbc.OdbcDataReader = Nothing
        Dim wSql As String = ""
        Dim wLINE As String = ""
        Dim ioFILE As StreamWriter
        Dim wDate As Date
        Dim w行 As String = ""

        基FD023F3続02 = False

        Dim FileExist As Boolean = False
        FileExist = False

        '抽出データを選択
        wSql = "select "
        wSql += " tb1.年度 As tb1_年度"
        wSql += ",tb1.都道府県番号 As tb1_都道府県番号"
        wSql += ",tb1.保険者番号 As tb1_保険者番号"

        ' The same pINDX suffix is used, this time for H081, H088, H089 and H090. Together with
        ' 基FD023F3続01 this gives the two record shapes that 基FD023F3続入1 reads back as its gNO1 and
        ' gNO2 kinds.
        wSql += ",tb1.H081" & pINDX.ToString("00") & " As tb1_H081"
        wSql += ",tb1.H088" & pINDX.ToString("00") & " As tb1_H088"
        wSql += ",tb1.H089" & pINDX.ToString("00") & " As tb1_H089"
        wSql += ",tb1.H090" & pINDX.ToString("00") & " As tb1_H090"

        wSql += " from 様式23HF03N As tb1 "
        wSql += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        wSql += "   and   tb1.都道府県番号=" & pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        wSql += "   and   tb1.保険者番号=" & pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        wSql += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "
        ioFILE = New StreamWriter(pPATH, True, System.Text.Encoding.GetEncoding(932))
        FileExist = True

        Try

            '処理件数の初期化
            OUTCNT = 0
            rsDATA = DBC.ExecuteSql2(wSql)
            If rsDATA.HasRows Then

                Do Until rsDATA.Read = False

                    wDate = rsDATA("tb1_年度")

                    Dim pLOGNM As String = ""
                    Dim w年度 As String = rsDATA("tb1_年度")
                    Dim w都道府県 As String = rsDATA("tb1_都道府県番号")
                    Dim w保険者 As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & rsDATA("tb1_保険者番号"))

                    If w保険者 = "0" Then
                        w保険者 = ""
                    End If

                    ' The insurer code is resolved exactly as in 基FD023F3続01.
                    Dim wHCD As String = Val(CStr(If(w保険者 <> "", w保険者, rsDATA("tb1_保険者番号")))).ToString("000")

                    w行 = p行.ToString("00")

                    wLINE = ""
                    wLINE = wLINE & """" & "3F7" & w行 & wDate.ToString("yyyy").Substring(2, 2) & Val(rsDATA("tb1_都道府県番号")).ToString("00") & wHCD & """"

                    ' A literal 0 sits in the second field where 基FD023F3続01 writes the H010 text,
                    ' so both line shapes have six fields.
                    wLINE = wLINE & "," & 0

                    wLINE = wLINE & "," & Fix(rsDATA("tb1_H081"))
                    wLINE = wLINE & "," & Fix(rsDATA("tb1_H088"))
                    wLINE = wLINE & "," & Fix(rsDATA("tb1_H089"))
                    wLINE = wLINE & "," & Fix(rsDATA("tb1_H090"))

                    ioFILE.WriteLine(CNM_CUT(wLINE))
                    OUTCNT += 1

                Loop
            Else
            End If

            '終了処理
            ioFILE.Close()
            FileExist = False
            Return True
        Catch ex As Exception
            Throw New Exception("基FD023F3続02" & " " & ex.Message, ex)
        Finally
            If FileExist = True Then
                ioFILE.Close()
            End If

            If OUTCNT = 0 And System.IO.File.Exists(pPATH) = True AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If

            If rsDATA IsNot Nothing Then rsDATA.Dispose()

        End Try

    End Function
    '---------------------------------------------------------------------------
    '    テキスト出力３　サブ処理
    '   【引数】pPATH   = 出力先ファイル名
    '           pﾈﾝﾄﾞ       = 西暦年度（yyyy）
    '           pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = 都道府県番号
    '           pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ   = 保険者番号
    '   【戻値】True=正常、False=異常
    '---------------------------------------------------------------------------
    '基FD023F3続03
    Public Function 基FD023F3続03(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim rsDATA As Odbc.OdbcDataReader = Nothing
        Dim wSql As String = ""
        Dim wLINE As String = ""
        Dim ioFILE As StreamWriter
        Dim wDate As Date

        基FD023F3続03 = False

        Dim FileExist As Boolean = False
        FileExist = False

        '抽出データを選択
        wSql = "select "
        wSql += " tb1.年度 As tb1_年度"
        wSql += ",tb1.都道府県番号 As tb1_都道府県番号"
        wSql += ",tb1.保険者番号 As tb1_保険者番号"
        ' Only the 入力フラグ column is read, without a column index.
        wSql += ",tb1.入力フラグ As tb1_入力フラグ"

        wSql += " from 様式23HF03N As tb1 "
        wSql += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        wSql += "   and   tb1.都道府県番号=" & pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        wSql += "   and   tb1.保険者番号=" & pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        wSql += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "
        ioFILE = New StreamWriter(pPATH, True, System.Text.Encoding.GetEncoding(932))
        FileExist = True

        Try

            '処理件数の初期化
            OUTCNT = 0
            rsDATA = DBC.ExecuteSql2(wSql)
            If rsDATA.HasRows Then

                Do Until rsDATA.Read = False

                    wDate = rsDATA("tb1_年度")

                    Dim pLOGNM As String = ""
                    Dim w年度 As String = rsDATA("tb1_年度")
                    Dim w都道府県 As String = rsDATA("tb1_都道府県番号")
                    Dim w保険者 As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & rsDATA("tb1_保険者番号"))

                    If w保険者 = "0" Then
                        w保険者 = ""
                    End If

                    Dim wHCD As String = Val(CStr(If(w保険者 <> "", w保険者, rsDATA("tb1_保険者番号")))).ToString("000")

                    wLINE = ""
                    ' The line number is fixed at "09", so year 2017, prefecture 13 and insurer 7
                    ' give "3F709171 3007" without the space, that is "3F7091713007". This is the
                    ' same 09 that 基FD023F3続入2 matches in field 24.
                    wLINE = wLINE & """" & "3F709" & wDate.ToString("yyyy").Substring(2, 2) & Val(rsDATA("tb1_都道府県番号")).ToString("00") & wHCD & """"

                    ' 入力フラグ is written as read, without Fix or quoting.
                    wLINE = wLINE & "," & rsDATA("tb1_入力フラグ")

                    ioFILE.WriteLine(CNM_CUT(wLINE))
                    OUTCNT += 1

                Loop
            Else
            End If

            '終了処理
            ioFILE.Close()
            FileExist = False
            Return True
        Catch ex As Exception
            Throw New Exception("基FD023F3続03" & " " & ex.Message, ex)
        Finally
            If FileExist = True Then
                ioFILE.Close()
            End If

            If OUTCNT = 0 And System.IO.File.Exists(pPATH) = True AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If

            If rsDATA IsNot Nothing Then rsDATA.Dispose()

        End Try

    End Function
    '---------------------------------------------------------------------------
    '　インポートテキスト取込（続）項目編集処理
    '　　様式（第二十三号　介護療養型医療施設における入所者の健康管理、安全の確保
    '　　　　　　　　　　　及び褥瘡対策に係る部分）（平成２９年度以降)
    '  　入力データエリア内容をテーブルへ書込む（書込み時天項目＝項目の編集）
    '　　（具体的には、項目の属性、項目の桁数等が適正かチェックする）
    '---------------------------------------------------------------------------
    '基FD023F3続入1
    Public Function 基FD023F3続入1(ByVal gINDX As Integer, ByVal gNO1 As Integer, ByVal gNO2 As Integer) As Boolean
        基FD023F3続入1 = False
        ' Any error is wrapped with the method name. False is returned only when 入力WK is Nothing.
        Try
            If 入力WK Is Nothing Then
                Return False
            End If
            Dim ﾑｽSET As String = ""

            Dim wNEN As String
            Dim wTCD As String
            Dim wHCD As String
            ' Rows are read until the first one whose field 0 is Nothing or empty.
            For i As Integer = 0 To 入力WK.GetLength(1) - 1
                If 入力WK(0, i) Is Nothing Then
                    Exit For
                End If
                If 入力WK(0, i) = "" Then
                    Exit For
                End If

                wNEN = 入力WK(21, i)
                ' Field 21 must be yyyymmdd with at least eight characters, for example "20170401"
                ' becomes "2017/04/01"; a shorter value throws.
                Dim wDATE As String = wNEN.Substring(0, 4) & "/" & wNEN.Substring(4, 2) & "/" & wNEN.Substring(6, 2)
                wTCD = 入力WK(22, i)
                wHCD = 入力WK(23, i)

                ' The row is applied only when it is a "3F7" record, its field 24 equals gNO1 or
                ' gNO2, and the CONTL entry for its year, prefecture and insurer has SEL = 1. And
                ' evaluates the CONTL lookup for every row.
                If 入力WK(25, i) = "3F7" And (入力WK(24, i) = gNO1 Or 入力WK(24, i) = gNO2) And ワーク参照2("CONTL", "SEL", "NENDO = " & 入力WK(21, i) & " AND TCD = " & 入力WK(22, i) & " AND HCD = " & 入力WK(23, i), 0) = 1 Then
                    Dim wFDEL As String = ""

                    ' wFDEL starts empty and becomes a comma after the first SET item, which
                    ' avoids a leading comma.
                    wFDEL = ""

                    '更新 
                    'UPDATE 文              --------------------------
                    ﾑｽSET = ""
                    ﾑｽSET = ﾑｽSET & "UPDATE 様式23HF03N"
                    ﾑｽSET = ﾑｽSET & "   SET "
                    ' A gNO1 row writes its text field 1, with quotes doubled, to H010nn, and its
                    ' numeric fields 2 to 5 to H071nn, H078nn, H079nn and H080nn. Here nn is gINDX
                    ' as two digits, matching the suffix that 基FD023F3続01 reads.
                    If 入力WK(24, i) = gNO1 Then                'H010  
                        ﾑｽSET = ﾑｽSET & wFDEL & "H010" & Val(gINDX).ToString("00") & " = '" & Replace(入力WK(1, i), "'", "''") & "'"
                        wFDEL = ","                   '2回目以降に、SQL文に追加
                    End If

                    If 入力WK(24, i) = gNO1 Then                'H071  
                        ﾑｽSET = ﾑｽSET & wFDEL & "H071" & Val(gINDX).ToString("00") & " = " & 数値項目SQL(入力WK(2, i))
                        wFDEL = ","                   '2回目以降に、SQL文に追加
                    End If

                    If 入力WK(24, i) = gNO1 Then                'H078  
                        ﾑｽSET = ﾑｽSET & wFDEL & "H078" & Val(gINDX).ToString("00") & " = " & 数値項目SQL(入力WK(3, i))
                        wFDEL = ","                   '2回目以降に、SQL文に追加
                    End If

                    If 入力WK(24, i) = gNO1 Then                'H079  
                        ﾑｽSET = ﾑｽSET & wFDEL & "H079" & Val(gINDX).ToString("00") & " = " & 数値項目SQL(入力WK(4, i))
                        wFDEL = ","                   '2回目以降に、SQL文に追加
                    End If

                    If 入力WK(24, i) = gNO1 Then                'H080  
                        ﾑｽSET = ﾑｽSET & wFDEL & "H080" & Val(gINDX).ToString("00") & " = " & 数値項目SQL(入力WK(5, i))
                        wFDEL = ","                   '2回目以降に、SQL文に追加
                    End If

                    ' A gNO2 row writes its fields 2 to 5 to H081nn and H088nn to H090nn. If gNO1
                    ' equals gNO2, both sets of columns are filled from the same fields.
                    If 入力WK(24, i) = gNO2 Then                'H081  
                        ﾑｽSET = ﾑｽSET & wFDEL & "H081" & Val(gINDX).ToString("00") & " = " & 数値項目SQL(入力WK(2, i))
                        wFDEL = ","                   '2回目以降に、SQL文に追加
                    End If

                    If 入力WK(24, i) = gNO2 Then                'H088  
                        ﾑｽSET = ﾑｽSET & wFDEL & "H088" & Val(gINDX).ToString("00") & " = " & 数値項目SQL(入力WK(3, i))
                        wFDEL = ","                   '2回目以降に、SQL文に追加
                    End If

                    If 入力WK(24, i) = gNO2 Then                'H089  
                        ﾑｽSET = ﾑｽSET & wFDEL & "H089" & Val(gINDX).ToString("00") & " = " & 数値項目SQL(入力WK(4, i))
                        wFDEL = ","                   '2回目以降に、SQL文に追加
                    End If

                    If 入力WK(24, i) = gNO2 Then                'H090  
                        ﾑｽSET = ﾑｽSET & wFDEL & "H090" & Val(gINDX).ToString("00") & " = " & 数値項目SQL(入力WK(5, i))
                        wFDEL = ","                   '2回目以降に、SQL文に追加
                    End If

                    '施設種別、本体・サテライトの区分、施設の特性を取得する。
                    ﾑｽSET = ﾑｽSET & wFDEL & "省令8条 = '" & Replace(CStr(ワーク参照2("CONTL", "算定省令", "NENDO=" & wNEN & " AND TCD=" & wTCD & " AND HCD=" & wHCD, 0)), "'", "''") & "'"
                    ' 省令8条 is always set from the CONTL 算定省令 value, so the SET list is never
                    ' empty.
                    wFDEL = ","                   '2回目以降に、SQL文に追加

                    ﾑｽSET = ﾑｽSET & " WHERE "
                    ﾑｽSET = ﾑｽSET & "年度 = '" & Replace(wDATE, "'", "''") & "'"
                    ﾑｽSET = ﾑｽSET & " AND 都道府県番号 = " & 数値項目SQL(入力WK(22, i))
                    ﾑｽSET = ﾑｽSET & " AND 保険者番号 = " & 数値項目SQL(入力WK(23, i))

                    If 入力WK(24, i) = gNO1 Or 入力WK(24, i) = gNO2 Then
                        ' The number of affected rows is kept in a local variable that nothing
                        ' reads, so a missing target row is not reported.
                        Dim wRET As Integer = DBC.ExecuteSql5(ﾑｽSET)
                    End If

                Else
                    ' Rows that fail the condition are skipped without any check.
                    Continue For
                End If
            Next
        Catch ex As Exception
            Throw New Exception("基FD023F3続入1" & " " & ex.Message, ex)
        End Try
        Return True

    End Function

    '---------------------------------------------------------------------------
    '　インポートテキスト取込（続）項目編集処理
    '　　様式（第二十三号　介護療養型医療施設に関する介護老人保健施設調　（平成 29
    '           年度以降分）)
    '　　　　　　　　　　　 
    '  　入力データエリア内容をテーブルへ書込む（書込み時天項目＝項目の編集）
    '　　（具体的には、項目の属性、項目の桁数等が適正かチェックする）
    '---------------------------------------------------------------------------
    '基FD023F3続入2
    Public Function 基FD023F3続入2() As Boolean
        基FD023F3続入2 = False
        Try
            If 入力WK Is Nothing Then
                Return False
            End If
            Dim ﾑｽSET As String = ""

            Dim wNEN As String
            For i As Integer = 0 To 入力WK.GetLength(1) - 1
                If 入力WK(0, i) Is Nothing Then
                    Exit For
                End If
                If 入力WK(0, i) = "" Then
                    Exit For
                End If

                wNEN = 入力WK(21, i)
                Dim wDATE As String = wNEN.Substring(0, 4) & "/" & wNEN.Substring(4, 2) & "/" & wNEN.Substring(6, 2)

                ' Only "3F7" rows of kind 9 with SEL = 1 in CONTL are applied.
                If 入力WK(25, i) = "3F7" And 入力WK(24, i) = 9 And ワーク参照2("CONTL", "SEL", "NENDO = " & 入力WK(21, i) & " AND TCD = " & 入力WK(22, i) & " AND HCD = " & 入力WK(23, i), 0) = 1 Then
                    Dim wFDEL As String = ""

                    wFDEL = ""

                    '更新 
                    'UPDATE 文              --------------------------
                    ﾑｽSET = ""
                    ﾑｽSET = ﾑｽSET & "UPDATE 様式23HF03N"
                    ﾑｽSET = ﾑｽSET & "   SET "

                    ' Field 1 must be numeric. 数値項目SQL throws on anything else, including an empty
                    ' value.
                    If 入力WK(24, i) = 9 Then                '入力フラグ  
                        ﾑｽSET = ﾑｽSET & wFDEL & "入力フラグ = " & 数値項目SQL(入力WK(1, i))
                        wFDEL = ","                   '2回目以降に、SQL文に追加
                    End If

                    ﾑｽSET = ﾑｽSET & " WHERE "
                    ﾑｽSET = ﾑｽSET & "年度 = '" & Replace(wDATE, "'", "''") & "'"
                    ﾑｽSET = ﾑｽSET & " AND 都道府県番号 = " & 数値項目SQL(入力WK(22, i))
                    ﾑｽSET = ﾑｽSET & " AND 保険者番号 = " & 数値項目SQL(入力WK(23, i))

                    If 入力WK(24, i) = 9 Then
                        ' The affected-row count is not checked.
                        Dim wRET As Integer = DBC.ExecuteSql5(ﾑｽSET)
                    End If

                Else
                    Continue For
                End If
            Next
        Catch ex As Exception
            Throw New Exception("基FD023F3続入2" & " " & ex.Message, ex)
        End Try
        Return True

    End Function

    '---------------------------------------------------------------------------
    '　インポートテキスト取込（続）項目編集処理
    '　　　　　　　　　　　　　　コントロールファイル
    '　Ｆ５キー押下時処理（コントロールマスタ削除）
    '　　　　　　　　　　　
    '　　README後にコントロールテーブルから対象項目を一覧表示、一覧行上マウスダ
    '　ブルクリックにより対象データと他一覧・詳細行を同時に削除する。
    '---------------------------------------------------------------------------
    '基FD023F3続削
    Public Function 基FD023F3続削() As Boolean
        基FD023F3続削 = False
        Try
            Dim ﾑｽSET As String = ""
            Dim wDATE As String
            For i As Integer = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, i) = "" Then
                    Exit For
                End If
                ' Rows are deleted only for entries with flag field 106 = 1 and field 34 = 0.
                ' 基FD023F3続前 inserts for the same flag when field 34 = 1.
                If CONTL(106, i) = 1 And CONTL(34, i) = 0 Then
                    Dim wNEN As String = CONTL(1, i)
                    ' The parsed Date is stored into a String, so the year literal is written in
                    ' the current culture's short date format.
                    wDATE = Date.Parse(wNEN.Substring(0, 4) & "/" & wNEN.Substring(4, 2) & "/" & wNEN.Substring(6, 2))

                    'データの削除を行う
                    ﾑｽSET = ""
                    ﾑｽSET = ﾑｽSET & "DELETE FROM 様式23HF03N"
                    ﾑｽSET = ﾑｽSET & " WHERE "
                    ﾑｽSET = ﾑｽSET & "年度 = '" & wDATE & "'"
                    ﾑｽSET = ﾑｽSET & " AND 都道府県番号 = " & CONTL(2, i)
                    ﾑｽSET = ﾑｽSET & " AND 保険者番号 = " & CONTL(3, i)

                    ' Prefecture and insurer are spliced from CONTL as they stand, and the delete
                    ' count is not used.
                    Dim wRET As Integer = DBC.ExecuteSql5(ﾑｽSET)
                End If
            Next

            Return True

        Catch ex As Exception
            Throw New Exception("基FD023F3続削" & " " & ex.Message, ex)
        End Try
    End Function

    '---------------------------------------------------------------------------
    '　インポートテキスト取込（続）項目編集処理
    '　　　　　　　　　　　ninteiテーブルの書込み（監査時２）　
    '　ファイルデータのテーブル書込み前処理（テーブルに既存のデータ（レコード）を
    '　すべて削除する。
    '　（１）費用データの「基本テーブル」の書込み前処理（事業所、サービス種類毎の
    '　　　　登録データすべてを削除する）
    '---------------------------------------------------------------------------
    '基FD023F3続前
    Public Function 基FD023F3続前(ByVal gﾈﾝﾄﾞ As String, ByVal gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean
        基FD023F3続前 = False
        Try
            Dim ﾑｽSET As String = ""
            For i As Integer = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, i) = "" Then
                    Exit For
                End If
                ' The prefecture argument is normalised to two digits, for example "1" becomes
                ' "01". Because And does not short-circuit, Decimal.Parse on CONTL field 3 and the
                ' Exist query on 様式23HF03N run for every CONTL row, and a non-numeric insurer
                ' number throws.
                If CONTL(2, i) = Val(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString("00") And Exist(2, Decimal.Parse(CONTL(3, i)), "様式23HF03N", "保険者番号", "年度 = '" & Replace(gﾈﾝﾄﾞ, "'", "''") & "' AND 都道府県番号 = " & CONTL(2, i)) And CONTL(106, i) = 1 And CONTL(34, i) = 1 Then
                    'INSERT文              --------------------------
                    ﾑｽSET = ""
                    ﾑｽSET = ﾑｽSET & "Insert Into 様式23HF03N"
                    ﾑｽSET = ﾑｽSET & "  ("
                    ﾑｽSET = ﾑｽSET & "年度"
                    ﾑｽSET = ﾑｽSET & ",都道府県番号"
                    ﾑｽSET = ﾑｽSET & ",保険者番号"

                    ﾑｽSET = ﾑｽSET & ",H01001"
                    ﾑｽSET = ﾑｽSET & ",H01002"
                    ﾑｽSET = ﾑｽSET & ",H01003"
                    ﾑｽSET = ﾑｽSET & ",H01004"
                    ﾑｽSET = ﾑｽSET & ",H01005"
                    ﾑｽSET = ﾑｽSET & ",H01006"
                    ﾑｽSET = ﾑｽSET & ",H01007"
                    ﾑｽSET = ﾑｽSET & ",H01008"
                    ﾑｽSET = ﾑｽSET & ",H01009"

                    ﾑｽSET = ﾑｽSET & ",省令8条"

                    ﾑｽSET = ﾑｽSET & ") Values  ("
                    ﾑｽSET = ﾑｽSET & If(gﾈﾝﾄﾞ.Trim = "", "null", "'" & Replace(gﾈﾝﾄﾞ, "'", "''") & "'")

                    ﾑｽSET = ﾑｽSET & "," & "" & CONTL(2, i) & ""
                    ﾑｽSET = ﾑｽSET & "," & "" & CONTL(3, i) & ""
                    ﾑｽSET = ﾑｽSET & "," & "''"
                    ﾑｽSET = ﾑｽSET & "," & "''"
                    ﾑｽSET = ﾑｽSET & "," & "''"
                    ﾑｽSET = ﾑｽSET & "," & "''"
                    ﾑｽSET = ﾑｽSET & "," & "''"
                    ﾑｽSET = ﾑｽSET & "," & "''"
                    ﾑｽSET = ﾑｽSET & "," & "''"
                    ﾑｽSET = ﾑｽSET & "," & "''"
                    ﾑｽSET = ﾑｽSET & "," & "''"

                    ﾑｽSET = ﾑｽSET & "," & "''"
                    ﾑｽSET = ﾑｽSET & ")"

                    ' The inserted row carries the year (null when blank, otherwise quoted with
                    ' quotes doubled), the prefecture and the insurer, followed by ten empty
                    ' strings: nine for H01001 to H01009 and one for 省令8条. The column and value
                    ' lists must stay the same length.
                    Dim wRET As Integer = DBC.ExecuteSql5(ﾑｽSET)

                End If
            Next
            ' True is returned once all CONTL rows are processed. Inserts already made stay in
            ' place if a later row throws.
            Return True
        Catch ex As Exception
            Throw New Exception("基FD023F3続前" & " " & ex.Message, ex)
        End Try
    End Function

End Class
