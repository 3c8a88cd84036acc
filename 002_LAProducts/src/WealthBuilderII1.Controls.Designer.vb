Partial Public Class WealthBuilderII1
    Inherits LAProducts.Product
    Friend WithEvents txtFRDRiderEC As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRiderTotalPremium As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRiderTerm3 As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRiderSA3 As System.Windows.Forms.TextBox
    Friend WithEvents lblFRDinfo3 As System.Windows.Forms.Label
    Friend WithEvents lblFRDinfo2 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents ChkPan As System.Windows.Forms.CheckBox
    Friend WithEvents chkFrm60 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkNRI As System.Windows.Forms.CheckBox
    Friend WithEvents lblRider As System.Windows.Forms.Label
    Friend WithEvents cmbRider As System.Windows.Forms.ComboBox
    Friend WithEvents lblPODPPT As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtPODPPT As System.Windows.Forms.TextBox
    Friend WithEvents lblPODPaymentMode As System.Windows.Forms.Label
    Friend WithEvents txtPPo As System.Windows.Forms.TextBox
    Friend WithEvents cmbPODPaymentMode As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents CmbPPo As System.Windows.Forms.ComboBox
    Friend WithEvents txtMaximiserV As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents lblFundAllocation As System.Windows.Forms.Label
    Friend WithEvents chkAccidentrider As System.Windows.Forms.CheckBox
    Friend WithEvents chkIncomeRider As System.Windows.Forms.CheckBox
    Friend WithEvents txtIncomeSArider As System.Windows.Forms.TextBox
    Friend WithEvents txtIncomeriderTerm As System.Windows.Forms.TextBox
    Friend WithEvents cmbPODSAPerc As System.Windows.Forms.ComboBox
    Friend WithEvents lblSAmultiple As System.Windows.Forms.Label
End Class
