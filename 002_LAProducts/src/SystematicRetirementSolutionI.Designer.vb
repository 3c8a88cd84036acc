Partial Class SystematicRetirementSolutionI
    Inherits LAProducts.Product

    Friend WithEvents txtAnnualIncome As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtPODSumAssured As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cmbFunds As System.Windows.Forms.ComboBox
    Friend WithEvents txtFundName As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents ChkNRI As System.Windows.Forms.CheckBox

End Class
