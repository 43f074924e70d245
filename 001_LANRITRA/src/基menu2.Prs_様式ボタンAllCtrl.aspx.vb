Option Explicit On
Imports System.Data.Odbc
Imports ENG = CHKIB.clsREAD_ENGINEERS
Imports UTI = CHKIB.clsREAD_01_UTI
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls

Partial Public Class 基menu2
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Applies the per-year, per-prefecture and per-insurer form settings to the menu buttons.
    ''' Returns True only when the query and every row were processed without an exception. On any
    ''' exception it logs and returns False, and any changes already applied stay in place.
    ''' </summary>
    Private Function Prs_様式ボタンAllCtrl(Enable As Boolean) As Boolean
        ' ret stays False unless the loop, Disconnect and the reader's Dispose all finish, so any
        ' exception raised before the assignment near the end makes the method report False.
        Dim ret = False
        Dim sb As New Text.StringBuilder
        ' The reader is declared outside Try and starts as Nothing, so it has a defined value
        ' until ExecuteSql2 assigns it.
        Dim dr As OdbcDataReader = Nothing
        ' odb is created before Try so that the Finally block can always reach it. Because the
        ' constructor runs outside the handler, an exception from it would go to the caller
        ' instead of being logged.
        Dim odb As New OdbcDbIf

        ' Fields are later read by name through dr("..."), so the column order here does not
        ' affect the loop. Each column is passed to Integer.Parse. A NULL value cannot become a
        ' String and throws, and text such as "1.0" fails to parse. Either way the method ends in
        ' the Catch block and returns False.
        sb.Append("SELECT y02, y022, y023, y024, y025, y01, y03, y021f, y022f, y023f, y024f, y025f, y021fn, y022fn, y023fn, y024fn, y025fn FROM 基様式選択表 ")
        ' nendo is quoted as text, while tcd and hcd are inserted bare. Those two globals must
        ' therefore hold numeric values, or the statement fails and the method returns False.
        sb.Append(String.Format("WHERE nendo='{0}' AND tcd={1} AND hcd={2};",
                                gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ))
        ' Connect and the query both sit inside Try, so a failure to reach the database is logged
        ' and reported as False rather than thrown to the caller.
        Try
            odb.Connect("kokuho", "kokuho", "kokuho", -1)

            ' The reader is used forward-only, once, and is closed after the loop finishes.
            dr = odb.ExecuteSql2(sb.ToString, -1)
            ' No matching row leaves every control unchanged and still returns True. Several
            ' matching rows combine, because each row can only set controls and never undo one.
            If dr.HasRows Then
                ' The flags in each row are always checked in the same order: the main forms y02
                ' to y025, then y01 and y03, then the five "f" groups, then the five "fn" groups.
                ' If a row throws partway through, the flags earlier in this order have been
                ' applied and the later ones have not.
                While dr.Read

                    ' Only a flag equal to 1 changes anything. A button whose flag is 0 or any
                    ' other number is left exactly as it was before the call, so greying out
                    ' unlisted forms has to happen elsewhere.
                    If Integer.Parse(dr("y02")) = 1 Then
                        ' Page.FindControl searches only the page's own naming container, so a
                        ' button placed inside another naming container comes back as Nothing. If
                        ' the ID belongs to a control that is not a Button, the CType throws
                        ' InvalidCastException.
                        CType(Page.FindControl("様02_1"), Button).Enabled = Enable
                        ' The colour follows Enable so a disabled button reads as grey and an
                        ' enabled one as black.
                        CType(Page.FindControl("様02_1"), Button).ForeColor = IIf(Enable = True, Drawing.Color.Black, Drawing.Color.Gray)
                        ' The SEL_ controls are only ever switched on here, never off, and this
                        ' ignores Enable. Calling with Enable = False still enables them when 処理4
                        ' is checked.
                        If 処理4.Checked = True Then
                            ' Selectors are used directly as page members, while buttons are found
                            ' by ID at run time. Renaming a selector is therefore caught at
                            ' compile time, but renaming a button only fails when its flag is 1.
                            SEL_028.Enabled = True
                        End If
                    End If
                    ' With y022 = 1, Enable = True and 処理4 checked, 様02_2 becomes enabled and
                    ' black and SEL_029 becomes enabled. With 処理4 unchecked, only the button
                    ' changes.
                    If Integer.Parse(dr("y022")) = 1 Then
                        CType(Page.FindControl("様02_2"), Button).Enabled = Enable
                        ' IIf evaluates both branches and returns Object, which is converted to
                        ' Color on assignment. Both branches are constants here, so the eager
                        ' evaluation has no side effect.
                        CType(Page.FindControl("様02_2"), Button).ForeColor = IIf(Enable = True, Drawing.Color.Black, Drawing.Color.Gray)
                        If 処理4.Checked = True Then
                            SEL_029.Enabled = True
                        End If
                    End If
                    ' y023 follows the same pattern, driving button 様02_3 and selector SEL_030.
                    If Integer.Parse(dr("y023")) = 1 Then
                        ' Every button in this method receives the same Enable value, so one call
                        ' can only enable all flagged buttons or disable all of them, never a mix.
                        CType(Page.FindControl("様02_3"), Button).Enabled = Enable
                        CType(Page.FindControl("様02_3"), Button).ForeColor = IIf(Enable = True, Drawing.Color.Black, Drawing.Color.Gray)
                        If 処理4.Checked = True Then
                            SEL_030.Enabled = True
                        End If
                    End If
                    ' SEL_042 is the selector for 様02_4, out of sequence with the neighbouring 028
                    ' to 031.
                    If Integer.Parse(dr("y024")) = 1 Then
                        ' y024 drives 様02_4 and SEL_042. SEL_031 is therefore left for y025 below.
                        CType(Page.FindControl("様02_4"), Button).Enabled = Enable
                        CType(Page.FindControl("様02_4"), Button).ForeColor = IIf(Enable = True, Drawing.Color.Black, Drawing.Color.Gray)
                        If 処理4.Checked = True Then
                            SEL_042.Enabled = True
                        End If
                    End If
                    ' Across the main forms, the selectors run 028, 029, 030, 042, 031, 032 and
                    ' 033 for y02, y022, y023, y024, y025, y01 and y03.
                    If Integer.Parse(dr("y025")) = 1 Then
                        CType(Page.FindControl("様02_5"), Button).Enabled = Enable
                        CType(Page.FindControl("様02_5"), Button).ForeColor = IIf(Enable = True, Drawing.Color.Black, Drawing.Color.Gray)
                        If 処理4.Checked = True Then
                            SEL_031.Enabled = True
                        End If
                    End If
                    ' y01 and y03 sit outside the 様02 series but follow the same one-button,
                    ' one-selector pattern.
                    If Integer.Parse(dr("y01")) = 1 Then
                        CType(Page.FindControl("様01"), Button).Enabled = Enable
                        CType(Page.FindControl("様01"), Button).ForeColor = IIf(Enable = True, Drawing.Color.Black, Drawing.Color.Gray)
                        If 処理4.Checked = True Then
                            SEL_032.Enabled = True
                        End If
                    End If
                    ' Worked case: Enable = False, y03 = 1 and 処理4 checked leaves 様03 disabled and
                    ' grey while SEL_033 is enabled.
                    If Integer.Parse(dr("y03")) = 1 Then
                        CType(Page.FindControl("様03"), Button).Enabled = Enable
                        CType(Page.FindControl("様03"), Button).ForeColor = IIf(Enable = True, Drawing.Color.Black, Drawing.Color.Gray)
                        If 処理4.Checked = True Then
                            SEL_033.Enabled = True
                        End If
                    End If

                    'FaxCheckの添付資料 2021
                    If Integer.Parse(dr("y021f")) = 1 Then
                        ' A missing control makes FindControl return Nothing, and setting Enabled
                        ' on it throws. The exception is caught below, so the remaining flags in
                        ' this row are not applied.
                        CType(Page.FindControl("様02_1F1"), Button).Enabled = Enable
                        ' Each "f" group applies the same Enabled value and colour to four
                        ' buttons, F1 to F4, that share a prefix. An error on any one of them
                        ' stops the rest of the row.
                        CType(Page.FindControl("様02_1F1"), Button).ForeColor = IIf(Enable = True, Drawing.Color.Black, Drawing.Color.Gray)
                        CType(Page.FindControl("様02_1F2"), Button).Enabled = Enable
                        CType(Page.FindControl("様02_1F2"), Button).ForeColor = IIf(Enable = True, Drawing.Color.Black, Drawing.Color.Gray)
                        CType(Page.FindControl("様02_1F3"), Button).Enabled = Enable
                        CType(Page.FindControl("様02_1F3"), Button).ForeColor = IIf(Enable = True, Drawing.Color.Black, Drawing.Color.Gray)
                        CType(Page.FindControl("様02_1F4"), Button).Enabled = Enable
                        CType(Page.FindControl("様02_1F4"), Button).ForeColor = IIf(Enable = True, Drawing.Color.Black, Drawing.Color.Gray)
                        ' Each "f" group enables odd-numbered SEL_ controls and its matching "fn"
                        ' group enables the next number up. For example, y021f enables 001, 003,
                        ' 005 and 007, and y021fn enables 002, 004, 006 and 008. The y024 pair
                        ' follows the same rule with 034 to 040 and 035 to 041.
                        If 処理4.Checked = True Then
                            ' These assignments are independent, so listing 003 before 001 has no
                            ' effect on the result.
                            SEL_003.Enabled = True
                            SEL_001.Enabled = True
                            SEL_005.Enabled = True
                            SEL_007.Enabled = True
                        End If
                    End If

                    ' For y021f, y022f and y023f (group n = 1, 2, 3), the selectors are 8(n−1)+1,
                    ' +3, +5 and +7. For n = 2 that gives 9, 11, 13 and 15, which matches this
                    ' block.
                    If Integer.Parse(dr("y022f")) = 1 Then
                        CType(Page.FindControl("様02_2F1"), Button).Enabled = Enable
                        CType(Page.FindControl("様02_2F1"), Button).ForeColor = IIf(Enable = True, Drawing.Color.Black, Drawing.Color.Gray)
                        CType(Page.FindControl("様02_2F2"), Button).Enabled = Enable
                        CType(Page.FindControl("様02_2F2"), Button).ForeColor = IIf(Enable = True, Drawing.Color.Black, Drawing.Color.Gray)
                        CType(Page.FindControl("様02_2F3"), Button).Enabled = Enable
                        CType(Page.FindControl("様02_2F3"), Button).ForeColor = IIf(Enable = True, Drawing.Color.Black, Drawing.Color.Gray)
                        CType(Page.FindControl("様02_2F4"), Button).Enabled = Enable
                        CType(Page.FindControl("様02_2F4"), Button).ForeColor = IIf(Enable = True, Drawing.Color.Black, Drawing.Color.Gray)
                        If 処理4.Checked = True Then
                            SEL_011.Enabled = True
                            SEL_009.Enabled = True
                            SEL_013.Enabled = True
                            SEL_015.Enabled = True
                        End If
                    End If
                    ' With n = 3 the same formula gives 17, 19, 21 and 23, the selectors in this
                    ' block.
                    If Integer.Parse(dr("y023f")) = 1 Then
                        CType(Page.FindControl("様02_3F1"), Button).Enabled = Enable
                        CType(Page.FindControl("様02_3F1"), Button).ForeColor = IIf(Enable = True, Drawing.Color.Black, Drawing.Color.Gray)
                        CType(Page.FindControl("様02_3F2"), Button).Enabled = Enable
                        CType(Page.FindControl("様02_3F2"), Button).ForeColor = IIf(Enable = True, Drawing.Color.Black, Drawing.Color.Gray)
                        CType(Page.FindControl("様02_3F3"), Button).Enabled = Enable
                        CType(Page.FindControl("様02_3F3"), Button).ForeColor = IIf(Enable = True, Drawing.Color.Black, Drawing.Color.Gray)
                        CType(Page.FindControl("様02_3F4"), Button).Enabled = Enable
                        CType(Page.FindControl("様02_3F4"), Button).ForeColor = IIf(Enable = True, Drawing.Color.Black, Drawing.Color.Gray)
                        If 処理4.Checked = True Then
                            SEL_019.Enabled = True
                            SEL_017.Enabled = True
                            SEL_021.Enabled = True
                            SEL_023.Enabled = True
                        End If
                    End If
                    ' y024f does not continue the 8-step run from 025. Its selectors jump to 034,
                    ' 036, 038 and 040.
                    If Integer.Parse(dr("y024f")) = 1 Then
                        CType(Page.FindControl("様02_4F1"), Button).Enabled = Enable
                        CType(Page.FindControl("様02_4F1"), Button).ForeColor = IIf(Enable = True, Drawing.Color.Black, Drawing.Color.Gray)
                        CType(Page.FindControl("様02_4F2"), Button).Enabled = Enable
                        CType(Page.FindControl("様02_4F2"), Button).ForeColor = IIf(Enable = True, Drawing.Color.Black, Drawing.Color.Gray)
                        CType(Page.FindControl("様02_4F3"), Button).Enabled = Enable
                        CType(Page.FindControl("様02_4F3"), Button).ForeColor = IIf(Enable = True, Drawing.Color.Black, Drawing.Color.Gray)
                        CType(Page.FindControl("様02_4F4"), Button).Enabled = Enable
                        CType(Page.FindControl("様02_4F4"), Button).ForeColor = IIf(Enable = True, Drawing.Color.Black, Drawing.Color.Gray)
                        If 処理4.Checked = True Then
                            SEL_036.Enabled = True
                            SEL_034.Enabled = True
                            SEL_038.Enabled = True
                            SEL_040.Enabled = True
                        End If
                    End If
                    ' The y025 attachment set is smaller: y025f drives two buttons and two
                    ' selectors, and y025fn below drives one of each.
                    If Integer.Parse(dr("y025f")) = 1 Then
                        ' y025f takes 025 and 027, which leaves 026 for its "fn" partner. This
                        ' keeps the odd/even split used by the other pairs.
                        CType(Page.FindControl("様02_5F1"), Button).Enabled = Enable
                        CType(Page.FindControl("様02_5F1"), Button).ForeColor = IIf(Enable = True, Drawing.Color.Black, Drawing.Color.Gray)
                        CType(Page.FindControl("様02_5F2"), Button).Enabled = Enable
                        CType(Page.FindControl("様02_5F2"), Button).ForeColor = IIf(Enable = True, Drawing.Color.Black, Drawing.Color.Gray)
                        If 処理4.Checked = True Then
                            SEL_025.Enabled = True
                            SEL_027.Enabled = True
                        End If
                    End If

                    ' "fn" groups use the same button IDs as their "f" partner with an N suffix,
                    ' so 様02_1F1 pairs with 様02_1F1N. A row can set both, either or neither,
                    ' because each flag is tested on its own.
                    If Integer.Parse(dr("y021fn")) = 1 Then
                        CType(Page.FindControl("様02_1F1N"), Button).Enabled = Enable
                        CType(Page.FindControl("様02_1F1N"), Button).ForeColor = IIf(Enable = True, Drawing.Color.Black, Drawing.Color.Gray)
                        CType(Page.FindControl("様02_1F2N"), Button).Enabled = Enable
                        CType(Page.FindControl("様02_1F2N"), Button).ForeColor = IIf(Enable = True, Drawing.Color.Black, Drawing.Color.Gray)
                        CType(Page.FindControl("様02_1F3N"), Button).Enabled = Enable
                        CType(Page.FindControl("様02_1F3N"), Button).ForeColor = IIf(Enable = True, Drawing.Color.Black, Drawing.Color.Gray)
                        CType(Page.FindControl("様02_1F4N"), Button).Enabled = Enable
                        CType(Page.FindControl("様02_1F4N"), Button).ForeColor = IIf(Enable = True, Drawing.Color.Black, Drawing.Color.Gray)
                        If 処理4.Checked = True Then
                            SEL_004.Enabled = True
                            SEL_002.Enabled = True
                            SEL_006.Enabled = True
                            SEL_008.Enabled = True
                        End If
                    End If
                    ' y022fn pairs with y022f. Its selectors are one above the "f" ones: 010, 012,
                    ' 014 and 016.
                    If Integer.Parse(dr("y022fn")) = 1 Then
                        CType(Page.FindControl("様02_2F1N"), Button).Enabled = Enable
                        CType(Page.FindControl("様02_2F1N"), Button).ForeColor = IIf(Enable = True, Drawing.Color.Black, Drawing.Color.Gray)
                        CType(Page.FindControl("様02_2F2N"), Button).Enabled = Enable
                        CType(Page.FindControl("様02_2F2N"), Button).ForeColor = IIf(Enable = True, Drawing.Color.Black, Drawing.Color.Gray)
                        CType(Page.FindControl("様02_2F3N"), Button).Enabled = Enable
                        CType(Page.FindControl("様02_2F3N"), Button).ForeColor = IIf(Enable = True, Drawing.Color.Black, Drawing.Color.Gray)
                        CType(Page.FindControl("様02_2F4N"), Button).Enabled = Enable
                        CType(Page.FindControl("様02_2F4N"), Button).ForeColor = IIf(Enable = True, Drawing.Color.Black, Drawing.Color.Gray)
                        If 処理4.Checked = True Then
                            SEL_012.Enabled = True
                            SEL_010.Enabled = True
                            SEL_014.Enabled = True
                            SEL_016.Enabled = True
                        End If
                    End If
                    ' y023fn takes 018, 020, 022 and 024, one above the y023f selectors.
                    If Integer.Parse(dr("y023fn")) = 1 Then
                        CType(Page.FindControl("様02_3F1N"), Button).Enabled = Enable
                        CType(Page.FindControl("様02_3F1N"), Button).ForeColor = IIf(Enable = True, Drawing.Color.Black, Drawing.Color.Gray)
                        CType(Page.FindControl("様02_3F2N"), Button).Enabled = Enable
                        CType(Page.FindControl("様02_3F2N"), Button).ForeColor = IIf(Enable = True, Drawing.Color.Black, Drawing.Color.Gray)
                        CType(Page.FindControl("様02_3F3N"), Button).Enabled = Enable
                        CType(Page.FindControl("様02_3F3N"), Button).ForeColor = IIf(Enable = True, Drawing.Color.Black, Drawing.Color.Gray)
                        CType(Page.FindControl("様02_3F4N"), Button).Enabled = Enable
                        CType(Page.FindControl("様02_3F4N"), Button).ForeColor = IIf(Enable = True, Drawing.Color.Black, Drawing.Color.Gray)
                        If 処理4.Checked = True Then
                            SEL_020.Enabled = True
                            SEL_018.Enabled = True
                            SEL_022.Enabled = True
                            SEL_024.Enabled = True
                        End If
                    End If
                    ' y024fn takes 035, 037, 039 and 041, the even partners of the y024f run.
                    If Integer.Parse(dr("y024fn")) = 1 Then
                        CType(Page.FindControl("様02_4F1N"), Button).Enabled = Enable
                        CType(Page.FindControl("様02_4F1N"), Button).ForeColor = IIf(Enable = True, Drawing.Color.Black, Drawing.Color.Gray)
                        CType(Page.FindControl("様02_4F2N"), Button).Enabled = Enable
                        CType(Page.FindControl("様02_4F2N"), Button).ForeColor = IIf(Enable = True, Drawing.Color.Black, Drawing.Color.Gray)
                        CType(Page.FindControl("様02_4F3N"), Button).Enabled = Enable
                        CType(Page.FindControl("様02_4F3N"), Button).ForeColor = IIf(Enable = True, Drawing.Color.Black, Drawing.Color.Gray)
                        CType(Page.FindControl("様02_4F4N"), Button).Enabled = Enable
                        CType(Page.FindControl("様02_4F4N"), Button).ForeColor = IIf(Enable = True, Drawing.Color.Black, Drawing.Color.Gray)
                        If 処理4.Checked = True Then
                            SEL_037.Enabled = True
                            SEL_035.Enabled = True
                            SEL_039.Enabled = True
                            SEL_041.Enabled = True
                        End If
                    End If
                    ' y025fn has a single button, 様02_5F1N, matching the two-button y025f group
                    ' above it.
                    If Integer.Parse(dr("y025fn")) = 1 Then
                        CType(Page.FindControl("様02_5F1N"), Button).Enabled = Enable
                        CType(Page.FindControl("様02_5F1N"), Button).ForeColor = IIf(Enable = True, Drawing.Color.Black, Drawing.Color.Gray)
                        ' Only SEL_026 pairs with y025fn, matching its single button.
                        If 処理4.Checked = True Then
                            SEL_026.Enabled = True
                        End If
                    End If
                End While
            End If
            ' Disconnect and the reader's Dispose run only when no exception occurred. On the
            ' exception path, only the Finally block's Dispose of odb runs.
            odb.Disconnect()
            dr.Dispose()
            ' This assignment comes last, so an exception from Disconnect or the reader's Dispose
            ' still yields False even though every control was already set.
            ret = True
        Catch ex As Exception
            ' The exception is logged with the page name and the name of this method, then
            ' swallowed. The caller sees only the False result and must check it to notice a
            ' partial update.
            LogWrite("基menu2", Reflection.MethodBase.GetCurrentMethod().Name, ex)
        Finally
            ' Runs on both success and failure, so the connection object is released even when
            ' Connect, the query or a Parse throws.
            odb.Dispose()
        End Try
        ' The function has a single exit point, so the value returned is whatever ret holds after
        ' the Try block, whether it ended in success or in the Catch.
        Return ret
    End Function

End Class
