Imports System.Windows.Forms
Imports System.Drawing
Imports System
Partial Public Class MediAssure

    Inherits Product
#Region " Windows Form Designer generated code "

#End Region

End Class
