Partial Public Class FamilyIncomeSolutionAggressive
    Inherits Product

    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents cmbLAIncomeProof As System.Windows.Forms.ComboBox
    Friend WithEvents lblLAIncomeProof As System.Windows.Forms.Label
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
    Friend WithEvents lblPODInfoMain As System.Windows.Forms.Label
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents lblPODPaymentMode As System.Windows.Forms.Label
    Friend WithEvents cmbPaymentMode As System.Windows.Forms.ComboBox
    Friend WithEvents btnGenerateEBI As System.Windows.Forms.Button
    Friend WithEvents cmbSalesChannel As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPolicyTerm As System.Windows.Forms.ComboBox

    Friend WithEvents txtModalPremium As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtAnnualPremium As System.Windows.Forms.TextBox

    Friend WithEvents PnlATPATS As System.Windows.Forms.Panel
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtFundName As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cmbFunds As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents CmbTransferMonth As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents CmbAtpFund As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents RdbATPATS As System.Windows.Forms.RadioButton
    Friend WithEvents RdbFundAllc As System.Windows.Forms.RadioButton
    Friend WithEvents PnlFundAllc As System.Windows.Forms.Panel
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtFRDProtecter As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDBalance As System.Windows.Forms.TextBox
    Friend WithEvents lblFRDPreserver As System.Windows.Forms.Label
    Friend WithEvents txtFRDGrowth As System.Windows.Forms.TextBox
    Friend WithEvents lblFRDBalanced As System.Windows.Forms.Label
    Friend WithEvents lblFRDProtecter As System.Windows.Forms.Label
    Friend WithEvents lblFRDGrowth As System.Windows.Forms.Label
    Friend WithEvents SecondPanel As System.Windows.Forms.Panel
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtFRDPreserver2 As System.Windows.Forms.TextBox
    Friend WithEvents lblFRDPreserver2 As System.Windows.Forms.Label
    Friend WithEvents txtFRDFlexiBal2 As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRICH2 As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDMultiplier2 As System.Windows.Forms.TextBox
    Friend WithEvents lblFRDFlexiBal2 As System.Windows.Forms.Label
    Friend WithEvents lblFRDRICH2 As System.Windows.Forms.Label
    Friend WithEvents lblFRDMultiplier2 As System.Windows.Forms.Label
    Friend WithEvents txtFRDProtecter2 As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDBalance2 As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDGrowth2 As System.Windows.Forms.TextBox
    Friend WithEvents lblFRDProtecter2 As System.Windows.Forms.Label
    Friend WithEvents lblFRDBalanced2 As System.Windows.Forms.Label

End Class
