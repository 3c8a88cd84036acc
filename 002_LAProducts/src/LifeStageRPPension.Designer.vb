Partial Public Class LifeStageRPPension
    Inherits Product

    Friend WithEvents lblPODTotalFirstPremium As System.Windows.Forms.Label
    Friend WithEvents lblPODECSCity As System.Windows.Forms.Label
    Friend WithEvents cmbPODECSCity As System.Windows.Forms.ComboBox
    Friend WithEvents txtPODAnnualPremium As System.Windows.Forms.TextBox
    Friend WithEvents cmbPODPaymentMode As System.Windows.Forms.ComboBox
    Friend WithEvents txtPODModalPremium As System.Windows.Forms.TextBox
    Friend WithEvents lblPODInfo As System.Windows.Forms.Label
    Friend WithEvents lblPODAnnualPremium As System.Windows.Forms.Label
    Friend WithEvents lblPODModalPremium As System.Windows.Forms.Label
    Friend WithEvents lblPODPaymentMode As System.Windows.Forms.Label
    Friend WithEvents lblPODInfoMain As System.Windows.Forms.Label
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents GPLSP As System.Windows.Forms.GroupBox
    Friend WithEvents lblPODPortfolioStratergy As System.Windows.Forms.Label
    Friend WithEvents txtFRDPreserver As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDProtecter As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDBalance As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDGrowth As System.Windows.Forms.TextBox
    Friend WithEvents lblFRDPreserver As System.Windows.Forms.Label
    Friend WithEvents lblFRDProtecter As System.Windows.Forms.Label
    Friend WithEvents lblFRDBalanced As System.Windows.Forms.Label
    Friend WithEvents lblFRDGrowth As System.Windows.Forms.Label
    Friend WithEvents pnlFundAllocation As System.Windows.Forms.Panel
    Friend WithEvents cmbPODPortfolioStratergy As System.Windows.Forms.ComboBox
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

    Friend WithEvents lblPODTermofIllustration As System.Windows.Forms.Label

    Friend WithEvents btnTopUp As System.Windows.Forms.Button

    Friend WithEvents chkFRDRGF As System.Windows.Forms.CheckBox

    Friend WithEvents lblFRDinfo1 As System.Windows.Forms.Label

    Friend WithEvents txtFRDFlexiBal As System.Windows.Forms.TextBox

    Friend WithEvents txtFRDRICH As System.Windows.Forms.TextBox

    Friend WithEvents txtFRDMultiplier As System.Windows.Forms.TextBox

    Friend WithEvents lblFRDFlexiBal As System.Windows.Forms.Label

    Friend WithEvents lblFRDRICH As System.Windows.Forms.Label

    Friend WithEvents lblFRDMultiplier As System.Windows.Forms.Label

End Class
