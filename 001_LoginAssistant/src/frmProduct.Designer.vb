Partial Class frmProduct
    Inherits System.Windows.Forms.Form

    Dim protectplus As New LAProducts.ProtectPlus()
    Dim cn As New System.Data.OleDb.OleDbConnection()
    Dim dtResult As New System.Data.DataSet()
    Dim StrProductName As String = "Login Assistant"

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents picLogo As System.Windows.Forms.PictureBox
    Friend WithEvents cmbPDAgeProof As System.Windows.Forms.ComboBox
    Friend WithEvents txtPDCurrentAge As System.Windows.Forms.TextBox
    Friend WithEvents cmbPDGender As System.Windows.Forms.ComboBox
    Friend WithEvents txtPDLastName As System.Windows.Forms.TextBox
    Friend WithEvents txtPDFirstName As System.Windows.Forms.TextBox
    Friend WithEvents lblPDAgeProof As System.Windows.Forms.Label
    Friend WithEvents lblPDCurrentAge As System.Windows.Forms.Label
    Friend WithEvents lblPDGender As System.Windows.Forms.Label
    Friend WithEvents lblPDDOB As System.Windows.Forms.Label
    Friend WithEvents lblPDLastName As System.Windows.Forms.Label
    Friend WithEvents lblPDFirstName As System.Windows.Forms.Label
    Friend WithEvents GPPersonalDetails As System.Windows.Forms.GroupBox
    Friend WithEvents cmbProduct As System.Windows.Forms.ComboBox
    Friend WithEvents btnAddProduct As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnPrintInstaQuote As System.Windows.Forms.Button
    Friend WithEvents GPBelow As System.Windows.Forms.GroupBox
    Friend WithEvents chkPDStaff As System.Windows.Forms.CheckBox
    Friend WithEvents cmbPDMaritalStatus As System.Windows.Forms.ComboBox
    Friend WithEvents lblPDMaritalStatus As System.Windows.Forms.Label
    Friend WithEvents cmbPDDay As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPDMonth As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPDYear As System.Windows.Forms.ComboBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents btnCombo As System.Windows.Forms.Button
    Friend WithEvents chkCombo As System.Windows.Forms.CheckBox
    Friend WithEvents lblPDAgent As System.Windows.Forms.Label
    Friend WithEvents lblPDAnri As System.Windows.Forms.Label
    Friend WithEvents cmbPDNRI As System.Windows.Forms.ComboBox
    Friend WithEvents chkPDServiceTax As System.Windows.Forms.CheckBox
    Friend WithEvents chkPDDistanceMarket As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents gbECSdd As System.Windows.Forms.GroupBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents gbCreditCard As System.Windows.Forms.GroupBox
    Friend WithEvents lblPaymentMode As System.Windows.Forms.Label
End Class
