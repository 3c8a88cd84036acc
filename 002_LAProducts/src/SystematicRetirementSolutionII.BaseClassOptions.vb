Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Partial Public Class SystematicRetirementSolutionII
	Inherits LAProducts.Product
	
	
End Class
