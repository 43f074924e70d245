Option Strict On
Option Explicit On


Partial Public Class ERR様
    Inherits System.Web.UI.Page

    '''<summary>
    '''KBN013 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたコード。
    '''変更するには、コード ファイルの宣言をデザイナー ファイルから
    ''' コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents KBN013 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''KBN014 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたコード。
    '''変更するには、コード ファイルの宣言をデザイナー ファイルから
    ''' コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents KBN014 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''KBN015 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたコード。
    '''変更するには、コード ファイルの宣言をデザイナー ファイルから
    ''' コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents KBN015 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''KBN016 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたコード。
    '''変更するには、コード ファイルの宣言をデザイナー ファイルから
    ''' コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents KBN016 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''KBN017 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたコード。
    '''変更するには、コード ファイルの宣言をデザイナー ファイルから
    ''' コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents KBN017 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''KBN018 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたコード。
    '''変更するには、コード ファイルの宣言をデザイナー ファイルから
    ''' コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents KBN018 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''KBN019 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたコード。
    '''変更するには、コード ファイルの宣言をデザイナー ファイルから
    ''' コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents KBN019 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''KBN020 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたコード。
    '''変更するには、コード ファイルの宣言をデザイナー ファイルから
    ''' コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents KBN020 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''KBN021 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたコード。
    '''変更するには、コード ファイルの宣言をデザイナー ファイルから
    ''' コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents KBN021 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''KBN022 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたコード。
    '''変更するには、コード ファイルの宣言をデザイナー ファイルから
    ''' コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents KBN022 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''KBN023 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたコード。
    '''変更するには、コード ファイルの宣言をデザイナー ファイルから
    ''' コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents KBN023 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''KBN024 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたコード。
    '''変更するには、コード ファイルの宣言をデザイナー ファイルから
    ''' コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents KBN024 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''KBN025 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたコード。
    '''変更するには、コード ファイルの宣言をデザイナー ファイルから
    ''' コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents KBN025 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''KBN026 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたコード。
    '''変更するには、コード ファイルの宣言をデザイナー ファイルから
    ''' コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents KBN026 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''KBN027 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたコード。
    '''変更するには、コード ファイルの宣言をデザイナー ファイルから
    ''' コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents KBN027 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''KBN028 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたコード。
    '''変更するには、コード ファイルの宣言をデザイナー ファイルから
    ''' コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents KBN028 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''KBN029 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたコード。
    '''変更するには、コード ファイルの宣言をデザイナー ファイルから
    ''' コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents KBN029 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''KBN030 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたコード。
    '''変更するには、コード ファイルの宣言をデザイナー ファイルから
    ''' コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents KBN030 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''KBN031 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたコード。
    '''変更するには、コード ファイルの宣言をデザイナー ファイルから
    ''' コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents KBN031 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''KBN032 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたコード。
    '''変更するには、コード ファイルの宣言をデザイナー ファイルから
    ''' コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents KBN032 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''KBN033 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたコード。
    '''変更するには、コード ファイルの宣言をデザイナー ファイルから
    ''' コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents KBN033 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''KBN034 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたコード。
    '''変更するには、コード ファイルの宣言をデザイナー ファイルから
    ''' コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents KBN034 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''KBN035 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたコード。
    '''変更するには、コード ファイルの宣言をデザイナー ファイルから
    ''' コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents KBN035 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''KBN036 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたコード。
    '''変更するには、コード ファイルの宣言をデザイナー ファイルから
    ''' コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents KBN036 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''KBN037 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたコード。
    '''変更するには、コード ファイルの宣言をデザイナー ファイルから
    ''' コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents KBN037 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''KBN038 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたコード。
    '''変更するには、コード ファイルの宣言をデザイナー ファイルから
    ''' コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents KBN038 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''KBN039 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたコード。
    '''変更するには、コード ファイルの宣言をデザイナー ファイルから
    ''' コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents KBN039 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''KBN040 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたコード。
    '''変更するには、コード ファイルの宣言をデザイナー ファイルから
    ''' コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents KBN040 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''KBN041 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたコード。
    '''変更するには、コード ファイルの宣言をデザイナー ファイルから
    ''' コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents KBN041 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''KBN042 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたコード。
    '''変更するには、コード ファイルの宣言をデザイナー ファイルから
    ''' コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents KBN042 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''KBN043 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたコード。
    '''変更するには、コード ファイルの宣言をデザイナー ファイルから
    ''' コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents KBN043 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''KBN044 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたコード。
    '''変更するには、コード ファイルの宣言をデザイナー ファイルから
    ''' コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents KBN044 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''KBN045 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたコード。
    '''変更するには、コード ファイルの宣言をデザイナー ファイルから
    ''' コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents KBN045 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''KBN046 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたコード。
    '''変更するには、コード ファイルの宣言をデザイナー ファイルから
    ''' コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents KBN046 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''KBN047 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたコード。
    '''変更するには、コード ファイルの宣言をデザイナー ファイルから
    ''' コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents KBN047 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''KBN048 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたコード。
    '''変更するには、コード ファイルの宣言をデザイナー ファイルから
    ''' コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents KBN048 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''KBN049 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたコード。
    '''変更するには、コード ファイルの宣言をデザイナー ファイルから
    ''' コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents KBN049 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''KBN050 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたコード。
    '''変更するには、コード ファイルの宣言をデザイナー ファイルから
    ''' コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents KBN050 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''KBN051 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたコード。
    '''変更するには、コード ファイルの宣言をデザイナー ファイルから
    ''' コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents KBN051 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''KBN052 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたコード。
    '''変更するには、コード ファイルの宣言をデザイナー ファイルから
    ''' コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents KBN052 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''KBN053 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたコード。
    '''変更するには、コード ファイルの宣言をデザイナー ファイルから
    ''' コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents KBN053 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''KBN054 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたコード。
    '''変更するには、コード ファイルの宣言をデザイナー ファイルから
    ''' コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents KBN054 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''KBN055 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたコード。
    '''変更するには、コード ファイルの宣言をデザイナー ファイルから
    ''' コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents KBN055 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''KBN056 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたコード。
    '''変更するには、コード ファイルの宣言をデザイナー ファイルから
    ''' コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents KBN056 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''KBN057 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたコード。
    '''変更するには、コード ファイルの宣言をデザイナー ファイルから
    ''' コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents KBN057 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''KBN058 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたコード。
    '''変更するには、コード ファイルの宣言をデザイナー ファイルから
    ''' コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents KBN058 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''KBN059 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたコード。
    '''変更するには、コード ファイルの宣言をデザイナー ファイルから
    ''' コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents KBN059 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''KBN060 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたコード。
    '''変更するには、コード ファイルの宣言をデザイナー ファイルから
    ''' コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents KBN060 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''KBN061 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたコード。
    '''変更するには、コード ファイルの宣言をデザイナー ファイルから
    ''' コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents KBN061 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''KBN062 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたコード。
    '''変更するには、コード ファイルの宣言をデザイナー ファイルから
    ''' コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents KBN062 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''KBN063 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたコード。
    '''変更するには、コード ファイルの宣言をデザイナー ファイルから
    ''' コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents KBN063 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''KBN064 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたコード。
    '''変更するには、コード ファイルの宣言をデザイナー ファイルから
    ''' コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents KBN064 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''KBN065 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたコード。
    '''変更するには、コード ファイルの宣言をデザイナー ファイルから
    ''' コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents KBN065 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''KBN066 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたコード。
    '''変更するには、コード ファイルの宣言をデザイナー ファイルから
    ''' コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents KBN066 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''KBN067 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたコード。
    '''変更するには、コード ファイルの宣言をデザイナー ファイルから
    ''' コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents KBN067 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''KBN068 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたコード。
    '''変更するには、コード ファイルの宣言をデザイナー ファイルから
    ''' コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents KBN068 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''KBN069 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたコード。
    '''変更するには、コード ファイルの宣言をデザイナー ファイルから
    ''' コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents KBN069 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''KBN070 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたコード。
    '''変更するには、コード ファイルの宣言をデザイナー ファイルから
    ''' コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents KBN070 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''KBN071 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたコード。
    '''変更するには、コード ファイルの宣言をデザイナー ファイルから
    ''' コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents KBN071 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''KBN072 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたコード。
    '''変更するには、コード ファイルの宣言をデザイナー ファイルから
    ''' コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents KBN072 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''KBN073 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたコード。
    '''変更するには、コード ファイルの宣言をデザイナー ファイルから
    ''' コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents KBN073 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''KBN074 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたコード。
    '''変更するには、コード ファイルの宣言をデザイナー ファイルから
    ''' コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents KBN074 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''KBN075 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたコード。
    '''変更するには、コード ファイルの宣言をデザイナー ファイルから
    ''' コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents KBN075 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''KBN076 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたコード。
    '''変更するには、コード ファイルの宣言をデザイナー ファイルから
    ''' コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents KBN076 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''KBN077 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたコード。
    '''変更するには、コード ファイルの宣言をデザイナー ファイルから
    ''' コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents KBN077 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''KBN078 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたコード。
    '''変更するには、コード ファイルの宣言をデザイナー ファイルから
    ''' コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents KBN078 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''KBN079 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたコード。
    '''変更するには、コード ファイルの宣言をデザイナー ファイルから
    ''' コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents KBN079 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''KBN080 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたコード。
    '''変更するには、コード ファイルの宣言をデザイナー ファイルから
    ''' コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents KBN080 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''KBN081 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたコード。
    '''変更するには、コード ファイルの宣言をデザイナー ファイルから
    ''' コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents KBN081 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''KBN082 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたコード。
    '''変更するには、コード ファイルの宣言をデザイナー ファイルから
    ''' コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents KBN082 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''KBN083 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたコード。
    '''変更するには、コード ファイルの宣言をデザイナー ファイルから
    ''' コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents KBN083 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''KBN084 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたコード。
    '''変更するには、コード ファイルの宣言をデザイナー ファイルから
    ''' コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents KBN084 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''KBN085 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたコード。
    '''変更するには、コード ファイルの宣言をデザイナー ファイルから
    ''' コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents KBN085 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''KBN086 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたコード。
    '''変更するには、コード ファイルの宣言をデザイナー ファイルから
    ''' コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents KBN086 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''KBN087 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたコード。
    '''変更するには、コード ファイルの宣言をデザイナー ファイルから
    ''' コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents KBN087 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''KBN088 コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたコード。
    '''変更するには、コード ファイルの宣言をデザイナー ファイルから
    ''' コード ファイルに移動します。
    '''</remarks>
    Protected WithEvents KBN088 As Global.System.Web.UI.WebControls.TextBox
End Class
