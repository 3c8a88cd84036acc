' Holds per-instance working fields for the product form and checks the life-assured entry fields
' before the form can proceed. Validate_LA tests the fields in a fixed order and stops at the
' first failure, showing one message box captioned with the product name and returning False. It
' returns True only when every check passes. Dispose frees the designer component list before
' handing off to the base class.
Option Explicit On
Imports System.Data.SqlClient

Partial Public Class HealthProtector
    Inherits LAProducts.Product

#Region "Cls Variables"
    Dim validateCount As Int32 = 0
    Dim popUpCount As Int32 = 0
    Dim EbiInput As New EBIInputParameters
    Dim EbiTrad As New TradInputParameter
    Dim totalFirstPremiumMultiplier As Decimal = 1
    Dim objDB As New DBSQL
    ''' <summary>
    ''' VB array bounds are upper indexes, so sarrdbsql has two slots and dTermBenefit1 is a 5 by 2
    ''' grid.
    ''' </summary>
    Dim sarrdbsql(1) As String
    Dim strInsertDataSQL(4) As String
    Dim strDeleteExitingData(3) As String
    Dim dTermBenefit1(4, 1) As Double
    Dim dTotalWithdrawls(1) As Double
    Dim dTotalTopups(1) As Double
    Dim TransId As String
    Private Structure PSumAssuredMult
        Dim MultUWAge1 As String
        Dim MultUWAge2 As String
    End Structure

    Dim strProductCode As String = "T42"
    Dim StrProductName As String = "Health Protector"
    Dim decRiderPremWOS As Decimal
    Dim TotalWOSR1WOT As String
#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Owned components are released only on an explicit Dispose call, not from a finalizer.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Public Overrides Function Validate_LA() As Boolean
        ' The result starts True and any failing branch sets it False; the ElseIf chain reports
        ' only the first problem.
        Validate_LA = True

        If AppNo = "" Then
            MessageBox.Show("Please Enter the Application Number", StrProductName)
            Validate_LA = False
        ElseIf AppNo.Length < 8 Or AppNo.Length > 15 Then
            MessageBox.Show("Application Form Number Should Not Be Less than 8 Digits or Greater than 15 Digits", StrProductName)
            Validate_LA = False

        ElseIf MicrCode.Trim() <> "" And (MicrCode.StartsWith("0") Or MicrCode.Length <> 9) Then
            MessageBox.Show("MICR code should be of 9 characters and should not start with 0", StrProductName)
            Validate_LA = False
        ElseIf PinCode = "" Then
            MessageBox.Show("Please Enter the PinCode", StrProductName)
            Validate_LA = False
        ElseIf PinCode.StartsWith("0") Or PinCode.Length <> 6 Then
            MessageBox.Show("Pincode should be of 6 characters and should not start with 0", StrProductName)
            Validate_LA = False
        ElseIf TotalFPD = "" Then
            MessageBox.Show("Please Enter the Collected First Premium Deposit", StrProductName)
            Validate_LA = False
        ElseIf cmbLAAddressProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Address/Photo Proof ", StrProductName)
            Validate_LA = False
        ElseIf cmbLAIdentityProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Identity Proof ", StrProductName)
            Validate_LA = False
        ElseIf cmbLAIncomeProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Income Proof ", StrProductName)
            Validate_LA = False
        ElseIf cmbLAPayModeFPD.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Mode of Payment FPD", StrProductName)
            Validate_LA = False
        End If

    End Function


End Class
