Partial Class EllitePension2
    Inherits LAProducts.Product

    Friend WithEvents chkLANomProposerAppointee As System.Windows.Forms.CheckBox

    Friend WithEvents chkLAHtWt As System.Windows.Forms.CheckBox
    Friend WithEvents lblLAMICRCode As System.Windows.Forms.Label
    Friend WithEvents lblLAPinCode As System.Windows.Forms.Label
    Friend WithEvents lblLAIdentityProof As System.Windows.Forms.Label
    Friend WithEvents lblLAAddressProof As System.Windows.Forms.Label
    Friend WithEvents lblLAApplicationNo As System.Windows.Forms.Label
    Friend WithEvents lblLAMain As System.Windows.Forms.Label
    Friend WithEvents lblFRDinfo1 As System.Windows.Forms.Label
    Friend WithEvents lblFRDMain As System.Windows.Forms.Label
    Friend WithEvents btnGenerateEBI As System.Windows.Forms.Button
    Friend WithEvents btnGenerateQPE As System.Windows.Forms.Button
    Friend WithEvents txtPODTotalFirstPremium As System.Windows.Forms.TextBox
    Friend WithEvents lblPODTotalFirstPremium As System.Windows.Forms.Label
    Friend WithEvents lblPODECSCity As System.Windows.Forms.Label
    Friend WithEvents cmbPODECSCity As System.Windows.Forms.ComboBox
    Friend WithEvents txtPODAnnualPremium As System.Windows.Forms.TextBox
    Friend WithEvents cmbPODPaymentMode As System.Windows.Forms.ComboBox
    Friend WithEvents txtPODModalPremium As System.Windows.Forms.TextBox
    Friend WithEvents lblPODInfo As System.Windows.Forms.Label
    Friend WithEvents lblPODAnnualPremium As System.Windows.Forms.Label
    Friend WithEvents lblPODTermofIllustration As System.Windows.Forms.Label
    Friend WithEvents lblPODModalPremium As System.Windows.Forms.Label
    Friend WithEvents lblPODPaymentMode As System.Windows.Forms.Label
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents GPPLP As System.Windows.Forms.GroupBox
    Friend WithEvents btnTopUp As System.Windows.Forms.Button
    Friend WithEvents cmbFRDSpouseAge As System.Windows.Forms.ComboBox
    Friend WithEvents cmbFRDFrequencyofPension As System.Windows.Forms.ComboBox
    Friend WithEvents lblFRDSpouseAge As System.Windows.Forms.Label
    Friend WithEvents lblFRDFrequencyofPension As System.Windows.Forms.Label
    Friend WithEvents cmbFRDAnnuityLifeGuarented As System.Windows.Forms.ComboBox
    Friend WithEvents optFRDAnnuityLifeGuarented As System.Windows.Forms.RadioButton
    Friend WithEvents optFRDAnnuityJointWoRPP As System.Windows.Forms.RadioButton
    Friend WithEvents optFRDAnnuityJointWRPP As System.Windows.Forms.RadioButton
    Friend WithEvents optFRDAnnuityLifeWRPP As System.Windows.Forms.RadioButton
    Friend WithEvents optFRDAnnuityLifeWoRPP As System.Windows.Forms.RadioButton
    Friend WithEvents lblFRDinfo2 As System.Windows.Forms.Label
    Friend WithEvents cmbPODVestingAge As System.Windows.Forms.ComboBox
    Friend WithEvents lblPODVestingAge As System.Windows.Forms.Label
    Friend WithEvents txtPODTermOfIllustration As System.Windows.Forms.TextBox
    Friend WithEvents chkFRDRGF As System.Windows.Forms.CheckBox
    Friend WithEvents cmbPODPortfolioStratergy As System.Windows.Forms.ComboBox
    Friend WithEvents lblPODPortfolioStratergy As System.Windows.Forms.Label
    Friend WithEvents pnlFundAllocation As System.Windows.Forms.Panel
    Friend WithEvents txtDynamic As System.Windows.Forms.TextBox
    Friend WithEvents txtOpportunity As System.Windows.Forms.TextBox
    Friend WithEvents txtbluechip As System.Windows.Forms.TextBox
    Friend WithEvents lblFRDFlexiBal As System.Windows.Forms.Label
    Friend WithEvents lblFRDRICH As System.Windows.Forms.Label
    Friend WithEvents lblFRDMultiplier As System.Windows.Forms.Label
    Friend WithEvents txtMoneyMarket As System.Windows.Forms.TextBox
    Friend WithEvents txtIncome As System.Windows.Forms.TextBox
    Friend WithEvents txtMultiBalaced As System.Windows.Forms.TextBox
    Friend WithEvents txtMultiCapGrowth As System.Windows.Forms.TextBox
    Friend WithEvents lblFRDPreserver As System.Windows.Forms.Label
    Friend WithEvents lblFRDProtecter As System.Windows.Forms.Label
    Friend WithEvents lblFRDBalanced As System.Windows.Forms.Label
    Friend WithEvents lblFRDGrowth As System.Windows.Forms.Label
    Friend WithEvents cmbSalesChannel As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label

End Class
