Imports System.Net.NetworkInformation
Imports Microsoft.AspNet.Identity
Imports Microsoft.VisualBasic.FileIO.FileSystem

Imports System.Web
Imports System.IO
Imports Microsoft.Reporting.WebForms
Imports Microsoft.VisualBasic.FileIO
Imports System.Data.SqlClient
Imports System.Data.Odbc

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
        ''' Without this call, a new element holds Nothing in each string field rather than an empty
        ''' string.
        ''' </summary>
        Public Sub Initialize()
            SEL = 0
            NENDO = ""
            ' TCD and HCD are strings, so the numeric 0 is stored as "0" through implicit
            ' conversion, unlike the empty strings in the other fields.
            TCD = 0
            HCD = 0
            HNM = ""
            FULL_PATH = ""
            FILE_NAME = ""
            LastAccessTime = ""
            CreationTime = ""
        End Sub
    End Structure
    ''' <summary>
    ''' Stays Nothing until a caller sizes it with ReDim; UPFILE below works the same way.
    ''' </summary>
    Public NETWK() As tag_NETWK2

    Public Structure tag_FILE
        Dim PATH As String
        Dim FNAME As String
        Dim MOTO As String  'DL,RCV
        Dim CRDATE As String
        Public Sub Initialize()
            PATH = ""
            FNAME = ""
            MOTO = ""
            CRDATE = ""
        End Sub
    End Structure
    Public UPFILE() As tag_FILE

    'フォルダ破棄管理用
    Public Structure tag_FMENU1R
        Dim KILLBUF() As String 'DELETE停止時のファイル削除バッファ
        Dim IN_CNT As Integer    'K_CNTの初期値
        Dim pPath As String 'フォルダパス
        Dim pFold1 As String '追加フォルダ名(XX)

        Dim CONTLWK(,) As String

        Dim RET As String   'CHK_NAヒット数or重複ファイル数
        Dim MES As String
        Dim 入力WK2(,) As String
        Public Sub Initialize()
            KILLBUF = Nothing
            ' IN_CNT starts at -1 here, whereas a structure that is never initialized holds 0.
            IN_CNT = -1
            pPath = ""
            pFold1 = ""

            CONTLWK = Nothing

            ' RET keeps its count as text and starts at "0", so it is never empty after
            ' Initialize.
            RET = "0"
            MES = ""
            入力WK2 = Nothing
        End Sub
    End Structure
    Public FMENU1R As tag_FMENU1R


End Class
