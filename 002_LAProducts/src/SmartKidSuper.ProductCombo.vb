' Passes this product's name, premiums and payment mode to the inherited InsertIntoCombo.
Partial Public Class SmartKidSuper : Inherits Product

    Public Overrides Sub InsertProdToCombo()
        ' Integer.Parse throws if either premium text box is empty or non-integer.
        InsertIntoCombo(StrProductName, Integer.Parse(txtPODTotalFirstpremium.Text), cmbPODPaymentMode.Text, Integer.Parse(txtPODModalPremium.Text))
    End Sub

End Class
