' Fills the product form from a saved application row and derives premium and illustration inputs
' from its controls. LoadDataonProduct reads PQS_LA_PRODUCT_DETAILS by application number into
' combo boxes, codes and flags. calculateSAmultiple maps Age to a sum assured multiple.
' EBI_Generate uses the modal premium text to size the output array and set the sum assured before
' it runs the input and scenario steps in order.
Option Strict Off
Option Explicit On

Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Partial Public Class GrandParentGiftingSolutionModerate
	Inherits Product

    Public Overrides Sub LoadDataonProduct(ByVal strAppNo As String)
        Dim conPos As System.Data.OleDb.OleDbConnection
        Dim cmd As System.Data.OleDb.OleDbCommand
        conPos = New System.Data.OleDb.OleDbConnection
        cmd = New System.Data.OleDb.OleDbCommand
        conPos.ConnectionString = ConnectionString
        conPos.Open()
        Dim Reader As OleDb.OleDbDataReader = Nothing
        Try
        cmd.CommandText = "Select * from PQS_LA_PRODUCT_DETAILS where APPLICATION_NUMBER = ?"
        ' A Nothing application number is sent as an empty string, so the query still runs.
        cmd.Parameters.AddWithValue("@APPLICATION_NUMBER", If(strAppNo, String.Empty))
        cmd.Connection = conPos

        Reader = cmd.ExecuteReader
        ' Each row overwrites the same controls and fields, so when several rows match, the last
        ' row read wins.
        While Reader.Read
            cmbPaymentMode.SelectedIndex = GetComboText(CType(Reader("MODEOFPAYMENT"), String), cmbPaymentMode)
            ' The ECS city combo and its label are shown only for the exact value "Monthly-ECS"
            ' and are hidden for every other mode.
            If (Reader("MODEOFPAYMENT") = "Monthly-ECS") Then
                cmbPODECSCity.Visible = True
                lblPODECSCity.Visible = True
                cmbPODECSCity.SelectedIndex = GetComboText(CType(Reader("ECSCITY_UI"), String), cmbPODECSCity)
            Else
                cmbPODECSCity.Visible = False
                lblPODECSCity.Visible = False
            End If
            AppNo = Reader("APPLICATION_FORM_NO")
            cmbLAAddressProof.SelectedIndex = GetComboText(Reader("ADDRESS_PROOF").ToString, cmbLAAddressProof)
            cmbLAIdentityProof.SelectedIndex = GetComboText(Reader("IDENTITY_PROOF").ToString, cmbLAIdentityProof)
            cmbLAIncomeProof.SelectedIndex = GetComboText(Reader("INCOME_PROOF").ToString, cmbLAIncomeProof)
            MicrCode = Reader("MICR_CODE")
            PinCode = Reader("PIN_CODE")

            TotalFPD = Reader("COLLECTEDPRODUCTFPD")
            cmbLAPayModeFPD.SelectedIndex = GetComboText(CType(Reader("MODEOFPAYMENTFPD"), String), cmbLAPayModeFPD)
            ' Each flag is True only when the column text is exactly "Submitted"; any other text,
            ' including an empty value, gives False.
            IsSignedBI = IIf(Reader("EBI_PROOF").ToString = "Submitted", True, False)
            IsHtWtSubmitted = IIf(Reader("HT_WT").ToString = "Submitted", True, False)
            IsNomPropAppointee = IIf(Reader("NOM_AP").ToString = "Submitted", True, False)
        End While
        Finally
        ' The reader is closed before the command is disposed and the connection is closed, so
        ' these run even when reading throws.
        If Reader IsNot Nothing Then Reader.Close()
        cmd.Dispose()
        conPos.Close()
        End Try
    End Sub

    Public Sub CalculateComboPremium()
        BaseProdPaymentMode = cmbPaymentMode.Text
        Dim dADRider As Double

        dADRider = 0.03
        ' Int32.Parse throws on text that is not a whole number; for example, "1500.50" fails.
        dTotalPremiumWOXRT_GSIP = Int32.Parse(txtModalPremium.Text)
    End Sub

    Public Function calculateSAmultiple() As Double
        Dim dSAMult As Double
        ' For whole-number ages the bands do not overlap, so only one branch assigns. For example,
        ' Age 28 gives 25, Age 39 gives 15, and Age 40 gives 10.
        If (Age <= 17) Then
            dSAMult = 10
        End If
        If (Age >= 18 And Age <= 25) Then
            dSAMult = 30
        End If
        If (Age >= 26 And Age <= 30) Then
            dSAMult = 25
        End If
        If (Age >= 31 And Age <= 35) Then
            dSAMult = 15
        End If
        If (Age >= 36 And Age < 40) Then
            dSAMult = 15
        End If
        If (Age >= 40 And Age <= 45) Then
            dSAMult = 10
        End If
        If (Age >= 46 And Age <= 50) Then
            dSAMult = 10
        End If
        If (Age >= 51 And Age <= 55) Then
            dSAMult = 10
        End If
        If (Age >= 56 And Age <= 60) Then
            dSAMult = 10
        End If
        If (Age >= 61 And Age <= 63) Then
            dSAMult = 10
        End If
        If (Age >= 64) Then
            dSAMult = 7
        End If
        calculateSAmultiple = dSAMult
    End Function

    Public Overrides Sub EBI_Generate()
        InsertProdToCombo()
        iTerm_WB = Int32.Parse(txtModalPremium.Text)
        ' ReDim with an upper bound of iTerm_WB gives iTerm_WB + 1 slots, indexed 0 through
        ' iTerm_WB.
        ReDim Output(iTerm_WB)
        dSumAssured = CDbl(txtModalPremium.Text)
        generateInput()
        EBI_Generate_Scenario_WB()

    End Sub
End Class
