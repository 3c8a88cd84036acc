Imports System.Data.SqlClient
Imports IITextSharp = iTextSharp.text
Imports IITextSharpPdf = iTextSharp.text.pdf

Partial Public Class GrandParentGiftingSolutionModerate
    Inherits LAProducts.Product

#Region " Windows Form Designer generated code "

#End Region

End Class
