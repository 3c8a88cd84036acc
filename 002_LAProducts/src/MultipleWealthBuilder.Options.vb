Option Strict Off
Option Explicit On
Imports Microsoft.Office.Interop
Partial Public Class MultipleWealthBuilder
	Inherits Product
End Class
