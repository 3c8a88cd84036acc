Imports System.Math
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html
Partial Public Class DiabetesActive
    Inherits LAProducts.Product

End Class
