Partial Public Class PremierWealth
	Inherits Product
    Friend WithEvents lblFRDBalanced As System.Windows.Forms.Label
	Friend WithEvents lblFRDGrowth As System.Windows.Forms.Label
    Friend WithEvents btnTopUp As System.Windows.Forms.Button
	Friend WithEvents cmbSalesChannel As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
