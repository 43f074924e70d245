' Part of the NET読選 page class, holding two record structures, a single-value query helper and the
' handlers for the selection controls. Refer builds a one-column SELECT, reads only the first row
' through GetValue, and returns the value as text. Each 読込Ｆ checkbox handler passes its own ID to
' CHK_SET, which copies the check state into the paired SELNM text box. The 全選択 and 全解除 buttons
' load the tag_ﾈｯﾄﾜｰｸＦ array stored in Session under "NETWK_SAVE" into NETWK_SV. They change its
' 読込Ｆ flags, store it back and then call GAMEN_DISP(0), and they report failures through MSG_STR
' and MSG_KBN.
Imports System.Data.Common
Imports System.Data.SqlClient
Imports System.Web.UI.WebControls
Imports ELNORIX.Module1

Imports System.Data.Odbc
Partial Public Class NET読選
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Entry with text date parts (NENDO, TUKI, STUKI, ETUKI) and integer counters; Initialize
    ''' resets every field except FULL_PATH, so a path set earlier survives a reset.
    ''' </summary>
    Structure tag_NETWK2
        Dim FULL_PATH As String   '検索パスファイル名
        Dim LZH_NAME As String
        Dim FILE_DATE As String
        Dim NENDO As String
        Dim TUKI As String
        Dim STUKI As String
        Dim ETUKI As String
        Dim SUU As Integer
        Dim TCD As Integer
        Dim HCD As Integer
        Sub Initialize()
            LZH_NAME = ""
            FILE_DATE = ""
            NENDO = ""
            TUKI = ""
            STUKI = ""
            ETUKI = ""
            SUU = 0
            TCD = 0
            HCD = 0
        End Sub
    End Structure
    ''' <summary>
    ''' Row of the list kept in Session under "NETWK_SAVE"; every field is a string, and the
    ''' selection buttons treat 圧縮有無 and 読込Ｆ as "1"/"0" flags.
    ''' </summary>
    Structure tag_ﾈｯﾄﾜｰｸＦ
        Dim NENDO As String             '年度
        Dim TUKI As String
        Dim TCD As String    '登録主体ＣＤ
        Dim HCD As String   'ファイル更新ＣＤ
        Dim HNM As String    'ファイル名称
        Dim DIV As String
        Dim 存在有無 As String
        Dim 圧縮ファイル As String
        Dim 圧縮有無 As String
        Dim 読込Ｆ As String
        Dim 読込SEQ As String
        Dim NENDOW As String             '年度
        Dim TUKIW As String

        ''' <summary>
        ''' Clears every field to an empty string, so a reset row has 圧縮有無 other than "1" and is
        ''' skipped by 全選択.
        ''' </summary>
        Sub Initialize()
            NENDO = ""
            TUKI = ""
            TCD = ""
            HCD = ""
            HNM = ""
            DIV = ""
            存在有無 = ""
            圧縮ファイル = ""
            圧縮有無 = ""
            読込Ｆ = ""
            読込SEQ = ""
            NENDOW = ""
            TUKIW = ""
        End Sub
    End Structure
    ''' <summary>
    ''' Returns one value as text from the first row of "SELECT pItem FROM pTable [Where pCond];",
    ''' and decides from the column type or the expression whether an absent or null value becomes
    ''' "0" or "".
    ''' </summary>
    Private Function Refer(ByVal pTable As String, ByVal pItem As String, ByVal pCond As String, ByVal db As OdbcDbIf, Optional ByVal pDsn As String = "") As String

        Dim v As String = ""
        Dim bCal As Boolean = False
        Dim myReader As OdbcDataReader = Nothing
        Dim strSQL As String = ""
        Dim tbl As New System.Data.DataTable()
        Dim col_type As String
        Dim bNum As Boolean = False

        ' Any +, -, * or / marks pItem as an expression, which is aliased "item" and always
        ' treated as numeric; for example "SUU*2" gives "SELECT SUU*2 as item FROM ...". A column
        ' name containing a hyphen also takes this path.
        If pItem.IndexOf("+") >= 0 Or pItem.IndexOf("-") >= 0 Or pItem.IndexOf("*") >= 0 Or pItem.IndexOf("/") >= 0 Then

            bCal = True
            bNum = True
            pItem += " as item"
        End If
        strSQL = "SELECT " & pItem & " FROM " & pTable
        ' pCond is appended after " Where ", so callers pass only the condition text; an empty
        ' pCond selects the whole table.
        If pCond <> "" Then
            strSQL += " Where " & pCond
        End If

        strSQL += ";"

        Try

            ' For a plain column, the schema of pTable (lowercased) is searched for a COLUMN_NAME
            ' equal to pItem lowercased. Types containing char, date or time count as text, and
            ' all others count as numeric. If no column matches, bNum stays False and an empty
            ' result returns "".
            If bCal = False Then
                'スキーマ情報を取得
                tbl = db.GetSchema(pTable.ToLower)
                For ix As Integer = 0 To tbl.Rows.Count - 1
                    If tbl.Rows(ix).Item("COLUMN_NAME").ToString = pItem.ToLower Then
                        col_type = CStr(tbl.Rows(ix).Item("TYPE_NAME"))
                        If col_type.IndexOf("varchar", StringComparison.OrdinalIgnoreCase) >= 0 Or
                                col_type.IndexOf("char", StringComparison.OrdinalIgnoreCase) >= 0 Or
                                col_type.IndexOf("date", StringComparison.OrdinalIgnoreCase) >= 0 Or
                                col_type.IndexOf("time", StringComparison.OrdinalIgnoreCase) >= 0 Or
                                col_type.IndexOf("timestamp", StringComparison.OrdinalIgnoreCase) >= 0 Then
                            bNum = False
                        Else
                            bNum = True
                        End If
                        Exit For
                    End If
                Next
            End If


            ' Only the first row is read; any further rows are ignored.
            myReader = db.ExecuteSql2(strSQL, -1)



            If myReader.HasRows Then
                myReader.Read()
                If bCal Then
                    v = GetValue(myReader, "item", bNum)
                Else
                    v = GetValue(myReader, pItem, bNum)

                End If
            Else
                ' With no rows, numeric items yield "0" and text items yield "", which matches how
                ' GetValue treats a null.
                If bNum Then
                    v = "0"
                Else
                    v = ""
                End If

            End If


            Return v

        Catch ex As Exception
            ' Errors are rethrown with a "Refer " prefix, and the original exception is kept as
            ' the inner exception.
            Throw New Exception("Refer " & ex.Message, ex)

        Finally
            ' The reader is disposed on both the success and the error path; it is still Nothing
            ' if ExecuteSql2 failed.
            If myReader IsNot Nothing Then
                myReader.Dispose()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Reads column strName of the current row by its ordinal. DBNull becomes "0" when pNum is True
    ''' and "" otherwise, and any other value is converted with ToString. Read must already have
    ''' been called on a row, and a name absent from the result makes GetOrdinal throw.
    ''' </summary>
    Private Function GetValue(ByVal myReader As OdbcDataReader, ByVal strName As String, ByVal pNum As Boolean) As String
        Dim v As String = ""
        Dim ix As Integer = 0
        ix = myReader.GetOrdinal(strName)
        If myReader.IsDBNull(ix) Then
            If pNum Then
                v = "0"
            Else
                v = ""
            End If
        Else


            v = myReader.GetValue(ix).ToString

        End If
        Return v
    End Function

    ''' <summary>
    ''' Each 読込Ｆ handler, for 101 to 120 and 201 to 220, only passes its own control ID to CHK_SET.
    ''' </summary>
    Protected Sub 読込Ｆ101_CheckedChanged(sender As Object, e As EventArgs) Handles 読込Ｆ101.CheckedChanged
        CHK_SET("読込Ｆ101")
    End Sub
    Protected Sub 読込Ｆ102_CheckedChanged(sender As Object, e As EventArgs) Handles 読込Ｆ102.CheckedChanged
        CHK_SET("読込Ｆ102")
    End Sub
    Protected Sub 読込Ｆ103_CheckedChanged(sender As Object, e As EventArgs) Handles 読込Ｆ103.CheckedChanged
        CHK_SET("読込Ｆ103")
    End Sub
    Protected Sub 読込Ｆ104_CheckedChanged(sender As Object, e As EventArgs) Handles 読込Ｆ104.CheckedChanged
        CHK_SET("読込Ｆ104")
    End Sub
    Protected Sub 読込Ｆ105_CheckedChanged(sender As Object, e As EventArgs) Handles 読込Ｆ105.CheckedChanged
        CHK_SET("読込Ｆ105")
    End Sub
    Protected Sub 読込Ｆ106_CheckedChanged(sender As Object, e As EventArgs) Handles 読込Ｆ106.CheckedChanged
        CHK_SET("読込Ｆ106")
    End Sub
    Protected Sub 読込Ｆ107_CheckedChanged(sender As Object, e As EventArgs) Handles 読込Ｆ107.CheckedChanged
        CHK_SET("読込Ｆ107")
    End Sub
    Protected Sub 読込Ｆ108_CheckedChanged(sender As Object, e As EventArgs) Handles 読込Ｆ108.CheckedChanged
        CHK_SET("読込Ｆ108")
    End Sub
    Protected Sub 読込Ｆ109_CheckedChanged(sender As Object, e As EventArgs) Handles 読込Ｆ109.CheckedChanged
        CHK_SET("読込Ｆ109")
    End Sub
    Protected Sub 読込Ｆ110_CheckedChanged(sender As Object, e As EventArgs) Handles 読込Ｆ110.CheckedChanged
        CHK_SET("読込Ｆ110")
    End Sub
    Protected Sub 読込Ｆ111_CheckedChanged(sender As Object, e As EventArgs) Handles 読込Ｆ111.CheckedChanged
        CHK_SET("読込Ｆ111")
    End Sub
    Protected Sub 読込Ｆ112_CheckedChanged(sender As Object, e As EventArgs) Handles 読込Ｆ112.CheckedChanged
        CHK_SET("読込Ｆ112")
    End Sub
    Protected Sub 読込Ｆ113_CheckedChanged(sender As Object, e As EventArgs) Handles 読込Ｆ113.CheckedChanged
        CHK_SET("読込Ｆ113")
    End Sub
    Protected Sub 読込Ｆ114_CheckedChanged(sender As Object, e As EventArgs) Handles 読込Ｆ114.CheckedChanged
        CHK_SET("読込Ｆ114")
    End Sub
    Protected Sub 読込Ｆ115_CheckedChanged(sender As Object, e As EventArgs) Handles 読込Ｆ115.CheckedChanged
        CHK_SET("読込Ｆ115")
    End Sub
    Protected Sub 読込Ｆ116_CheckedChanged(sender As Object, e As EventArgs) Handles 読込Ｆ116.CheckedChanged
        CHK_SET("読込Ｆ116")
    End Sub
    Protected Sub 読込Ｆ117_CheckedChanged(sender As Object, e As EventArgs) Handles 読込Ｆ117.CheckedChanged
        CHK_SET("読込Ｆ117")
    End Sub
    Protected Sub 読込Ｆ118_CheckedChanged(sender As Object, e As EventArgs) Handles 読込Ｆ118.CheckedChanged
        CHK_SET("読込Ｆ118")
    End Sub
    Protected Sub 読込Ｆ119_CheckedChanged(sender As Object, e As EventArgs) Handles 読込Ｆ119.CheckedChanged
        CHK_SET("読込Ｆ119")
    End Sub
    Protected Sub 読込Ｆ120_CheckedChanged(sender As Object, e As EventArgs) Handles 読込Ｆ120.CheckedChanged
        CHK_SET("読込Ｆ120")
    End Sub
    Protected Sub 読込Ｆ201_CheckedChanged(sender As Object, e As EventArgs) Handles 読込Ｆ201.CheckedChanged
        CHK_SET("読込Ｆ201")
    End Sub
    Protected Sub 読込Ｆ202_CheckedChanged(sender As Object, e As EventArgs) Handles 読込Ｆ202.CheckedChanged
        CHK_SET("読込Ｆ202")
    End Sub
    Protected Sub 読込Ｆ203_CheckedChanged(sender As Object, e As EventArgs) Handles 読込Ｆ203.CheckedChanged
        CHK_SET("読込Ｆ203")
    End Sub
    Protected Sub 読込Ｆ204_CheckedChanged(sender As Object, e As EventArgs) Handles 読込Ｆ204.CheckedChanged
        CHK_SET("読込Ｆ204")
    End Sub
    Protected Sub 読込Ｆ205_CheckedChanged(sender As Object, e As EventArgs) Handles 読込Ｆ205.CheckedChanged
        CHK_SET("読込Ｆ205")
    End Sub
    Protected Sub 読込Ｆ206_CheckedChanged(sender As Object, e As EventArgs) Handles 読込Ｆ206.CheckedChanged
        CHK_SET("読込Ｆ206")
    End Sub
    Protected Sub 読込Ｆ207_CheckedChanged(sender As Object, e As EventArgs) Handles 読込Ｆ207.CheckedChanged
        CHK_SET("読込Ｆ207")
    End Sub
    Protected Sub 読込Ｆ208_CheckedChanged(sender As Object, e As EventArgs) Handles 読込Ｆ208.CheckedChanged
        CHK_SET("読込Ｆ208")
    End Sub
    Protected Sub 読込Ｆ209_CheckedChanged(sender As Object, e As EventArgs) Handles 読込Ｆ209.CheckedChanged
        CHK_SET("読込Ｆ209")
    End Sub
    Protected Sub 読込Ｆ210_CheckedChanged(sender As Object, e As EventArgs) Handles 読込Ｆ210.CheckedChanged
        CHK_SET("読込Ｆ210")
    End Sub
    Protected Sub 読込Ｆ211_CheckedChanged(sender As Object, e As EventArgs) Handles 読込Ｆ211.CheckedChanged
        CHK_SET("読込Ｆ211")
    End Sub
    Protected Sub 読込Ｆ212_CheckedChanged(sender As Object, e As EventArgs) Handles 読込Ｆ212.CheckedChanged
        CHK_SET("読込Ｆ212")
    End Sub
    Protected Sub 読込Ｆ213_CheckedChanged(sender As Object, e As EventArgs) Handles 読込Ｆ213.CheckedChanged
        CHK_SET("読込Ｆ213")
    End Sub
    Protected Sub 読込Ｆ214_CheckedChanged(sender As Object, e As EventArgs) Handles 読込Ｆ214.CheckedChanged
        CHK_SET("読込Ｆ214")
    End Sub
    Protected Sub 読込Ｆ215_CheckedChanged(sender As Object, e As EventArgs) Handles 読込Ｆ215.CheckedChanged
        CHK_SET("読込Ｆ215")
    End Sub
    Protected Sub 読込Ｆ216_CheckedChanged(sender As Object, e As EventArgs) Handles 読込Ｆ216.CheckedChanged
        CHK_SET("読込Ｆ216")
    End Sub
    Protected Sub 読込Ｆ217_CheckedChanged(sender As Object, e As EventArgs) Handles 読込Ｆ217.CheckedChanged
        CHK_SET("読込Ｆ217")
    End Sub
    Protected Sub 読込Ｆ218_CheckedChanged(sender As Object, e As EventArgs) Handles 読込Ｆ218.CheckedChanged
        CHK_SET("読込Ｆ218")
    End Sub
    Protected Sub 読込Ｆ219_CheckedChanged(sender As Object, e As EventArgs) Handles 読込Ｆ219.CheckedChanged
        CHK_SET("読込Ｆ219")
    End Sub
    Protected Sub 読込Ｆ220_CheckedChanged(sender As Object, e As EventArgs) Handles 読込Ｆ220.CheckedChanged
        CHK_SET("読込Ｆ220")
    End Sub

    ''' <summary>
    ''' Copies a checkbox's state into its paired text box. Characters 3 to 5 of the ID give the
    ''' suffix, so "読込Ｆ101" pairs with "SELNM101". Both controls must exist on the page, and the
    ''' result is always True.
    ''' </summary>
    Private Function CHK_SET(NM As String) As Boolean
        Dim wk0 As CheckBox
        Dim wk As TextBox
        wk0 = CType(Page.FindControl(NM), CheckBox)
        wk = CType(Page.FindControl("SELNM" & NM.Substring(3, 3)), TextBox)
        ' A checked box shows "選択" and an unchecked one clears the text.
        If wk0.Checked = True Then
            wk.Text = "選択"
        Else
            wk.Text = ""
        End If

        Return True
    End Function
    ''' <summary>
    ''' Sets 読込Ｆ to "1" on every saved row whose 圧縮有無 is "1" and leaves other rows unchanged. With
    ''' no "NETWK_SAVE" entry in Session, it returns without redisplaying.
    ''' </summary>
    Protected Sub 全選択_Click(sender As Object, e As EventArgs) Handles 全選択.Click
        Dim ix As Integer
        Try

            If Session("NETWK_SAVE") Is Nothing Then
                Exit Sub
            End If

            ' The member NETWK_SV is loaded from the session entry, updated in place, and then
            ' written back under the same key.
            NETWK_SV = CType(Session("NETWK_SAVE"), tag_ﾈｯﾄﾜｰｸＦ())
            For ix = 0 To NETWK_SV.Length - 1
                If NETWK_SV(ix).圧縮有無 = "1" Then
                    NETWK_SV(ix).読込Ｆ = "1"
                End If
            Next

            ' The key is removed and added again so that it holds the updated array.
            If Not (Session("NETWK_SAVE") Is Nothing) Then
                Session.Remove("NETWK_SAVE")
            End If
            Session.Add("NETWK_SAVE", NETWK_SV)

            ' GAMEN_DISP(0) is called only after the session holds the updated array.
            GAMEN_DISP(0)

        Catch ex As Exception
            ' Failures are shown through MSG_STR with MSG_KBN set to "1" and are not rethrown.
            MSG_STR.Value = "全選択 " & ex.Message
            MSG_KBN.Value = "1"
        Finally


        End Try
    End Sub
    ''' <summary>
    ''' Clears 読込Ｆ to "0" on every saved row, whatever its 圧縮有無, then saves and redisplays the same
    ''' way as 全選択.
    ''' </summary>
    Protected Sub 全解除_Click(sender As Object, e As EventArgs) Handles 全解除.Click
        Dim ix As Integer
        Try

            If Session("NETWK_SAVE") Is Nothing Then
                Exit Sub
            End If

            NETWK_SV = CType(Session("NETWK_SAVE"), tag_ﾈｯﾄﾜｰｸＦ())
            For ix = 0 To NETWK_SV.Length - 1
                NETWK_SV(ix).読込Ｆ = "0"
            Next

            If Not (Session("NETWK_SAVE") Is Nothing) Then
                Session.Remove("NETWK_SAVE")
            End If
            Session.Add("NETWK_SAVE", NETWK_SV)

            GAMEN_DISP(0)

        Catch ex As Exception
            ' Errors follow the same reporting path as 全選択, with a "全解除 " prefix.
            MSG_STR.Value = "全解除 " & ex.Message
            MSG_KBN.Value = "1"
        Finally


        End Try
    End Sub
End Class
