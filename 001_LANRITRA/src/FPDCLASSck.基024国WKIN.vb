Option Strict On
Option Explicit On
Imports CHKIB.COMMON
Imports CHKIB.ModJAMCP
Imports Microsoft.VisualBasic.FileIO

Partial Public Class FPDCLASSck

#Region "選定額計算書WKテーブル"
    ''' <summary>
    ''' Appends the records of one Shift-JIS CSV file to 様式24H0WK, one column per record.
    ''' </summary>
    Public Function 基024国WKIN(gFILE As String) As Boolean
        基024国WKIN = False
        Dim objCSVFile As Microsoft.VisualBasic.FileIO.TextFieldParser = Nothing
        Try
            ' A missing file returns False without touching the table.
            If System.IO.File.Exists(gFILE) = False Then Exit Function

            Dim intI As Integer = -1
            Dim intV As Integer = 0
            ' Code page 932 is Shift-JIS. The file must use this encoding or Japanese text will be
            ' garbled.
            Dim sj As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
            objCSVFile = New Microsoft.VisualBasic.FileIO.TextFieldParser(gFILE, sj)
            objCSVFile.TextFieldType = FieldType.Delimited
            objCSVFile.SetDelimiters(",")

            If 様式24H0WK Is Nothing Then
                ' On the first load, one column is created to hold the first record.
                ReDim 様式24H0WK(300, 0)
                intV = 0
            Else
                ' ReDim Preserve can only resize the last dimension, so each record is stored as a
                ' new column in the second dimension and the 301 field slots stay fixed. Before
                ' any row is read, this adds one column after the data already loaded. For
                ' example, 3 existing columns (0 to 2) become 4, and the first record of this file
                ' goes into column 3.
                ReDim Preserve 様式24H0WK(300, 様式24H0WK.GetLength(1))
                ' intV is the index of the column just added, which equals the old column count.
                ' Every record in this call is written at intI + intV.
                intV = 様式24H0WK.GetLength(1) - 1
            End If

            Do While Not objCSVFile.EndOfData
                Dim vntFields As String() = objCSVFile.ReadFields
                Dim tmp(500) As String

                ReDim tmp(500)
                ' Only the first 500 fields are taken and any beyond that are dropped. tmp(500) is
                ' never filled or read.
                For i As Integer = 0 To 499
                    ' Fields past the end of a short record become "", so a row with fewer than
                    ' 114 fields does not fail on the fixed indexes below.
                    If i <= vntFields.Length - 1 Then
                        ' Commas, single quotes and semicolons are stripped from every field
                        ' before it is stored.
                        tmp(i) = vntFields(i).Replace(",", "").Replace("'", "").Replace(";", "")
                    Else
                        tmp(i) = ""
                    End If
                Next

                ' intI starts at -1, so the first record gets 0 and reuses the column added before
                ' the loop. Each later record adds one more column here. If the file has no
                ' records, that pre-added column is removed after the loop.
                intI += 1
                If intI > 0 Then
                    ReDim Preserve 様式24H0WK(300, 様式24H0WK.GetLength(1))
                End If
                ' All 301 slots of the new column are set to "" first, so slot 0 and slots 114 to
                ' 300 read as empty rather than Nothing. Only fields 1 to 113 are then copied,
                ' with trailing spaces trimmed and double quotes removed. The first CSV field is
                ' never stored.
                For j As Integer = 0 To 様式24H0WK.GetLength(0) - 1
                    様式24H0WK(j, intI + intV) = ""
                Next j
                様式24H0WK(1, intI + intV) = tmp(1).TrimEnd().Replace(ControlChars.Quote, "") '現場代理人常駐義務緩和
                様式24H0WK(2, intI + intV) = tmp(2).TrimEnd().Replace(ControlChars.Quote, "") '現場代理人補佐可能
                様式24H0WK(3, intI + intV) = tmp(3).TrimEnd().Replace(ControlChars.Quote, "") '現場代理人 監理技術者特例
                様式24H0WK(4, intI + intV) = tmp(4).TrimEnd().Replace(ControlChars.Quote, "") '現場代理人非専任_共通事項
                様式24H0WK(5, intI + intV) = tmp(5).TrimEnd().Replace(ControlChars.Quote, "") '現場代理人非専任_ビル清掃
                様式24H0WK(6, intI + intV) = tmp(6).TrimEnd().Replace(ControlChars.Quote, "") '現場代理人非専任_その他日々委託
                様式24H0WK(7, intI + intV) = tmp(7).TrimEnd().Replace(ControlChars.Quote, "") '現場代理人非専任_賃貸借
                様式24H0WK(8, intI + intV) = tmp(8).TrimEnd().Replace(ControlChars.Quote, "") '現場代理人非専任_警備
                様式24H0WK(9, intI + intV) = tmp(9).TrimEnd().Replace(ControlChars.Quote, "") '現場代理人非専任_スポット
                様式24H0WK(10, intI + intV) = tmp(10).TrimEnd().Replace(ControlChars.Quote, "") '現場代理人非専任_複数年契約
                様式24H0WK(11, intI + intV) = tmp(11).TrimEnd().Replace(ControlChars.Quote, "") '現場代理人　監理技術者特例状態
                様式24H0WK(12, intI + intV) = tmp(12).TrimEnd().Replace(ControlChars.Quote, "") '現場代理人常駐義務緩和　稼働率整理状況
                様式24H0WK(13, intI + intV) = tmp(13).TrimEnd().Replace(ControlChars.Quote, "") '現場代理人常駐義務緩和の緩和候補工事
                様式24H0WK(14, intI + intV) = tmp(14).TrimEnd().Replace(ControlChars.Quote, "") '現場代理人常駐義務緩和　稼働率整理元工事ID

                様式24H0WK(15, intI + intV) = tmp(15).TrimEnd().Replace(ControlChars.Quote, "") 'その他　2項目　低入手続き中_浚渫工事に当該工事番号関連あり　有無
                様式24H0WK(16, intI + intV) = tmp(16).TrimEnd().Replace(ControlChars.Quote, "") 'その他　3項目　長期S工事関連　有無
                様式24H0WK(17, intI + intV) = tmp(17).TrimEnd().Replace(ControlChars.Quote, "") 'その他　5項目　次期主任技術者要件？　有無
                様式24H0WK(18, intI + intV) = tmp(18).TrimEnd().Replace(ControlChars.Quote, "") 'その他　5項目　工程表？　有無
                様式24H0WK(19, intI + intV) = tmp(19).TrimEnd().Replace(ControlChars.Quote, "") 'その他　6項目　取り下げ　有無
                様式24H0WK(20, intI + intV) = tmp(20).TrimEnd().Replace(ControlChars.Quote, "") 'その他　7項目　特記事項　有無
                様式24H0WK(21, intI + intV) = tmp(21).TrimEnd().Replace(ControlChars.Quote, "") 'その他　8項目　水災害対策関連状況　有無
                様式24H0WK(22, intI + intV) = tmp(22).TrimEnd().Replace(ControlChars.Quote, "") 'その他　1項目　指摘事項
                様式24H0WK(23, intI + intV) = tmp(23).TrimEnd().Replace(ControlChars.Quote, "") 'その他　2項目　低入手続き中_浚渫工事に当該工事番号関連あり　必須　（警告　無）
                様式24H0WK(24, intI + intV) = tmp(24).TrimEnd().Replace(ControlChars.Quote, "") 'その他　2項目　低入手続き中_浚渫工事に当該工事番号関連あり　必須　（警告　有）
                様式24H0WK(25, intI + intV) = tmp(25).TrimEnd().Replace(ControlChars.Quote, "") 'その他　2項目　低入手続き中_浚渫工事に当該工事番号関連あり　必須　（警告　全体）
                様式24H0WK(26, intI + intV) = tmp(26).TrimEnd().Replace(ControlChars.Quote, "") 'その他　3項目　長期S工事関連　必須　（警告　無）
                様式24H0WK(27, intI + intV) = tmp(27).TrimEnd().Replace(ControlChars.Quote, "") 'その他　3項目　長期S工事関連　必須　（警告　有）
                様式24H0WK(28, intI + intV) = tmp(28).TrimEnd().Replace(ControlChars.Quote, "") 'その他　3項目　長期S工事関連　必須　（警告　全体）
                様式24H0WK(29, intI + intV) = tmp(29).TrimEnd().Replace(ControlChars.Quote, "") 'その他　5項目　次期主任技術者要件？　必須　（警告　無）
                様式24H0WK(30, intI + intV) = tmp(30).TrimEnd().Replace(ControlChars.Quote, "") 'その他　5項目　次期主任技術者要件？　必須　（警告　有）
                様式24H0WK(31, intI + intV) = tmp(31).TrimEnd().Replace(ControlChars.Quote, "") 'その他　5項目　次期主任技術者要件？　必須　（警告　全体）
                様式24H0WK(32, intI + intV) = tmp(32).TrimEnd().Replace(ControlChars.Quote, "") 'その他　5項目　工程表？　必須　（警告　無）
                様式24H0WK(33, intI + intV) = tmp(33).TrimEnd().Replace(ControlChars.Quote, "") 'その他　5項目　工程表？　必須　（警告　有）
                様式24H0WK(34, intI + intV) = tmp(34).TrimEnd().Replace(ControlChars.Quote, "") 'その他　5項目　工程表？　必須　（警告　全体）
                様式24H0WK(35, intI + intV) = tmp(35).TrimEnd().Replace(ControlChars.Quote, "") 'その他　6項目　取り下げ　必須　（警告　無）
                様式24H0WK(36, intI + intV) = tmp(36).TrimEnd().Replace(ControlChars.Quote, "") 'その他　6項目　取り下げ　必須　（警告　有）
                様式24H0WK(37, intI + intV) = tmp(37).TrimEnd().Replace(ControlChars.Quote, "") 'その他　6項目　取り下げ　必須　（警告　全体）
                様式24H0WK(38, intI + intV) = tmp(38).TrimEnd().Replace(ControlChars.Quote, "") 'その他　7項目　特記事項　必須　（警告　無）
                様式24H0WK(39, intI + intV) = tmp(39).TrimEnd().Replace(ControlChars.Quote, "") 'その他　7項目　特記事項　必須　（警告　有）
                様式24H0WK(40, intI + intV) = tmp(40).TrimEnd().Replace(ControlChars.Quote, "") 'その他　7項目　特記事項　必須　（警告　全体）
                様式24H0WK(41, intI + intV) = tmp(41).TrimEnd().Replace(ControlChars.Quote, "") 'その他　8項目　水災害対策関連状況　必須　（警告　無）
                様式24H0WK(42, intI + intV) = tmp(42).TrimEnd().Replace(ControlChars.Quote, "") 'その他　8項目　水災害対策関連状況　必須　（警告　有）
                様式24H0WK(43, intI + intV) = tmp(43).TrimEnd().Replace(ControlChars.Quote, "") 'その他　8項目　水災害対策関連状況　必須　（警告　全体）
                様式24H0WK(44, intI + intV) = tmp(44).TrimEnd().Replace(ControlChars.Quote, "") 'その他　1項目　指摘事項　必須（警告　無）
                様式24H0WK(45, intI + intV) = tmp(45).TrimEnd().Replace(ControlChars.Quote, "") 'その他　1項目　指摘事項　必須（警告　有）
                様式24H0WK(46, intI + intV) = tmp(46).TrimEnd().Replace(ControlChars.Quote, "") 'その他　1項目　指摘事項　必須（警告　全体）
                様式24H0WK(47, intI + intV) = tmp(47).TrimEnd().Replace(ControlChars.Quote, "") '補佐を実施している工事となっている
                様式24H0WK(48, intI + intV) = tmp(48).TrimEnd().Replace(ControlChars.Quote, "")
                様式24H0WK(49, intI + intV) = tmp(49).TrimEnd().Replace(ControlChars.Quote, "")
                様式24H0WK(50, intI + intV) = tmp(50).TrimEnd().Replace(ControlChars.Quote, "")
                様式24H0WK(51, intI + intV) = tmp(51).TrimEnd().Replace(ControlChars.Quote, "")
                様式24H0WK(52, intI + intV) = tmp(52).TrimEnd().Replace(ControlChars.Quote, "")
                様式24H0WK(53, intI + intV) = tmp(53).TrimEnd().Replace(ControlChars.Quote, "")
                様式24H0WK(54, intI + intV) = tmp(54).TrimEnd().Replace(ControlChars.Quote, "")
                様式24H0WK(55, intI + intV) = tmp(55).TrimEnd().Replace(ControlChars.Quote, "")
                様式24H0WK(56, intI + intV) = tmp(56).TrimEnd().Replace(ControlChars.Quote, "")
                様式24H0WK(57, intI + intV) = tmp(57).TrimEnd().Replace(ControlChars.Quote, "")
                様式24H0WK(58, intI + intV) = tmp(58).TrimEnd().Replace(ControlChars.Quote, "")
                様式24H0WK(59, intI + intV) = tmp(59).TrimEnd().Replace(ControlChars.Quote, "")
                様式24H0WK(60, intI + intV) = tmp(60).TrimEnd().Replace(ControlChars.Quote, "")
                様式24H0WK(61, intI + intV) = tmp(61).TrimEnd().Replace(ControlChars.Quote, "")
                様式24H0WK(62, intI + intV) = tmp(62).TrimEnd().Replace(ControlChars.Quote, "")
                様式24H0WK(63, intI + intV) = tmp(63).TrimEnd().Replace(ControlChars.Quote, "")
                様式24H0WK(64, intI + intV) = tmp(64).TrimEnd().Replace(ControlChars.Quote, "")
                様式24H0WK(65, intI + intV) = tmp(65).TrimEnd().Replace(ControlChars.Quote, "")
                様式24H0WK(66, intI + intV) = tmp(66).TrimEnd().Replace(ControlChars.Quote, "")
                様式24H0WK(67, intI + intV) = tmp(67).TrimEnd().Replace(ControlChars.Quote, "")
                様式24H0WK(68, intI + intV) = tmp(68).TrimEnd().Replace(ControlChars.Quote, "")
                様式24H0WK(69, intI + intV) = tmp(69).TrimEnd().Replace(ControlChars.Quote, "")
                様式24H0WK(70, intI + intV) = tmp(70).TrimEnd().Replace(ControlChars.Quote, "")
                様式24H0WK(71, intI + intV) = tmp(71).TrimEnd().Replace(ControlChars.Quote, "")
                様式24H0WK(72, intI + intV) = tmp(72).TrimEnd().Replace(ControlChars.Quote, "")
                様式24H0WK(73, intI + intV) = tmp(73).TrimEnd().Replace(ControlChars.Quote, "")
                様式24H0WK(74, intI + intV) = tmp(74).TrimEnd().Replace(ControlChars.Quote, "")
                様式24H0WK(75, intI + intV) = tmp(75).TrimEnd().Replace(ControlChars.Quote, "")
                様式24H0WK(76, intI + intV) = tmp(76).TrimEnd().Replace(ControlChars.Quote, "")
                様式24H0WK(77, intI + intV) = tmp(77).TrimEnd().Replace(ControlChars.Quote, "")
                様式24H0WK(78, intI + intV) = tmp(78).TrimEnd().Replace(ControlChars.Quote, "")
                様式24H0WK(79, intI + intV) = tmp(79).TrimEnd().Replace(ControlChars.Quote, "")
                様式24H0WK(80, intI + intV) = tmp(80).TrimEnd().Replace(ControlChars.Quote, "")
                様式24H0WK(81, intI + intV) = tmp(81).TrimEnd().Replace(ControlChars.Quote, "")
                様式24H0WK(82, intI + intV) = tmp(82).TrimEnd().Replace(ControlChars.Quote, "")
                様式24H0WK(83, intI + intV) = tmp(83).TrimEnd().Replace(ControlChars.Quote, "")
                様式24H0WK(84, intI + intV) = tmp(84).TrimEnd().Replace(ControlChars.Quote, "")
                様式24H0WK(85, intI + intV) = tmp(85).TrimEnd().Replace(ControlChars.Quote, "")
                様式24H0WK(86, intI + intV) = tmp(86).TrimEnd().Replace(ControlChars.Quote, "")
                様式24H0WK(87, intI + intV) = tmp(87).TrimEnd().Replace(ControlChars.Quote, "")
                様式24H0WK(88, intI + intV) = tmp(88).TrimEnd().Replace(ControlChars.Quote, "")
                様式24H0WK(89, intI + intV) = tmp(89).TrimEnd().Replace(ControlChars.Quote, "")
                様式24H0WK(90, intI + intV) = tmp(90).TrimEnd().Replace(ControlChars.Quote, "")
                様式24H0WK(91, intI + intV) = tmp(91).TrimEnd().Replace(ControlChars.Quote, "")
                様式24H0WK(92, intI + intV) = tmp(92).TrimEnd().Replace(ControlChars.Quote, "")
                様式24H0WK(93, intI + intV) = tmp(93).TrimEnd().Replace(ControlChars.Quote, "")
                様式24H0WK(94, intI + intV) = tmp(94).TrimEnd().Replace(ControlChars.Quote, "")
                様式24H0WK(95, intI + intV) = tmp(95).TrimEnd().Replace(ControlChars.Quote, "")
                様式24H0WK(96, intI + intV) = tmp(96).TrimEnd().Replace(ControlChars.Quote, "")
                様式24H0WK(97, intI + intV) = tmp(97).TrimEnd().Replace(ControlChars.Quote, "")
                様式24H0WK(98, intI + intV) = tmp(98).TrimEnd().Replace(ControlChars.Quote, "")
                様式24H0WK(99, intI + intV) = tmp(99).TrimEnd().Replace(ControlChars.Quote, "")
                様式24H0WK(100, intI + intV) = tmp(100).TrimEnd().Replace(ControlChars.Quote, "")
                様式24H0WK(101, intI + intV) = tmp(101).TrimEnd().Replace(ControlChars.Quote, "")
                様式24H0WK(102, intI + intV) = tmp(102).TrimEnd().Replace(ControlChars.Quote, "")
                様式24H0WK(103, intI + intV) = tmp(103).TrimEnd().Replace(ControlChars.Quote, "")
                様式24H0WK(104, intI + intV) = tmp(104).TrimEnd().Replace(ControlChars.Quote, "")
                様式24H0WK(105, intI + intV) = tmp(105).TrimEnd().Replace(ControlChars.Quote, "")
                様式24H0WK(106, intI + intV) = tmp(106).TrimEnd().Replace(ControlChars.Quote, "")
                様式24H0WK(107, intI + intV) = tmp(107).TrimEnd().Replace(ControlChars.Quote, "")
                様式24H0WK(108, intI + intV) = tmp(108).TrimEnd().Replace(ControlChars.Quote, "")
                様式24H0WK(109, intI + intV) = tmp(109).TrimEnd().Replace(ControlChars.Quote, "")
                様式24H0WK(110, intI + intV) = tmp(110).TrimEnd().Replace(ControlChars.Quote, "")
                様式24H0WK(111, intI + intV) = tmp(111).TrimEnd().Replace(ControlChars.Quote, "")
                様式24H0WK(112, intI + intV) = tmp(112).TrimEnd().Replace(ControlChars.Quote, "")
                様式24H0WK(113, intI + intV) = tmp(113).TrimEnd().Replace(ControlChars.Quote, "")
            Loop

            ' An empty file gives back the column added before the loop.
            If intI < 0 Then ReDim Preserve 様式24H0WK(300, intV - 1)

            objCSVFile.Close()
            ' True only when this file gave at least one record. A missing file or an empty file
            ' both return False.
            If intI >= 0 Then 基024国WKIN = True

        Catch ex As Exception
            ' The method name is added to the message and the original error is kept as the inner
            ' exception. Columns added before the failure stay in the shared table.
            Throw New Exception("基024国WKIN " + ex.Message, ex)
        Finally
            If objCSVFile IsNot Nothing Then objCSVFile.Close()
        End Try
    End Function
#End Region
End Class
