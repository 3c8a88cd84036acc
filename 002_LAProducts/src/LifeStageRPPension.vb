' Defines the "Life Stage Pension" product as a partial class built on LAProducts.Product. It
' declares the product's fixed identifiers, its age, term and amount limits, arrays of SQL text,
' working values for benefit-illustration and fund-charge calculations, and the designer controls.
' The constructor runs the base constructor and then InitializeComponent, and Dispose frees the
' designer's component container before handing off to the base class.
Imports System.Data.SqlClient
Imports System.Math

Partial Public Class LifeStageRPPension
    Inherits LAProducts.Product

    ''' <summary>
    ''' ReadOnly fields can be assigned only here or in a constructor, so the code and name stay
    ''' fixed for each instance.
    ''' </summary>
    Private ReadOnly strProductCode As String = "U49"
    Private ReadOnly StrProductName As String = "Life Stage Pension"
    Public objFrmProduct As Object
    Private blnShowDeleteButton As Boolean
    Private objParameterToRead As EBIParameters
    Private LoadComplete As Boolean
    Private intMaxAge As Integer
    Private intMinAge As Integer
    Private intMinVestingAge As Integer
    Private intMaxVestingAge As Integer
    Private intMinTerm As Integer
    Private intMaxTerm As Integer
    ''' <summary>
    ''' These limits are typed Double, so they are not restricted to whole numbers.
    ''' </summary>
    Private intMinAP As Double
    Private intMaxAP As Double
    ''' <summary>
    ''' A VB array declaration gives the upper bound, not the length, so strSQL(1) holds two
    ''' strings, strInsertDataSQL(4) holds five and strDeleteExitingData(3) holds four.
    ''' </summary>
    Private strSQL(1) As String
    Private sarrdbsql(1) As String
    Private strInsertDataSQL(4) As String
    Private strDeleteExitingData(3) As String
    ''' <summary>
    ''' Field initializers run once per instance, so each product object gets its own DBSQL instance
    ''' before the constructor body runs.
    ''' </summary>
    Private objDB As New DBSQL()
    Private frmtopup_LSP As frmTopUpNew
    Private PercentOne As Double
    Private PercentTwo As Double
    Private sName_LSP As String
    Private sProductCode As String
    Private lifecyclemode As String
    Private iIterations_LSP As Short
    Private iAge_LSP As String
    Private iTerm_LSP As String
    Private iPPT_LSP As Short
    Private iTermStart_LSP As Short
    Private iTermEnd_LSP As Short
    Private iGender_LSP As Short
    Private dBonus_LSP As Double
    Private frequencymode As String
    Private dDeathBenefit_LSP As Double
    Private dInitialDeathBenefit_LSP As Double
    Private dPremiumAmount_LSP As Double
    Private dInitialPremiumAmount_LSP As Double
    Private dMaxPercent_LSP As Double
    Private dBalPercent_LSP As Double
    Private dProPercent_LSP As Double
    Private dPrePercent_LSP As Double
    Private dMultPercent_LFTS As Double
    Private dRichPercent_LFTS As Double
    Private dFBalPercent_LFTS As Double
    Private dFixedFMC As Double
    Private dRiderCharge_LSP As Double
    Private bIsLifeTime_LSP As Boolean
    Private dLifeCycleBasedFMC As Double
    Private dLifeCycleBasedFMC1 As Double
    Private dBonusValue As Double
    ''' <summary>
    ''' These arrays are declared without bounds, so they are Nothing until something assigns or
    ''' ReDims them.
    ''' </summary>
    Private dEBIof10_LSP(,) As Double
    Private dTempEBI_LSP(,) As Double
    Private dIRR() As Double
    ''' <summary>
    ''' Holds two values, at indexes 0 and 1.
    ''' </summary>
    Private dYield(1) As Double
    Public oParamForEBI_LSP As Object
    Private oLFT As Object
    Public bComplete As Boolean
    Private ValFMC_LSP As Double
    Private TempAge_LSP As Short
    Private TotalYrofPolicy_LSP As Short
    Private LifeCyclebasedFMC_LSP As Double
    Private TempPercent_LSP As Double
    Private temagestore As Short
    Private TempPercent_LSP1 As Double
    Private dAnnuityValue_LSP As Double
    Private dAnnuEBI10_LSP As Double
    Private dAnnuEBI6_LSP As Double
    Private iRepricingYears_LSP As Integer
    Private iPensionMode_LSP As Integer
    Private iPensionType_LSP As Integer
    Private iSpouseAge_LSP As Integer
    Private sAnnuOpt1_LSP As String
    Private sFreqPen_LSP As String
    Private sPensionPer_LSP As String
    ''' <summary>
    ''' The explicit zero matches the default for Double, so these accumulators start at zero in
    ''' every new instance.
    ''' </summary>
    Private dRGFFMC As Double = 0
    Private dFXLCFMC As Double = 0
    Private dFMC As Double = 0
    Private dRGFFV As Double = 0
    Private dFXLCFV As Double = 0
    Private dPrevRGFFV As Double = 0
    Private dPrevFXLCFV As Double = 0
    Private dAAI As Double = 0
    ''' <summary>
    ''' The non-generic Hashtable stores keys and values as Object, so reads need a cast, and a
    ''' missing key returns Nothing instead of throwing.
    ''' </summary>
    Private htRGF As New System.Collections.Hashtable()

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods bind to these controls' events through Handles clauses, and Friend
    ''' makes the controls visible to other code in the same assembly.
    ''' </summary>
    Friend WithEvents cmbLAPayModeFPD As System.Windows.Forms.ComboBox
    Friend WithEvents lblPayModefpd As System.Windows.Forms.Label
    Friend WithEvents txtLACollectedFirstPremium As System.Windows.Forms.TextBox
    Friend WithEvents lblLACollectedFirstPremium As System.Windows.Forms.Label
    Friend WithEvents chkLAEBIProofProvided As System.Windows.Forms.CheckBox
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents cmbLAIncomeProof As System.Windows.Forms.ComboBox
    Friend WithEvents lblLAIncomeProof As System.Windows.Forms.Label
    Friend WithEvents txtLAMICRCode As System.Windows.Forms.TextBox
    Friend WithEvents txtLAPinCode As System.Windows.Forms.TextBox
    Friend WithEvents cmbLAIdentityProof As System.Windows.Forms.ComboBox
    Friend WithEvents cmbLAAddressProof As System.Windows.Forms.ComboBox
    Friend WithEvents txtLAApplicationNo As System.Windows.Forms.TextBox
    Friend WithEvents chkLANomProposerAppointee As System.Windows.Forms.CheckBox
    Friend WithEvents chkLAHtWt As System.Windows.Forms.CheckBox
    Friend WithEvents lblLAMICRCode As System.Windows.Forms.Label
    Friend WithEvents lblLAPinCode As System.Windows.Forms.Label
    Friend WithEvents lblLAIdentityProof As System.Windows.Forms.Label
    Friend WithEvents lblLAAddressProof As System.Windows.Forms.Label
    Friend WithEvents lblLAApplicationNo As System.Windows.Forms.Label
    Friend WithEvents lblLAMain As System.Windows.Forms.Label
    Friend WithEvents lblFRDMain As System.Windows.Forms.Label
    Friend WithEvents btnGenerateEBI As System.Windows.Forms.Button
    Friend WithEvents btnGenerateQPE As System.Windows.Forms.Button
    Friend WithEvents txtPODTotalFirstPremium As System.Windows.Forms.TextBox

    ''' <summary>
    ''' VB runs the base constructor first, then the field initializers, then InitializeComponent,
    ''' so objDB and htRGF already exist when the controls are built.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True only on an explicit Dispose call, and components stays Nothing when
        ' the designer created nothing that needs it, hence both checks.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base Dispose runs whatever the value of disposing, so the base class always gets to
        ' release its own resources.
        MyBase.Dispose(disposing)
    End Sub
End Class
