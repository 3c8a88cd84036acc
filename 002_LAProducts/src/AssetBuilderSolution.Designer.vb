Partial Public Class AssetBuilderSolution
    Inherits LAProducts.Product

    Friend WithEvents txtLAPinCode As System.Windows.Forms.TextBox
    Friend WithEvents cmbLAIdentityProof As System.Windows.Forms.ComboBox
    Friend WithEvents cmbLAAddressProof As System.Windows.Forms.ComboBox
    Friend WithEvents txtLAApplicationNo As System.Windows.Forms.TextBox
    Friend WithEvents chkLANomProposerAppointee As System.Windows.Forms.CheckBox
    Friend WithEvents chkLAHtWt As System.Windows.Forms.CheckBox
    Friend WithEvents lblLAMICRCode As System.Windows.Forms.Label
    Friend WithEvents lblLAPinCode As System.Windows.Forms.Label
    Friend WithEvents lblLAIdentityProof As System.Windows.Forms.Label
    Friend WithEvents lblLAAddressProof As System.Windows.Forms.Label
    Friend WithEvents lblLAApplicationNo As System.Windows.Forms.Label
    Friend WithEvents lblLAMain As System.Windows.Forms.Label
    Friend WithEvents cmbPODPaymentMode As System.Windows.Forms.ComboBox
    Friend WithEvents lblPODAnnualPremium As System.Windows.Forms.Label
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents lblPaymode As System.Windows.Forms.Label
    Friend WithEvents ChkPan As System.Windows.Forms.CheckBox
    Friend WithEvents chkFrm60 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkNRI As System.Windows.Forms.CheckBox
    Friend WithEvents lblSumAssured As System.Windows.Forms.Label
    Friend WithEvents txtSumAssured As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtPODModalPremium As System.Windows.Forms.TextBox
    Friend WithEvents lblPODECSCity As System.Windows.Forms.Label
    Friend WithEvents cmbPODECSCity As System.Windows.Forms.ComboBox
    Friend WithEvents txtAnnualPremium As System.Windows.Forms.TextBox
    Friend WithEvents txtTotalFirstPremium As System.Windows.Forms.TextBox
    Friend WithEvents cmbSalesChannel As System.Windows.Forms.ComboBox
    Friend WithEvents lblPolicyTerm As System.Windows.Forms.Label
    Friend WithEvents lblSalesChannel As System.Windows.Forms.Label
    Friend WithEvents lblTotalFirstPremium As System.Windows.Forms.Label
    Friend WithEvents lblModalPremium As System.Windows.Forms.Label
    Friend WithEvents lblPremiumPaymentOption As System.Windows.Forms.Label
    Friend WithEvents lblSumAssuredMultiple As System.Windows.Forms.Label
    Friend WithEvents cmbSAMult As System.Windows.Forms.ComboBox
    Friend WithEvents lblPremiumPaymentTerm As System.Windows.Forms.Label
    Friend WithEvents cmbPolicyTerm As System.Windows.Forms.ComboBox
    Friend WithEvents cmbIncomeReplaceMode As System.Windows.Forms.ComboBox
    Friend WithEvents txtPremiumPaymentTerm As System.Windows.Forms.TextBox
End Class
