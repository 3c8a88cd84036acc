Partial Class HSFutureSecure
    Inherits LAProducts.Product

    Friend WithEvents txtmodalpremium As System.Windows.Forms.TextBox
    Friend WithEvents lblAnnualPremium As System.Windows.Forms.Label
End Class
