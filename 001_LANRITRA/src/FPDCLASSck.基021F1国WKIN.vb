' Loads a Shift-JIS, comma-delimited CSV into the class-level two-dimensional string array
' 様式21HF1WK, and then tags the loaded records with a division value. The array's first dimension
' (0 to 300) holds field slots, and its second dimension holds one column per record. Each call to
' 基021F1国WKIN therefore appends its rows after whatever earlier calls left there. 基021F1国WK_DIV
' then writes its argument into slot 3 of every record whose slot 3 is still empty. The import
' clears slot 3 and never fills it, so calling the import and then the tagger stamps the newly
' appended batch, while records that already hold a non-empty value keep it.
Imports System.IO
Imports System.Text
Imports System.Data.SqlClient

Partial Public Class FPDCLASSck

#Region "基021F1国WK"
    ''' <summary>
    ''' Returns False when the file does not exist, and the array is left untouched in that case. It
    ''' also returns False when the file yields no records. It returns True once at least one record
    ''' has been appended.
    ''' </summary>
    Public Function 基021F1国WKIN(gFILE As String) As Boolean
        基021F1国WKIN = False
        Dim BU2 As String
        Dim BU3 As String
        Dim BU4 As String

        Dim sTmpData As String
        Dim strFileName As String

        Dim strSPSコード As String

        Dim wkurl As String
        Dim reader As Microsoft.VisualBasic.FileIO.TextFieldParser = Nothing

        Try
            strFileName = gFILE

            If Not System.IO.File.Exists(strFileName) Then
                Return False
            End If

            Dim retCd As Boolean = True
            Dim nrec As Integer = -1

            Dim flCsv As Encoding
            Dim buf As String() = Nothing

            Dim 基021F1国WK() As String

            Dim ix As Integer
            Dim kx As Integer

            Dim READ_DATA() As String

            Dim i As Integer
            Dim J As Integer
            Dim w_cnt As Integer = 0

            Dim dateWK As Date

            ' Code page 932 is the Japanese Shift-JIS encoding, so the file is decoded as that
            ' encoding and not as UTF-8.
            flCsv = System.Text.Encoding.GetEncoding(932)
            reader = New Microsoft.VisualBasic.FileIO.TextFieldParser(strFileName, flCsv)

            'CSVファイルを読み込むように設定する（デフォルトがこれ）
            reader.TextFieldType = FileIO.FieldType.Delimited

            'フィールドが,で区切られているとする
            reader.SetDelimiters(",")

            ' A column for the first incoming record is reserved before reading, and w_cnt is the
            ' record index where this call's rows start. Example: with 5 records already stored
            ' (columns 0 to 4), the Else branch raises the upper bound to 5 and sets w_cnt to 5.
            ' The first new row then lands in column 5. Preserve works here because only the last
            ' dimension changes.
            If 様式21HF1WK Is Nothing Then
                ReDim 様式21HF1WK(300, 0)
                w_cnt = 0
            Else
                ReDim Preserve 様式21HF1WK(300, 様式21HF1WK.GetLength(1))   '定数変更async
                w_cnt = 様式21HF1WK.GetLength(1) - 1
            End If

            '末尾まで繰り返す
            While Not reader.EndOfData

                ' TextFieldParser splits on commas and handles quoted fields, so a field can still
                ' contain a comma, which the loop below removes.
                buf = reader.ReadFields()

                ' READ_DATA is padded to a fixed width so the fixed column indexes used below stay
                ' in range on short lines. Missing columns become empty strings, and source
                ' columns past 499 are dropped.
                ReDim READ_DATA(500)

                For ix = 0 To 499
                    If ix < buf.Length Then
                        ' Commas, apostrophes and semicolons are removed from every field before
                        ' it can be stored.
                        READ_DATA(ix) = buf(ix).Replace(",", "").Replace("'", "").Replace(";", "")
                    Else
                        READ_DATA(ix) = ""
                    End If
                Next

                ' nrec counts this call's records from 0. The first record uses the column
                ' reserved before the loop, and each later record grows the array by one column,
                ' so record nrec sits at column nrec + w_cnt. Example: with w_cnt 5, the third
                ' record has nrec 2, the upper bound rises to 7, and the record is written at
                ' column 7.
                nrec = nrec + 1
                If nrec > 0 Then
                    ReDim Preserve 様式21HF1WK(300, 様式21HF1WK.GetLength(1))   '定数変更async
                End If

                ' Every slot of the new column is set to "" first, so slots the mapping below
                ' skips, slot 3 included, hold "" and not Nothing. The mapping then copies
                ' selected source columns into fixed slots, trimming trailing spaces and removing
                ' double quotes. Source column 0 and any unmapped column are discarded.
                For ix = 0 To 様式21HF1WK.GetLength(0) - 1
                    様式21HF1WK(ix, nrec + w_cnt) = ""
                Next

                様式21HF1WK(1, nrec + w_cnt) = READ_DATA(1).TrimEnd.Replace("""", "") '提供年度
                様式21HF1WK(2, nrec + w_cnt) = READ_DATA(2).TrimEnd.Replace("""", "") '医療機関コード
                様式21HF1WK(4, nrec + w_cnt) = READ_DATA(3).TrimEnd.Replace("""", "") '調査実施済フラグ
                様式21HF1WK(13, nrec + w_cnt) = READ_DATA(4).TrimEnd.Replace("""", "") '（記入日）年
                様式21HF1WK(22, nrec + w_cnt) = READ_DATA(5).TrimEnd.Replace("""", "") '（記入日）月
                様式21HF1WK(31, nrec + w_cnt) = READ_DATA(6).TrimEnd.Replace("""", "") '（記入日）日
                様式21HF1WK(40, nrec + w_cnt) = READ_DATA(7).TrimEnd.Replace("""", "") '病床数
                様式21HF1WK(49, nrec + w_cnt) = READ_DATA(8).TrimEnd.Replace("""", "") '一般 診療所病床数
                様式21HF1WK(58, nrec + w_cnt) = READ_DATA(9).TrimEnd.Replace("""", "") '療養 診療所病床数
                様式21HF1WK(67, nrec + w_cnt) = READ_DATA(10).TrimEnd.Replace("""", "") '（参考）２月１日の 推計入院患者数
                様式21HF1WK(76, nrec + w_cnt) = READ_DATA(11).TrimEnd.Replace("""", "") '入院基本料等の届出の有無
                様式21HF1WK(85, nrec + w_cnt) = READ_DATA(12).TrimEnd.Replace("""", "") '看護師（保健師・助産師を含む）
                様式21HF1WK(94, nrec + w_cnt) = READ_DATA(13).TrimEnd.Replace("""", "")
                様式21HF1WK(112, nrec + w_cnt) = READ_DATA(14).TrimEnd.Replace("""", "") '小計 調査実施時点での届出内容
                様式21HF1WK(211, nrec + w_cnt) = READ_DATA(31).TrimEnd.Replace("""", "") '医療機関名（かな）
                様式21HF1WK(5, nrec + w_cnt) = READ_DATA(40).TrimEnd.Replace("""", "") '医療機関名
                様式21HF1WK(14, nrec + w_cnt) = READ_DATA(41).TrimEnd.Replace("""", "") '所在地都道府県
                様式21HF1WK(23, nrec + w_cnt) = READ_DATA(42).TrimEnd.Replace("""", "") '医療機関郵便番号（７桁）
                様式21HF1WK(32, nrec + w_cnt) = READ_DATA(43).TrimEnd.Replace("""", "") '医療機関住所（漢字）
                様式21HF1WK(41, nrec + w_cnt) = READ_DATA(44).TrimEnd.Replace("""", "") '医療機関住所（カナ）
                様式21HF1WK(50, nrec + w_cnt) = READ_DATA(45).TrimEnd.Replace("""", "") '連絡先電話番号
                様式21HF1WK(59, nrec + w_cnt) = READ_DATA(46).TrimEnd.Replace("""", "") '連絡先FAX番号
                様式21HF1WK(68, nrec + w_cnt) = READ_DATA(47).TrimEnd.Replace("""", "") '病院機能評価
                様式21HF1WK(77, nrec + w_cnt) = READ_DATA(48).TrimEnd.Replace("""", "") 'ISO
                様式21HF1WK(86, nrec + w_cnt) = READ_DATA(49).TrimEnd.Replace("""", "") '認定看護師制度関連
                様式21HF1WK(95, nrec + w_cnt) = READ_DATA(50).TrimEnd.Replace("""", "") '保険医療機関コード
                様式21HF1WK(113, nrec + w_cnt) = READ_DATA(51).TrimEnd.Replace("""", "") '関連機関
                様式21HF1WK(212, nrec + w_cnt) = READ_DATA(68).TrimEnd.Replace("""", "") '施設区分
                様式21HF1WK(6, nrec + w_cnt) = READ_DATA(77).TrimEnd.Replace("""", "") '医師届出者：氏名
                様式21HF1WK(15, nrec + w_cnt) = READ_DATA(78).TrimEnd.Replace("""", "") '医師届出者：現在の所属
                様式21HF1WK(24, nrec + w_cnt) = READ_DATA(79).TrimEnd.Replace("""", "") '医師届出者：電話番号
                様式21HF1WK(33, nrec + w_cnt) = READ_DATA(80).TrimEnd.Replace("""", "") '医師届出者： ＦＡＸ番号
                様式21HF1WK(42, nrec + w_cnt) = READ_DATA(81).TrimEnd.Replace("""", "") '医師届出者：E-mail
                様式21HF1WK(51, nrec + w_cnt) = READ_DATA(82).TrimEnd.Replace("""", "") '看護管理者#1：氏名
                様式21HF1WK(60, nrec + w_cnt) = READ_DATA(83).TrimEnd.Replace("""", "") '看護管理者#1：現在の所属
                様式21HF1WK(69, nrec + w_cnt) = READ_DATA(84).TrimEnd.Replace("""", "") '看護管理者#1：電話番号
                様式21HF1WK(78, nrec + w_cnt) = READ_DATA(85).TrimEnd.Replace("""", "") '看護管理者#1：FAX番号
                様式21HF1WK(87, nrec + w_cnt) = READ_DATA(86).TrimEnd.Replace("""", "") '看護管理者#1：E-mail
                様式21HF1WK(96, nrec + w_cnt) = READ_DATA(87).TrimEnd.Replace("""", "") ' 事務担当者：電話番号
                様式21HF1WK(114, nrec + w_cnt) = READ_DATA(88).TrimEnd.Replace("""", "") '参加施設へのご案内
                様式21HF1WK(213, nrec + w_cnt) = READ_DATA(105).TrimEnd.Replace("""", "") '機能
                様式21HF1WK(7, nrec + w_cnt) = READ_DATA(114).TrimEnd.Replace("""", "") '一般病床
                様式21HF1WK(16, nrec + w_cnt) = READ_DATA(115).TrimEnd.Replace("""", "") '療養病床
                様式21HF1WK(25, nrec + w_cnt) = READ_DATA(116).TrimEnd.Replace("""", "") '結核病床
                様式21HF1WK(34, nrec + w_cnt) = READ_DATA(117).TrimEnd.Replace("""", "") '精神病床
                様式21HF1WK(43, nrec + w_cnt) = READ_DATA(118).TrimEnd.Replace("""", "") '感染症病床
                様式21HF1WK(52, nrec + w_cnt) = READ_DATA(119).TrimEnd.Replace("""", "") '小計
                様式21HF1WK(61, nrec + w_cnt) = READ_DATA(120).TrimEnd.Replace("""", "") '周産期母子医療センター利用病床（再掲） ＮＩＣＵ
                様式21HF1WK(70, nrec + w_cnt) = READ_DATA(121).TrimEnd.Replace("""", "") '周産期母子医療センター利用病床（再掲） ＧＣＵ
                様式21HF1WK(79, nrec + w_cnt) = READ_DATA(122).TrimEnd.Replace("""", "") '在宅病床（非再掲）
                様式21HF1WK(88, nrec + w_cnt) = READ_DATA(123).TrimEnd.Replace("""", "") '在宅 うち訪問看護対応ベッド数
                様式21HF1WK(97, nrec + w_cnt) = READ_DATA(124).TrimEnd.Replace("""", "") '無床診療所（非再掲）
                様式21HF1WK(115, nrec + w_cnt) = READ_DATA(125).TrimEnd.Replace("""", "")
                様式21HF1WK(214, nrec + w_cnt) = READ_DATA(142).TrimEnd.Replace("""", "") 'その他
                様式21HF1WK(220, nrec + w_cnt) = READ_DATA(151).TrimEnd.Replace("""", "")
                様式21HF1WK(221, nrec + w_cnt) = READ_DATA(152).TrimEnd.Replace("""", "")
                様式21HF1WK(222, nrec + w_cnt) = READ_DATA(153).TrimEnd.Replace("""", "")
                様式21HF1WK(223, nrec + w_cnt) = READ_DATA(154).TrimEnd.Replace("""", "")
                様式21HF1WK(224, nrec + w_cnt) = READ_DATA(155).TrimEnd.Replace("""", "")
                様式21HF1WK(225, nrec + w_cnt) = READ_DATA(156).TrimEnd.Replace("""", "")
                様式21HF1WK(226, nrec + w_cnt) = READ_DATA(157).TrimEnd.Replace("""", "")
                様式21HF1WK(227, nrec + w_cnt) = READ_DATA(158).TrimEnd.Replace("""", "")
                様式21HF1WK(228, nrec + w_cnt) = READ_DATA(159).TrimEnd.Replace("""", "")
                様式21HF1WK(229, nrec + w_cnt) = READ_DATA(160).TrimEnd.Replace("""", "")
                様式21HF1WK(231, nrec + w_cnt) = READ_DATA(161).TrimEnd.Replace("""", "") '機能
            End While

            ' An empty file gives back the row reserved above.
            If nrec < 0 Then ReDim Preserve 様式21HF1WK(300, w_cnt - 1)

            'TextFieldParserオブジェクトを閉じる
            reader.Close()

            ' When the file is empty the array has already been shrunk back, so it keeps the
            ' records it had before the call. An array that started as Nothing ends with no record
            ' columns instead.
            If nrec >= 0 Then
                Return True
            Else
                Return False
            End If


        Catch ex As Exception
            ' The original exception is kept as the inner exception, and the method name is put in
            ' front of the message.
            Throw New Exception("基021F1国WKIN " & ex.Message, ex)
        Finally
            ' This covers exits through an exception. On normal completion the reader has already
            ' been closed above.
            If reader IsNot Nothing Then reader.Close()
        End Try

    End Function


    ''' <summary>
    ''' Stamps gDIV into slot 3 of each record whose slot 3 is empty. When it runs after
    ''' 基021F1国WKIN, the records that call just appended receive the value. It returns True, or
    ''' rethrows any failure with its own name in front of the message.
    ''' </summary>
    Public Function 基021F1国WK_DIV(gDIV As String) As Boolean
        基021F1国WK_DIV = False
        Try
            ' If no import has created the array yet, GetLength fails on Nothing and the Catch
            ' below rethrows the error. An array left with no record columns gives an empty loop
            ' and True.
            For rec = 0 To 様式21HF1WK.GetLength(1) - 1
                ' A Nothing string compares equal to "" in Visual Basic, so cells that were never
                ' written are filled too. A non-empty value already in slot 3 is never
                ' overwritten, so an empty gDIV changes nothing.
                If 様式21HF1WK(3, rec) = "" Then
                    様式21HF1WK(3, rec) = gDIV
                End If
            Next
            Return True
        Catch ex As Exception
            Throw New Exception("基021F1国WK_DIV " & ex.Message, ex)
        Finally
        End Try

    End Function
#End Region

End Class
