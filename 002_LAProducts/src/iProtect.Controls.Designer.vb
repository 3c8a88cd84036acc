Partial Class iProtect
    Inherits LAProducts.Product

#Region "Windows Form Designer generated code "

    Friend WithEvents chkFrm60 As System.Windows.Forms.CheckBox
    Friend WithEvents txtADB As System.Windows.Forms.TextBox
    Friend WithEvents cmbCoverageOption As System.Windows.Forms.ComboBox
    Friend WithEvents lblDeathBenefit As System.Windows.Forms.Label
    Friend WithEvents lblLoantype As System.Windows.Forms.Label
    Friend WithEvents cmbPremFreq As System.Windows.Forms.ComboBox
    Friend WithEvents lblLoan As System.Windows.Forms.Label
    Friend WithEvents cmbPayOption As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
#End Region

End Class
