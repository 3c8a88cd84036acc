' Adds this product to a combo entry, using the form's total first premium, payment mode and modal
' premium.
#Region "Imports"
Imports System.Math
Imports System.Windows.Forms
#End Region

Partial Public Class EliteWealthII
    Inherits Product

#Region "Declarations"
#End Region


#Region "Public Functions"

    Public Overrides Sub InsertProdToCombo()
        ' Integer.Parse throws if either premium box is empty, non-numeric or out of Integer
        ' range.
        InsertIntoCombo(StrProductName, Integer.Parse(txtPODTotalFirstpremium.Text), cmbPODPaymentMode.Text, Integer.Parse(txtPODModalPremium.Text))
    End Sub
#End Region

End Class
