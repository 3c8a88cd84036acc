Option Strict Off
Option Explicit On
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Math
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Partial Public Class ImmediateAnnuity
    Inherits LAProducts.Product
#Region "Declarations"
    ''' <summary>
    ''' Declared WithEvents so handlers in this class can attach with Handles clauses, which fail to
    ''' compile without it. Friend access means code elsewhere in the assembly can reach these
    ''' controls, so a rename may break callers outside this file.
    ''' </summary>
    Friend WithEvents lblFRDinfo5 As System.Windows.Forms.Label
    Friend WithEvents lblFRDCurrentAge As System.Windows.Forms.Label
    Friend WithEvents lblFRDAnnuityAmount As System.Windows.Forms.Label
    ''' <summary>
    ''' The spouse birth date comes from three separate lists, so the chosen day, month and year can
    ''' together form a date that does not exist.
    ''' </summary>
    Friend WithEvents cmbPODSPDay As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPODSPMonth As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPODSPYear As System.Windows.Forms.ComboBox
    Friend WithEvents txtPODSpouseAge As System.Windows.Forms.TextBox
    Friend WithEvents txtPODCurrentAge As System.Windows.Forms.TextBox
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
    Friend WithEvents txtPODAnnuityAmount As System.Windows.Forms.TextBox
    Friend WithEvents lblServiceTax As System.Windows.Forms.Label
    Friend WithEvents lblEduCess As System.Windows.Forms.Label
    Friend WithEvents lblTotalAmount As System.Windows.Forms.Label
    Friend WithEvents txtServiceTax As System.Windows.Forms.TextBox
    Friend WithEvents txtEduCess As System.Windows.Forms.TextBox
    Friend WithEvents txtTotalAmount As System.Windows.Forms.TextBox
    Friend WithEvents ChkPan As System.Windows.Forms.CheckBox
    Friend WithEvents chkFrm60 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkNRI As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Radio buttons exclude each other only within one container, so RdAnnuity and rdoPurchase
    ''' must share a parent for only one to stay checked.
    ''' </summary>
    Friend WithEvents GrpOption As System.Windows.Forms.GroupBox
    Friend WithEvents RdAnnuity As System.Windows.Forms.RadioButton
    Friend WithEvents rdoPurchase As System.Windows.Forms.RadioButton
#End Region

End Class
