' Fills this product form's LA section from values held in the shared Common module, such as the
' application number, the proof choices, the MICR and PIN codes and the height/weight and nominee
' flags. It then disables each matching control, so the user sees the copied values but cannot
' edit them here.
Partial Public Class LifeStageAssure
    Inherits LAProducts.Product

    Friend WithEvents txtLAMICRCode As System.Windows.Forms.TextBox
    Friend WithEvents txtLAPinCode As System.Windows.Forms.TextBox
    Friend WithEvents txtLAApplicationNo As System.Windows.Forms.TextBox
    Friend WithEvents chkLANomProposerAppointee As System.Windows.Forms.CheckBox
    Friend WithEvents chkLAHtWt As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' Depends on Common already holding the applicant's values; nothing here re-enables the
    ''' controls.
    ''' </summary>
    Public Sub UpdateLASection()

        Me.AppNo = Common.strApplicationNumber
        Me.txtLAApplicationNo.Enabled = False
        ' A ComboBox throws ArgumentOutOfRangeException for an index below -1 or at least the item
        ' count, and -1 clears the selection.
        cmbLAAddressProof.SelectedIndex = Common.intAddressOrPhotoProof
        cmbLAAddressProof.Enabled = False
        cmbLAIdentityProof.SelectedIndex = Common.intIdentityProof
        cmbLAIdentityProof.Enabled = False
        cmbLAIncomeProof.SelectedIndex = Common.intIncomeProof
        cmbLAIncomeProof.Enabled = False
        Me.IsSignedBI = Common.blnEBIProof
        Me.chkLAEBIProofProvided.Enabled = False

        Me.MicrCode = Common.strMICRCode
        txtLAMICRCode.Enabled = False

        Me.PinCode = Common.strPINCode
        txtLAPinCode.Enabled = False

        Me.IsHtWtSubmitted = Common.blnHTWT
        chkLAHtWt.Enabled = False

        Me.IsNomPropAppointee = Common.blnNominee
        chkLANomProposerAppointee.Enabled = False

    End Sub

End Class
