Imports iTextSharp.text
Imports iTextSharp.text.pdf

Partial Public Class FutureSecure
    Inherits Product

End Class
