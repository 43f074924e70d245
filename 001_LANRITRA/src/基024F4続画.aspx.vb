' Validates the entered figures and builds the query that loads them, both keyed by the page's
' gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ and gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ values. Data_Check copies that key, with gﾈﾝｹﾞﾂ and gdiv,
' into a ClsCheck instance and clears every "ERR" marker label. It then runs the checker's
' routines in a fixed order and asks the checker, one error code at a time, whether an error
' exists. It marks the matching label, puts focus on the first failing input and opens the error
' print window. Sql_Select_Set returns a SELECT that inner-joins three tables on that same
' three-part key, so the loaded row and the checks refer to the same record.
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Data.SqlClient
Partial Public Class 基024F4続画
    Inherits System.Web.UI.Page


    ''' <summary>
    ''' Returns True only when the whole sequence finishes without an exception, whether or not any
    ''' item was marked "ERR". The caller therefore learns whether the check ran, not whether the
    ''' data passed; per-item results appear only in the marker labels and the print window.
    ''' </summary>
    Private Function Data_Check() As Boolean
        ' False is the default result, so any exception caught below leaves the function returning
        ' False.
        Data_Check = False

        ' データチェック
        Dim CheckClass As New ClsCheck()
        CheckClass.Open()
        ' These five assignments hand the page's current key and context values to the checker
        ' before any check runs. Every check and Exist lookup below depends on them, so they must
        ' stay ahead of the check calls.
        CheckClass.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        CheckClass.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        CheckClass.gﾈﾝｹﾞﾂ = gﾈﾝｹﾞﾂ
        CheckClass.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
        CheckClass.gdiv = gdiv

        ' Holds the first input box found in error, in the order the Exist checks run below.
        ' Nothing means no error has been found yet, and the box stays unfocused.
        Dim フォーカス設定 As TextBox = Nothing

        ' Everything from clearing the markers to opening the print window sits in one Try, so a
        ' failure at any step stops the remaining steps. Markers already set to "ERR" before the
        ' failure stay on the page.
        Try

            ' All 60 marker labels are blanked first because each one is only ever set to "ERR"
            ' below, never reset. Without this, a marker from an earlier run would stay visible
            ' after its item passes. The 60 labels cover 15 item groups, each with a plain, A, B
            ' and C label.
            K091MK.Text = ""
            K091AMK.Text = ""
            K091BMK.Text = ""
            K091CMK.Text = ""
            K092MK.Text = ""
            K092AMK.Text = ""
            K092BMK.Text = ""
            K092CMK.Text = ""
            K094MK.Text = ""
            K094AMK.Text = ""
            K094BMK.Text = ""
            K094CMK.Text = ""
            K095MK.Text = ""
            K095AMK.Text = ""
            K095BMK.Text = ""
            K095CMK.Text = ""
            K097MK.Text = ""
            K097AMK.Text = ""
            K097BMK.Text = ""
            K097CMK.Text = ""
            K098MK.Text = ""
            K098AMK.Text = ""
            K098BMK.Text = ""
            K098CMK.Text = ""
            K112MK.Text = ""
            K112AMK.Text = ""
            K112BMK.Text = ""
            K112CMK.Text = ""
            K115MK.Text = ""
            K115AMK.Text = ""
            K115BMK.Text = ""
            K115CMK.Text = ""
            K118MK.Text = ""
            K118AMK.Text = ""
            K118BMK.Text = ""
            K118CMK.Text = ""
            K172MK.Text = ""
            K172AMK.Text = ""
            K172BMK.Text = ""
            K172CMK.Text = ""
            K175MK.Text = ""
            K175AMK.Text = ""
            K175BMK.Text = ""
            K175CMK.Text = ""
            K178MK.Text = ""
            K178AMK.Text = ""
            K178BMK.Text = ""
            K178CMK.Text = ""
            K211MK.Text = ""
            K211AMK.Text = ""
            K211BMK.Text = ""
            K211CMK.Text = ""
            K212MK.Text = ""
            K212AMK.Text = ""
            K212BMK.Text = ""
            K212CMK.Text = ""
            K213MK.Text = ""
            K213AMK.Text = ""
            K213BMK.Text = ""
            K213CMK.Text = ""
          
            フォーカス設定 = Nothing


            ' The checker's ERRW削 call runs before the check routines. The check calls and
            ' ERR作(50) follow it in sequence, and the Exist lookups come after all of them, so
            ' this ordering must be kept when adding checks.
            CheckClass.ERRW削()


            ' The five check routines run in sequence with the argument 0. Their effect is visible
            ' here only through the Exist lookups that follow ERR作(50).
            CheckClass.基024F4続CHK3(0)
            CheckClass.基024F4続CHK4(0)
            CheckClass.基024F4続CHK5(0)
            CheckClass.基024F4続CHK6(0)
            CheckClass.基024F4続CHK7(0)


            ' Runs after all five check routines and before any Exist lookup, so each lookup below
            ' sees the state left by the complete set of checks.
            CheckClass.ERR作(50)


            ' Each block passes one error code to Exist, together with "CHERR", "ERRCD" and the
            ' condition 正誤='×'. A True result sets the label for one item to "ERR" and, if no
            ' earlier block has claimed focus, records that item's input box. There is exactly one
            ' block for each of the 60 cleared labels.
            If CheckClass.Exist(1, "K1F4127", "CHERR", "ERRCD", "正誤='×' ") Then
                K091MK.Text = "ERR"

                ' Only the first failing block sets the focus target, so later errors never move
                ' it. For example, if K1F4129 and K1F4141 both report errors, focus goes to H09102
                ' because its block runs first.
                If フォーカス設定 Is Nothing Then

                    フォーカス設定 = H09101

                End If

            End If
            If CheckClass.Exist(1, "K1F4129", "CHERR", "ERRCD", "正誤='×' ") Then
                K091AMK.Text = "ERR"

                If フォーカス設定 Is Nothing Then

                    フォーカス設定 = H09102

                End If

            End If
            If CheckClass.Exist(1, "K1F4131", "CHERR", "ERRCD", "正誤='×' ") Then
                K091BMK.Text = "ERR"

                If フォーカス設定 Is Nothing Then

                    フォーカス設定 = H09103

                End If

            End If
            If CheckClass.Exist(1, "K1F4133", "CHERR", "ERRCD", "正誤='×' ") Then
                K091CMK.Text = "ERR"

                If フォーカス設定 Is Nothing Then

                    フォーカス設定 = H09104

                End If

            End If
            ' From here the order interleaves the 092, 112 and 172 groups instead of finishing one
            ' group first. If both K1F4142 and K1F4145 report errors, focus goes to H11201
            ' (checked earlier) rather than H09202, even though H09202 belongs to the group
            ' checked first.
            If CheckClass.Exist(1, "K1F4141", "CHERR", "ERRCD", "正誤='×' ") Then
                K092MK.Text = "ERR"

                If フォーカス設定 Is Nothing Then

                    フォーカス設定 = H09201

                End If

            End If
            ' Code K1F4142 marks the 112 group although the surrounding codes mark the 092 group.
            ' The code-to-label pairing is fixed per block, so a change to one must update the
            ' label and the focus box together.
            If CheckClass.Exist(1, "K1F4142", "CHERR", "ERRCD", "正誤='×' ") Then
                K112MK.Text = "ERR"

                If フォーカス設定 Is Nothing Then

                    フォーカス設定 = H11201

                End If

            End If
            ' The 172 group uses codes in the K1F427x–K1F428x range, separate from the K1F41xx
            ' codes of the 092 and 112 groups it is interleaved with.
            If CheckClass.Exist(1, "K1F4277", "CHERR", "ERRCD", "正誤='×' ") Then
                K172MK.Text = "ERR"

                If フォーカス設定 Is Nothing Then

                    フォーカス設定 = H17201

                End If

            End If
            ' The A column of the 092, 112 and 172 groups follows, in the same three-way order as
            ' the plain columns above. The B and C columns repeat that order afterwards.
            If CheckClass.Exist(1, "K1F4145", "CHERR", "ERRCD", "正誤='×' ") Then
                K092AMK.Text = "ERR"

                If フォーカス設定 Is Nothing Then

                    フォーカス設定 = H09202

                End If

            End If
            If CheckClass.Exist(1, "K1F4146", "CHERR", "ERRCD", "正誤='×' ") Then
                K112AMK.Text = "ERR"

                If フォーカス設定 Is Nothing Then

                    フォーカス設定 = H11202

                End If

            End If
            If CheckClass.Exist(1, "K1F4279", "CHERR", "ERRCD", "正誤='×' ") Then
                K172AMK.Text = "ERR"

                If フォーカス設定 Is Nothing Then

                    フォーカス設定 = H17202

                End If

            End If
            If CheckClass.Exist(1, "K1F4149", "CHERR", "ERRCD", "正誤='×' ") Then
                K092BMK.Text = "ERR"

                If フォーカス設定 Is Nothing Then

                    フォーカス設定 = H09203

                End If

            End If
            If CheckClass.Exist(1, "K1F4150", "CHERR", "ERRCD", "正誤='×' ") Then
                K112BMK.Text = "ERR"

                If フォーカス設定 Is Nothing Then

                    フォーカス設定 = H11203

                End If

            End If
            If CheckClass.Exist(1, "K1F4281", "CHERR", "ERRCD", "正誤='×' ") Then
                K172BMK.Text = "ERR"

                If フォーカス設定 Is Nothing Then

                    フォーカス設定 = H17203

                End If

            End If
            If CheckClass.Exist(1, "K1F4153", "CHERR", "ERRCD", "正誤='×' ") Then
                K092CMK.Text = "ERR"

                If フォーカス設定 Is Nothing Then

                    フォーカス設定 = H09204

                End If

            End If
            If CheckClass.Exist(1, "K1F4154", "CHERR", "ERRCD", "正誤='×' ") Then
                K112CMK.Text = "ERR"

                If フォーカス設定 Is Nothing Then

                    フォーカス設定 = H11204

                End If

            End If
            If CheckClass.Exist(1, "K1F4283", "CHERR", "ERRCD", "正誤='×' ") Then
                K172CMK.Text = "ERR"

                If フォーカス設定 Is Nothing Then

                    フォーカス設定 = H17204

                End If

            End If
            ' The 094 group is checked in plain, A, B, C order with no other group mixed in, like
            ' the 091 group at the start. Its codes advance by two each time: K1F4169, K1F4171,
            ' K1F4173, K1F4175.
            If CheckClass.Exist(1, "K1F4169", "CHERR", "ERRCD", "正誤='×' ") Then
                K094MK.Text = "ERR"

                If フォーカス設定 Is Nothing Then

                    フォーカス設定 = H09401

                End If

            End If
            If CheckClass.Exist(1, "K1F4171", "CHERR", "ERRCD", "正誤='×' ") Then
                K094AMK.Text = "ERR"

                If フォーカス設定 Is Nothing Then

                    フォーカス設定 = H09402

                End If

            End If
            If CheckClass.Exist(1, "K1F4173", "CHERR", "ERRCD", "正誤='×' ") Then
                K094BMK.Text = "ERR"

                If フォーカス設定 Is Nothing Then

                    フォーカス設定 = H09403

                End If

            End If
            If CheckClass.Exist(1, "K1F4175", "CHERR", "ERRCD", "正誤='×' ") Then
                K094CMK.Text = "ERR"

                If フォーカス設定 Is Nothing Then

                    フォーカス設定 = H09404

                End If

            End If
            ' The 095, 115 and 175 groups repeat the interleaved pattern of the 092/112/172 block:
            ' plain, A, B and C, each across the three groups in turn.
            If CheckClass.Exist(1, "K1F4183", "CHERR", "ERRCD", "正誤='×' ") Then
                K095MK.Text = "ERR"

                If フォーカス設定 Is Nothing Then

                    フォーカス設定 = H09501

                End If

            End If
            If CheckClass.Exist(1, "K1F4184", "CHERR", "ERRCD", "正誤='×' ") Then
                K115MK.Text = "ERR"

                If フォーカス設定 Is Nothing Then

                    フォーカス設定 = H11501

                End If

            End If
            If CheckClass.Exist(1, "K1F4285", "CHERR", "ERRCD", "正誤='×' ") Then
                K175MK.Text = "ERR"

                If フォーカス設定 Is Nothing Then

                    フォーカス設定 = H17501

                End If

            End If
            If CheckClass.Exist(1, "K1F4187", "CHERR", "ERRCD", "正誤='×' ") Then
                K095AMK.Text = "ERR"

                If フォーカス設定 Is Nothing Then

                    フォーカス設定 = H09502

                End If

            End If
            If CheckClass.Exist(1, "K1F4188", "CHERR", "ERRCD", "正誤='×' ") Then
                K115AMK.Text = "ERR"

                If フォーカス設定 Is Nothing Then

                    フォーカス設定 = H11502

                End If

            End If
            If CheckClass.Exist(1, "K1F4287", "CHERR", "ERRCD", "正誤='×' ") Then
                K175AMK.Text = "ERR"

                If フォーカス設定 Is Nothing Then

                    フォーカス設定 = H17502

                End If

            End If
            If CheckClass.Exist(1, "K1F4191", "CHERR", "ERRCD", "正誤='×' ") Then
                K095BMK.Text = "ERR"

                If フォーカス設定 Is Nothing Then

                    フォーカス設定 = H09503

                End If

            End If
            If CheckClass.Exist(1, "K1F4192", "CHERR", "ERRCD", "正誤='×' ") Then
                K115BMK.Text = "ERR"

                If フォーカス設定 Is Nothing Then

                    フォーカス設定 = H11503

                End If

            End If
            If CheckClass.Exist(1, "K1F4289", "CHERR", "ERRCD", "正誤='×' ") Then
                K175BMK.Text = "ERR"

                If フォーカス設定 Is Nothing Then

                    フォーカス設定 = H17503

                End If

            End If
            If CheckClass.Exist(1, "K1F4195", "CHERR", "ERRCD", "正誤='×' ") Then
                K095CMK.Text = "ERR"

                If フォーカス設定 Is Nothing Then

                    フォーカス設定 = H09504

                End If

            End If
            If CheckClass.Exist(1, "K1F4196", "CHERR", "ERRCD", "正誤='×' ") Then
                K115CMK.Text = "ERR"

                If フォーカス設定 Is Nothing Then

                    フォーカス設定 = H11504

                End If

            End If
            If CheckClass.Exist(1, "K1F4291", "CHERR", "ERRCD", "正誤='×' ") Then
                K175CMK.Text = "ERR"

                If フォーカス設定 Is Nothing Then

                    フォーカス設定 = H17504

                End If

            End If
            ' The 097 group, like 091 and 094, is checked alone in plain, A, B, C order.
            If CheckClass.Exist(1, "K1F4211", "CHERR", "ERRCD", "正誤='×' ") Then
                K097MK.Text = "ERR"

                If フォーカス設定 Is Nothing Then

                    フォーカス設定 = H09701

                End If

            End If
            If CheckClass.Exist(1, "K1F4213", "CHERR", "ERRCD", "正誤='×' ") Then
                K097AMK.Text = "ERR"

                If フォーカス設定 Is Nothing Then

                    フォーカス設定 = H09702

                End If

            End If
            If CheckClass.Exist(1, "K1F4215", "CHERR", "ERRCD", "正誤='×' ") Then
                K097BMK.Text = "ERR"

                If フォーカス設定 Is Nothing Then

                    フォーカス設定 = H09703

                End If

            End If
            If CheckClass.Exist(1, "K1F4217", "CHERR", "ERRCD", "正誤='×' ") Then
                K097CMK.Text = "ERR"

                If フォーカス設定 Is Nothing Then

                    フォーカス設定 = H09704

                End If

            End If
            ' The 098, 118 and 178 groups repeat the interleaved three-group pattern, with the 178
            ' codes again taken from the K1F429x range.
            If CheckClass.Exist(1, "K1F4225", "CHERR", "ERRCD", "正誤='×' ") Then
                K098MK.Text = "ERR"

                If フォーカス設定 Is Nothing Then

                    フォーカス設定 = H09801

                End If

            End If
            If CheckClass.Exist(1, "K1F4226", "CHERR", "ERRCD", "正誤='×' ") Then
                K118MK.Text = "ERR"

                If フォーカス設定 Is Nothing Then

                    フォーカス設定 = H11801

                End If

            End If
            If CheckClass.Exist(1, "K1F4293", "CHERR", "ERRCD", "正誤='×' ") Then
                K178MK.Text = "ERR"

                If フォーカス設定 Is Nothing Then

                    フォーカス設定 = H17801

                End If

            End If
            If CheckClass.Exist(1, "K1F4229", "CHERR", "ERRCD", "正誤='×' ") Then
                K098AMK.Text = "ERR"

                If フォーカス設定 Is Nothing Then

                    フォーカス設定 = H09802

                End If

            End If
            If CheckClass.Exist(1, "K1F4230", "CHERR", "ERRCD", "正誤='×' ") Then
                K118AMK.Text = "ERR"

                If フォーカス設定 Is Nothing Then

                    フォーカス設定 = H11802

                End If

            End If
            If CheckClass.Exist(1, "K1F4295", "CHERR", "ERRCD", "正誤='×' ") Then
                K178AMK.Text = "ERR"

                If フォーカス設定 Is Nothing Then

                    フォーカス設定 = H17802

                End If

            End If
            If CheckClass.Exist(1, "K1F4233", "CHERR", "ERRCD", "正誤='×' ") Then
                K098BMK.Text = "ERR"

                If フォーカス設定 Is Nothing Then

                    フォーカス設定 = H09803

                End If

            End If
            If CheckClass.Exist(1, "K1F4234", "CHERR", "ERRCD", "正誤='×' ") Then
                K118BMK.Text = "ERR"

                If フォーカス設定 Is Nothing Then

                    フォーカス設定 = H11803

                End If

            End If
            If CheckClass.Exist(1, "K1F4297", "CHERR", "ERRCD", "正誤='×' ") Then
                K178BMK.Text = "ERR"

                If フォーカス設定 Is Nothing Then

                    フォーカス設定 = H17803

                End If

            End If
            If CheckClass.Exist(1, "K1F4237", "CHERR", "ERRCD", "正誤='×' ") Then
                K098CMK.Text = "ERR"

                If フォーカス設定 Is Nothing Then

                    フォーカス設定 = H09804

                End If

            End If
            If CheckClass.Exist(1, "K1F4238", "CHERR", "ERRCD", "正誤='×' ") Then
                K118CMK.Text = "ERR"

                If フォーカス設定 Is Nothing Then

                    フォーカス設定 = H11804

                End If

            End If
            If CheckClass.Exist(1, "K1F4299", "CHERR", "ERRCD", "正誤='×' ") Then
                K178CMK.Text = "ERR"

                If フォーカス設定 Is Nothing Then

                    フォーカス設定 = H17804

                End If

            End If
            ' The last twelve checks use K4F4001 through K4F4012 in strict sequence. They cover
            ' the 211, 212 and 213 groups in plain, A, B, C order, four codes per group.
            If CheckClass.Exist(1, "K4F4001", "CHERR", "ERRCD", "正誤='×' ") Then
                K211MK.Text = "ERR"

                If フォーカス設定 Is Nothing Then

                    フォーカス設定 = H21101

                End If

            End If
            If CheckClass.Exist(1, "K4F4002", "CHERR", "ERRCD", "正誤='×' ") Then
                K211AMK.Text = "ERR"

                If フォーカス設定 Is Nothing Then

                    フォーカス設定 = H21102

                End If

            End If
            If CheckClass.Exist(1, "K4F4003", "CHERR", "ERRCD", "正誤='×' ") Then
                K211BMK.Text = "ERR"

                If フォーカス設定 Is Nothing Then

                    フォーカス設定 = H21103

                End If

            End If
            If CheckClass.Exist(1, "K4F4004", "CHERR", "ERRCD", "正誤='×' ") Then
                K211CMK.Text = "ERR"

                If フォーカス設定 Is Nothing Then

                    フォーカス設定 = H21104

                End If

            End If
            If CheckClass.Exist(1, "K4F4005", "CHERR", "ERRCD", "正誤='×' ") Then
                K212MK.Text = "ERR"

                If フォーカス設定 Is Nothing Then

                    フォーカス設定 = H21201

                End If

            End If
            If CheckClass.Exist(1, "K4F4006", "CHERR", "ERRCD", "正誤='×' ") Then
                K212AMK.Text = "ERR"

                If フォーカス設定 Is Nothing Then

                    フォーカス設定 = H21202

                End If

            End If
            If CheckClass.Exist(1, "K4F4007", "CHERR", "ERRCD", "正誤='×' ") Then
                K212BMK.Text = "ERR"

                If フォーカス設定 Is Nothing Then

                    フォーカス設定 = H21203

                End If

            End If
            If CheckClass.Exist(1, "K4F4008", "CHERR", "ERRCD", "正誤='×' ") Then
                K212CMK.Text = "ERR"

                If フォーカス設定 Is Nothing Then

                    フォーカス設定 = H21204

                End If

            End If
            If CheckClass.Exist(1, "K4F4009", "CHERR", "ERRCD", "正誤='×' ") Then
                K213MK.Text = "ERR"

                If フォーカス設定 Is Nothing Then

                    フォーカス設定 = H21301

                End If

            End If
            If CheckClass.Exist(1, "K4F4010", "CHERR", "ERRCD", "正誤='×' ") Then
                K213AMK.Text = "ERR"

                If フォーカス設定 Is Nothing Then

                    フォーカス設定 = H21302

                End If

            End If
            If CheckClass.Exist(1, "K4F4011", "CHERR", "ERRCD", "正誤='×' ") Then
                K213BMK.Text = "ERR"

                If フォーカス設定 Is Nothing Then

                    フォーカス設定 = H21303

                End If

            End If
            ' This is the final check, so the focus target is settled once this block ends. It is
            ' Nothing only when none of the 60 lookups returned True.
            If CheckClass.Exist(1, "K4F4012", "CHERR", "ERRCD", "正誤='×' ") Then
                K213CMK.Text = "ERR"

                If フォーカス設定 Is Nothing Then

                    フォーカス設定 = H21304

                End If

            End If

            ' Focus is set once, after all checks, so the first failing box in check order gets it
            ' rather than the last one marked.
            If フォーカス設定 IsNot Nothing Then

                フォーカス設定.Focus()

            End If
            
            ' The gskbn1 value "K" is set before pm is stored in session state under "Param", so
            ' the stored pm carries it when the error print page is opened.
            pm.gskbn1 = "K"
            Session("Param") = pm
            ' The error print window opens on every run that reaches this line, even when no
            ' marker was set. It is skipped only if an earlier step threw.
            Window_Open("KPRINT.aspx?P=ERR1", "エラー印刷")


            ' Reached only when every step above completed, including the Exist lookups and
            ' opening the print window.
            Data_Check = True

        Catch ex As Exception
            ' The exception is reported through JMsgBox with the method name and message and is
            ' not rethrown, so the caller sees only the False result.
            JMsgBox("Data_Check", ex.Message)
        Finally
            ' Close runs whether the checks succeed or throw, pairing with the Open call made
            ' before the Try.
            CheckClass.Close()
        End Try

    End Function


    ''' <summary>
    ''' Builds, but does not run, a query for the single record identified by gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
    ''' and gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ. Every column is aliased with its table prefix (tb1_, tb2_ or tb3_) plus
    ''' the column name, so readers of the result must use those aliases.
    ''' </summary>
    Private Function Sql_Select_Set() As String
        Sql_Select_Set = ""

        Sql_Select_Set = "select "
        ' The three key columns are read from tb1 only; because of the inner joins, tb2 and tb3
        ' hold equal key values on any returned row.
        Sql_Select_Set = Sql_Select_Set & " tb1.年度 as tb1_年度"
        Sql_Select_Set = Sql_Select_Set & ",tb1.都道府県番号 as tb1_都道府県番号"
        Sql_Select_Set = Sql_Select_Set & ",tb1.保険者番号 as tb1_保険者番号"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H09201 as tb1_H09201"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H09501 as tb1_H09501"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H09801 as tb1_H09801"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H09101 as tb1_H09101"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H21101 as tb1_H21101"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H09301 as tb1_H09301"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H09401 as tb1_H09401"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H21201 as tb1_H21201"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H09601 as tb1_H09601"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H09701 as tb1_H09701"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H21301 as tb1_H21301"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H09901 as tb1_H09901"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H10001 as tb1_H10001"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H01001 as tb1_H01001"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H09202 as tb1_H09202"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H09502 as tb1_H09502"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H09802 as tb1_H09802"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H09102 as tb1_H09102"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H21102 as tb1_H21102"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H09302 as tb1_H09302"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H09402 as tb1_H09402"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H21202 as tb1_H21202"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H09602 as tb1_H09602"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H09702 as tb1_H09702"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H21302 as tb1_H21302"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H09902 as tb1_H09902"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H10002 as tb1_H10002"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H01002 as tb1_H01002"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H09203 as tb1_H09203"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H09503 as tb1_H09503"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H09803 as tb1_H09803"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H09103 as tb1_H09103"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H21103 as tb1_H21103"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H09303 as tb1_H09303"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H09403 as tb1_H09403"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H21203 as tb1_H21203"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H09603 as tb1_H09603"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H09703 as tb1_H09703"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H21303 as tb1_H21303"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H09903 as tb1_H09903"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H10003 as tb1_H10003"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H01003 as tb1_H01003"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H09204 as tb1_H09204"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H09504 as tb1_H09504"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H09804 as tb1_H09804"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H09104 as tb1_H09104"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H21104 as tb1_H21104"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H09304 as tb1_H09304"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H09404 as tb1_H09404"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H21204 as tb1_H21204"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H09604 as tb1_H09604"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H09704 as tb1_H09704"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H21304 as tb1_H21304"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H09904 as tb1_H09904"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H10004 as tb1_H10004"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H01004 as tb1_H01004"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H092I as tb1_H092I"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H095I as tb1_H095I"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H098I as tb1_H098I"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H091I as tb1_H091I"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H211I as tb1_H211I"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H093I as tb1_H093I"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H094I as tb1_H094I"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H212I as tb1_H212I"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H096I as tb1_H096I"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H097I as tb1_H097I"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H213I as tb1_H213I"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H099I as tb1_H099I"
        Sql_Select_Set = Sql_Select_Set & ",tb1.H100I as tb1_H100I"
        ' The 省令8条 column is the last tb1 data column selected before the tb2 columns begin.
        Sql_Select_Set = Sql_Select_Set & ",tb1.省令8条 as tb1_省令8条"
        Sql_Select_Set = Sql_Select_Set & ",tb2.H11201 as tb2_H11201"
        Sql_Select_Set = Sql_Select_Set & ",tb2.H11501 as tb2_H11501"
        Sql_Select_Set = Sql_Select_Set & ",tb2.H11801 as tb2_H11801"
        Sql_Select_Set = Sql_Select_Set & ",tb2.H13201 as tb2_H13201"
        Sql_Select_Set = Sql_Select_Set & ",tb2.H13501 as tb2_H13501"
        Sql_Select_Set = Sql_Select_Set & ",tb2.H13801 as tb2_H13801"
        Sql_Select_Set = Sql_Select_Set & ",tb2.H13101 as tb2_H13101"
        Sql_Select_Set = Sql_Select_Set & ",tb2.H22101 as tb2_H22101"
        Sql_Select_Set = Sql_Select_Set & ",tb2.H13301 as tb2_H13301"
        Sql_Select_Set = Sql_Select_Set & ",tb2.H13401 as tb2_H13401"
        Sql_Select_Set = Sql_Select_Set & ",tb2.H22201 as tb2_H22201"
        Sql_Select_Set = Sql_Select_Set & ",tb2.H13601 as tb2_H13601"
        Sql_Select_Set = Sql_Select_Set & ",tb2.H13701 as tb2_H13701"
        Sql_Select_Set = Sql_Select_Set & ",tb2.H22301 as tb2_H22301"
        Sql_Select_Set = Sql_Select_Set & ",tb2.H13901 as tb2_H13901"
        Sql_Select_Set = Sql_Select_Set & ",tb2.H14001 as tb2_H14001"
        Sql_Select_Set = Sql_Select_Set & ",tb2.H15201 as tb2_H15201"
        Sql_Select_Set = Sql_Select_Set & ",tb2.H15501 as tb2_H15501"
        Sql_Select_Set = Sql_Select_Set & ",tb2.H15801 as tb2_H15801"
        Sql_Select_Set = Sql_Select_Set & ",tb2.H11202 as tb2_H11202"
        Sql_Select_Set = Sql_Select_Set & ",tb2.H11502 as tb2_H11502"
        Sql_Select_Set = Sql_Select_Set & ",tb2.H11802 as tb2_H11802"
        Sql_Select_Set = Sql_Select_Set & ",tb2.H13202 as tb2_H13202"
        Sql_Select_Set = Sql_Select_Set & ",tb2.H13502 as tb2_H13502"
        Sql_Select_Set = Sql_Select_Set & ",tb2.H13802 as tb2_H13802"
        Sql_Select_Set = Sql_Select_Set & ",tb2.H13102 as tb2_H13102"
        Sql_Select_Set = Sql_Select_Set & ",tb2.H22102 as tb2_H22102"
        Sql_Select_Set = Sql_Select_Set & ",tb2.H13302 as tb2_H13302"
        Sql_Select_Set = Sql_Select_Set & ",tb2.H13402 as tb2_H13402"
        Sql_Select_Set = Sql_Select_Set & ",tb2.H22202 as tb2_H22202"
        Sql_Select_Set = Sql_Select_Set & ",tb2.H13602 as tb2_H13602"
        Sql_Select_Set = Sql_Select_Set & ",tb2.H13702 as tb2_H13702"
        Sql_Select_Set = Sql_Select_Set & ",tb2.H22302 as tb2_H22302"
        Sql_Select_Set = Sql_Select_Set & ",tb2.H13902 as tb2_H13902"
        Sql_Select_Set = Sql_Select_Set & ",tb2.H14002 as tb2_H14002"
        Sql_Select_Set = Sql_Select_Set & ",tb2.H15202 as tb2_H15202"
        Sql_Select_Set = Sql_Select_Set & ",tb2.H15502 as tb2_H15502"
        Sql_Select_Set = Sql_Select_Set & ",tb2.H15802 as tb2_H15802"
        Sql_Select_Set = Sql_Select_Set & ",tb2.H11203 as tb2_H11203"
        Sql_Select_Set = Sql_Select_Set & ",tb2.H11503 as tb2_H11503"
        Sql_Select_Set = Sql_Select_Set & ",tb2.H11803 as tb2_H11803"
        Sql_Select_Set = Sql_Select_Set & ",tb2.H13203 as tb2_H13203"
        Sql_Select_Set = Sql_Select_Set & ",tb2.H13503 as tb2_H13503"
        Sql_Select_Set = Sql_Select_Set & ",tb2.H13803 as tb2_H13803"
        Sql_Select_Set = Sql_Select_Set & ",tb2.H13103 as tb2_H13103"
        Sql_Select_Set = Sql_Select_Set & ",tb2.H22103 as tb2_H22103"
        Sql_Select_Set = Sql_Select_Set & ",tb2.H13303 as tb2_H13303"
        Sql_Select_Set = Sql_Select_Set & ",tb2.H13403 as tb2_H13403"
        Sql_Select_Set = Sql_Select_Set & ",tb2.H22203 as tb2_H22203"
        Sql_Select_Set = Sql_Select_Set & ",tb2.H13603 as tb2_H13603"
        Sql_Select_Set = Sql_Select_Set & ",tb2.H13703 as tb2_H13703"
        Sql_Select_Set = Sql_Select_Set & ",tb2.H22303 as tb2_H22303"
        Sql_Select_Set = Sql_Select_Set & ",tb2.H13903 as tb2_H13903"
        Sql_Select_Set = Sql_Select_Set & ",tb2.H14003 as tb2_H14003"
        Sql_Select_Set = Sql_Select_Set & ",tb2.H15203 as tb2_H15203"
        Sql_Select_Set = Sql_Select_Set & ",tb2.H15503 as tb2_H15503"
        Sql_Select_Set = Sql_Select_Set & ",tb2.H15803 as tb2_H15803"
        Sql_Select_Set = Sql_Select_Set & ",tb2.H11204 as tb2_H11204"
        Sql_Select_Set = Sql_Select_Set & ",tb2.H11504 as tb2_H11504"
        Sql_Select_Set = Sql_Select_Set & ",tb2.H11804 as tb2_H11804"
        Sql_Select_Set = Sql_Select_Set & ",tb2.H13204 as tb2_H13204"
        Sql_Select_Set = Sql_Select_Set & ",tb2.H13504 as tb2_H13504"
        Sql_Select_Set = Sql_Select_Set & ",tb2.H13804 as tb2_H13804"
        Sql_Select_Set = Sql_Select_Set & ",tb2.H13104 as tb2_H13104"
        Sql_Select_Set = Sql_Select_Set & ",tb2.H22104 as tb2_H22104"
        Sql_Select_Set = Sql_Select_Set & ",tb2.H13304 as tb2_H13304"
        Sql_Select_Set = Sql_Select_Set & ",tb2.H13404 as tb2_H13404"
        Sql_Select_Set = Sql_Select_Set & ",tb2.H22204 as tb2_H22204"
        Sql_Select_Set = Sql_Select_Set & ",tb2.H13604 as tb2_H13604"
        Sql_Select_Set = Sql_Select_Set & ",tb2.H13704 as tb2_H13704"
        Sql_Select_Set = Sql_Select_Set & ",tb2.H22304 as tb2_H22304"
        Sql_Select_Set = Sql_Select_Set & ",tb2.H13904 as tb2_H13904"
        Sql_Select_Set = Sql_Select_Set & ",tb2.H14004 as tb2_H14004"
        Sql_Select_Set = Sql_Select_Set & ",tb2.H15204 as tb2_H15204"
        Sql_Select_Set = Sql_Select_Set & ",tb2.H15504 as tb2_H15504"
        Sql_Select_Set = Sql_Select_Set & ",tb2.H15804 as tb2_H15804"
        Sql_Select_Set = Sql_Select_Set & ",tb2.H112I as tb2_H112I"
        Sql_Select_Set = Sql_Select_Set & ",tb2.H115I as tb2_H115I"
        Sql_Select_Set = Sql_Select_Set & ",tb2.H118I as tb2_H118I"
        Sql_Select_Set = Sql_Select_Set & ",tb2.H135I as tb2_H135I"
        Sql_Select_Set = Sql_Select_Set & ",tb2.H132I as tb2_H132I"
        Sql_Select_Set = Sql_Select_Set & ",tb2.H138I as tb2_H138I"
        Sql_Select_Set = Sql_Select_Set & ",tb2.H131I as tb2_H131I"
        Sql_Select_Set = Sql_Select_Set & ",tb2.H221I as tb2_H221I"
        Sql_Select_Set = Sql_Select_Set & ",tb2.H133I as tb2_H133I"
        Sql_Select_Set = Sql_Select_Set & ",tb2.H134I as tb2_H134I"
        Sql_Select_Set = Sql_Select_Set & ",tb2.H222I as tb2_H222I"
        Sql_Select_Set = Sql_Select_Set & ",tb2.H136I as tb2_H136I"
        Sql_Select_Set = Sql_Select_Set & ",tb2.H137I as tb2_H137I"
        Sql_Select_Set = Sql_Select_Set & ",tb2.H223I as tb2_H223I"
        Sql_Select_Set = Sql_Select_Set & ",tb2.H139I as tb2_H139I"
        Sql_Select_Set = Sql_Select_Set & ",tb2.H140I as tb2_H140I"
        Sql_Select_Set = Sql_Select_Set & ",tb2.H152I as tb2_H152I"
        Sql_Select_Set = Sql_Select_Set & ",tb2.H155I as tb2_H155I"
        Sql_Select_Set = Sql_Select_Set & ",tb2.H158I as tb2_H158I"
        Sql_Select_Set = Sql_Select_Set & ",tb3.H17201 as tb3_H17201"
        Sql_Select_Set = Sql_Select_Set & ",tb3.H17501 as tb3_H17501"
        Sql_Select_Set = Sql_Select_Set & ",tb3.H17801 as tb3_H17801"
        Sql_Select_Set = Sql_Select_Set & ",tb3.H19201 as tb3_H19201"
        Sql_Select_Set = Sql_Select_Set & ",tb3.H19501 as tb3_H19501"
        Sql_Select_Set = Sql_Select_Set & ",tb3.H19801 as tb3_H19801"
        Sql_Select_Set = Sql_Select_Set & ",tb3.H17202 as tb3_H17202"
        Sql_Select_Set = Sql_Select_Set & ",tb3.H17502 as tb3_H17502"
        Sql_Select_Set = Sql_Select_Set & ",tb3.H17802 as tb3_H17802"
        Sql_Select_Set = Sql_Select_Set & ",tb3.H19202 as tb3_H19202"
        Sql_Select_Set = Sql_Select_Set & ",tb3.H19502 as tb3_H19502"
        Sql_Select_Set = Sql_Select_Set & ",tb3.H19802 as tb3_H19802"
        Sql_Select_Set = Sql_Select_Set & ",tb3.H17203 as tb3_H17203"
        Sql_Select_Set = Sql_Select_Set & ",tb3.H17503 as tb3_H17503"
        Sql_Select_Set = Sql_Select_Set & ",tb3.H17803 as tb3_H17803"
        Sql_Select_Set = Sql_Select_Set & ",tb3.H19203 as tb3_H19203"
        Sql_Select_Set = Sql_Select_Set & ",tb3.H19503 as tb3_H19503"
        Sql_Select_Set = Sql_Select_Set & ",tb3.H19803 as tb3_H19803"
        Sql_Select_Set = Sql_Select_Set & ",tb3.H17204 as tb3_H17204"
        Sql_Select_Set = Sql_Select_Set & ",tb3.H17504 as tb3_H17504"
        Sql_Select_Set = Sql_Select_Set & ",tb3.H17804 as tb3_H17804"
        Sql_Select_Set = Sql_Select_Set & ",tb3.H19204 as tb3_H19204"
        Sql_Select_Set = Sql_Select_Set & ",tb3.H19504 as tb3_H19504"
        Sql_Select_Set = Sql_Select_Set & ",tb3.H19804 as tb3_H19804"
        Sql_Select_Set = Sql_Select_Set & ",tb3.H172I as tb3_H172I"
        Sql_Select_Set = Sql_Select_Set & ",tb3.H175I as tb3_H175I"
        Sql_Select_Set = Sql_Select_Set & ",tb3.H178I as tb3_H178I"
        Sql_Select_Set = Sql_Select_Set & ",tb3.H192I as tb3_H192I"
        Sql_Select_Set = Sql_Select_Set & ",tb3.H195I as tb3_H195I"
        Sql_Select_Set = Sql_Select_Set & ",tb3.H198I as tb3_H198I"
        ' UPDCHK exists in all three tables, so the tb1_, tb2_ and tb3_ prefixes are what keep the
        ' three values apart in the result.
        Sql_Select_Set = Sql_Select_Set & ",tb1.UPDCHK as tb1_UPDCHK"
        Sql_Select_Set = Sql_Select_Set & ",tb2.UPDCHK as tb2_UPDCHK"
        Sql_Select_Set = Sql_Select_Set & ",tb3.UPDCHK as tb3_UPDCHK"

        '2017/07/07 項目値XML出力対応 START
        Sql_Select_Set = Sql_Select_Set & " from 様式24HF04N as tb1"
        '2017/07/07 項目値XML出力対応 E N D
        Sql_Select_Set = Sql_Select_Set & " inner join 様式24HF042N as tb2 on tb1.年度 =  tb2.年度 and tb1.都道府県番号 =  tb2.都道府県番号 and tb1.保険者番号 =  tb2.保険者番号"
        ' Both joins are inner joins on the full three-part key, so the query returns no row
        ' unless tb1, tb2 and tb3 all hold a row for the same 年度, 都道府県番号 and 保険者番号.
        Sql_Select_Set = Sql_Select_Set & " inner join 様式24HF043N as tb3 on tb1.年度 =  tb3.年度 and tb1.都道府県番号 =  tb3.都道府県番号 and tb1.保険者番号 =  tb3.保険者番号"
        ' The 年度 value is placed inside single quotes as text, while the other two key values
        ' below are inserted without quotes, so it is compared as a string literal.
        Sql_Select_Set = Sql_Select_Set & "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "' "
        ' ToString gives the value's default text form, placed unquoted into the SQL. For example,
        ' with gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = 13 and gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 12345, the tail reads: and tb1.都道府県番号 = 13
        ' and tb1.保険者番号 = 12345.
        Sql_Select_Set = Sql_Select_Set & "  and   tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " "
        ' The key values are filtered on tb1 alone; the join conditions carry the same values to
        ' tb2 and tb3.
        Sql_Select_Set = Sql_Select_Set & "  and   tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ""

        ' The statement ends with a semicolon, so the returned text is a complete statement.
        ' Anything appended to it afterwards would start after that terminator.
        Sql_Select_Set = Sql_Select_Set & ";"

    End Function

End Class
