''' <summary>
''' ClsKousin の基底クラス（ClsKousin.29.vb の Inherits）。
''' </summary>
Public Class ClsComFunc

End Class
