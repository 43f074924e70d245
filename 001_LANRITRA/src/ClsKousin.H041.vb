Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Data.SqlClient
Partial Public Class ClsKousin

    ''' <summary>
    ''' Returns the category, 1 to 3, whose items carry the largest combined amount for form type
    ''' w様式 and insurer wHCD, in the year gﾈﾝﾄﾞ and prefecture gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ. It returns 1 when w様式
    ''' is not one of Y2-1 to Y2-4, or when no item has a code from 1 to 3.
    ''' </summary>
    Public Function H041(ByVal w様式 As String, ByVal wHCD As Integer) As Integer
        'KOUSIN用に分離
        Dim kèngaku(3) As Integer
        ' Main total per category, used first to choose the result. Index 0 is never used. kèngaku
        ' holds how many items fell in each category.
        Dim kingaku(3) As Decimal
        ' Second total per category, from the HF4 or HF04 tables. It only decides the result when
        ' the main totals tie.
        Dim kèngaku2(3) As Decimal
        ' Loop index for both passes; it runs 1 to 4 and also supplies the two-digit field suffix,
        ' so i = 1 becomes "01" and i = 4 becomes "04" through ToString("00").
        Dim i As Integer
        ' Category codes of the four items, held at indices 1 to 4.
        Dim kuni(4) As Integer
        ' The arrays are local and created anew on each call, so these resets only restate the
        ' zero start; no count or total carries over from one call of H041 to the next.
        kèngaku(1) = 0 : kèngaku(2) = 0 : kèngaku(3) = 0
        kingaku(1) = 0 : kingaku(2) = 0 : kingaku(3) = 0
        kèngaku2(1) = 0 : kèngaku2(2) = 0 : kèngaku2(3) = 0
        kuni(1) = 0 : kuni(2) = 0 : kuni(3) = 0 : kuni(4) = 0
        ' Only these four form strings load codes. Any other value leaves every code at 0, so
        ' nothing is summed.
        If w様式 = "Y2-1" Then
            ' The year is compared as quoted text. The prefecture and insurer numbers go in as
            ' bare numbers.
            kuni(1) = Convert.ToInt32(Refer2("様式21HF1", "H04101", "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wHCD, ""))
            ' H04101 to H04104 hold the codes of items 1 to 4 in order, and each goes to the kuni
            ' slot with the same number. The summing loop later rebuilds the amount field names
            ' from that same index, so a code and its amounts must share one suffix.
            kuni(2) = Convert.ToInt32(Refer2("様式21HF1", "H04102", "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wHCD, ""))
            kuni(3) = Convert.ToInt32(Refer2("様式21HF1", "H04103", "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wHCD, ""))
            ' Convert.ToInt32 turns each looked-up value into a whole code; a value it cannot
            ' convert raises an exception, and H041 then ends without a result.
            kuni(4) = Convert.ToInt32(Refer2("様式21HF1", "H04104", "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wHCD, ""))
        End If
        ' The four form blocks are separate If statements, not ElseIf, yet at most one runs per
        ' call because each compares w様式 with a different literal.
        If w様式 = "Y2-2" Then
            kuni(1) = Convert.ToInt32(Refer2("様式22HF1", "H04101", "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wHCD, ""))
            kuni(2) = Convert.ToInt32(Refer2("様式22HF1", "H04102", "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wHCD, ""))
            kuni(3) = Convert.ToInt32(Refer2("様式22HF1", "H04103", "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wHCD, ""))
            kuni(4) = Convert.ToInt32(Refer2("様式22HF1", "H04104", "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wHCD, ""))
        End If
        ' Every call in a block passes the same filter string, built from the year, prefecture and
        ' insurer values, so a change to the filter must be repeated in each call.
        If w様式 = "Y2-3" Then
            ' Y2-3 and Y2-4 read tables named with HF01 and HF04. Y2-1 and Y2-2 use HF1 and HF4.
            ' The names must be kept exactly as they are written here.
            kuni(1) = Convert.ToInt32(Refer2("様式23HF01", "H04101", "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wHCD, ""))
            kuni(2) = Convert.ToInt32(Refer2("様式23HF01", "H04102", "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wHCD, ""))
            kuni(3) = Convert.ToInt32(Refer2("様式23HF01", "H04103", "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wHCD, ""))
            kuni(4) = Convert.ToInt32(Refer2("様式23HF01", "H04104", "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wHCD, ""))
        End If
        ' Y2-4 mirrors Y2-3 with 24 in place of 23 in the table names, and the field names are the
        ' same for all four forms.
        If w様式 = "Y2-4" Then
            kuni(1) = Convert.ToInt32(Refer2("様式24HF01", "H04101", "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wHCD, ""))
            kuni(2) = Convert.ToInt32(Refer2("様式24HF01", "H04102", "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wHCD, ""))
            kuni(3) = Convert.ToInt32(Refer2("様式24HF01", "H04103", "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wHCD, ""))
            kuni(4) = Convert.ToInt32(Refer2("様式24HF01", "H04104", "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wHCD, ""))
        End If
        ' Item i reads the field "H012" or "H100" followed by i in two digits. For example, i = 3
        ' reads H01203 and H10003. Codes outside 1 to 3, including 0, are skipped. Such an item is
        ' neither counted nor summed.
        For i = 1 To 4
            ' Only one slot index is touched per item, so in this pass each item adds to at most
            ' one category.
            Select Case kuni(i)
                Case 1
                    ' The count is raised before any form is checked. A nonzero code can only have
                    ' been loaded by one of the four form blocks, so the matching form block below
                    ' always runs for a counted item.
                    kèngaku(1) += 1
                    If w様式 = "Y2-1" Then
                        ' Each form string is checked separately. The lines that add to the totals
                        ' must match the table family that loaded the codes above.
                        kingaku(1) += Refer2("様式21HF1", "H012" & i.ToString("00"), "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wHCD, "")
                        ' The second total comes from a separate table, so each counted item costs
                        ' two more Refer2 calls on top of its code read: at most 12 calls per pass
                        ' and 24 per call of H041.
                        kèngaku2(1) += Refer2("様式21HF4", "H100" & i.ToString("00"), "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wHCD, "")
                    End If
                    If w様式 = "Y2-2" Then
                        kingaku(1) += Refer2("様式22HF1", "H012" & i.ToString("00"), "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wHCD, "")
                        kèngaku2(1) += Refer2("様式22HF4", "H100" & i.ToString("00"), "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wHCD, "")
                    End If
                    If w様式 = "Y2-3" Then
                        kingaku(1) += Refer2("様式23HF01", "H012" & i.ToString("00"), "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wHCD, "")
                        kèngaku2(1) += Refer2("様式23HF04", "H100" & i.ToString("00"), "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wHCD, "")
                    End If
                    If w様式 = "Y2-4" Then
                        kingaku(1) += Refer2("様式24HF01", "H012" & i.ToString("00"), "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wHCD, "")
                        kèngaku2(1) += Refer2("様式24HF04", "H100" & i.ToString("00"), "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wHCD, "")
                    End If
                Case 2
                    ' Case 2 repeats the Case 1 reads exactly and differs only in the slot index.
                    ' Any change to the field or table names must be copied to all three cases and
                    ' to the benefit pass.
                    kèngaku(2) += 1
                    If w様式 = "Y2-1" Then
                        kingaku(2) += Refer2("様式21HF1", "H012" & i.ToString("00"), "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wHCD, "")
                        kèngaku2(2) += Refer2("様式21HF4", "H100" & i.ToString("00"), "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wHCD, "")
                    End If
                    If w様式 = "Y2-2" Then
                        kingaku(2) += Refer2("様式22HF1", "H012" & i.ToString("00"), "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wHCD, "")
                        kèngaku2(2) += Refer2("様式22HF4", "H100" & i.ToString("00"), "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wHCD, "")
                    End If
                    If w様式 = "Y2-3" Then
                        kingaku(2) += Refer2("様式23HF01", "H012" & i.ToString("00"), "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wHCD, "")
                        kèngaku2(2) += Refer2("様式23HF04", "H100" & i.ToString("00"), "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wHCD, "")
                    End If
                    If w様式 = "Y2-4" Then
                        kingaku(2) += Refer2("様式24HF01", "H012" & i.ToString("00"), "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wHCD, "")
                        kèngaku2(2) += Refer2("様式24HF04", "H100" & i.ToString("00"), "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wHCD, "")
                    End If
                Case 3
                    ' Slot 3 is the highest index the three total arrays hold, since each is
                    ' declared with upper bound 3.
                    kèngaku(3) += 1
                    If w様式 = "Y2-1" Then
                        kingaku(3) += Refer2("様式21HF1", "H012" & i.ToString("00"), "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wHCD, "")
                        kèngaku2(3) += Refer2("様式21HF4", "H100" & i.ToString("00"), "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wHCD, "")
                    End If

                    ' The blank line above is only layout. This block belongs to Case 3 like the
                    ' Y2-1 block before it.
                    If w様式 = "Y2-2" Then
                        kingaku(3) += Refer2("様式22HF1", "H012" & i.ToString("00"), "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wHCD, "")
                        kèngaku2(3) += Refer2("様式22HF4", "H100" & i.ToString("00"), "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wHCD, "")
                    End If
                    If w様式 = "Y2-3" Then
                        kingaku(3) += Refer2("様式23HF01", "H012" & i.ToString("00"), "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wHCD, "")
                        kèngaku2(3) += Refer2("様式23HF04", "H100" & i.ToString("00"), "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wHCD, "")
                    End If
                    If w様式 = "Y2-4" Then
                        kingaku(3) += Refer2("様式24HF01", "H012" & i.ToString("00"), "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wHCD, "")
                        kèngaku2(3) += Refer2("様式24HF04", "H100" & i.ToString("00"), "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wHCD, "")
                    End If
            End Select
        Next

        '給付
        kuni(1) = 0 : kuni(2) = 0 : kuni(3) = 0 : kuni(4) = 0
        ' Benefit pass. It reads the same fields from the tables ending in N. The count and total
        ' arrays are not reset, so the result covers the regular and benefit rows together.
        If w様式 = "Y2-1" Then
            ' For the matching form, the benefit pass overwrites all four codes. The reset just
            ' above keeps them at 0 for any other form, so the second loop then adds nothing
            ' either.
            kuni(1) = Convert.ToInt32(Refer2("様式21HF1N", "H04101", "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wHCD, ""))
            kuni(2) = Convert.ToInt32(Refer2("様式21HF1N", "H04102", "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wHCD, ""))
            kuni(3) = Convert.ToInt32(Refer2("様式21HF1N", "H04103", "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wHCD, ""))
            kuni(4) = Convert.ToInt32(Refer2("様式21HF1N", "H04104", "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wHCD, ""))
        End If
        If w様式 = "Y2-2" Then
            kuni(1) = Convert.ToInt32(Refer2("様式22HF1N", "H04101", "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wHCD, ""))
            kuni(2) = Convert.ToInt32(Refer2("様式22HF1N", "H04102", "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wHCD, ""))
            kuni(3) = Convert.ToInt32(Refer2("様式22HF1N", "H04103", "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wHCD, ""))
            kuni(4) = Convert.ToInt32(Refer2("様式22HF1N", "H04104", "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wHCD, ""))
        End If
        If w様式 = "Y2-3" Then
            ' The Y2-3 and Y2-4 benefit tables add N after HF01, giving 様式23HF01N and 様式24HF01N,
            ' while Y2-1 and Y2-2 add it after HF1.
            kuni(1) = Convert.ToInt32(Refer2("様式23HF01N", "H04101", "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wHCD, ""))
            kuni(2) = Convert.ToInt32(Refer2("様式23HF01N", "H04102", "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wHCD, ""))
            kuni(3) = Convert.ToInt32(Refer2("様式23HF01N", "H04103", "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wHCD, ""))
            kuni(4) = Convert.ToInt32(Refer2("様式23HF01N", "H04104", "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wHCD, ""))
        End If
        If w様式 = "Y2-4" Then
            kuni(1) = Convert.ToInt32(Refer2("様式24HF01N", "H04101", "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wHCD, ""))
            kuni(2) = Convert.ToInt32(Refer2("様式24HF01N", "H04102", "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wHCD, ""))
            kuni(3) = Convert.ToInt32(Refer2("様式24HF01N", "H04103", "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wHCD, ""))
            kuni(4) = Convert.ToInt32(Refer2("様式24HF01N", "H04104", "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wHCD, ""))
        End If
        ' Same summing rule as the regular pass. A category code is again taken per item, so one
        ' item can add to different categories in the two passes.
        For i = 1 To 4
            ' Each code from 1 to 3 found here raises the count again. Across the eight codes
            ' read, the counts therefore add up to between 0 and 8, spread over the three slots.
            Select Case kuni(i)
                Case 1
                    kèngaku(1) += 1
                    If w様式 = "Y2-1" Then
                        kingaku(1) += Refer2("様式21HF1N", "H012" & i.ToString("00"), "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wHCD, "")
                        ' The second amounts in the benefit pass come from HF4N, or from HF04N for
                        ' Y2-3 and Y2-4, so they follow the same table family as the main amounts.
                        kèngaku2(1) += Refer2("様式21HF4N", "H100" & i.ToString("00"), "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wHCD, "")
                    End If
                    If w様式 = "Y2-2" Then
                        kingaku(1) += Refer2("様式22HF1N", "H012" & i.ToString("00"), "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wHCD, "")
                        kèngaku2(1) += Refer2("様式22HF4N", "H100" & i.ToString("00"), "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wHCD, "")
                    End If
                    If w様式 = "Y2-3" Then
                        kingaku(1) += Refer2("様式23HF01N", "H012" & i.ToString("00"), "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wHCD, "")
                        kèngaku2(1) += Refer2("様式23HF04N", "H100" & i.ToString("00"), "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wHCD, "")
                    End If
                    If w様式 = "Y2-4" Then
                        kingaku(1) += Refer2("様式24HF01N", "H012" & i.ToString("00"), "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wHCD, "")
                        kèngaku2(1) += Refer2("様式24HF04N", "H100" & i.ToString("00"), "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wHCD, "")
                    End If
                Case 2
                    ' Same reads as the regular pass's Case 2, but against the N tables; the slot
                    ' index ties the amounts to category 2.
                    kèngaku(2) += 1
                    If w様式 = "Y2-1" Then
                        kingaku(2) += Refer2("様式21HF1N", "H012" & i.ToString("00"), "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wHCD, "")
                        kèngaku2(2) += Refer2("様式21HF4N", "H100" & i.ToString("00"), "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wHCD, "")
                    End If
                    If w様式 = "Y2-2" Then
                        kingaku(2) += Refer2("様式22HF1N", "H012" & i.ToString("00"), "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wHCD, "")
                        kèngaku2(2) += Refer2("様式22HF4N", "H100" & i.ToString("00"), "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wHCD, "")
                    End If
                    If w様式 = "Y2-3" Then
                        kingaku(2) += Refer2("様式23HF01N", "H012" & i.ToString("00"), "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wHCD, "")
                        kèngaku2(2) += Refer2("様式23HF04N", "H100" & i.ToString("00"), "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wHCD, "")
                    End If
                    If w様式 = "Y2-4" Then
                        kingaku(2) += Refer2("様式24HF01N", "H012" & i.ToString("00"), "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wHCD, "")
                        kèngaku2(2) += Refer2("様式24HF04N", "H100" & i.ToString("00"), "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wHCD, "")
                    End If
                Case 3
                    ' As above, only the slot index differs from Cases 1 and 2.
                    kèngaku(3) += 1
                    If w様式 = "Y2-1" Then
                        kingaku(3) += Refer2("様式21HF1N", "H012" & i.ToString("00"), "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wHCD, "")
                        kèngaku2(3) += Refer2("様式21HF4N", "H100" & i.ToString("00"), "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wHCD, "")
                    End If

                    If w様式 = "Y2-2" Then
                        kingaku(3) += Refer2("様式22HF1N", "H012" & i.ToString("00"), "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wHCD, "")
                        kèngaku2(3) += Refer2("様式22HF4N", "H100" & i.ToString("00"), "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wHCD, "")
                    End If
                    If w様式 = "Y2-3" Then
                        kingaku(3) += Refer2("様式23HF01N", "H012" & i.ToString("00"), "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wHCD, "")
                        kèngaku2(3) += Refer2("様式23HF04N", "H100" & i.ToString("00"), "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wHCD, "")
                    End If
                    If w様式 = "Y2-4" Then
                        kingaku(3) += Refer2("様式24HF01N", "H012" & i.ToString("00"), "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wHCD, "")
                        kèngaku2(3) += Refer2("様式24HF04N", "H100" & i.ToString("00"), "年度 = '" & gﾈﾝﾄﾞ & "' And 都道府県番号 = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wHCD, "")
                    End If
            End Select
        Next

        ' Counts only whether any of the eight codes was from 1 to 3. A category whose amounts are
        ' all zero still counts. Example: regular codes 1,2,1,0 with amounts 100,50,30,70, and
        ' benefit codes 2,0,0,0 with amount 80. Category 1 totals 100+30 = 130 and category 2
        ' totals 50+80 = 130. The fourth regular item is ignored. The 130 tie is then settled by
        ' kèngaku2.
        If kèngaku(1) = 0 And kèngaku(2) = 0 And kèngaku(3) = 0 Then '支給決定が１つもない場合
            ' With no counts every total is still 0, so this result does not depend on any amount.
            H041 = 1
        ElseIf kingaku(1) > kingaku(2) And kingaku(1) > kingaku(3) Then
            ' The test needs strictly greater than both others. A category that equals another at
            ' the top goes to the tie branches below instead.
            H041 = 1
        ElseIf kingaku(2) > kingaku(1) And kingaku(2) > kingaku(3) Then
            ' Example: main totals 40, 90 and 20 reach this branch and return 2, whatever the
            ' second totals are.
            H041 = 2
        ElseIf kingaku(3) > kingaku(1) And kingaku(3) > kingaku(2) Then
            ' The three strict-maximum tests cover every case where one total stands alone at the
            ' top. Totals 40, 90 and 90 match none of them and go on to the tie tests.
            H041 = 3
        ElseIf kingaku(1) = kingaku(2) And kingaku(1) > kingaku(3) And kingaku(2) > kingaku(3) Then
            ' Reached only when categories 1 and 2 share the top total. Because the first
            ' condition makes the two totals equal, the last two conditions are the same test.
            If kèngaku2(1) > kèngaku2(2) Then
                H041 = 1
            ElseIf kèngaku2(2) > kèngaku2(1) Then
                H041 = 2
            Else
                ' When the second totals are also equal, the lower category number wins.
                H041 = 1
            End If
        ElseIf kingaku(1) = kingaku(3) And kingaku(1) > kingaku(2) And kingaku(3) > kingaku(2) Then
            ' Example: main totals 70, 20 and 70 with second totals 5, 0 and 9 reach this branch
            ' and return 3, because 9 > 5.
            If kèngaku2(1) > kèngaku2(3) Then
                H041 = 1
            ElseIf kèngaku2(3) > kèngaku2(1) Then
                H041 = 3
            Else
                ' Equal second totals again give the lower number, here 1.
                H041 = 1
            End If
        ElseIf kingaku(2) = kingaku(3) And kingaku(2) > kingaku(1) And kingaku(3) > kingaku(1) Then
            ' Reached when categories 2 and 3 share the top total and category 1 is strictly
            ' lower, for example 10, 60 and 60.
            If kèngaku2(2) > kèngaku2(3) Then
                H041 = 2
            ElseIf kèngaku2(3) > kèngaku2(2) Then
                H041 = 3
            Else
                ' The default goes to 2, the lower of the two tied categories.
                H041 = 2
            End If
        ElseIf kèngaku2(1) > kèngaku2(2) And kèngaku2(1) > kèngaku2(3) Then
            ' The branches from here down are reached only when all three main totals are equal,
            ' since every other pattern of kingaku matched an earlier branch. The second totals
            ' then decide alone.
            H041 = 1
        ElseIf kèngaku2(2) > kèngaku2(1) And kèngaku2(2) > kèngaku2(3) Then
            H041 = 2
        ElseIf kèngaku2(3) > kèngaku2(1) And kèngaku2(3) > kèngaku2(2) Then
            ' Example: main totals 0, 0 and 0 with second totals 3, 4 and 8 return 3.
            H041 = 3
        ElseIf kèngaku2(1) = kèngaku2(2) And kèngaku2(1) > kèngaku2(3) And kèngaku2(2) > kèngaku2(3) Then
            ' Ties on the second totals also go to the lower category number, as in the two-way
            ' tie branches above.
            H041 = 1
        ElseIf kèngaku2(1) = kèngaku2(3) And kèngaku2(1) > kèngaku2(2) And kèngaku2(3) > kèngaku2(2) Then
            H041 = 1
        ElseIf kèngaku2(2) = kèngaku2(3) And kèngaku2(2) > kèngaku2(1) And kèngaku2(3) > kèngaku2(1) Then
            ' Categories 2 and 3 tie above category 1 here, and the lower number, 2, is returned.
            H041 = 2
        Else
            ' Reached when both sets of totals are equal across all three categories, for example
            ' when every amount read is 0. Category 1 is then returned even if none of its items
            ' was counted, as when every code was 2.
            H041 = 1
        End If

    End Function

End Class
