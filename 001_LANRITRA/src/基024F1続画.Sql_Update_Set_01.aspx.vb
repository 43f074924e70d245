' Saves and navigates a data-entry page whose text boxes feed three UPDATE statements, one each
' for 様式24HF01N, 様式24HF012N and 様式24HF013N, all keyed by gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ and gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.
' The register button runs Data_Update, a ClsKousin step and Data_Set inside one transaction on an
' OdbcDbIf connection, and commits only if all of them succeed. The shared gupdchk array carries
' update-check tokens: element 0 is written as the new UPDCHK, and elements 1 to 3 must equal the
' stored UPDCHK of each table. The back button reads 戻るボタン.OnClientClick, which a successful save
' clears, to choose between a completion step and a cancel log entry before it redirects.
Imports System.Web.UI
Partial Public Class 基024F1続画
    Inherits System.Web.UI.Page


    ''' <summary>
    ''' Builds the UPDATE text for 様式24HF01N from the page's text boxes. Each numeric box goes
    ''' through Decimal.Parse and back to text, so only a parsable number reaches the SQL. A blank
    ''' or non-numeric box raises FormatException, and no statement is returned. Decimal keeps the
    ''' typed scale, so " 012.50" becomes "12.50" and "7" stays "7". Parsing follows the current
    ''' culture, so group separators are accepted where that culture allows them: "1,234" yields
    ''' "1234".
    ''' </summary>
    Private Function Sql_Update_Set_01() As String
        Dim w_Sql As String

        ' The first assignment in the SET list has no leading comma, and each later one starts
        ' with one; keep that shape when adding or moving columns. Column order within SET does
        ' not affect the result.
        w_Sql = "UPDATE 様式24HF01N SET "
        w_Sql = w_Sql & " H01301 =  " & Decimal.Parse(Me.H01301.Text).ToString
        w_Sql = w_Sql & ",H01401 =  " & Decimal.Parse(Me.H01401.Text).ToString
        w_Sql = w_Sql & ",H01501 =  " & Decimal.Parse(Me.H01501.Text).ToString
        w_Sql = w_Sql & ",H01601 =  " & Decimal.Parse(Me.H01601.Text).ToString
        w_Sql = w_Sql & ",H01701 =  " & Decimal.Parse(Me.H01701.Text).ToString
        w_Sql = w_Sql & ",H01801 =  " & Decimal.Parse(Me.H01801.Text).ToString
        w_Sql = w_Sql & ",H01901 =  " & Decimal.Parse(Me.H01901.Text).ToString
        w_Sql = w_Sql & ",H02001 =  " & Decimal.Parse(Me.H02001.Text).ToString
        w_Sql = w_Sql & ",H01101 =  " & Decimal.Parse(Me.H01101.Text).ToString
        w_Sql = w_Sql & ",H01201 =  " & Decimal.Parse(Me.H01201.Text).ToString
        w_Sql = w_Sql & ",H02201 =  " & Decimal.Parse(Me.H02201.Text).ToString
        ' H01001 to H01004 are written as quoted strings after cm.SanitizeSQL rather than parsed
        ' as numbers, so these four boxes do not need to hold numbers.
        w_Sql = w_Sql & ",H01001 = '" & cm.SanitizeSQL(Me.H01001.Text) & "'"
        w_Sql = w_Sql & ",H04101 =  " & Decimal.Parse(Me.H04101.Text).ToString
        w_Sql = w_Sql & ",H01302 =  " & Decimal.Parse(Me.H01302.Text).ToString
        w_Sql = w_Sql & ",H01402 =  " & Decimal.Parse(Me.H01402.Text).ToString
        w_Sql = w_Sql & ",H01502 =  " & Decimal.Parse(Me.H01502.Text).ToString
        w_Sql = w_Sql & ",H01602 =  " & Decimal.Parse(Me.H01602.Text).ToString
        w_Sql = w_Sql & ",H01702 =  " & Decimal.Parse(Me.H01702.Text).ToString
        w_Sql = w_Sql & ",H01802 =  " & Decimal.Parse(Me.H01802.Text).ToString
        w_Sql = w_Sql & ",H01902 =  " & Decimal.Parse(Me.H01902.Text).ToString
        w_Sql = w_Sql & ",H02002 =  " & Decimal.Parse(Me.H02002.Text).ToString
        w_Sql = w_Sql & ",H01102 =  " & Decimal.Parse(Me.H01102.Text).ToString
        w_Sql = w_Sql & ",H01202 =  " & Decimal.Parse(Me.H01202.Text).ToString
        w_Sql = w_Sql & ",H02202 =  " & Decimal.Parse(Me.H02202.Text).ToString
        w_Sql = w_Sql & ",H01002 = '" & cm.SanitizeSQL(Me.H01002.Text) & "'"
        w_Sql = w_Sql & ",H04102 =  " & Decimal.Parse(Me.H04102.Text).ToString
        w_Sql = w_Sql & ",H01303 =  " & Decimal.Parse(Me.H01303.Text).ToString
        w_Sql = w_Sql & ",H01403 =  " & Decimal.Parse(Me.H01403.Text).ToString
        w_Sql = w_Sql & ",H01503 =  " & Decimal.Parse(Me.H01503.Text).ToString
        w_Sql = w_Sql & ",H01603 =  " & Decimal.Parse(Me.H01603.Text).ToString
        w_Sql = w_Sql & ",H01703 =  " & Decimal.Parse(Me.H01703.Text).ToString
        w_Sql = w_Sql & ",H01803 =  " & Decimal.Parse(Me.H01803.Text).ToString
        w_Sql = w_Sql & ",H01903 =  " & Decimal.Parse(Me.H01903.Text).ToString
        w_Sql = w_Sql & ",H02003 =  " & Decimal.Parse(Me.H02003.Text).ToString
        w_Sql = w_Sql & ",H01103 =  " & Decimal.Parse(Me.H01103.Text).ToString
        w_Sql = w_Sql & ",H01203 =  " & Decimal.Parse(Me.H01203.Text).ToString
        w_Sql = w_Sql & ",H02203 =  " & Decimal.Parse(Me.H02203.Text).ToString
        w_Sql = w_Sql & ",H01003 = '" & cm.SanitizeSQL(Me.H01003.Text) & "'"
        w_Sql = w_Sql & ",H04103 =  " & Decimal.Parse(Me.H04103.Text).ToString
        w_Sql = w_Sql & ",H01304 =  " & Decimal.Parse(Me.H01304.Text).ToString
        w_Sql = w_Sql & ",H01404 =  " & Decimal.Parse(Me.H01404.Text).ToString
        w_Sql = w_Sql & ",H01504 =  " & Decimal.Parse(Me.H01504.Text).ToString
        w_Sql = w_Sql & ",H01604 =  " & Decimal.Parse(Me.H01604.Text).ToString
        w_Sql = w_Sql & ",H01704 =  " & Decimal.Parse(Me.H01704.Text).ToString
        w_Sql = w_Sql & ",H01804 =  " & Decimal.Parse(Me.H01804.Text).ToString
        w_Sql = w_Sql & ",H01904 =  " & Decimal.Parse(Me.H01904.Text).ToString
        w_Sql = w_Sql & ",H02004 =  " & Decimal.Parse(Me.H02004.Text).ToString
        w_Sql = w_Sql & ",H01104 =  " & Decimal.Parse(Me.H01104.Text).ToString
        w_Sql = w_Sql & ",H01204 =  " & Decimal.Parse(Me.H01204.Text).ToString
        w_Sql = w_Sql & ",H02204 =  " & Decimal.Parse(Me.H02204.Text).ToString
        w_Sql = w_Sql & ",H01004 = '" & cm.SanitizeSQL(Me.H01004.Text) & "'"
        w_Sql = w_Sql & ",H04104 =  " & Decimal.Parse(Me.H04104.Text).ToString
        w_Sql = w_Sql & ",H013I =  " & Decimal.Parse(Me.H013I.Text).ToString
        w_Sql = w_Sql & ",H014I =  " & Decimal.Parse(Me.H014I.Text).ToString
        w_Sql = w_Sql & ",H015I =  " & Decimal.Parse(Me.H015I.Text).ToString
        w_Sql = w_Sql & ",H016I =  " & Decimal.Parse(Me.H016I.Text).ToString
        w_Sql = w_Sql & ",H017I =  " & Decimal.Parse(Me.H017I.Text).ToString
        w_Sql = w_Sql & ",H018I =  " & Decimal.Parse(Me.H018I.Text).ToString
        w_Sql = w_Sql & ",H019I =  " & Decimal.Parse(Me.H019I.Text).ToString
        w_Sql = w_Sql & ",H020I =  " & Decimal.Parse(Me.H020I.Text).ToString
        w_Sql = w_Sql & ",H011I =  " & Decimal.Parse(Me.H011I.Text).ToString
        w_Sql = w_Sql & ",H012I =  " & Decimal.Parse(Me.H012I.Text).ToString
        w_Sql = w_Sql & ",H022I =  " & Decimal.Parse(Me.H022I.Text).ToString
        ' The columns 都道府県番号 and 保険者番号 are also rewritten, from TCD and HCD, while the WHERE
        ' clause selects the row by gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ and gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ. If a box differs from its
        ' field, the matched row's values in these columns change. Both boxes must parse as
        ' numbers; for example, "013" is written as 13.
        w_Sql = w_Sql & ",都道府県番号 =  " & Decimal.Parse(Me.TCD.Text).ToString
        w_Sql = w_Sql & ",保険者番号 =  " & Decimal.Parse(Me.HCD.Text).ToString
        w_Sql = w_Sql & ",省令8条 = '" & cm.SanitizeSQL(Me.算定省令.Text) & "'"
        ' UPDCHK receives gupdchk(0), the token for this save; all three statements write that
        ' same element.
        w_Sql = w_Sql & ",UPDCHK = '" & gupdchk(0) & "'"
        ' The row is located by the three page fields: gﾈﾝﾄﾞ is placed in quotes, and the two
        ' numbers are inserted unquoted through ToString.
        w_Sql = w_Sql & "  where 年度 =  '" & gﾈﾝﾄﾞ & "'" & _
                        "   and   都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & _
                        "   and   保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString
        ' This extra condition makes the update conditional: it matches only while the stored
        ' UPDCHK still equals gupdchk(1), the element used for this table. If the stored token
        ' differs, the statement affects zero rows and leaves the row as it was.
        w_Sql = w_Sql & " AND UPDCHK = '" & gupdchk(1) & "';"
        Return w_Sql
    End Function

    ''' <summary>
    ''' Same construction as Sql_Update_Set_01, but for 様式24HF012N. Every column here is numeric, so
    ''' each box must hold a parsable number, or Decimal.Parse throws before any SQL is returned.
    ''' </summary>
    Private Function Sql_Update_Set_02() As String
        Dim w_Sql As String

        w_Sql = "UPDATE 様式24HF012N SET "
        w_Sql = w_Sql & " H02301 =  " & Decimal.Parse(Me.H02301.Text).ToString
        w_Sql = w_Sql & ",H02401 =  " & Decimal.Parse(Me.H02401.Text).ToString
        w_Sql = w_Sql & ",H02501 =  " & Decimal.Parse(Me.H02501.Text).ToString
        w_Sql = w_Sql & ",H02601 =  " & Decimal.Parse(Me.H02601.Text).ToString
        w_Sql = w_Sql & ",H05301 =  " & Decimal.Parse(Me.H05301.Text).ToString
        w_Sql = w_Sql & ",H05401 =  " & Decimal.Parse(Me.H05401.Text).ToString
        w_Sql = w_Sql & ",H05501 =  " & Decimal.Parse(Me.H05501.Text).ToString
        w_Sql = w_Sql & ",H05601 =  " & Decimal.Parse(Me.H05601.Text).ToString
        w_Sql = w_Sql & ",H05701 =  " & Decimal.Parse(Me.H05701.Text).ToString
        w_Sql = w_Sql & ",H05801 =  " & Decimal.Parse(Me.H05801.Text).ToString
        w_Sql = w_Sql & ",H05901 =  " & Decimal.Parse(Me.H05901.Text).ToString
        w_Sql = w_Sql & ",H06001 =  " & Decimal.Parse(Me.H06001.Text).ToString
        w_Sql = w_Sql & ",H06301 =  " & Decimal.Parse(Me.H06301.Text).ToString
        w_Sql = w_Sql & ",H06401 =  " & Decimal.Parse(Me.H06401.Text).ToString
        w_Sql = w_Sql & ",H06501 =  " & Decimal.Parse(Me.H06501.Text).ToString
        w_Sql = w_Sql & ",H06601 =  " & Decimal.Parse(Me.H06601.Text).ToString
        w_Sql = w_Sql & ",H02302 =  " & Decimal.Parse(Me.H02302.Text).ToString
        w_Sql = w_Sql & ",H02402 =  " & Decimal.Parse(Me.H02402.Text).ToString
        w_Sql = w_Sql & ",H02502 =  " & Decimal.Parse(Me.H02502.Text).ToString
        w_Sql = w_Sql & ",H02602 =  " & Decimal.Parse(Me.H02602.Text).ToString
        w_Sql = w_Sql & ",H05302 =  " & Decimal.Parse(Me.H05302.Text).ToString
        w_Sql = w_Sql & ",H05402 =  " & Decimal.Parse(Me.H05402.Text).ToString
        w_Sql = w_Sql & ",H05502 =  " & Decimal.Parse(Me.H05502.Text).ToString
        w_Sql = w_Sql & ",H05602 =  " & Decimal.Parse(Me.H05602.Text).ToString
        w_Sql = w_Sql & ",H05702 =  " & Decimal.Parse(Me.H05702.Text).ToString
        w_Sql = w_Sql & ",H05802 =  " & Decimal.Parse(Me.H05802.Text).ToString
        w_Sql = w_Sql & ",H05902 =  " & Decimal.Parse(Me.H05902.Text).ToString
        w_Sql = w_Sql & ",H06002 =  " & Decimal.Parse(Me.H06002.Text).ToString
        w_Sql = w_Sql & ",H06302 =  " & Decimal.Parse(Me.H06302.Text).ToString
        w_Sql = w_Sql & ",H06402 =  " & Decimal.Parse(Me.H06402.Text).ToString
        w_Sql = w_Sql & ",H06502 =  " & Decimal.Parse(Me.H06502.Text).ToString
        w_Sql = w_Sql & ",H06602 =  " & Decimal.Parse(Me.H06602.Text).ToString
        w_Sql = w_Sql & ",H02303 =  " & Decimal.Parse(Me.H02303.Text).ToString
        w_Sql = w_Sql & ",H02403 =  " & Decimal.Parse(Me.H02403.Text).ToString
        w_Sql = w_Sql & ",H02503 =  " & Decimal.Parse(Me.H02503.Text).ToString
        w_Sql = w_Sql & ",H02603 =  " & Decimal.Parse(Me.H02603.Text).ToString
        w_Sql = w_Sql & ",H05303 =  " & Decimal.Parse(Me.H05303.Text).ToString
        w_Sql = w_Sql & ",H05403 =  " & Decimal.Parse(Me.H05403.Text).ToString
        w_Sql = w_Sql & ",H05503 =  " & Decimal.Parse(Me.H05503.Text).ToString
        w_Sql = w_Sql & ",H05603 =  " & Decimal.Parse(Me.H05603.Text).ToString
        w_Sql = w_Sql & ",H05703 =  " & Decimal.Parse(Me.H05703.Text).ToString
        w_Sql = w_Sql & ",H05803 =  " & Decimal.Parse(Me.H05803.Text).ToString
        w_Sql = w_Sql & ",H05903 =  " & Decimal.Parse(Me.H05903.Text).ToString
        w_Sql = w_Sql & ",H06003 =  " & Decimal.Parse(Me.H06003.Text).ToString
        w_Sql = w_Sql & ",H06303 =  " & Decimal.Parse(Me.H06303.Text).ToString
        w_Sql = w_Sql & ",H06403 =  " & Decimal.Parse(Me.H06403.Text).ToString
        w_Sql = w_Sql & ",H06503 =  " & Decimal.Parse(Me.H06503.Text).ToString
        w_Sql = w_Sql & ",H06603 =  " & Decimal.Parse(Me.H06603.Text).ToString
        w_Sql = w_Sql & ",H02304 =  " & Decimal.Parse(Me.H02304.Text).ToString
        w_Sql = w_Sql & ",H02404 =  " & Decimal.Parse(Me.H02404.Text).ToString
        w_Sql = w_Sql & ",H02504 =  " & Decimal.Parse(Me.H02504.Text).ToString
        w_Sql = w_Sql & ",H02604 =  " & Decimal.Parse(Me.H02604.Text).ToString
        w_Sql = w_Sql & ",H05304 =  " & Decimal.Parse(Me.H05304.Text).ToString
        w_Sql = w_Sql & ",H05404 =  " & Decimal.Parse(Me.H05404.Text).ToString
        w_Sql = w_Sql & ",H05504 =  " & Decimal.Parse(Me.H05504.Text).ToString
        w_Sql = w_Sql & ",H05604 =  " & Decimal.Parse(Me.H05604.Text).ToString
        w_Sql = w_Sql & ",H05704 =  " & Decimal.Parse(Me.H05704.Text).ToString
        w_Sql = w_Sql & ",H05804 =  " & Decimal.Parse(Me.H05804.Text).ToString
        w_Sql = w_Sql & ",H05904 =  " & Decimal.Parse(Me.H05904.Text).ToString
        w_Sql = w_Sql & ",H06004 =  " & Decimal.Parse(Me.H06004.Text).ToString
        w_Sql = w_Sql & ",H06304 =  " & Decimal.Parse(Me.H06304.Text).ToString
        w_Sql = w_Sql & ",H06404 =  " & Decimal.Parse(Me.H06404.Text).ToString
        w_Sql = w_Sql & ",H06504 =  " & Decimal.Parse(Me.H06504.Text).ToString
        w_Sql = w_Sql & ",H06604 =  " & Decimal.Parse(Me.H06604.Text).ToString
        ' The I-suffixed columns are listed as 024, 025, 023, 026, not in numeric order; SET order
        ' has no effect on what is stored.
        w_Sql = w_Sql & ",H024I =  " & Decimal.Parse(Me.H024I.Text).ToString
        w_Sql = w_Sql & ",H025I =  " & Decimal.Parse(Me.H025I.Text).ToString
        w_Sql = w_Sql & ",H023I =  " & Decimal.Parse(Me.H023I.Text).ToString
        w_Sql = w_Sql & ",H026I =  " & Decimal.Parse(Me.H026I.Text).ToString
        w_Sql = w_Sql & ",H053I =  " & Decimal.Parse(Me.H053I.Text).ToString
        w_Sql = w_Sql & ",H054I =  " & Decimal.Parse(Me.H054I.Text).ToString
        w_Sql = w_Sql & ",H055I =  " & Decimal.Parse(Me.H055I.Text).ToString
        w_Sql = w_Sql & ",H056I =  " & Decimal.Parse(Me.H056I.Text).ToString
        w_Sql = w_Sql & ",H057I =  " & Decimal.Parse(Me.H057I.Text).ToString
        w_Sql = w_Sql & ",H058I =  " & Decimal.Parse(Me.H058I.Text).ToString
        w_Sql = w_Sql & ",H059I =  " & Decimal.Parse(Me.H059I.Text).ToString
        w_Sql = w_Sql & ",H060I =  " & Decimal.Parse(Me.H060I.Text).ToString
        w_Sql = w_Sql & ",H063I =  " & Decimal.Parse(Me.H063I.Text).ToString
        w_Sql = w_Sql & ",H064I =  " & Decimal.Parse(Me.H064I.Text).ToString
        w_Sql = w_Sql & ",H065I =  " & Decimal.Parse(Me.H065I.Text).ToString
        w_Sql = w_Sql & ",H066I =  " & Decimal.Parse(Me.H066I.Text).ToString
        ' The new token is again gupdchk(0), while the expected stored token for this table is
        ' element 2. The three tables are checked against separate elements but share one new
        ' value.
        w_Sql = w_Sql & ",UPDCHK = '" & gupdchk(0) & "'"
        w_Sql = w_Sql & "  where 年度 =  '" & gﾈﾝﾄﾞ & "'" & _
                        "   and   都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & _
                        "   and   保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString
        w_Sql = w_Sql & " AND UPDCHK = '" & gupdchk(2) & "';"
        Return w_Sql
    End Function

    ''' <summary>
    ''' Builds the 様式24HF013N statement in the same pattern. All values are numeric, and a failure
    ''' in any one parse stops the whole build.
    ''' </summary>
    Private Function Sql_Update_Set_03() As String
        Dim w_Sql As String

        w_Sql = "UPDATE 様式24HF013N SET "
        w_Sql = w_Sql & " H03701 =  " & Decimal.Parse(Me.H03701.Text).ToString
        w_Sql = w_Sql & ",H03801 =  " & Decimal.Parse(Me.H03801.Text).ToString
        w_Sql = w_Sql & ",H03901 =  " & Decimal.Parse(Me.H03901.Text).ToString
        w_Sql = w_Sql & ",H04001 =  " & Decimal.Parse(Me.H04001.Text).ToString
        w_Sql = w_Sql & ",H09301 =  " & Decimal.Parse(Me.H09301.Text).ToString
        w_Sql = w_Sql & ",H09401 =  " & Decimal.Parse(Me.H09401.Text).ToString
        w_Sql = w_Sql & ",H09501 =  " & Decimal.Parse(Me.H09501.Text).ToString
        w_Sql = w_Sql & ",H09601 =  " & Decimal.Parse(Me.H09601.Text).ToString
        w_Sql = w_Sql & ",H07701 =  " & Decimal.Parse(Me.H07701.Text).ToString
        w_Sql = w_Sql & ",H07801 =  " & Decimal.Parse(Me.H07801.Text).ToString
        w_Sql = w_Sql & ",H07901 =  " & Decimal.Parse(Me.H07901.Text).ToString
        w_Sql = w_Sql & ",H08001 =  " & Decimal.Parse(Me.H08001.Text).ToString
        w_Sql = w_Sql & ",H11301 =  " & Decimal.Parse(Me.H11301.Text).ToString
        w_Sql = w_Sql & ",H11401 =  " & Decimal.Parse(Me.H11401.Text).ToString
        w_Sql = w_Sql & ",H11501 =  " & Decimal.Parse(Me.H11501.Text).ToString
        w_Sql = w_Sql & ",H11601 =  " & Decimal.Parse(Me.H11601.Text).ToString
        w_Sql = w_Sql & ",H03702 =  " & Decimal.Parse(Me.H03702.Text).ToString
        w_Sql = w_Sql & ",H03802 =  " & Decimal.Parse(Me.H03802.Text).ToString
        w_Sql = w_Sql & ",H03902 =  " & Decimal.Parse(Me.H03902.Text).ToString
        w_Sql = w_Sql & ",H04002 =  " & Decimal.Parse(Me.H04002.Text).ToString
        w_Sql = w_Sql & ",H09302 =  " & Decimal.Parse(Me.H09302.Text).ToString
        w_Sql = w_Sql & ",H09402 =  " & Decimal.Parse(Me.H09402.Text).ToString
        w_Sql = w_Sql & ",H09502 =  " & Decimal.Parse(Me.H09502.Text).ToString
        w_Sql = w_Sql & ",H09602 =  " & Decimal.Parse(Me.H09602.Text).ToString
        w_Sql = w_Sql & ",H07702 =  " & Decimal.Parse(Me.H07702.Text).ToString
        w_Sql = w_Sql & ",H07802 =  " & Decimal.Parse(Me.H07802.Text).ToString
        w_Sql = w_Sql & ",H07902 =  " & Decimal.Parse(Me.H07902.Text).ToString
        w_Sql = w_Sql & ",H08002 =  " & Decimal.Parse(Me.H08002.Text).ToString
        w_Sql = w_Sql & ",H11302 =  " & Decimal.Parse(Me.H11302.Text).ToString
        w_Sql = w_Sql & ",H11402 =  " & Decimal.Parse(Me.H11402.Text).ToString
        w_Sql = w_Sql & ",H11502 =  " & Decimal.Parse(Me.H11502.Text).ToString
        w_Sql = w_Sql & ",H11602 =  " & Decimal.Parse(Me.H11602.Text).ToString
        w_Sql = w_Sql & ",H03703 =  " & Decimal.Parse(Me.H03703.Text).ToString
        w_Sql = w_Sql & ",H03803 =  " & Decimal.Parse(Me.H03803.Text).ToString
        w_Sql = w_Sql & ",H03903 =  " & Decimal.Parse(Me.H03903.Text).ToString
        w_Sql = w_Sql & ",H04003 =  " & Decimal.Parse(Me.H04003.Text).ToString
        w_Sql = w_Sql & ",H09303 =  " & Decimal.Parse(Me.H09303.Text).ToString
        w_Sql = w_Sql & ",H09403 =  " & Decimal.Parse(Me.H09403.Text).ToString
        w_Sql = w_Sql & ",H09503 =  " & Decimal.Parse(Me.H09503.Text).ToString
        w_Sql = w_Sql & ",H09603 =  " & Decimal.Parse(Me.H09603.Text).ToString
        w_Sql = w_Sql & ",H07703 =  " & Decimal.Parse(Me.H07703.Text).ToString
        w_Sql = w_Sql & ",H07803 =  " & Decimal.Parse(Me.H07803.Text).ToString
        w_Sql = w_Sql & ",H07903 =  " & Decimal.Parse(Me.H07903.Text).ToString
        w_Sql = w_Sql & ",H08003 =  " & Decimal.Parse(Me.H08003.Text).ToString
        w_Sql = w_Sql & ",H11303 =  " & Decimal.Parse(Me.H11303.Text).ToString
        w_Sql = w_Sql & ",H11403 =  " & Decimal.Parse(Me.H11403.Text).ToString
        w_Sql = w_Sql & ",H11503 =  " & Decimal.Parse(Me.H11503.Text).ToString
        w_Sql = w_Sql & ",H11603 =  " & Decimal.Parse(Me.H11603.Text).ToString
        w_Sql = w_Sql & ",H03704 =  " & Decimal.Parse(Me.H03704.Text).ToString
        w_Sql = w_Sql & ",H03804 =  " & Decimal.Parse(Me.H03804.Text).ToString
        w_Sql = w_Sql & ",H03904 =  " & Decimal.Parse(Me.H03904.Text).ToString
        w_Sql = w_Sql & ",H04004 =  " & Decimal.Parse(Me.H04004.Text).ToString
        w_Sql = w_Sql & ",H09304 =  " & Decimal.Parse(Me.H09304.Text).ToString
        w_Sql = w_Sql & ",H09404 =  " & Decimal.Parse(Me.H09404.Text).ToString
        w_Sql = w_Sql & ",H09504 =  " & Decimal.Parse(Me.H09504.Text).ToString
        w_Sql = w_Sql & ",H09604 =  " & Decimal.Parse(Me.H09604.Text).ToString
        w_Sql = w_Sql & ",H07704 =  " & Decimal.Parse(Me.H07704.Text).ToString
        w_Sql = w_Sql & ",H07804 =  " & Decimal.Parse(Me.H07804.Text).ToString
        w_Sql = w_Sql & ",H07904 =  " & Decimal.Parse(Me.H07904.Text).ToString
        w_Sql = w_Sql & ",H08004 =  " & Decimal.Parse(Me.H08004.Text).ToString
        w_Sql = w_Sql & ",H11304 =  " & Decimal.Parse(Me.H11304.Text).ToString
        w_Sql = w_Sql & ",H11404 =  " & Decimal.Parse(Me.H11404.Text).ToString
        w_Sql = w_Sql & ",H11504 =  " & Decimal.Parse(Me.H11504.Text).ToString
        w_Sql = w_Sql & ",H11604 =  " & Decimal.Parse(Me.H11604.Text).ToString
        w_Sql = w_Sql & ",H037I =  " & Decimal.Parse(Me.H037I.Text).ToString
        w_Sql = w_Sql & ",H038I =  " & Decimal.Parse(Me.H038I.Text).ToString
        w_Sql = w_Sql & ",H039I =  " & Decimal.Parse(Me.H039I.Text).ToString
        w_Sql = w_Sql & ",H040I =  " & Decimal.Parse(Me.H040I.Text).ToString
        w_Sql = w_Sql & ",H093I =  " & Decimal.Parse(Me.H093I.Text).ToString
        w_Sql = w_Sql & ",H094I =  " & Decimal.Parse(Me.H094I.Text).ToString
        w_Sql = w_Sql & ",H095I =  " & Decimal.Parse(Me.H095I.Text).ToString
        w_Sql = w_Sql & ",H096I =  " & Decimal.Parse(Me.H096I.Text).ToString
        w_Sql = w_Sql & ",H077I =  " & Decimal.Parse(Me.H077I.Text).ToString
        w_Sql = w_Sql & ",H078I =  " & Decimal.Parse(Me.H078I.Text).ToString
        w_Sql = w_Sql & ",H079I =  " & Decimal.Parse(Me.H079I.Text).ToString
        w_Sql = w_Sql & ",H080I =  " & Decimal.Parse(Me.H080I.Text).ToString
        w_Sql = w_Sql & ",H113I =  " & Decimal.Parse(Me.H113I.Text).ToString
        w_Sql = w_Sql & ",H114I =  " & Decimal.Parse(Me.H114I.Text).ToString
        w_Sql = w_Sql & ",H115I =  " & Decimal.Parse(Me.H115I.Text).ToString
        w_Sql = w_Sql & ",H116I =  " & Decimal.Parse(Me.H116I.Text).ToString
        w_Sql = w_Sql & ",UPDCHK = '" & gupdchk(0) & "'"
        w_Sql = w_Sql & "  where 年度 =  '" & gﾈﾝﾄﾞ & "'" & _
                        "   and   都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & _
                        "   and   保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString
        ' Element 3 holds the expected UPDCHK for this table; a mismatch leaves zero rows updated.
        w_Sql = w_Sql & " AND UPDCHK = '" & gupdchk(3) & "';"
        Return w_Sql
    End Function

    ''' <summary>
    ''' The check button hands off entirely to Data_Check and opens no connection or transaction
    ''' itself.
    ''' </summary>
    Protected Sub ﾁｪｯｸボタン_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ﾁｪｯｸボタン.Click

        Call Data_Check()

    End Sub

    ''' <summary>
    ''' Saves the page. Gamen_Check must pass first. Then Data_Update, the ClsKousin step and
    ''' Data_Set all run on the same connection q inside one transaction, so the work done through q
    ''' is committed together, or rolled back together on any exception.
    ''' </summary>
    Protected Sub 登録ボタン_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 登録ボタン.Click

        Dim q As New OdbcDbIf

        ' w_Updchk(8) declares nine elements, indices 0 to 8, matching the nine-element copies
        ' below.
        Dim w_Updchk(8) As String
        Dim w_BasenameMethod As String
        ' The method name is captured by reflection for the error log entry and the alert title.
        w_BasenameMethod = System.Reflection.MethodBase.GetCurrentMethod().Name

        ' When Gamen_Check returns False, the handler ends before any snapshot, connection or
        ' transaction is made.
        If Gamen_Check() = False Then
            Exit Sub
        End If

        ' The snapshot is taken before the Try, so the catch block can restore gupdchk to its
        ' pre-save contents. gupdchk needs at least nine elements, or Array.Copy throws here,
        ' outside the error handling.
        Array.Copy(gupdchk, w_Updchk, 9)

        Try
            ' Connect and BeginTransaction sit inside the Try, so a connection failure is logged
            ' and shown like any other error, and the Finally still calls Disconnect.
            q.Connect("kokuho", "kokuho", "kokuho", -1)
            q.BeginTransaction()

            'データ登録処理
            Call Data_Update(q)

            ' ClsKousin receives the open connection and the three page fields before 基024F1続更(0)
            ' runs. Its work therefore shares the transaction begun above and is undone by the
            ' same rollback.
            Dim k As New ClsKousin(q)
            k.gﾈﾝﾄﾞ = Me.gﾈﾝﾄﾞ
            k.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = Me.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
            k.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = Me.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
            k.基024F1続更(0)

            ' Data_Set runs after the ClsKousin step and before the commit, on the same connection
            ' q.
            Call Data_Set(q)

            ' After the commit, 戻るボタン.OnClientClick is cleared. 戻るボタン_Click treats an empty value
            ' as the completion path rather than the cancel path.
            q.CommitTransaction()
            戻るボタン.OnClientClick = ""
            Call JMsgBox("データ登録", "入力したデータを登録しました。")
            戻るボタン.Focus()

        Catch ex As Exception
            ' Restores gupdchk from the snapshot and empties element 0, the new-token slot, then
            ' stores the array in Session("UpdChk"). The next attempt starts from the old expected
            ' tokens, with no new token carried over.
            Array.Copy(w_Updchk, gupdchk, 9)
            gupdchk(0) = String.Empty
            Session("UpdChk") = gupdchk
            ' Rollback undoes the work done through q in this attempt, including any statement
            ' that succeeded before the failure.
            q.RollbackTransaction()
            Dim w_IpAddress As String = System.Web.HttpContext.Current.Request.UserHostAddress
            Dim w_Browser As String = Request.Browser.Browser + Request.Browser.Version
            ' The log entry records the client address, the browser name joined with its version,
            ' guserid, the page name, this method's name, and the exception's source and message,
            ' in the order cm.ErrorLogMessageFormat places them.
            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, w_IpAddress, w_Browser, guserid, "基024F1続画", w_BasenameMethod, ex.Source, ex.Message))
            ' The exception message is shown in an alert; JMsgBox strips quotes and line breaks
            ' from it first.
            Call JMsgBox(w_BasenameMethod, ex.Message)
        Finally
            ' Disconnect runs after both success and failure.
            q.Disconnect()
        End Try

    End Sub


    Protected Sub 仕様ボタン_Click(ByVal sender As Object, ByVal e As EventArgs) Handles 仕様ボタン.Click
        ' Opens a PDF whose name is built from gﾈﾝﾄﾞ formatted as "yyyy", in a browser window
        ' named 計算式表示. The "yyyy" format requires gﾈﾝﾄﾞ to be a date value.
        Call Window_Open("PDF/K020401FN_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")

    End Sub

    Protected Sub 戻るボタン_Click(ByVal sender As Object, ByVal e As EventArgs) Handles 戻るボタン.Click

        ' When pm.gLock is 1, the user is redirected at once. Response.Redirect with a single
        ' argument ends the response, so neither the ClsKan step nor either log entry runs.
        If pm.gLock = 1 Then
            If gmenu = "" Then
                Response.Redirect("基menu1.aspx")
            Else
                Response.Redirect(gmenu)
            End If
        End If

        ' A successful save clears this value. An empty value takes the completion path:
        ' ClsKan.基S画 runs with the three page fields and fixed arguments, and the log entry
        ' carries the plain label. Otherwise, the logged label ends with (キャンセル).
        If 戻るボタン.OnClientClick = "" Then
            Dim k As New ClsKan
            k.基S画(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, 0, 0, 1, 299)
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "入力処理（様式２－４号附表（その１）続き）", "")
        Else
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "入力処理（様式２－４号附表（その１）続き）（キャンセル）", "")
        End If

        ' Both paths end by redirecting to gmenu when it is set, and otherwise to the default menu
        ' page.
        If gmenu = "" Then
            Response.Redirect("基MENU1.aspx")
        Else
            Response.Redirect(gmenu)
        End If
    End Sub

    ''' <summary>
    ''' Registers a startup script that calls window.open for pName, using pTitle as the window
    ''' name, so a second call with the same pTitle targets the same named window.
    ''' </summary>
    Private Sub Window_Open(ByVal pName As String, Optional pTitle As String = "印刷画面")
        Dim w_rnd As New System.Random
        Dim w_Script As String
        ' RegisterStartupScript ignores a script whose type and key were already registered, so
        ' each call uses a random key. Next(99999) yields 0 to 99998, formatted to five digits;
        ' for example, 42 gives "Key00042".
        Dim w_key As Integer = w_rnd.Next(99999)
        w_Script = "<script type='text/javascript'>window.open('" & pName & "','" & pTitle & "','scrollbars=yes,left=0,top=0,resizable=yes,width=900,height=750')</script>"
        ClientScript.RegisterStartupScript(Me.GetType(), "Key" & w_key.ToString("00000"), w_Script)
    End Sub
    ''' <summary>
    ''' Shows an alert with pMsg1 and pMsg2 on two lines, through a script block registered under
    ''' the fixed key "Mess1". ClientScript ignores a repeat of the same type and key, so only the
    ''' first message registered in a request appears.
    ''' </summary>
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)


        ' Removing CR, LF, single quotes and double quotes keeps pMsg2 from ending the JavaScript
        ' string literal or splitting it across lines; for example, "It's done" plus CR LF becomes
        ' "Its done". pMsg1 is inserted unchanged.
        pMsg2 = pMsg2.Replace(vbCr, "").Replace(vbLf, "").Replace("'", "").Replace(Chr(34), "")

        ' The "\n" here is the two characters backslash and n in the VB string, which JavaScript
        ' reads as a line break inside the alert text.
        Dim W_Script As String = "<script type='text/javascript'>alert('" & pMsg1 &
                                       "\n" & pMsg2 & "'); </script>"

        ClientScript.RegisterClientScriptBlock(Me.GetType(), "Mess1", W_Script)

    End Sub


End Class
