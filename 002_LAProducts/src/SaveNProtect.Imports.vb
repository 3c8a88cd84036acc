#Region "Imports"

Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Data.SqlClient
Imports System.Drawing.Printing

Imports System
Imports iTextSharp.text 
Imports iTextSharp.text.pdf 
Imports iTextSharp.text.html
Imports System.Drawing.Color

Imports Microsoft.Office.Interop.Outlook
#End Region


Partial Public Class SaveNProtect
    Inherits Product

#Region " Windows Form Designer generated code "

#End Region

End Class
