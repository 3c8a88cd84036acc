' Holds the construction and field state of the Life Stage Assure product form, a partial class
' derived from Product. The constructor runs InitializeComponent, and the WithEvents fields hold
' its Windows Forms controls. Dispose releases the components container and then hands off to the
' base Product. The private fields are visible to every part of this partial class: the fixed
' product code and name, SQL text arrays, a DBSQL instance, PDF page counters, and numeric arrays
' and percentages.
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html
Imports CrystalDecisions
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.CrystalReports.Engine

Partial Public Class LifeStageAssure
    Inherits Product

#Region " Web Form Designer Generated Code "

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' ReadOnly means only this initializer or a constructor can set these values, so each instance
    ''' keeps the same code and name.
    ''' </summary>
    Private ReadOnly strProductCode As String = "U54"
    Private ReadOnly StrProductName As String = "Life Stage Assure"

    'Added for reading excel(parameter)
    Dim LoadComplete As Boolean

    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets a method in any part of this partial class handle these controls' events
    ''' through a Handles clause.
    ''' </summary>
    Friend WithEvents lblPayModefpd As System.Windows.Forms.Label
    Friend WithEvents txtLACollectedFirstPremium As System.Windows.Forms.TextBox
    Friend WithEvents lblLACollectedFirstPremium As System.Windows.Forms.Label
    Friend WithEvents chkLAEBIProofProvided As System.Windows.Forms.CheckBox
    Friend WithEvents lblLAIncomeProof As System.Windows.Forms.Label
    Friend WithEvents lblLAMICRCode As System.Windows.Forms.Label
    Friend WithEvents lblLAPinCode As System.Windows.Forms.Label
    Friend WithEvents lblLAIdentityProof As System.Windows.Forms.Label
    Friend WithEvents lblLAAddressProof As System.Windows.Forms.Label
    Friend WithEvents lblLAApplicationNo As System.Windows.Forms.Label
    Friend WithEvents lblLAMain As System.Windows.Forms.Label
    Friend WithEvents btnGenerateEBI As System.Windows.Forms.Button
    Friend WithEvents btnGenerateQPE As System.Windows.Forms.Button
    Friend WithEvents lblPODTotalFirstPremium As System.Windows.Forms.Label

#End Region

#Region " Dispose: Clean up all the objects "
    ''' <summary>
    ''' The components container is released only when disposing is True. The base Dispose runs in
    ''' both cases, so Product's own cleanup is never skipped.
    ''' </summary>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
#End Region

#Region "Variables Initialization"

    ''' <summary>
    ''' Visual Basic array bounds are upper indices, so strSQL holds two entries (0 and 1),
    ''' strInsertDataSQL five, and strDeleteExitingData four.
    ''' </summary>
    Dim strSQL(1) As String
    Dim strInsertDataSQL(4) As String
    Dim strDeleteExitingData(3) As String
    ''' <summary>
    ''' Each form instance gets its own DBSQL object when its fields are initialized.
    ''' </summary>
    Dim objDB As New DBSQL
    ''Added for printing form and pdf

    Private PDFPageNo As Int32
    Private PDFMaxPageno As Int32
    'Added for LA 
    Private PercentOne As Double
    Private PercentTwo As Double

    'Added for reading excel(parameter)

    Private sName_LSA, sProductCode, lifecyclemode As String
    Private iIterations_LSA As Short
    Private iAge_LSA, iTerm_LSA As String
    Private iPPT_LSA, iTermStart_LSA, iTermEnd_LSA As Short
    Private iGender_LSA As Short
    Private dBonus_LSA As Double
    Private frequencymode As String
    Private dDeathBenefit_LSA, dInitialDeathBenefit_LSA As Double
    Private dPremiumAmount_LSA, dInitialPremiumAmount_LSA As Double
    Private dMaxPercent_LSA, dBalPercent_LSA, dProPercent_LSA, dPrePercent_LSA As Double
    Private dMultPercent_LFTS, dRichPercent_LFTS, dFBalPercent_LFTS As Double
    Private dFixedFMC As Double
    Private bIsLifeTime_LSA As Boolean
    Private dLifeCycleBasedFMC As Double
    ''' <summary>
    ''' These arrays are declared without sizes and stay Nothing until code sizes them with ReDim or
    ''' assigns an array to them.
    ''' </summary>
    Private dEBIof10_LSA(,) As Double
    Private dEBIof6_LSA(,) As String
    Private dTempEBI_LSA(,) As Double
    Dim dIRR() As Double
    ''' <summary>
    ''' dYield has a fixed size of two elements, indices 0 and 1, while dIRR has no size until it is
    ''' assigned.
    ''' </summary>
    Dim dYield(1) As Double

    Public bComplete As Boolean

    Private LifeCyclebasedFMC_LSA, LifeCyclebasedFMCLast3_LSA As Double

#End Region

End Class
