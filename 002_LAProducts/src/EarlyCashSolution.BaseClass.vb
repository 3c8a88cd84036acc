Imports System
Imports System.Data.SqlClient
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html
Imports Microsoft.VisualBasic

Partial Public Class EarlyCashSolution
    Inherits Product
End Class
