Imports CrystalDecisions.CrystalReports.Engine
Partial Public Class frmWirhDrawal
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' WithEvents lets a Handles clause naming this field attach to whatever control the field
    ''' holds. Assigning a different control moves those handlers to it, and setting the field to
    ''' Nothing detaches them.
    ''' </summary>
    Friend WithEvents txtPLGBalance6 As System.Windows.Forms.TextBox
    Friend WithEvents txtPLGGrowth6 As System.Windows.Forms.TextBox
    Friend WithEvents cmbPLGWithDrawalYear6 As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Each schedule row is five controls sharing one number suffix: preserver, protecter, balance,
    ''' growth and the withdrawal-year combo. Renaming one control breaks that shared suffix, so
    ''' rename the whole row together.
    ''' </summary>
    Friend WithEvents txtPLGPreserver7 As System.Windows.Forms.TextBox
    Friend WithEvents txtPLGProtecter7 As System.Windows.Forms.TextBox
    Friend WithEvents txtPLGBalance7 As System.Windows.Forms.TextBox
    Friend WithEvents txtPLGGrowth7 As System.Windows.Forms.TextBox
    Friend WithEvents cmbPLGWithDrawalYear7 As System.Windows.Forms.ComboBox
    Friend WithEvents txtPLGPreserver8 As System.Windows.Forms.TextBox
    Friend WithEvents txtPLGProtecter8 As System.Windows.Forms.TextBox
    Friend WithEvents txtPLGBalance8 As System.Windows.Forms.TextBox
    Friend WithEvents txtPLGGrowth8 As System.Windows.Forms.TextBox
    Friend WithEvents cmbPLGWithDrawalYear8 As System.Windows.Forms.ComboBox
    Friend WithEvents txtPLGPreserver9 As System.Windows.Forms.TextBox
    Friend WithEvents txtPLGProtecter9 As System.Windows.Forms.TextBox
    Friend WithEvents txtPLGBalance9 As System.Windows.Forms.TextBox
    Friend WithEvents txtPLGGrowth9 As System.Windows.Forms.TextBox
    Friend WithEvents cmbPLGWithDrawalYear9 As System.Windows.Forms.ComboBox
    Friend WithEvents txtPLGPreserver10 As System.Windows.Forms.TextBox
    Friend WithEvents txtPLGProtecter10 As System.Windows.Forms.TextBox
    Friend WithEvents txtPLGBalance10 As System.Windows.Forms.TextBox
    Friend WithEvents txtPLGGrowth10 As System.Windows.Forms.TextBox
    Friend WithEvents cmbPLGWithDrawalYear10 As System.Windows.Forms.ComboBox
    Friend WithEvents txtPLGPreserver11 As System.Windows.Forms.TextBox
    Friend WithEvents txtPLGProtecter11 As System.Windows.Forms.TextBox
    Friend WithEvents txtPLGBalance11 As System.Windows.Forms.TextBox
    Friend WithEvents txtPLGGrowth11 As System.Windows.Forms.TextBox
    Friend WithEvents cmbPLGWithDrawalYear11 As System.Windows.Forms.ComboBox
    Friend WithEvents txtPLGPreserver12 As System.Windows.Forms.TextBox
    Friend WithEvents txtPLGProtecter12 As System.Windows.Forms.TextBox
    Friend WithEvents txtPLGBalance12 As System.Windows.Forms.TextBox
    Friend WithEvents txtPLGGrowth12 As System.Windows.Forms.TextBox
    Friend WithEvents cmbPLGWithDrawalYear12 As System.Windows.Forms.ComboBox
    Friend WithEvents txtPLGPreserver13 As System.Windows.Forms.TextBox

#End Region

End Class
