Partial Public Class SmartkidNewULRP
	Inherits LAProducts.Product
End Class
