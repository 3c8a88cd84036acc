Partial Public Class EliteAdvantage
    Inherits LAProducts.Product
#Region "Generated Designer Properties"
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox

    Friend WithEvents lblMaximiserV As System.Windows.Forms.Label
    Friend WithEvents txtFRDMaxV As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDPreserver2 As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtFRDMaxV2 As System.Windows.Forms.TextBox
    Friend WithEvents ChkPan As System.Windows.Forms.CheckBox
    Friend WithEvents chkFrm60 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkNRI As System.Windows.Forms.CheckBox
#End Region

End Class
