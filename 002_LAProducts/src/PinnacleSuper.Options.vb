Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic
Imports System.Windows.Forms
Imports LAW
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html
Imports Microsoft.Office.Interop

Partial Public Class PinnacleSuper
    Inherits Product
	
End Class
