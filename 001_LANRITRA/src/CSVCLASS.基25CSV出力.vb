' Exports one CSV file of 様式24H rows for a given year and prefecture, either for a single insurer
' or for every insurer flagged in 保険者マスタ. The function builds a SELECT, writes a header, then
' streams rows from the reader returned by DBC.ExecuteSql2 into the file. The SELECT column list,
' the "#NNN" header labels and the per-row field list all share one order, so a column added or
' moved must be changed in all three places. Data rows are counted in the class field OUTCNT.
' Afterwards the file is deleted when no data row was written; otherwise the count is added to the
' class field CHKCNT, so a caller can total rows across several exports.
Option Strict Off
Option Explicit On
Partial Public Class CSVCLASS


    '----------------------------------------------------------------------------------------
    ' 帳票出力 CSV出力
    '----------------------------------------------------------------------------------------
    Public Function 基25CSV出力(ByVal g選択 As Integer, ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        ' Declared outside Try so that Finally can dispose it. It stays Nothing when the query
        ' call throws before assignment.
        Dim cn As System.Data.Odbc.OdbcDataReader = Nothing
        Dim strSQL As String = ""
        ' Rebuilt from empty for each row, so no text carries over from one output line to the
        ' next.
        Dim strOUT As String = ""
        ' Tracks whether objWriter still needs closing. It is set right after the writer is
        ' created and cleared after the normal Close, so Finally closes the writer only on the
        ' error path.
        Dim blnOpen As Boolean = False

        ' Each tb1_ alias selected here is read back by name in the row loop below. The H columns
        ' follow the same order as the "#" header labels, e.g. H017 is written under "#017".
        strSQL = "select "
        strSQL = strSQL + " tb1.年度 As tb1_年度"
        strSQL = strSQL + ",tb1.都道府県番号 As tb1_都道府県番号"
        strSQL = strSQL + ",tb1.保険者番号 As tb1_保険者番号"
        strSQL = strSQL + ",tb1.H017 As tb1_H017"
        strSQL = strSQL + ",tb1.H018 As tb1_H018"
        strSQL = strSQL + ",tb1.H019 As tb1_H019"
        strSQL = strSQL + ",tb1.H014 As tb1_H014"
        strSQL = strSQL + ",tb1.H015 As tb1_H015"
        strSQL = strSQL + ",tb1.H016 As tb1_H016"
        strSQL = strSQL + ",tb1.H024 As tb1_H024"
        strSQL = strSQL + ",tb1.H025 As tb1_H025"
        strSQL = strSQL + ",tb1.H026 As tb1_H026"
        strSQL = strSQL + ",tb1.H174 As tb1_H174"
        strSQL = strSQL + ",tb1.H175 As tb1_H175"
        strSQL = strSQL + ",tb1.H176 As tb1_H176"
        strSQL = strSQL + ",tb1.H114 As tb1_H114"
        strSQL = strSQL + ",tb1.H115 As tb1_H115"
        strSQL = strSQL + ",tb1.H116 As tb1_H116"
        strSQL = strSQL + ",tb1.H124 As tb1_H124"
        strSQL = strSQL + ",tb1.H125 As tb1_H125"
        strSQL = strSQL + ",tb1.H126 As tb1_H126"
        strSQL = strSQL + ",tb1.H184 As tb1_H184"
        strSQL = strSQL + ",tb1.H185 As tb1_H185"
        strSQL = strSQL + ",tb1.H186 As tb1_H186"
        strSQL = strSQL + ",tb1.H034 As tb1_H034"
        strSQL = strSQL + ",tb1.H036 As tb1_H036"
        strSQL = strSQL + ",tb1.H087 As tb1_H087"
        strSQL = strSQL + ",tb1.H088 As tb1_H088"
        strSQL = strSQL + ",tb1.H089 As tb1_H089"
        strSQL = strSQL + ",tb1.H084 As tb1_H084"
        strSQL = strSQL + ",tb1.H085 As tb1_H085"
        strSQL = strSQL + ",tb1.H086 As tb1_H086"
        strSQL = strSQL + ",tb1.H094 As tb1_H094"
        strSQL = strSQL + ",tb1.H095 As tb1_H095"
        strSQL = strSQL + ",tb1.H096 As tb1_H096"
        strSQL = strSQL + ",tb1.H194 As tb1_H194"
        strSQL = strSQL + ",tb1.H195 As tb1_H195"
        strSQL = strSQL + ",tb1.H196 As tb1_H196"
        strSQL = strSQL + ",tb1.H134 As tb1_H134"
        strSQL = strSQL + ",tb1.H135 As tb1_H135"
        strSQL = strSQL + ",tb1.H136 As tb1_H136"
        strSQL = strSQL + ",tb1.H144 As tb1_H144"
        strSQL = strSQL + ",tb1.H145 As tb1_H145"
        strSQL = strSQL + ",tb1.H146 As tb1_H146"
        strSQL = strSQL + ",tb1.H204 As tb1_H204"
        strSQL = strSQL + ",tb1.H205 As tb1_H205"
        strSQL = strSQL + ",tb1.H206 As tb1_H206"
        strSQL = strSQL + ",tb1.H104 As tb1_H104"
        strSQL = strSQL + ",tb1.H106 As tb1_H106"
        strSQL = strSQL + ",tb1.H047 As tb1_H047"
        strSQL = strSQL + ",tb1.H048 As tb1_H048"
        strSQL = strSQL + ",tb1.H049 As tb1_H049"
        strSQL = strSQL + ",tb1.H044 As tb1_H044"
        strSQL = strSQL + ",tb1.H045 As tb1_H045"
        strSQL = strSQL + ",tb1.H046 As tb1_H046"
        strSQL = strSQL + ",tb1.H054 As tb1_H054"
        strSQL = strSQL + ",tb1.H055 As tb1_H055"
        strSQL = strSQL + ",tb1.H056 As tb1_H056"
        strSQL = strSQL + ",tb1.H214 As tb1_H214"
        strSQL = strSQL + ",tb1.H215 As tb1_H215"
        strSQL = strSQL + ",tb1.H216 As tb1_H216"
        strSQL = strSQL + ",tb1.H154 As tb1_H154"
        strSQL = strSQL + ",tb1.H155 As tb1_H155"
        strSQL = strSQL + ",tb1.H156 As tb1_H156"
        strSQL = strSQL + ",tb1.H164 As tb1_H164"
        strSQL = strSQL + ",tb1.H165 As tb1_H165"
        strSQL = strSQL + ",tb1.H166 As tb1_H166"
        strSQL = strSQL + ",tb1.H224 As tb1_H224"
        strSQL = strSQL + ",tb1.H225 As tb1_H225"
        strSQL = strSQL + ",tb1.H226 As tb1_H226"
        strSQL = strSQL + ",tb1.H064 As tb1_H064"
        strSQL = strSQL + ",tb1.H066 As tb1_H066"
        strSQL = strSQL + ",tb1.H237 As tb1_H237"
        strSQL = strSQL + ",tb1.H238 As tb1_H238"
        strSQL = strSQL + ",tb1.H239 As tb1_H239"
        strSQL = strSQL + ",tb1.H234 As tb1_H234"
        strSQL = strSQL + ",tb1.H235 As tb1_H235"
        strSQL = strSQL + ",tb1.H236 As tb1_H236"
        strSQL = strSQL + ",tb1.H244 As tb1_H244"
        strSQL = strSQL + ",tb1.H245 As tb1_H245"
        strSQL = strSQL + ",tb1.H246 As tb1_H246"
        strSQL = strSQL + ",tb1.H254 As tb1_H254"
        strSQL = strSQL + ",tb1.H255 As tb1_H255"
        strSQL = strSQL + ",tb1.H256 As tb1_H256"
        strSQL = strSQL + ",tb1.H264 As tb1_H264"
        strSQL = strSQL + ",tb1.H265 As tb1_H265"
        strSQL = strSQL + ",tb1.H266 As tb1_H266"
        strSQL = strSQL + ",tb1.H274 As tb1_H274"
        strSQL = strSQL + ",tb1.H275 As tb1_H275"
        strSQL = strSQL + ",tb1.H276 As tb1_H276"
        strSQL = strSQL + ",tb1.H284 As tb1_H284"
        strSQL = strSQL + ",tb1.H285 As tb1_H285"
        strSQL = strSQL + ",tb1.H286 As tb1_H286"
        strSQL = strSQL + ",tb1.H294 As tb1_H294"
        strSQL = strSQL + ",tb1.H296 As tb1_H296"
        strSQL = strSQL + ",tb1.H071 As tb1_H071"
        strSQL = strSQL + ",tb1.H072 As tb1_H072"
        strSQL = strSQL + ",tb1.H073 As tb1_H073"
        strSQL = strSQL + ",tb1.H074 As tb1_H074"
        strSQL = strSQL + ",tb1.H171 As tb1_H171"
        strSQL = strSQL + ",tb1.H172 As tb1_H172"
        strSQL = strSQL + ",tb1.H173 As tb1_H173"
        strSQL = strSQL + " from 様式24H As tb1 "
        ' Only the year is compared as quoted text, with any single quote doubled. The prefecture
        ' and insurer numbers go through Val, so non-numeric text becomes 0 rather than breaking
        ' the SQL. g選択 is inlined as a literal: 0 keeps the row for pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, and 1 keeps
        ' every insurer whose 保険者マスタ row for the same TCD/HCD has SEL=1. Any other value satisfies
        ' neither branch, so no rows return and the file is removed. Example: g選択=0 with insurer
        ' "12" gives "(0=0 and tb1.保険者番号=12) or (0=1 and ...)".
        strSQL = strSQL + " where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   ((" & g選択 & "=0   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ) & ")  or  (" & g選択 & "=1 and   (select SEL from 保険者マスタ where TCD=tb1.都道府県番号   and   HCD=tb1.保険者番号)=1)) "
        ' Fixes the CSV row order. This matters most for g選択=1, where many insurers share one
        ' file.
        strSQL = strSQL + " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基25CSV出力 = False

        ' Code page 932 is the Windows Japanese (Shift_JIS) encoding, so the kanji labels and
        ' names are written in that code page rather than in UTF-8.
        Dim myEnc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)

        ' Append is False, so an existing file at pPATH is overwritten. The writer is created
        ' before Try, so a failure to open the path propagates directly, without the Catch
        ' wrapping or the Finally cleanup.
        Dim objWriter As System.IO.StreamWriter = New System.IO.StreamWriter(pPATH, False, myEnc)
        blnOpen = True
        Dim str As String
        Try

            ' Every header label is wrapped in double quotes. The four fixed labels come first,
            ' then the "#NNN" labels, which must stay in the same order as the H columns in the
            ' SELECT and in the row loop.
            str = ""
            str = str & """" & "年度" & """"
            str = str & "," & """" & "都道府県番号" & """"
            str = str & "," & """" & "市町村番号" & """"
            str = str & "," & """" & "市町村名" & """"
            str = str & "," & """" & "#017" & """"
            str = str & "," & """" & "#018" & """"
            str = str & "," & """" & "#019" & """"
            str = str & "," & """" & "#014" & """"
            str = str & "," & """" & "#015" & """"
            str = str & "," & """" & "#016" & """"
            str = str & "," & """" & "#024" & """"
            str = str & "," & """" & "#025" & """"
            str = str & "," & """" & "#026" & """"
            str = str & "," & """" & "#174" & """"
            str = str & "," & """" & "#175" & """"
            str = str & "," & """" & "#176" & """"
            str = str & "," & """" & "#114" & """"
            str = str & "," & """" & "#115" & """"
            str = str & "," & """" & "#116" & """"
            str = str & "," & """" & "#124" & """"
            str = str & "," & """" & "#125" & """"
            str = str & "," & """" & "#126" & """"
            str = str & "," & """" & "#184" & """"
            str = str & "," & """" & "#185" & """"
            str = str & "," & """" & "#186" & """"
            str = str & "," & """" & "#034" & """"
            str = str & "," & """" & "#036" & """"
            str = str & "," & """" & "#087" & """"
            str = str & "," & """" & "#088" & """"
            str = str & "," & """" & "#089" & """"
            str = str & "," & """" & "#084" & """"
            str = str & "," & """" & "#085" & """"
            str = str & "," & """" & "#086" & """"
            str = str & "," & """" & "#094" & """"
            str = str & "," & """" & "#095" & """"
            str = str & "," & """" & "#096" & """"
            str = str & "," & """" & "#194" & """"
            str = str & "," & """" & "#195" & """"
            str = str & "," & """" & "#196" & """"
            str = str & "," & """" & "#134" & """"
            str = str & "," & """" & "#135" & """"
            str = str & "," & """" & "#136" & """"
            str = str & "," & """" & "#144" & """"
            str = str & "," & """" & "#145" & """"
            str = str & "," & """" & "#146" & """"
            str = str & "," & """" & "#204" & """"
            str = str & "," & """" & "#205" & """"
            str = str & "," & """" & "#206" & """"
            str = str & "," & """" & "#104" & """"
            str = str & "," & """" & "#106" & """"
            str = str & "," & """" & "#047" & """"
            str = str & "," & """" & "#048" & """"
            str = str & "," & """" & "#049" & """"
            str = str & "," & """" & "#044" & """"
            str = str & "," & """" & "#045" & """"
            str = str & "," & """" & "#046" & """"
            str = str & "," & """" & "#054" & """"
            str = str & "," & """" & "#055" & """"
            str = str & "," & """" & "#056" & """"
            str = str & "," & """" & "#214" & """"
            str = str & "," & """" & "#215" & """"
            str = str & "," & """" & "#216" & """"
            str = str & "," & """" & "#154" & """"
            str = str & "," & """" & "#155" & """"
            str = str & "," & """" & "#156" & """"
            str = str & "," & """" & "#164" & """"
            str = str & "," & """" & "#165" & """"
            str = str & "," & """" & "#166" & """"
            str = str & "," & """" & "#224" & """"
            str = str & "," & """" & "#225" & """"
            str = str & "," & """" & "#226" & """"
            str = str & "," & """" & "#064" & """"
            str = str & "," & """" & "#066" & """"
            str = str & "," & """" & "#237" & """"
            str = str & "," & """" & "#238" & """"
            str = str & "," & """" & "#239" & """"
            str = str & "," & """" & "#234" & """"
            str = str & "," & """" & "#235" & """"
            str = str & "," & """" & "#236" & """"
            str = str & "," & """" & "#244" & """"
            str = str & "," & """" & "#245" & """"
            str = str & "," & """" & "#246" & """"
            str = str & "," & """" & "#254" & """"
            str = str & "," & """" & "#255" & """"
            str = str & "," & """" & "#256" & """"
            str = str & "," & """" & "#264" & """"
            str = str & "," & """" & "#265" & """"
            str = str & "," & """" & "#266" & """"
            str = str & "," & """" & "#274" & """"
            str = str & "," & """" & "#275" & """"
            str = str & "," & """" & "#276" & """"
            str = str & "," & """" & "#284" & """"
            str = str & "," & """" & "#285" & """"
            str = str & "," & """" & "#286" & """"
            str = str & "," & """" & "#294" & """"
            str = str & "," & """" & "#296" & """"
            str = str & "," & """" & "#071" & """"
            str = str & "," & """" & "#072" & """"
            str = str & "," & """" & "#073" & """"
            str = str & "," & """" & "#074" & """"
            str = str & "," & """" & "#171" & """"
            str = str & "," & """" & "#172" & """"
            str = str & "," & """" & "#173" & """"
            ' The header line is written as built, whereas each data row first passes through
            ' CNM_CUT.
            objWriter.WriteLine(str)

            ' OUTCNT counts only data rows, not the header, so the check in Finally treats a
            ' header-only file as empty.
            OUTCNT = 0

            ' The query runs only after the header is written. If it fails, a header-only file is
            ' left, and Finally deletes it because Catch has zeroed OUTCNT.
            cn = DBC.ExecuteSql2(strSQL)

            ' With no rows the loop is skipped and OUTCNT stays 0, so the header-only file is
            ' deleted in Finally.
            If cn.HasRows Then
                Do While cn.Read

                    Dim D3 As Date = cn("tb1_年度")
                    strOUT = ""
                    ' The year is the only database value written inside quotes. It is turned into
                    ' text by GetWareki2 with the pattern "ggJJ年度".
                    strOUT = strOUT & """" & GetWareki2(cn("tb1_年度"), "ggJJ年度") & """"
                    ' Val followed by ToString("00") zero-pads the prefecture number, e.g. 5
                    ' becomes "05". A longer value such as 123 is kept whole, not cut to two
                    ' digits.
                    strOUT = strOUT & "," & Val(cn("tb1_都道府県番号")).ToString("00")
                    ' Pads the insurer number to three digits the same way, e.g. 7 becomes "007".
                    ' This value fills the 市町村番号 column of the header.
                    strOUT = strOUT & "," & Val(cn("tb1_保険者番号")).ToString("000")
                    ' The 市町村名 column is looked up for each row through Refer on 保険者マスタ, keyed by
                    ' the same TCD/HCD pair the SEL subquery uses, and the result is wrapped in
                    ' double quotes.
                    strOUT = strOUT & "," & """" & Refer("保険者マスタ", "HNM", "TCD=" & cn("tb1_都道府県番号") & " AND " & "HCD" & "=" & cn("tb1_保険者番号")) & """"
                    ' From here on every field is the raw reader value, appended without quotes in
                    ' the same order as the SELECT.
                    strOUT = strOUT & "," & cn("tb1_H017")
                    strOUT = strOUT & "," & cn("tb1_H018")
                    strOUT = strOUT & "," & cn("tb1_H019")
                    strOUT = strOUT & "," & cn("tb1_H014")
                    strOUT = strOUT & "," & cn("tb1_H015")
                    strOUT = strOUT & "," & cn("tb1_H016")
                    strOUT = strOUT & "," & cn("tb1_H024")
                    strOUT = strOUT & "," & cn("tb1_H025")
                    strOUT = strOUT & "," & cn("tb1_H026")
                    strOUT = strOUT & "," & cn("tb1_H174")
                    strOUT = strOUT & "," & cn("tb1_H175")
                    strOUT = strOUT & "," & cn("tb1_H176")
                    strOUT = strOUT & "," & cn("tb1_H114")
                    strOUT = strOUT & "," & cn("tb1_H115")
                    strOUT = strOUT & "," & cn("tb1_H116")
                    strOUT = strOUT & "," & cn("tb1_H124")
                    strOUT = strOUT & "," & cn("tb1_H125")
                    strOUT = strOUT & "," & cn("tb1_H126")
                    strOUT = strOUT & "," & cn("tb1_H184")
                    strOUT = strOUT & "," & cn("tb1_H185")
                    strOUT = strOUT & "," & cn("tb1_H186")
                    strOUT = strOUT & "," & cn("tb1_H034")
                    strOUT = strOUT & "," & cn("tb1_H036")
                    strOUT = strOUT & "," & cn("tb1_H087")
                    strOUT = strOUT & "," & cn("tb1_H088")
                    strOUT = strOUT & "," & cn("tb1_H089")
                    strOUT = strOUT & "," & cn("tb1_H084")
                    strOUT = strOUT & "," & cn("tb1_H085")
                    strOUT = strOUT & "," & cn("tb1_H086")
                    strOUT = strOUT & "," & cn("tb1_H094")
                    strOUT = strOUT & "," & cn("tb1_H095")
                    strOUT = strOUT & "," & cn("tb1_H096")
                    strOUT = strOUT & "," & cn("tb1_H194")
                    strOUT = strOUT & "," & cn("tb1_H195")
                    strOUT = strOUT & "," & cn("tb1_H196")
                    strOUT = strOUT & "," & cn("tb1_H134")
                    strOUT = strOUT & "," & cn("tb1_H135")
                    strOUT = strOUT & "," & cn("tb1_H136")
                    strOUT = strOUT & "," & cn("tb1_H144")
                    strOUT = strOUT & "," & cn("tb1_H145")
                    strOUT = strOUT & "," & cn("tb1_H146")
                    strOUT = strOUT & "," & cn("tb1_H204")
                    strOUT = strOUT & "," & cn("tb1_H205")
                    strOUT = strOUT & "," & cn("tb1_H206")
                    strOUT = strOUT & "," & cn("tb1_H104")
                    strOUT = strOUT & "," & cn("tb1_H106")
                    strOUT = strOUT & "," & cn("tb1_H047")
                    strOUT = strOUT & "," & cn("tb1_H048")
                    strOUT = strOUT & "," & cn("tb1_H049")
                    strOUT = strOUT & "," & cn("tb1_H044")
                    strOUT = strOUT & "," & cn("tb1_H045")
                    strOUT = strOUT & "," & cn("tb1_H046")
                    strOUT = strOUT & "," & cn("tb1_H054")
                    strOUT = strOUT & "," & cn("tb1_H055")
                    strOUT = strOUT & "," & cn("tb1_H056")
                    strOUT = strOUT & "," & cn("tb1_H214")
                    strOUT = strOUT & "," & cn("tb1_H215")
                    strOUT = strOUT & "," & cn("tb1_H216")
                    strOUT = strOUT & "," & cn("tb1_H154")
                    strOUT = strOUT & "," & cn("tb1_H155")
                    strOUT = strOUT & "," & cn("tb1_H156")
                    strOUT = strOUT & "," & cn("tb1_H164")
                    strOUT = strOUT & "," & cn("tb1_H165")
                    strOUT = strOUT & "," & cn("tb1_H166")
                    strOUT = strOUT & "," & cn("tb1_H224")
                    strOUT = strOUT & "," & cn("tb1_H225")
                    strOUT = strOUT & "," & cn("tb1_H226")
                    strOUT = strOUT & "," & cn("tb1_H064")
                    strOUT = strOUT & "," & cn("tb1_H066")
                    strOUT = strOUT & "," & cn("tb1_H237")
                    strOUT = strOUT & "," & cn("tb1_H238")
                    strOUT = strOUT & "," & cn("tb1_H239")
                    strOUT = strOUT & "," & cn("tb1_H234")
                    strOUT = strOUT & "," & cn("tb1_H235")
                    strOUT = strOUT & "," & cn("tb1_H236")
                    strOUT = strOUT & "," & cn("tb1_H244")
                    strOUT = strOUT & "," & cn("tb1_H245")
                    strOUT = strOUT & "," & cn("tb1_H246")
                    strOUT = strOUT & "," & cn("tb1_H254")
                    strOUT = strOUT & "," & cn("tb1_H255")
                    strOUT = strOUT & "," & cn("tb1_H256")
                    strOUT = strOUT & "," & cn("tb1_H264")
                    strOUT = strOUT & "," & cn("tb1_H265")
                    strOUT = strOUT & "," & cn("tb1_H266")
                    strOUT = strOUT & "," & cn("tb1_H274")
                    strOUT = strOUT & "," & cn("tb1_H275")
                    strOUT = strOUT & "," & cn("tb1_H276")
                    strOUT = strOUT & "," & cn("tb1_H284")
                    strOUT = strOUT & "," & cn("tb1_H285")
                    strOUT = strOUT & "," & cn("tb1_H286")
                    strOUT = strOUT & "," & cn("tb1_H294")
                    strOUT = strOUT & "," & cn("tb1_H296")
                    strOUT = strOUT & "," & cn("tb1_H071")
                    strOUT = strOUT & "," & cn("tb1_H072")
                    strOUT = strOUT & "," & cn("tb1_H073")
                    strOUT = strOUT & "," & cn("tb1_H074")
                    strOUT = strOUT & "," & cn("tb1_H171")
                    strOUT = strOUT & "," & cn("tb1_H172")
                    strOUT = strOUT & "," & cn("tb1_H173")

                    ' CNM_CUT is applied to the whole row text just before writing. The count
                    ' rises only after WriteLine returns, so OUTCNT equals the number of data
                    ' lines written.
                    objWriter.WriteLine(CNM_CUT(strOUT))
                    OUTCNT = OUTCNT + 1
                Loop
            End If
            ' Closing here on success flushes the buffered output before Finally checks the count
            ' and possibly deletes the file.
            objWriter.Close()
            ' Cleared so that Finally does not close the writer a second time.
            blnOpen = False

        Catch ex As Exception
            ' Zeroing the count makes Finally delete the partly written file and add nothing to
            ' CHKCNT.
            OUTCNT = 0
            ' The function name is prepended to the message and the original exception is kept as
            ' InnerException. Every failure inside Try ends in this rethrow, so the function
            ' either returns True or throws; the earlier False is never returned.
            Throw New Exception("基25CSV出力 " & ex.Message, ex)
        Finally
            ' blnOpen is still True here only when an exception skipped the normal Close inside
            ' Try.
            If blnOpen Then
                objWriter.Close()
            End If

            ' Because of this check, an empty result never leaves a file behind. A failure sets
            ' OUTCNT to 0 in Catch, so a partly written file is deleted too and nothing is added
            ' to CHKCNT.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) Then
                System.IO.File.Delete(pPATH)
            Else
                ' Example: three rows written adds 3 to CHKCNT. If OUTCNT is 0 but no file exists,
                ' this branch still runs and adds 0.
                CHKCNT = CHKCNT + OUTCNT
            End If
            ' The reader is Nothing when ExecuteSql2 was never reached or threw, hence the check
            ' before Dispose.
            If cn IsNot Nothing Then
                cn.Dispose()
            End If
        End Try

        基25CSV出力 = True

    End Function


End Class
