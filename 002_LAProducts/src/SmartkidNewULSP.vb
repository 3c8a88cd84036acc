' Declares the screen and calculation state for a unit-linked single-premium product, built on the
' shared LAProducts.Product base class. It fixes the product code and display name, and it holds
' several groups of state: coverage limits, per-illustration inputs and results, and Windows Forms
' controls. The constructor runs base-class construction and then InitializeComponent, and Dispose
' releases the component container before handing off to the base class. Option Explicit On makes
' every variable in the class need a declaration.
Option Explicit On 
Imports System.Data
Imports System.Data.SqlTypes
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Math

Partial Public Class SmartkidNewULSP
    Inherits LAProducts.Product

    ''' <summary>
    ''' ReadOnly fields set at declaration, so the code "U45" and the product name cannot be
    ''' reassigned after the instance is constructed.
    ''' </summary>
    Private ReadOnly strProductCode As String = "U45"
    Private ReadOnly StrProductName As String = "Smartkid New Unit Linked SP"

    ''' <summary>
    ''' Typed as Object, so any form object can be stored here; nothing in the class narrows its
    ''' type.
    ''' </summary>
    Public objFrmProduct As Object

    ''' <summary>
    ''' Class-level Dim fields are Private by default, and a Boolean starts as False until code sets
    ''' it.
    ''' </summary>
    Dim blnShowDeleteButton As Boolean
    ''' <summary>
    ''' Both form references stay Nothing until an instance is assigned, so any code using them must
    ''' create or check them first.
    ''' </summary>
    Private frmwithdrawal_SKNULSP As frmWirhDrawalNew
    Private frmtopup_SKNULSP As frmTopUpNew
    'objects for rule parameters
    Dim objParameterToRead As EBIParameters

    ''' <summary>
    ''' Starts as False on every new instance.
    ''' </summary>
    Private LoadComplete As Boolean

    'Coverage Parameters
    Private intMaxAge As Integer
    ''' <summary>
    ''' Ages and terms are Integer, while the sum-assured and premium limits below are Double and
    ''' can hold fractional amounts despite the int prefix.
    ''' </summary>
    Private intMinAge As Integer
    Private intVestingAge As Integer
    Private intMinTerm As Integer
    Private intMaxTerm As Integer
    Private intMinRiderEntryAge As Integer
    Private intMaxRiderEntryAge As Integer
    Private intRiderExitAge As Integer
    Private intMinRiderSA As Double
    Private intMaxRiderSA As Double
    Private intMinSA As Double
    Private intMinAP As Double
    Private intChildMinEntryAge As Integer
    Private intChildMaxEntryAge As Integer
    Private intChildMinExitAge As Integer
    Private intChildMaxExitAge As Integer
    'end of coverage parameters

    Dim sustainabilityval As Double

    ''' <summary>
    ''' The _SKSP group holds one illustration's inputs and results as instance state, so every
    ''' method on the same object shares the same values.
    ''' </summary>
    Dim sName_SKSP As String, sProductCode As String
    ''' <summary>
    ''' Short holds -32768 to 32767, which is ample for ages, terms and iteration counts.
    ''' </summary>
    Dim iIterations_SKSP As Short, iAge_SKSP As Short, iTerm_SKSP As Short, iPPT_SKSP As Short, iTermStart_SKSP As Short
    Dim iTermEnd_SKSP As Short, iGender_SKSP As Short
    Dim dBonus_SKSP As Double
    Dim dDeathBenefit_SKSP As Double, dInitialDeathBenefit_SKSP As Double
    Dim dPremiumAmount_SKSP As Double, dInitialPremiumAmount_SKSP As Double
    Dim dMaxPercent_SKSP As Double, dBalPercent_SKSP As Double, dProPercent_SKSP As Double, dPrePercent_SKSP As Double, dMultPercent_LFTS As Double, dRichPercent_LFTS As Double, dFBalPercent_LFTS As Double
    Dim bIsLifeTime_SKSP As Boolean
    ''' <summary>
    ''' Rider flags default to False and the matching sum-assured Doubles below default to 0 until
    ''' set.
    ''' </summary>
    Dim bADBR_SKSP As Boolean, bMSAR_SKSP As Boolean, bCIR_SKSP As Boolean, bIBR_SKSP As Boolean, bWOP_SKSP As Boolean
    Dim dADBRSA_SKSP As Double, dMSARSA_SKSP As Double, dCIRSA_SKSP As Double, dWOPSA_SKSP As Double
    Dim dPP_SKSP As Double, dIBR_SKSP As Double, dWOPRTerm_SKSP As Double
    ''' <summary>
    ''' Both arrays are two-dimensional and declared without bounds, so they are Nothing until a
    ''' ReDim sizes them.
    ''' </summary>
    Dim dEBIof10_SKSP(,) As Double, dTempEBI_SKSP(,) As Double
    ''' <summary>
    ''' In VB both names take the Double type. dIRR is unsized (Nothing until ReDim), while
    ''' dYield(1) gives two elements, indices 0 and 1.
    ''' </summary>
    Dim dIRR(), dYield(1) As Double
    Public oParamForEBI_SKSP As Object

    Private oLFT As Object

    ''' <summary>
    ''' Starts as False on each new instance.
    ''' </summary>
    Dim bComplete As Boolean
    ''' <summary>
    ''' Like every numeric field here, these Doubles start at 0.
    ''' </summary>
    Dim dIncomeMortality As Double, dGrowthMortality As Double, dBalancedMortality As Double
    Dim dPreserverMortality As Double, dPreIncomeMortality As Double, dPreGrowthMortality As Double
    Dim dPreBalancedMortality As Double, dPrePreserverMortality As Double

    Dim dPro_withoutMortality As Double, dPre_withoutMortality As Double, dbal_withoutMortality As Double, dmax_withoutMortality As Double, dProPre_withoutMortality As Double
    Dim dPrePre_withoutMortality As Double, dbalPre_withoutMortality As Double, dmaxPre_withoutMortality As Double
    ''' <summary>
    ''' As New creates the DBSQL instance during construction, right after MyBase.New and before
    ''' InitializeComponent runs, so it is never Nothing inside the constructor body.
    ''' </summary>
    Dim objDB As New DBSQL
    ''' <summary>
    ''' A VB bound is the upper index, so this array has 2 slots, strInsertDataSQL(4) has 5 and
    ''' strDeleteExitingData(3) has 4.
    ''' </summary>
    Dim sarrdbsql(1) As String
    Dim strInsertDataSQL(4) As String
    Dim strDeleteExitingData(3) As String

    ''' <summary>
    ''' Container whose contents Dispose releases; it may be Nothing, which Dispose checks for.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' WithEvents lets Handles clauses attach to these controls automatically, and assigning a new
    ''' instance to one of these fields moves its handlers to the new object.
    ''' </summary>
    Friend WithEvents GPSKNULSP As System.Windows.Forms.GroupBox
    Friend WithEvents btnSKNULSPGenerateEBI As System.Windows.Forms.Button
    Friend WithEvents btnSKNULSPGenerateQPE As System.Windows.Forms.Button
    Friend WithEvents txtPODAgeofChildMaturity As System.Windows.Forms.TextBox
    Friend WithEvents lblPODAgeofChildMaturity As System.Windows.Forms.Label
    Friend WithEvents txtPODAgeofChildEntry As System.Windows.Forms.TextBox
    Friend WithEvents lblPODAgeofChildEntry As System.Windows.Forms.Label
    Friend WithEvents txtFRDRiderTerm2 As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRiderTerm1 As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRiderSA2 As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRiderSA1 As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDPreserver As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDProtecter As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDBalance As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDGrowth As System.Windows.Forms.TextBox
    Friend WithEvents lblFRDinfo3 As System.Windows.Forms.Label
    Friend WithEvents lblFRDinfo2 As System.Windows.Forms.Label
    Friend WithEvents chkFRDRider2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkFRDRider1 As System.Windows.Forms.CheckBox
    Friend WithEvents lblFRDPreserver As System.Windows.Forms.Label
    Friend WithEvents lblFRDProtecter As System.Windows.Forms.Label
    Friend WithEvents lblFRDBalanced As System.Windows.Forms.Label
    Friend WithEvents lblFRDGrowth As System.Windows.Forms.Label
    Friend WithEvents lblFRDinfo1 As System.Windows.Forms.Label
    Friend WithEvents lblFRDMain As System.Windows.Forms.Label
    Friend WithEvents txtPODTotalFirstPremium As System.Windows.Forms.TextBox
    Friend WithEvents lblPODTotalFirstPremium As System.Windows.Forms.Label
    Friend WithEvents txtPODSumAssured As System.Windows.Forms.TextBox
    Friend WithEvents txtPODSinglePremium As System.Windows.Forms.TextBox
    Friend WithEvents lblPODSumAssured As System.Windows.Forms.Label
    Friend WithEvents lblPODTermofIllustration As System.Windows.Forms.Label
    Friend WithEvents lblPODSinglePremium As System.Windows.Forms.Label
    Friend WithEvents lblPODInfoMain As System.Windows.Forms.Label
    Friend WithEvents lblInfo As System.Windows.Forms.Label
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
    Friend WithEvents txtPODTermOfIllustration As System.Windows.Forms.TextBox
    Friend WithEvents btnWithDrawal As System.Windows.Forms.Button
    Friend WithEvents chkFRDRGF As System.Windows.Forms.CheckBox
    Friend WithEvents btntopup As System.Windows.Forms.Button
    Friend WithEvents txtFRDFlexiBal As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRICH As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDMultiplier As System.Windows.Forms.TextBox
    Friend WithEvents lblFRDFlexiBal As System.Windows.Forms.Label
    Friend WithEvents lblFRDRICH As System.Windows.Forms.Label
    Friend WithEvents lblFRDMultiplier As System.Windows.Forms.Label

    Public Sub New()
        ' MyBase.New must be the first statement. Field initializers such as objDB and the
        ' fixed-size arrays run after it and before InitializeComponent.
        MyBase.New()
        InitializeComponent()
    End Sub

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True only on an explicit Dispose call, so managed components are released
        ' only then and not during finalization.
        If disposing Then
            ' Guards against a container that was never created.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' Called on both paths so the base class always releases its own resources.
        MyBase.Dispose(disposing)
    End Sub
End Class
