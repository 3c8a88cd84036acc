' Declares the state of a Windows Forms form: product objects from the LAProducts library, cached
' default and entry values, visibility flags, and the form's controls. The class is split over two
' partial blocks that merge into one type, so every field and control here is in scope for code in
' either block. Product fields with an explicit LAProducts type are early bound. Fields declared
' with no As clause are Object and depend on late binding, which Option Strict Off permits.
' ProdType is the only member with logic; it keeps the chosen product type as a string.
Option Strict Off
Option Explicit On
#Region "#### Imports ####"
Imports System.ComponentModel
Imports System.Math
Imports LoginAssistant.LifeProposal
Imports LoginAssistant.clsGeneral
Imports LAProducts
#End Region
Partial Public Class frmProduct
    Inherits System.Windows.Forms.Form
#Region "Object Declaration"
    ''' <summary>
    ''' Declared as Const, so its False value is fixed at compile time and cannot change while the
    ''' form runs; any code testing it always sees False.
    ''' </summary>
    Const BREFlg As Boolean = False

    'Declaring Products Data Members
    Public IncomeForever As LAProducts.ForeverIncome
    Public RetirementBenefit As LAProducts.RetirementBenefit
    Public SystematicRetirementSolutionI As LAProducts.SystematicRetirementSolutionI
    Public SystematicRetirementSolutionII As LAProducts.SystematicRetirementSolutionII
    ''' <summary>
    ''' Unlike the neighbouring fields, these two are declared As Object, so member calls on them
    ''' are resolved at run time, and a missing member raises an exception only when the call is
    ''' reached, not when the project compiles.
    ''' </summary>
    Public WealthProtectionSolutionAggressive As Object
    Public WealthProtectionSolutionConservative As Object
    Public MultipleWealthBuilder As LAProducts.MultipleWealthBuilder
    Public CashrichRetirementSolution As LAProducts.CashrichRetirementSolution
    Public CashRichWealthSolution As LAProducts.CashrichWealthSolution
    Public IBS As LAProducts.InstallmentBasedSolution
    Public MoneyBackSolution As LAProducts.MoneyBackSolution
    Public FamilyIncomeSolutionModerate As LAProducts.FamilyIncomeSolutionModerate
    Public FamilyIncomeSolutionAggressive As LAProducts.FamilyIncomeSolutionAggressive
    Public FamilyIncomeSolutionConservative As LAProducts.FamilyIncomeSolutionConservative
    Public FISIIA As LAProducts.FamilyIncomeSolution2Aggressive
    Public FISIIC As LAProducts.FamilyIncomeSolution2Conservative
    Public GPGSC As LAProducts.GrandParentGiftingSolutionConservative
    Public GPGSA As LAProducts.GrandParentGiftingSolutionAggressive
    Public GPGSM As LAProducts.GrandParentGiftingSolutionModerate
    Public TaxFreeIncomeSolution As LAProducts.TaxFreeIncomeSolution
    Public EliteRetirementSolutionII As LAProducts.EliteRetirementSolutionII


    'Products Data Members
    Public RetirmentSolutionII As LAProducts.RetirmentSolutionII
    ''' <summary>
    ''' From here on, fields with no As clause become Object under these Option settings, so they
    ''' can hold an instance of any type and every call on them is late bound; giving one a type
    ''' would move those checks to compile time.
    ''' </summary>
    Public ILN
    Public ICB
    Public AN
    Public LLS
    Public WA
    Public LLSP As LAProducts.LifeLinkSuperPension
    Public LTS
    Public LTSP
    Public PLG
    Public SKNULRP As LAProducts.SmartkidNewULRP
    Public SKNULSP As LAProducts.SmartkidNewULSP
    Public LSRP
    Public LTG
    Public PLP
    Public LSP
    Public LSPA
    Public LSA
    Public LSAP
    Public SS
    Public AL
    Public AP
    Public EP
    Public EP2
    Public PW As LAProducts.PremierWealth
    Public AW
    Public SKM
    Public LTPM
    Public ACE As LAProducts.Ace
    Public LSW
    Public LTPR As LAProducts.LifeTimePremier
    Public PINII As LAProducts.PinnacleII
    Public LSWII As LAProducts.LifestageWealthII
    Public ShubhLife As LAProducts.ShubhLife
    Public GWP As LAProducts.GuaranteedWealthProtector
    Public icare2 As LAProducts.iCareII
    Public icare2A As LAProducts.iCareIIAttachment
    Public iProtect As LAProducts.iProtect
    Public healthprotector As LAProducts.HealthProtector
    Public incomeforever2 As LAProducts.IncomeForever
    Public ShubhRetirement As LAProducts.ShubhRetirement
    Public ShubhRetirementSolution As LAProducts.ShubhRetirementSolution
    Public YoungGenius As LAProducts.YoungGenius
    Public EarlyCashSolution As LAProducts.EarlyCashSolution
    Public RetirementIncomeSolutionIII As LAProducts.RetirementIncomeSolutionIII
    Public RetirementIncomeSolutionIV As LAProducts.RetirementIncomeSolutionIV
    Public ShubhRetirementSP As LAProducts.ShubhRetirementSP
    Public EasyRetirement As LAProducts.EasyRetirement
    Public EasyRetirementSP As LAProducts.EasyRetirementSP
    Public SKP As LAProducts.SmartKidPremier
    Public LLPSP As LAProducts.LifeLinkPensionSP
    Public LLW As LAProducts.LifeLinkWealthSP
    Public PINSUP As LAProducts.PinnacleSuper
    Public Elite_Life As LAProducts.EliteLifeII
    Public EW As LAProducts.EliteWealthII
    Public WB As LAProducts.WealthBuilderII
    Public SKS As LAProducts.SmartKidSuper
    Public EliteWealthRetirement As LAProducts.EliteWealthRetirement
    ''' <summary>
    ''' Has the same EarlyCashSolution type as the EarlyCashSolution field above, but it is a
    ''' separate field, so the two may refer to different instances.
    ''' </summary>
    Public EasyCashSolution As LAProducts.EarlyCashSolution
    Public ShubhVivahSolution As LAProducts.ShubhVivahSolution
    Public ShubhRetirementSP1 As LAProducts.ShubhRetirementSP1
    Public CashAdvantage As LAProducts.CashAdvantage
    Public ASIP As LAProducts.AssuredSavingInsurancePlan
    Public FEL As LAProducts.ForeverLife
    Public IA As LAProducts.ImmediateAnnuity
    Public LG As LAProducts.LifeGuard
    Public PP As LAProducts.PureProtect
    Public SNP As LAProducts.SaveNProtect
    Public CRP As LAProducts.CrorepatiSolution
    Public SNPM As LAProducts.SaveNProtectMass
    Public SKRP As LAProducts.SmartKidRegularPremium
    Public CB As LAProducts.CashBak
    Public iAssure As LAProducts.iAssure

    Public SKA
    Public WL As LAProducts.WholeLife
    Public FS As LAProducts.FutureSecure
    Public GSIP As LAProducts.GSIP
    Public GSIPLakhpati As LAProducts.GSIPLakhpati
    Public SaS As LAProducts.SavingSuraksha
    Public AnmolBachat As LAProducts.AnmolBachat

    Public DC As LAProducts.DiabetesCare
    Public HA
    Public CC
    Public HC
    Public HC2 As LAProducts.HospitalCareII
    Public CriC As LAProducts.CrisisCover
    Public DC_Assure As LAProducts.DiabetesAssure
    Public DC_Active As LAProducts.DiabetesActive
    Public MA As LAProducts.MediAssure
    Public HS As LAProducts.HealthSaver
    Public HSFS As LAProducts.HSFutureSecure
    Public LTM
    Public HP As LAProducts.HomeProtect
    Public LP As LAProducts.LoanProtect
    Public IPLN As LAProducts.IncomePlan
    Public GIPLN As LAProducts.GIncomePlan


    ''' <summary>
    ''' Backing store for ProdType; it starts as an empty string, so the getter returns a String
    ''' rather than Nothing before any value is assigned.
    ''' </summary>
    Private strProdType As String = ""
    ''' <summary>
    ''' Private flag with no initialiser, so it reads False until code in the class sets it.
    ''' </summary>
    Private isIcareII As Boolean

    ''' <summary>
    ''' Public reference to a FrmMain instance; it has no initialiser, so it stays Nothing until
    ''' something outside or inside the class assigns it.
    ''' </summary>
    Public objfMain As FrmMain

#Region "Private  Declaration"
    ''' <summary>
    ''' Private working state of the form; none of it is initialised here, so strings start as
    ''' Nothing, integers as 0 and Booleans as False until code in the class sets them.
    ''' </summary>
    Private strFirstProductName As String
    Private strPreviousProductName As String
    Private blnFirstTimeLADetails As Boolean
    Private intSequenceNumber As Integer
    Private intTabIndex As Integer
    Private strDatabasepath As String
    Private blnLoadDateFirstTime As Boolean
#End Region
    ''' <summary>
    ''' Default values for the entry fields, held privately; the integer ones start at 0 and the
    ''' string ones at Nothing until assigned.
    ''' </summary>
    Private defaultDOBYear As Integer
    Private defaultDOBMonth As Integer
    Private defaultDOBDay As Integer
    Private defaultGender As Integer
    Private defaultMaritalStatus As Integer
    Private defaultAgeProof As Integer
    Private defaultFName As String
    Private defaultLName As String

    ''' <summary>
    ''' Boolean flags whose names pair them with controls such as service tax, state, city, NRI and
    ''' the product buttons; all start False and are separate from the controls' own Visible
    ''' properties.
    ''' </summary>
    Private isServiceTaxVisible As Boolean
    Private isStateVisible As Boolean
    Private isCityVisible As Boolean
    Private isNriVisible As Boolean
    Private isBtnComboVisible As Boolean
    Private isBtnAddProdVisible As Boolean
    Private isCmbProdVisible As Boolean
    Private isACB As Boolean
    Private isAgeSet As Boolean

