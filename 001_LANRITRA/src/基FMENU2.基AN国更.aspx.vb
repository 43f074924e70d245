' Recomputes, for each selected control record, which of 42 form tables hold data for a given
' year, prefecture number and insurer number, and writes those presence flags and their total back
' to the matching 基盤有無表 row. 基AN国更 first reads the field-name list stored under the CONTL entry of
' FD.FDWFLD to learn which columns of FD.CONTL hold NENDO, TCD, HCD and SEL, then walks FD.CONTL
' record by record. For each record marked SEL = "1" it runs one SELECT of EXISTS flags through
' FD.DBC.ExecuteSql2 and, for each row returned, one UPDATE through FD.DBC.ExecuteSql5. The two
' shared helpers normalize the key values before they go into the SQL text, and throw on input
' that does not fit their format.
Option Strict Off
Option Explicit On
Imports System
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Data.SqlClient

Imports CLPB003
Imports CLPB004

Partial Public Class 基FMENU2
    Inherits System.Web.UI.Page

    '**************************************************************************************************
    '*
    '*                               基盤情報システム　内部機能         
    '*
    '*      機能      : 基AN国更
    '*      パラメタ　: FD:FPDCLASSck　標準基盤情報クラス      　　
    '*
    '**************************************************************************************************
    Private Function 基AN国更(ByVal FD As FPDCLASSck) As Boolean

        ' Holds both the flag SELECT and the per-row UPDATE in turn, so it is cleared before each
        ' statement is built.
        Dim pstrSQL As String = ""
        Dim pReader As System.Data.Odbc.OdbcDataReader = Nothing
        ' Column positions in FD.CONTL for NENDO, TCD, HCD and SEL, in the order of wstrTBL; only
        ' slots 0 to 3 are filled or read.
        Dim wFLDIDX(4) As Integer

        Dim wstrFLD() As String
        Dim wstrTBL(4) As String
        Dim wCNT As Integer
        Dim wINT As Integer
        Dim wDATE As String
        Dim wnintPASE As String

        基AN国更 = False

        ' wDATE is overwritten with the formatted year key before any SQL uses it.
        wDATE = Date.Now.ToString("yyyy/MM/dd")
        wnintPASE = Date.Now.ToString("HH:mm:ss")

        wstrTBL(0) = "NENDO"
        wstrTBL(1) = "TCD"
        wstrTBL(2) = "HCD"
        wstrTBL(3) = "SEL"

        ' Finds the FDWFLD row whose first column is "CONTL"; if none matches, wINT keeps its
        ' default of 0 and row 0's list is used.
        For wCNT = 0 To FD.FDWFLD.GetLength(0) - 1
            If FD.FDWFLD(wCNT, 0) = "CONTL" Then
                wINT = wCNT
                Exit For
            End If
        Next

        ' The second column is a comma-separated header such as "NENDO","TCD","HCD","SEL"; quotes
        ' are stripped so names compare exactly, giving NENDO 0, TCD 1, HCD 2, SEL 3 for that
        ' example. A name that appears twice maps to its last position, and a missing name leaves
        ' its index at 0.
        wstrFLD = Split(FD.FDWFLD(wINT, 1), ",")
        For wCNT = 0 To wstrFLD.Length - 1
            wstrFLD(wCNT) = wstrFLD(wCNT).Replace("""", "")
            For lp As Integer = 0 To 3
                If wstrFLD(wCNT) = wstrTBL(lp) Then
                    wFLDIDX(lp) = wCNT
                End If
            Next
        Next
        Try

            ' FD.CONTL is indexed (field, record), so this walks records along the second
            ' dimension.
            For wCNT = 0 To FD.CONTL.GetLength(1) - 1
                pstrSQL = ""

                ' The first record whose field 0 is Nothing or empty ends the whole pass, even if
                ' later records are filled.
                If FD.CONTL(0, wCNT) Is Nothing Then
                    Exit For
                End If
                If FD.CONTL(0, wCNT) = "" Then
                    '処理件数が取得出来ない場合
                    Exit For
                End If
                ' Only records whose SEL column is exactly "1" are processed; any other value
                ' skips the record without touching the database.
                If FD.CONTL(wFLDIDX(3), wCNT) = "1" Then

                    pstrSQL = ""
                    pstrSQL = pstrSQL & "SELECT "
                    ' The bare NENDO, TCD and HCD inside each EXISTS refer to the outer 基盤有無表 row,
                    ' so each FLGnn is 1 when its form table has a row for that same year,
                    ' prefecture and insurer, else 0. The FLG names built here must match the ones
                    ' the UPDATE reads back.
                    pstrSQL = pstrSQL & " CASE (EXISTS(SELECT 保険者番号 FROM 様式21HF1   WHERE 年度=NENDO AND 都道府県番号=TCD AND 保険者番号=HCD)) WHEN TRUE THEN 1 ELSE 0 END AS FLG01"
                    pstrSQL = pstrSQL & ",CASE (EXISTS(SELECT 保険者番号 FROM 様式21HF2   WHERE 年度=NENDO AND 都道府県番号=TCD AND 保険者番号=HCD)) WHEN TRUE THEN 1 ELSE 0 END AS FLG02"
                    pstrSQL = pstrSQL & ",CASE (EXISTS(SELECT 保険者番号 FROM 様式21HF3   WHERE 年度=NENDO AND 都道府県番号=TCD AND 保険者番号=HCD)) WHEN TRUE THEN 1 ELSE 0 END AS FLG03"
                    pstrSQL = pstrSQL & ",CASE (EXISTS(SELECT 保険者番号 FROM 様式21HF4   WHERE 年度=NENDO AND 都道府県番号=TCD AND 保険者番号=HCD)) WHEN TRUE THEN 1 ELSE 0 END AS FLG04"
                    pstrSQL = pstrSQL & ",CASE (EXISTS(SELECT 保険者番号 FROM 様式22HF1   WHERE 年度=NENDO AND 都道府県番号=TCD AND 保険者番号=HCD)) WHEN TRUE THEN 1 ELSE 0 END AS FLG05"
                    pstrSQL = pstrSQL & ",CASE (EXISTS(SELECT 保険者番号 FROM 様式22HF2   WHERE 年度=NENDO AND 都道府県番号=TCD AND 保険者番号=HCD)) WHEN TRUE THEN 1 ELSE 0 END AS FLG06"
                    pstrSQL = pstrSQL & ",CASE (EXISTS(SELECT 保険者番号 FROM 様式22HF3   WHERE 年度=NENDO AND 都道府県番号=TCD AND 保険者番号=HCD)) WHEN TRUE THEN 1 ELSE 0 END AS FLG07"
                    pstrSQL = pstrSQL & ",CASE (EXISTS(SELECT 保険者番号 FROM 様式22HF4   WHERE 年度=NENDO AND 都道府県番号=TCD AND 保険者番号=HCD)) WHEN TRUE THEN 1 ELSE 0 END AS FLG08"
                    pstrSQL = pstrSQL & ",CASE (EXISTS(SELECT 保険者番号 FROM 様式23HF01  WHERE 年度=NENDO AND 都道府県番号=TCD AND 保険者番号=HCD)) WHEN TRUE THEN 1 ELSE 0 END AS FLG09"
                    pstrSQL = pstrSQL & ",CASE (EXISTS(SELECT 保険者番号 FROM 様式23HF02  WHERE 年度=NENDO AND 都道府県番号=TCD AND 保険者番号=HCD)) WHEN TRUE THEN 1 ELSE 0 END AS FLG10"
                    pstrSQL = pstrSQL & ",CASE (EXISTS(SELECT 保険者番号 FROM 様式23HF03  WHERE 年度=NENDO AND 都道府県番号=TCD AND 保険者番号=HCD)) WHEN TRUE THEN 1 ELSE 0 END AS FLG11"
                    pstrSQL = pstrSQL & ",CASE (EXISTS(SELECT 保険者番号 FROM 様式23HF04  WHERE 年度=NENDO AND 都道府県番号=TCD AND 保険者番号=HCD)) WHEN TRUE THEN 1 ELSE 0 END AS FLG12"
                    pstrSQL = pstrSQL & ",CASE (EXISTS(SELECT 保険者番号 FROM 様式24HF1   WHERE 年度=NENDO AND 都道府県番号=TCD AND 保険者番号=HCD)) WHEN TRUE THEN 1 ELSE 0 END AS FLG13"
                    pstrSQL = pstrSQL & ",CASE (EXISTS(SELECT 保険者番号 FROM 様式24HF2   WHERE 年度=NENDO AND 都道府県番号=TCD AND 保険者番号=HCD)) WHEN TRUE THEN 1 ELSE 0 END AS FLG14"
                    pstrSQL = pstrSQL & ",CASE (EXISTS(SELECT 保険者番号 FROM 様式2H      WHERE 年度=NENDO AND 都道府県番号=TCD AND 保険者番号=HCD)) WHEN TRUE THEN 1 ELSE 0 END AS FLG15"
                    pstrSQL = pstrSQL & ",CASE (EXISTS(SELECT 保険者番号 FROM 様式22H     WHERE 年度=NENDO AND 都道府県番号=TCD AND 保険者番号=HCD)) WHEN TRUE THEN 1 ELSE 0 END AS FLG16"
                    pstrSQL = pstrSQL & ",CASE (EXISTS(SELECT 保険者番号 FROM 様式23H0    WHERE 年度=NENDO AND 都道府県番号=TCD AND 保険者番号=HCD)) WHEN TRUE THEN 1 ELSE 0 END AS FLG17"
                    pstrSQL = pstrSQL & ",CASE (EXISTS(SELECT 保険者番号 FROM 様式24H     WHERE 年度=NENDO AND 都道府県番号=TCD AND 保険者番号=HCD)) WHEN TRUE THEN 1 ELSE 0 END AS FLG18"
                    pstrSQL = pstrSQL & ",CASE (EXISTS(SELECT 保険者番号 FROM 様式1H      WHERE 年度=NENDO AND 都道府県番号=TCD AND 保険者番号=HCD)) WHEN TRUE THEN 1 ELSE 0 END AS FLG19"
                    pstrSQL = pstrSQL & ",CASE (EXISTS(SELECT 保険者番号 FROM 様式3H      WHERE 年度=NENDO AND 都道府県番号=TCD AND 保険者番号=HCD)) WHEN TRUE THEN 1 ELSE 0 END AS FLG20"
                    '↓↓↓2016/03/03 ADD BEGIN
                    pstrSQL = pstrSQL & ",CASE (EXISTS(SELECT 保険者番号 FROM 様式21HF1N  WHERE 年度=NENDO AND 都道府県番号=TCD AND 保険者番号=HCD)) WHEN TRUE THEN 1 ELSE 0 END AS FLG21"
                    pstrSQL = pstrSQL & ",CASE (EXISTS(SELECT 保険者番号 FROM 様式21HF2N  WHERE 年度=NENDO AND 都道府県番号=TCD AND 保険者番号=HCD)) WHEN TRUE THEN 1 ELSE 0 END AS FLG22"
                    pstrSQL = pstrSQL & ",CASE (EXISTS(SELECT 保険者番号 FROM 様式21HF3N  WHERE 年度=NENDO AND 都道府県番号=TCD AND 保険者番号=HCD)) WHEN TRUE THEN 1 ELSE 0 END AS FLG23"
                    pstrSQL = pstrSQL & ",CASE (EXISTS(SELECT 保険者番号 FROM 様式21HF4N  WHERE 年度=NENDO AND 都道府県番号=TCD AND 保険者番号=HCD)) WHEN TRUE THEN 1 ELSE 0 END AS FLG24"
                    pstrSQL = pstrSQL & ",CASE (EXISTS(SELECT 保険者番号 FROM 様式22HF1N  WHERE 年度=NENDO AND 都道府県番号=TCD AND 保険者番号=HCD)) WHEN TRUE THEN 1 ELSE 0 END AS FLG25"
                    pstrSQL = pstrSQL & ",CASE (EXISTS(SELECT 保険者番号 FROM 様式22HF2N  WHERE 年度=NENDO AND 都道府県番号=TCD AND 保険者番号=HCD)) WHEN TRUE THEN 1 ELSE 0 END AS FLG26"
                    pstrSQL = pstrSQL & ",CASE (EXISTS(SELECT 保険者番号 FROM 様式22HF3N  WHERE 年度=NENDO AND 都道府県番号=TCD AND 保険者番号=HCD)) WHEN TRUE THEN 1 ELSE 0 END AS FLG27"
                    pstrSQL = pstrSQL & ",CASE (EXISTS(SELECT 保険者番号 FROM 様式22HF4N  WHERE 年度=NENDO AND 都道府県番号=TCD AND 保険者番号=HCD)) WHEN TRUE THEN 1 ELSE 0 END AS FLG28"
                    pstrSQL = pstrSQL & ",CASE (EXISTS(SELECT 保険者番号 FROM 様式23HF01N WHERE 年度=NENDO AND 都道府県番号=TCD AND 保険者番号=HCD)) WHEN TRUE THEN 1 ELSE 0 END AS FLG29"
                    pstrSQL = pstrSQL & ",CASE (EXISTS(SELECT 保険者番号 FROM 様式23HF02N WHERE 年度=NENDO AND 都道府県番号=TCD AND 保険者番号=HCD)) WHEN TRUE THEN 1 ELSE 0 END AS FLG30"
                    pstrSQL = pstrSQL & ",CASE (EXISTS(SELECT 保険者番号 FROM 様式23HF03N WHERE 年度=NENDO AND 都道府県番号=TCD AND 保険者番号=HCD)) WHEN TRUE THEN 1 ELSE 0 END AS FLG31"
                    pstrSQL = pstrSQL & ",CASE (EXISTS(SELECT 保険者番号 FROM 様式23HF04N WHERE 年度=NENDO AND 都道府県番号=TCD AND 保険者番号=HCD)) WHEN TRUE THEN 1 ELSE 0 END AS FLG32"
                    pstrSQL = pstrSQL & ",CASE (EXISTS(SELECT 保険者番号 FROM 様式24HF1N  WHERE 年度=NENDO AND 都道府県番号=TCD AND 保険者番号=HCD)) WHEN TRUE THEN 1 ELSE 0 END AS FLG33"
                    pstrSQL = pstrSQL & ",CASE (EXISTS(SELECT 保険者番号 FROM 様式24HF01  WHERE 年度=NENDO AND 都道府県番号=TCD AND 保険者番号=HCD)) WHEN TRUE THEN 1 ELSE 0 END AS FLG34"
                    pstrSQL = pstrSQL & ",CASE (EXISTS(SELECT 保険者番号 FROM 様式24HF01N WHERE 年度=NENDO AND 都道府県番号=TCD AND 保険者番号=HCD)) WHEN TRUE THEN 1 ELSE 0 END AS FLG35"
                    pstrSQL = pstrSQL & ",CASE (EXISTS(SELECT 保険者番号 FROM 様式24HF02  WHERE 年度=NENDO AND 都道府県番号=TCD AND 保険者番号=HCD)) WHEN TRUE THEN 1 ELSE 0 END AS FLG36"
                    pstrSQL = pstrSQL & ",CASE (EXISTS(SELECT 保険者番号 FROM 様式24HF02N WHERE 年度=NENDO AND 都道府県番号=TCD AND 保険者番号=HCD)) WHEN TRUE THEN 1 ELSE 0 END AS FLG37"
                    pstrSQL = pstrSQL & ",CASE (EXISTS(SELECT 保険者番号 FROM 様式24HF03  WHERE 年度=NENDO AND 都道府県番号=TCD AND 保険者番号=HCD)) WHEN TRUE THEN 1 ELSE 0 END AS FLG38"
                    pstrSQL = pstrSQL & ",CASE (EXISTS(SELECT 保険者番号 FROM 様式24HF03N WHERE 年度=NENDO AND 都道府県番号=TCD AND 保険者番号=HCD)) WHEN TRUE THEN 1 ELSE 0 END AS FLG39"
                    pstrSQL = pstrSQL & ",CASE (EXISTS(SELECT 保険者番号 FROM 様式24HF04  WHERE 年度=NENDO AND 都道府県番号=TCD AND 保険者番号=HCD)) WHEN TRUE THEN 1 ELSE 0 END AS FLG40"
                    pstrSQL = pstrSQL & ",CASE (EXISTS(SELECT 保険者番号 FROM 様式24HF04N WHERE 年度=NENDO AND 都道府県番号=TCD AND 保険者番号=HCD)) WHEN TRUE THEN 1 ELSE 0 END AS FLG41"
                    pstrSQL = pstrSQL & ",CASE (EXISTS(SELECT 保険者番号 FROM 様式24H0    WHERE 年度=NENDO AND 都道府県番号=TCD AND 保険者番号=HCD)) WHEN TRUE THEN 1 ELSE 0 END AS FLG42"
                    '↑↑↑2016/03/03 ADD END
                    pstrSQL = pstrSQL & " FROM 基盤有無表"

                    ' The year key is normalized to "yyyy/MM/dd" text and quoted, while TCD and
                    ' HCD go in unquoted because 数値文字列 lets only digits and an optional minus sign
                    ' through.
                    wDATE = 年度文字列(FD.CONTL(wFLDIDX(0), wCNT))
                    pstrSQL = pstrSQL & " WHERE NENDO = '" & wDATE & "'"
                    pstrSQL = pstrSQL & "   AND TCD   =  " & 数値文字列(FD.CONTL(wFLDIDX(1), wCNT))
                    pstrSQL = pstrSQL & "   AND HCD   =  " & 数値文字列(FD.CONTL(wFLDIDX(2), wCNT))

                    ' Releases the reader left from the previous selected record before a new one
                    ' is opened.
                    If pReader IsNot Nothing Then
                        pReader.Dispose()
                    End If
                    pReader = FD.DBC.ExecuteSql2(pstrSQL)

                    ' If no 基盤有無表 row has this key, nothing is written; this method updates
                    ' existing rows and never inserts.
                    If pReader.HasRows Then
                        ' Each row read produces one UPDATE keyed by the same values, so several
                        ' rows sharing a key all receive the same flags.
                        Do While pReader.Read
                            pstrSQL = ""
                            pstrSQL = pstrSQL & "UPDATE 基盤有無表 SET "
                            ' Each flag value read from the SELECT is written back verbatim into
                            ' the same-named column.
                            pstrSQL = pstrSQL & " FLG01 = " & pReader.Item("FLG01")
                            pstrSQL = pstrSQL & ",FLG02 = " & pReader.Item("FLG02")
                            pstrSQL = pstrSQL & ",FLG03 = " & pReader.Item("FLG03")
                            pstrSQL = pstrSQL & ",FLG04 = " & pReader.Item("FLG04")
                            pstrSQL = pstrSQL & ",FLG05 = " & pReader.Item("FLG05")
                            pstrSQL = pstrSQL & ",FLG06 = " & pReader.Item("FLG06")
                            pstrSQL = pstrSQL & ",FLG07 = " & pReader.Item("FLG07")
                            pstrSQL = pstrSQL & ",FLG08 = " & pReader.Item("FLG08")
                            pstrSQL = pstrSQL & ",FLG09 = " & pReader.Item("FLG09")
                            pstrSQL = pstrSQL & ",FLG10 = " & pReader.Item("FLG10")
                            pstrSQL = pstrSQL & ",FLG11 = " & pReader.Item("FLG11")
                            pstrSQL = pstrSQL & ",FLG12 = " & pReader.Item("FLG12")
                            pstrSQL = pstrSQL & ",FLG13 = " & pReader.Item("FLG13")
                            pstrSQL = pstrSQL & ",FLG14 = " & pReader.Item("FLG14")
                            pstrSQL = pstrSQL & ",FLG15 = " & pReader.Item("FLG15")
                            pstrSQL = pstrSQL & ",FLG16 = " & pReader.Item("FLG16")
                            pstrSQL = pstrSQL & ",FLG17 = " & pReader.Item("FLG17")
                            pstrSQL = pstrSQL & ",FLG18 = " & pReader.Item("FLG18")
                            pstrSQL = pstrSQL & ",FLG19 = " & pReader.Item("FLG19")
                            pstrSQL = pstrSQL & ",FLG20 = " & pReader.Item("FLG20")
                            '↓↓↓2016/03/03 ADD BEGIN
                            pstrSQL = pstrSQL & ",FLG21 = " & pReader.Item("FLG21")
                            pstrSQL = pstrSQL & ",FLG22 = " & pReader.Item("FLG22")
                            pstrSQL = pstrSQL & ",FLG23 = " & pReader.Item("FLG23")
                            pstrSQL = pstrSQL & ",FLG24 = " & pReader.Item("FLG24")
                            pstrSQL = pstrSQL & ",FLG25 = " & pReader.Item("FLG25")
                            pstrSQL = pstrSQL & ",FLG26 = " & pReader.Item("FLG26")
                            pstrSQL = pstrSQL & ",FLG27 = " & pReader.Item("FLG27")
                            pstrSQL = pstrSQL & ",FLG28 = " & pReader.Item("FLG28")
                            pstrSQL = pstrSQL & ",FLG29 = " & pReader.Item("FLG29")
                            pstrSQL = pstrSQL & ",FLG30 = " & pReader.Item("FLG30")
                            pstrSQL = pstrSQL & ",FLG31 = " & pReader.Item("FLG31")
                            pstrSQL = pstrSQL & ",FLG32 = " & pReader.Item("FLG32")
                            pstrSQL = pstrSQL & ",FLG33 = " & pReader.Item("FLG33")
                            pstrSQL = pstrSQL & ",FLG34 = " & pReader.Item("FLG34")
                            pstrSQL = pstrSQL & ",FLG35 = " & pReader.Item("FLG35")
                            pstrSQL = pstrSQL & ",FLG36 = " & pReader.Item("FLG36")
                            pstrSQL = pstrSQL & ",FLG37 = " & pReader.Item("FLG37")
                            pstrSQL = pstrSQL & ",FLG38 = " & pReader.Item("FLG38")
                            pstrSQL = pstrSQL & ",FLG39 = " & pReader.Item("FLG39")
                            pstrSQL = pstrSQL & ",FLG40 = " & pReader.Item("FLG40")
                            pstrSQL = pstrSQL & ",FLG41 = " & pReader.Item("FLG41")
                            pstrSQL = pstrSQL & ",FLG42 = " & pReader.Item("FLG42")
                            '↑↑↑2016/03/03 ADD END
                            pstrSQL = pstrSQL & ",FLG43 = 0"
                            ' FLG43 through FLG50 have no source query here and are reset to 0 on
                            ' every update, so they never contribute to TOTAL.
                            pstrSQL = pstrSQL & ",FLG44 = 0"
                            pstrSQL = pstrSQL & ",FLG45 = 0"
                            pstrSQL = pstrSQL & ",FLG46 = 0"
                            pstrSQL = pstrSQL & ",FLG47 = 0"
                            pstrSQL = pstrSQL & ",FLG48 = 0"
                            pstrSQL = pstrSQL & ",FLG49 = 0"
                            ' The statement after this sets TOTAL to the late-bound sum of FLG01
                            ' through FLG42 as read, which Option Strict Off permits; for example,
                            ' five tables with data give TOTAL = 5.
                            pstrSQL = pstrSQL & ",FLG50 = 0"
                            '↓↓↓2016/03/03 UPD BEGIN
                            pstrSQL = pstrSQL & ",TOTAL  = " & (pReader.Item("FLG01") + pReader.Item("FLG02") + pReader.Item("FLG03") + pReader.Item("FLG04") + pReader.Item("FLG05") + pReader.Item("FLG06") + pReader.Item("FLG07") + pReader.Item("FLG08") + pReader.Item("FLG09") + pReader.Item("FLG10") + pReader.Item("FLG11") + pReader.Item("FLG12") + pReader.Item("FLG13") + pReader.Item("FLG14") + pReader.Item("FLG15") + pReader.Item("FLG16") + pReader.Item("FLG17") + pReader.Item("FLG18") + pReader.Item("FLG19") + pReader.Item("FLG20") + pReader.Item("FLG21") + pReader.Item("FLG22") + pReader.Item("FLG23") + pReader.Item("FLG24") + pReader.Item("FLG25") + pReader.Item("FLG26") + pReader.Item("FLG27") + pReader.Item("FLG28") + pReader.Item("FLG29") + pReader.Item("FLG30") + pReader.Item("FLG31") + pReader.Item("FLG32") + pReader.Item("FLG33") + pReader.Item("FLG34") + pReader.Item("FLG35") + pReader.Item("FLG36") + pReader.Item("FLG37") + pReader.Item("FLG38") + pReader.Item("FLG39") + pReader.Item("FLG40") + pReader.Item("FLG41") + pReader.Item("FLG42"))
                            '↑↑↑2016/03/03 UPD END

                            wDATE = 年度文字列(FD.CONTL(wFLDIDX(0), wCNT))
                            ' The WHERE clause rebuilds the same key as the SELECT from the same
                            ' record, so the update targets exactly the row or rows just read.
                            pstrSQL = pstrSQL & " WHERE NENDO = '" & wDATE & "'"
                            pstrSQL = pstrSQL & "   AND TCD   =  " & 数値文字列(FD.CONTL(wFLDIDX(1), wCNT))
                            pstrSQL = pstrSQL & "   AND HCD   =  " & 数値文字列(FD.CONTL(wFLDIDX(2), wCNT))

                            ' Its return value overwrites wINT, which is no longer needed once the
                            ' CONTL field list has been mapped.
                            wINT = FD.DBC.ExecuteSql5(pstrSQL)

                        Loop

                    End If

                End If
            Next
            基AN国更 = True
            ' Exit Function still runs the Finally block, so the last reader is disposed on
            ' success too.
            Exit Function
        Catch ex As Exception

            ' Every failure inside the loop is rethrown with the method name prefixed and the
            ' original kept as the inner exception, so the method either returns True or throws.
            Throw New Exception("基AN国更 " & ex.Message, ex)
        Finally
            '3)後処理
            If pReader IsNot Nothing Then
                ' Covers both normal completion and the rethrow path, releasing whichever reader
                ' is still open.
                pReader.Dispose()
            End If

        End Try

    End Function

    ''' <summary>
    ''' Parses with NumberStyles.Integer under the invariant culture and writes the number back out,
    ''' so " 013" becomes "13"; non-numeric text throws FormatException, values beyond Long throw
    ''' OverflowException, and the result can contain only digits and an optional leading minus
    ''' sign.
    ''' </summary>
    Private Shared Function 数値文字列(ByVal value As String) As String
        Return Long.Parse(value, Globalization.NumberStyles.Integer, Globalization.CultureInfo.InvariantCulture).ToString(Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Expects at least eight digit characters laid out as year, month, day, and returns them
    ''' slash-separated, so "12340506" becomes "1234/05/06". NumberStyles.None rejects signs, spaces
    ''' and any non-digit, a string shorter than eight characters makes Substring throw, characters
    ''' after the eighth are ignored, and month and day values are not range-checked.
    ''' </summary>
    Private Shared Function 年度文字列(ByVal value As String) As String
        Dim inv As Globalization.CultureInfo = Globalization.CultureInfo.InvariantCulture
        Dim st As Globalization.NumberStyles = Globalization.NumberStyles.None
        Return Integer.Parse(value.Substring(0, 4), st, inv).ToString("0000", inv) & "/" & Integer.Parse(value.Substring(4, 2), st, inv).ToString("00", inv) & "/" & Integer.Parse(value.Substring(6, 2), st, inv).ToString("00", inv)
    End Function

End Class
