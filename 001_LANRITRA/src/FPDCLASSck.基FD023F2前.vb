' Builds data for form 様式23HF02 in two ways: one method inserts rows with blank fields into the
' 様式23HF02 table for the insurers listed in CONTL, and three methods write Shift-JIS CSV lines
' from the database to a file path. 基FD023F2国 replaces its file with one line per insurer of a
' prefecture, while 基FD023F2続01 and 基FD023F2続02 append keyed lines for a single insurer from
' 様式23HF02N, so several calls can build one file. The exporters share the OUTCNT and CHKCNT
' counters: each resets OUTCNT, counts its lines, and in Finally either deletes a file left
' without lines or adds OUTCNT to CHKCNT. Database access goes through DBC, and every method
' rethrows failures with its own name prepended to the message.
Option Strict Off
Imports System
Imports System.Linq
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Data.Odbc
Imports System.IO
Imports System.Text

Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Inserts a placeholder row into 様式23HF02 for each qualifying insurer column of CONTL, for the
    ''' year gﾈﾝﾄﾞ and the prefecture gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ. It returns True when the loop finishes; any
    ''' failure is rethrown, so callers see True or an exception, never False.
    ''' </summary>
    Public Function 基FD023F2前(ByVal gﾈﾝﾄﾞ As String, ByVal gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean

        基FD023F2前 = False

        '--------------------------------------------
        '　変数宣言
        '--------------------------------------------
        Dim strSQL As String = ""
        Dim INDX As Integer

        Try
            '--------------------------------------------
            'ＦＤ023Ｆ２マスター作成
            '--------------------------------------------
            For RI As Integer = 0 To CONTL.GetLength(1) - 1 Step +1        'ヘッダも含めてチェック
                ' CONTL is scanned column by column along its second dimension, and the first
                ' column whose row 0 is empty ends the scan, so columns after a gap are never
                ' examined.
                If CONTL(0, RI) = "" Then
                    Exit For
                Else
                    ' Val followed by ToString("00") turns the prefecture argument into two
                    ' digits, so "5" and "05" both become "05" before the comparison. The four
                    ' tests are joined with And rather than AndAlso, so the Exist query and the
                    ' Decimal.Parse of CONTL(3, RI) run for every scanned column, even when the
                    ' prefecture does not match; a non-numeric cell there throws and is wrapped
                    ' below.
                    If CONTL(2, RI) = Val(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString("00") And
                       Exist(2, Decimal.Parse(CONTL(3, RI)), "様式23HF02", "保険者番号", "年度 = '" & gﾈﾝﾄﾞ.Replace("'", "''") & "' AND 都道府県番号 = " & CONTL(2, RI)) And
                       CONTL(106, RI) = 1 And
                       CONTL(29, RI) = 1 Then

                        ' Only the key columns carry data: H01001 through H01009 and 省令8条 are
                        ' inserted as empty strings. A blank year becomes SQL null instead of an
                        ' empty literal, and the year's single quotes are doubled while the CONTL
                        ' values are spliced in as they stand.
                        strSQL = ""
                        strSQL = strSQL & "Insert Into 様式23HF02"
                        strSQL = strSQL & "  ("
                        strSQL = strSQL & "年度"
                        strSQL = strSQL & ",都道府県番号"
                        strSQL = strSQL & ",保険者番号"
                        strSQL = strSQL & ",H01001"
                        strSQL = strSQL & ",H01002"
                        strSQL = strSQL & ",H01003"
                        strSQL = strSQL & ",H01004"
                        strSQL = strSQL & ",H01005"
                        strSQL = strSQL & ",H01006"
                        strSQL = strSQL & ",H01007"
                        strSQL = strSQL & ",H01008"
                        strSQL = strSQL & ",H01009"
                        strSQL = strSQL & ",省令8条"
                        strSQL = strSQL & ") Values  ("
                        strSQL = strSQL & If(gﾈﾝﾄﾞ.Trim = "", "null", "'" & gﾈﾝﾄﾞ.Replace("'", "''") & "'")            '年度
                        strSQL = strSQL & "," & CONTL(2, RI)                        '都道府県
                        strSQL = strSQL & "," & CONTL(3, RI)                        '保険者番号
                        strSQL = strSQL & ",''"                                             'H01001
                        strSQL = strSQL & ",''"                                             'H01002
                        strSQL = strSQL & ",''"                                             'H01003
                        strSQL = strSQL & ",''"                                             'H01004
                        strSQL = strSQL & ",''"                                             'H01005
                        strSQL = strSQL & ",''"                                             'H01006
                        strSQL = strSQL & ",''"                                             'H01007
                        strSQL = strSQL & ",''"                                             'H01008
                        strSQL = strSQL & ",''"                                             'H01009
                        strSQL = strSQL & ",''"
                        strSQL = strSQL & ")"

                        INDX = DBC.ExecuteSql5(strSQL)

                    End If
                End If
            Next

            '--------------------------------------------
            '　正常終了
            '--------------------------------------------
            基FD023F2前 = True

        Catch ex As Exception
            ' The method name is prefixed to the message and the original exception is kept as
            ' InnerException, so a chain of calls shows which step failed.
            Throw New Exception("基FD023F2前 " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Overwrites pPATH with one CSV line per 様式23HF02 row for the year and prefecture, limited by
    ''' the join below, and adds the line count to CHKCNT. An export that writes no lines leaves no
    ''' file behind.
    ''' </summary>
    Public Function 基FD023F2国(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean

        '--------------------------------------------
        '　変数宣言
        '--------------------------------------------
        Dim OBJCOM As OdbcDataReader = Nothing
        Dim strSQL As String = ""
        Dim strWork As String = ""
        Dim bolFILEOPEN As Boolean = False

        Dim DTWK As Date

        '--------------------------------------------
        '　定数設定
        '--------------------------------------------
        strSQL = "select "
        ' Every column gets a tb1_ alias, and the reader loop looks fields up by these aliases, so
        ' renaming one here needs the matching change below.
        strSQL = strSQL & " tb1.年度 As tb1_年度"
        strSQL = strSQL & ",tb1.都道府県番号 As tb1_都道府県番号"
        strSQL = strSQL & ",tb1.保険者番号 As tb1_保険者番号"
        strSQL = strSQL & ",tb1.H001 As tb1_H001"
        strSQL = strSQL & ",tb1.H01001 As tb1_H01001"
        strSQL = strSQL & ",tb1.H05601 As tb1_H05601"
        strSQL = strSQL & ",tb1.H05701 As tb1_H05701"
        strSQL = strSQL & ",tb1.H05801 As tb1_H05801"
        strSQL = strSQL & ",tb1.H05901 As tb1_H05901"
        strSQL = strSQL & ",tb1.H06001 As tb1_H06001"
        strSQL = strSQL & ",tb1.H01002 As tb1_H01002"
        strSQL = strSQL & ",tb1.H05602 As tb1_H05602"
        strSQL = strSQL & ",tb1.H05702 As tb1_H05702"
        strSQL = strSQL & ",tb1.H05802 As tb1_H05802"
        strSQL = strSQL & ",tb1.H05902 As tb1_H05902"
        strSQL = strSQL & ",tb1.H06002 As tb1_H06002"
        strSQL = strSQL & ",tb1.H01003 As tb1_H01003"
        strSQL = strSQL & ",tb1.H05603 As tb1_H05603"
        strSQL = strSQL & ",tb1.H05703 As tb1_H05703"
        strSQL = strSQL & ",tb1.H05803 As tb1_H05803"
        strSQL = strSQL & ",tb1.H05903 As tb1_H05903"
        strSQL = strSQL & ",tb1.H06003 As tb1_H06003"
        strSQL = strSQL & ",tb1.H01004 As tb1_H01004"
        strSQL = strSQL & ",tb1.H05604 As tb1_H05604"
        strSQL = strSQL & ",tb1.H05704 As tb1_H05704"
        strSQL = strSQL & ",tb1.H05804 As tb1_H05804"
        strSQL = strSQL & ",tb1.H05904 As tb1_H05904"
        strSQL = strSQL & ",tb1.H06004 As tb1_H06004"
        strSQL = strSQL & ",tb1.H056I As tb1_H056I"
        strSQL = strSQL & ",tb1.H057I As tb1_H057I"
        strSQL = strSQL & ",tb1.H058I As tb1_H058I"
        strSQL = strSQL & ",tb1.H059I As tb1_H059I"
        strSQL = strSQL & ",tb1.H060I As tb1_H060I"

        strSQL = strSQL & " from 様式23HF02 As tb1 "
        ' The inner join keeps only insurers listed in 県集計保険者 for the same year; together with
        ' DIV='K' and 集計SEL01=1 below, it decides which insurers are exported.
        strSQL = strSQL & " inner join 県集計保険者 As tb2 On tb1.年度 = tb2.NENDO And tb1.保険者番号 = tb2.HCD"

        ' Val turns the prefecture argument into a number, so "05" and "5" select the same rows;
        ' 保険者番号<>0 leaves out rows stored with insurer number 0.
        strSQL = strSQL & "  where " & _
                 " tb2.DIV='K' " & _
                 "  and " & _
                 " tb2.集計SEL01=1 " & _
                 "  and " & _
                 " tb1.年度='" & pﾈﾝﾄﾞ.Replace("'", "''") & "' " & _
                 "  and " & _
                 " tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & " " & _
                 "  and " & _
                 " tb1.保険者番号<>0 "

        strSQL = strSQL & " ORDER BY tb1.年度 ASC , tb1.都道府県番号 ASC , tb1.保険者番号 ASC "

        基FD023F2国 = False

        'ＣＳＶ　ファイルオープン
        Dim enc As Encoding
        enc = Encoding.GetEncoding(932)      'Shift-JIS
        ' Append is False, so any previous content of pPATH is replaced. The writer is created
        ' before the Try, so if it cannot be opened, the exception propagates unwrapped and the
        ' Finally cleanup does not run.
        Dim sw As StreamWriter = New StreamWriter(pPATH, False, enc)
        bolFILEOPEN = True

        Try

            ' OUTCNT counts the lines written by this call and is read in Finally to choose
            ' between deleting the file and adding to CHKCNT.
            OUTCNT = 0

            'DataReader作成
            OBJCOM = DBC.ExecuteSql2(strSQL)
            If OBJCOM.HasRows = True Then
                Do While OBJCOM.Read

                    ' The two-digit year comes from the pﾈﾝﾄﾞ argument, not from the row, so pﾈﾝﾄﾞ
                    ' must be a string CDate accepts; one it cannot parse throws on the first row.
                    DTWK = CDate(pﾈﾝﾄﾞ)
                    Dim wkhcd As String
                    ' When Refer returns an old insurer code from 保険者マスタ other than "0", that code
                    ' replaces the current number in the output; otherwise the row's own insurer
                    ' number is used.
                    wkhcd = Refer("保険者マスタ", "OLDHCD", "HCD=" & OBJCOM.Item("tb1_保険者番号"))
                    If wkhcd = "0" Then wkhcd = ""
                    Dim iho As String = If(wkhcd <> "", wkhcd, OBJCOM.Item("tb1_保険者番号"))
                    strWork = ""
                    ' Example: a pﾈﾝﾄﾞ date in 2005 gives "05", Val makes it 5, and ToString("00")
                    ' restores "05"; prefecture 13 is written as "13" and insurer 7 as "007".
                    strWork = strWork & Val(DTWK.ToString("yy")).ToString("00")  '年度
                    strWork = strWork & "," & Val(OBJCOM.Item("tb1_都道府県番号")).ToString("00")   '都道府県
                    strWork = strWork & "," & Val(iho).ToString("000")
                    strWork = strWork & "," & OBJCOM.Item("tb1_H001")   'H001
                    ' Text fields H01001 to H01004 are wrapped in double quotes only when
                    ' non-empty; an empty value leaves an empty field with no quotes.
                    strWork = strWork & "," & If(OBJCOM.Item("tb1_H01001") <> "", """" & OBJCOM.Item("tb1_H01001") & """", "")   'H01001　必須
                    ' Numeric fields pass through Val, so an empty string is written as 0 rather
                    ' than left blank. Each line has 33 fields: three key fields, H001, four
                    ' groups of one text field and five numeric fields, then the five H0xxI
                    ' values.
                    strWork = strWork & "," & (Val(OBJCOM.Item("tb1_H05601"))) 'H05601
                    strWork = strWork & "," & (Val(OBJCOM.Item("tb1_H05701")))                 'H05701
                    strWork = strWork & "," & (Val(OBJCOM.Item("tb1_H05801")))                 'H05801
                    strWork = strWork & "," & (Val(OBJCOM.Item("tb1_H05901")))                 'H05901
                    strWork = strWork & "," & (Val(OBJCOM.Item("tb1_H06001")))                 'H06001
                    strWork = strWork & "," & If(OBJCOM.Item("tb1_H01002") <> "", """" & OBJCOM.Item("tb1_H01002") & """", "")   'H01002　必須
                    strWork = strWork & "," & (Val(OBJCOM.Item("tb1_H05602")))                 'H05602
                    strWork = strWork & "," & (Val(OBJCOM.Item("tb1_H05702")))                 'H05702
                    strWork = strWork & "," & (Val(OBJCOM.Item("tb1_H05802")))                 'H05802
                    strWork = strWork & "," & (Val(OBJCOM.Item("tb1_H05902")))                 'H05902
                    strWork = strWork & "," & (Val(OBJCOM.Item("tb1_H06002")))                 'H06002
                    strWork = strWork & "," & If(OBJCOM.Item("tb1_H01003") <> "", """" & OBJCOM.Item("tb1_H01003") & """", "")   'H01003　必須
                    strWork = strWork & "," & (Val(OBJCOM.Item("tb1_H05603")))                 'H05603
                    strWork = strWork & "," & (Val(OBJCOM.Item("tb1_H05703")))                 'H05703
                    strWork = strWork & "," & (Val(OBJCOM.Item("tb1_H05803")))                 'H05803
                    strWork = strWork & "," & (Val(OBJCOM.Item("tb1_H05903")))                 'H05903
                    strWork = strWork & "," & (Val(OBJCOM.Item("tb1_H06003")))                 'H06003
                    strWork = strWork & "," & If(OBJCOM.Item("tb1_H01004") <> "", """" & OBJCOM.Item("tb1_H01004") & """", "")   'H01004　必須
                    strWork = strWork & "," & (Val(OBJCOM.Item("tb1_H05604")))                 'H05604
                    strWork = strWork & "," & (Val(OBJCOM.Item("tb1_H05704")))                 'H05704
                    strWork = strWork & "," & (Val(OBJCOM.Item("tb1_H05804")))                 'H05804
                    strWork = strWork & "," & (Val(OBJCOM.Item("tb1_H05904")))                 'H05904
                    strWork = strWork & "," & (Val(OBJCOM.Item("tb1_H06004")))                 'H06004
                    strWork = strWork & "," & (Val(OBJCOM.Item("tb1_H056I")))                 'H056I
                    strWork = strWork & "," & (Val(OBJCOM.Item("tb1_H057I")))                 'H057I
                    strWork = strWork & "," & (Val(OBJCOM.Item("tb1_H058I")))                 'H058I
                    strWork = strWork & "," & (Val(OBJCOM.Item("tb1_H059I")))                 'H059I
                    strWork = strWork & "," & (Val(OBJCOM.Item("tb1_H060I")))                 'H060I

                    ' Each line passes through CNM_CUT before it is written, and the count rises
                    ' only after the write returns.
                    Call sw.WriteLine(CNM_CUT(strWork))

                    OUTCNT = OUTCNT + 1

                Loop

            End If

            'ファイルクローズ
            Call sw.Close()
            ' Clearing the flag after the explicit Close keeps Finally from closing the writer a
            ' second time.
            bolFILEOPEN = False

            '--------------------------------------------
            '　正常終了
            '--------------------------------------------
            基FD023F2国 = True

        Catch ex As Exception
            Throw New Exception("基FD023F2国 " & ex.Message, ex)
        Finally
            If bolFILEOPEN = True Then
                Call sw.Close()
            End If
            ' With no lines written, the file is deleted; otherwise OUTCNT is added to CHKCNT.
            ' After an exception partway through the loop, the partly written file stays and its
            ' lines are still counted.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            ' The reader is disposed last, after the file decision, whether or not an exception
            ' occurred.
            If OBJCOM IsNot Nothing Then OBJCOM.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Appends one keyed line per 様式23HF02N row for a single year, prefecture and insurer. It
    ''' returns True whenever it does not throw, because the False assignment below is overwritten
    ''' by Return True.
    ''' </summary>
    Public Function 基FD023F2続01(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        '--------------------------------------------
        '　変数宣言
        '--------------------------------------------
        Dim OBJCOM As OdbcDataReader = Nothing
        Dim strSQL As String = ""
        Dim strWork As String = ""
        Dim bolFILEOPEN As Boolean = False

        Dim DT As Date

        '--------------------------------------------
        '　定数設定
        '--------------------------------------------
        strSQL = "select "
        strSQL = strSQL & " tb1.年度 As tb1_年度"
        strSQL = strSQL & ",tb1.都道府県番号 As tb1_都道府県番号"
        strSQL = strSQL & ",tb1.保険者番号 As tb1_保険者番号"
        strSQL = strSQL & ",tb1.H001 As tb1_H001"

        ' Reads 様式23HF02N rather than 様式23HF02 and uses no join, so rows are chosen by the three
        ' key values alone.
        strSQL = strSQL & " from 様式23HF02N As tb1 "

        strSQL = strSQL & "  where" & _
                 " tb1.年度='" & pﾈﾝﾄﾞ.Replace("'", "''") & "' " & _
                 "  and " & _
                 " tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & " " & _
                 "  and " & _
                 " tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)

        strSQL = strSQL & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD023F2続01 = False

        'ＣＳＶ　ファイルオープン
        Dim enc As Encoding
        enc = Encoding.GetEncoding(932)      'Shift-JIS
        ' True appends. If this call finds no rows, its Finally block deletes the file only
        ' while it is still empty, so rows appended by earlier calls are kept.
        Dim sw As StreamWriter = New StreamWriter(pPATH, True, enc)
        bolFILEOPEN = True

        Try

            'ループ処理
            OUTCNT = 0

            'DataReader作成
            OBJCOM = DBC.ExecuteSql2(strSQL)
            If OBJCOM.HasRows = True Then
                Do While OBJCOM.Read
                    ' Unlike 基FD023F2国, the year comes from the row's 年度 column, which therefore
                    ' must be convertible by CDate.
                    DT = CDate(OBJCOM.Item("tb1_年度"))
                    Dim wk1 As String = CStr(OBJCOM.Item("tb1_年度"))
                    Dim wk2 As String = CStr(OBJCOM.Item("tb1_都道府県番号"))
                    Dim wkhcd As String
                    wkhcd = Refer("保険者マスタ", "OLDHCD", "HCD=" & OBJCOM.Item("tb1_保険者番号"))
                    If wkhcd = "0" Then wkhcd = ""
                    ' The old-code substitution matches 基FD023F2国, but Val and ToString("000") are
                    ' applied here in one step.
                    Dim iho As String = Val(If(wkhcd <> "", wkhcd, OBJCOM.Item("tb1_保険者番号"))).ToString("000")
                    strWork = ""
                    ' Key layout: "3F601", the last two digits of the four-digit year, the
                    ' two-digit prefecture and the three-digit insurer, together in one quoted
                    ' field. For example, year 2023, prefecture 13 and insurer 7 give
                    ' "3F6012313007", the same prefix 基FD023F2続02 builds when p行 is 1.
                    strWork = strWork & """" & "3F601" & DT.ToString("yyyy").Substring(2, 2) & Val(OBJCOM.Item("tb1_都道府県番号")).ToString("00") & iho & """" 'キー
                    ' H001 is written as the reader returns it, without Val or quoting.
                    strWork = strWork & "," & OBJCOM.Item("tb1_H001")
                    Call sw.WriteLine(CNM_CUT(strWork))

                    OUTCNT = OUTCNT + 1
                Loop
            End If

            'ファイルクローズ
            Call sw.Close()
            bolFILEOPEN = False

        Catch ex As Exception
            Throw New Exception("基FD023F2続01 " & ex.Message, ex)
        Finally
            If bolFILEOPEN = True Then
                Call sw.Close()
            End If
            If OUTCNT = 0 AndAlso System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                ' When earlier calls left content in the file, OUTCNT can be 0 here, and CHKCNT
                ' stays unchanged.
                CHKCNT = CHKCNT + OUTCNT
            End If
            If OBJCOM IsNot Nothing Then OBJCOM.Dispose()
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Appends one keyed line per 様式23HF02N row for one insurer; pINDX picks the column group and
    ''' p行 the line number inside the key. Like 基FD023F2続01, it returns True unless it throws.
    ''' </summary>
    Public Function 基FD023F2続02(ByVal pPATH As String, ByVal pINDX As Integer, ByVal p行 As Integer, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        '--------------------------------------------
        '　変数宣言
        '--------------------------------------------
        Dim OBJCOM As OdbcDataReader = Nothing
        Dim strSQL As String = ""
        Dim strWork As String = ""
        Dim bolFILEOPEN As Boolean = False

        Dim DT As Date

        '--------------------------------------------
        '　定数設定
        '--------------------------------------------
        strSQL = "select "
        strSQL = strSQL & " tb1.年度 As tb1_年度"
        strSQL = strSQL & ",tb1.都道府県番号 As tb1_都道府県番号"
        strSQL = strSQL & ",tb1.保険者番号 As tb1_保険者番号"
        ' pINDX chooses which numbered set of columns is read: pINDX 3 selects H01003 and H05603
        ' through H06003. The aliases drop the suffix, so the reader loop is the same for every
        ' pINDX; a value of 100 or more gives a three-digit suffix.
        strSQL = strSQL & ",tb1.H010" & pINDX.ToString("00") & " As tb1_H010"
        strSQL = strSQL & ",tb1.H056" & pINDX.ToString("00") & " As tb1_H056"
        strSQL = strSQL & ",tb1.H057" & pINDX.ToString("00") & " As tb1_H057"
        strSQL = strSQL & ",tb1.H058" & pINDX.ToString("00") & " As tb1_H058"
        strSQL = strSQL & ",tb1.H059" & pINDX.ToString("00") & " As tb1_H059"
        strSQL = strSQL & ",tb1.H060" & pINDX.ToString("00") & " As tb1_H060"

        strSQL = strSQL & " from 様式23HF02N As tb1 "

        strSQL = strSQL & "  where" & _
                 " tb1.年度='" & pﾈﾝﾄﾞ.Replace("'", "''") & "' " & _
                 "  and " & _
                 " tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & " " & _
                 "  and " & _
                 " tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)

        strSQL = strSQL & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD023F2続02 = False

        'ＣＳＶ　ファイルオープン
        Dim enc As Encoding
        enc = Encoding.GetEncoding(932)      'Shift-JIS
        Dim sw As StreamWriter = New StreamWriter(pPATH, True, enc)
        bolFILEOPEN = True

        Try

            'ループ処理
            OUTCNT = 0

            'DataReader作成
            OBJCOM = DBC.ExecuteSql2(strSQL)
            If OBJCOM.HasRows = True Then
                Do While OBJCOM.Read
                    DT = CDate(OBJCOM.Item("tb1_年度"))
                    Dim wk1 As String = CStr(OBJCOM.Item("tb1_年度"))
                    Dim wk2 As String = CStr(OBJCOM.Item("tb1_都道府県番号"))
                    Dim wkhcd As String
                    wkhcd = Refer("保険者マスタ", "OLDHCD", "HCD=" & OBJCOM.Item("tb1_保険者番号"))
                    If wkhcd = "0" Then wkhcd = ""
                    Dim iho As String = Val(If(wkhcd <> "", wkhcd, OBJCOM.Item("tb1_保険者番号"))).ToString("000")
                    ' p行 fills the two characters after "3F6" in the key; for example, p行 2 with
                    ' year 2023, prefecture 13 and insurer 7 gives "3F6022313007".
                    Dim sw1 As String = p行.ToString("00")
                    strWork = ""
                    strWork = strWork & """" & "3F6" & sw1 & DT.ToString("yyyy").Substring(2, 2) & Val(OBJCOM.Item("tb1_都道府県番号")).ToString("00") & iho & """" 'キー
                    ' H010 is always quoted, even when empty, and the five numeric fields are
                    ' written raw without Val, unlike the matching fields in 基FD023F2国.
                    strWork = strWork & ",""" & OBJCOM.Item("tb1_H010") & """"
                    strWork = strWork & "," & OBJCOM.Item("tb1_H056")
                    strWork = strWork & "," & OBJCOM.Item("tb1_H057")
                    strWork = strWork & "," & OBJCOM.Item("tb1_H058")
                    strWork = strWork & "," & OBJCOM.Item("tb1_H059")
                    strWork = strWork & "," & OBJCOM.Item("tb1_H060")
                    Call sw.WriteLine(CNM_CUT(strWork))

                    OUTCNT = OUTCNT + 1
                Loop
            End If

            'ファイルクローズ
            Call sw.Close()
            bolFILEOPEN = False

        Catch ex As Exception
            Throw New Exception("基FD023F2続02 " & ex.Message, ex)
        Finally
            If bolFILEOPEN = True Then
                Call sw.Close()
            End If
            ' Same rule as 基FD023F2続01: an empty result deletes the shared append file only while it is empty.
            If OUTCNT = 0 AndAlso System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            If OBJCOM IsNot Nothing Then OBJCOM.Dispose()
        End Try

        Return True
    End Function

End Class
