' Runs one data check for a form. It joins 様式21HF4N with 様式21HF43N on year, prefecture and insurer
' number, and appends one result row to the shared CHERRW table, counted by OUTCNT, for each
' matching row. Each result row compares twelve H17/H19 column pairs and stores a label code, both
' values formatted with group separators, and a ○/× verdict. The scope comes from the shared
' values gﾈﾝﾄﾞ and gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ plus the argument g選択. OUTCNT is not reset here, so results are
' added after whatever rows earlier calls have already written.
Imports System.Environment
Imports Microsoft.Win32
Imports CHKIB.ModData
Imports CHKIB.ModPublic
Imports System.Data.SqlClient

Partial Public Class ClsCheck

    ''' <summary>
    ''' g選択 picks the insurer scope: 0 limits the query to gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, and 1 takes every insurer
    ''' whose 保険者マスタ row has SEL=1. Any other value makes both OR branches false, so no rows are
    ''' added. The function returns True when the query finishes; failures are raised as exceptions
    ''' rather than returned as False.
    ''' </summary>
    Public Function 基021F4続CHK6(ByVal g選択 As Integer) As Boolean
        Dim MyString As String
        Dim MyView As System.Data.Odbc.OdbcDataReader = Nothing
        MyString = ""

        MyString = "SELECT "
        MyString = MyString & " tb1.年度 As tb1_年度"
        MyString = MyString & ", tb1.都道府県番号 As tb1_都道府県番号"
        MyString = MyString & ", tb1.保険者番号 As tb1_保険者番号"
        ' Columns are fetched in H17/H19 pairs that share a suffix, and each pair is compared
        ' below.
        MyString = MyString & ", tb2.H17201 As tb2_H17201"
        MyString = MyString & ", tb2.H19201 As tb2_H19201"
        MyString = MyString & ", tb2.H17202 As tb2_H17202"
        MyString = MyString & ", tb2.H19202 As tb2_H19202"
        MyString = MyString & ", tb2.H17203 As tb2_H17203"
        MyString = MyString & ", tb2.H19203 As tb2_H19203"
        MyString = MyString & ", tb2.H17204 As tb2_H17204"
        MyString = MyString & ", tb2.H19204 As tb2_H19204"
        MyString = MyString & ", tb2.H17501 As tb2_H17501"
        MyString = MyString & ", tb2.H19501 As tb2_H19501"
        MyString = MyString & ", tb2.H17502 As tb2_H17502"
        MyString = MyString & ", tb2.H19502 As tb2_H19502"
        MyString = MyString & ", tb2.H17503 As tb2_H17503"
        MyString = MyString & ", tb2.H19503 As tb2_H19503"
        MyString = MyString & ", tb2.H17504 As tb2_H17504"
        MyString = MyString & ", tb2.H19504 As tb2_H19504"
        MyString = MyString & ", tb2.H17801 As tb2_H17801"
        MyString = MyString & ", tb2.H19801 As tb2_H19801"
        MyString = MyString & ", tb2.H17802 As tb2_H17802"
        MyString = MyString & ", tb2.H19802 As tb2_H19802"
        MyString = MyString & ", tb2.H17803 As tb2_H17803"
        MyString = MyString & ", tb2.H19803 As tb2_H19803"
        MyString = MyString & ", tb2.H17804 As tb2_H17804"
        MyString = MyString & ", tb2.H19804 As tb2_H19804"

        MyString = MyString & " FROM 様式21HF4N As tb1 "
        MyString = MyString & " INNER JOIN 様式21HF43N As tb2 On tb1.年度 =  tb2.年度 AND tb1.都道府県番号 =  tb2.都道府県番号 AND tb1.保険者番号 =  tb2.保険者番号"
        ' All filter values are concatenated into the SQL text. g選択 is embedded as a literal, so
        ' the database itself decides which of the two scope branches applies. The year is quoted
        ' as a string, while the prefecture and insurer numbers go in as bare numbers.
        MyString = MyString & " where tb1.年度='" & gﾈﾝﾄﾞ & "' AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") OR (" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "

        基021F4続CHK6 = False
        Try
            If 1 = 1 Then
                ' SQL Execute
                MyView = dbj.ExecuteSql2(MyString)
                If MyView.HasRows Then
                    Do While MyView.Read()

                        '年度
                        Dim MyNendo As Date = MyView("tb1_年度")

                        ' OUTCNT is incremented before the ReDim so each source row gets a fresh
                        ' column; if OUTCNT was 0, the first row lands in column 1. ReDim Preserve
                        ' can only grow the last dimension, which is why the row index is the
                        ' second subscript and the first stays fixed at 400.
                        OUTCNT = OUTCNT + 1

                        ReDim Preserve CHERRW(400, OUTCNT)
                        CHERRW(dc.年度, OUTCNT) = MyView("tb1_年度")
                        CHERRW(dc.都道府県番号, OUTCNT) = MyView("tb1_都道府県番号")
                        CHERRW(dc.保険者番号, OUTCNT) = MyView("tb1_保険者番号")
                        ' Pattern number 6 and the form name tag each result row with the check
                        ' that produced it.
                        CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = 6
                        CHERRW(dc.様式名, OUTCNT) = "様式2-1附表(その4)続"
                        ' Each of the twelve comparisons uses four slots spaced 84 apart: the
                        ' label code at 29+2k, the first value at 113+2k, the second value at
                        ' 197+2k and the verdict at 281+2k, for k from 0 to 11. For example, k=0
                        ' gives 29, 113, 197, 281 and k=11 gives 51, 135, 219, 303.
                        CHERRW(29, OUTCNT) = "K1F4277"
                        ' Val parses the field, and ToString("#,0") rounds it to an integer with
                        ' group separators, so 1234567 becomes "1,234,567".
                        CHERRW(113, OUTCNT) = Val(MyView("tb2_H17201")).ToString("#,0")
                        CHERRW(197, OUTCNT) = Val(MyView("tb2_H19201")).ToString("#,0")
                        ' The verdict compares the raw reader values, not the Val results. It is ○
                        ' when the H17 value is greater than or equal to the H19 value and ×
                        ' otherwise, so equal values pass.
                        CHERRW(281, OUTCNT) = If(MyView("tb2_H17201") >= MyView("tb2_H19201"), "○", "×")
                        CHERRW(31, OUTCNT) = "K1F4279"
                        CHERRW(115, OUTCNT) = Val(MyView("tb2_H17202")).ToString("#,0")
                        CHERRW(199, OUTCNT) = Val(MyView("tb2_H19202")).ToString("#,0")
                        CHERRW(283, OUTCNT) = If(MyView("tb2_H17202") >= MyView("tb2_H19202"), "○", "×")
                        CHERRW(33, OUTCNT) = "K1F4281"
                        CHERRW(117, OUTCNT) = Val(MyView("tb2_H17203")).ToString("#,0")
                        CHERRW(201, OUTCNT) = Val(MyView("tb2_H19203")).ToString("#,0")
                        CHERRW(285, OUTCNT) = If(MyView("tb2_H17203") >= MyView("tb2_H19203"), "○", "×")
                        CHERRW(35, OUTCNT) = "K1F4283"
                        CHERRW(119, OUTCNT) = Val(MyView("tb2_H17204")).ToString("#,0")
                        CHERRW(203, OUTCNT) = Val(MyView("tb2_H19204")).ToString("#,0")
                        CHERRW(287, OUTCNT) = If(MyView("tb2_H17204") >= MyView("tb2_H19204"), "○", "×")
                        CHERRW(37, OUTCNT) = "K1F4285"
                        CHERRW(121, OUTCNT) = Val(MyView("tb2_H17501")).ToString("#,0")
                        CHERRW(205, OUTCNT) = Val(MyView("tb2_H19501")).ToString("#,0")
                        CHERRW(289, OUTCNT) = If(MyView("tb2_H17501") >= MyView("tb2_H19501"), "○", "×")
                        CHERRW(39, OUTCNT) = "K1F4287"
                        CHERRW(123, OUTCNT) = Val(MyView("tb2_H17502")).ToString("#,0")
                        CHERRW(207, OUTCNT) = Val(MyView("tb2_H19502")).ToString("#,0")
                        CHERRW(291, OUTCNT) = If(MyView("tb2_H17502") >= MyView("tb2_H19502"), "○", "×")
                        CHERRW(41, OUTCNT) = "K1F4289"
                        CHERRW(125, OUTCNT) = Val(MyView("tb2_H17503")).ToString("#,0")
                        CHERRW(209, OUTCNT) = Val(MyView("tb2_H19503")).ToString("#,0")
                        CHERRW(293, OUTCNT) = If(MyView("tb2_H17503") >= MyView("tb2_H19503"), "○", "×")
                        CHERRW(43, OUTCNT) = "K1F4291"
                        CHERRW(127, OUTCNT) = Val(MyView("tb2_H17504")).ToString("#,0")
                        CHERRW(211, OUTCNT) = Val(MyView("tb2_H19504")).ToString("#,0")
                        CHERRW(295, OUTCNT) = If(MyView("tb2_H17504") >= MyView("tb2_H19504"), "○", "×")
                        CHERRW(45, OUTCNT) = "K1F4293"
                        CHERRW(129, OUTCNT) = Val(MyView("tb2_H17801")).ToString("#,0")
                        CHERRW(213, OUTCNT) = Val(MyView("tb2_H19801")).ToString("#,0")
                        CHERRW(297, OUTCNT) = If(MyView("tb2_H17801") >= MyView("tb2_H19801"), "○", "×")
                        CHERRW(47, OUTCNT) = "K1F4295"
                        CHERRW(131, OUTCNT) = Val(MyView("tb2_H17802")).ToString("#,0")
                        CHERRW(215, OUTCNT) = Val(MyView("tb2_H19802")).ToString("#,0")
                        CHERRW(299, OUTCNT) = If(MyView("tb2_H17802") >= MyView("tb2_H19802"), "○", "×")
                        CHERRW(49, OUTCNT) = "K1F4297"
                        CHERRW(133, OUTCNT) = Val(MyView("tb2_H17803")).ToString("#,0")
                        CHERRW(217, OUTCNT) = Val(MyView("tb2_H19803")).ToString("#,0")
                        CHERRW(301, OUTCNT) = If(MyView("tb2_H17803") >= MyView("tb2_H19803"), "○", "×")
                        CHERRW(51, OUTCNT) = "K1F4299"
                        CHERRW(135, OUTCNT) = Val(MyView("tb2_H17804")).ToString("#,0")
                        CHERRW(219, OUTCNT) = Val(MyView("tb2_H19804")).ToString("#,0")
                        CHERRW(303, OUTCNT) = If(MyView("tb2_H17804") >= MyView("tb2_H19804"), "○", "×")

                    Loop
                End If
                ' Disposing and clearing the reference here keeps the Finally block from disposing
                ' it a second time on the normal path.
                MyView.Dispose()
                MyView = Nothing
            End If

            Exit Try
        Catch ex As Exception
            ' The error is wrapped with the method name as a prefix, and the original is kept as
            ' InnerException so callers can see which check failed.
            Throw New Exception("基021F4続CHK6 " & ex.Message, ex)
        Finally
            ' MyView is only non-Nothing here when an exception interrupted the work after the
            ' query ran, so the reader is still released on failure.
            If MyView IsNot Nothing Then
                MyView.Dispose()
            End If
        End Try

        基021F4続CHK6 = True
    End Function

End Class
