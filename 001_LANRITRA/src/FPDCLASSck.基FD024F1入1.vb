' Copies rows from the class's shared two-dimensional work array 入力WK into numbered column slots
' of the 様式24HF01, 様式24HF012 and 様式24HF013 tables. For each row tagged "4F1" whose item code in
' field 24 equals one of the six caller-given codes, and for which ワーク参照2 returns 1 on the CONTL
' query built from fields 21 to 23, up to three UPDATE statements are built and passed to
' DBC.ExecuteSql5. The item code decides which columns are set and which tables are touched, and
' gINDX picks the column slot. 数値文字列_172 checks every numeric field before it is spliced into SQL
' text.
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports Microsoft.AspNet.Identity
Imports Microsoft.AspNet.Identity.EntityFramework
Imports Microsoft.AspNet.Identity.Owin
Imports Microsoft.Owin.Security
Imports System.Data.SqlClient
Imports System.Web.Configuration

Partial Public Class FPDCLASSck

    '2017/04/16
    Public Function 基FD024F1入1(gINDX As Integer, gNO1 As Integer, gNO2 As Integer, gNO3 As Integer, gNO4 As Integer,
                                gNO5 As Integer, gNO6 As Integer) As Boolean
        ' myNendo holds field 21 turned from an eight-digit form into a slash form, for example
        ' "20170416" becomes "2017/04/16", and it is used as the quoted 年度 value in every WHERE
        ' clause.
        Dim myNendo As String
        Dim SQLW As String
        Dim RTN As Integer

        基FD024F1入1 = False
        ' Returns False only when 入力WK is Nothing; any failure inside the loop is rethrown by the
        ' Catch below instead of returning False.
        Try
            If 入力WK Is Nothing Then
                Return 基FD024F1入1
            End If

            SQLW = ""

            ' Dimension 1 indexes rows and dimension 0 indexes fields, so 入力WK(k, WI1) is field k
            ' of row WI1.
            For WI1 = 0 To 入力WK.GetLength(1) - 1
                ' The first row whose field 0 is Nothing or empty ends the scan, and rows after it
                ' are not read even if they hold data.
                If 入力WK(0, WI1) Is Nothing OrElse 入力WK(0, WI1) = "" Then Exit For

                Dim wkNendo As String = 入力WK(21, WI1)
                ' Field 21 needs at least eight characters, or Substring throws and the Catch
                ' below wraps the error; quotes are doubled because the result goes inside a
                ' quoted SQL literal.
                myNendo = (wkNendo.Substring(0, 4) & "/" & wkNendo.Substring(4, 2) & "/" & wkNendo.Substring(6, 2)).Replace("'", "''")

                ' And does not short-circuit, so ワーク参照2 and 数値文字列_172 on fields 21 to 23 run for every
                ' row, even one whose field 25 is not "4F1". A non-numeric value there throws.
                ' Field 24 is compared as a number with the integer codes, so "01" matches 1.
                If 入力WK(25, WI1) = "4F1" And (入力WK(24, WI1) = gNO1 Or 入力WK(24, WI1) = gNO2 Or 入力WK(24, WI1) = gNO3 Or 入力WK(24, WI1) = gNO4 Or 入力WK(24, WI1) = gNO5 Or 入力WK(24, WI1) = gNO6) And ワーク参照2("CONTL", "SEL", "NENDO = " & 数値文字列_172(入力WK(21, WI1)) & " AND TCD = " & 数値文字列_172(入力WK(22, WI1)) & " AND HCD = " & 数値文字列_172(入力WK(23, WI1)), 0) = 1 Then
                    Dim GW1 As String
                    GW1 = ""
                    ' Each row starts a fresh statement, so no SET text carries over from the
                    ' previous row.
                    SQLW = ""
                    SQLW = SQLW + "UPDATE 様式24HF01"
                    SQLW = SQLW + "   SET "
                    ' Each SET item comes from a fixed prefix plus gINDX padded to two digits, so
                    ' gINDX = 3 gives column H01003 and gINDX = 12 gives H01012; a gINDX of 100 or
                    ' more produces three digits.
                    If 入力WK(24, WI1) = gNO1 Then
                        ' Field 1 is the only value written as a quoted string; when it is
                        ' Nothing, VB string concatenation treats it as empty, so the column is
                        ' set to ''.
                        SQLW = SQLW + GW1 + "H010" + Val(gINDX).ToString("00") + " = '" + If(入力WK(1, WI1) Is Nothing, Nothing, 入力WK(1, WI1).Replace("'", "''")) + "'"
                        GW1 = ","
                    End If
                    ' GW1 is empty before the first SET item and becomes "," after it, so items
                    ' are comma-separated with no leading comma.
                    If 入力WK(24, WI1) = gNO1 Then
                        SQLW = SQLW + GW1 + "H011" + Val(gINDX).ToString("00") + " = " + 数値文字列_172(入力WK(2, WI1))
                        GW1 = ","
                    End If
                    If 入力WK(24, WI1) = gNO1 Then
                        SQLW = SQLW + GW1 + "H012" + Val(gINDX).ToString("00") + " = " + 数値文字列_172(入力WK(3, WI1))
                        GW1 = ","
                    End If
                    If 入力WK(24, WI1) = gNO1 Then
                        SQLW = SQLW + GW1 + "H013" + Val(gINDX).ToString("00") + " = " + 数値文字列_172(入力WK(4, WI1))
                        GW1 = ","
                    End If
                    If 入力WK(24, WI1) = gNO1 Then
                        SQLW = SQLW + GW1 + "H014" + Val(gINDX).ToString("00") + " = " + 数値文字列_172(入力WK(5, WI1))
                        GW1 = ","
                    End If
                    If 入力WK(24, WI1) = gNO1 Then
                        SQLW = SQLW + GW1 + "H015" + Val(gINDX).ToString("00") + " = " + 数値文字列_172(入力WK(6, WI1))
                        GW1 = ","
                    End If
                    If 入力WK(24, WI1) = gNO1 Then
                        SQLW = SQLW + GW1 + "H016" + Val(gINDX).ToString("00") + " = " + 数値文字列_172(入力WK(7, WI1))
                        GW1 = ","
                    End If
                    If 入力WK(24, WI1) = gNO1 Then
                        SQLW = SQLW + GW1 + "H017" + Val(gINDX).ToString("00") + " = " + 数値文字列_172(入力WK(8, WI1))
                        GW1 = ","
                    End If
                    If 入力WK(24, WI1) = gNO1 Then
                        SQLW = SQLW + GW1 + "H018" + Val(gINDX).ToString("00") + " = " + 数値文字列_172(入力WK(9, WI1))
                        GW1 = ","
                    End If
                    If 入力WK(24, WI1) = gNO1 Then
                        SQLW = SQLW + GW1 + "H019" + Val(gINDX).ToString("00") + " = " + 数値文字列_172(入力WK(10, WI1))
                        GW1 = ","
                    End If
                    If 入力WK(24, WI1) = gNO1 Then
                        SQLW = SQLW + GW1 + "H020" + Val(gINDX).ToString("00") + " = " + 数値文字列_172(入力WK(11, WI1))
                        GW1 = ","
                    End If
                    If 入力WK(24, WI1) = gNO1 Then
                        ' Field 12 fills H022 for code gNO1 here and H041 for code gNO4 below, so
                        ' the same source value goes to a different column depending on the item
                        ' code.
                        SQLW = SQLW + GW1 + "H022" + Val(gINDX).ToString("00") + " = " + 数値文字列_172(入力WK(12, WI1))
                        GW1 = ","
                    End If
                    '　「4事前矯正」の場合

                    If 入力WK(24, WI1) = gNO4 Then
                        SQLW = SQLW + GW1 + "H041" + Val(gINDX).ToString("00") + " = " + 数値文字列_172(入力WK(12, WI1))
                        GW1 = ","
                    End If

                    ' The WHERE key is the same in all three statements: year from myNendo,
                    ' prefecture number from field 22 and insurer number from field 23.
                    SQLW = SQLW + " WHERE "
                    SQLW = SQLW + "年度 = '" + myNendo + "'"
                    SQLW = SQLW + " AND 都道府県番号 = " + 数値文字列_172(入力WK(22, WI1))
                    SQLW = SQLW + " AND 保険者番号 = " + 数値文字列_172(入力WK(23, WI1))
                    ' The statement runs only for the codes that added SET items above; for any
                    ' other code the text is "SET  WHERE", which would not be valid SQL.
                    If 入力WK(24, WI1) = gNO1 Or 入力WK(24, WI1) = gNO4 Then
                        RTN = DBC.ExecuteSql5(SQLW)
                    End If
                    '2017/05/11 改定
                    GW1 = ""
                    SQLW = ""
                    SQLW = SQLW + "UPDATE 様式24HF012"
                    SQLW = SQLW + "   SET "
                    ' In 様式24HF012 and 様式24HF013, fields 4 to 11 are used in groups of four. The
                    ' item code picks the target column range, for example fields 4 to 7 go to
                    ' H023 to H026 for gNO2 and to H053 to H056 for gNO4.
                    If 入力WK(24, WI1) = gNO2 Then
                        SQLW = SQLW + GW1 + "H023" + Val(gINDX).ToString("00") + " = " + 数値文字列_172(入力WK(4, WI1))
                        GW1 = ","
                    End If
                    If 入力WK(24, WI1) = gNO2 Then
                        SQLW = SQLW + GW1 + "H024" + Val(gINDX).ToString("00") + " = " + 数値文字列_172(入力WK(5, WI1))
                        GW1 = ","
                    End If
                    If 入力WK(24, WI1) = gNO2 Then
                        SQLW = SQLW + GW1 + "H025" + Val(gINDX).ToString("00") + " = " + 数値文字列_172(入力WK(6, WI1))
                        GW1 = ","
                    End If
                    If 入力WK(24, WI1) = gNO2 Then
                        SQLW = SQLW + GW1 + "H026" + Val(gINDX).ToString("00") + " = " + 数値文字列_172(入力WK(7, WI1))
                        GW1 = ","
                    End If
                    '　「4事前矯正」の場合

                    If 入力WK(24, WI1) = gNO4 Then
                        SQLW = SQLW + GW1 + "H053" + Val(gINDX).ToString("00") + " = " + 数値文字列_172(入力WK(4, WI1))
                        GW1 = ","
                    End If
                    If 入力WK(24, WI1) = gNO4 Then
                        SQLW = SQLW + GW1 + "H054" + Val(gINDX).ToString("00") + " = " + 数値文字列_172(入力WK(5, WI1))
                        GW1 = ","
                    End If
                    If 入力WK(24, WI1) = gNO4 Then
                        SQLW = SQLW + GW1 + "H055" + Val(gINDX).ToString("00") + " = " + 数値文字列_172(入力WK(6, WI1))
                        GW1 = ","
                    End If
                    If 入力WK(24, WI1) = gNO4 Then
                        SQLW = SQLW + GW1 + "H056" + Val(gINDX).ToString("00") + " = " + 数値文字列_172(入力WK(7, WI1))
                        GW1 = ","
                    End If
                    If 入力WK(24, WI1) = gNO4 Then
                        SQLW = SQLW + GW1 + "H057" + Val(gINDX).ToString("00") + " = " + 数値文字列_172(入力WK(8, WI1))
                        GW1 = ","
                    End If
                    If 入力WK(24, WI1) = gNO4 Then
                        SQLW = SQLW + GW1 + "H058" + Val(gINDX).ToString("00") + " = " + 数値文字列_172(入力WK(9, WI1))
                        GW1 = ","
                    End If
                    If 入力WK(24, WI1) = gNO4 Then
                        SQLW = SQLW + GW1 + "H059" + Val(gINDX).ToString("00") + " = " + 数値文字列_172(入力WK(10, WI1))
                        GW1 = ","
                    End If
                    If 入力WK(24, WI1) = gNO4 Then
                        SQLW = SQLW + GW1 + "H060" + Val(gINDX).ToString("00") + " = " + 数値文字列_172(入力WK(11, WI1))
                        GW1 = ","
                    End If
                    ''　「4事後矯正」の場合

                    If 入力WK(24, WI1) = gNO5 Then
                        SQLW = SQLW + GW1 + "H063" + Val(gINDX).ToString("00") + " = " + 数値文字列_172(入力WK(4, WI1))
                        GW1 = ","
                    End If
                    If 入力WK(24, WI1) = gNO5 Then
                        SQLW = SQLW + GW1 + "H064" + Val(gINDX).ToString("00") + " = " + 数値文字列_172(入力WK(5, WI1))
                        GW1 = ","
                    End If
                    If 入力WK(24, WI1) = gNO5 Then
                        SQLW = SQLW + GW1 + "H065" + Val(gINDX).ToString("00") + " = " + 数値文字列_172(入力WK(6, WI1))
                        GW1 = ","
                    End If
                    If 入力WK(24, WI1) = gNO5 Then
                        SQLW = SQLW + GW1 + "H066" + Val(gINDX).ToString("00") + " = " + 数値文字列_172(入力WK(7, WI1))
                        GW1 = ","
                    End If
                    SQLW = SQLW + " WHERE "
                    SQLW = SQLW + "年度 = '" + myNendo + "'"
                    SQLW = SQLW + " AND 都道府県番号 = " + 数値文字列_172(入力WK(22, WI1))
                    SQLW = SQLW + " AND 保険者番号 = " + 数値文字列_172(入力WK(23, WI1))
                    ' A row whose code is gNO4 updates both 様式24HF01 and 様式24HF012, and gNO2 or
                    ' gNO5 updates both 様式24HF012 and 様式24HF013.
                    If 入力WK(24, WI1) = gNO2 Or 入力WK(24, WI1) = gNO4 Or 入力WK(24, WI1) = gNO5 Then
                        RTN = DBC.ExecuteSql5(SQLW)
                    End If
                    GW1 = ""
                    SQLW = ""
                    ' This third statement receives fields 8 to 11 for gNO2 and gNO5, and fields 4
                    ' to 7 for gNO3 and gNO6.
                    SQLW = SQLW + "UPDATE 様式24HF013"
                    SQLW = SQLW + "   SET "
                    If 入力WK(24, WI1) = gNO2 Then
                        SQLW = SQLW + GW1 + "H037" + Val(gINDX).ToString("00") + " = " + 数値文字列_172(入力WK(8, WI1))
                        GW1 = ","
                    End If
                    If 入力WK(24, WI1) = gNO2 Then
                        SQLW = SQLW + GW1 + "H038" + Val(gINDX).ToString("00") + " = " + 数値文字列_172(入力WK(9, WI1))
                        GW1 = ","
                    End If
                    If 入力WK(24, WI1) = gNO2 Then
                        SQLW = SQLW + GW1 + "H039" + Val(gINDX).ToString("00") + " = " + 数値文字列_172(入力WK(10, WI1))
                        GW1 = ","
                    End If
                    If 入力WK(24, WI1) = gNO2 Then
                        SQLW = SQLW + GW1 + "H040" + Val(gINDX).ToString("00") + " = " + 数値文字列_172(入力WK(11, WI1))
                        GW1 = ","
                    End If
                    '　「34確定」の場合

                    If 入力WK(24, WI1) = gNO3 Then
                        SQLW = SQLW + GW1 + "H093" + Val(gINDX).ToString("00") + " = " + 数値文字列_172(入力WK(4, WI1))
                        GW1 = ","
                    End If
                    If 入力WK(24, WI1) = gNO3 Then
                        SQLW = SQLW + GW1 + "H094" + Val(gINDX).ToString("00") + " = " + 数値文字列_172(入力WK(5, WI1))
                        GW1 = ","
                    End If
                    If 入力WK(24, WI1) = gNO3 Then
                        SQLW = SQLW + GW1 + "H095" + Val(gINDX).ToString("00") + " = " + 数値文字列_172(入力WK(6, WI1))
                        GW1 = ","
                    End If
                    If 入力WK(24, WI1) = gNO3 Then
                        SQLW = SQLW + GW1 + "H096" + Val(gINDX).ToString("00") + " = " + 数値文字列_172(入力WK(7, WI1))
                        GW1 = ","
                    End If
                    ''　「5の場合」の場合

                    If 入力WK(24, WI1) = gNO5 Then
                        SQLW = SQLW + GW1 + "H077" + Val(gINDX).ToString("00") + " = " + 数値文字列_172(入力WK(8, WI1))
                        GW1 = ","
                    End If
                    If 入力WK(24, WI1) = gNO5 Then
                        SQLW = SQLW + GW1 + "H078" + Val(gINDX).ToString("00") + " = " + 数値文字列_172(入力WK(9, WI1))
                        GW1 = ","
                    End If
                    If 入力WK(24, WI1) = gNO5 Then
                        SQLW = SQLW + GW1 + "H079" + Val(gINDX).ToString("00") + " = " + 数値文字列_172(入力WK(10, WI1))
                        GW1 = ","
                    End If
                    If 入力WK(24, WI1) = gNO5 Then
                        SQLW = SQLW + GW1 + "H080" + Val(gINDX).ToString("00") + " = " + 数値文字列_172(入力WK(11, WI1))
                        GW1 = ","
                    End If
                    ''　「6異常時所見」の場合

                    If 入力WK(24, WI1) = gNO6 Then
                        SQLW = SQLW + GW1 + "H113" + Val(gINDX).ToString("00") + " = " + 数値文字列_172(入力WK(4, WI1))
                        GW1 = ","
                    End If
                    If 入力WK(24, WI1) = gNO6 Then
                        SQLW = SQLW + GW1 + "H114" + Val(gINDX).ToString("00") + " = " + 数値文字列_172(入力WK(5, WI1))
                        GW1 = ","
                    End If
                    If 入力WK(24, WI1) = gNO6 Then
                        SQLW = SQLW + GW1 + "H115" + Val(gINDX).ToString("00") + " = " + 数値文字列_172(入力WK(6, WI1))
                        GW1 = ","
                    End If
                    If 入力WK(24, WI1) = gNO6 Then
                        SQLW = SQLW + GW1 + "H116" + Val(gINDX).ToString("00") + " = " + 数値文字列_172(入力WK(7, WI1))
                        GW1 = ","
                    End If
                    SQLW = SQLW + " WHERE "
                    SQLW = SQLW + "年度 = '" + myNendo + "'"
                    SQLW = SQLW + " AND 都道府県番号 = " + 数値文字列_172(入力WK(22, WI1))
                    SQLW = SQLW + " AND 保険者番号 = " + 数値文字列_172(入力WK(23, WI1))
                    ' Same guard as the other two statements: this UPDATE runs only for the four
                    ' codes that add items to 様式24HF013.
                    If 入力WK(24, WI1) = gNO2 Or 入力WK(24, WI1) = gNO3 Or 入力WK(24, WI1) = gNO5 Or 入力WK(24, WI1) = gNO6 Then
                        RTN = DBC.ExecuteSql5(SQLW)
                    End If
                End If
            Next

        Catch ex As Exception
            ' The method name is put in front of the message and the original exception is kept as
            ' the inner exception. UPDATEs already run for earlier rows, or for the current row
            ' before the failing step, are not undone here.
            Throw New Exception("基FD024F1入1 " + ex.Message, ex)
        End Try

        基FD024F1入1 = True
    End Function

    ''' <summary>
    ''' Checks that value parses as a Decimal under the invariant culture and returns the original
    ''' text with surrounding whitespace removed, not a reformatted number. For example, " 12.5 "
    ''' becomes "12.5". NumberStyles.Float allows a sign, a decimal point and an exponent but no
    ''' thousands separators, so "1,000" is rejected.
    ''' </summary>
    Private Shared Function 数値文字列_172(value As String) As String
        Dim d As Decimal
        ' Nothing and non-numeric text both throw a FormatException whose message includes the
        ' value; inside 基FD024F1入1 this ends up as the inner exception of the wrapped error.
        If value Is Nothing OrElse Not Decimal.TryParse(value, System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.InvariantCulture, d) Then
            Throw New FormatException("数値ではありません: " & value)
        End If
        ' Because the text has passed a Decimal parse, only digits, a sign, a decimal point, an
        ' exponent marker and spaces can reach the SQL text.
        Return value.Trim()
    End Function

End Class
