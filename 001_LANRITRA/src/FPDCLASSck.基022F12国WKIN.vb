' Loads rows from a Shift JIS comma-separated file into the class's shared two-dimensional string
' array 様式22HF12WK, one array column per CSV row, and lets a caller stamp a division code onto
' those rows. 基022F12国WKIN appends to whatever the array already holds, so repeated calls with
' several files add up their rows. For each row it clears all slots and then copies selected CSV
' fields into fixed slot numbers. Slot 3 is never filled from the file; 基022F12国WK_DIV, called
' afterwards, writes its argument into every row whose slot 3 is still empty, so calling the two
' in turn per file gives each file's rows their own division. Both methods rethrow any failure as
' a new exception whose message starts with the method name.
Option Explicit On
Imports System.Text
Imports Microsoft.VisualBasic.FileIO
Imports System.IO

Partial Public Class FPDCLASSck

   '★名簿分野マスタ(ユニーク)格納WORK


   '-------------------------------------------------------------------------------
   '　機能：共通WORKのﾜｰｸにマスタを格納する
   '　引数：gFILE        :INPUT ﾌｧｲﾙ路名
   '-------------------------------------------------------------------------------
   Public Function 基022F12国WKIN(ByVal gFILE As String) As Boolean
      Dim 調査WK As String                           '
      ' Column index where this file's first row goes; it equals the number of columns the array
      ' held before this call.
      Dim wRec As Integer
      ' Zero-based index of the current row within this file. It starts at -1 so it stays below
      ' zero when the file yields no rows, which drives both the shrink after the loop and the
      ' return value.
      Dim RecordCount As Integer
      Dim intCNT As Integer                         'INPUT ﾌｧｲﾙの項目ｶｳﾝﾀ
      ' Declared outside the Try as Nothing so the Finally block can test and close it even when
      ' failure comes before or during construction.
      Dim MyReader As Microsoft.VisualBasic.FileIO.TextFieldParser = Nothing

      Try
         基022F12国WKIN = False

         'ﾌｧｲﾙの存在ﾁｪｯｸ
         If System.IO.File.Exists(gFILE) = False Then
            ' A missing file returns False without creating or resizing the work array, unlike an
            ' empty file, which resizes it and then shrinks it back.
            Exit Function
         End If

         RecordCount = -1
         wRec = 0

         'ＣＳＶﾌｧｲﾙから１行読込 
         Dim enc As Encoding = Encoding.GetEncoding(932)  '932はShift JISのこと
         MyReader = New Microsoft.VisualBasic.FileIO.TextFieldParser(gFILE, enc)
         ' TextFieldParser splits on commas and by default honours quoted fields, so a quoted
         ' field may still contain commas; the stripping inside the loop then removes them.
         MyReader.TextFieldType = FieldType.Delimited
         MyReader.SetDelimiters(",")

         ' Records run along the second dimension because ReDim Preserve can resize only the last
         ' dimension; the first dimension stays fixed at slots 0 to 300.
         If 様式22HF12WK Is Nothing Then
            ' If the file has no lines, this column is given back after the loop and the function
            ' returns False.
            ReDim 様式22HF12WK(300, 0)
            wRec = 0
         Else
            ' One empty column is added before reading, so the first row has a place without
            ' growing inside the loop. Example: an array holding 5 columns (0 to 4) grows to 6,
            ' and wRec becomes 5, so this file's first row lands in column 5.
            ReDim Preserve 様式22HF12WK(300, 様式22HF12WK.GetLength(1))
            wRec = 様式22HF12WK.GetLength(1) - 1
         End If

         Do Until MyReader.EndOfData
            'ｶﾝﾏ、ｾﾐｺﾛﾝは編集時に削除する。(項目に必要なため) 
            Dim currentRow As String()
            ' ReadFields throws when a line cannot be parsed; the Catch below wraps that error,
            ' and any columns already written stay in the array.
            currentRow = MyReader.ReadFields()

            Dim wFields() As String
            wFields = Nothing
            ' The upper bound is 500 but the loop fills only 0 to 499, so element 500 stays
            ' Nothing. The mapping below reads no index above 181.
            ReDim wFields(500)

            ' Short rows are padded with "", so the fixed index reads below never go out of range;
            ' fields past index 499 are dropped.
            For intCNT = 0 To 499
               If intCNT <= currentRow.Length - 1 Then
                  ' Commas, single quotes and semicolons are removed from every field here. Double
                  ' quotes are removed per mapped field later, after TrimEnd.
                  wFields(intCNT) = currentRow(intCNT).Replace(",", "").Replace("'", "").Replace(";", "")
               Else
                  wFields(intCNT) = ""
               End If
            Next

            ' The first row gives RecordCount 0 and uses the column added before the loop; each
            ' later row adds one more column. Continuing the example, the second row gives
            ' RecordCount 1, the array grows to 7 columns, and the row goes to column 6 (1 + wRec
            ' 5).
            RecordCount = RecordCount + 1
            If RecordCount > 0 Then
               ReDim Preserve 様式22HF12WK(300, 様式22HF12WK.GetLength(1))
            End If

            ' Clears all 301 slots of the current column. Slots not mapped below, including slot 3
            ' left for 基022F12国WK_DIV, then hold "" rather than Nothing.
            For i As Integer = 0 To 様式22HF12WK.GetLength(0) - 1
               様式22HF12WK(i, RecordCount + wRec) = ""
            Next i

            '名簿番号(CSV:1)→(WK:1)	9	
            様式22HF12WK(1, RecordCount + wRec) = wFields(1).TrimEnd.Replace("""", "")
            '名簿番号枝番(CSV:2)→(WK:2)	9	
            様式22HF12WK(2, RecordCount + wRec) = wFields(2).TrimEnd.Replace("""", "")

            '選挙長名(CSV:15)→(WK:4)	X	
            様式22HF12WK(4, RecordCount + wRec) = wFields(15).TrimEnd.Replace("""", "")
            '所属政党等(CSV:16)→(WK:13)	X	
            様式22HF12WK(13, RecordCount + wRec) = wFields(16).TrimEnd.Replace("""", "")
            '選挙長フリカナ(CSV:17)→(WK:22)	X	
            様式22HF12WK(22, RecordCount + wRec) = wFields(17).TrimEnd.Replace("""", "")
            '選挙長売名(CSV:18)→(WK:31)	9	
            様式22HF12WK(31, RecordCount + wRec) = wFields(18).TrimEnd.Replace("""", "")

            '届出のあったその他の機関(CSV:23)→(WK:76)	X	
            様式22HF12WK(76, RecordCount + wRec) = wFields(23).TrimEnd.Replace("""", "")
            '所在地(CSV:24)→(WK:83)	X	
            様式22HF12WK(83, RecordCount + wRec) = wFields(24).TrimEnd.Replace("""", "")
            '電話番号(CSV:25)→(WK:90)	X	
            様式22HF12WK(90, RecordCount + wRec) = wFields(25).TrimEnd.Replace("""", "")
            '名簿定数(男)(CSV:26)→(WK:97)	9	
            様式22HF12WK(97, RecordCount + wRec) = wFields(26).TrimEnd.Replace("""", "")
            '名簿定数(女)(CSV:27)→(WK:104)	9	
            様式22HF12WK(104, RecordCount + wRec) = wFields(27).TrimEnd.Replace("""", "")
            '世帯総数(CSV:28)→(WK:111)	9	
            様式22HF12WK(111, RecordCount + wRec) = wFields(28).TrimEnd.Replace("""", "")
            '対象者総数(CSV:29)→(WK:118)	9	
            様式22HF12WK(118, RecordCount + wRec) = wFields(29).TrimEnd.Replace("""", "")
            '選挙人総数(男)(CSV:30)→(WK:125)	9	
            様式22HF12WK(125, RecordCount + wRec) = wFields(30).TrimEnd.Replace("""", "")
            '選挙人総数(女)(CSV:32)→(WK:132)	9	
            様式22HF12WK(132, RecordCount + wRec) = wFields(32).TrimEnd.Replace("""", "")
            '選挙人欠格者数(男)(CSV:33)→(WK:139)	9	
            様式22HF12WK(139, RecordCount + wRec) = wFields(33).TrimEnd.Replace("""", "")
            '選挙人欠格者数(女)(CSV:34)→(WK:146)	9	
            様式22HF12WK(146, RecordCount + wRec) = wFields(34).TrimEnd.Replace("""", "")
            ' 選挙人資格者数(男)(CSV:35)→(WK:153)	9	
            様式22HF12WK(153, RecordCount + wRec) = wFields(35).TrimEnd.Replace("""", "")

            '表彰規程適用開始日(CSV:52)→(WK:5)	Date	
            様式22HF12WK(5, RecordCount + wRec) = wFields(52).TrimEnd.Replace("""", "")
            '表彰規程適用終了日(CSV:53)→(WK:14)	Date	
            様式22HF12WK(14, RecordCount + wRec) = wFields(53).TrimEnd.Replace("""", "")
            '表彰規程選挙長(CSV:54)→(WK:23)	X	
            様式22HF12WK(23, RecordCount + wRec) = wFields(54).TrimEnd.Replace("""", "")
            '表彰規程名簿定数(男)(CSV:55)→(WK:32)	9	
            様式22HF12WK(32, RecordCount + wRec) = wFields(55).TrimEnd.Replace("""", "")
            '表彰規程名簿定数(女)(CSV:60)→(WK:77)	9	
            様式22HF12WK(77, RecordCount + wRec) = wFields(60).TrimEnd.Replace("""", "")
            '表彰規程世帯総数(CSV:61)→(WK:84)	9	
            様式22HF12WK(84, RecordCount + wRec) = wFields(61).TrimEnd.Replace("""", "")
            '表彰規程対象者総数(CSV:62)→(WK:91)	9	
            様式22HF12WK(91, RecordCount + wRec) = wFields(62).TrimEnd.Replace("""", "")
            '表彰規程選挙人総数(男)(CSV:63)→(WK:98)	9	
            様式22HF12WK(98, RecordCount + wRec) = wFields(63).TrimEnd.Replace("""", "")
            '表彰規程選挙人総数(女)(CSV:64)→(WK:105)	9	
            様式22HF12WK(105, RecordCount + wRec) = wFields(64).TrimEnd.Replace("""", "")
            '表彰規程選挙人欠格者総数(男)(CSV:65)→(WK:112)	9	
            様式22HF12WK(112, RecordCount + wRec) = wFields(65).TrimEnd.Replace("""", "")
            '表彰規程選挙人欠格者総数(女)(CSV:66)→(WK:119)	9	
            様式22HF12WK(119, RecordCount + wRec) = wFields(66).TrimEnd.Replace("""", "")
            '表彰規程選挙人資格者総数(男)(CSV:67)→(WK:126)	9	
            様式22HF12WK(126, RecordCount + wRec) = wFields(67).TrimEnd.Replace("""", "")
            '表彰規程選挙人資格者総数(女)(CSV:69)→(WK:133)	9	
            様式22HF12WK(133, RecordCount + wRec) = wFields(69).TrimEnd.Replace("""", "")
            '表彰規程世帯数(男)(CSV:70)→(WK:140)	9	
            様式22HF12WK(140, RecordCount + wRec) = wFields(70).TrimEnd.Replace("""", "")
            '表彰規程世帯数(女)(CSV:71)→(WK:147)	9	
            様式22HF12WK(147, RecordCount + wRec) = wFields(71).TrimEnd.Replace("""", "")
            '表彰規程世帯総数(CSV:72)→(WK:154)	9	
            様式22HF12WK(154, RecordCount + wRec) = wFields(72).TrimEnd.Replace("""", "")

            ' 名簿調製開始日(CSV:89)→(WK:6)	Date	
            様式22HF12WK(6, RecordCount + wRec) = wFields(89).TrimEnd.Replace("""", "")
            ' 名簿調製終了日(CSV:90)→(WK:15)	Date	
            様式22HF12WK(15, RecordCount + wRec) = wFields(90).TrimEnd.Replace("""", "")
            ' 名簿調製陳列開始日(CSV:91)→(WK:24)	Date	
            様式22HF12WK(24, RecordCount + wRec) = wFields(91).TrimEnd.Replace("""", "")
            ' 名簿調製陳列終了日(CSV:92)→(WK:33)	Date	
            様式22HF12WK(33, RecordCount + wRec) = wFields(92).TrimEnd.Replace("""", "")
            ' 選挙人資格者名簿調製終了(CSV:97)→(WK:78)	Date	
            様式22HF12WK(78, RecordCount + wRec) = wFields(97).TrimEnd.Replace("""", "")
            ' 選挙人資格者名簿調製終了登録件数(CSV:98)→(WK:85)	Date	
            様式22HF12WK(85, RecordCount + wRec) = wFields(98).TrimEnd.Replace("""", "")
            ' 選挙人資格者名簿調製終了証明書記載件数(CSV:99)→(WK:92)	Date	
            様式22HF12WK(92, RecordCount + wRec) = wFields(99).TrimEnd.Replace("""", "")
            ' 抹消欄記載終了(CSV:100)→(WK:99)	9	
            様式22HF12WK(99, RecordCount + wRec) = wFields(100).TrimEnd.Replace("""", "")
            ' 転入抹消欄記載終了(CSV:101)→(WK:106)	9	
            様式22HF12WK(106, RecordCount + wRec) = wFields(101).TrimEnd.Replace("""", "")
            ' 転出抹消欄記載終了(CSV:102)→(WK:113)	9	
            様式22HF12WK(113, RecordCount + wRec) = wFields(102).TrimEnd.Replace("""", "")
            ' 死亡抹消欄記載終了(CSV:103)→(WK:120)	9	
            様式22HF12WK(120, RecordCount + wRec) = wFields(103).TrimEnd.Replace("""", "")
            ' 失格抹消欄記載終了(CSV:104)→(WK:127)	9	
            様式22HF12WK(127, RecordCount + wRec) = wFields(104).TrimEnd.Replace("""", "")
            ' 登録抹消事由記載終了(CSV:106)→(WK:134)	9	
            様式22HF12WK(134, RecordCount + wRec) = wFields(106).TrimEnd.Replace("""", "")
            ' 登録抹消年月日記載終了(CSV:107)→(WK:141)	9	
            様式22HF12WK(141, RecordCount + wRec) = wFields(107).TrimEnd.Replace("""", "")
            ' 登録抹消調製年月日記載終了(CSV:108)→(WK:148)	9	
            様式22HF12WK(148, RecordCount + wRec) = wFields(108).TrimEnd.Replace("""", "")
            ' 選挙人資格者総数記載終了(CSV:109)→(WK:155)	9	
            様式22HF12WK(155, RecordCount + wRec) = wFields(109).TrimEnd.Replace("""", "")

            ' 期日前投票所数(CSV:126)→(WK:7)	9	
            様式22HF12WK(7, RecordCount + wRec) = wFields(126).TrimEnd.Replace("""", "")
            ' 閲覧投票所数(CSV:127)→(WK:16)	9	
            様式22HF12WK(16, RecordCount + wRec) = wFields(127).TrimEnd.Replace("""", "")
            ' 閲覧持込絵投票所数(CSV:128)→(WK:25)	9	
            様式22HF12WK(25, RecordCount + wRec) = wFields(128).TrimEnd.Replace("""", "")
            ' 閲覧名簿投票所数(CSV:129)→(WK:34)	9	
            様式22HF12WK(34, RecordCount + wRec) = wFields(129).TrimEnd.Replace("""", "")
            ' 法第49条届出選挙人数(CSV:134)→(WK:79)	9	
            様式22HF12WK(79, RecordCount + wRec) = wFields(134).TrimEnd.Replace("""", "")
            ' 届出登録数(CSV:135)→(WK:86)	9	
            様式22HF12WK(86, RecordCount + wRec) = wFields(135).TrimEnd.Replace("""", "")
            ' 届出抹消数(CSV:136)→(WK:93)	9	
            様式22HF12WK(93, RecordCount + wRec) = wFields(136).TrimEnd.Replace("""", "")
            ' 期日前投票所による投票数(CSV:137)→(WK:100)	9	
            様式22HF12WK(100, RecordCount + wRec) = wFields(137).TrimEnd.Replace("""", "")
            ' 閲覧持込絵投票所による投票数(CSV:138)→(WK:107)	9	
            様式22HF12WK(107, RecordCount + wRec) = wFields(138).TrimEnd.Replace("""", "")
            ' 閲覧名簿投票所による投票数(CSV:139)→(WK:114)	9	
            様式22HF12WK(114, RecordCount + wRec) = wFields(139).TrimEnd.Replace("""", "")
            ' 不在者投票による投票数(CSV:140)→(WK:121)	9	
            様式22HF12WK(121, RecordCount + wRec) = wFields(140).TrimEnd.Replace("""", "")
            ' 投票結果計(CSV:141)→(WK:128)	9	
            様式22HF12WK(128, RecordCount + wRec) = wFields(141).TrimEnd.Replace("""", "")
            ' 選挙人資格者総数(期日前)における総数(CSV:143)→(WK:135)	9	
            様式22HF12WK(135, RecordCount + wRec) = wFields(143).TrimEnd.Replace("""", "")
            ' 選挙人資格者総数(期日前)におけるわたくしの投票区で投票した人数(CSV:144)→(WK:142)	9	
            様式22HF12WK(142, RecordCount + wRec) = wFields(144).TrimEnd.Replace("""", "")
            ' 選挙人資格者総数(期日前)における他の投票区で投票した人数(CSV:145)→(WK:149)	9	
            様式22HF12WK(149, RecordCount + wRec) = wFields(145).TrimEnd.Replace("""", "")
            ' 選挙人資格者総数(期日前)における不在者投票で投票した人数(CSV:146)→(WK:156)	9	
            様式22HF12WK(156, RecordCount + wRec) = wFields(146).TrimEnd.Replace("""", "")

            ' 法第48条の届出選挙人(男)(CSV:162)→(WK:244)	9	
            様式22HF12WK(244, RecordCount + wRec) = wFields(162).TrimEnd.Replace("""", "")
            ' 法第48条の届出選挙人(女)(CSV:163)→(WK:245)	9	
            様式22HF12WK(245, RecordCount + wRec) = wFields(163).TrimEnd.Replace("""", "")
            ' 第48条の届出代理人(男)(CSV:164)→(WK:246)	9	
            様式22HF12WK(246, RecordCount + wRec) = wFields(164).TrimEnd.Replace("""", "")
            ' 第48条の届出代理人(女)(CSV:165)→(WK:247)	9	
            様式22HF12WK(247, RecordCount + wRec) = wFields(165).TrimEnd.Replace("""", "")

            ' 選管オブザーバー数(男)(CSV:170)→(WK:252)	9	
            様式22HF12WK(252, RecordCount + wRec) = wFields(170).TrimEnd.Replace("""", "")
            ' 選管オブザーバー数(女)(CSV:171)→(WK:253)	9	
            様式22HF12WK(253, RecordCount + wRec) = wFields(171).TrimEnd.Replace("""", "")
            ' 選管記録掛(男)(CSV:172)→(WK:254)	9	
            様式22HF12WK(254, RecordCount + wRec) = wFields(172).TrimEnd.Replace("""", "")
            ' 選管記録掛(女)(CSV:173)→(WK:255)	9	
            様式22HF12WK(255, RecordCount + wRec) = wFields(173).TrimEnd.Replace("""", "")
            ' 署名観察分類り長(男)(CSV:174)→(WK:256)	9	
            様式22HF12WK(256, RecordCount + wRec) = wFields(174).TrimEnd.Replace("""", "")
            ' 署名観察分類り長(女)(CSV:175)→(WK:257)	9	
            様式22HF12WK(257, RecordCount + wRec) = wFields(175).TrimEnd.Replace("""", "")
            ' 事務取扱(男)(CSV:176)→(WK:258)	9	
            様式22HF12WK(258, RecordCount + wRec) = wFields(176).TrimEnd.Replace("""", "")
            ' 事務取扱(女)(CSV:177)→(WK:259)	9	
            様式22HF12WK(259, RecordCount + wRec) = wFields(177).TrimEnd.Replace("""", "")
            ' 選管立会人(男)(CSV:178)→(WK:260)	9	
            様式22HF12WK(260, RecordCount + wRec) = wFields(178).TrimEnd.Replace("""", "")
            ' 選管立会人(女)(CSV:179)→(WK:261)	9	
            様式22HF12WK(261, RecordCount + wRec) = wFields(179).TrimEnd.Replace("""", "")
            ' 所要人員計(男)(CSV:180)→(WK:262)	9	
            様式22HF12WK(262, RecordCount + wRec) = wFields(180).TrimEnd.Replace("""", "")
            ' 所要人員計(女)(CSV:181)→(WK:263)	9	
            様式22HF12WK(263, RecordCount + wRec) = wFields(181).TrimEnd.Replace("""", "")

         Loop
         ' With no rows, this removes the column added before the loop. When the array was Nothing
         ' on entry, wRec is 0 and the bound becomes -1, leaving an array with zero columns
         ' instead of Nothing. A later call then takes the Else branch, grows it to one column and
         ' sets wRec to 0.
         If RecordCount < 0 Then ReDim Preserve 様式22HF12WK(300, wRec - 1)
         MyReader.Close()

         '処理件数あった場合
         If RecordCount >= 0 Then
            基022F12国WKIN = True
         End If

         ' Leaving here still runs the Finally block, which closes the reader again.
         Exit Function
      Catch ex As Exception
         ' Wraps parse, encoding and file access errors alike, prefixing the method name and
         ' keeping the original as the inner exception. Rows appended before the failure remain in
         ' the shared array.
         Throw New Exception("基022F12国WKIN " & ex.Message, ex)
      Finally
         ' MyReader is still Nothing when the file was missing or the parser could not be built,
         ' hence the check before closing.
         If MyReader IsNot Nothing Then MyReader.Close()
      End Try
   End Function

   '-------------------------------------------------------------------------------
   '　機能：共通WORKのﾜｰｸにマスタを格納する
   '　引数：gDIV        :区分
   '-------------------------------------------------------------------------------
   Public Function 基022F12国WK_DIV(ByVal gDIV As String) As Boolean
      Dim wRDATA As String

      ' Needs 基022F12国WKIN to have created the array first; if 様式22HF12WK is Nothing, GetLength
      ' throws and the Catch rethrows it with this method's name. Only empty slot 3 values are
      ' overwritten, so rows stamped by an earlier call keep their division. The function returns
      ' True whenever the loop finishes, even over zero columns.
      Try
         基022F12国WK_DIV = False

         '実行
         'ﾜｰｸ読込
         For wCount As Integer = 0 To 様式22HF12WK.GetLength(1) - 1
            '区分
            If 様式22HF12WK(3, wCount) = "" Then
               様式22HF12WK(3, wCount) = gDIV
            End If
         Next

         基022F12国WK_DIV = True

         ' Exit Function returns the True set just above; the Catch is reached only when the loop
         ' throws.
         Exit Function
      Catch ex As Exception
         Throw New Exception("基022F12国WK_DIV " & ex.Message, ex)
      End Try
   End Function

End Class