#End Region

#Region "Declaration for LA"
    ''' <summary>
    ''' Public fields, so other code reads and writes these values directly, with no property logic
    ''' or checks in between.
    ''' </summary>
    Public blnSetData As Boolean
    Public strApplicationNumber As String
    Public intAddressOrPhotoProof As Integer
    Public intIdentityProof As Integer
    Public intIncomeProof As Integer
    Public blnEBIProof As Boolean
    Public strMICRCode As String
    Public strPINCode As String
    Public blnHTWT As Boolean
    Public blnNominee As Boolean
    ''' <summary>
    ''' Double-typed total, so amounts summed into it are binary floating point; for example, adding
    ''' 0.1 three times gives 0.30000000000000004 rather than exactly 0.3.
    ''' </summary>
    Public dblTotalFPD As Double
#End Region
    ''' <summary>
    ''' Designer-style container for components; it is Private, so only this class can add to it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
#Region "Product Data Members"

    ''' <summary>
    ''' Public delegate field rather than an event: assigning to it replaces any earlier target
    ''' instead of adding one, and it is Nothing until assigned.
    ''' </summary>
    Public SetParameterValueNotify As SetParameterValueDelegate

    ''' <summary>
    ''' WithEvents lets methods of this class attach to these controls through Handles clauses; if
    ''' one of these fields is reassigned, those handlers move from the old control to the new one.
    ''' </summary>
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

    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents btnGenerateEBI As System.Windows.Forms.Button
    Friend WithEvents btnInstaquote As System.Windows.Forms.Button
    Friend WithEvents btnTopUp As System.Windows.Forms.Button
    Friend WithEvents lblUserControlName As System.Windows.Forms.Label
