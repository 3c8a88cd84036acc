' Switches the product screen between a plain quote and one with an iCare II illustration in the
' icare2A control, and routes the EBI and Instaquote buttons through both controls. The combo
' handler swaps which EBI/QPE buttons show, on this form or on the main control, and fills or
' disposes icare2A. The button handlers generate output only after both controls validate. With
' Option Strict Off, members of the Object-typed main control are resolved by name at run time.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports LAProducts

Partial Public Class frmProduct
	Inherits System.Windows.Forms.Form

    Private Sub cmbIsIcareii_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbIsIcareii.SelectedIndexChanged
        ' Nothing changes unless a control name is set and ProdType contains "products", in any
        ' case.
        If lblUserControlName.Text <> "" And ProdType.ToLower.Contains("products") Then
            Dim activeform As New Object
            ' getObject finds the main product control; a misspelt member on it fails only at run
            ' time.
            activeform = getObject(lblUserControlName.Text, "", "")
            ' Any choice containing "yes", in any case, selects the iCare II path.
            If cmbIsIcareii.Text.ToLower.Contains("yes") Then
                lblIcareIIAppNo.Visible = True
                txtIcareIIAppNo.Visible = True
                activeform.IsIcareII = True
                blnFirstTimeLADetails = True
                LoadProduct("iCare II-attachment", 2, True, "")

                btnGenerateEBI.Visible = True
                btnInstaquote.Visible = True

                ' Find(...)(0) needs these buttons to exist; the main control's own buttons are
                ' hidden while this form's take over, and the Else branch reverses this.
                activeform.Controls.find("btnGenerateEBI", True)(0).Visible = False
                activeform.Controls.find("btnGenerateQPE", True)(0).Visible = False

                ' The group box takes icare2A's old spot and icare2A moves below it. For example,
                ' with icare2A at Y=200 and a box height of 60, the box goes to 200 and icare2A to
                ' 260.
                gbIsIcareII.Location = New Point(6, icare2A.Location.Y)

                icare2A.Location = New Point(6, gbIsIcareII.Location.Y + gbIsIcareII.Height)

                ' Copies the applicant's details so icare2A quotes on the same inputs.
                icare2A.Age = txtPDCurrentAge.Text

                icare2A.ServiceTaxNotApplicable = chkPDServiceTax.Checked
                icare2A.NoServiceTax = chkPDServiceTax.Checked
                icare2A.IsNRI = cmbPDNRI.Text
                icare2A.DistanceMarket = chkPDDistanceMarket.Checked
                icare2A.State = cmbState.Text
                icare2A.City = cmbCity.Text
                ' Reruns the main control's sales-channel handler now that icare2A is filled in.
                activeform.cmbSalesChannel_SelectedIndexChanged(sender, e)
                CallUpfront()
            Else
                lblIcareIIAppNo.Visible = False
                txtIcareIIAppNo.Visible = False
                activeform.IsIcareII = False
                btnGenerateEBI.Visible = False
                btnInstaquote.Visible = False
                activeform.Controls.find("btnGenerateEBI", True)(0).Visible = True
                activeform.Controls.find("btnGenerateQPE", True)(0).Visible = True

                ' GPBelow moves up into the freed slot; clearing icare2A marks it as gone.
                If icare2A IsNot Nothing Then
                    GPBelow.Location = New Point(6, gbIsIcareII.Location.Y + gbIsIcareII.Height)
                    icare2A.Dispose()
                    icare2A = Nothing
                End If

            End If
        End If
    End Sub

    Protected Enum DropDownName
        PayModeRP
        PayModeFPD
        PayModeLGSP
        ECS
        IncomeProof
        AddressProof
        IdentityProof
        IdentityProofOnlyPAN
        PayModePIN
        Health
        PayModeOnlyYrly
        PayModeWLGSIP
        PayModeCAB
        PayModeBluechip
    End Enum

    Private Sub btnGenerateEBI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateEBI.Click
        Dim ActiveForm As New Object
        Dim ViewProduct As New Object
        Dim Product As Product
        Dim Filename As String

        ActiveForm = getObject(lblUserControlName.Text, Filename, "")
        ViewProduct = icare2A

        ' And does not short-circuit, so both controls always run validation.
        If ActiveForm.ValidateInputData And ViewProduct.ValidateInputData Then
            ActiveForm.EBI_Generate()
            ViewProduct.EBI_Generate()
            ' Remove(0, 11) drops the "OBTERO Pru " prefix of the main window's pick and throws if
            ' the text is shorter.
            ActiveForm.GenerateEBIAttachment("", objfMain.cmbProduct.Text.Remove(0, 11), Filename)
        End If
    End Sub

    Private Sub btnInstaquote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInstaquote.Click
        Dim ActiveForm As New Object
        Dim ViewProduct As New Object
        Dim Product As Product
        Dim Filename As String

        ActiveForm = getObject(lblUserControlName.Text, Filename, "")

        ViewProduct = icare2A
        If ActiveForm.ValidateInputData And ViewProduct.ValidateInputData Then
            ' The QPE is built and its applicant data stored before the main control's own QPE
            ' handler runs.
            ViewProduct.GenerateQPE(True)
            ViewProduct.InsertApplicantData("QPE")
            ActiveForm.btnGenerateQPE_Click(sender, e)
        End If
    End Sub
End Class
