Option Explicit On 
Imports System.Data.SqlClient

Partial Public Class EliteLifeII
    Inherits Product

#Region "Used to prevent FullBlown"
    ' -- Add Product in first page combo
    ''' <summary>
    ''' When Add product button is clicked to insert the product in searchdatagrid, used to insert product for Elite Life II Plan
    ''' </summary>
    Public Overrides Sub InsertProdToCombo()
        ' Integer.Parse throws on empty, decimal or non-numeric text, so both premium boxes
        ' must hold whole numbers before this runs. A value of "1500.50" fails.
        InsertIntoCombo(StrProductName, Integer.Parse(txtPODTotalFirstpremium.Text), cmbPODPaymentMode.Text, Integer.Parse(txtPODModalPremium.Text))

    End Sub

#End Region

End Class
