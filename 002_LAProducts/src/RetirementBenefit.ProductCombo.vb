' Computes the combo premiums, then adds two yearly combo entries, one per combo product name,
' each passing its premium twice.
Imports System.Data.SqlClient

Partial Public Class RetirementBenefit
    Inherits LAProducts.Product

    Public Overrides Sub InsertProdToCombo()

		' Runs before the inserts, which read PinSup_Premium and GSIP_Premium.
		CalculateComboPremium()
		If Common.AgeProofType(CStr(AgeProof)) Then
			' CInt rounds half to even, so a premium of 1234.5 is passed as 1234.
			InsertIntoCombo(strComboProductName1, CInt(PinSup_Premium), "Yearly", CInt(PinSup_Premium))
			InsertIntoCombo(strComboProductName2, CInt(GSIP_Premium), "Yearly", CInt(GSIP_Premium))
		Else
			InsertIntoCombo(strComboProductName1, CInt(PinSup_Premium), "Yearly", CInt(PinSup_Premium))
			InsertIntoCombo(strComboProductName2, CInt(GSIP_Premium), "Yearly", CInt(GSIP_Premium))
		End If

    End Sub
End Class
