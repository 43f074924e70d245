' Declares the server-side members of a partial ASP.NET page class. It holds fields bound to the
' page's labels, text box, two file upload controls, hidden fields, script manager and update
' panels, then per-request working fields and a block of named numeric error codes. The page
' framework creates a new instance for each request, so every field below starts again from its
' initializer and keeps nothing between postbacks unless it is copied into a control such as a
' hidden field. Only an empty constructor is declared here.
Imports System
Imports System.Web.UI.WebControls
Imports System.Data.SqlClient

Imports System.Web
Imports System.Web.UI
Imports System.Web.Optimization
Imports System.Web.Routing

Imports System.Web.Security
Imports System.Security.Cryptography
Imports Microsoft.AspNet.Identity
Imports System.Web.ModelBinding
Imports Microsoft.VisualBasic.CallType
Imports Microsoft.Ajax.Utilities
Imports System.IO.Compression
Imports System.Text.Encoding
Imports GALDATEC.ClsCommon
Imports LANRITRA.cls共有

Imports itextsharp.text

Imports itextsharp.text.pdf

Partial Public Class 基FMENU1
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Each WithEvents field is bound to the control whose ID in the page markup matches the field
    ''' name, so renaming a field without also renaming that ID leaves the field unassigned.
    ''' WithEvents also lets Handles clauses attach to the control's events.
    ''' </summary>
    Protected WithEvents bodyid As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm
    Protected WithEvents Label1 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label5 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents 年度 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label6 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TCD As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TNAME As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents ScriptManager1 As Global.System.Web.UI.ScriptManager
    Protected WithEvents UpdatePanel1 As Global.System.Web.UI.UpdatePanel
    Protected WithEvents Label20 As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' There are two independent upload controls, and either one may be posted with no file, so
    ''' each one has to be checked on its own (for example with HasFile) before its content is read.
    ''' </summary>
    Protected WithEvents FileUp市 As Global.System.Web.UI.WebControls.FileUpload
    Protected WithEvents FileUp県 As Global.System.Web.UI.WebControls.FileUpload
    Protected WithEvents UpdatePanel3 As Global.System.Web.UI.UpdatePanel
    Protected WithEvents Label9 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents HCD As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' Hidden field values are rendered into the page and sent back on each postback. That is how
    ''' these four carry values across requests, while the plain fields below do not.
    ''' </summary>
    Protected WithEvents ﾈｯﾄ選択 As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents NETWORK As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents NETREPORT As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents MSG_STR As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents MSG_KBN As Global.System.Web.UI.WebControls.HiddenField

    ''' <summary>
    ''' This flag starts False on every request because the page object is rebuilt each time.
    ''' </summary>
    Private SKIP_FLG As Boolean = False

    ''' <summary>
    ''' Class-level Dim fields are Private. Each one holds working values for a single request and
    ''' is reset to its initializer when the next request creates a new page.
    ''' </summary>
    Dim guserid As String = ""              'ユーザーID
    Dim gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer = 0       '都道府県番号
    Dim gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer = 0          '保険者番号
    ''' <summary>
    ''' New DateTime(0) means zero ticks, which equals DateTime.MinValue. Until these two are
    ''' assigned, comparing them with that value shows whether either has been filled in.
    ''' </summary>
    Dim gﾈﾝｹﾞﾂ As New DateTime(0)          '対象年月
    Dim gﾈﾝﾄﾞ As New DateTime(0)           '対象年度
    Dim gｽｳﾁ1 As Integer = 0
    Dim gｽｳﾁ16 As Integer = 0
    Dim gｽｳﾁ21 As Integer = 0
    Dim gdiv As Integer = 0                 '担当レベル
    Dim gmenu As String = ""                'メニュー

    ''' <summary>
    ''' These processing-category integers default to 0, so code that branches on them falls into
    ''' whatever case handles 0 until they are set.
    ''' </summary>
    Dim gikbn1 As Integer = 0   '処理区分(入力、出力)
    Dim gikbn2 As Integer = 0   '処理区分
    Dim gikbn3 As Integer = 0   '種別

    ''' <summary>
    ''' These target-category strings start as empty text rather than Nothing, so string comparisons
    ''' on them do not need a null check.
    ''' </summary>
    Dim gskbn1 As String = ""  '対象区分
    Dim gskbn2 As String = ""  '対象区分
    Dim gskbn3 As String = ""

    Dim gchkkey As String = ""              'チェックパス

    ''' <summary>
    ''' VB gives the upper bound, not the length, so gupdchk(8) holds nine strings at indices 0
    ''' through 8. Each one is Nothing until assigned.
    ''' </summary>
    Dim gupdchk(8) As String

    ''' <summary>
    ''' Each page instance builds its own helper objects here before any handler runs, so any state
    ''' kept in them lasts only for the current request.
    ''' </summary>
    Dim cm As New ClsCommon
    Dim pm As New Param_Struct

    Dim gopt2 As String = ""
    Dim gopt3 As String = ""

    Dim ky As New cls共有

    ''' <summary>
    ''' The error codes are named Long constants. Their hex values run one after another from
    ''' &amp;H8005 (32773) to &amp;H804D (32845), 73 codes in all, broken by a block of small
    ''' values.
    ''' </summary>
    Private Const ERROR_DISK_SPACE As Long = &H8005
    Private Const ERROR_READ_ONLY As Long = &H8006
    Private Const ERROR_USER_SKIP As Long = &H8007
    Private Const ERROR_UNKNOWN_TYPE As Long = &H8008
    Private Const ERROR_METHOD As Long = &H8009
    Private Const ERROR_PASSWORD_FILE As Long = &H800A
    Private Const ERROR_VERSION As Long = &H800B
    Private Const ERROR_FILE_CRC As Long = &H800C
    Private Const ERROR_FILE_OPEN As Long = &H800D
    Private Const ERROR_MORE_FRESH As Long = &H800E
    Private Const ERROR_NOT_EXIST As Long = &H800F
    Private Const ERROR_ALREADY_EXIST As Long = &H8010
    Private Const ERROR_TOO_MANY_FILES As Long = &H8011
    ''' <summary>
    ''' These five codes use the values 1 through 5, well apart from the hex range, so a test such
    ''' as value &gt;= &amp;H8005 tells the two groups apart.
    ''' </summary>
    Private Const ERROR_FILE_NOTFOUND As Long = 1
    Private Const ERROR_NOT_INSTALL As Long = 2
    Private Const ERROR_PROSESS_DOING As Long = 3
    Private Const ERROR_NOT_ARC As Long = 4
    Private Const ERROR_NOT_CMD As Long = 5
    ''' <summary>
    ''' Numbering continues at &amp;H8012, directly after &amp;H8011 above, which keeps every code
    ''' in the block distinct.
    ''' </summary>
    Private Const ERROR_MAKEDIRECTORY As Long = &H8012
    Private Const ERROR_CANNOT_WRITE As Long = &H8013
    Private Const ERROR_HUFFMAN_CODE As Long = &H8014
    Private Const ERROR_COMMENT_HEADER As Long = &H8015
    Private Const ERROR_HEADER_CRC As Long = &H8016
    Private Const ERROR_HEADER_BROKEN As Long = &H8017
    Private Const ERROR_ARC_FILE_OPEN As Long = &H8018
    Private Const ERROR_NOT_ARC_FILE As Long = &H8019
    Private Const ERROR_CANNOT_READ As Long = &H801A
    Private Const ERROR_FILE_STYLE As Long = &H801B
    Private Const ERROR_COMMAND_NAME As Long = &H801C
    Private Const ERROR_MORE_HEAP_MEMORY As Long = &H801D
    Private Const ERROR_ENOUGH_MEMORY As Long = &H801E
    Private Const ERROR_ALREADY_RUNNING As Long = &H801F
    Private Const ERROR_USER_CANCEL As Long = &H8020
    Private Const ERROR_HARC_ISNOT_OPENED As Long = &H8021
    Private Const ERROR_NOT_SEARCH_MODE As Long = &H8022
    Private Const ERROR_NOT_SUPPORT As Long = &H8023
    Private Const ERROR_TIME_STAMP As Long = &H8024
    Private Const ERROR_TMP_OPEN As Long = &H8025
    Private Const ERROR_LONG_FILE_NAME As Long = &H8026
    Private Const ERROR_ARC_READ_ONLY As Long = &H8027
    Private Const ERROR_SAME_NAME_FILE As Long = &H8028
    Private Const ERROR_NOT_FIND_ARC_FILE As Long = &H8029
    Private Const ERROR_RESPONSE_READ As Long = &H802A
    Private Const ERROR_NOT_FILENAME As Long = &H802B
    Private Const ERROR_TMP_COPY As Long = &H802C
    Private Const ERROR_EOF As Long = &H802D
    Private Const ERROR_ADD_TO_LARC As Long = &H802E
    Private Const ERROR_TMP_BACK_SPACE As Long = &H802F
    Private Const ERROR_SHARING As Long = &H8030
    Private Const ERROR_NOT_FIND_FILE As Long = &H8031
    Private Const ERROR_LOG_FILE As Long = &H8032
    Private Const ERROR_NO_DEVICE As Long = &H8033
    Private Const ERROR_GET_ATTRIBUTES As Long = &H8034
    Private Const ERROR_SET_ATTRIBUTES As Long = &H8035
    Private Const ERROR_GET_INFORMATION As Long = &H8036
    Private Const ERROR_GET_POINT As Long = &H8037
    Private Const ERROR_SET_POINT As Long = &H8038
    Private Const ERROR_CONVERT_TIME As Long = &H8039
    Private Const ERROR_GET_TIME As Long = &H803A
    Private Const ERROR_SET_TIME As Long = &H803B
    Private Const ERROR_CLOSE_FILE As Long = &H803C
    Private Const ERROR_HEAP_MEMORY As Long = &H803D
    Private Const ERROR_HANDLE As Long = &H803E
    Private Const ERROR_TIME_STAMP_RANGE As Long = &H803F
    Private Const ERROR_MAKE_ARCHIVE As Long = &H8040
    Private Const ERROR_NOT_CONFIRM_NAME As Long = &H8041
    Private Const ERROR_UNEXPECTED_EOF As Long = &H8042
    Private Const ERROR_INVALID_END_MARK As Long = &H8043
    Private Const ERROR_INVOLVED_LZH As Long = &H8044
    Private Const ERROR_NO_END_MARK As Long = &H8045
    Private Const ERROR_HDR_INVALID_SIZE As Long = &H8046
    Private Const ERROR_UNKNOWN_LEVEL As Long = &H8047
    Private Const ERROR_BROKEN_DATA As Long = &H8048
    Private Const ERROR_INVALID_PATH As Long = &H8049
    Private Const ERROR_TOO_BIG As Long = &H804A
    Private Const ERROR_EXECUTABLE_FILE As Long = &H804B
    Private Const ERROR_INVALID_VALUE As Long = &H804C
    Private Const ERROR_HDR_EXPLOIT As Long = &H804D

    ''' <summary>
    ''' The constructor adds nothing of its own. VB still runs the field initializers above as part
    ''' of it, after the base Page constructor.
    ''' </summary>
    Public Sub New()
    End Sub

End Class
