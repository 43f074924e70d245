' Enables or disables the form-selection buttons on the 基menu1 page according to flag columns read
' from the 基様式選択表 table. The single function builds a query keyed on gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ and
' gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, opens an ODBC connection through OdbcDbIf, and walks the returned rows. For each
' flag equal to 1 it applies the Enable argument to the matching buttons, found by control ID, and
' greys them when disabled. While 処理4 is checked it also switches on the associated SEL_ controls.
' Those three values must be set before the call, and the Boolean result tells the caller whether
' the whole pass ran without an exception.
Imports System.Data.Odbc
Imports System.Text
Imports System.Web.UI.WebControls

Partial Public Class 基menu1
    Inherits System.Web.UI.Page


    ''' <summary>
    ''' 画面項目の使用可不可設定
    ''' </summary>
    ''' <param name="Enable"></param>
    ''' <returns></returns>
    Private Function Prs_様式ボタンAllCtrl(ByVal Enable As Boolean) As Boolean

        ' The result starts as False and becomes True only after every row has been applied and
        ' the connection closed, so any exception leaves False for the caller.
        Prs_様式ボタンAllCtrl = False

        Dim strSQL As New System.Text.StringBuilder
        Dim dbReader As OdbcDataReader = Nothing
        ' dbReader stays Nothing until ExecuteSql2 returns, and objDbIf is created before the Try
        ' so that the Finally block can always dispose it.
        Dim objDbIf As New OdbcDbIf

        ' Seventeen flag columns are selected and each is later read by name through
        ' dbReader.Item, so renaming or dropping one here makes that lookup throw and the method
        ' return False.
        strSQL.Append("SELECT y02, y022, y023, y024, y025, y01, y03, y021f, y022f, y023f, y024f, y025f, y021fn, y022fn, y023fn, y024fn, y025fn FROM 基様式選択表 ")
        ' The year value is wrapped in quotes as text while the other two values are inserted
        ' unquoted, so those two must format as plain numbers for the WHERE clause to parse.
        strSQL.Append(String.Format("WHERE nendo='{0}' AND tcd={1} AND hcd={2};", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ))

        ' Connect and ExecuteSql2 are inside the Try, so a connection or query failure is logged
        ' and turned into a False result instead of reaching the page.
        Try
            '接続
            objDbIf.Connect("kokuho", "kokuho", "kokuho", -1)

            '検索
            dbReader = objDbIf.ExecuteSql2(strSQL.ToString, -1)

            ' With no matching row nothing on the page changes: every button keeps the state it
            ' already had, and the method still returns True.
            If dbReader.HasRows Then
                ' Every returned row is applied in turn. A flag other than 1 skips its block
                ' instead of reverting the button, so a button is switched whenever any row has
                ' its flag set to 1. CStr throws on a NULL column and Integer.Parse throws on
                ' non-numeric text; either jumps to Catch, leaving the buttons already handled in
                ' their new state and the later ones untouched.
                While dbReader.Read
                    '様式別に使用可不可を設定
                    If Integer.Parse(CStr(dbReader.Item("y02"))) = 1 Then
                        ' If FindControl finds no control with this ID it returns Nothing, and
                        ' setting Enabled on it throws, which also ends in the Catch block with a
                        ' False result.
                        DirectCast(Me.Page.FindControl("様02_1"), Button).Enabled = Enable
                        ' Disabled buttons are painted Gray and enabled ones Black, so the colour
                        ' always follows the Enabled value set on the line above.
                        DirectCast(Me.Page.FindControl("様02_1"), Button).ForeColor = IIf(Enable, Drawing.Color.Black, Drawing.Color.Gray)

                        ' The SEL_ control is only ever switched on here and is never set from
                        ' Enable. Calling with Enable False therefore still enables it while 処理4
                        ' is checked, and nothing in this method turns it off again.
                        If 処理4.Checked Then
                            SEL_028.Enabled = True
                        End If
                    End If
                    ' The single-button flags y022 to y025, y01 and y03 follow the same pattern:
                    ' each maps to one button and to one SEL_ control.
                    If Integer.Parse(CStr(dbReader.Item("y022"))) = 1 Then
                        DirectCast(Me.Page.FindControl("様02_2"), Button).Enabled = Enable
                        DirectCast(Me.Page.FindControl("様02_2"), Button).ForeColor = IIf(Enable, Drawing.Color.Black, Drawing.Color.Gray)

                        If 処理4.Checked Then
                            SEL_029.Enabled = True
                        End If
                    End If
                    If Integer.Parse(CStr(dbReader.Item("y023"))) = 1 Then
                        DirectCast(Me.Page.FindControl("様02_3"), Button).Enabled = Enable
                        DirectCast(Me.Page.FindControl("様02_3"), Button).ForeColor = IIf(Enable, Drawing.Color.Black, Drawing.Color.Gray)

                        If 処理4.Checked Then
                            SEL_030.Enabled = True
                        End If
                    End If
                    If Integer.Parse(CStr(dbReader.Item("y024"))) = 1 Then
                        DirectCast(Me.Page.FindControl("様02_4"), Button).Enabled = Enable
                        DirectCast(Me.Page.FindControl("様02_4"), Button).ForeColor = IIf(Enable, Drawing.Color.Black, Drawing.Color.Gray)

                        If 処理4.Checked Then
                            SEL_042.Enabled = True
                        End If
                    End If
                    If Integer.Parse(CStr(dbReader.Item("y025"))) = 1 Then
                        DirectCast(Me.Page.FindControl("様02_5"), Button).Enabled = Enable
                        DirectCast(Me.Page.FindControl("様02_5"), Button).ForeColor = IIf(Enable, Drawing.Color.Black, Drawing.Color.Gray)

                        If 処理4.Checked Then
                            SEL_031.Enabled = True
                        End If
                    End If
                    If Integer.Parse(CStr(dbReader.Item("y01"))) = 1 Then
                        DirectCast(Me.Page.FindControl("様01"), Button).Enabled = Enable
                        DirectCast(Me.Page.FindControl("様01"), Button).ForeColor = IIf(Enable, Drawing.Color.Black, Drawing.Color.Gray)

                        If 処理4.Checked Then
                            SEL_032.Enabled = True
                        End If
                    End If
                    If Integer.Parse(CStr(dbReader.Item("y03"))) = 1 Then
                        DirectCast(Me.Page.FindControl("様03"), Button).Enabled = Enable
                        DirectCast(Me.Page.FindControl("様03"), Button).ForeColor = IIf(Enable, Drawing.Color.Black, Drawing.Color.Gray)

                        If 処理4.Checked Then
                            SEL_033.Enabled = True
                        End If
                    End If
                    ' The F flags drive groups of buttons, so one 1 in y021f switches all four
                    ' 様02_1F buttons together; they cannot be controlled individually from this
                    ' table. For example, Enable False with y021f equal to 1 disables and greys
                    ' 様02_1F1 to 様02_1F4. With 処理4 checked it still enables SEL_003, SEL_001,
                    ' SEL_005 and SEL_007.
                    If Integer.Parse(CStr(dbReader.Item("y021f"))) = 1 Then
                        DirectCast(Me.Page.FindControl("様02_1F1"), Button).Enabled = Enable
                        DirectCast(Me.Page.FindControl("様02_1F1"), Button).ForeColor = IIf(Enable, Drawing.Color.Black, Drawing.Color.Gray)
                        DirectCast(Me.Page.FindControl("様02_1F2"), Button).Enabled = Enable
                        DirectCast(Me.Page.FindControl("様02_1F2"), Button).ForeColor = IIf(Enable, Drawing.Color.Black, Drawing.Color.Gray)
                        DirectCast(Me.Page.FindControl("様02_1F3"), Button).Enabled = Enable
                        DirectCast(Me.Page.FindControl("様02_1F3"), Button).ForeColor = IIf(Enable, Drawing.Color.Black, Drawing.Color.Gray)
                        DirectCast(Me.Page.FindControl("様02_1F4"), Button).Enabled = Enable
                        DirectCast(Me.Page.FindControl("様02_1F4"), Button).ForeColor = IIf(Enable, Drawing.Color.Black, Drawing.Color.Gray)

                        ' The four SEL_ controls of a group are listed in the order 003, 001, 005,
                        ' 007 rather than in numeric order, and each F and FN group has its own
                        ' distinct set.
                        If 処理4.Checked Then
                            SEL_003.Enabled = True
                            SEL_001.Enabled = True
                            SEL_005.Enabled = True
                            SEL_007.Enabled = True
                        End If
                    End If
                    ' y022f to y024f repeat the four-button pattern for the 様02_2F, 様02_3F and
                    ' 様02_4F groups, each with its own four SEL_ controls.
                    If Integer.Parse(CStr(dbReader.Item("y022f"))) = 1 Then
                        DirectCast(Me.Page.FindControl("様02_2F1"), Button).Enabled = Enable
                        DirectCast(Me.Page.FindControl("様02_2F1"), Button).ForeColor = IIf(Enable, Drawing.Color.Black, Drawing.Color.Gray)
                        DirectCast(Me.Page.FindControl("様02_2F2"), Button).Enabled = Enable
                        DirectCast(Me.Page.FindControl("様02_2F2"), Button).ForeColor = IIf(Enable, Drawing.Color.Black, Drawing.Color.Gray)
                        DirectCast(Me.Page.FindControl("様02_2F3"), Button).Enabled = Enable
                        DirectCast(Me.Page.FindControl("様02_2F3"), Button).ForeColor = IIf(Enable, Drawing.Color.Black, Drawing.Color.Gray)
                        DirectCast(Me.Page.FindControl("様02_2F4"), Button).Enabled = Enable
                        DirectCast(Me.Page.FindControl("様02_2F4"), Button).ForeColor = IIf(Enable, Drawing.Color.Black, Drawing.Color.Gray)

                        If 処理4.Checked Then
                            SEL_011.Enabled = True
                            SEL_009.Enabled = True
                            SEL_013.Enabled = True
                            SEL_015.Enabled = True
                        End If
                    End If
                    If Integer.Parse(CStr(dbReader.Item("y023f"))) = 1 Then
                        DirectCast(Me.Page.FindControl("様02_3F1"), Button).Enabled = Enable
                        DirectCast(Me.Page.FindControl("様02_3F1"), Button).ForeColor = IIf(Enable, Drawing.Color.Black, Drawing.Color.Gray)
                        DirectCast(Me.Page.FindControl("様02_3F2"), Button).Enabled = Enable
                        DirectCast(Me.Page.FindControl("様02_3F2"), Button).ForeColor = IIf(Enable, Drawing.Color.Black, Drawing.Color.Gray)
                        DirectCast(Me.Page.FindControl("様02_3F3"), Button).Enabled = Enable
                        DirectCast(Me.Page.FindControl("様02_3F3"), Button).ForeColor = IIf(Enable, Drawing.Color.Black, Drawing.Color.Gray)
                        DirectCast(Me.Page.FindControl("様02_3F4"), Button).Enabled = Enable
                        DirectCast(Me.Page.FindControl("様02_3F4"), Button).ForeColor = IIf(Enable, Drawing.Color.Black, Drawing.Color.Gray)

                        If 処理4.Checked Then
                            SEL_019.Enabled = True
                            SEL_017.Enabled = True
                            SEL_021.Enabled = True
                            SEL_023.Enabled = True
                        End If
                    End If
                    If Integer.Parse(CStr(dbReader.Item("y024f"))) = 1 Then
                        DirectCast(Me.Page.FindControl("様02_4F1"), Button).Enabled = Enable
                        DirectCast(Me.Page.FindControl("様02_4F1"), Button).ForeColor = IIf(Enable, Drawing.Color.Black, Drawing.Color.Gray)
                        DirectCast(Me.Page.FindControl("様02_4F2"), Button).Enabled = Enable
                        DirectCast(Me.Page.FindControl("様02_4F2"), Button).ForeColor = IIf(Enable, Drawing.Color.Black, Drawing.Color.Gray)
                        DirectCast(Me.Page.FindControl("様02_4F3"), Button).Enabled = Enable
                        DirectCast(Me.Page.FindControl("様02_4F3"), Button).ForeColor = IIf(Enable, Drawing.Color.Black, Drawing.Color.Gray)
                        DirectCast(Me.Page.FindControl("様02_4F4"), Button).Enabled = Enable
                        DirectCast(Me.Page.FindControl("様02_4F4"), Button).ForeColor = IIf(Enable, Drawing.Color.Black, Drawing.Color.Gray)

                        If 処理4.Checked Then
                            SEL_036.Enabled = True
                            SEL_034.Enabled = True
                            SEL_038.Enabled = True
                            SEL_040.Enabled = True
                        End If
                    End If
                    ' y025f covers only two buttons, unlike the four-button groups above, and
                    ' pairs with two SEL_ controls.
                    If Integer.Parse(CStr(dbReader.Item("y025f"))) = 1 Then
                        DirectCast(Me.Page.FindControl("様02_5F1"), Button).Enabled = Enable
                        DirectCast(Me.Page.FindControl("様02_5F1"), Button).ForeColor = IIf(Enable, Drawing.Color.Black, Drawing.Color.Gray)
                        DirectCast(Me.Page.FindControl("様02_5F2"), Button).Enabled = Enable
                        DirectCast(Me.Page.FindControl("様02_5F2"), Button).ForeColor = IIf(Enable, Drawing.Color.Black, Drawing.Color.Gray)

                        If 処理4.Checked Then
                            SEL_025.Enabled = True
                            SEL_027.Enabled = True
                        End If
                    End If

                    ' The FN flags mirror the F flags with N-suffixed button IDs and separate SEL_
                    ' controls. For example, y021fn drives 様02_1F1N to 様02_1F4N and, while 処理4 is
                    ' checked, SEL_004, SEL_002, SEL_006 and SEL_008.
                    If Integer.Parse(CStr(dbReader.Item("y021fn"))) = 1 Then
                        DirectCast(Me.Page.FindControl("様02_1F1N"), Button).Enabled = Enable
                        DirectCast(Me.Page.FindControl("様02_1F1N"), Button).ForeColor = IIf(Enable, Drawing.Color.Black, Drawing.Color.Gray)
                        DirectCast(Me.Page.FindControl("様02_1F2N"), Button).Enabled = Enable
                        DirectCast(Me.Page.FindControl("様02_1F2N"), Button).ForeColor = IIf(Enable, Drawing.Color.Black, Drawing.Color.Gray)
                        DirectCast(Me.Page.FindControl("様02_1F3N"), Button).Enabled = Enable
                        DirectCast(Me.Page.FindControl("様02_1F3N"), Button).ForeColor = IIf(Enable, Drawing.Color.Black, Drawing.Color.Gray)
                        DirectCast(Me.Page.FindControl("様02_1F4N"), Button).Enabled = Enable
                        DirectCast(Me.Page.FindControl("様02_1F4N"), Button).ForeColor = IIf(Enable, Drawing.Color.Black, Drawing.Color.Gray)

                        If 処理4.Checked Then
                            SEL_004.Enabled = True
                            SEL_002.Enabled = True
                            SEL_006.Enabled = True
                            SEL_008.Enabled = True
                        End If
                    End If
                    If Integer.Parse(CStr(dbReader.Item("y022fn"))) = 1 Then
                        DirectCast(Me.Page.FindControl("様02_2F1N"), Button).Enabled = Enable
                        DirectCast(Me.Page.FindControl("様02_2F1N"), Button).ForeColor = IIf(Enable, Drawing.Color.Black, Drawing.Color.Gray)
                        DirectCast(Me.Page.FindControl("様02_2F2N"), Button).Enabled = Enable
                        DirectCast(Me.Page.FindControl("様02_2F2N"), Button).ForeColor = IIf(Enable, Drawing.Color.Black, Drawing.Color.Gray)
                        DirectCast(Me.Page.FindControl("様02_2F3N"), Button).Enabled = Enable
                        DirectCast(Me.Page.FindControl("様02_2F3N"), Button).ForeColor = IIf(Enable, Drawing.Color.Black, Drawing.Color.Gray)
                        DirectCast(Me.Page.FindControl("様02_2F4N"), Button).Enabled = Enable
                        DirectCast(Me.Page.FindControl("様02_2F4N"), Button).ForeColor = IIf(Enable, Drawing.Color.Black, Drawing.Color.Gray)

                        If 処理4.Checked Then
                            SEL_012.Enabled = True
                            SEL_010.Enabled = True
                            SEL_014.Enabled = True
                            SEL_016.Enabled = True
                        End If
                    End If
                    If Integer.Parse(CStr(dbReader.Item("y023fn"))) = 1 Then
                        DirectCast(Me.Page.FindControl("様02_3F1N"), Button).Enabled = Enable
                        DirectCast(Me.Page.FindControl("様02_3F1N"), Button).ForeColor = IIf(Enable, Drawing.Color.Black, Drawing.Color.Gray)
                        DirectCast(Me.Page.FindControl("様02_3F2N"), Button).Enabled = Enable
                        DirectCast(Me.Page.FindControl("様02_3F2N"), Button).ForeColor = IIf(Enable, Drawing.Color.Black, Drawing.Color.Gray)
                        DirectCast(Me.Page.FindControl("様02_3F3N"), Button).Enabled = Enable
                        DirectCast(Me.Page.FindControl("様02_3F3N"), Button).ForeColor = IIf(Enable, Drawing.Color.Black, Drawing.Color.Gray)
                        DirectCast(Me.Page.FindControl("様02_3F4N"), Button).Enabled = Enable
                        DirectCast(Me.Page.FindControl("様02_3F4N"), Button).ForeColor = IIf(Enable, Drawing.Color.Black, Drawing.Color.Gray)

                        If 処理4.Checked Then
                            SEL_020.Enabled = True
                            SEL_018.Enabled = True
                            SEL_022.Enabled = True
                            SEL_024.Enabled = True
                        End If
                    End If
                    If Integer.Parse(CStr(dbReader.Item("y024fn"))) = 1 Then
                        DirectCast(Me.Page.FindControl("様02_4F1N"), Button).Enabled = Enable
                        DirectCast(Me.Page.FindControl("様02_4F1N"), Button).ForeColor = IIf(Enable, Drawing.Color.Black, Drawing.Color.Gray)
                        DirectCast(Me.Page.FindControl("様02_4F2N"), Button).Enabled = Enable
                        DirectCast(Me.Page.FindControl("様02_4F2N"), Button).ForeColor = IIf(Enable, Drawing.Color.Black, Drawing.Color.Gray)
                        DirectCast(Me.Page.FindControl("様02_4F3N"), Button).Enabled = Enable
                        DirectCast(Me.Page.FindControl("様02_4F3N"), Button).ForeColor = IIf(Enable, Drawing.Color.Black, Drawing.Color.Gray)
                        DirectCast(Me.Page.FindControl("様02_4F4N"), Button).Enabled = Enable
                        DirectCast(Me.Page.FindControl("様02_4F4N"), Button).ForeColor = IIf(Enable, Drawing.Color.Black, Drawing.Color.Gray)

                        If 処理4.Checked Then
                            SEL_037.Enabled = True
                            SEL_035.Enabled = True
                            SEL_039.Enabled = True
                            SEL_041.Enabled = True
                        End If
                    End If
                    ' y025fn is the smallest group: it controls the single button 様02_5F1N and the
                    ' single control SEL_026.
                    If Integer.Parse(CStr(dbReader.Item("y025fn"))) = 1 Then
                        DirectCast(Me.Page.FindControl("様02_5F1N"), Button).Enabled = Enable
                        DirectCast(Me.Page.FindControl("様02_5F1N"), Button).ForeColor = IIf(Enable, Drawing.Color.Black, Drawing.Color.Gray)

                        If 処理4.Checked Then
                            SEL_026.Enabled = True
                        End If
                    End If
                End While
            End If

            'データセットのクローズ
            objDbIf.Disconnect()
            ' These two calls are reached only when the loop finishes. If an exception is thrown
            ' earlier they are skipped, and only the Dispose in the Finally block runs.
            dbReader.Dispose()

            ' Setting True here, after the disconnect, is what lets callers tell a completed pass
            ' from one that was cut short.
            Prs_様式ボタンAllCtrl = True

        Catch ex As Exception
            ' The exception is logged under the page name and this method's name and is not
            ' rethrown, so the caller learns of the failure only through the False result.
            Call LogWrite("基menu1", System.Reflection.MethodBase.GetCurrentMethod().Name, ex)
        Finally
            ' This runs on both the success and the failure paths, so the OdbcDbIf object is
            ' disposed even when Connect, the query or a row update throws.
            objDbIf.Dispose()
        End Try

    End Function

End Class
