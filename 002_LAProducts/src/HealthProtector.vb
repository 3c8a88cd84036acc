Partial Public Class HealthProtector
    Inherits Product

    ''' <summary>
    ''' Declared As Object so that any form can be assigned. Every member call made through it is
    ''' late bound and is not checked at compile time.
    ''' </summary>
    Public objFrmProduct As Object 'Instance of the Form used to call the properties and methods of form
    Private blnShowDeleteButton As Boolean

    'Calculation parameter

    Private objParameterToRead As EBIParameters

    ''' <summary>
    ''' Fields declared with Dim at class level are Private to this class and start at 0, False or
    ''' Nothing until they are assigned.
    ''' </summary>
    Dim iMinParentAge, iMaxParentAge As Integer
    Dim iAge, iAge_Parent, iTerm, iPType, iMaxAge, iMinAge, iMinMaturityAge, iMaxMaturityAge, iMinLoanTenure As Integer
    Dim iMaxSA, iMinSA, iMinAnnualPremium, iMinTerm, iMaxTerm, iMinVestingAge, iMaxVestingAge As Integer
    Dim iInterest_Rate As Double
    Dim iCeasingAge As Integer
    Dim dStaffDiscount15 As Double
    Dim dStaffDiscount20 As Double
    Dim intMinRiderEntryAge, intMaxRiderEntryAge As Int16

    Dim LoadComplete As Boolean
    Dim dBasePremium As Double
    Dim dAnnualPremium As Double
    Dim dIncomeBenefit As Double
    Dim dModal_Discount As Double
    Dim iPremium_Frequency As Integer
    Dim dVolume_Discount As Double
    Dim dModal_Adjust_Factor As Double

    Dim dADBR_PremAmt As Double
    Dim dABR_PremAmt As Double
    Dim dCIBR_PremAmt As Double

    Dim dBase_PremAmt As Double
    Dim dFinalPremium As Double
    Dim dServiceTax As Double
    Dim dEduCess As Double
    Dim dServiceTaxOnMP As Double
    Dim dEduCessOnMP As Double
    Dim dNSAPCharges As Double
    Dim dPremiumArrear As Double
    Dim dSTEduCessArrear As Double
    Dim dInterestAmount As Double

    Private dMinAP As Integer
    Dim dTotalPremiumWOXRT As Double
    Dim dTotalPremiumXRT As Double
    Dim dTotalFirstPremWOXRT As Double
    Dim dTotalFirstPremXRT As Double
    Dim dMinADBRSA As Double 'Minimum ADBR Sum Assured
    Dim dMaxADBRSA As Double 'Maximum ADBR Sum Assured

    'Variables for Calculation of Quotation

    ''''''Imports the Database values into DBSQL file''''''

    Dim sName_HP As String 'variable for name of the object
    Dim sProductCode As String
    Dim iIterations_HP As Integer 'Variable used to calculate number of iterations, e.g: Age,Term etc
    Dim strfname As String 'first name of the Life Assured
    Dim strLname As String 'last name of the Life Assured
    Dim iAge_HP As Integer 'Age of the Life Assured
    Dim iTerm_HP As Integer    ' Variable used to calculate Term
    Dim iPPT_HP As Integer    'Variable used to calculate Premium payment term
    Dim iGender_HP As Integer   'Variable gender
    Dim i As Integer    'Iteration Variable
    Dim dEstAccumB_Scen2 As Double
    Dim dAccumGA As Double
    Dim dAccumGA_prv As Double

    Dim dDeathBenefit_HP As Double   'Variables Used for Internal Calculation
    Dim dDeathBenefit_HP6 As Double
    Dim dInitialDeathBenefit_HP As Double
    Dim dPremiumAmount_HP As Double
    Dim dIBRAmount_HP As Double
    Dim dADBRAmount_HP As Double
    Dim dABRAmount_HP As Double
    Dim dSumAssuredAmt As Double 'Variable to check the Total sum assured values.
    Dim dInitialPremiumAmount_HP As Double
    Dim dMaxPercent_HP As Double  'Variable used to store maximum percentage of Account Benefit to be drawn
    Dim dBalPercent_HP As Double
    Dim dProPercent_HP As Double
    Dim dPrePercent_HP As Double  'Variable to hold percentage
    Dim dCIRSA_HP As Double     'Variable for Critical illness sum assured
    Private bIsLifeTime_HP As Boolean
    Dim dTotal_AccumGuarantAdd As Double  'Variable used to store the total accrued guranteed addition
    Dim dTotal_EstAccumBonusAdd As Double    'Variable used to store total accrued estimated bonuses

    Dim dTermBenefit As Double
    Dim dAccumGuarantAdd As Double   'Holds the value of the Accrued addition for the current year
    Dim dAccumGuarantAdd6 As Double
    Dim dAnnualGuarantAdd As Double
    Dim dAnnualGuarantAdd6 As Double
    Dim dAnnualEstBonusAdd As Double 'Holds the value of the Estimated bonuses for the current year
    Dim dAnnualGuarantAdd_Prev As Double 'Stores the value of the previous year
    Dim dAnnualEstBonusAdd_Prev As Double 'Stores the value of the previous year
    Dim dAccumGuarantAdd_Prev As Double 'Stores the value of the pervious Accrued guranteed addition.
    Private dAnnualADBRAmt As Double  'To hold annual Premium value for ADBR
    Private dAnnualABRAmt As Double 'To hold annual Premium value for ABR
    Private dAnnualCIBRAmt As Double  'To hold annual Premium value for CIBR
    Dim bADBR_HP As Boolean
    Dim bABR_HP As Boolean
    Dim bWOP_HP As Boolean
    Dim bIBR_HP As Boolean
    Dim dADBRSA_HP As Double
    Dim dIBRSA_HP As Double
    Dim dABRSA_HP As Double
    Dim dWOPRSA_HP As Double
    Dim dPOWSA_HP As Double

    'Variable to calculate IRR
    '**************************************************************************************************************************************************************
    Dim dEBIof10_HP(,) As Double
    Dim dTempEBI_HP(,) As Double
    Dim oParamForEBI_HP As Object
    Dim oCB As Object
    Dim dIRREBI10_HP() As Double
    Dim dIRREBI6_HP() As Double
    Public bComplete As Boolean
    Dim sGender_HP As String
    'Variable for Sentinel
    Dim dTotalTopup As Double
    Dim dTotalFirstPremium As Double
    Dim dPremInst As Double
    Dim EBIAnnualPremium As Double
    Dim strSalesChannel As String
    '****************************************************************************************************************************************************************
    Friend WithEvents lblPODPolicyDate As System.Windows.Forms.Label
    Dim strIllustrateTerm As String
    Friend WithEvents cmbLAIncomeProof As System.Windows.Forms.ComboBox
    Friend WithEvents cmbLAIdentityProof As System.Windows.Forms.ComboBox
    Friend WithEvents cmbLAAddressProof As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPODPCYear As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPODPCMonth As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPODPCDay As System.Windows.Forms.ComboBox
    Friend WithEvents txtModalPremium As System.Windows.Forms.TextBox
    Friend WithEvents txtPPo As System.Windows.Forms.TextBox
    Friend WithEvents txtStEduCess As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmbPODSPYear As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPODSPMonth As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPODSPDay As System.Windows.Forms.ComboBox
    Friend WithEvents lblPODParentDateofBirth As System.Windows.Forms.Label
    Friend WithEvents txtHolderParentIBR As System.Windows.Forms.TextBox
    Friend WithEvents lblHolderParentIBR As System.Windows.Forms.Label
    Friend WithEvents txtHealthReimburse As System.Windows.Forms.TextBox
    Friend WithEvents lblHealthReimburse As System.Windows.Forms.Label
    Friend WithEvents txtPODSpouseAge As System.Windows.Forms.TextBox
    Friend WithEvents lblFRDSpouseAge As System.Windows.Forms.Label

    Private components As System.ComponentModel.IContainer
    Friend WithEvents GPCC As System.Windows.Forms.GroupBox
    Friend WithEvents btnGenerateEBI As System.Windows.Forms.Button
    Friend WithEvents btnGenerateQPE As System.Windows.Forms.Button
    Friend WithEvents lblPODInfoMain As System.Windows.Forms.Label
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents lblFRDinfo4 As System.Windows.Forms.Label
    Friend WithEvents txtFRDRiderCoverageAge1 As System.Windows.Forms.TextBox
    Friend WithEvents chkFRDRider1 As System.Windows.Forms.CheckBox
    Friend WithEvents lblFRDinfo3 As System.Windows.Forms.Label
    Friend WithEvents txtFRDRiderCoverageTerm1 As System.Windows.Forms.TextBox
    Friend WithEvents lblFRDinfo2 As System.Windows.Forms.Label
    Friend WithEvents txtFRDRiderSumAssured1 As System.Windows.Forms.TextBox
    Friend WithEvents lblFRDinfo1 As System.Windows.Forms.Label
    Friend WithEvents txtPODSumAssured As System.Windows.Forms.TextBox
    Friend WithEvents lblPODSumAssured As System.Windows.Forms.Label
    Friend WithEvents cmbPODTermofIllustration As System.Windows.Forms.ComboBox
    Friend WithEvents lblHolderIBR As System.Windows.Forms.Label
    Friend WithEvents cmbLAPayModeFPD As System.Windows.Forms.ComboBox
    Friend WithEvents lblPayModefpd As System.Windows.Forms.Label
    Friend WithEvents txtLACollectedFirstPremium As System.Windows.Forms.TextBox
    Friend WithEvents lblLACollectedFirstPremium As System.Windows.Forms.Label
    Friend WithEvents chkLAEBIProofProvided As System.Windows.Forms.CheckBox
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents lblLAIncomeProof As System.Windows.Forms.Label
    Friend WithEvents txtLAMICRCode As System.Windows.Forms.TextBox
    Friend WithEvents txtLAPinCode As System.Windows.Forms.TextBox
    Friend WithEvents txtLAApplicationNo As System.Windows.Forms.TextBox
    Friend WithEvents chkLANomProposerAppointee As System.Windows.Forms.CheckBox
    Friend WithEvents chkLAHtWt As System.Windows.Forms.CheckBox
    Friend WithEvents lblLAMICRCode As System.Windows.Forms.Label
    Friend WithEvents lblLAPinCode As System.Windows.Forms.Label
    Friend WithEvents lblLAIdentityProof As System.Windows.Forms.Label
    Friend WithEvents lblLAAddressProof As System.Windows.Forms.Label
    Friend WithEvents lblLAApplicationNo As System.Windows.Forms.Label
    Friend WithEvents lblLAMain As System.Windows.Forms.Label
    Friend WithEvents lblPODECSCity As System.Windows.Forms.Label
    Friend WithEvents cmbPODECSCity As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label

    ''' <summary>
    ''' A public delegate field that holds Nothing until it is assigned. A caller must check it
    ''' before invoking it.
    ''' </summary>
    Public NotifyPropertyChange As Product.UCPropertyChangeDelegate

    ''' <summary>
    ''' Exposed As Object but stored in a Boolean field, so an assigned value is converted on Set.
    ''' Nothing becomes False, and a value that cannot be converted to Boolean throws an
    ''' InvalidCastException.
    ''' </summary>
    Public Property ShowDeleteButton() As Object
        Get
            Return blnShowDeleteButton
        End Get
        Set(ByVal Value As Object)
            blnShowDeleteButton = Value
        End Set
    End Property

    ''''''''''LA Details of Income, ID and Address'''''''
    Public Sub SetLADetails()
        ' Copies the applicant details to the shared Common state only while Common.blnSetData is
        ' False. After the first copy, later calls change nothing until something else sets the
        ' flag back to False, so edits made after that point do not reach Common.
        If Common.blnSetData = False Then
            Common.strApplicationNumber = Me.AppNo
            ' SelectedIndex is -1 when no proof is chosen in a combo. That -1 is stored in Common
            ' unchanged, so code reading these indexes must allow for it.
            Common.intAddressOrPhotoProof = Me.cmbLAAddressProof.SelectedIndex
            Common.intIdentityProof = Me.cmbLAIdentityProof.SelectedIndex
            Common.intIncomeProof = Me.cmbLAIncomeProof.SelectedIndex
            Common.blnEBIProof = Me.IsSignedBI
            Common.strMICRCode = Me.MicrCode
            Common.strPINCode = Me.PinCode
            Common.blnHTWT = Me.IsHtWtSubmitted
            Common.blnNominee = Me.IsNomPropAppointee
            ' The flag is set only after every field has been copied, so a throwing getter above
            ' leaves it False and the copy is tried again on the next call.
            Common.blnSetData = True
        End If
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        ' objFrmProduct is declared As Object, so this call is resolved at run time. It throws if
        ' objFrmProduct is Nothing or has no SetControlsAfterDeleteButton member taking one
        ' argument. Me.Name tells the form which product control the button belongs to.
        objFrmProduct.SetControlsAfterDeleteButton(Me.Name)
    End Sub

    Private Sub txtLAApplicationNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLAApplicationNo.TextChanged
        ' Appno and AppNo name the same member because Visual Basic ignores case. The report copy
        ' is refreshed on every text change, including changes made from code.
        Me.strApplicationNumber_ForPQSReport = Me.Appno
        ' Runs after the report copy is updated, once for every change to the application number.
        ChangeInLASection()
    End Sub

    Private Sub txtLAApplicationNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLAApplicationNo.KeyPress
        Dim keyascii As Integer

        ' Asc gives the character code in the current code page, so the number passed on depends
        ' on that code page for characters outside it.
        keyascii = Asc(e.KeyChar)
        ' Handled is set from Common.onlynumber alone, so every key, including control keys such
        ' as Backspace, is accepted or rejected by that function.
        e.Handled = Common.onlynumber(keyascii)
    End Sub

    ''' <summary>
    ''' This handler also covers txtLAApplicationNo, which has its own KeyPress handler as well.
    ''' Both run for each key and set the same Handled value.
    ''' </summary>
    Private Sub txtLA_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLAPinCode.KeyPress, txtLAMICRCode.KeyPress, txtLACollectedFirstPremium.KeyPress, txtLAApplicationNo.KeyPress
        Dim keyascii As Integer

        keyascii = Asc(e.KeyChar)
        ' Setting Handled to True stops the TextBox from inserting the character. A True result
        ' from Common.onlynumber therefore rejects the key, and False lets it through.
        e.Handled = Common.onlynumber(keyascii)
    End Sub
End Class