#End Region

    ''' <summary>
    ''' Application number controls declared outside the regions; like the rest, they are WithEvents
    ''' members and can carry Handles clauses.
    ''' </summary>
    Friend WithEvents txtIcareIIAppNo As System.Windows.Forms.TextBox
    Friend WithEvents lblIcareIIAppNo As Label

#Region "Controls & VisualStudio Component"

#End Region

End Class

Partial Public Class frmProduct

#Region "Declaration"
    ''' <summary>
    ''' Second partial block of the same class; controls declared here share scope with every member
    ''' of the first block.
    ''' </summary>
    Friend WithEvents cmbCity As System.Windows.Forms.ComboBox
    Friend WithEvents lblCity As System.Windows.Forms.Label
    Friend WithEvents cmbState As System.Windows.Forms.ComboBox
    Friend WithEvents lblState As System.Windows.Forms.Label
    Friend WithEvents gbIsIcareII As System.Windows.Forms.GroupBox
    Friend WithEvents lblIsIcareII As System.Windows.Forms.Label
    Friend WithEvents cmbIsIcareii As System.Windows.Forms.ComboBox
    Friend WithEvents ChkNRI As System.Windows.Forms.CheckBox
    Friend WithEvents ChkPan As System.Windows.Forms.CheckBox
    Friend WithEvents chkFrm60 As System.Windows.Forms.CheckBox
    Friend WithEvents cmbLAPayModeFPD As System.Windows.Forms.ComboBox
    Friend WithEvents lblPayModefpd As System.Windows.Forms.Label
    Friend WithEvents txtLACollectedFirstPremium As System.Windows.Forms.TextBox
    Friend WithEvents lblLACollectedFirstPremium As System.Windows.Forms.Label
#End Region

    ''' <summary>
    ''' Typed As Object so callers can pass any value, but the stored value is always a String: the
    ''' setter converts it, and the getter returns that string boxed as Object.
    ''' </summary>
    Public Property ProdType() As Object
        Get
            Return strProdType
        End Get
        Set(ByVal value As Object)
            ' CStr converts the incoming value, so an Integer 5 is stored as "5" and True as
            ' "True"; a value with no conversion to String throws InvalidCastException here.
            strProdType = CStr(value)
        End Set
    End Property

End Class
