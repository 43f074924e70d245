' Turns the values typed on a data-entry page into three SQL UPDATE statements and handles the
' page's check, register, spec and back buttons. The three builders share one shape: they parse
' each numeric box with Decimal.Parse, pass the few text boxes through cm.SanitizeSQL, and match
' the row by year, prefecture number and insurer number plus an UPDCHK value. The register handler
' calls Gamen_Check first and then takes a copy of the shared gupdchk array. Inside one
' transaction it runs Data_Update, ClsKousin.基024F1更 and Data_Set, then commits. On any exception
' it puts gupdchk back, clears its first element, stores it in Session and rolls back. The back
' handler reads whether the register button's handler cleared the back button's OnClientClick to
' decide which completion log to write.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Reflection

Partial Public Class 基024F1画
    Inherits System.Web.UI.Page

    ' 様式24HF01
    Private Function Sql_Update_Set_01() As String

        ' The function's own name serves as the result variable, so each += extends the returned
        ' text; only the first SET clause lacks a leading comma.
        Sql_Update_Set_01 = "UPDATE 様式24HF01 SET "

        ' Decimal.Parse throws on blank or non-numeric text, so one empty box stops the whole
        ' statement from being built; the parsed value goes in unquoted as a numeric literal, e.g.
        ' "1,234" parses to 1234 and is written as 1234.
        Sql_Update_Set_01 += " H01301 =  " + Decimal.Parse(H01301.Text).ToString()
        Sql_Update_Set_01 += ",H01401 =  " + Decimal.Parse(H01401.Text).ToString()
        Sql_Update_Set_01 += ",H01501 =  " + Decimal.Parse(H01501.Text).ToString()
        Sql_Update_Set_01 += ",H01601 =  " + Decimal.Parse(H01601.Text).ToString()
        Sql_Update_Set_01 += ",H01701 =  " + Decimal.Parse(H01701.Text).ToString()
        Sql_Update_Set_01 += ",H01801 =  " + Decimal.Parse(H01801.Text).ToString()
        Sql_Update_Set_01 += ",H01901 =  " + Decimal.Parse(H01901.Text).ToString()
        Sql_Update_Set_01 += ",H02001 =  " + Decimal.Parse(H02001.Text).ToString()
        ' SET clauses may come in any order, so the 11 and 12 columns following the 20 column
        ' changes nothing in the result.
        Sql_Update_Set_01 += ",H01101 =  " + Decimal.Parse(H01101.Text).ToString()
        Sql_Update_Set_01 += ",H01201 =  " + Decimal.Parse(H01201.Text).ToString()
        Sql_Update_Set_01 += ",H02201 =  " + Decimal.Parse(H02201.Text).ToString()
        ' The H010 columns are the only text columns in this table: they are not parsed but pass
        ' through cm.SanitizeSQL and are wrapped in single quotes.
        Sql_Update_Set_01 += ",H01001 = '" + cm.SanitizeSQL(H01001.Text) + "'"
        Sql_Update_Set_01 += ",H04101 =  " + Decimal.Parse(H04101.Text).ToString()
        Sql_Update_Set_01 += ",H01302 =  " + Decimal.Parse(H01302.Text).ToString()
        Sql_Update_Set_01 += ",H01402 =  " + Decimal.Parse(H01402.Text).ToString()
        Sql_Update_Set_01 += ",H01502 =  " + Decimal.Parse(H01502.Text).ToString()
        Sql_Update_Set_01 += ",H01602 =  " + Decimal.Parse(H01602.Text).ToString()
        Sql_Update_Set_01 += ",H01702 =  " + Decimal.Parse(H01702.Text).ToString()
        Sql_Update_Set_01 += ",H01802 =  " + Decimal.Parse(H01802.Text).ToString()
        Sql_Update_Set_01 += ",H01902 =  " + Decimal.Parse(H01902.Text).ToString()
        Sql_Update_Set_01 += ",H02002 =  " + Decimal.Parse(H02002.Text).ToString()
        Sql_Update_Set_01 += ",H01102 =  " + Decimal.Parse(H01102.Text).ToString()
        Sql_Update_Set_01 += ",H01202 =  " + Decimal.Parse(H01202.Text).ToString()
        Sql_Update_Set_01 += ",H02202 =  " + Decimal.Parse(H02202.Text).ToString()
        Sql_Update_Set_01 += ",H01002 = '" + cm.SanitizeSQL(H01002.Text) + "'"
        Sql_Update_Set_01 += ",H04102 =  " + Decimal.Parse(H04102.Text).ToString()
        Sql_Update_Set_01 += ",H01303 =  " + Decimal.Parse(H01303.Text).ToString()
        Sql_Update_Set_01 += ",H01403 =  " + Decimal.Parse(H01403.Text).ToString()
        Sql_Update_Set_01 += ",H01503 =  " + Decimal.Parse(H01503.Text).ToString()
        Sql_Update_Set_01 += ",H01603 =  " + Decimal.Parse(H01603.Text).ToString()
        Sql_Update_Set_01 += ",H01703 =  " + Decimal.Parse(H01703.Text).ToString()
        Sql_Update_Set_01 += ",H01803 =  " + Decimal.Parse(H01803.Text).ToString()
        Sql_Update_Set_01 += ",H01903 =  " + Decimal.Parse(H01903.Text).ToString()
        Sql_Update_Set_01 += ",H02003 =  " + Decimal.Parse(H02003.Text).ToString()
        Sql_Update_Set_01 += ",H01103 =  " + Decimal.Parse(H01103.Text).ToString()
        Sql_Update_Set_01 += ",H01203 =  " + Decimal.Parse(H01203.Text).ToString()
        Sql_Update_Set_01 += ",H02203 =  " + Decimal.Parse(H02203.Text).ToString()
        Sql_Update_Set_01 += ",H01003 = '" + cm.SanitizeSQL(H01003.Text) + "'"
        Sql_Update_Set_01 += ",H04103 =  " + Decimal.Parse(H04103.Text).ToString()
        Sql_Update_Set_01 += ",H01304 =  " + Decimal.Parse(H01304.Text).ToString()
        Sql_Update_Set_01 += ",H01404 =  " + Decimal.Parse(H01404.Text).ToString()
        Sql_Update_Set_01 += ",H01504 =  " + Decimal.Parse(H01504.Text).ToString()
        Sql_Update_Set_01 += ",H01604 =  " + Decimal.Parse(H01604.Text).ToString()
        Sql_Update_Set_01 += ",H01704 =  " + Decimal.Parse(H01704.Text).ToString()
        Sql_Update_Set_01 += ",H01804 =  " + Decimal.Parse(H01804.Text).ToString()
        Sql_Update_Set_01 += ",H01904 =  " + Decimal.Parse(H01904.Text).ToString()
        Sql_Update_Set_01 += ",H02004 =  " + Decimal.Parse(H02004.Text).ToString()
        Sql_Update_Set_01 += ",H01104 =  " + Decimal.Parse(H01104.Text).ToString()
        Sql_Update_Set_01 += ",H01204 =  " + Decimal.Parse(H01204.Text).ToString()
        Sql_Update_Set_01 += ",H02204 =  " + Decimal.Parse(H02204.Text).ToString()
        Sql_Update_Set_01 += ",H01004 = '" + cm.SanitizeSQL(H01004.Text) + "'"
        Sql_Update_Set_01 += ",H04104 =  " + Decimal.Parse(H04104.Text).ToString()
        ' The I-suffixed columns follow the same numeric rule as the row-numbered ones, so each of
        ' their boxes must also hold a parseable number.
        Sql_Update_Set_01 += ",H013I =  " + Decimal.Parse(H013I.Text).ToString()
        Sql_Update_Set_01 += ",H014I =  " + Decimal.Parse(H014I.Text).ToString()
        Sql_Update_Set_01 += ",H015I =  " + Decimal.Parse(H015I.Text).ToString()
        Sql_Update_Set_01 += ",H016I =  " + Decimal.Parse(H016I.Text).ToString()
        Sql_Update_Set_01 += ",H017I =  " + Decimal.Parse(H017I.Text).ToString()
        Sql_Update_Set_01 += ",H018I =  " + Decimal.Parse(H018I.Text).ToString()
        Sql_Update_Set_01 += ",H019I =  " + Decimal.Parse(H019I.Text).ToString()
        Sql_Update_Set_01 += ",H020I =  " + Decimal.Parse(H020I.Text).ToString()
        Sql_Update_Set_01 += ",H011I =  " + Decimal.Parse(H011I.Text).ToString()
        Sql_Update_Set_01 += ",H012I =  " + Decimal.Parse(H012I.Text).ToString()
        Sql_Update_Set_01 += ",H022I =  " + Decimal.Parse(H022I.Text).ToString()
        ' The key columns are also rewritten from the TCD and HCD boxes, while the WHERE clause
        ' finds the row through the page globals, so editing TCD or HCD changes the key of the
        ' matched row.
        Sql_Update_Set_01 += ",都道府県番号 =  " + Decimal.Parse(TCD.Text).ToString()
        Sql_Update_Set_01 += ",保険者番号 =  " + Decimal.Parse(HCD.Text).ToString()
        ' 省令8条 is a text column filled from the 算定省令 box, quoted the same way as the H010 columns.
        Sql_Update_Set_01 += ",省令8条 = '" + cm.SanitizeSQL(算定省令.Text) + "'"
        'gupdchk共通項目設定
        Sql_Update_Set_01 += ",UPDCHK = '" + gupdchk(0) + "'"

        ' The year is compared as a quoted string, while the prefecture and insurer numbers are
        ' compared as unquoted numbers.
        Sql_Update_Set_01 += "  where 年度 =  '" + gﾈﾝﾄﾞ + "'   and   都道府県番号 =  " + gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString + "   and   保険者番号 =  " + gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString
        ' The row matches only if its UPDCHK still equals gupdchk(1), the value expected for this
        ' table, and the SET writes gupdchk(0); a row whose UPDCHK has changed in the meantime
        ' leaves this UPDATE affecting zero rows rather than raising an error.
        Sql_Update_Set_01 += " AND UPDCHK = '" + gupdchk(1) + "';"     'gupdchk画面設定項目

    End Function

    ' 様式24HF012
    Private Function Sql_Update_Set_02() As String

        ' The second table follows the same pattern, with every SET column numeric and no quoted
        ' text columns.
        Sql_Update_Set_02 = "UPDATE 様式24HF012 SET "

        ' Each box must hold a parseable number; one blank field makes Decimal.Parse throw before
        ' any SQL is returned.
        Sql_Update_Set_02 += " H02301 =  " + Decimal.Parse(H02301.Text).ToString()
        Sql_Update_Set_02 += ",H02401 =  " + Decimal.Parse(H02401.Text).ToString()
        Sql_Update_Set_02 += ",H02501 =  " + Decimal.Parse(H02501.Text).ToString()
        Sql_Update_Set_02 += ",H02601 =  " + Decimal.Parse(H02601.Text).ToString()
        Sql_Update_Set_02 += ",H05301 =  " + Decimal.Parse(H05301.Text).ToString()
        Sql_Update_Set_02 += ",H05401 =  " + Decimal.Parse(H05401.Text).ToString()
        Sql_Update_Set_02 += ",H05501 =  " + Decimal.Parse(H05501.Text).ToString()
        Sql_Update_Set_02 += ",H05601 =  " + Decimal.Parse(H05601.Text).ToString()
        Sql_Update_Set_02 += ",H05701 =  " + Decimal.Parse(H05701.Text).ToString()
        Sql_Update_Set_02 += ",H05801 =  " + Decimal.Parse(H05801.Text).ToString()
        Sql_Update_Set_02 += ",H05901 =  " + Decimal.Parse(H05901.Text).ToString()
        Sql_Update_Set_02 += ",H06001 =  " + Decimal.Parse(H06001.Text).ToString()
        Sql_Update_Set_02 += ",H06301 =  " + Decimal.Parse(H06301.Text).ToString()
        Sql_Update_Set_02 += ",H06401 =  " + Decimal.Parse(H06401.Text).ToString()
        Sql_Update_Set_02 += ",H06501 =  " + Decimal.Parse(H06501.Text).ToString()
        Sql_Update_Set_02 += ",H06601 =  " + Decimal.Parse(H06601.Text).ToString()
        Sql_Update_Set_02 += ",H02302 =  " + Decimal.Parse(H02302.Text).ToString()
        Sql_Update_Set_02 += ",H02402 =  " + Decimal.Parse(H02402.Text).ToString()
        Sql_Update_Set_02 += ",H02502 =  " + Decimal.Parse(H02502.Text).ToString()
        Sql_Update_Set_02 += ",H02602 =  " + Decimal.Parse(H02602.Text).ToString()
        Sql_Update_Set_02 += ",H05302 =  " + Decimal.Parse(H05302.Text).ToString()
        Sql_Update_Set_02 += ",H05402 =  " + Decimal.Parse(H05402.Text).ToString()
        Sql_Update_Set_02 += ",H05502 =  " + Decimal.Parse(H05502.Text).ToString()
        Sql_Update_Set_02 += ",H05602 =  " + Decimal.Parse(H05602.Text).ToString()
        Sql_Update_Set_02 += ",H05702 =  " + Decimal.Parse(H05702.Text).ToString()
        Sql_Update_Set_02 += ",H05802 =  " + Decimal.Parse(H05802.Text).ToString()
        Sql_Update_Set_02 += ",H05902 =  " + Decimal.Parse(H05902.Text).ToString()
        Sql_Update_Set_02 += ",H06002 =  " + Decimal.Parse(H06002.Text).ToString()
        Sql_Update_Set_02 += ",H06302 =  " + Decimal.Parse(H06302.Text).ToString()
        Sql_Update_Set_02 += ",H06402 =  " + Decimal.Parse(H06402.Text).ToString()
        Sql_Update_Set_02 += ",H06502 =  " + Decimal.Parse(H06502.Text).ToString()
        Sql_Update_Set_02 += ",H06602 =  " + Decimal.Parse(H06602.Text).ToString()
        Sql_Update_Set_02 += ",H02303 =  " + Decimal.Parse(H02303.Text).ToString()
        Sql_Update_Set_02 += ",H02403 =  " + Decimal.Parse(H02403.Text).ToString()
        Sql_Update_Set_02 += ",H02503 =  " + Decimal.Parse(H02503.Text).ToString()
        Sql_Update_Set_02 += ",H02603 =  " + Decimal.Parse(H02603.Text).ToString()
        Sql_Update_Set_02 += ",H05303 =  " + Decimal.Parse(H05303.Text).ToString()
        Sql_Update_Set_02 += ",H05403 =  " + Decimal.Parse(H05403.Text).ToString()
        Sql_Update_Set_02 += ",H05503 =  " + Decimal.Parse(H05503.Text).ToString()
        Sql_Update_Set_02 += ",H05603 =  " + Decimal.Parse(H05603.Text).ToString()
        Sql_Update_Set_02 += ",H05703 =  " + Decimal.Parse(H05703.Text).ToString()
        Sql_Update_Set_02 += ",H05803 =  " + Decimal.Parse(H05803.Text).ToString()
        Sql_Update_Set_02 += ",H05903 =  " + Decimal.Parse(H05903.Text).ToString()
        Sql_Update_Set_02 += ",H06003 =  " + Decimal.Parse(H06003.Text).ToString()
        Sql_Update_Set_02 += ",H06303 =  " + Decimal.Parse(H06303.Text).ToString()
        Sql_Update_Set_02 += ",H06403 =  " + Decimal.Parse(H06403.Text).ToString()
        Sql_Update_Set_02 += ",H06503 =  " + Decimal.Parse(H06503.Text).ToString()
        Sql_Update_Set_02 += ",H06603 =  " + Decimal.Parse(H06603.Text).ToString()
        Sql_Update_Set_02 += ",H02304 =  " + Decimal.Parse(H02304.Text).ToString()
        Sql_Update_Set_02 += ",H02404 =  " + Decimal.Parse(H02404.Text).ToString()
        Sql_Update_Set_02 += ",H02504 =  " + Decimal.Parse(H02504.Text).ToString()
        Sql_Update_Set_02 += ",H02604 =  " + Decimal.Parse(H02604.Text).ToString()
        Sql_Update_Set_02 += ",H05304 =  " + Decimal.Parse(H05304.Text).ToString()
        Sql_Update_Set_02 += ",H05404 =  " + Decimal.Parse(H05404.Text).ToString()
        Sql_Update_Set_02 += ",H05504 =  " + Decimal.Parse(H05504.Text).ToString()
        Sql_Update_Set_02 += ",H05604 =  " + Decimal.Parse(H05604.Text).ToString()
        Sql_Update_Set_02 += ",H05704 =  " + Decimal.Parse(H05704.Text).ToString()
        Sql_Update_Set_02 += ",H05804 =  " + Decimal.Parse(H05804.Text).ToString()
        Sql_Update_Set_02 += ",H05904 =  " + Decimal.Parse(H05904.Text).ToString()
        Sql_Update_Set_02 += ",H06004 =  " + Decimal.Parse(H06004.Text).ToString()
        Sql_Update_Set_02 += ",H06304 =  " + Decimal.Parse(H06304.Text).ToString()
        Sql_Update_Set_02 += ",H06404 =  " + Decimal.Parse(H06404.Text).ToString()
        Sql_Update_Set_02 += ",H06504 =  " + Decimal.Parse(H06504.Text).ToString()
        Sql_Update_Set_02 += ",H06604 =  " + Decimal.Parse(H06604.Text).ToString()
        ' Like the other I-suffixed columns, these parse the same way and appear in the statement
        ' in a different order from the screen's column groups, which does not affect the UPDATE.
        Sql_Update_Set_02 += ",H024I =  " + Decimal.Parse(H024I.Text).ToString()
        Sql_Update_Set_02 += ",H025I =  " + Decimal.Parse(H025I.Text).ToString()
        Sql_Update_Set_02 += ",H023I =  " + Decimal.Parse(H023I.Text).ToString()
        Sql_Update_Set_02 += ",H026I =  " + Decimal.Parse(H026I.Text).ToString()
        Sql_Update_Set_02 += ",H053I =  " + Decimal.Parse(H053I.Text).ToString()
        Sql_Update_Set_02 += ",H054I =  " + Decimal.Parse(H054I.Text).ToString()
        Sql_Update_Set_02 += ",H055I =  " + Decimal.Parse(H055I.Text).ToString()
        Sql_Update_Set_02 += ",H056I =  " + Decimal.Parse(H056I.Text).ToString()
        Sql_Update_Set_02 += ",H057I =  " + Decimal.Parse(H057I.Text).ToString()
        Sql_Update_Set_02 += ",H058I =  " + Decimal.Parse(H058I.Text).ToString()
        Sql_Update_Set_02 += ",H059I =  " + Decimal.Parse(H059I.Text).ToString()
        Sql_Update_Set_02 += ",H060I =  " + Decimal.Parse(H060I.Text).ToString()
        Sql_Update_Set_02 += ",H063I =  " + Decimal.Parse(H063I.Text).ToString()
        Sql_Update_Set_02 += ",H064I =  " + Decimal.Parse(H064I.Text).ToString()
        Sql_Update_Set_02 += ",H065I =  " + Decimal.Parse(H065I.Text).ToString()
        Sql_Update_Set_02 += ",H066I =  " + Decimal.Parse(H066I.Text).ToString()
        'gupdchk共通項目設定
        Sql_Update_Set_02 += ",UPDCHK = '" + gupdchk(0) + "'"

        ' The WHERE key is the same as in the first builder, so all three statements target the
        ' same year, prefecture and insurer.
        Sql_Update_Set_02 += "  where 年度 =  '" + gﾈﾝﾄﾞ + "'   and   都道府県番号 =  " + gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString + "   and   保険者番号 =  " + gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString
        ' This table's expected UPDCHK is gupdchk(2), so each table carries its own concurrency
        ' value while all three write the shared gupdchk(0).
        Sql_Update_Set_02 += " AND UPDCHK = '" + gupdchk(2) + "';"     'gupdchk画面設定項目

    End Function

    ' 様式24HF013
    Private Function Sql_Update_Set_03() As String

        ' The third table repeats the pattern with only numeric columns.
        Sql_Update_Set_03 = "UPDATE 様式24HF013 SET "

        ' Any blank or non-numeric box here throws FormatException out of the builder to whatever
        ' caller requested the statement.
        Sql_Update_Set_03 += " H03701 =  " + Decimal.Parse(H03701.Text).ToString()
        Sql_Update_Set_03 += ",H03801 =  " + Decimal.Parse(H03801.Text).ToString()
        Sql_Update_Set_03 += ",H03901 =  " + Decimal.Parse(H03901.Text).ToString()
        Sql_Update_Set_03 += ",H04001 =  " + Decimal.Parse(H04001.Text).ToString()
        Sql_Update_Set_03 += ",H09301 =  " + Decimal.Parse(H09301.Text).ToString()
        Sql_Update_Set_03 += ",H09401 =  " + Decimal.Parse(H09401.Text).ToString()
        Sql_Update_Set_03 += ",H09501 =  " + Decimal.Parse(H09501.Text).ToString()
        Sql_Update_Set_03 += ",H09601 =  " + Decimal.Parse(H09601.Text).ToString()
        Sql_Update_Set_03 += ",H07701 =  " + Decimal.Parse(H07701.Text).ToString()
        Sql_Update_Set_03 += ",H07801 =  " + Decimal.Parse(H07801.Text).ToString()
        Sql_Update_Set_03 += ",H07901 =  " + Decimal.Parse(H07901.Text).ToString()
        Sql_Update_Set_03 += ",H08001 =  " + Decimal.Parse(H08001.Text).ToString()
        Sql_Update_Set_03 += ",H11301 =  " + Decimal.Parse(H11301.Text).ToString()
        Sql_Update_Set_03 += ",H11401 =  " + Decimal.Parse(H11401.Text).ToString()
        Sql_Update_Set_03 += ",H11501 =  " + Decimal.Parse(H11501.Text).ToString()
        Sql_Update_Set_03 += ",H11601 =  " + Decimal.Parse(H11601.Text).ToString()
        Sql_Update_Set_03 += ",H03702 =  " + Decimal.Parse(H03702.Text).ToString()
        Sql_Update_Set_03 += ",H03802 =  " + Decimal.Parse(H03802.Text).ToString()
        Sql_Update_Set_03 += ",H03902 =  " + Decimal.Parse(H03902.Text).ToString()
        Sql_Update_Set_03 += ",H04002 =  " + Decimal.Parse(H04002.Text).ToString()
        Sql_Update_Set_03 += ",H09302 =  " + Decimal.Parse(H09302.Text).ToString()
        Sql_Update_Set_03 += ",H09402 =  " + Decimal.Parse(H09402.Text).ToString()
        Sql_Update_Set_03 += ",H09502 =  " + Decimal.Parse(H09502.Text).ToString()
        Sql_Update_Set_03 += ",H09602 =  " + Decimal.Parse(H09602.Text).ToString()
        Sql_Update_Set_03 += ",H07702 =  " + Decimal.Parse(H07702.Text).ToString()
        Sql_Update_Set_03 += ",H07802 =  " + Decimal.Parse(H07802.Text).ToString()
        Sql_Update_Set_03 += ",H07902 =  " + Decimal.Parse(H07902.Text).ToString()
        Sql_Update_Set_03 += ",H08002 =  " + Decimal.Parse(H08002.Text).ToString()
        Sql_Update_Set_03 += ",H11302 =  " + Decimal.Parse(H11302.Text).ToString()
        Sql_Update_Set_03 += ",H11402 =  " + Decimal.Parse(H11402.Text).ToString()
        Sql_Update_Set_03 += ",H11502 =  " + Decimal.Parse(H11502.Text).ToString()
        Sql_Update_Set_03 += ",H11602 =  " + Decimal.Parse(H11602.Text).ToString()
        Sql_Update_Set_03 += ",H03703 =  " + Decimal.Parse(H03703.Text).ToString()
        Sql_Update_Set_03 += ",H03803 =  " + Decimal.Parse(H03803.Text).ToString()
        Sql_Update_Set_03 += ",H03903 =  " + Decimal.Parse(H03903.Text).ToString()
        Sql_Update_Set_03 += ",H04003 =  " + Decimal.Parse(H04003.Text).ToString()
        Sql_Update_Set_03 += ",H09303 =  " + Decimal.Parse(H09303.Text).ToString()
        Sql_Update_Set_03 += ",H09403 =  " + Decimal.Parse(H09403.Text).ToString()
        Sql_Update_Set_03 += ",H09503 =  " + Decimal.Parse(H09503.Text).ToString()
        Sql_Update_Set_03 += ",H09603 =  " + Decimal.Parse(H09603.Text).ToString()
        Sql_Update_Set_03 += ",H07703 =  " + Decimal.Parse(H07703.Text).ToString()
        Sql_Update_Set_03 += ",H07803 =  " + Decimal.Parse(H07803.Text).ToString()
        Sql_Update_Set_03 += ",H07903 =  " + Decimal.Parse(H07903.Text).ToString()
        Sql_Update_Set_03 += ",H08003 =  " + Decimal.Parse(H08003.Text).ToString()
        Sql_Update_Set_03 += ",H11303 =  " + Decimal.Parse(H11303.Text).ToString()
        Sql_Update_Set_03 += ",H11403 =  " + Decimal.Parse(H11403.Text).ToString()
        Sql_Update_Set_03 += ",H11503 =  " + Decimal.Parse(H11503.Text).ToString()
        Sql_Update_Set_03 += ",H11603 =  " + Decimal.Parse(H11603.Text).ToString()
        Sql_Update_Set_03 += ",H03704 =  " + Decimal.Parse(H03704.Text).ToString()
        Sql_Update_Set_03 += ",H03804 =  " + Decimal.Parse(H03804.Text).ToString()
        Sql_Update_Set_03 += ",H03904 =  " + Decimal.Parse(H03904.Text).ToString()
        Sql_Update_Set_03 += ",H04004 =  " + Decimal.Parse(H04004.Text).ToString()
        Sql_Update_Set_03 += ",H09304 =  " + Decimal.Parse(H09304.Text).ToString()
        Sql_Update_Set_03 += ",H09404 =  " + Decimal.Parse(H09404.Text).ToString()
        Sql_Update_Set_03 += ",H09504 =  " + Decimal.Parse(H09504.Text).ToString()
        Sql_Update_Set_03 += ",H09604 =  " + Decimal.Parse(H09604.Text).ToString()
        Sql_Update_Set_03 += ",H07704 =  " + Decimal.Parse(H07704.Text).ToString()
        Sql_Update_Set_03 += ",H07804 =  " + Decimal.Parse(H07804.Text).ToString()
        Sql_Update_Set_03 += ",H07904 =  " + Decimal.Parse(H07904.Text).ToString()
        Sql_Update_Set_03 += ",H08004 =  " + Decimal.Parse(H08004.Text).ToString()
        Sql_Update_Set_03 += ",H11304 =  " + Decimal.Parse(H11304.Text).ToString()
        Sql_Update_Set_03 += ",H11404 =  " + Decimal.Parse(H11404.Text).ToString()
        Sql_Update_Set_03 += ",H11504 =  " + Decimal.Parse(H11504.Text).ToString()
        Sql_Update_Set_03 += ",H11604 =  " + Decimal.Parse(H11604.Text).ToString()
        ' The I-suffixed columns close out the numeric SET list before the shared UPDCHK clause is
        ' added.
        Sql_Update_Set_03 += ",H037I =  " + Decimal.Parse(H037I.Text).ToString()
        Sql_Update_Set_03 += ",H038I =  " + Decimal.Parse(H038I.Text).ToString()
        Sql_Update_Set_03 += ",H039I =  " + Decimal.Parse(H039I.Text).ToString()
        Sql_Update_Set_03 += ",H040I =  " + Decimal.Parse(H040I.Text).ToString()
        Sql_Update_Set_03 += ",H093I =  " + Decimal.Parse(H093I.Text).ToString()
        Sql_Update_Set_03 += ",H094I =  " + Decimal.Parse(H094I.Text).ToString()
        Sql_Update_Set_03 += ",H095I =  " + Decimal.Parse(H095I.Text).ToString()
        Sql_Update_Set_03 += ",H096I =  " + Decimal.Parse(H096I.Text).ToString()
        Sql_Update_Set_03 += ",H077I =  " + Decimal.Parse(H077I.Text).ToString()
        Sql_Update_Set_03 += ",H078I =  " + Decimal.Parse(H078I.Text).ToString()
        Sql_Update_Set_03 += ",H079I =  " + Decimal.Parse(H079I.Text).ToString()
        Sql_Update_Set_03 += ",H080I =  " + Decimal.Parse(H080I.Text).ToString()
        Sql_Update_Set_03 += ",H113I =  " + Decimal.Parse(H113I.Text).ToString()
        Sql_Update_Set_03 += ",H114I =  " + Decimal.Parse(H114I.Text).ToString()
        Sql_Update_Set_03 += ",H115I =  " + Decimal.Parse(H115I.Text).ToString()
        Sql_Update_Set_03 += ",H116I =  " + Decimal.Parse(H116I.Text).ToString()
        'gupdchk共通項目設定
        Sql_Update_Set_03 += ",UPDCHK = '" + gupdchk(0) + "'"

        ' The row key matches the other two builders, keeping all three updates on a single record
        ' set.
        Sql_Update_Set_03 += "  where 年度 =  '" + gﾈﾝﾄﾞ + "'   and   都道府県番号 =  " + gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString + "   and   保険者番号 =  " + gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString
        ' gupdchk(3) is the expected UPDCHK for this table; together the builders read elements 0
        ' through 3 of the shared array.
        Sql_Update_Set_03 += " AND UPDCHK = '" + gupdchk(3) + "';"     'gupdchk画面設定項目

    End Function

