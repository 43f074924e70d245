' Recomputes the red 無 markers on the 基menu1 page for the key held in gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ and
' gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ. Prs_有無Set first calls 基AN作成 and then 基AN更新, and stops with a message box if either
' returns False. Only after both succeed does it read one row from 基盤有無表 left-joined to 基様式選択表.
' That row fills two arrays declared outside this method, after both are zeroed: g有無f from the FLG
' columns and g選択f from the Y columns. Each label then shows a red "無" when its g選択f slot is 1
' while the same-numbered g有無f slot is 0, and every label is blanked when no row matches.
Imports System.Data.Odbc
Imports System.Text

Partial Public Class 基menu1
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Expects g有無f and g選択f to accept indexes 0 through 99, and expects the three key values to be
    ''' set before it is called. It has no return value; its results are the two arrays and the Text
    ''' and ForeColor of the 有無 labels.
    ''' </summary>
    Private Sub Prs_有無Set()
        ' Starts as Nothing so that the Finally block can tell whether ExecuteSql2 ever returned a
        ' reader, for example when Connect throws first.
        Dim dw As OdbcDataReader = Nothing
        ' The 128 is only the builder's starting capacity; the query text grows past it without
        ' harm.
        Dim SQL As New StringBuilder(128)
        Dim iCnt As Integer = 0
        ' Created before the Try so that the Finally block can dispose it whatever happens inside.
        Dim db As New OdbcDbIf

        ' Runs before the query, and 基AN更新 only runs if this returns True. An early exit here or
        ' at the next check happens before the reset loop, so both arrays and all labels keep
        ' whatever the previous call left in them.
        If kan.基AN作成(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F,
                   1, EdHcd市) = False Then
            JMsgBox("保険基盤有無ファイル", "作成に失敗しました。")
            Exit Sub
        End If

        ' Runs only after 基AN作成 has succeeded; a False result ends the method with a different
        ' message and reads nothing.
        If kan.基AN更新(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F,
                   1, EdHcd市) = False Then
            JMsgBox("保険基盤有無ファイル", "更新に失敗しました。")
            Exit Sub
        End If

        ' Selects every column of both tables. Because of the Left Join, a 基盤有無表 row still comes
        ' back when 基様式選択表 has no match, and its Y columns then arrive as DBNull.
        SQL.Append("Select")
        SQL.Append(" U.*")
        SQL.Append(",Y.*")
        SQL.Append(" From 基盤有無表 As U")
        SQL.Append(" Left Join 基様式選択表 As Y")
        SQL.Append(" On U.NENDO = Y.NENDO And U.TCD = Y.TCD And  U.HCD = Y.HCD")

        ' NENDO is compared as a quoted string. Doubling each single quote keeps the value inside
        ' one literal, so a value a'b is written as 'a''b'.
        SQL.Append(" Where U.NENDO ='" & Replace(CStr(gﾈﾝﾄﾞ), "'", "''") & "'")
        ' TCD and HCD are appended without quotes, so whatever text their values convert to is
        ' compared as a bare numeric literal.
        SQL.Append("   And U.TCD =" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)
        SQL.Append("   And U.HCD =" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        SQL.Append(";")

        ' Clears both arrays before the read, so stale values from an earlier call cannot leak
        ' into this one. Slot 0 and slots 51 through 99 are never filled below, so they stay 0
        ' afterwards.
        For iCnt = 0 To 99
            g有無f(iCnt) = 0
            g選択f(iCnt) = 0
        Next


        Try
            ' Opened inside the Try so that a connection failure goes to the Catch message instead
            ' of escaping the page.
            db.Connect("kokuho", "kokuho", "<password>", -1)  ' DB接続 
            dw = db.ExecuteSql2(SQL.ToString, -1)

            ' Only the first row is read, and any further rows are ignored. When the reader has no
            ' rows, the Else branch only blanks every label's Text and leaves both arrays at their
            ' zeroed state.
            If dw.HasRows Then
                dw.Read()

                ' Slot k receives column FLGk. These conversions have no DBNull check, so a null
                ' FLG value throws from CInt and jumps to the Catch. In that case none of the
                ' labels below are touched on this call.
                g有無f(1) = CInt(dw!FLG01)
                g有無f(2) = CInt(dw!FLG02)
                g有無f(3) = CInt(dw!FLG03)
                g有無f(4) = CInt(dw!FLG04)
                g有無f(5) = CInt(dw!FLG05)
                g有無f(6) = CInt(dw!FLG06)
                g有無f(7) = CInt(dw!FLG07)
                g有無f(8) = CInt(dw!FLG08)
                g有無f(9) = CInt(dw!FLG09)
                g有無f(10) = CInt(dw!FLG10)
                g有無f(11) = CInt(dw!FLG11)
                g有無f(12) = CInt(dw!FLG12)
                g有無f(13) = CInt(dw!FLG13)
                g有無f(14) = CInt(dw!FLG14)
                g有無f(15) = CInt(dw!FLG15)
                g有無f(16) = CInt(dw!FLG16)
                g有無f(17) = CInt(dw!FLG17)
                g有無f(18) = CInt(dw!FLG18)
                g有無f(19) = CInt(dw!FLG19)
                g有無f(20) = CInt(dw!FLG20)
                g有無f(21) = CInt(dw!FLG21)
                g有無f(22) = CInt(dw!FLG22)
                g有無f(23) = CInt(dw!FLG23)
                g有無f(24) = CInt(dw!FLG24)
                g有無f(25) = CInt(dw!FLG25)
                g有無f(26) = CInt(dw!FLG26)
                g有無f(27) = CInt(dw!FLG27)
                g有無f(28) = CInt(dw!FLG28)
                g有無f(29) = CInt(dw!FLG29)
                g有無f(30) = CInt(dw!FLG30)
                g有無f(31) = CInt(dw!FLG31)
                g有無f(32) = CInt(dw!FLG32)
                g有無f(33) = CInt(dw!FLG33)
                g有無f(34) = CInt(dw!FLG34)
                g有無f(35) = CInt(dw!FLG35)
                g有無f(36) = CInt(dw!FLG36)
                g有無f(37) = CInt(dw!FLG37)
                g有無f(38) = CInt(dw!FLG38)
                g有無f(39) = CInt(dw!FLG39)
                g有無f(40) = CInt(dw!FLG40)
                g有無f(41) = CInt(dw!FLG41)
                ' FLG42 goes into slot 選択数 rather than a numeric slot. The Y024 column below is
                ' written to the same index of g選択f, so the 有無Y02_4 check compares those two
                ' columns.
                g有無f(選択数) = CInt(dw!FLG42)
                g有無f(43) = CInt(dw!FLG43)
                g有無f(44) = CInt(dw!FLG44)
                g有無f(45) = CInt(dw!FLG45)
                g有無f(46) = CInt(dw!FLG46)
                g有無f(47) = CInt(dw!FLG47)
                g有無f(48) = CInt(dw!FLG48)
                g有無f(49) = CInt(dw!FLG49)
                g有無f(50) = CInt(dw!FLG50)

                ' Every Y column is guarded. When the join found no 基様式選択表 row, the slots stay 0
                ' from the reset, so their labels can never show 無. Y021F is copied into slots 1
                ' through 4.
                If IsDBNull(dw!Y021F) = False Then
                    g選択f(1) = CInt(dw!Y021F)
                    g選択f(2) = CInt(dw!Y021F)
                    g選択f(3) = CInt(dw!Y021F)
                    g選択f(4) = CInt(dw!Y021F)
                End If
                ' Y022F fills slots 5 through 8 and Y023F fills slots 9 through 12, in the same
                ' four-slot pattern as Y021F.
                If IsDBNull(dw!Y022F) = False Then
                    g選択f(5) = CInt(dw!Y022F)
                    g選択f(6) = CInt(dw!Y022F)
                    g選択f(7) = CInt(dw!Y022F)
                    g選択f(8) = CInt(dw!Y022F)
                End If
                If IsDBNull(dw!Y023F) = False Then
                    g選択f(9) = CInt(dw!Y023F)
                    g選択f(10) = CInt(dw!Y023F)
                    g選択f(11) = CInt(dw!Y023F)
                    g選択f(12) = CInt(dw!Y023F)
                End If
                ' Y024F fills only the even slots 34, 36, 38 and 40. Y024FN further down fills the
                ' odd slots 35 through 41, so the two columns interleave.
                If IsDBNull(dw!Y024F) = False Then
                    g選択f(34) = CInt(dw!Y024F)
                    g選択f(36) = CInt(dw!Y024F)
                    g選択f(38) = CInt(dw!Y024F)
                    g選択f(40) = CInt(dw!Y024F)
                End If
                ' Y025F feeds only two slots, 13 and 14, because the fifth group has just the F1
                ' and F2 labels.
                If IsDBNull(dw!Y025F) = False Then
                    g選択f(13) = CInt(dw!Y025F)
                    g選択f(14) = CInt(dw!Y025F)
                End If
                ' Each of the single-slot columns fills one index. Y02, Y022, Y023 and Y025 map to
                ' slots 15, 16, 17 and 18, and Y024 maps to slot 選択数.
                If IsDBNull(dw!Y02) = False Then
                    g選択f(15) = CInt(dw!Y02)
                End If
                If IsDBNull(dw!Y022) = False Then
                    g選択f(16) = CInt(dw!Y022)
                End If
                If IsDBNull(dw!Y023) = False Then
                    g選択f(17) = CInt(dw!Y023)
                End If
                If IsDBNull(dw!Y024) = False Then
                    g選択f(選択数) = CInt(dw!Y024)
                End If
                If IsDBNull(dw!Y025) = False Then
                    g選択f(18) = CInt(dw!Y025)
                End If
                ' Y01 and Y03 map to slots 19 and 20, which feed the 有無Y01 and 有無Y03 labels at the
                ' end.
                If IsDBNull(dw!Y01) = False Then
                    g選択f(19) = CInt(dw!Y01)
                End If
                If IsDBNull(dw!Y03) = False Then
                    g選択f(20) = CInt(dw!Y03)
                End If
                ' Each FN column fills the slots 20 above its F counterpart. For example, Y021FN
                ' fills 21 through 24 while Y021F fills 1 through 4, and that offset pairs every
                ' plain label with its N label below.
                If IsDBNull(dw!Y021FN) = False Then
                    g選択f(21) = CInt(dw!Y021FN)
                    g選択f(22) = CInt(dw!Y021FN)
                    g選択f(23) = CInt(dw!Y021FN)
                    g選択f(24) = CInt(dw!Y021FN)
                End If
                If IsDBNull(dw!Y022FN) = False Then
                    g選択f(25) = CInt(dw!Y022FN)
                    g選択f(26) = CInt(dw!Y022FN)
                    g選択f(27) = CInt(dw!Y022FN)
                    g選択f(28) = CInt(dw!Y022FN)
                End If
                If IsDBNull(dw!Y023FN) = False Then
                    g選択f(29) = CInt(dw!Y023FN)
                    g選択f(30) = CInt(dw!Y023FN)
                    g選択f(31) = CInt(dw!Y023FN)
                    g選択f(32) = CInt(dw!Y023FN)
                End If
                If IsDBNull(dw!Y024FN) = False Then
                    g選択f(35) = CInt(dw!Y024FN)
                    g選択f(37) = CInt(dw!Y024FN)
                    g選択f(39) = CInt(dw!Y024FN)
                    g選択f(41) = CInt(dw!Y024FN)
                End If
                ' Y025FN fills only slot 33, which pairs with slot 13. Slot 14 has no N partner.
                If IsDBNull(dw!Y025FN) = False Then
                    g選択f(33) = CInt(dw!Y025FN)
                End If

                ' Rule for every label: if g選択f(2)=1 and g有無f(2)=0, the label shows "無" in red. If
                ' g有無f(2)=1, or g選択f(2) is 0 or any value other than 1, the label is blank. The
                ' Else branch changes only Text, so ForeColor stays as set before, but an empty
                ' label shows nothing anyway.
                If g選択f(2) = 1 And g有無f(2) = 0 Then
                    有無Y02_1F2.Text = "無"
                    有無Y02_1F2.ForeColor = Drawing.Color.Red
                Else
                    有無Y02_1F2.Text = ""
                End If

                ' The N label uses slot 22, which is 2 + 20, matching how Y021FN was spread above.
                If g選択f(22) = 1 And g有無f(22) = 0 Then
                    有無Y02_1F2N.Text = "無"
                    有無Y02_1F2N.ForeColor = Drawing.Color.Red
                Else
                    有無Y02_1F2N.Text = ""
                End If

                ' Checks are independent of one another, so their order, with F2 before F1 within
                ' each group, does not change the result.
                If g選択f(1) = 1 And g有無f(1) = 0 Then
                    有無Y02_1F1.Text = "無"
                    有無Y02_1F1.ForeColor = Drawing.Color.Red
                Else
                    有無Y02_1F1.Text = ""
                End If

                If g選択f(21) = 1 And g有無f(21) = 0 Then
                    有無Y02_1F1N.Text = "無"
                    有無Y02_1F1N.ForeColor = Drawing.Color.Red
                Else
                    有無Y02_1F1N.Text = ""
                End If

                If g選択f(3) = 1 And g有無f(3) = 0 Then
                    有無Y02_1F3.Text = "無"
                    有無Y02_1F3.ForeColor = Drawing.Color.Red
                Else
                    有無Y02_1F3.Text = ""
                End If

                If g選択f(23) = 1 And g有無f(23) = 0 Then
                    有無Y02_1F3N.Text = "無"
                    有無Y02_1F3N.ForeColor = Drawing.Color.Red
                Else
                    有無Y02_1F3N.Text = ""
                End If

                If g選択f(4) = 1 And g有無f(4) = 0 Then
                    有無Y02_1F4.Text = "無"
                    有無Y02_1F4.ForeColor = Drawing.Color.Red
                Else
                    有無Y02_1F4.Text = ""

                End If

                If g選択f(24) = 1 And g有無f(24) = 0 Then
                    有無Y02_1F4N.Text = "無"
                    有無Y02_1F4N.ForeColor = Drawing.Color.Red
                Else
                    有無Y02_1F4N.Text = ""
                End If

                ' The second group reads slots 5 through 8 for its plain labels and 25 through 28
                ' for its N labels.
                If g選択f(6) = 1 And g有無f(6) = 0 Then
                    有無Y02_2F2.Text = "無"
                    有無Y02_2F2.ForeColor = Drawing.Color.Red
                Else
                    有無Y02_2F2.Text = ""
                End If

                If g選択f(26) = 1 And g有無f(26) = 0 Then
                    有無Y02_2F2N.Text = "無"
                    有無Y02_2F2N.ForeColor = Drawing.Color.Red
                Else
                    有無Y02_2F2N.Text = ""
                End If

                If g選択f(5) = 1 And g有無f(5) = 0 Then
                    有無Y02_2F1.Text = "無"
                    有無Y02_2F1.ForeColor = Drawing.Color.Red
                Else
                    有無Y02_2F1.Text = ""
                End If

                If g選択f(25) = 1 And g有無f(25) = 0 Then
                    有無Y02_2F1N.Text = "無"
                    有無Y02_2F1N.ForeColor = Drawing.Color.Red
                Else
                    有無Y02_2F1N.Text = ""
                End If

                If g選択f(7) = 1 And g有無f(7) = 0 Then
                    有無Y02_2F3.Text = "無"
                    有無Y02_2F3.ForeColor = Drawing.Color.Red
                Else
                    有無Y02_2F3.Text = ""
                End If

                If g選択f(27) = 1 And g有無f(27) = 0 Then
                    有無Y02_2F3N.Text = "無"
                    有無Y02_2F3N.ForeColor = Drawing.Color.Red
                Else
                    有無Y02_2F3N.Text = ""
                End If

                If g選択f(8) = 1 And g有無f(8) = 0 Then
                    有無Y02_2F4.Text = "無"
                    有無Y02_2F4.ForeColor = Drawing.Color.Red
                Else
                    有無Y02_2F4.Text = ""

                End If

                If g選択f(28) = 1 And g有無f(28) = 0 Then
                    有無Y02_2F4N.Text = "無"
                    有無Y02_2F4N.ForeColor = Drawing.Color.Red
                Else
                    有無Y02_2F4N.Text = ""
                End If

                ' The third group reads slots 9 through 12 and 29 through 32.
                If g選択f(10) = 1 And g有無f(10) = 0 Then
                    有無Y02_3F2.Text = "無"
                    有無Y02_3F2.ForeColor = Drawing.Color.Red
                Else
                    有無Y02_3F2.Text = ""
                End If

                If g選択f(30) = 1 And g有無f(30) = 0 Then
                    有無Y02_3F2N.Text = "無"
                    有無Y02_3F2N.ForeColor = Drawing.Color.Red
                Else
                    有無Y02_3F2N.Text = ""
                End If


                If g選択f(9) = 1 And g有無f(9) = 0 Then
                    有無Y02_3F1.Text = "無"
                    有無Y02_3F1.ForeColor = Drawing.Color.Red
                Else
                    有無Y02_3F1.Text = ""
                End If

                If g選択f(29) = 1 And g有無f(29) = 0 Then
                    有無Y02_3F1N.Text = "無"
                    有無Y02_3F1N.ForeColor = Drawing.Color.Red
                Else
                    有無Y02_3F1N.Text = ""
                End If

                If g選択f(11) = 1 And g有無f(11) = 0 Then
                    有無Y02_3F3.Text = "無"
                    有無Y02_3F3.ForeColor = Drawing.Color.Red
                Else
                    有無Y02_3F3.Text = ""

                End If

                If g選択f(31) = 1 And g有無f(31) = 0 Then
                    有無Y02_3F3N.Text = "無"
                    有無Y02_3F3N.ForeColor = Drawing.Color.Red
                Else
                    有無Y02_3F3N.Text = ""
                End If

                If g選択f(12) = 1 And g有無f(12) = 0 Then
                    有無Y02_3F4.Text = "無"
                    有無Y02_3F4.ForeColor = Drawing.Color.Red
                Else
                    有無Y02_3F4.Text = ""
                End If

                If g選択f(32) = 1 And g有無f(32) = 0 Then
                    有無Y02_3F4N.Text = "無"
                    有無Y02_3F4N.ForeColor = Drawing.Color.Red
                Else
                    有無Y02_3F4N.Text = ""
                End If

                ' The fourth group does not follow the +20 offset. F2 and F2N use 36 and 37, F1
                ' and F1N use 34 and 35, F3 uses 38 and 39, and F4 uses 40 and 41.
                If g選択f(36) = 1 And g有無f(36) = 0 Then
                    有無Y02_4F2.Text = "無"
                    有無Y02_4F2.ForeColor = Drawing.Color.Red
                Else
                    有無Y02_4F2.Text = ""
                End If

                If g選択f(37) = 1 And g有無f(37) = 0 Then
                    有無Y02_4F2N.Text = "無"
                    有無Y02_4F2N.ForeColor = Drawing.Color.Red
                Else
                    有無Y02_4F2N.Text = ""
                End If

                If g選択f(34) = 1 And g有無f(34) = 0 Then
                    有無Y02_4F1.Text = "無"
                    有無Y02_4F1.ForeColor = Drawing.Color.Red
                Else
                    有無Y02_4F1.Text = ""
                End If

                If g選択f(35) = 1 And g有無f(35) = 0 Then
                    有無Y02_4F1N.Text = "無"
                    有無Y02_4F1N.ForeColor = Drawing.Color.Red
                Else
                    有無Y02_4F1N.Text = ""
                End If

                If g選択f(38) = 1 And g有無f(38) = 0 Then
                    有無Y02_4F3.Text = "無"
                    有無Y02_4F3.ForeColor = Drawing.Color.Red
                Else
                    有無Y02_4F3.Text = ""
                End If

                If g選択f(39) = 1 And g有無f(39) = 0 Then
                    有無Y02_4F3N.Text = "無"
                    有無Y02_4F3N.ForeColor = Drawing.Color.Red
                Else
                    有無Y02_4F3N.Text = ""
                End If

                If g選択f(40) = 1 And g有無f(40) = 0 Then
                    有無Y02_4F4.Text = "無"
                    有無Y02_4F4.ForeColor = Drawing.Color.Red
                Else
                    有無Y02_4F4.Text = ""
                End If

                If g選択f(41) = 1 And g有無f(41) = 0 Then
                    有無Y02_4F4N.Text = "無"
                    有無Y02_4F4N.ForeColor = Drawing.Color.Red
                Else
                    有無Y02_4F4N.Text = ""
                End If

                ' The fifth group has F1 paired with slot 33 for its N label, and an F2 label on
                ' slot 14 with no N label.
                If g選択f(13) = 1 And g有無f(13) = 0 Then
                    有無Y02_5F1.Text = "無"
                    有無Y02_5F1.ForeColor = Drawing.Color.Red
                Else
                    有無Y02_5F1.Text = ""
                End If

                If g選択f(33) = 1 And g有無f(33) = 0 Then
                    有無Y02_5F1N.Text = "無"
                    有無Y02_5F1N.ForeColor = Drawing.Color.Red
                Else
                    有無Y02_5F1N.Text = ""
                End If

                If g選択f(14) = 1 And g有無f(14) = 0 Then
                    有無Y02_5F2.Text = "無"
                    有無Y02_5F2.ForeColor = Drawing.Color.Red
                Else
                    有無Y02_5F2.Text = ""
                End If

                ' The five single-form labels 有無Y02_1 through 有無Y02_5 read slots 15, 16, 17, 選択数
                ' and 18, in that order.
                If g選択f(15) = 1 And g有無f(15) = 0 Then
                    有無Y02_1.Text = "無"
                    有無Y02_1.ForeColor = Drawing.Color.Red
                Else
                    有無Y02_1.Text = ""
                End If

                If g選択f(16) = 1 And g有無f(16) = 0 Then
                    有無Y02_2.Text = "無"
                    有無Y02_2.ForeColor = Drawing.Color.Red
                Else
                    有無Y02_2.Text = ""
                End If

                If g選択f(17) = 1 And g有無f(17) = 0 Then
                    有無Y02_3.Text = "無"
                    有無Y02_3.ForeColor = Drawing.Color.Red
                Else
                    有無Y02_3.Text = ""
                End If

                ' Both sides use the same non-literal index, so this compares FLG42 against the
                ' Y024 column.
                If g選択f(選択数) = 1 And g有無f(選択数) = 0 Then
                    有無Y02_4.Text = "無"
                    有無Y02_4.ForeColor = Drawing.Color.Red
                Else
                    有無Y02_4.Text = ""
                End If

                If g選択f(18) = 1 And g有無f(18) = 0 Then
                    有無Y02_5.Text = "無"
                    有無Y02_5.ForeColor = Drawing.Color.Red
                Else
                    有無Y02_5.Text = ""
                End If

                ' 有無Y01 and 有無Y03 read slots 19 and 20, filled from the Y01 and Y03 columns.
                If g選択f(19) = 1 And g有無f(19) = 0 Then
                    有無Y01.Text = "無"
                    有無Y01.ForeColor = Drawing.Color.Red
                Else
                    有無Y01.Text = ""
                End If

                If g選択f(20) = 1 And g有無f(20) = 0 Then
                    有無Y03.Text = "無"
                    有無Y03.ForeColor = Drawing.Color.Red
                Else
                    有無Y03.Text = ""
                End If

            Else
                有無Y02_1F2.Text = ""
                有無Y02_1F2N.Text = ""
                有無Y02_1F1.Text = ""
                有無Y02_1F1N.Text = ""
                有無Y02_1F3.Text = ""
                有無Y02_1F3N.Text = ""
                有無Y02_1F4.Text = ""
                有無Y02_1F4N.Text = ""

                有無Y02_2F2.Text = ""
                有無Y02_2F2N.Text = ""
                有無Y02_2F1.Text = ""
                有無Y02_2F1N.Text = ""
                有無Y02_2F3.Text = ""
                有無Y02_2F3N.Text = ""
                有無Y02_2F4.Text = ""
                有無Y02_2F4N.Text = ""

                有無Y02_3F2.Text = ""
                有無Y02_3F2N.Text = ""
                有無Y02_3F1.Text = ""
                有無Y02_3F1N.Text = ""
                有無Y02_3F3.Text = ""
                有無Y02_3F3N.Text = ""
                有無Y02_3F4.Text = ""
                有無Y02_3F4N.Text = ""

                有無Y02_4F2.Text = ""
                有無Y02_4F2N.Text = ""
                有無Y02_4F1.Text = ""
                有無Y02_4F1N.Text = ""
                有無Y02_4F3.Text = ""
                有無Y02_4F3N.Text = ""
                有無Y02_4F4.Text = ""
                有無Y02_4F4N.Text = ""

                有無Y02_5F1.Text = ""
                有無Y02_5F1N.Text = ""
                有無Y02_5F2.Text = ""

                有無Y02_1.Text = ""
                有無Y02_2.Text = ""
                有無Y02_3.Text = ""
                有無Y02_4.Text = ""
                有無Y02_5.Text = ""

                有無Y01.Text = ""
                有無Y03.Text = ""

            End If

            ' Reached only when no exception occurs. On an error, the Finally block still disposes
            ' the reader and the connection object.
            db.Disconnect()
            dw.Dispose()

        Catch ex As Exception
            ' Shows the exception text under the title 有無Set. Labels already updated before the
            ' failure keep their new text, and the rest keep what they showed before.
            JMsgBox("有無Set", ex.Message)
        Finally
            ' The reader is still Nothing when Connect or ExecuteSql2 threw, and this check skips
            ' disposing it in that case.
            If dw IsNot Nothing Then dw.Dispose()
            ' Runs on every path that enters the Try, whether the query succeeded, found no row or
            ' threw.
            db.Dispose()
        End Try


    End Sub

End Class
