' Handles the check, save, help and back buttons of a form page whose values go to three tables,
' 様式22HF1, 様式22HF12 and 様式22HF13, for the row keyed by 年度, 都道府県番号 and 保険者番号. Each of the three
' Sql_Update_Set functions turns the page's text boxes into one UPDATE string. Each one writes
' gupdchk(0) into UPDCHK and matches the row only if UPDCHK still equals that table's own slot in
' gupdchk, so the array carries a per-table token between requests. 登録ボタン_Click runs the save in
' one ODBC transaction and, on failure, rolls back and restores gupdchk and Session("UpdChk") from
' a copy taken first. 戻るボタン_Click treats an empty 戻るボタン.OnClientClick, which a successful save
' sets, as a saved exit rather than a cancelled one.
Imports System.Data.Odbc
Imports System.Web
Imports System.Web.UI

Partial Public Class 基022F1画
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Builds the UPDATE for 様式22HF1 by appending one "column = value" pair per text box, with a
    ''' comma before every pair except the first. The result is a single string ending in a
    ''' semicolon. The method throws instead of returning if any numeric box does not parse.
    ''' </summary>
    Private Function Sql_Update_Set_01() As String
        Sql_Update_Set_01 = "UPDATE 様式22HF1 SET "
        ' Decimal.Parse reads the box with the current culture and throws FormatException on empty
        ' or non-numeric text. ToString writes the value back without grouping, so a box holding
        ' "1,234" is written as 1234, unquoted.
        Sql_Update_Set_01 = Sql_Update_Set_01 & " H01301 =  " & Decimal.Parse(H01301.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H01401 =  " & Decimal.Parse(H01401.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H01501 =  " & Decimal.Parse(H01501.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H01601 =  " & Decimal.Parse(H01601.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H01101 =  " & Decimal.Parse(H01101.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H01201 =  " & Decimal.Parse(H01201.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H01701 =  " & Decimal.Parse(H01701.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H01801 =  " & Decimal.Parse(H01801.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H01901 =  " & Decimal.Parse(H01901.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H02001 =  " & Decimal.Parse(H02001.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H02201 =  " & Decimal.Parse(H02201.Text).ToString
        ' The H010xx columns and 省令8条 are the only text columns in this statement. They are passed
        ' through cm.SanitizeSQL and wrapped in single quotes, while every other value goes in as
        ' a bare number.
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H01001 = '" & cm.SanitizeSQL(H01001.Text) & "'"
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H04101 =  " & Decimal.Parse(H04101.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H01302 =  " & Decimal.Parse(H01302.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H01402 =  " & Decimal.Parse(H01402.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H01502 =  " & Decimal.Parse(H01502.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H01602 =  " & Decimal.Parse(H01602.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H01102 =  " & Decimal.Parse(H01102.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H01202 =  " & Decimal.Parse(H01202.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H01702 =  " & Decimal.Parse(H01702.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H01802 =  " & Decimal.Parse(H01802.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H01902 =  " & Decimal.Parse(H01902.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H02002 =  " & Decimal.Parse(H02002.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H02202 =  " & Decimal.Parse(H02202.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H01002 = '" & cm.SanitizeSQL(H01002.Text) & "'"
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H04102 =  " & Decimal.Parse(H04102.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H01303 =  " & Decimal.Parse(H01303.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H01403 =  " & Decimal.Parse(H01403.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H01503 =  " & Decimal.Parse(H01503.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H01603 =  " & Decimal.Parse(H01603.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H01103 =  " & Decimal.Parse(H01103.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H01203 =  " & Decimal.Parse(H01203.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H01703 =  " & Decimal.Parse(H01703.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H01803 =  " & Decimal.Parse(H01803.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H01903 =  " & Decimal.Parse(H01903.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H02003 =  " & Decimal.Parse(H02003.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H02203 =  " & Decimal.Parse(H02203.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H01003 = '" & cm.SanitizeSQL(H01003.Text) & "'"
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H04103 =  " & Decimal.Parse(H04103.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H01304 =  " & Decimal.Parse(H01304.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H01404 =  " & Decimal.Parse(H01404.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H01504 =  " & Decimal.Parse(H01504.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H01604 =  " & Decimal.Parse(H01604.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H01104 =  " & Decimal.Parse(H01104.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H01204 =  " & Decimal.Parse(H01204.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H01704 =  " & Decimal.Parse(H01704.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H01804 =  " & Decimal.Parse(H01804.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H01904 =  " & Decimal.Parse(H01904.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H02004 =  " & Decimal.Parse(H02004.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H02204 =  " & Decimal.Parse(H02204.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H01004 = '" & cm.SanitizeSQL(H01004.Text) & "'"
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H04104 =  " & Decimal.Parse(H04104.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H013I =  " & Decimal.Parse(H013I.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H014I =  " & Decimal.Parse(H014I.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H015I =  " & Decimal.Parse(H015I.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H016I =  " & Decimal.Parse(H016I.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H011I =  " & Decimal.Parse(H011I.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H012I =  " & Decimal.Parse(H012I.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H017I =  " & Decimal.Parse(H017I.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H018I =  " & Decimal.Parse(H018I.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H019I =  " & Decimal.Parse(H019I.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H020I =  " & Decimal.Parse(H020I.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",H022I =  " & Decimal.Parse(H022I.Text).ToString
        ' 都道府県番号 and 保険者番号 are set from the TCD and HCD boxes, but the WHERE clause matches on the
        ' gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ and gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ fields. If the boxes differ from those fields, the row's
        ' key columns are changed by this update.
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",都道府県番号 =  " & Decimal.Parse(TCD.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",保険者番号 =  " & Decimal.Parse(HCD.Text).ToString
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",省令8条 = '" & cm.SanitizeSQL(算定省令.Text) & "'"
        ' gupdchk(0) is the new token written into the row, and the same slot is written by all
        ' three statements.
        Sql_Update_Set_01 = Sql_Update_Set_01 & ",UPDCHK = '" & gupdchk(0) & "'"
        ' 年度 is compared as a quoted string built from gﾈﾝﾄﾞ by implicit conversion, while the two
        ' numeric keys are compared unquoted.
        Sql_Update_Set_01 = Sql_Update_Set_01 & "  where 年度 =  '" & gﾈﾝﾄﾞ & "'  " & " and   都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & "  " & " and   保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString
        ' The row is matched only while its UPDCHK still equals gupdchk(1), the token held for
        ' this table. If another save has already replaced that token, the WHERE clause matches
        ' zero rows.
        Sql_Update_Set_01 = Sql_Update_Set_01 & " AND UPDCHK = '" & gupdchk(1) & "';"
    End Function

    ''' <summary>
    ''' Builds the UPDATE for 様式22HF12 in the same way, with numeric columns only, so no value is
    ''' quoted except the token and 年度.
    ''' </summary>
    Private Function Sql_Update_Set_02() As String
        Sql_Update_Set_02 = "UPDATE 様式22HF12 SET "
        Sql_Update_Set_02 = Sql_Update_Set_02 & " H02301 =  " & Decimal.Parse(H02301.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H02401 =  " & Decimal.Parse(H02401.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H02501 =  " & Decimal.Parse(H02501.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H02601 =  " & Decimal.Parse(H02601.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H05301 =  " & Decimal.Parse(H05301.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H05401 =  " & Decimal.Parse(H05401.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H05501 =  " & Decimal.Parse(H05501.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H05601 =  " & Decimal.Parse(H05601.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H06301 =  " & Decimal.Parse(H06301.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H06401 =  " & Decimal.Parse(H06401.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H06501 =  " & Decimal.Parse(H06501.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H06601 =  " & Decimal.Parse(H06601.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H05701 =  " & Decimal.Parse(H05701.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H05801 =  " & Decimal.Parse(H05801.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H05901 =  " & Decimal.Parse(H05901.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H06001 =  " & Decimal.Parse(H06001.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H02302 =  " & Decimal.Parse(H02302.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H02402 =  " & Decimal.Parse(H02402.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H02502 =  " & Decimal.Parse(H02502.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H02602 =  " & Decimal.Parse(H02602.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H05302 =  " & Decimal.Parse(H05302.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H05402 =  " & Decimal.Parse(H05402.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H05502 =  " & Decimal.Parse(H05502.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H05602 =  " & Decimal.Parse(H05602.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H06302 =  " & Decimal.Parse(H06302.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H06402 =  " & Decimal.Parse(H06402.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H06502 =  " & Decimal.Parse(H06502.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H06602 =  " & Decimal.Parse(H06602.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H05702 =  " & Decimal.Parse(H05702.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H05802 =  " & Decimal.Parse(H05802.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H05902 =  " & Decimal.Parse(H05902.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H06002 =  " & Decimal.Parse(H06002.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H02303 =  " & Decimal.Parse(H02303.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H02403 =  " & Decimal.Parse(H02403.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H02503 =  " & Decimal.Parse(H02503.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H02603 =  " & Decimal.Parse(H02603.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H05303 =  " & Decimal.Parse(H05303.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H05403 =  " & Decimal.Parse(H05403.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H05503 =  " & Decimal.Parse(H05503.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H05603 =  " & Decimal.Parse(H05603.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H06303 =  " & Decimal.Parse(H06303.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H06403 =  " & Decimal.Parse(H06403.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H06503 =  " & Decimal.Parse(H06503.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H06603 =  " & Decimal.Parse(H06603.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H05703 =  " & Decimal.Parse(H05703.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H05803 =  " & Decimal.Parse(H05803.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H05903 =  " & Decimal.Parse(H05903.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H06003 =  " & Decimal.Parse(H06003.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H02304 =  " & Decimal.Parse(H02304.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H02404 =  " & Decimal.Parse(H02404.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H02504 =  " & Decimal.Parse(H02504.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H02604 =  " & Decimal.Parse(H02604.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H05304 =  " & Decimal.Parse(H05304.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H05404 =  " & Decimal.Parse(H05404.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H05504 =  " & Decimal.Parse(H05504.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H05604 =  " & Decimal.Parse(H05604.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H06304 =  " & Decimal.Parse(H06304.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H06404 =  " & Decimal.Parse(H06404.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H06504 =  " & Decimal.Parse(H06504.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H06604 =  " & Decimal.Parse(H06604.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H05704 =  " & Decimal.Parse(H05704.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H05804 =  " & Decimal.Parse(H05804.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H05904 =  " & Decimal.Parse(H05904.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H06004 =  " & Decimal.Parse(H06004.Text).ToString
        ' The H0xxI columns follow the four numbered groups, and their order here does not affect
        ' the SQL result.
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H024I =  " & Decimal.Parse(H024I.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H025I =  " & Decimal.Parse(H025I.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H023I =  " & Decimal.Parse(H023I.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H026I =  " & Decimal.Parse(H026I.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H053I =  " & Decimal.Parse(H053I.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H054I =  " & Decimal.Parse(H054I.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H055I =  " & Decimal.Parse(H055I.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H056I =  " & Decimal.Parse(H056I.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H057I =  " & Decimal.Parse(H057I.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H058I =  " & Decimal.Parse(H058I.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H059I =  " & Decimal.Parse(H059I.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H060I =  " & Decimal.Parse(H060I.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H063I =  " & Decimal.Parse(H063I.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H064I =  " & Decimal.Parse(H064I.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H065I =  " & Decimal.Parse(H065I.Text).ToString
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",H066I =  " & Decimal.Parse(H066I.Text).ToString
        ' Writes the shared new token gupdchk(0), as the other two statements do.
        Sql_Update_Set_02 = Sql_Update_Set_02 & ",UPDCHK = '" & gupdchk(0) & "'"
        Sql_Update_Set_02 = Sql_Update_Set_02 & "  where 年度 =  '" & gﾈﾝﾄﾞ & "'  " & " and   都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & "  " & " and   保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString
        ' This table is checked against gupdchk(2), its own slot, so each table's token is
        ' compared independently.
        Sql_Update_Set_02 = Sql_Update_Set_02 & " AND UPDCHK = '" & gupdchk(2) & "';"
    End Function

    Private Function Sql_Update_Set_03() As String
        Sql_Update_Set_03 = "UPDATE 様式22HF13 SET "
        Sql_Update_Set_03 = Sql_Update_Set_03 & " H09301 =  " & Decimal.Parse(H09301.Text).ToString
        Sql_Update_Set_03 = Sql_Update_Set_03 & ",H09401 =  " & Decimal.Parse(H09401.Text).ToString
        Sql_Update_Set_03 = Sql_Update_Set_03 & ",H09501 =  " & Decimal.Parse(H09501.Text).ToString
        Sql_Update_Set_03 = Sql_Update_Set_03 & ",H09601 =  " & Decimal.Parse(H09601.Text).ToString
        Sql_Update_Set_03 = Sql_Update_Set_03 & ",H11301 =  " & Decimal.Parse(H11301.Text).ToString
        Sql_Update_Set_03 = Sql_Update_Set_03 & ",H11401 =  " & Decimal.Parse(H11401.Text).ToString
        Sql_Update_Set_03 = Sql_Update_Set_03 & ",H11501 =  " & Decimal.Parse(H11501.Text).ToString
        Sql_Update_Set_03 = Sql_Update_Set_03 & ",H11601 =  " & Decimal.Parse(H11601.Text).ToString
        Sql_Update_Set_03 = Sql_Update_Set_03 & ",H09302 =  " & Decimal.Parse(H09302.Text).ToString
        Sql_Update_Set_03 = Sql_Update_Set_03 & ",H09402 =  " & Decimal.Parse(H09402.Text).ToString
        Sql_Update_Set_03 = Sql_Update_Set_03 & ",H09502 =  " & Decimal.Parse(H09502.Text).ToString
        Sql_Update_Set_03 = Sql_Update_Set_03 & ",H09602 =  " & Decimal.Parse(H09602.Text).ToString
        Sql_Update_Set_03 = Sql_Update_Set_03 & ",H11302 =  " & Decimal.Parse(H11302.Text).ToString
        Sql_Update_Set_03 = Sql_Update_Set_03 & ",H11402 =  " & Decimal.Parse(H11402.Text).ToString
        Sql_Update_Set_03 = Sql_Update_Set_03 & ",H11502 =  " & Decimal.Parse(H11502.Text).ToString
        Sql_Update_Set_03 = Sql_Update_Set_03 & ",H11602 =  " & Decimal.Parse(H11602.Text).ToString
        Sql_Update_Set_03 = Sql_Update_Set_03 & ",H09303 =  " & Decimal.Parse(H09303.Text).ToString
        Sql_Update_Set_03 = Sql_Update_Set_03 & ",H09403 =  " & Decimal.Parse(H09403.Text).ToString
        Sql_Update_Set_03 = Sql_Update_Set_03 & ",H09503 =  " & Decimal.Parse(H09503.Text).ToString
        Sql_Update_Set_03 = Sql_Update_Set_03 & ",H09603 =  " & Decimal.Parse(H09603.Text).ToString
        Sql_Update_Set_03 = Sql_Update_Set_03 & ",H11303 =  " & Decimal.Parse(H11303.Text).ToString
        Sql_Update_Set_03 = Sql_Update_Set_03 & ",H11403 =  " & Decimal.Parse(H11403.Text).ToString
        Sql_Update_Set_03 = Sql_Update_Set_03 & ",H11503 =  " & Decimal.Parse(H11503.Text).ToString
        Sql_Update_Set_03 = Sql_Update_Set_03 & ",H11603 =  " & Decimal.Parse(H11603.Text).ToString
        Sql_Update_Set_03 = Sql_Update_Set_03 & ",H09304 =  " & Decimal.Parse(H09304.Text).ToString
        Sql_Update_Set_03 = Sql_Update_Set_03 & ",H09404 =  " & Decimal.Parse(H09404.Text).ToString
        Sql_Update_Set_03 = Sql_Update_Set_03 & ",H09504 =  " & Decimal.Parse(H09504.Text).ToString
        Sql_Update_Set_03 = Sql_Update_Set_03 & ",H09604 =  " & Decimal.Parse(H09604.Text).ToString
        Sql_Update_Set_03 = Sql_Update_Set_03 & ",H11304 =  " & Decimal.Parse(H11304.Text).ToString
        Sql_Update_Set_03 = Sql_Update_Set_03 & ",H11404 =  " & Decimal.Parse(H11404.Text).ToString
        Sql_Update_Set_03 = Sql_Update_Set_03 & ",H11504 =  " & Decimal.Parse(H11504.Text).ToString
        Sql_Update_Set_03 = Sql_Update_Set_03 & ",H11604 =  " & Decimal.Parse(H11604.Text).ToString
        Sql_Update_Set_03 = Sql_Update_Set_03 & ",H093I =  " & Decimal.Parse(H093I.Text).ToString
        Sql_Update_Set_03 = Sql_Update_Set_03 & ",H094I =  " & Decimal.Parse(H094I.Text).ToString
        Sql_Update_Set_03 = Sql_Update_Set_03 & ",H095I =  " & Decimal.Parse(H095I.Text).ToString
        Sql_Update_Set_03 = Sql_Update_Set_03 & ",H096I =  " & Decimal.Parse(H096I.Text).ToString
        Sql_Update_Set_03 = Sql_Update_Set_03 & ",H113I =  " & Decimal.Parse(H113I.Text).ToString
        Sql_Update_Set_03 = Sql_Update_Set_03 & ",H114I =  " & Decimal.Parse(H114I.Text).ToString
        Sql_Update_Set_03 = Sql_Update_Set_03 & ",H115I =  " & Decimal.Parse(H115I.Text).ToString
        Sql_Update_Set_03 = Sql_Update_Set_03 & ",H116I =  " & Decimal.Parse(H116I.Text).ToString
        ' Writes the new token gupdchk(0) into UPDCHK, as the other two statements do.
        Sql_Update_Set_03 = Sql_Update_Set_03 & ",UPDCHK = '" & gupdchk(0) & "'"
        Sql_Update_Set_03 = Sql_Update_Set_03 & "  where 年度 =  '" & gﾈﾝﾄﾞ & "'  " & " and   都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & "  " & " and   保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString
        ' Compares against gupdchk(3), the token slot for this third table.
        Sql_Update_Set_03 = Sql_Update_Set_03 & " AND UPDCHK = '" & gupdchk(3) & "';"
    End Function
    ''' <summary>
    ''' Runs Data_Check only, with no connection or transaction opened here.
    ''' </summary>
    Protected Sub ﾁｪｯｸボタン_Click(sender As Object, e As EventArgs) Handles ﾁｪｯｸボタン.Click

        Data_Check()

    End Sub

    ''' <summary>
    ''' Saves the page: validates, updates inside a transaction, runs the follow-up update, reloads
    ''' the page data, and commits. Any exception undoes the token changes and reports the error.
    ''' </summary>
    Protected Sub 登録ボタン_Click(sender As Object, e As EventArgs) Handles 登録ボタン.Click
        Dim cn As New OdbcDbIf
        ' String(8) allocates nine elements, indexes 0 to 8, matching the nine elements copied to
        ' and from gupdchk below.
        Dim bUpdchk() As String = New String(8) {}
        ' Captures this method's name, "登録ボタン_Click", for the error log entry and as the alert
        ' title on failure.
        Dim sI As String = System.Reflection.MethodBase.GetCurrentMethod().Name
        ' If Gamen_Check returns False, nothing is opened or changed and the handler simply ends.
        If Gamen_Check() Then

            ' Takes a snapshot of all nine tokens before anything can change them, so the Catch
            ' block can put them back.
            Array.Copy(gupdchk, bUpdchk, 9)

            Try
                cn.Connect("kokuho", "kokuho", "kokuho", -1)
                ' Everything from here to CommitTransaction runs in one transaction on cn. If any
                ' of those steps throws, the Catch block rolls all of them back together.
                cn.BeginTransaction()

                'データベース更新
                Data_Update(cn)

                '基準更新
                Dim ks = New ClsKousin(cn) With {
                    .gﾈﾝﾄﾞ = gﾈﾝﾄﾞ,
                    .gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ,
                    .gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ                    }
                ' ClsKousin is given the same connection cn and the current key values, and is
                ' called after Data_Update and before the commit. An exception from it reaches the
                ' Catch block, which rolls back the transaction begun on cn.
                ks.基022F1更(0)

                '再表示処理
                Data_Set(cn)

                ' Commits only after Data_Set has reloaded the page, so a failure while reloading
                ' also rolls the save back. 戻るボタン.OnClientClick is cleared only after the commit,
                ' which later marks the exit as saved.
                cn.CommitTransaction()
                '戻るボタン使用不能
                戻るボタン.OnClientClick = ""

                ' The success alert is registered as a client script block under the fixed key
                ' "Mess1", and focus moves to the back button.
                JMsgBox("データ登録", "入力したデータを登録しました。")
                戻るボタン.Focus()

            Catch ex As Exception
                ' Restores the tokens from the snapshot because the rollback leaves the database
                ' rows with their old UPDCHK values.
                Array.Copy(bUpdchk, gupdchk, 9)
                ' Slot 0, the token sent as the new UPDCHK value, is emptied after the restore.
                gupdchk(0) = String.Empty
                ' Writes the restored array back to the session so the next request starts from
                ' the same tokens.
                Session("UpdChk") = gupdchk

                ' Rolls back on cn. This runs even when the failure happened in Connect or
                ' BeginTransaction before any transaction existed.
                cn.RollbackTransaction()
                    ' Collects the client address and the browser name plus version for the error
                    ' log line.
                    Dim URL As String = HttpContext.Current.Request.UserHostAddress()
                    Dim BRS As String = Request.Browser.Browser & Request.Browser.Version
                ' Fills cm.ErrorLogMessageFormat with the client address, browser, user, page
                ' name, method name, exception source and message, in that order.
                cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, URL, BRS, guserid, "基022F1画", sI, ex.Source, ex.Message))

                '失敗メッセージ
                JMsgBox(sI, ex.Message)
            Finally
                ' Disconnects on success and on failure alike, after the commit or rollback has
                ' already run.
                cn.Disconnect()
            End Try
        End If
    End Sub

    Protected Sub 仕様ボタン_Click(sender As Object, e As EventArgs) Handles 仕様ボタン.Click
        ' Opens a PDF whose file name ends with the four-digit year taken from gﾈﾝﾄﾞ, so each year
        ' needs its own PDF file under PDF/.
        Window_Open("PDF/K020201F_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")

    End Sub

    Protected Sub 戻るボタン_Click(sender As Object, e As EventArgs) Handles 戻るボタン.Click
        ' When pm.gLock is 1, the handler leaves at once. Response.Redirect ends the response, so
        ' neither the follow-up call nor the log line below runs.
        If pm.gLock = 1 Then
            If gmenu = "" Then
                ' An empty gmenu falls back to the default menu page, and otherwise the stored
                ' menu page is used.
                Response.Redirect("基menu1.aspx")
            Else
                Response.Redirect(gmenu)
            End If
        End If

        ' An empty OnClientClick means a save committed in this page. A non-empty one means the
        ' user is leaving without a successful save.
        If 戻るボタン.OnClientClick = "" Then
            Dim cn_cyou As New ClsKan
            ' Runs only after a saved exit, passing the three key values and the fixed arguments
            ' 0, 0, 1 and 299.
            cn_cyou.基S画(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, 0, 0, 1, 299)
            ' Logs the normal exit under the user, the year (passed twice), the name shown in HNM
            ' and the screen title.
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "入力処理（様式２－２号附表（その１））", "")
        Else
            ' Logs the same entry with "（キャンセル）" appended, so cancelled exits can be told apart in
            ' the log.
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "入力処理（様式２－２号附表（その１））（キャンセル）", "")
        End If

        ' Every path that reaches this point ends in a redirect, to gmenu when it is set and to
        ' the default menu otherwise.
        If gmenu = "" Then
            Response.Redirect("基MENU1.aspx")
        Else
            Response.Redirect(gmenu)
        End If
    End Sub

    ''' <summary>
    ''' Opens pName in a new browser window of 900 by 750 pixels with scroll bars, sending
    ''' window.open as a startup script. The window name pTitle defaults to "印刷画面".
    ''' </summary>
    Private Sub Window_Open(pName As String, Optional pTitle As String = "印刷画面")

        Dim key As Integer
        Dim generator As New Random()
        ' Next(99999) returns 0 to 99998, formatted below as five digits. For example, 42 becomes
        ' the key "Key00042". Because the key changes with each call, a second call in the same
        ' request is rarely dropped as a duplicate registration.
        key = generator.Next(99999)

        ' pName and pTitle are placed inside single-quoted JavaScript strings as they are, so
        ' neither may contain a single quote.
        Page.ClientScript.RegisterStartupScript(
            Me.GetType(),
            "Key" & key.ToString("00000"),
            "<script type='text/javascript'>" &
            "window.open('" & pName & "','" & pTitle & "','scrollbars=yes,left=0,top=0,resizable=yes,width=900,height=750')" &
            "</script>")

    End Sub
    ''' <summary>
    ''' Shows pMsg1 and pMsg2 on two lines of a browser alert. The script is registered under the
    ''' fixed key "Mess1", so only the first message registered in a request is shown.
    ''' </summary>
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)
        ' Carriage returns and line feeds are removed because a raw line break inside the
        ' single-quoted JavaScript string would break the alert script.
        pMsg2 = pMsg2.Replace(ControlChars.Cr, "")
        pMsg2 = pMsg2.Replace(ControlChars.Lf, "")
        ' Single and double quotes are removed for the same reason. For example, an exception
        ' message of It's "bad" is shown as Its bad.
        pMsg2 = pMsg2.Replace("'", "")
        pMsg2 = pMsg2.Replace(ControlChars.Quote, "")
        ' pMsg1 is inserted without that stripping, and the literal \n between the two parts
        ' becomes a line break inside the alert.
        ClientScript.RegisterClientScriptBlock(Me.GetType(), "Mess1", "<script type='text/javascript'>alert('" + pMsg1 + "\n" + pMsg2 + "'); </script>")

    End Sub


End Class
