Option Strict Off


Imports System.Environment
Partial Public Class iCareIIAttachment
    Inherits Product

#Region "Baclground Screen controls"
#End Region

End Class
