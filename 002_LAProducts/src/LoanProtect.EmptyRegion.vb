Partial Public Class LoanProtect
    Inherits Product

#Region "InitializeComponent"

#End Region

End Class
