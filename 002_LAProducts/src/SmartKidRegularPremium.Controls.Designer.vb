Partial Public Class SmartKidRegularPremium
    Inherits Product

    Friend WithEvents lblFRDinfo1 As System.Windows.Forms.Label
    Friend WithEvents cmbPODParentsGender As System.Windows.Forms.ComboBox
    Friend WithEvents lblPODParentsGender As System.Windows.Forms.Label
    Friend WithEvents txtPODSumAssured As System.Windows.Forms.TextBox
    Friend WithEvents lblPODPolicyDate As System.Windows.Forms.Label
    Friend WithEvents lblPODSumAssured As System.Windows.Forms.Label
    Friend WithEvents cmbPODBenefitofIllustration As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPODPaymentMode As System.Windows.Forms.ComboBox
    Friend WithEvents lblPODBenefitofIllustration As System.Windows.Forms.Label
    Friend WithEvents lblPODPaymentMode As System.Windows.Forms.Label
    Friend WithEvents cmbPODAgeofChildAtEntry As System.Windows.Forms.ComboBox
    Friend WithEvents lblPODAgeofChildAtEntry As System.Windows.Forms.Label
    Friend WithEvents cmbPODAgeofChildatMaturity As System.Windows.Forms.ComboBox
    Friend WithEvents lblPODAgeofChildatMaturity As System.Windows.Forms.Label
    Friend WithEvents txtFRDRiderCoverageAge4 As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRiderCoverageAge3 As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRiderCoverageAge2 As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRiderCoverageAge1 As System.Windows.Forms.TextBox
    Friend WithEvents chkFRDRider4 As System.Windows.Forms.CheckBox
    Friend WithEvents chkFRDRider3 As System.Windows.Forms.CheckBox
    Friend WithEvents chkFRDRider2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkFRDRider1 As System.Windows.Forms.CheckBox
    Friend WithEvents txtFRDRiderCoverageTerm4 As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRiderCoverageTerm3 As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRiderCoverageTerm2 As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRiderCoverageTerm1 As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRiderSumAssured4 As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRiderSumAssured3 As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRiderSumAssured2 As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRiderSumAssured1 As System.Windows.Forms.TextBox
    Friend WithEvents lblTerm As System.Windows.Forms.Label
    Friend WithEvents txtPODTermofIllustration As System.Windows.Forms.TextBox
    Friend WithEvents cmbPODPCYear As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPODPCMonth As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPODPCDay As System.Windows.Forms.ComboBox
    Friend WithEvents cmbLAPayModeFPD As System.Windows.Forms.ComboBox
    Friend WithEvents lblPayModefpd As System.Windows.Forms.Label
    Friend WithEvents txtLACollectedFirstPremium As System.Windows.Forms.TextBox
    Friend WithEvents lblLACollectedFirstPremium As System.Windows.Forms.Label
    Friend WithEvents chkLAEBIProofProvided As System.Windows.Forms.CheckBox
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents cmbLAIncomeProof As System.Windows.Forms.ComboBox
    Friend WithEvents lblLAIncomeProof As System.Windows.Forms.Label
    Friend WithEvents txtLAMICRCode As System.Windows.Forms.TextBox
End Class
