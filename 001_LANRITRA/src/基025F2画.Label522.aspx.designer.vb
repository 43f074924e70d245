Option Strict On
Option Explicit On


Partial Public Class 基025F2画
    Inherits System.Web.UI.Page

    '''<summary>
    '''Label522 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改範圍從設計工具移至程式碼檔案的後置欄位。
    '''</remarks>
    Protected WithEvents Label522 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label523 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改範圍從設計工具移至程式碼檔案的後置欄位。
    '''</remarks>
    Protected WithEvents Label523 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label524 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改範圍從設計工具移至程式碼檔案的後置欄位。
    '''</remarks>
    Protected WithEvents Label524 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label525 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改範圍從設計工具移至程式碼檔案的後置欄位。
    '''</remarks>
    Protected WithEvents Label525 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''A264 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改範圍從設計工具移至程式碼檔案的後置欄位。
    '''</remarks>
    Protected WithEvents A264 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''A265 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改範圍從設計工具移至程式碼檔案的後置欄位。
    '''</remarks>
    Protected WithEvents A265 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''A266 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改範圍從設計工具移至程式碼檔案的後置欄位。
    '''</remarks>
    Protected WithEvents A266 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Label532 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改範圍從設計工具移至程式碼檔案的後置欄位。
    '''</remarks>
    Protected WithEvents Label532 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label533 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改範圍從設計工具移至程式碼檔案的後置欄位。
    '''</remarks>
    Protected WithEvents Label533 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label534 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改範圍從設計工具移至程式碼檔案的後置欄位。
    '''</remarks>
    Protected WithEvents Label534 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label535 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改範圍從設計工具移至程式碼檔案的後置欄位。
    '''</remarks>
    Protected WithEvents Label535 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label536 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改範圍從設計工具移至程式碼檔案的後置欄位。
    '''</remarks>
    Protected WithEvents Label536 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label540 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改範圍從設計工具移至程式碼檔案的後置欄位。
    '''</remarks>
    Protected WithEvents Label540 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''A274 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改範圍從設計工具移至程式碼檔案的後置欄位。
    '''</remarks>
    Protected WithEvents A274 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''A275 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改範圍從設計工具移至程式碼檔案的後置欄位。
    '''</remarks>
    Protected WithEvents A275 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''A276 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改範圍從設計工具移至程式碼檔案的後置欄位。
    '''</remarks>
    Protected WithEvents A276 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Label544 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改範圍從設計工具移至程式碼檔案的後置欄位。
    '''</remarks>
    Protected WithEvents Label544 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label545 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改範圍從設計工具移至程式碼檔案的後置欄位。
    '''</remarks>
    Protected WithEvents Label545 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label546 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改範圍從設計工具移至程式碼檔案的後置欄位。
    '''</remarks>
    Protected WithEvents Label546 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label547 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改範圍從設計工具移至程式碼檔案的後置欄位。
    '''</remarks>
    Protected WithEvents Label547 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''A491 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改範圍從設計工具移至程式碼檔案的後置欄位。
    '''</remarks>
    Protected WithEvents A491 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''A492 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改範圍從設計工具移至程式碼檔案的後置欄位。
    '''</remarks>
    Protected WithEvents A492 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''A493 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改範圍從設計工具移至程式碼檔案的後置欄位。
    '''</remarks>
    Protected WithEvents A493 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''A104 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改範圍從設計工具移至程式碼檔案的後置欄位。
    '''</remarks>
    Protected WithEvents A104 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''A106 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改範圍從設計工具移至程式碼檔案的後置欄位。
    '''</remarks>
    Protected WithEvents A106 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Label555 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改範圍從設計工具移至程式碼檔案的後置欄位。
    '''</remarks>
    Protected WithEvents Label555 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label556 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改範圍從設計工具移至程式碼檔案的後置欄位。
    '''</remarks>
    Protected WithEvents Label556 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label557 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改範圍從設計工具移至程式碼檔案的後置欄位。
    '''</remarks>
    Protected WithEvents Label557 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label558 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改範圍從設計工具移至程式碼檔案的後置欄位。
    '''</remarks>
    Protected WithEvents Label558 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label559 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改範圍從設計工具移至程式碼檔案的後置欄位。
    '''</remarks>
    Protected WithEvents Label559 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label560 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改範圍從設計工具移至程式碼檔案的後置欄位。
    '''</remarks>
    Protected WithEvents Label560 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label561 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改範圍從設計工具移至程式碼檔案的後置欄位。
    '''</remarks>
    Protected WithEvents Label561 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label562 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改範圍從設計工具移至程式碼檔案的後置欄位。
    '''</remarks>
    Protected WithEvents Label562 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label567 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改範圍從設計工具移至程式碼檔案的後置欄位。
    '''</remarks>
    Protected WithEvents Label567 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label568 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改範圍從設計工具移至程式碼檔案的後置欄位。
    '''</remarks>
    Protected WithEvents Label568 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label569 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改範圍從設計工具移至程式碼檔案的後置欄位。
    '''</remarks>
    Protected WithEvents Label569 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label570 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改範圍從設計工具移至程式碼檔案的後置欄位。
    '''</remarks>
    Protected WithEvents Label570 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label571 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改範圍從設計工具移至程式碼檔案的後置欄位。
    '''</remarks>
    Protected WithEvents Label571 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label572 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改範圍從設計工具移至程式碼檔案的後置欄位。
    '''</remarks>
    Protected WithEvents Label572 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label573 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改範圍從設計工具移至程式碼檔案的後置欄位。
    '''</remarks>
    Protected WithEvents Label573 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label576 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改範圍從設計工具移至程式碼檔案的後置欄位。
    '''</remarks>
    Protected WithEvents Label576 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label577 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改範圍從設計工具移至程式碼檔案的後置欄位。
    '''</remarks>
    Protected WithEvents Label577 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label578 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改範圍從設計工具移至程式碼檔案的後置欄位。
    '''</remarks>
    Protected WithEvents Label578 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label579 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改範圍從設計工具移至程式碼檔案的後置欄位。
    '''</remarks>
    Protected WithEvents Label579 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label580 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改範圍從設計工具移至程式碼檔案的後置欄位。
    '''</remarks>
    Protected WithEvents Label580 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''A501 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改範圍從設計工具移至程式碼檔案的後置欄位。
    '''</remarks>
    Protected WithEvents A501 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''A502 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改範圍從設計工具移至程式碼檔案的後置欄位。
    '''</remarks>
    Protected WithEvents A502 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''A503 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改範圍從設計工具移至程式碼檔案的後置欄位。
    '''</remarks>
    Protected WithEvents A503 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''A344 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改範圍從設計工具移至程式碼檔案的後置欄位。
    '''</remarks>
    Protected WithEvents A344 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''A345 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改範圍從設計工具移至程式碼檔案的後置欄位。
    '''</remarks>
    Protected WithEvents A345 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''A346 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改範圍從設計工具移至程式碼檔案的後置欄位。
    '''</remarks>
    Protected WithEvents A346 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Label585 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改範圍從設計工具移至程式碼檔案的後置欄位。
    '''</remarks>
    Protected WithEvents Label585 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label586 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改範圍從設計工具移至程式碼檔案的後置欄位。
    '''</remarks>
    Protected WithEvents Label586 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label587 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改範圍從設計工具移至程式碼檔案的後置欄位。
    '''</remarks>
    Protected WithEvents Label587 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label588 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改範圍從設計工具移至程式碼檔案的後置欄位。
    '''</remarks>
    Protected WithEvents Label588 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''A354 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改範圍從設計工具移至程式碼檔案的後置欄位。
    '''</remarks>
    Protected WithEvents A354 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''A355 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改範圍從設計工具移至程式碼檔案的後置欄位。
    '''</remarks>
    Protected WithEvents A355 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''A356 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改範圍從設計工具移至程式碼檔案的後置欄位。
    '''</remarks>
    Protected WithEvents A356 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Label598 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改範圍從設計工具移至程式碼檔案的後置欄位。
    '''</remarks>
    Protected WithEvents Label598 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label2 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改範圍從設計工具移至程式碼檔案的後置欄位。
    '''</remarks>
    Protected WithEvents Label2 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label4 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改範圍從設計工具移至程式碼檔案的後置欄位。
    '''</remarks>
    Protected WithEvents Label4 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label605 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改範圍從設計工具移至程式碼檔案的後置欄位。
    '''</remarks>
    Protected WithEvents Label605 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label606 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改範圍從設計工具移至程式碼檔案的後置欄位。
    '''</remarks>
    Protected WithEvents Label606 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label607 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改範圍從設計工具移至程式碼檔案的後置欄位。
    '''</remarks>
    Protected WithEvents Label607 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label608 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改範圍從設計工具移至程式碼檔案的後置欄位。
    '''</remarks>
    Protected WithEvents Label608 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''A364 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改範圍從設計工具移至程式碼檔案的後置欄位。
    '''</remarks>
    Protected WithEvents A364 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''A365 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改範圍從設計工具移至程式碼檔案的後置欄位。
    '''</remarks>
    Protected WithEvents A365 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''A366 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改範圍從設計工具移至程式碼檔案的後置欄位。
    '''</remarks>
    Protected WithEvents A366 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Label618 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改範圍從設計工具移至程式碼檔案的後置欄位。
    '''</remarks>
    Protected WithEvents Label618 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label619 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改範圍從設計工具移至程式碼檔案的後置欄位。
    '''</remarks>
    Protected WithEvents Label619 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label620 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改範圍從設計工具移至程式碼檔案的後置欄位。
    '''</remarks>
    Protected WithEvents Label620 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label621 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改範圍從設計工具移至程式碼檔案的後置欄位。
    '''</remarks>
    Protected WithEvents Label621 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label622 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改範圍從設計工具移至程式碼檔案的後置欄位。
    '''</remarks>
    Protected WithEvents Label622 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label632 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改範圍從設計工具移至程式碼檔案的後置欄位。
    '''</remarks>
    Protected WithEvents Label632 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label633 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改範圍從設計工具移至程式碼檔案的後置欄位。
    '''</remarks>
    Protected WithEvents Label633 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label634 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改範圍從設計工具移至程式碼檔案的後置欄位。
    '''</remarks>
    Protected WithEvents Label634 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''A374 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改範圍從設計工具移至程式碼檔案的後置欄位。
    '''</remarks>
    Protected WithEvents A374 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''A375 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改範圍從設計工具移至程式碼檔案的後置欄位。
    '''</remarks>
    Protected WithEvents A375 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''A376 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改範圍從設計工具移至程式碼檔案的後置欄位。
    '''</remarks>
    Protected WithEvents A376 As Global.System.Web.UI.WebControls.TextBox

End Class
