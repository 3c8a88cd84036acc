' Declares the state of a gifting product form that pairs two combo products: input and output
' parameter objects for illustrations, text builders for responses, product codes and SQL string
' arrays. SetLADetails copies the form's proof selections and client values into fields once per
' form, and a flag blocks later copies. The ShowDeleteButton property passes reads and writes
' straight through to blnShowDeleteButton.
#Region " Imports "
Imports System
Imports System.Drawing
Imports VB = Microsoft.VisualBasic
Imports System.Text
#End Region
Partial Public Class GrandParentGiftingSolutionConservative
    Inherits Product

#Region " Class Level Variables "
    Dim EbiInput_PinSup As New EBIInputParameters
    Dim EbiInput As New TradInputParameter
    ''' <summary>
    ''' With As New on a multi-name Dim, each name gets its own new StringBuilder, so appends to one
    ''' never show in another.
    ''' </summary>
    Dim EBIResponse, ComboInvesmentReturn, Illustration1, Illustration2, AnnutyGSIP, AnnutyPinsup, PremiumSummery As New StringBuilder

    Dim dSumAssured As Double = 0
    Dim loadCounter As Integer = 0
    Dim iPremMultiplyFactor As Integer = 1
    Dim intAPMultiplier As Integer = 1
    Dim ebiOutputImmAnnuty10, ebiOutputImmAnnuty6 As New TraditionalOutputParameters
    Dim ebiOutputImmAnnuty10_2, ebiOutputImmAnnuty6_2 As New TraditionalOutputParameters
#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

#Region " Properties and Methods defined for Governing the behavior of Child Products "

    ''' <summary>
    ''' The two sub-codes extend this base code with 01 and 02, one for each combo product named
    ''' below.
    ''' </summary>
    Private strProductCode As String = "BQ"
    Private strProduct1Code As String = "BQ01"
    Private strProduct2Code As String = "BQ02"
    Private StrProductName As String = "Grand Parent Gifting Solution – Conservative"

    Private strComboProductName1 As String = "IcareII"
    Private strComboProductName2 As String = "Savings Suraksha"

    Dim ebiInput4, ebiInput7 As New TradInputParameter
    Dim ebiInput2, ebiInput3 As New TradInputParameter
    Dim ebiInput5, ebiInput6 As New TradInputParameter
    Dim ebiOutput, ebiOutput1 As New TraditionalOutputParameters

    Dim ebiInputIA As New TradInputParameter
    Dim dNSAPCharges As Double = 0
    Dim objDB As New DBSQL

    ''' <summary>
    ''' VB bounds are upper indices, so these arrays hold 2, 5 and 4 strings.
    ''' </summary>
    Dim strSQL(1), strInsertDataSQL(4), strDeleteExitingData(3) As String
    Dim strResponse As StringBuilder = New StringBuilder()
    Dim strResponseIllustration, Fund_allocation As New StringBuilder

    Public Property ShowDeleteButton()
        Get
            Return blnShowDeleteButton
        End Get
        Set(ByVal Value)
            blnShowDeleteButton = Value
        End Set
    End Property

#End Region


#Region "Sub to fill la details "
    Public Sub SetLADetails()

        ' Only the first call copies values; later calls change nothing until blnSetData is set
        ' back to False.
        If blnSetData = False Then
            strApplicationNumber = AppNo  'Client  
            ' SelectedIndex is -1 when no proof is chosen, so that value is stored as is.
            intAddressOrPhotoProof = cmbLAAddressProof.SelectedIndex  'Client      
            intIdentityProof = cmbLAIdentityProof.SelectedIndex  'Client      
            intIncomeProof = cmbLAIncomeProof.SelectedIndex  'Client      
            blnEBIProof = IsSignedBI   ''EBI Proof
            strMICRCode = MicrCode  'Client    
            strPINCode = PinCode  'Client    
            blnHTWT = IsHtWtSubmitted  'Client    
            blnNominee = IsNomPropAppointee  'Client   
            blnSetData = True
        End If

    End Sub
#End Region


End Class
