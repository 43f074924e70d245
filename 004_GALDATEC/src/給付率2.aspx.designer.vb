Partial Public Class 給付率2

    '''<summary>
    '''form1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    '''<summary>
    '''ButtonDefault control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ButtonDefault As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Label1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Label1 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label3 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Label3 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label8 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Label8 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label9 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Label9 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label10 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Label10 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label11 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Label11 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''NENDO control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents NENDO As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''区分01 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 区分01 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''区分02 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 区分02 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''区分03 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 区分03 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''区分04 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 区分04 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''区分05 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 区分05 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''区分06 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 区分06 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''区分07 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 区分07 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''区分08 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 区分08 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''区分09 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 区分09 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''区分10 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 区分10 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''区分11 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 区分11 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''区分12 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 区分12 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''区分13 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 区分13 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''区分14 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 区分14 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''区分15 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 区分15 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''区分16 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 区分16 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''区分17 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 区分17 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''区分18 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 区分18 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''区分19 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 区分19 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''区分20 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 区分20 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''区分21 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 区分21 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''区分名01 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 区分名01 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''区分名02 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 区分名02 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''区分名03 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 区分名03 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''区分名04 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 区分名04 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''区分名05 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 区分名05 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''区分名06 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 区分名06 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''区分名07 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 区分名07 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''区分名08 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 区分名08 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''区分名09 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 区分名09 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''区分名10 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 区分名10 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''区分名11 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 区分名11 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''区分名12 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 区分名12 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''区分名13 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 区分名13 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''区分名14 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 区分名14 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''区分名15 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 区分名15 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''区分名16 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 区分名16 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''区分名17 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 区分名17 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''区分名18 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 区分名18 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''区分名19 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 区分名19 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''区分名20 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 区分名20 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''区分名21 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 区分名21 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''率01 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 率01 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''率02 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 率02 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''率03 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 率03 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''率04 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 率04 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''率05 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 率05 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''率06 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 率06 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''率07 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 率07 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''率08 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 率08 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''率09 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 率09 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''率10 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 率10 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''率11 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 率11 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''率12 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 率12 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''率13 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 率13 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''率14 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 率14 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''率15 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 率15 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''率16 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 率16 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''率17 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 率17 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''率18 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 率18 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''率19 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 率19 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''率20 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 率20 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''率21 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 率21 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''保区01 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 保区01 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''保区02 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 保区02 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''保区03 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 保区03 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''保区04 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 保区04 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''保区05 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 保区05 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''保区06 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 保区06 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''保区07 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 保区07 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''保区08 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 保区08 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''保区09 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 保区09 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''保区10 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 保区10 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''保区11 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 保区11 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''保区12 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 保区12 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''保区13 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 保区13 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''保区14 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 保区14 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''保区15 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 保区15 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''保区16 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 保区16 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''保区17 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 保区17 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''保区18 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 保区18 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''保区19 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 保区19 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''保区20 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 保区20 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''保区21 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 保区21 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''保区名01 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 保区名01 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''保区名02 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 保区名02 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''保区名03 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 保区名03 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''保区名04 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 保区名04 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''保区名05 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 保区名05 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''保区名06 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 保区名06 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''保区名07 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 保区名07 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''保区名08 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 保区名08 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''保区名09 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 保区名09 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''保区名10 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 保区名10 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''保区名11 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 保区名11 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''保区名12 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 保区名12 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''保区名13 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 保区名13 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''保区名14 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 保区名14 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''保区名15 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 保区名15 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''保区名16 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 保区名16 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''保区名17 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 保区名17 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''保区名18 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 保区名18 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''保区名19 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 保区名19 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''保区名20 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 保区名20 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''保区名21 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 保区名21 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''業区01 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 業区01 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''業区02 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 業区02 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''業区03 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 業区03 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''業区04 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 業区04 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''業区05 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 業区05 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''業区06 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 業区06 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''業区07 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 業区07 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''業区08 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 業区08 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''業区09 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 業区09 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''業区10 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 業区10 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''業区11 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 業区11 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''業区12 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 業区12 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''業区13 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 業区13 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''業区14 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 業区14 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''業区15 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 業区15 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''業区16 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 業区16 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''業区17 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 業区17 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''業区18 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 業区18 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''業区19 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 業区19 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''業区20 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 業区20 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''業区21 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 業区21 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''業区名01 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 業区名01 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''業区名02 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 業区名02 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''業区名03 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 業区名03 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''業区名04 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 業区名04 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''業区名05 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 業区名05 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''業区名06 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 業区名06 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''業区名07 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 業区名07 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''業区名08 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 業区名08 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''業区名09 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 業区名09 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''業区名10 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 業区名10 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''業区名11 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 業区名11 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''業区名12 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 業区名12 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''業区名13 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 業区名13 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''業区名14 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 業区名14 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''業区名15 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 業区名15 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''業区名16 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 業区名16 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''業区名17 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 業区名17 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''業区名18 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 業区名18 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''業区名19 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 業区名19 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''業区名20 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 業区名20 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''業区名21 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 業区名21 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''率09元 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 率09元 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''率13元 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 率13元 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''終了 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 終了 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''戻る control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents 戻る As Global.System.Web.UI.WebControls.Button
End Class
