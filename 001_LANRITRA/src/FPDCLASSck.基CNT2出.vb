' Exports one comma-separated line per 保険者マスタ row that matches the given prefecture code and
' insurer number, appending the lines to the file at pPATH. Each line starts with a quoted key
' built from the year, the prefecture code and an insurer number. The remaining fields are read
' one by one through Refer2 from 基様式選択表 for that year, prefecture and HCD. The class members
' OUTCNT and CHKCNT carry the count: OUTCNT is reset on each call, and in the normal case it is
' added to CHKCNT, a running total across calls.
Option Strict Off
Imports System.Data.SqlClient
Imports System.Data.Odbc
Partial Public Class FPDCLASSck

    'データベースオブジェクトの作成

    Public Function 基CNT2出(pPATH As String, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim dr As OdbcDataReader = Nothing
        Dim SQL As String = ""       'SQL文
        Dim WW_LINEstr As String = ""
        Dim WW_ERR_SW As Boolean = False

        ' Both codes pass through SqlNumber_62 before the Try, so a non-numeric value throws
        ' unwrapped and no file is opened yet; the results are placed unquoted in the SQL here and
        ' in every Refer2 condition.
        pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = SqlNumber_62(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)
        pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = SqlNumber_62(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        ' Single quotes are doubled because the year is later placed inside a quoted NENDO
        ' literal; Nothing stays Nothing.
        pﾈﾝﾄﾞ = If(pﾈﾝﾄﾞ Is Nothing, Nothing, pﾈﾝﾄﾞ.Replace("'", "''"))

        '******************************
        '  基CNT2出 
        '******************************

        'SELECT
        SQL = "select "
        ' OLDHCD is selected so the key field can use it in place of HCD when it holds a nonzero
        ' number.
        SQL &= " tb1.OLDHCD As tb1_OLDHCD"
        SQL &= ",tb1.HCD As tb1_HCD"
        SQL &= ",tb1.TCD As tb1_TCD"

        SQL &= " from 保険者マスタ As tb1 "

        'WHERE
        SQL &= "  where tb1.TCD=" & pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & "    and   tb1.HCD=" & pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ

        基CNT2出 = False

        ' Code page 932 is the Japanese Shift-JIS encoding used for every line written to the
        ' file.
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        ' Append mode keeps existing content. If this run writes no lines, the delete in Finally
        ' removes the file only while it is empty, so earlier content stays.
        Dim sw As New System.IO.StreamWriter(pPATH, True, enc)

        ' The writer is opened before the Try. This flag tells Finally to close it when the Try
        ' exits early; it is cleared only after the normal Close.
        WW_ERR_SW = True
        Try
            ' OUTCNT is a class member that Finally also reads, so it is reset here before the
            ' query runs.
            OUTCNT = 0

            'ＳＱＬ実行
            dr = DBC.ExecuteSql2(SQL)

            ' With no matching rows nothing is written, and the empty-file check in Finally
            ' decides whether the file survives.
            If dr.HasRows Then
                Do Until dr.Read = False
                    ' Under Option Strict Off the year string is converted to Date implicitly; a
                    ' value that cannot convert throws here and is wrapped by the Catch. Only its
                    ' two-digit year is used below.
                    Dim WW_DATE As Date = pﾈﾝﾄﾞ
                    ' OLDHCD wins only when it is non-null and Val of it is nonzero. For example,
                    ' OLDHCD "0" with HCD 12 yields 12.
                    Dim 保険者番号 As String = If(IsDBNull(dr("tb1_OLDHCD")) = False,
                                            If(Val(dr("tb1_OLDHCD")) <> 0, dr("tb1_OLDHCD"), dr("tb1_HCD")),
                                               dr("tb1_HCD"))
                    WW_LINEstr = ""

                    ' The key is CTL02, then yy, TCD to two digits and the insurer number to three
                    ' digits, all in double quotes. For example, year 2024, TCD 13 and insurer 5
                    ' give "CTL022413005"; an insurer number of 1234 widens the field to four
                    ' digits.
                    WW_LINEstr = WW_LINEstr & """" &
                        "CTL02" & WW_DATE.ToString("yy") &
                        Val(dr("tb1_TCD")).ToString("00") &
                        Val(保険者番号).ToString("000") &
                        """"

                    ' Each Refer2 call reads one column for the same NENDO, TCD and HCD. The
                    ' condition always uses tb1_HCD, even when the key used OLDHCD. Field order
                    ' follows call order: the key plus 42 lookups gives 43 fields.
                    WW_LINEstr = WW_LINEstr & "," & Refer2("基様式選択表", "Y02", "NENDO='" & pﾈﾝﾄﾞ & "' AND TCD=" & pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " AND HCD=" & dr("tb1_HCD"))
                    WW_LINEstr = WW_LINEstr & "," & Refer2("基様式選択表", "Y022", "NENDO='" & pﾈﾝﾄﾞ & "' AND TCD=" & pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " AND HCD=" & dr("tb1_HCD"))
                    WW_LINEstr = WW_LINEstr & "," & Refer2("基様式選択表", "Y023", "NENDO='" & pﾈﾝﾄﾞ & "' AND TCD=" & pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " AND HCD=" & dr("tb1_HCD"))
                    WW_LINEstr = WW_LINEstr & "," & Refer2("基様式選択表", "Y024", "NENDO='" & pﾈﾝﾄﾞ & "' AND TCD=" & pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " AND HCD=" & dr("tb1_HCD"))
                    WW_LINEstr = WW_LINEstr & "," & Refer2("基様式選択表", "Y025", "NENDO='" & pﾈﾝﾄﾞ & "' AND TCD=" & pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " AND HCD=" & dr("tb1_HCD"))
                    WW_LINEstr = WW_LINEstr & "," & Refer2("基様式選択表", "Y01", "NENDO='" & pﾈﾝﾄﾞ & "' AND TCD=" & pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " AND HCD=" & dr("tb1_HCD"))
                    WW_LINEstr = WW_LINEstr & "," & Refer2("基様式選択表", "Y03", "NENDO='" & pﾈﾝﾄﾞ & "' AND TCD=" & pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " AND HCD=" & dr("tb1_HCD"))
                    ' This column is read four times in a row, so four consecutive fields come
                    ' from it; each later F and FN column is repeated the same way.
                    WW_LINEstr = WW_LINEstr & "," & Refer2("基様式選択表", "Y021F", "NENDO='" & pﾈﾝﾄﾞ & "' AND TCD=" & pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " AND HCD=" & dr("tb1_HCD"))
                    WW_LINEstr = WW_LINEstr & "," & Refer2("基様式選択表", "Y021F", "NENDO='" & pﾈﾝﾄﾞ & "' AND TCD=" & pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " AND HCD=" & dr("tb1_HCD"))
                    WW_LINEstr = WW_LINEstr & "," & Refer2("基様式選択表", "Y021F", "NENDO='" & pﾈﾝﾄﾞ & "' AND TCD=" & pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " AND HCD=" & dr("tb1_HCD"))
                    WW_LINEstr = WW_LINEstr & "," & Refer2("基様式選択表", "Y021F", "NENDO='" & pﾈﾝﾄﾞ & "' AND TCD=" & pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " AND HCD=" & dr("tb1_HCD"))
                    WW_LINEstr = WW_LINEstr & "," & Refer2("基様式選択表", "Y021FN", "NENDO='" & pﾈﾝﾄﾞ & "' AND TCD=" & pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " AND HCD=" & dr("tb1_HCD"))
                    WW_LINEstr = WW_LINEstr & "," & Refer2("基様式選択表", "Y021FN", "NENDO='" & pﾈﾝﾄﾞ & "' AND TCD=" & pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " AND HCD=" & dr("tb1_HCD"))
                    WW_LINEstr = WW_LINEstr & "," & Refer2("基様式選択表", "Y021FN", "NENDO='" & pﾈﾝﾄﾞ & "' AND TCD=" & pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " AND HCD=" & dr("tb1_HCD"))
                    WW_LINEstr = WW_LINEstr & "," & Refer2("基様式選択表", "Y021FN", "NENDO='" & pﾈﾝﾄﾞ & "' AND TCD=" & pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " AND HCD=" & dr("tb1_HCD"))
                    WW_LINEstr = WW_LINEstr & "," & Refer2("基様式選択表", "Y022F", "NENDO='" & pﾈﾝﾄﾞ & "' AND TCD=" & pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " AND HCD=" & dr("tb1_HCD"))
                    WW_LINEstr = WW_LINEstr & "," & Refer2("基様式選択表", "Y022F", "NENDO='" & pﾈﾝﾄﾞ & "' AND TCD=" & pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " AND HCD=" & dr("tb1_HCD"))
                    WW_LINEstr = WW_LINEstr & "," & Refer2("基様式選択表", "Y022F", "NENDO='" & pﾈﾝﾄﾞ & "' AND TCD=" & pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " AND HCD=" & dr("tb1_HCD"))
                    WW_LINEstr = WW_LINEstr & "," & Refer2("基様式選択表", "Y022F", "NENDO='" & pﾈﾝﾄﾞ & "' AND TCD=" & pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " AND HCD=" & dr("tb1_HCD"))
                    WW_LINEstr = WW_LINEstr & "," & Refer2("基様式選択表", "Y022FN", "NENDO='" & pﾈﾝﾄﾞ & "' AND TCD=" & pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " AND HCD=" & dr("tb1_HCD"))
                    WW_LINEstr = WW_LINEstr & "," & Refer2("基様式選択表", "Y022FN", "NENDO='" & pﾈﾝﾄﾞ & "' AND TCD=" & pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " AND HCD=" & dr("tb1_HCD"))
                    WW_LINEstr = WW_LINEstr & "," & Refer2("基様式選択表", "Y022FN", "NENDO='" & pﾈﾝﾄﾞ & "' AND TCD=" & pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " AND HCD=" & dr("tb1_HCD"))
                    WW_LINEstr = WW_LINEstr & "," & Refer2("基様式選択表", "Y022FN", "NENDO='" & pﾈﾝﾄﾞ & "' AND TCD=" & pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " AND HCD=" & dr("tb1_HCD"))
                    WW_LINEstr = WW_LINEstr & "," & Refer2("基様式選択表", "Y023F", "NENDO='" & pﾈﾝﾄﾞ & "' AND TCD=" & pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " AND HCD=" & dr("tb1_HCD"))
                    WW_LINEstr = WW_LINEstr & "," & Refer2("基様式選択表", "Y023F", "NENDO='" & pﾈﾝﾄﾞ & "' AND TCD=" & pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " AND HCD=" & dr("tb1_HCD"))
                    WW_LINEstr = WW_LINEstr & "," & Refer2("基様式選択表", "Y023F", "NENDO='" & pﾈﾝﾄﾞ & "' AND TCD=" & pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " AND HCD=" & dr("tb1_HCD"))
                    WW_LINEstr = WW_LINEstr & "," & Refer2("基様式選択表", "Y023F", "NENDO='" & pﾈﾝﾄﾞ & "' AND TCD=" & pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " AND HCD=" & dr("tb1_HCD"))
                    WW_LINEstr = WW_LINEstr & "," & Refer2("基様式選択表", "Y023FN", "NENDO='" & pﾈﾝﾄﾞ & "' AND TCD=" & pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " AND HCD=" & dr("tb1_HCD"))
                    WW_LINEstr = WW_LINEstr & "," & Refer2("基様式選択表", "Y023FN", "NENDO='" & pﾈﾝﾄﾞ & "' AND TCD=" & pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " AND HCD=" & dr("tb1_HCD"))
                    WW_LINEstr = WW_LINEstr & "," & Refer2("基様式選択表", "Y023FN", "NENDO='" & pﾈﾝﾄﾞ & "' AND TCD=" & pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " AND HCD=" & dr("tb1_HCD"))
                    WW_LINEstr = WW_LINEstr & "," & Refer2("基様式選択表", "Y023FN", "NENDO='" & pﾈﾝﾄﾞ & "' AND TCD=" & pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " AND HCD=" & dr("tb1_HCD"))
                    WW_LINEstr = WW_LINEstr & "," & Refer2("基様式選択表", "Y024F", "NENDO='" & pﾈﾝﾄﾞ & "' AND TCD=" & pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " AND HCD=" & dr("tb1_HCD"))
                    WW_LINEstr = WW_LINEstr & "," & Refer2("基様式選択表", "Y024F", "NENDO='" & pﾈﾝﾄﾞ & "' AND TCD=" & pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " AND HCD=" & dr("tb1_HCD"))
                    WW_LINEstr = WW_LINEstr & "," & Refer2("基様式選択表", "Y024F", "NENDO='" & pﾈﾝﾄﾞ & "' AND TCD=" & pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " AND HCD=" & dr("tb1_HCD"))
                    WW_LINEstr = WW_LINEstr & "," & Refer2("基様式選択表", "Y024F", "NENDO='" & pﾈﾝﾄﾞ & "' AND TCD=" & pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " AND HCD=" & dr("tb1_HCD"))
                    WW_LINEstr = WW_LINEstr & "," & Refer2("基様式選択表", "Y024FN", "NENDO='" & pﾈﾝﾄﾞ & "' AND TCD=" & pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " AND HCD=" & dr("tb1_HCD"))
                    WW_LINEstr = WW_LINEstr & "," & Refer2("基様式選択表", "Y024FN", "NENDO='" & pﾈﾝﾄﾞ & "' AND TCD=" & pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " AND HCD=" & dr("tb1_HCD"))
                    WW_LINEstr = WW_LINEstr & "," & Refer2("基様式選択表", "Y024FN", "NENDO='" & pﾈﾝﾄﾞ & "' AND TCD=" & pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " AND HCD=" & dr("tb1_HCD"))
                    WW_LINEstr = WW_LINEstr & "," & Refer2("基様式選択表", "Y024FN", "NENDO='" & pﾈﾝﾄﾞ & "' AND TCD=" & pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " AND HCD=" & dr("tb1_HCD"))
                    WW_LINEstr = WW_LINEstr & "," & Refer2("基様式選択表", "Y025F", "NENDO='" & pﾈﾝﾄﾞ & "' AND TCD=" & pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " AND HCD=" & dr("tb1_HCD"))
                    WW_LINEstr = WW_LINEstr & "," & Refer2("基様式選択表", "Y025F", "NENDO='" & pﾈﾝﾄﾞ & "' AND TCD=" & pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " AND HCD=" & dr("tb1_HCD"))
                    WW_LINEstr = WW_LINEstr & "," & Refer2("基様式選択表", "Y025FN", "NENDO='" & pﾈﾝﾄﾞ & "' AND TCD=" & pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " AND HCD=" & dr("tb1_HCD"))
                    ' CNM_CUT receives the whole assembled line, and its result is what gets
                    ' written.
                    sw.WriteLine(CNM_CUT(WW_LINEstr))

                    OUTCNT = OUTCNT + 1
                Loop
            End If
            ' Closing here flushes the buffered lines before the file-length check in Finally.
            sw.Close()
            WW_ERR_SW = False
            基CNT2出 = True

        Catch ex As Exception
            ' The method name is prefixed to the message and the original is kept as
            ' InnerException; callers see the exception, not a False result.
            Throw New Exception("基CNT2出 " & ex.Message, ex)
        Finally
            If dr IsNot Nothing Then dr.Close()
            ' This runs only when the Try did not reach its own Close, so the writer is closed
            ' exactly once.
            If WW_ERR_SW = True Then sw.Close()
            'ＣＳＶがゼロ件の場合は、ファイルを削除する。
            If (OUTCNT = 0) And (System.IO.File.Exists(pPATH)) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                ' The file is deleted only when this call wrote nothing and the file is zero
                ' bytes. An appended file that already had content is kept.
                System.IO.File.Delete(pPATH)
            Else
                ' This is reached whenever the file is kept, including the case where OUTCNT is 0
                ' and the file held earlier content; that case adds nothing.
                Me.CHKCNT = Me.CHKCNT + Me.OUTCNT
            End If
        End Try
    End Function

    ''' <summary>
    ''' Parses with invariant culture and float style, so surrounding spaces, a sign, a decimal
    ''' point and an exponent are accepted. For example, " 07" gives "7" and "1e2" gives "100".
    ''' Nothing or a non-numeric string throws.
    ''' </summary>
    Private Shared Function SqlNumber_62(pValue As String) As String
        Return Decimal.Parse(pValue, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture).ToString(Globalization.CultureInfo.InvariantCulture)
    End Function
End Class
