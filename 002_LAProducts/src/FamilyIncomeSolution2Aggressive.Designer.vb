Partial Class FamilyIncomeSolution2Aggressive
    Inherits Product

    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents cmbLAIncomeProof As System.Windows.Forms.ComboBox
    Friend WithEvents txtLAPinCode As System.Windows.Forms.TextBox
    Friend WithEvents cmbLAIdentityProof As System.Windows.Forms.ComboBox
    Friend WithEvents cmbLAAddressProof As System.Windows.Forms.ComboBox
    Friend WithEvents txtLAApplicationNo As System.Windows.Forms.TextBox
    Friend WithEvents chkLANomProposerAppointee As System.Windows.Forms.CheckBox
    Friend WithEvents chkLAHtWt As System.Windows.Forms.CheckBox
    Friend WithEvents cmbPaymentMode As System.Windows.Forms.ComboBox
    Friend WithEvents btnGenerateEBI As System.Windows.Forms.Button
    Friend WithEvents PnlATPATS As System.Windows.Forms.Panel
    Friend WithEvents txtFundName As System.Windows.Forms.TextBox
    Friend WithEvents cmbFunds As System.Windows.Forms.ComboBox
    Friend WithEvents CmbTransferMonth As System.Windows.Forms.ComboBox
    Friend WithEvents CmbAtpFund As System.Windows.Forms.ComboBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents RdbATPATS As System.Windows.Forms.RadioButton
    Friend WithEvents RdbFundAllc As System.Windows.Forms.RadioButton
    Friend WithEvents PnlFundAllc As System.Windows.Forms.Panel
    Friend WithEvents txtFRDProtecter As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDBalance As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDGrowth As System.Windows.Forms.TextBox
    Friend WithEvents SecondPanel As System.Windows.Forms.Panel
    Friend WithEvents txtFRDPreserver2 As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDFlexiBal2 As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRICH2 As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDMultiplier2 As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDProtecter2 As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDBalance2 As System.Windows.Forms.TextBox
End Class
