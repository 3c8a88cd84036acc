Option Explicit On
Imports LAManagers
Imports LAProducts.CProduct
Imports LARules
Imports System.Data.SqlClient

Partial Public Class ShubhVivahSolution
    Inherits Product
End Class
