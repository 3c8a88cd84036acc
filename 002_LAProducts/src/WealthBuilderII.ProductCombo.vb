' Passes the product name, parsed premium totals and payment mode text from the form fields to
' InsertIntoCombo.
Partial Public Class WealthBuilderII : Inherits Product
#Region " Windows Form Designer generated code "

#End Region

    Public Overrides Sub InsertProdToCombo()
        ' Integer.Parse throws on blank, decimal or non-numeric premium text.
        InsertIntoCombo(StrProductName, Integer.Parse(txtPODTotalFirstpremium.Text), cmbPODPaymentMode.Text, Integer.Parse(txtPODModalPremium.Text))
    End Sub

End Class
