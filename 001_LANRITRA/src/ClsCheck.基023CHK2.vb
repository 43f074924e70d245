' Runs data checks on two report forms for the current year and prefecture, and appends one result
' row per matching insurer record to the shared CHERRW grid. Each function builds a SELECT, reads
' it through an ODBC reader and, for every row, grows CHERRW. It then writes the key columns, a
' pattern number and the form name, followed by a code, value, comparison and ○/× result for each
' check item. OUTCNT is the running row count shared with the class's other check functions, so
' each call adds rows after those already written and never clears them.
Option Explicit On

Imports System.Data.Odbc
Imports Microsoft.Reporting.WebForms
Imports iTextSharp.text
Imports iTextSharp.text.pdf

Partial Public Class ClsCheck

#Region "事業対象者把握状況報告書（総括票）"

    ''' <summary>
    ''' Checks pairs of counts in 様式23H0: each item passes (○) when the first field is greater than
    ''' or equal to its partner and fails (×) otherwise. Returns True once every row is written; a
    ''' failure is rethrown with the function name prepended instead of returning False.
    ''' </summary>
    Function 基023CHK2(g選択 As Integer) As Boolean

        Dim tdbread As OdbcDataReader = Nothing
        基023CHK2 = False

        Dim msg As String
        msg = ""

        msg = "SELECT "

        msg = msg & " tb1.年度 As tb1_年度"
        msg = msg & ", tb1.都道府県番号 As tb1_都道府県番号"
        msg = msg & ", tb1.保険者番号 As tb1_保険者番号"
        msg = msg & ", tb1.H018 As tb1_H018"
        msg = msg & ", tb1.H028 As tb1_H028"
        msg = msg & ", tb1.H019 As tb1_H019"
        msg = msg & ", tb1.H029 As tb1_H029"
        msg = msg & ", tb1.H056 As tb1_H056"
        msg = msg & ", tb1.H057 As tb1_H057"
        msg = msg & ", tb1.H058 As tb1_H058"
        msg = msg & ", tb1.H059 As tb1_H059"
        msg = msg & ", tb1.H060 As tb1_H060"
        msg = msg & ", tb1.H091 As tb1_H091"
        msg = msg & ", tb1.A111 As tb1_A111"
        msg = msg & ", tb1.H092 As tb1_H092"
        msg = msg & ", tb1.A112 As tb1_A112"
        msg = msg & ", tb1.H094 As tb1_H094"
        msg = msg & ", tb1.A114 As tb1_A114"
        msg = msg & ", tb1.H095 As tb1_H095"
        msg = msg & ", tb1.A115 As tb1_A115"
        msg = msg & ", tb1.H097 As tb1_H097"
        msg = msg & ", tb1.A117 As tb1_A117"
        msg = msg & ", tb1.H098 As tb1_H098"
        msg = msg & ", tb1.A118 As tb1_A118"
        msg = msg & " FROM 様式23H0 As tb1 "
        ' g選択 is spliced in as a literal, so only one branch can match. With 0 the text becomes
        ' "(0=0 AND 保険者番号=…) OR (0=1 AND …)" and selects the single current insurer. With 1 it
        ' selects every insurer whose SEL in 保険者マスタ is 1. Any other value matches no rows.
        msg = msg & " where tb1.年度='" & gﾈﾝﾄﾞ & "' AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") OR (" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "

        Try
            tdbread = dbj.ExecuteSql2(msg)
            If tdbread.HasRows Then
                Do While tdbread.Read()

                    Dim 年度 As Date = tdbread("tb1_年度")

                    ' OUTCNT is not reset here, so with 3 rows already present the first row read
                    ' here lands at index 4.
                    OUTCNT = OUTCNT + 1

                    ' Preserve can only resize the last dimension, which is why the row index is
                    ' the second subscript and the column count stays fixed at 400.
                    ReDim Preserve CHERRW(400, OUTCNT)
                    CHERRW(dc.年度, OUTCNT) = tdbread("tb1_年度")
                    CHERRW(dc.都道府県番号, OUTCNT) = tdbread("tb1_都道府県番号")
                    CHERRW(dc.保険者番号, OUTCNT) = tdbread("tb1_保険者番号")
                    ' 27 is the pattern number written for this form; 基023F1CHK1 writes 13 for its
                    ' form.
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = 27
                    CHERRW(dc.様式名, OUTCNT) = "様式第２－３号"

                    'K023039
                    CHERRW(5, OUTCNT) = "K023039"
                    ' Each check item uses four columns spaced 84 apart: code at c, own value at
                    ' c+84, comparison value at c+168 and ○/× at c+252. For K023039 these are 5,
                    ' 89, 173 and 257. Values go through Val and "#,0", so 12345 is shown as
                    ' "12,345".
                    CHERRW(89, OUTCNT) = Val(tdbread("tb1_H018")).ToString("#,0")
                    CHERRW(173, OUTCNT) = Val(tdbread("tb1_H028")).ToString("#,0")
                    ' The comparison uses the raw reader values, not the formatted text. For
                    ' example, H018=120 and H028=95 gives ○, while H018=90 and H028=95 gives ×.
                    CHERRW(257, OUTCNT) = If(tdbread("tb1_H018") >= tdbread("tb1_H028"), "○", "×")

                    'K023041
                    CHERRW(7, OUTCNT) = "K023041"
                    CHERRW(91, OUTCNT) = Val(tdbread("tb1_H019")).ToString("#,0")
                    CHERRW(175, OUTCNT) = Val(tdbread("tb1_H029")).ToString("#,0")
                    CHERRW(259, OUTCNT) = If(tdbread("tb1_H019") >= tdbread("tb1_H029"), "○", "×")

                    'K023060
                    CHERRW(32, OUTCNT) = "K023060"
                    CHERRW(116, OUTCNT) = Val(tdbread("tb1_H091")).ToString("#,0")
                    CHERRW(200, OUTCNT) = Val(tdbread("tb1_A111")).ToString("#,0")
                    CHERRW(284, OUTCNT) = If(tdbread("tb1_H091") >= tdbread("tb1_A111"), "○", "×")

                    'K023062
                    CHERRW(34, OUTCNT) = "K023062"
                    CHERRW(118, OUTCNT) = Val(tdbread("tb1_H092")).ToString("#,0")
                    CHERRW(202, OUTCNT) = Val(tdbread("tb1_A112")).ToString("#,0")
                    CHERRW(286, OUTCNT) = If(tdbread("tb1_H092") >= tdbread("tb1_A112"), "○", "×")

                    'K023064
                    CHERRW(38, OUTCNT) = "K023064"
                    CHERRW(122, OUTCNT) = Val(tdbread("tb1_H094")).ToString("#,0")
                    CHERRW(206, OUTCNT) = Val(tdbread("tb1_A114")).ToString("#,0")
                    CHERRW(290, OUTCNT) = If(tdbread("tb1_H094") >= tdbread("tb1_A114"), "○", "×")

                    'K023066
                    CHERRW(40, OUTCNT) = "K023066"
                    CHERRW(124, OUTCNT) = Val(tdbread("tb1_H095")).ToString("#,0")
                    CHERRW(208, OUTCNT) = Val(tdbread("tb1_A115")).ToString("#,0")
                    CHERRW(292, OUTCNT) = If(tdbread("tb1_H095") >= tdbread("tb1_A115"), "○", "×")

                    'K023068
                    CHERRW(44, OUTCNT) = "K023068"
                    CHERRW(128, OUTCNT) = Val(tdbread("tb1_H097")).ToString("#,0")
                    CHERRW(212, OUTCNT) = Val(tdbread("tb1_A117")).ToString("#,0")
                    CHERRW(296, OUTCNT) = If(tdbread("tb1_H097") >= tdbread("tb1_A117"), "○", "×")

                    'K023070
                    CHERRW(46, OUTCNT) = "K023070"
                    CHERRW(130, OUTCNT) = Val(tdbread("tb1_H098")).ToString("#,0")
                    CHERRW(214, OUTCNT) = Val(tdbread("tb1_A118")).ToString("#,0")
                    CHERRW(298, OUTCNT) = If(tdbread("tb1_H098") >= tdbread("tb1_A118"), "○", "×")

                Loop
            End If

            ' Setting the reader to Nothing after disposing it stops the Finally block from
            ' disposing it a second time on the normal path.
            tdbread.Dispose()
            tdbread = Nothing

        Catch ex As Exception
            ' Wraps any query, conversion or comparison error with the function name so the caller
            ' can tell which check failed; the original exception is kept as the inner exception.
            Throw New Exception("基023CHK2 " & ex.Message, ex)
        Finally
            ' Reached with a live reader only when an exception skipped the normal dispose above.
            If tdbread IsNot Nothing Then
                tdbread.Dispose()
            End If
        End Try

        基023CHK2 = True

    End Function

#End Region

#Region "地域支援事業の実施状況(訪問型サービス)"

    ''' <summary>
    ''' Validates the visiting-type service annex. Code answers in H041xx must be 1, 2 or 3, and the
    ''' H022 values must lie from 0 to 100 inclusive. A check's code column is filled only when the
    ''' matching H010xx field is non-empty, but its value and result are written either way.
    ''' </summary>
    Function 基023F1CHK1(g選択 As Integer) As Boolean

        Dim tdbread As OdbcDataReader = Nothing
        基023F1CHK1 = False

        Dim msg As String
        msg = ""

        msg = "SELECT "

        msg = msg & " tb1.年度 As tb1_年度"
        msg = msg & ", tb1.都道府県番号 As tb1_都道府県番号"
        msg = msg & ", tb1.保険者番号 As tb1_保険者番号"
        msg = msg & ", tb1.H01001 As tb1_H01001"
        msg = msg & ", tb1.H04101 As tb1_H04101"
        msg = msg & ", tb1.H01002 As tb1_H01002"
        msg = msg & ", tb1.H04102 As tb1_H04102"
        msg = msg & ", tb1.H01003 As tb1_H01003"
        msg = msg & ", tb1.H04103 As tb1_H04103"
        msg = msg & ", tb1.H01004 As tb1_H01004"
        msg = msg & ", tb1.H04104 As tb1_H04104"
        msg = msg & ", tb1.H02201 As tb1_H02201"
        msg = msg & ", tb1.H02202 As tb1_H02202"
        msg = msg & ", tb1.H02203 As tb1_H02203"
        msg = msg & ", tb1.H02204 As tb1_H02204"
        msg = msg & ", tb1.H022I As tb1_H022I"
        msg = msg & ", tb1.H01101 As tb1_H01101"
        msg = msg & ", tb1.H01102 As tb1_H01102"
        msg = msg & ", tb1.H01103 As tb1_H01103"
        msg = msg & ", tb1.H01104 As tb1_H01104"
        msg = msg & ", tb1.H01201 As tb1_H01201"
        msg = msg & ", tb1.H01202 As tb1_H01202"
        msg = msg & ", tb1.H01203 As tb1_H01203"
        msg = msg & ", tb1.H01204 As tb1_H01204"
        msg = msg & ", tb1.H01301 As tb1_H01301"
        msg = msg & ", tb1.H01302 As tb1_H01302"
        msg = msg & ", tb1.H01303 As tb1_H01303"
        msg = msg & ", tb1.H01304 As tb1_H01304"
        msg = msg & ", tb2.H05301 As tb2_H05301"
        msg = msg & ", tb2.H05302 As tb2_H05302"
        msg = msg & ", tb2.H05303 As tb2_H05303"
        msg = msg & ", tb2.H05304 As tb2_H05304"
        msg = msg & " FROM 様式23HF01 As tb1 "
        ' The inner join keeps only insurers that have rows in both 様式23HF01 and 様式23HF012 for the
        ' same year and prefecture. An insurer missing from either table produces no result row.
        msg = msg & " INNER JOIN 様式23HF012 As tb2 On tb1.年度 =  tb2.年度 AND tb1.都道府県番号 =  tb2.都道府県番号 AND tb1.保険者番号 =  tb2.保険者番号"
        msg = msg & " where tb1.年度='" & gﾈﾝﾄﾞ & "' AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") OR (" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "

        Try
            tdbread = dbj.ExecuteSql2(msg)
            If tdbread.HasRows Then
                Do While tdbread.Read()

                    Dim 年度 As Date = tdbread("tb1_年度")

                    OUTCNT = OUTCNT + 1

                    ReDim Preserve CHERRW(400, OUTCNT)
                    CHERRW(dc.年度, OUTCNT) = tdbread("tb1_年度")
                    CHERRW(dc.都道府県番号, OUTCNT) = tdbread("tb1_都道府県番号")
                    CHERRW(dc.保険者番号, OUTCNT) = tdbread("tb1_保険者番号")
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = 13
                    CHERRW(dc.様式名, OUTCNT) = "様式2-3附表(その1)"

                    'K3F1001
                    CHERRW(5, OUTCNT) = If(tdbread("tb1_H01001") <> "", "K3F1001", "")
                    ' The code column just above stays blank when H01001 is empty. The value,
                    ' expected-range text and result in the other three columns are still filled
                    ' for the row.
                    CHERRW(89, OUTCNT) = Val(tdbread("tb1_H04101")).ToString("#,0")
                    CHERRW(173, OUTCNT) = "｢1｣･｢2｣･｢3｣"
                    ' Passes only for exactly 1, 2 or 3. For example, H04101=2 gives ○, while 0 or
                    ' 4 gives ×.
                    CHERRW(257, OUTCNT) = If(tdbread("tb1_H04101") = 1 Or tdbread("tb1_H04101") = 2 Or tdbread("tb1_H04101") = 3, "○", "×")

                    'K3F1002
                    CHERRW(6, OUTCNT) = If(tdbread("tb1_H01002") <> "", "K3F1002", "")
                    CHERRW(90, OUTCNT) = Val(tdbread("tb1_H04102")).ToString("#,0")
                    CHERRW(174, OUTCNT) = "｢1｣･｢2｣･｢3｣"
                    CHERRW(258, OUTCNT) = If(tdbread("tb1_H04102") = 1 Or tdbread("tb1_H04102") = 2 Or tdbread("tb1_H04102") = 3, "○", "×")

                    'K3F1003
                    CHERRW(7, OUTCNT) = If(tdbread("tb1_H01003") <> "", "K3F1003", "")
                    CHERRW(91, OUTCNT) = Val(tdbread("tb1_H04103")).ToString("#,0")
                    CHERRW(175, OUTCNT) = "｢1｣･｢2｣･｢3｣"
                    CHERRW(259, OUTCNT) = If(tdbread("tb1_H04103") = 1 Or tdbread("tb1_H04103") = 2 Or tdbread("tb1_H04103") = 3, "○", "×")

                    'K3F1004
                    CHERRW(8, OUTCNT) = If(tdbread("tb1_H01004") <> "", "K3F1004", "")
                    CHERRW(92, OUTCNT) = Val(tdbread("tb1_H04104")).ToString("#,0")
                    CHERRW(176, OUTCNT) = "｢1｣･｢2｣･｢3｣"
                    CHERRW(260, OUTCNT) = If(tdbread("tb1_H04104") = 1 Or tdbread("tb1_H04104") = 2 Or tdbread("tb1_H04104") = 3, "○", "×")

                    'K3F1008
                    CHERRW(12, OUTCNT) = If(tdbread("tb1_H01001") <> "", "K3F1008", "")
                    ' Reuses H01001 as the trigger for this code, so K3F1001 and K3F1008 appear or
                    ' stay blank together for the first service line.
                    CHERRW(96, OUTCNT) = Val(tdbread("tb1_H02201")).ToString("#,0")
                    CHERRW(180, OUTCNT) = "０　～ １００"
                    ' Both bounds are inclusive: 0 and 100 give ○, while -1 or 101 gives ×.
                    CHERRW(264, OUTCNT) = If(tdbread("tb1_H02201") >= 0 And tdbread("tb1_H02201") <= 100, "○", "×")

                    'K3F1009
                    CHERRW(13, OUTCNT) = If(tdbread("tb1_H01002") <> "", "K3F1009", "")
                    CHERRW(97, OUTCNT) = Val(tdbread("tb1_H02202")).ToString("#,0")
                    CHERRW(181, OUTCNT) = "０　～ １００"
                    CHERRW(265, OUTCNT) = If(tdbread("tb1_H02202") >= 0 And tdbread("tb1_H02202") <= 100, "○", "×")

                    'K3F1010
                    CHERRW(14, OUTCNT) = If(tdbread("tb1_H01003") <> "", "K3F1010", "")
                    CHERRW(98, OUTCNT) = Val(tdbread("tb1_H02203")).ToString("#,0")
                    CHERRW(182, OUTCNT) = "０　～ １００"
                    CHERRW(266, OUTCNT) = If(tdbread("tb1_H02203") >= 0 And tdbread("tb1_H02203") <= 100, "○", "×")

                    'K3F1011
                    CHERRW(15, OUTCNT) = If(tdbread("tb1_H01004") <> "", "K3F1011", "")
                    CHERRW(99, OUTCNT) = Val(tdbread("tb1_H02204")).ToString("#,0")
                    CHERRW(183, OUTCNT) = "０　～ １００"
                    CHERRW(267, OUTCNT) = If(tdbread("tb1_H02204") >= 0 And tdbread("tb1_H02204") <= 100, "○", "×")

                    'K3F1015
                    CHERRW(19, OUTCNT) = If(tdbread("tb1_H01001") <> "" Or tdbread("tb1_H01002") <> "" Or tdbread("tb1_H01003") <> "" Or tdbread("tb1_H01004") <> "", "K3F1015", "")
                    ' The code above is set when any one of the four H010xx fields is non-empty,
                    ' so a single filled service line is enough to list K3F1015.
                    CHERRW(103, OUTCNT) = Val(tdbread("tb1_H022I")).ToString("#,0")
                    CHERRW(187, OUTCNT) = "０　～ １００"
                    ' Same inclusive 0 to 100 range as the per-line checks. For example, H022I=100
                    ' gives ○ and 150 gives ×.
                    CHERRW(271, OUTCNT) = If(tdbread("tb1_H022I") >= 0 And tdbread("tb1_H022I") <= 100, "○", "×")

                Loop
            End If

            tdbread.Dispose()
            tdbread = Nothing

        Catch ex As Exception
            ' Adds the function name to the message, keeping the original exception as the inner
            ' exception.
            Throw New Exception("基023F1CHK1 " & ex.Message, ex)
        Finally
            ' Disposes the reader only when an exception skipped the normal dispose, since that
            ' path sets it to Nothing.
            If tdbread IsNot Nothing Then
                tdbread.Dispose()
            End If
        End Try

        基023F1CHK1 = True

    End Function

#End Region

#Region "地域支援事業の実施状況(通所型サービス)"

#End Region


End Class
