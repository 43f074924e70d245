Imports System.Data.OleDb
Imports System.Data.Odbc
Imports System.IO
Imports System.Text

Imports System.Web
Imports System.Web.UI

Imports CHKIB.COMMON
Imports CHKIB.ComFunc
Imports CHKIB.ExcelOutput


Partial Public Class CSVCLASS

    ''' <summary>
    ''' Writes the header, then one row per matching insurer. Returns True when it finishes,
    ''' including when no row matched and the file was deleted. Every failure is thrown, so False
    ''' never reaches the caller.
    ''' </summary>
    Public Function 基24F3CSV出力(ByVal g選択 As Integer, ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim RS As OdbcDataReader = Nothing
        Dim SQL As String = ""
        Dim WK_P08101 As Date
        Dim vLine As String = ""
        Dim fileOpen As Boolean = False

        ' Columns are read back by alias, so the order of this list does not shape the CSV. The
        ' header and the row-building code must list the same 88 columns in the same order: four
        ' key columns, then four blocks of 21 for suffixes 01, 02, 03 and 04.
        SQL = "select "

        SQL &= " tb1.年度 As tb1_年度"
        SQL &= ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL &= ",tb1.保険者番号 As tb1_保険者番号"
        SQL &= ",tb1.H01001 As tb1_H01001"       '集計項目自由記入値
        SQL &= ",tb1.H07101 As tb1_H07101"       '個別信頼性区分コード(事情未把握または把握不可能を除く)
        SQL &= ",tb1.H07801 As tb1_H07801"       '健診受診者数・総数
        SQL &= ",tb1.H07901 As tb1_H07901"       '健診受診者数・男
        SQL &= ",tb1.H08001 As tb1_H08001"       '健診受診者数・女
        SQL &= ",tb2.H11101 As tb2_H11101"       '加算_健診結果が標準的な基準範囲内にある者のデータが 確認できる受診者数・総数
        SQL &= ",tb2.H11801 As tb2_H11801"       '加算_健診結果が標準的な基準範囲内にある者のデータが 確認できる受診者数（40～64歳）・総数
        SQL &= ",tb2.H11901 As tb2_H11901"       '加算_健診結果が標準的な基準範囲内にある者のデータが 確認できる受診者数（40～64歳）・男
        SQL &= ",tb2.H12001 As tb2_H12001"       '加算_健診結果が標準的な基準範囲内にある者のデータが 確認できる受診者数（40～64歳）・女

        SQL &= ",tb1.H08101 As tb1_H08101"       '健診未受診者数・総数
        SQL &= ",tb1.H08801 As tb1_H08801"       '健診未受診者数（40～64歳）・総数
        SQL &= ",tb1.H08901 As tb1_H08901"       '健診未受診者数（40～64歳）・男
        SQL &= ",tb1.H09001 As tb1_H09001"       '健診未受診者数（40～64歳）・女
        SQL &= ",tb2.H09101 As tb2_H09101"       '加算_過去の健診結果が確認できる者・総数
        SQL &= ",tb2.H09801 As tb2_H09801"       '加算_過去の健診結果が確認できる者（40～64歳）・総数
        SQL &= ",tb2.H09901 As tb2_H09901"       '加算_過去の健診結果が確認できる者（40～64歳）・男
        SQL &= ",tb2.H10001 As tb2_H10001"       '加算_過去の健診結果が確認できる者（40～64歳）・女
        SQL &= ",tb2.H10101 As tb2_H10101"       '加算_過去の健診結果により健診受診の必要性が確認でき る者・総数
        SQL &= ",tb2.H10801 As tb2_H10801"       '加算_過去の健診結果により健診受診の必要性が確認でき る者（40～64歳）・総数
        SQL &= ",tb2.H10901 As tb2_H10901"       '加算_過去の健診結果により健診受診の必要性が確認でき る者（40～64歳）・男
        SQL &= ",tb2.H11001 As tb2_H11001"       '加算_過去の健診結果により健診受診の必要性が確認でき る者（40～64歳）・女

        SQL &= ",tb1.H01002 As tb1_H01002"       '集計項目自由記入値
        SQL &= ",tb1.H07102 As tb1_H07102"       '個別信頼性区分コード(事情未把握または把握不可能を除く)
        SQL &= ",tb1.H07802 As tb1_H07802"       '健診受診者数・総数
        SQL &= ",tb1.H07902 As tb1_H07902"       '健診受診者数・男
        SQL &= ",tb1.H08002 As tb1_H08002"       '健診受診者数・女
        SQL &= ",tb2.H11102 As tb2_H11102"       '加算_健診結果が標準的な基準範囲内にある者のデータが 確認できる受診者数・総数
        SQL &= ",tb2.H11802 As tb2_H11802"       '加算_健診結果が標準的な基準範囲内にある者のデータが 確認できる受診者数（40～64歳）・総数
        SQL &= ",tb2.H11902 As tb2_H11902"       '加算_健診結果が標準的な基準範囲内にある者のデータが 確認できる受診者数（40～64歳）・男
        SQL &= ",tb2.H12002 As tb2_H12002"       '加算_健診結果が標準的な基準範囲内にある者のデータが 確認できる受診者数（40～64歳）・女

        SQL &= ",tb1.H08102 As tb1_H08102"       '健診未受診者数・総数
        SQL &= ",tb1.H08802 As tb1_H08802"       '健診未受診者数（40～64歳）・総数
        SQL &= ",tb1.H08902 As tb1_H08902"       '健診未受診者数（40～64歳）・男
        SQL &= ",tb1.H09002 As tb1_H09002"       '健診未受診者数（40～64歳）・女
        SQL &= ",tb2.H09102 As tb2_H09102"       '加算_過去の健診結果が確認できる者・総数
        SQL &= ",tb2.H09802 As tb2_H09802"       '加算_過去の健診結果が確認できる者（40～64歳）・総数
        SQL &= ",tb2.H09902 As tb2_H09902"       '加算_過去の健診結果が確認できる者（40～64歳）・男
        SQL &= ",tb2.H10002 As tb2_H10002"       '加算_過去の健診結果が確認できる者（40～64歳）・女
        SQL &= ",tb2.H10102 As tb2_H10102"       '加算_過去の健診結果により健診受診の必要性が確認でき る者・総数
        SQL &= ",tb2.H10802 As tb2_H10802"       '加算_過去の健診結果により健診受診の必要性が確認でき る者（40～64歳）・総数
        SQL &= ",tb2.H10902 As tb2_H10902"       '加算_過去の健診結果により健診受診の必要性が確認でき る者（40～64歳）・男
        SQL &= ",tb2.H11002 As tb2_H11002"       '加算_過去の健診結果により健診受診の必要性が確認でき る者（40～64歳）・女

        SQL &= ",tb1.H01003 As tb1_H01003"       '集計項目自由記入値
        SQL &= ",tb1.H07103 As tb1_H07103"       '個別信頼性区分コード(事情未把握または把握不可能を除く)
        SQL &= ",tb1.H07803 As tb1_H07803"       '健診受診者数・総数
        SQL &= ",tb1.H07903 As tb1_H07903"       '健診受診者数・男
        SQL &= ",tb1.H08003 As tb1_H08003"       '健診受診者数・女
        SQL &= ",tb2.H11103 As tb2_H11103"       '加算_健診結果が標準的な基準範囲内にある者のデータが 確認できる受診者数・総数
        SQL &= ",tb2.H11803 As tb2_H11803"       '加算_健診結果が標準的な基準範囲内にある者のデータが 確認できる受診者数（40～64歳）・総数
        SQL &= ",tb2.H11903 As tb2_H11903"       '加算_健診結果が標準的な基準範囲内にある者のデータが 確認できる受診者数（40～64歳）・男
        SQL &= ",tb2.H12003 As tb2_H12003"       '加算_健診結果が標準的な基準範囲内にある者のデータが 確認できる受診者数（40～64歳）・女

        SQL &= ",tb1.H08103 As tb1_H08103"       '健診未受診者数・総数
        SQL &= ",tb1.H08803 As tb1_H08803"       '健診未受診者数（40～64歳）・総数
        SQL &= ",tb1.H08903 As tb1_H08903"       '健診未受診者数（40～64歳）・男
        SQL &= ",tb1.H09003 As tb1_H09003"       '健診未受診者数（40～64歳）・女
        SQL &= ",tb2.H09103 As tb2_H09103"       '加算_過去の健診結果が確認できる者・総数
        SQL &= ",tb2.H09803 As tb2_H09803"       '加算_過去の健診結果が確認できる者（40～64歳）・総数
        SQL &= ",tb2.H09903 As tb2_H09903"       '加算_過去の健診結果が確認できる者（40～64歳）・男
        SQL &= ",tb2.H10003 As tb2_H10003"       '加算_過去の健診結果が確認できる者（40～64歳）・女
        SQL &= ",tb2.H10103 As tb2_H10103"       '加算_過去の健診結果により健診受診の必要性が確認でき る者・総数
        SQL &= ",tb2.H10803 As tb2_H10803"       '加算_過去の健診結果により健診受診の必要性が確認でき る者（40～64歳）・総数
        SQL &= ",tb2.H10903 As tb2_H10903"       '加算_過去の健診結果により健診受診の必要性が確認でき る者（40～64歳）・男
        SQL &= ",tb2.H11003 As tb2_H11003"       '加算_過去の健診結果により健診受診の必要性が確認でき る者（40～64歳）・女

        SQL &= ",tb1.H01004 As tb1_H01004"       '集計項目自由記入値
        SQL &= ",tb1.H07104 As tb1_H07104"       '個別信頼性区分コード(事情未把握または把握不可能を除く)
        SQL &= ",tb1.H07804 As tb1_H07804"       '健診受診者数・総数
        SQL &= ",tb1.H07904 As tb1_H07904"       '健診受診者数・男
        SQL &= ",tb1.H08004 As tb1_H08004"       '健診受診者数・女
        SQL &= ",tb2.H11104 As tb2_H11104"       '加算_健診結果が標準的な基準範囲内にある者のデータが 確認できる受診者数・総数
        SQL &= ",tb2.H11804 As tb2_H11804"       '加算_健診結果が標準的な基準範囲内にある者のデータが 確認できる受診者数（40～64歳）・総数
        SQL &= ",tb2.H11904 As tb2_H11904"       '加算_健診結果が標準的な基準範囲内にある者のデータが 確認できる受診者数（40～64歳）・男
        SQL &= ",tb2.H12004 As tb2_H12004"       '加算_健診結果が標準的な基準範囲内にある者のデータが 確認できる受診者数（40～64歳）・女

        SQL &= ",tb1.H08104 As tb1_H08104"       '健診未受診者数・総数
        SQL &= ",tb1.H08804 As tb1_H08804"       '健診未受診者数（40～64歳）・総数
        SQL &= ",tb1.H08904 As tb1_H08904"       '健診未受診者数（40～64歳）・男
        SQL &= ",tb1.H09004 As tb1_H09004"       '健診未受診者数（40～64歳）・女
        SQL &= ",tb2.H09104 As tb2_H09104"       '加算_過去の健診結果が確認できる者・総数
        SQL &= ",tb2.H09804 As tb2_H09804"       '加算_過去の健診結果が確認できる者（40～64歳）・総数
        SQL &= ",tb2.H09904 As tb2_H09904"       '加算_過去の健診結果が確認できる者（40～64歳）・男
        SQL &= ",tb2.H10004 As tb2_H10004"       '加算_過去の健診結果が確認できる者（40～64歳）・女
        SQL &= ",tb2.H10104 As tb2_H10104"       '加算_過去の健診結果により健診受診の必要性が確認でき る者・総数
        SQL &= ",tb2.H10804 As tb2_H10804"       '加算_過去の健診結果により健診受診の必要性が確認でき る者（40～64歳）・総数
        SQL &= ",tb2.H10904 As tb2_H10904"       '加算_過去の健診結果により健診受診の必要性が確認でき る者（40～64歳）・男
        SQL &= ",tb2.H11004 As tb2_H11004"       '加算_過去の健診結果により健診受診の必要性が確認でき る者（40～64歳）・女

        SQL &= " from 様式24HF03 As tb1 "
        ' Inner join: an insurer present in only one of the two tables is not exported.
        SQL &= " inner join 様式24HF032 As tb2 On tb1.年度 =  tb2.年度 And tb1.都道府県番号 =  tb2.都道府県番号 And tb1.保険者番号 =  tb2.保険者番号"
        ' g選択 is inlined as a literal, so the database picks the branch. 0 keeps only the insurer
        ' in pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, 1 keeps every insurer whose 保険者マスタ row has SEL=1, and any other value
        ' matches nothing. Val turns the prefecture and insurer text into numbers, so "13abc"
        ' becomes 13 and non-numeric text becomes 0. The year is the only quoted value, with
        ' embedded quotes doubled. The subquery must find at most one master row per TCD/HCD.
        ' Under 1, an insurer with no master row yields NULL and is left out.
        SQL &= " where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " & _
                 "  and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & _
                 "   and   ((" & g選択 & "=0 " & _
                 "  and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ) & ")" & _
                 "  or  (" & g選択 & "=1 and " & _
                 "  (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 " & _
                 "  and   HCD=tb1.保険者番号)=1)) "

        ' With one year and one prefecture fixed, the order comes down to insurer number.
        SQL &= " ORDER BY tb1.年度 ASC , tb1.都道府県番号 ASC , tb1.保険者番号 ASC "

        基24F3CSV出力 = False
        ' Opened before the Try, so if the path cannot be created the exception leaves unwrapped
        ' and the Finally cleanup never runs. An existing file at pPATH is overwritten.
        Dim sw As New System.IO.StreamWriter(pPATH, False, System.Text.Encoding.GetEncoding(932)) '//Shift JIS
        fileOpen = True

        Try
            vLine = ""
            ' The third and fourth columns receive the insurer number and the insurer name from
            ' 保険者マスタ. Header codes without a letter head the 01 block, and A, B and C head the 02,
            ' 03 and 04 blocks.
            vLine &= """" & "年度" & """"
            vLine &= "," & """" & "都道府県番号" & """"
            vLine &= "," & """" & "市町村番号" & """"
            vLine &= "," & """" & "市町村名" & """"

            vLine &= "," & """" & "#070" & """" '様式24-H F03  様式24

            vLine &= "," & """" & "#071" & """"
            vLine &= "," & """" & "#078" & """"  '様式24-H F03  様式24
            vLine &= "," & """" & "#079" & """"  '様式24-H F03  様式24
            vLine &= "," & """" & "#080" & """"  '様式24-H F03  様式24
            vLine &= "," & """" & "#111" & """"  '様式24-H F03 2 加算
            vLine &= "," & """" & "#118" & """"  '様式24-H F03 2 加算
            vLine &= "," & """" & "#119" & """"  '様式24-H F03 2 加算
            vLine &= "," & """" & "#120" & """"  '様式24-H F03 2 加算

            vLine &= "," & """" & "#081" & """"
            vLine &= "," & """" & "#088" & """"  '様式24-H F03  様式24
            vLine &= "," & """" & "#089" & """"  '様式24-H F03  様式24
            vLine &= "," & """" & "#090" & """"  '様式24-H F03  様式24
            vLine &= "," & """" & "#091" & """"  '様式24-H F03  様式24
            vLine &= "," & """" & "#098" & """"  '様式24-H F03 2 加算
            vLine &= "," & """" & "#099" & """"  '様式24-H F03 2 加算
            vLine &= "," & """" & "#100" & """"  '様式24-H F03 2 加算
            vLine &= "," & """" & "#101" & """"  '様式24-H F03 2 加算

            vLine &= "," & """" & "#108" & """"  '様式24-H F03 2 加算
            vLine &= "," & """" & "#109" & """"  '様式24-H F03 2 加算
            vLine &= "," & """" & "#110" & """"  '様式24-H F03 2 加算

            vLine &= "," & """" & "#070A" & """"  '様式24-H F03  様式24

            vLine &= "," & """" & "#071A" & """"
            vLine &= "," & """" & "#078A" & """"  '様式24-H F03  様式24
            vLine &= "," & """" & "#079A" & """"  '様式24-H F03  様式24
            vLine &= "," & """" & "#080A" & """"  '様式24-H F03  様式24
            vLine &= "," & """" & "#111A" & """"  '様式24-H F03 2 加算
            vLine &= "," & """" & "#118A" & """"  '様式24-H F03 2 加算
            vLine &= "," & """" & "#119A" & """"  '様式24-H F03 2 加算
            vLine &= "," & """" & "#120A" & """"  '様式24-H F03 2 加算

            vLine &= "," & """" & "#081A" & """"
            vLine &= "," & """" & "#088A" & """"  '様式24-H F03  様式24
            vLine &= "," & """" & "#089A" & """"  '様式24-H F03  様式24
            vLine &= "," & """" & "#090A" & """"  '様式24-H F03  様式24
            vLine &= "," & """" & "#091A" & """"  '様式24-H F03  様式24
            vLine &= "," & """" & "#098A" & """"  '様式24-H F03 2 加算
            vLine &= "," & """" & "#099A" & """"  '様式24-H F03 2 加算
            vLine &= "," & """" & "#100A" & """"  '様式24-H F03 2 加算
            vLine &= "," & """" & "#101A" & """"  '様式24-H F03 2 加算

            vLine &= "," & """" & "#108A" & """"  '様式24-H F03 2 加算
            vLine &= "," & """" & "#109A" & """"  '様式24-H F03 2 加算
            vLine &= "," & """" & "#110A" & """"  '様式24-H F03 2 加算

            vLine &= "," & """" & "#070B" & """"  '様式24-H F03  様式24

            vLine &= "," & """" & "#071B" & """"
            vLine &= "," & """" & "#078B" & """"  '様式24-H F03  様式24
            vLine &= "," & """" & "#079B" & """"  '様式24-H F03  様式24
            vLine &= "," & """" & "#080B" & """"  '様式24-H F03  様式24
            vLine &= "," & """" & "#111B" & """"  '様式24-H F03 2 加算
            vLine &= "," & """" & "#118B" & """"  '様式24-H F03 2 加算
            vLine &= "," & """" & "#119B" & """"  '様式24-H F03 2 加算
            vLine &= "," & """" & "#120B" & """"  '様式24-H F03 2 加算

            vLine &= "," & """" & "#081B" & """"
            vLine &= "," & """" & "#088B" & """"  '様式24-H F03  様式24
            vLine &= "," & """" & "#089B" & """"  '様式24-H F03  様式24
            vLine &= "," & """" & "#090B" & """"  '様式24-H F03  様式24
            vLine &= "," & """" & "#091B" & """"  '様式24-H F03  様式24
            vLine &= "," & """" & "#098B" & """"  '様式24-H F03 2 加算
            vLine &= "," & """" & "#099B" & """"  '様式24-H F03 2 加算
            vLine &= "," & """" & "#100B" & """"  '様式24-H F03 2 加算
            vLine &= "," & """" & "#101B" & """"  '様式24-H F03 2 加算

            vLine &= "," & """" & "#108B" & """"  '様式24-H F03 2 加算
            vLine &= "," & """" & "#109B" & """"  '様式24-H F03 2 加算
            vLine &= "," & """" & "#110B" & """"  '様式24-H F03 2 加算

            vLine &= "," & """" & "#070C" & """"  '様式24-H F03  様式24

            vLine &= "," & """" & "#071C" & """"
            vLine &= "," & """" & "#078C" & """"  '様式24-H F03  様式24
            vLine &= "," & """" & "#079C" & """"  '様式24-H F03  様式24
            vLine &= "," & """" & "#080C" & """"  '様式24-H F03  様式24
            vLine &= "," & """" & "#111C" & """"  '様式24-H F03 2 加算
            vLine &= "," & """" & "#118C" & """"  '様式24-H F03 2 加算
            vLine &= "," & """" & "#119C" & """"  '様式24-H F03 2 加算
            vLine &= "," & """" & "#120C" & """"  '様式24-H F03 2 加算

            vLine &= "," & """" & "#081C" & """"
            vLine &= "," & """" & "#088C" & """"  '様式24-H F03  様式24
            vLine &= "," & """" & "#089C" & """"  '様式24-H F03  様式24
            vLine &= "," & """" & "#090C" & """"  '様式24-H F03  様式24
            vLine &= "," & """" & "#091C" & """"  '様式24-H F03  様式24
            vLine &= "," & """" & "#098C" & """"  '様式24-H F03 2 加算
            vLine &= "," & """" & "#099C" & """"  '様式24-H F03 2 加算
            vLine &= "," & """" & "#100C" & """"  '様式24-H F03 2 加算
            vLine &= "," & """" & "#101C" & """"  '様式24-H F03 2 加算

            vLine &= "," & """" & "#108C" & """"  '様式24-H F03 2 加算
            vLine &= "," & """" & "#109C" & """"  '様式24-H F03 2 加算
            vLine &= "," & """" & "#110C" & """"  '様式24-H F03 2 加算
            sw.WriteLine(vLine)

            ' Reset before the query, so the delete test below counts only this file's data rows.
            ' The header line is not counted.
            OUTCNT = 0
            '実行
            RS = DBC.ExecuteSql2(SQL)

            'Loop until RecordSet eof
            If RS.HasRows Then
                While RS.Read
                    WK_P08101 = CDate(RS.Item("tb1_年度"))
                    vLine = ""
                    vLine &= """" & GetWareki2(RS.Item("tb1_年度"), "ggJJ年度") & """" '年度
                    ' Zero-padded codes: prefecture 1 gives "01" and insurer 5 gives "005". An
                    ' insurer number of 1000 or more prints in full, such as "1234".
                    vLine &= "," & Val(RS.Item("tb1_都道府県番号")).ToString("00")
                    vLine &= "," & Val(RS.Item("tb1_保険者番号")).ToString("000")
                    ' One lookup query runs per output row, and the name is wrapped in quotes.
                    vLine &= "," & """" & Refer("保険者マスタ", "HNM", "TCD=" & RS.Item("tb1_都道府県番号") & " AND " & "HCD" & "=" & RS.Item("tb1_保険者番号")) & """"
                    ' Free text is quoted only when present. NULL or an empty string leaves the
                    ' field empty and unquoted, so the column count stays the same.
                    vLine &= "," & If(Not (IsDBNull(RS.Item("tb1_H01001"))) AndAlso RS.Item("tb1_H01001").Length > 0, """" & Replace(CStr(RS.Item("tb1_H01001")), """", """""") & """", "")
                    ' Fields wrapped in Int are written as whole numbers, floored, so 12.7 gives
                    ' 12 and -0.5 gives -1. The other fields go out as the driver returns them.
                    vLine &= "," & RS.Item("tb1_H07101")
                    vLine &= "," & Int(RS.Item("tb1_H07801"))
                    vLine &= "," & Int(RS.Item("tb1_H07901"))
                    vLine &= "," & Int(RS.Item("tb1_H08001"))
                    vLine &= "," & RS.Item("tb2_H11101")
                    vLine &= "," & Int(RS.Item("tb2_H11801"))
                    vLine &= "," & Int(RS.Item("tb2_H11901"))
                    vLine &= "," & Int(RS.Item("tb2_H12001"))
                    vLine &= "," & RS.Item("tb1_H08101")
                    vLine &= "," & Int(RS.Item("tb1_H08801"))
                    vLine &= "," & Int(RS.Item("tb1_H08901"))
                    vLine &= "," & Int(RS.Item("tb1_H09001"))
                    vLine &= "," & RS.Item("tb2_H09101")
                    vLine &= "," & RS.Item("tb2_H09801")
                    vLine &= "," & RS.Item("tb2_H09901")
                    vLine &= "," & RS.Item("tb2_H10001")
                    vLine &= "," & RS.Item("tb2_H10101")
                    vLine &= "," & RS.Item("tb2_H10801")
                    vLine &= "," & RS.Item("tb2_H10901")
                    vLine &= "," & RS.Item("tb2_H11001")
                    ' Block 02, written under the header codes with suffix A, in the same layout
                    ' as block 01.
                    vLine &= "," & If(Not (IsDBNull(RS.Item("tb1_H01002"))) AndAlso RS.Item("tb1_H01002").Length > 0, """" & Replace(CStr(RS.Item("tb1_H01002")), """", """""") & """", "")   'H01002
                    vLine &= "," & RS.Item("tb1_H07102")
                    vLine &= "," & Int(RS.Item("tb1_H07802"))
                    vLine &= "," & Int(RS.Item("tb1_H07902"))
                    vLine &= "," & Int(RS.Item("tb1_H08002"))
                    vLine &= "," & RS.Item("tb2_H11102")
                    vLine &= "," & Int(RS.Item("tb2_H11802"))
                    vLine &= "," & Int(RS.Item("tb2_H11902"))
                    vLine &= "," & Int(RS.Item("tb2_H12002"))
                    vLine &= "," & RS.Item("tb1_H08102")
                    vLine &= "," & Int(RS.Item("tb1_H08802"))
                    vLine &= "," & Int(RS.Item("tb1_H08902"))
                    vLine &= "," & Int(RS.Item("tb1_H09002"))
                    vLine &= "," & RS.Item("tb2_H09102")
                    vLine &= "," & RS.Item("tb2_H09802")
                    vLine &= "," & RS.Item("tb2_H09902")
                    vLine &= "," & RS.Item("tb2_H10002")
                    vLine &= "," & RS.Item("tb2_H10102")
                    vLine &= "," & RS.Item("tb2_H10802")
                    vLine &= "," & RS.Item("tb2_H10902")
                    vLine &= "," & RS.Item("tb2_H11002")
                    ' Block 03, written under the header codes with suffix B.
                    vLine &= "," & If(Not (IsDBNull(RS.Item("tb1_H01003"))) AndAlso RS.Item("tb1_H01003").Length > 0, """" & Replace(CStr(RS.Item("tb1_H01003")), """", """""") & """", "")  'H01003
                    vLine &= "," & RS.Item("tb1_H07103")
                    vLine &= "," & Int(RS.Item("tb1_H07803"))
                    vLine &= "," & Int(RS.Item("tb1_H07903"))
                    vLine &= "," & Int(RS.Item("tb1_H08003"))
                    vLine &= "," & RS.Item("tb2_H11103")
                    vLine &= "," & Int(RS.Item("tb2_H11803"))
                    vLine &= "," & Int(RS.Item("tb2_H11903"))
                    vLine &= "," & Int(RS.Item("tb2_H12003"))
                    vLine &= "," & RS.Item("tb1_H08103")
                    vLine &= "," & Int(RS.Item("tb1_H08803"))
                    vLine &= "," & Int(RS.Item("tb1_H08903"))
                    vLine &= "," & Int(RS.Item("tb1_H09003"))
                    vLine &= "," & RS.Item("tb2_H09103")
                    vLine &= "," & RS.Item("tb2_H09803")
                    vLine &= "," & RS.Item("tb2_H09903")
                    vLine &= "," & RS.Item("tb2_H10003")
                    vLine &= "," & RS.Item("tb2_H10103")
                    vLine &= "," & RS.Item("tb2_H10803")
                    vLine &= "," & RS.Item("tb2_H10903")
                    vLine &= "," & RS.Item("tb2_H11003")
                    ' Block 04, written under the header codes with suffix C.
                    vLine &= "," & If(Not (IsDBNull(RS.Item("tb1_H01004"))) AndAlso RS.Item("tb1_H01004").Length > 0, """" & Replace(CStr(RS.Item("tb1_H01004")), """", """""") & """", "")  'H01004
                    vLine &= "," & RS.Item("tb1_H07104")
                    vLine &= "," & Int(RS.Item("tb1_H07804"))
                    vLine &= "," & Int(RS.Item("tb1_H07904"))
                    vLine &= "," & Int(RS.Item("tb1_H08004"))
                    vLine &= "," & RS.Item("tb2_H11104")
                    vLine &= "," & Int(RS.Item("tb2_H11804"))
                    vLine &= "," & Int(RS.Item("tb2_H11904"))
                    vLine &= "," & Int(RS.Item("tb2_H12004"))
                    vLine &= "," & RS.Item("tb1_H08104")
                    vLine &= "," & Int(RS.Item("tb1_H08804"))
                    vLine &= "," & Int(RS.Item("tb1_H08904"))
                    vLine &= "," & Int(RS.Item("tb1_H09004"))
                    vLine &= "," & RS.Item("tb2_H09104")
                    vLine &= "," & RS.Item("tb2_H09804")
                    vLine &= "," & RS.Item("tb2_H09904")
                    vLine &= "," & RS.Item("tb2_H10004")
                    vLine &= "," & RS.Item("tb2_H10104")
                    vLine &= "," & RS.Item("tb2_H10804")
                    vLine &= "," & RS.Item("tb2_H10904")
                    vLine &= "," & RS.Item("tb2_H11004")

                    '書き込み
                    sw.WriteLine(CNM_CUT(vLine))
                    OUTCNT += 1
                End While
            End If

            sw.Close()
            fileOpen = False
            Exit Try

        Catch ex As Exception
            ' The function name is prefixed to the message and the original exception is kept as
            ' inner, so callers see which export failed.
            OUTCNT = 0
            Throw New Exception("基24F3CSV出力 " & ex.Message, ex)
        Finally
            ' The writer must be closed before the delete below, or the open handle blocks
            ' File.Delete. The flag is cleared after the normal Close, so the writer is not closed
            ' twice.
            If fileOpen = True Then
                sw.Close()
            End If

            ' A file holding only the header line is removed, so callers find no file when nothing
            ' matched. This Finally also runs when the Catch rethrows after setting OUTCNT to 0, so
            ' a failure deletes the file too. Written rows are added to the running total CHKCNT.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If

            If RS IsNot Nothing Then
                RS.Dispose()
            End If
        End Try


        基24F3CSV出力 = True

    End Function

End Class
