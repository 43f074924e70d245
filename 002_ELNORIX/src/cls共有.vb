' Holds shared record types and public fields for file listing entries, upload entries and a menu
' work area. The only logic is each structure's Initialize, which resets every field. NETWK and
' UPFILE are declared without bounds, so they stay Nothing until sized with ReDim. A structure's
' fields hold defaults (Nothing for strings) until Initialize is called.
Imports System.Web.UI
Imports Microsoft.Reporting.WebForms
Imports System.Data.OleDb
Imports System.IO
Imports System.data
Imports System.Web.UI.WebControls
Public Class cls共有

    Public Structure tag_NETWK2
        Dim SEL As Integer
        Dim NENDO As String
        Dim TCD As String
        Dim HCD As String
        Dim HNM As String
        Dim FULL_PATH As String
        Dim FILE_NAME As String
        Dim LastAccessTime As String
        Dim CreationTime As String
        ''' <summary>
        ''' Resets every field so that reused array elements carry no values from an earlier entry.
        ''' </summary>
        Public Sub Initialize()
            Me.SEL = 0
            Me.NENDO = ""
            ' TCD and HCD are strings, so assigning 0 stores "0", not an empty string like the
            ' other text fields.
            Me.TCD = 0
            Me.HCD = 0
            Me.HNM = ""
            Me.FULL_PATH = ""
            Me.FILE_NAME = ""
            Me.LastAccessTime = ""
            Me.CreationTime = ""
        End Sub
    End Structure
    Public NETWK() As tag_NETWK2

    Public Structure tag_FILE
        Dim PATH As String
        Dim FNAME As String
        Dim MOTO As String
        Dim CRDATE As String
        Public Sub Initialize()
            Me.PATH = ""
            Me.FNAME = ""
            Me.MOTO = ""
            Me.CRDATE = ""
        End Sub
    End Structure
    Public UPFILE() As tag_FILE

    Structure tag_FMENU1R
        Dim KILLBUF() As String
        Dim IN_CNT As Integer    ' AS LONG
        Dim pPath As String
        Dim pFold1 As String
        Dim CONTLWK(,) As String
        Dim RET As String
        Dim MES As String
        Dim 入力WK2(,) As String   ' CHK 2016/05/27
        Public Sub Initialize()
            KILLBUF = Nothing
            ' IN_CNT starts at -1 rather than 0, and RET starts as the string "0".
            Me.IN_CNT = -1
            Me.pPath = ""
            Me.pFold1 = ""
            Me.CONTLWK = Nothing
            Me.RET = "0"
            Me.MES = ""
            Me.入力WK2 = Nothing ' CHK 2016/05/27
        End Sub
    End Structure
    Public FMENU1R As tag_FMENU1R

End Class