#Region "イベント振り分け"

    'チェックボタン押下処理
    Protected Sub ﾁｪｯｸボタン_Click(sender As Object, e As EventArgs) Handles ﾁｪｯｸボタン.Click
        ' The check button only validates through Data_Check and opens no database connection.
        Data_Check()
    End Sub

    '登録ボタン押下処理
    Protected Sub 登録ボタン_Click(sender As Object, e As EventArgs) Handles 登録ボタン.Click

        ' The connection object is created before the Gamen_Check test, but Connect is called only
        ' when that check passes.
        Dim objDB As New OdbcDbIf
        ' Declaring the array with upper bound 8 gives it 9 elements, indices 0 to 8, which
        ' matches the count of 9 passed to Array.Copy in both directions.
        Dim strUpdChk(8) As String
        ' Reflection supplies the name 登録ボタン_Click, which later serves as the log entry's
        ' transaction name and as the alert title.
        Dim strTrn As String = System.Reflection.MethodBase.GetCurrentMethod().Name

        ' When Gamen_Check returns False the handler does nothing else: no connection, no message
        ' from this method.
        If Gamen_Check() = True Then
            ' This copy is taken before any update may change gupdchk, so the Catch block can
            ' restore the values the page held before the attempt.
            Array.Copy(gupdchk, strUpdChk, 9)

            Try

                ' Connecting inside the Try sends a connection failure to the same logging and
                ' alert path, and the Finally block always calls Disconnect.
                objDB.Connect("kokuho", "kokuho", "YOUR_DB_PASSWORD", -1)

                ' Data_Update, the ClsKousin call and Data_Set all run on this one transaction, so
                ' the commit happens only if all three succeed.
                objDB.BeginTransaction()

                ' Data_Update receives the open connection and runs before the recalculation
                ' below.
                Data_Update(objDB)

                ' ClsKousin gets the same connected objDB, so its writes belong to the open
                ' transaction and are rolled back with it on failure.
                Dim obj As New ClsKousin(objDB)                                         'クラスに対してログインしているDbIfを渡してインスタンス生成
                ' The year, prefecture number and insurer number are copied onto the object before
                ' 基024F1更 is called, so it works on the same record as the page.
                obj.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ                                                       '年度
                obj.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ                               '都道府県番号
                obj.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ                                     '保険者番号
                obj.基024F1更(0)

                ' Data_Set receives the same connection after the update and recalculation steps.
                Data_Set(objDB)

                ' Once the commit succeeds, an empty OnClientClick on the back button marks the
                ' page as saved; 戻るボタン_Click checks this emptiness to choose the completion path.
                objDB.CommitTransaction()
                戻るボタン.OnClientClick = ""

                ' JMsgBox registers an alert for the page that is returned to the browser, telling
                ' the user the data was saved.
                JMsgBox("データ登録", "入力したデータを登録しました。")

                '戻るボタンにフォーカス移動
                戻るボタン.Focus()

            Catch ex As Exception

                ' gupdchk is restored from the snapshot, so values changed during the failed
                ' attempt do not survive.
                Array.Copy(strUpdChk, gupdchk, 9)
                ' Only the first element, the value the UPDATE statements write into UPDCHK, is
                ' cleared after the restore.
                gupdchk(0) = String.Empty
                ' The restored array is written back to Session under "UpdChk", so later requests
                ' see the rolled-back state.
                Session("UpdChk") = gupdchk
                objDB.RollbackTransaction()

                ' The log line records the client IP, the browser name with its version, the user,
                ' the page name, the method name and the exception's source and message, in the
                ' order cm.ErrorLogMessageFormat expects.
                Dim ipaddress As String = System.Web.HttpContext.Current.Request.UserHostAddress
                Dim Browser As String = Request.Browser.Browser + Request.Browser.Version
                cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, ipaddress, Browser, guserid, "基024F1画", strTrn, ex.Source, ex.Message))

                ' The user sees the exception message in an alert titled with the handler name;
                ' JMsgBox strips line breaks and quotes from it first.
                JMsgBox(strTrn, ex.Message)
            Finally
                ' Disconnect runs on the success path, on the failure path and when Gamen_Check
                ' fails after the connection object was created.
                objDB.Disconnect()
            End Try
        End If
    End Sub

    '仕様ボタン押下処理
    Protected Sub 仕様ボタン_Click(sender As Object, e As EventArgs) Handles 仕様ボタン.Click
        ' The PDF file name ends with the year formatted as four digits, so each year opens its
        ' own specification file in a new window titled 計算式表示.
        Window_Open("PDF/K020401F_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")
    End Sub

    ' 戻るボタン押下処理イベント
    Protected Sub 戻るボタン_Click(sender As Object, e As EventArgs) Handles 戻るボタン.Click

        '//==========================================================================
        If pm.gLock = 1 Then
            ' When pm.gLock is 1 the user is redirected at once; Response.Redirect with only a URL
            ' ends the response, so the log writing below is skipped.
            If gmenu = "" Then
                'MENU 画面に戻る
                Response.Redirect("基menu1.aspx")
            Else
                ' gmenu, when set, holds the page to return to instead of the default menu.
                Response.Redirect(gmenu)
            End If
        End If


        '//---- 2013.02.08 Add
        If 戻るボタン.OnClientClick = "" Then
            ' An empty OnClientClick, which the register handler sets after a commit, takes the
            ' completed path; any other value is logged as a cancel.
            Dim objKN As New ClsKan
            ' The year, prefecture number and insurer number are passed with fixed numeric
            ' arguments to ClsKan.基S画 only on the completed path.
            objKN.基S画(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, 0, 0, 1, 299)
            ' The operation log records the user, the year twice, the insurer name from HNM and a
            ' completion label.
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "入力処理（様式２－４号附表（その１））", "")
        Else
            ' The same log entry is written with a cancel label when the back button's client
            ' confirmation was still set.
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "入力処理（様式２－４号附表（その１））（キャンセル）", "")
        End If
        '//---- 2013.02.08 End
        '//==========================================================================
        If gmenu = "" Then
            'MENU 画面に戻る
            Response.Redirect("基MENU1.aspx")
        Else
            ' Both branches leave the page by redirect, so nothing runs after this If.
            Response.Redirect(gmenu)
        End If
    End Sub
