Partial Public Class frmProduct
    Inherits System.Windows.Forms.Form

End Class
