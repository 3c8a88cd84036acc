Partial Class ShubhVivahSolution
    Inherits LAProducts.Product

    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents cmbInflation As System.Windows.Forms.ComboBox
    Friend WithEvents txtCostofMarrageAfter As System.Windows.Forms.TextBox
    Friend WithEvents cmbAmountRequired As System.Windows.Forms.ComboBox
    Friend WithEvents lblHighestFundB As System.Windows.Forms.Label
    Friend WithEvents txtHighestFundB As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtPPT As System.Windows.Forms.TextBox
    Friend WithEvents chkNRI As System.Windows.Forms.CheckBox
    Friend WithEvents ChkPan As System.Windows.Forms.CheckBox
    Friend WithEvents chkFrm60 As System.Windows.Forms.CheckBox
End Class
