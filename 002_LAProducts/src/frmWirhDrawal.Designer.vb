Partial Class frmWirhDrawal
    Inherits System.Windows.Forms.Form

    Friend WithEvents txtPLGProtecter13 As System.Windows.Forms.TextBox
    Friend WithEvents txtPLGBalance13 As System.Windows.Forms.TextBox
    Friend WithEvents txtPLGGrowth13 As System.Windows.Forms.TextBox
    Friend WithEvents cmbPLGWithDrawalYear13 As System.Windows.Forms.ComboBox
    Friend WithEvents btnPLGClear As System.Windows.Forms.Button
End Class
