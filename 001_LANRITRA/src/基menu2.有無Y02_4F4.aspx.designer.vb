Option Strict On
Option Explicit On


Partial Public Class 基menu2

    '''<summary>
    '''有無Y02_4F4 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要修改，請將欄位宣告從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents 有無Y02_4F4 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''有無Y02_4F4N 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要修改，請將欄位宣告從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents 有無Y02_4F4N As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''有無Y02_5F1 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要修改，請將欄位宣告從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents 有無Y02_5F1 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''有無Y02_5F1N 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要修改，請將欄位宣告從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents 有無Y02_5F1N As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''有無Y02_5F2 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要修改，請將欄位宣告從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents 有無Y02_5F2 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''有無Y02_1 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要修改，請將欄位宣告從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents 有無Y02_1 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''有無Y02_2 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要修改，請將欄位宣告從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents 有無Y02_2 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''有無Y02_3 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要修改，請將欄位宣告從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents 有無Y02_3 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''有無Y02_4 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要修改，請將欄位宣告從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents 有無Y02_4 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''有無Y02_5 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要修改，請將欄位宣告從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents 有無Y02_5 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''有無Y01 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要修改，請將欄位宣告從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents 有無Y01 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''有無Y03 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要修改，請將欄位宣告從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents 有無Y03 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''SEL_001 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要修改，請將欄位宣告從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents SEL_001 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''SEL_002 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要修改，請將欄位宣告從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents SEL_002 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''SEL_003 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要修改，請將欄位宣告從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents SEL_003 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''SEL_004 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要修改，請將欄位宣告從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents SEL_004 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''SEL_005 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要修改，請將欄位宣告從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents SEL_005 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''SEL_006 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要修改，請將欄位宣告從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents SEL_006 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''SEL_007 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要修改，請將欄位宣告從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents SEL_007 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''SEL_008 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要修改，請將欄位宣告從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents SEL_008 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''SEL_009 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要修改，請將欄位宣告從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents SEL_009 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''SEL_010 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要修改，請將欄位宣告從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents SEL_010 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''SEL_011 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要修改，請將欄位宣告從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents SEL_011 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''SEL_012 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要修改，請將欄位宣告從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents SEL_012 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''SEL_013 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要修改，請將欄位宣告從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents SEL_013 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''SEL_014 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要修改，請將欄位宣告從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents SEL_014 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''SEL_015 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要修改，請將欄位宣告從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents SEL_015 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''SEL_016 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要修改，請將欄位宣告從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents SEL_016 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''SEL_017 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要修改，請將欄位宣告從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents SEL_017 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''SEL_018 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要修改，請將欄位宣告從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents SEL_018 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''SEL_019 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要修改，請將欄位宣告從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents SEL_019 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''SEL_020 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要修改，請將欄位宣告從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents SEL_020 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''SEL_021 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要修改，請將欄位宣告從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents SEL_021 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''SEL_022 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要修改，請將欄位宣告從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents SEL_022 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''SEL_023 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要修改，請將欄位宣告從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents SEL_023 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''SEL_024 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要修改，請將欄位宣告從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents SEL_024 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''SEL_034 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要修改，請將欄位宣告從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents SEL_034 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''SEL_035 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要修改，請將欄位宣告從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents SEL_035 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''SEL_036 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要修改，請將欄位宣告從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents SEL_036 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''SEL_037 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要修改，請將欄位宣告從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents SEL_037 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''SEL_038 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要修改，請將欄位宣告從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents SEL_038 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''SEL_039 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要修改，請將欄位宣告從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents SEL_039 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''SEL_040 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要修改，請將欄位宣告從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents SEL_040 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''SEL_041 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要修改，請將欄位宣告從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents SEL_041 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''SEL_025 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要修改，請將欄位宣告從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents SEL_025 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''SEL_026 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要修改，請將欄位宣告從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents SEL_026 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''SEL_027 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要修改，請將欄位宣告從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents SEL_027 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''SEL_028 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''若要修改，請將欄位宣告從設計工具檔移至程式碼後置檔。
    '''</remarks>
    Protected WithEvents SEL_028 As Global.System.Web.UI.WebControls.CheckBox
End Class
