''' <summary>
''' ClsKousin の基底クラス（ClsKousin の 基023F4更 の部分にある Inherits）。
''' </summary>
Public Class ClsComFunc

End Class
