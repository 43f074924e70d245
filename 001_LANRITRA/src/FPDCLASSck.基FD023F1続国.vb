' Exports one CSV file of insurer figures for a single year and prefecture. The query joins two
' form tables on year, prefecture and insurer number and keeps only rows whose insurer is selected
' in the prefecture aggregation table. Each joined row becomes one Shift_JIS line of 106 fields,
' and each written line is counted in OUTCNT. OUTCNT and CHKCNT are fields shared by the partial
' class. A run that writes nothing deletes its output file, and any other run adds its line count
' to CHKCNT.
Option Strict Off
Option Explicit On
Imports System.Data.SqlClient
Imports System.Data.Odbc
Imports System.Math
Imports System.IO

Partial Public Class FPDCLASSck


    '基本情報23歳枝番以外
    Public Function 基FD023F1続国(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean
        ' The reader is declared here as Nothing so that the Finally block can tell whether the
        ' query ever returned a reader before disposing it.
        Dim WR_HF01 As OdbcDataReader = Nothing
        Dim SQL As String = ""

        ' The writer is created before the Try block, so each exit path below must close it.
        Dim csvFILE As System.IO.StreamWriter
        Dim csvOUTDATA As String = ""

        ' This flag is True only while the writer is open, so the success path and the Finally
        ' block never both close it.
        Dim blnOPEN As Boolean = False

        ' Every column gets a tb1_ or tb2_ alias, and the row loop reads fields by these alias
        ' names. Renaming a column here means changing the matching reader key below.
        SQL = "select "
        SQL += " tb1.年度 As tb1_年度"
        SQL += ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL += ",tb1.保険者番号 As tb1_保険者番号"
        SQL += ",tb1.H01001 As tb1_H01001"
        SQL += ",tb1.H01101 As tb1_H01101"
        SQL += ",tb1.H01201 As tb1_H01201"
        SQL += ",tb1.H01301 As tb1_H01301"
        SQL += ",tb1.H01401 As tb1_H01401"
        SQL += ",tb1.H01501 As tb1_H01501"
        SQL += ",tb1.H01601 As tb1_H01601"
        SQL += ",tb1.H01701 As tb1_H01701"
        SQL += ",tb1.H01801 As tb1_H01801"
        SQL += ",tb1.H01901 As tb1_H01901"
        SQL += ",tb1.H02001 As tb1_H02001"
        SQL += ",tb1.H02201 As tb1_H02201"
        SQL += ",tb1.H04101 As tb1_H04101"
        SQL += ",tb1.H01002 As tb1_H01002"
        SQL += ",tb1.H01102 As tb1_H01102"
        SQL += ",tb1.H01202 As tb1_H01202"
        SQL += ",tb1.H01302 As tb1_H01302"
        SQL += ",tb1.H01402 As tb1_H01402"
        SQL += ",tb1.H01502 As tb1_H01502"
        SQL += ",tb1.H01602 As tb1_H01602"
        SQL += ",tb1.H01702 As tb1_H01702"
        SQL += ",tb1.H01802 As tb1_H01802"
        SQL += ",tb1.H01902 As tb1_H01902"
        SQL += ",tb1.H02002 As tb1_H02002"
        SQL += ",tb1.H02202 As tb1_H02202"
        SQL += ",tb1.H04102 As tb1_H04102"
        SQL += ",tb1.H01003 As tb1_H01003"
        SQL += ",tb1.H01103 As tb1_H01103"
        SQL += ",tb1.H01203 As tb1_H01203"
        SQL += ",tb1.H01303 As tb1_H01303"
        SQL += ",tb1.H01403 As tb1_H01403"
        SQL += ",tb1.H01503 As tb1_H01503"
        SQL += ",tb1.H01603 As tb1_H01603"
        SQL += ",tb1.H01703 As tb1_H01703"
        SQL += ",tb1.H01803 As tb1_H01803"
        SQL += ",tb1.H01903 As tb1_H01903"
        SQL += ",tb1.H02003 As tb1_H02003"
        SQL += ",tb1.H02203 As tb1_H02203"
        SQL += ",tb1.H04103 As tb1_H04103"
        SQL += ",tb1.H01004 As tb1_H01004"
        SQL += ",tb1.H01104 As tb1_H01104"
        SQL += ",tb1.H01204 As tb1_H01204"
        SQL += ",tb1.H01304 As tb1_H01304"
        SQL += ",tb1.H01404 As tb1_H01404"
        SQL += ",tb1.H01504 As tb1_H01504"
        SQL += ",tb1.H01604 As tb1_H01604"
        SQL += ",tb1.H01704 As tb1_H01704"
        SQL += ",tb1.H01804 As tb1_H01804"
        SQL += ",tb1.H01904 As tb1_H01904"
        SQL += ",tb1.H02004 As tb1_H02004"
        SQL += ",tb1.H02204 As tb1_H02204"
        SQL += ",tb1.H04104 As tb1_H04104"
        SQL += ",tb1.H011I As tb1_H011I"
        SQL += ",tb1.H012I As tb1_H012I"
        SQL += ",tb1.H013I As tb1_H013I"
        SQL += ",tb1.H014I As tb1_H014I"
        SQL += ",tb1.H015I As tb1_H015I"
        SQL += ",tb1.H016I As tb1_H016I"
        SQL += ",tb1.H017I As tb1_H017I"
        SQL += ",tb1.H018I As tb1_H018I"
        SQL += ",tb1.H019I As tb1_H019I"
        SQL += ",tb1.H020I As tb1_H020I"
        SQL += ",tb1.H022I As tb1_H022I"

        SQL += ",tb2.H05301 As tb2_H05301"
        SQL += ",tb2.H05401 As tb2_H05401"
        SQL += ",tb2.H05501 As tb2_H05501"
        SQL += ",tb2.H05601 As tb2_H05601"
        SQL += ",tb2.H05701 As tb2_H05701"
        SQL += ",tb2.H05801 As tb2_H05801"
        SQL += ",tb2.H05901 As tb2_H05901"
        SQL += ",tb2.H06001 As tb2_H06001"
        SQL += ",tb2.H05302 As tb2_H05302"
        SQL += ",tb2.H05402 As tb2_H05402"
        SQL += ",tb2.H05502 As tb2_H05502"
        SQL += ",tb2.H05602 As tb2_H05602"
        SQL += ",tb2.H05702 As tb2_H05702"
        SQL += ",tb2.H05802 As tb2_H05802"
        SQL += ",tb2.H05902 As tb2_H05902"
        SQL += ",tb2.H06002 As tb2_H06002"
        SQL += ",tb2.H05303 As tb2_H05303"
        SQL += ",tb2.H05403 As tb2_H05403"
        SQL += ",tb2.H05503 As tb2_H05503"
        SQL += ",tb2.H05603 As tb2_H05603"
        SQL += ",tb2.H05703 As tb2_H05703"
        SQL += ",tb2.H05803 As tb2_H05803"
        SQL += ",tb2.H05903 As tb2_H05903"
        SQL += ",tb2.H06003 As tb2_H06003"
        SQL += ",tb2.H05304 As tb2_H05304"
        SQL += ",tb2.H05404 As tb2_H05404"
        SQL += ",tb2.H05504 As tb2_H05504"
        SQL += ",tb2.H05604 As tb2_H05604"
        SQL += ",tb2.H05704 As tb2_H05704"
        SQL += ",tb2.H05804 As tb2_H05804"
        SQL += ",tb2.H05904 As tb2_H05904"
        SQL += ",tb2.H06004 As tb2_H06004"
        SQL += ",tb2.H053I As tb2_H053I"
        SQL += ",tb2.H054I As tb2_H054I"
        SQL += ",tb2.H055I As tb2_H055I"
        SQL += ",tb2.H056I As tb2_H056I"
        SQL += ",tb2.H057I As tb2_H057I"
        SQL += ",tb2.H058I As tb2_H058I"
        SQL += ",tb2.H059I As tb2_H059I"
        SQL += ",tb2.H060I As tb2_H060I"

        SQL += " from 様式23HF01N As tb1 "
        ' Because this is an inner join, an insurer appears only if both form tables have a row
        ' with the same year, prefecture and insurer number. A row missing from either table
        ' leaves that insurer out of the file.
        SQL += " inner join 様式23HF012N As tb2 On tb1.年度 = tb2.年度 And tb1.都道府県番号 = tb2.都道府県番号 And tb1.保険者番号 = tb2.保険者番号"

        ' The aggregation table is matched on year and insurer number only, not on prefecture.
        SQL += " inner join 県集計保険者 As tb3 On tb1.年度 = tb3.NENDO And tb1.保険者番号 = tb3.HCD"
        ' The year parameter is embedded as a quoted literal with its apostrophes doubled. The
        ' prefecture goes through Val, so non-numeric text becomes 0. Insurer number 0 is
        ' excluded, as are insurers not flagged with DIV 'K' and 集計SEL01 = 1.
        SQL += "  where " & _
               " tb3.DIV='K'" & _
               "   and   tb3.集計SEL01=1" & _
               "   and   tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" & _
               "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & _
               "   and   tb1.保険者番号<>0 "
        ' Year and prefecture are fixed by the filter, so in practice the file lines come out in
        ' ascending insurer-number order.
        SQL += " ORDER BY tb1.年度 ASC , tb1.都道府県番号 ASC , tb1.保険者番号 ASC "

        基FD023F1続国 = False
        ' Code page 932 is Shift_JIS, so the Japanese text fields are written in that encoding.
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        ' The second argument False means an existing file at pPATH is overwritten, not appended
        ' to. This constructor runs outside the Try, so a failure here reaches the caller without
        ' the function-name prefix, and the Finally block does not run.
        csvFILE = New System.IO.StreamWriter(pPATH, False, enc)
        blnOPEN = True

        Try
            ' OUTCNT is reset at the start of every call because the Finally block uses it to
            ' choose between deleting the file and adding to CHKCNT.
            OUTCNT = 0
            'データリーダー取得
            WR_HF01 = DBC.ExecuteSql2(SQL)

            ' When the query returns no rows, the loop is skipped and the empty file is closed.
            ' The Finally block then deletes it because OUTCNT is still 0.
            If WR_HF01.HasRows Then
                Do While WR_HF01.Read

                    ' Because Option Strict is Off, the year string is converted implicitly to a
                    ' Date. A value that cannot be parsed as a date throws here, and the Catch
                    ' below rewraps that error.
                    Dim ymd_Fix As Date = pﾈﾝﾄﾞ
                    ' The old insurer number is looked up in the insurer master for the current
                    ' row's insurer number.
                    Dim Old_HCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & WR_HF01("tb1_保険者番号"))
                    ' A stored "0" is treated the same as having no old number.
                    If Old_HCD = "0" Then Old_HCD = ""              'Mod START 2019/01/14
                    ' The old insurer number, when present, replaces the current one in the
                    ' output, so the file keeps the earlier numbering for renumbered insurers.
                    Dim tmpHCD As String = If(Old_HCD <> "", Old_HCD, WR_HF01("tb1_保険者番号"))

                    ' The line buffer is cleared for each row so that fields from the previous
                    ' insurer are not carried over.
                    csvOUTDATA = ""

                    '1行目を取得
                    csvOUTDATA = csvOUTDATA & Val(ymd_Fix.ToString("yy")).ToString("00")
                    ' The prefecture number is padded to two digits; for example, 3 is written as
                    ' "03".
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb1_都道府県番号")).ToString("00")
                    ' The insurer number is padded to three digits; for example, 7 becomes "007".
                    ' A value above 999 keeps all its digits, and text with no leading number
                    ' gives "000".
                    csvOUTDATA = csvOUTDATA & "," & Val(tmpHCD).ToString("000")
                    ' The text field of each block is wrapped in double quotes only when it is
                    ' non-empty, so an empty value leaves an empty field between the commas.
                    csvOUTDATA = csvOUTDATA & "," & If(WR_HF01("tb1_H01001") <> "", """" & WR_HF01("tb1_H01001") & """", "")   'XAR
                    ' Val turns each count into a number, so an empty or non-numeric value is
                    ' written as 0. Within a block the order is tb1 groups H011 to H022, then tb2
                    ' H053 to H060, then tb1 H041. That differs from the SELECT order, so the
                    ' output column positions are set here and not by the query.
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb1_H01101"))  'XAR
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb1_H01201"))  'XAR
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb1_H01301"))  'XAR
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb1_H01401"))  'XAR
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb1_H01501"))  'XAR
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb1_H01601"))  'XAR
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb1_H01701"))  'XAR
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb1_H01801"))  'XAR
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb1_H01901"))  'XAR
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb1_H02001"))  'XAR
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb1_H02201"))  'XAR
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb2_H05301"))  'XAR
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb2_H05401"))  'XAR
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb2_H05501"))  'XAR
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb2_H05601"))  'XAR
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb2_H05701"))  'XAR
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb2_H05801"))  'XAR
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb2_H05901"))  'XAR
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb2_H06001"))  'XAR
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb1_H04101"))  'XAR


                    '2行目
                    csvOUTDATA = csvOUTDATA & "," & If(WR_HF01("tb1_H01002") <> "", """" & WR_HF01("tb1_H01002") & """", "")   'XAR
                    ' This second block uses the same 21-field layout as the first (one quoted
                    ' text field plus 20 numbers), taken from the columns with suffix 02.
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb1_H01102"))  'XAR
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb1_H01202"))  'XAR
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb1_H01302"))  'XAR
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb1_H01402"))  'XAR
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb1_H01502"))  'XAR
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb1_H01602"))  'XAR
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb1_H01702"))  'XAR
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb1_H01802"))  'XAR
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb1_H01902"))  'XAR
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb1_H02002"))  'XAR
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb1_H02202"))  'XAR
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb2_H05302"))  'XAR
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb2_H05402"))  'XAR
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb2_H05502"))  'XAR
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb2_H05602"))  'XAR
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb2_H05702"))  'XAR
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb2_H05802"))  'XAR
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb2_H05902"))  'XAR
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb2_H06002"))  'XAR
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb1_H04102"))  'XAR

                    '3行目
                    csvOUTDATA = csvOUTDATA & "," & If(WR_HF01("tb1_H01003") <> "", """" & WR_HF01("tb1_H01003") & """", "")   'XAR
                    ' The third block repeats the layout with the suffix 03 columns.
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb1_H01103"))  'XAR
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb1_H01203"))  'XAR
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb1_H01303"))  'XAR
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb1_H01403"))  'XAR
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb1_H01503"))  'XAR
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb1_H01603"))  'XAR
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb1_H01703"))  'XAR
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb1_H01803"))  'XAR
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb1_H01903"))  'XAR
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb1_H02003"))  'XAR
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb1_H02203"))  'XAR
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb2_H05303"))  'XAR
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb2_H05403"))  'XAR
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb2_H05503"))  'XAR
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb2_H05603"))  'XAR
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb2_H05703"))  'XAR
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb2_H05803"))  'XAR
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb2_H05903"))  'XAR
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb2_H06003"))  'XAR
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb1_H04103"))  'XAR

                    '4行目
                    csvOUTDATA = csvOUTDATA & "," & If(WR_HF01("tb1_H01004") <> "", """" & WR_HF01("tb1_H01004") & """", "")   'XAR
                    ' The fourth block repeats the layout with the suffix 04 columns. Together the
                    ' key fields and four blocks take 3 + 4 × 21 = 87 fields.
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb1_H01104"))  'XAR
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb1_H01204"))  'XAR
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb1_H01304"))  'XAR
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb1_H01404"))  'XAR
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb1_H01504"))  'XAR
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb1_H01604"))  'XAR
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb1_H01704"))  'XAR
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb1_H01804"))  'XAR
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb1_H01904"))  'XAR
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb1_H02004"))  'XAR
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb1_H02204"))  'XAR
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb2_H05304"))  'XAR
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb2_H05404"))  'XAR
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb2_H05504"))  'XAR
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb2_H05604"))  'XAR
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb2_H05704"))  'XAR
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb2_H05804"))  'XAR
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb2_H05904"))  'XAR
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb2_H06004"))  'XAR
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb1_H04104"))  'XAR

                    '18行目
                    '審査件数
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb1_H011I"))   'XAR
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb1_H012I"))   'XAR
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb1_H013I"))   'XAR
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb1_H014I"))   'XAR
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb1_H015I"))   'XAR
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb1_H016I"))   'XAR
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb1_H017I"))   'XAR
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb1_H018I"))   'XAR
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb1_H019I"))   'XAR
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb1_H020I"))   'XAR
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb1_H022I"))   'XAR
                    '査定件数
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb2_H053I"))   'XAR
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb2_H054I"))   'XAR
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb2_H055I"))   'XAR
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb2_H056I"))   'XAR
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb2_H057I"))   'XAR
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb2_H058I"))   'XAR
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb2_H059I"))   'XAR
                    csvOUTDATA = csvOUTDATA & "," & Val(WR_HF01("tb2_H060I"))   'XAR


                    ' The finished line passes through CNM_CUT before being written. OUTCNT
                    ' increases only after a successful write, so it equals the number of lines in
                    ' the file.
                    csvFILE.WriteLine(CNM_CUT(csvOUTDATA))
                    OUTCNT += 1

                Loop
            End If
            ' The file is closed on the normal path and the flag is cleared, so the Finally block
            ' does not close it a second time.
            csvFILE.Close()
            blnOPEN = False

            ' The function returns True even when no rows were found; in that case the Finally
            ' block still deletes the empty file after this return.
            Return True

        Catch ex As Exception
            ' The error is rethrown with the function name in front and the original kept as the
            ' inner exception. Failures therefore reach the caller as exceptions, never as a False
            ' result.
            Throw New Exception("基FD023F1続国 " & ex.Message, ex)

        Finally
            ' The writer is closed on the error path, and the file must be closed before the
            ' deletion check below can remove it.
            If blnOPEN = True Then
                csvFILE.Close()
            End If
            ' An error before the first write also leaves OUTCNT at 0, so that file is deleted
            ' too. An error after some lines were written keeps the partial file and still adds
            ' its line count to CHKCNT.
            If OUTCNT = 0 And File.Exists(pPATH) = True Then
                File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            ' The reader is disposed on every path that reaches the Finally block, including an
            ' error thrown while reading.
            If WR_HF01 IsNot Nothing Then
                WR_HF01.Dispose()
            End If
        End Try

    End Function

End Class