#End Region

    '別ウィンドウ表示
    Private Sub Window_Open(pName As String, Optional pTitle As String = "印刷画面")
        ' The random key lies between 0 and 99998 and is padded to five digits, e.g. 42 gives
        ' "Key00042"; distinct keys let several windows be registered in one response, while a
        ' repeated key would be registered only once.
        Dim intKey As Integer = New Random().Next(99999)
        ' pName and pTitle are placed directly inside single-quoted JavaScript literals, and the
        ' title also serves as the target window name, so a second call with the same title reuses
        ' that window.
        ClientScript.RegisterStartupScript(Me.GetType(), "Key" & intKey.ToString("00000"), "<script type='text/javascript'>window.open('" & pName & "','" & pTitle & "','scrollbars=yes,left=0,top=0,resizable=yes,width=900,height=750')</script>")
    End Sub

    'メッセージ表示
    Private Sub JMsgBox(pMsg1 As String, pMsg2 As String)
        ' Only pMsg2 has carriage returns, line feeds, single quotes and double quotes removed,
        ' e.g. "can't" plus CR LF plus "save" becomes "cantsave", so the message stays inside the
        ' quoted alert text; pMsg1 is inserted as given.
        pMsg2 = pMsg2.Replace(vbCr, "").Replace(vbLf, "").Replace("'", "").Replace("""", "")
        ' The fixed key "Mess1" means only the first JMsgBox call in a response is registered; the
        ' "\n" reaches JavaScript as an escape that puts the two messages on separate lines.
        ClientScript.RegisterClientScriptBlock(Me.GetType(), "Mess1", "<script type='text/javascript'>alert('" & pMsg1 & "\n" & pMsg2 & "'); </script>")
    End Sub

End Class
