Option Explicit On 

Imports System.Data.SqlClient
Imports System.Drawing.Printing

Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html


Partial Public Class FutureSecure
    Inherits LAProducts.Product

#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.GPSNP = New System.Windows.Forms.GroupBox
        Me.ChkPan = New System.Windows.Forms.CheckBox
        Me.ChkNRI = New System.Windows.Forms.CheckBox
        Me.chkFrm60 = New System.Windows.Forms.CheckBox
        Me.cmbSalesChannel = New System.Windows.Forms.ComboBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.txtSnPPremInst = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtTotFirstPrem = New System.Windows.Forms.TextBox
        Me.txtInterestAmt = New System.Windows.Forms.TextBox
        Me.txtSTAndEduCess = New System.Windows.Forms.TextBox
        Me.txtPremArrear = New System.Windows.Forms.TextBox
        Me.txtEduCess = New System.Windows.Forms.TextBox
        Me.txtServiceTax = New System.Windows.Forms.TextBox
        Me.txtPremInst = New System.Windows.Forms.TextBox
        Me.txtNSAP = New System.Windows.Forms.TextBox
        Me.txtCIR = New System.Windows.Forms.TextBox
        Me.txtABRRider = New System.Windows.Forms.TextBox
        Me.txtADBRRider = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblPODECSCity = New System.Windows.Forms.Label
        Me.cmbPODECSCity = New System.Windows.Forms.ComboBox
        Me.cmbLAPayModeFPD = New System.Windows.Forms.ComboBox
        Me.lblPayModefpd = New System.Windows.Forms.Label
        Me.txtLACollectedFirstPremium = New System.Windows.Forms.TextBox
        Me.lblLACollectedFirstPremium = New System.Windows.Forms.Label
        Me.chkLAEBIProofProvided = New System.Windows.Forms.CheckBox
        Me.btnDelete = New System.Windows.Forms.Button
        Me.cmbLAIncomeProof = New System.Windows.Forms.ComboBox
        Me.lblLAIncomeProof = New System.Windows.Forms.Label
        Me.txtLAMICRCode = New System.Windows.Forms.TextBox
        Me.txtLAPinCode = New System.Windows.Forms.TextBox
        Me.cmbLAIdentityProof = New System.Windows.Forms.ComboBox
        Me.cmbLAAddressProof = New System.Windows.Forms.ComboBox
        Me.txtLAApplicationNo = New System.Windows.Forms.TextBox
        Me.chkLANomProposerAppointee = New System.Windows.Forms.CheckBox
        Me.chkLAHtWt = New System.Windows.Forms.CheckBox
        Me.lblLAMICRCode = New System.Windows.Forms.Label
        Me.lblLAPinCode = New System.Windows.Forms.Label
        Me.lblLAIdentityProof = New System.Windows.Forms.Label
        Me.lblLAAddressProof = New System.Windows.Forms.Label
        Me.lblLAApplicationNo = New System.Windows.Forms.Label
        Me.lblLAMain = New System.Windows.Forms.Label
        Me.cmbPODPCYear = New System.Windows.Forms.ComboBox
        Me.cmbPODPCMonth = New System.Windows.Forms.ComboBox
        Me.cmbPODPCDay = New System.Windows.Forms.ComboBox
        Me.txtPODSumAssured = New System.Windows.Forms.TextBox
        Me.lblPODPolicyDate = New System.Windows.Forms.Label
        Me.lblPODSumAssured = New System.Windows.Forms.Label
        Me.cmbPODTermofIllustration = New System.Windows.Forms.ComboBox
        Me.cmbPODPaymentMode = New System.Windows.Forms.ComboBox
        Me.lblPODTermofIllustration = New System.Windows.Forms.Label
        Me.lblPODPaymentMode = New System.Windows.Forms.Label
        Me.lblFRDinfo4 = New System.Windows.Forms.Label
        Me.txtFRDRiderCoverageAge4 = New System.Windows.Forms.TextBox
        Me.txtFRDRiderCoverageAge3 = New System.Windows.Forms.TextBox
        Me.txtFRDRiderCoverageAge2 = New System.Windows.Forms.TextBox
        Me.txtFRDRiderCoverageAge1 = New System.Windows.Forms.TextBox
        Me.chkFRDRider4 = New System.Windows.Forms.CheckBox
        Me.chkFRDRider3 = New System.Windows.Forms.CheckBox
        Me.chkFRDRider2 = New System.Windows.Forms.CheckBox
        Me.chkFRDRider1 = New System.Windows.Forms.CheckBox
        Me.lblFRDinfo3 = New System.Windows.Forms.Label
        Me.txtFRDRiderCoverageTerm4 = New System.Windows.Forms.TextBox
        Me.txtFRDRiderCoverageTerm3 = New System.Windows.Forms.TextBox
        Me.txtFRDRiderCoverageTerm2 = New System.Windows.Forms.TextBox
        Me.txtFRDRiderCoverageTerm1 = New System.Windows.Forms.TextBox
        Me.lblFRDinfo2 = New System.Windows.Forms.Label
        Me.txtFRDRiderSumAssured4 = New System.Windows.Forms.TextBox
        Me.txtFRDRiderSumAssured3 = New System.Windows.Forms.TextBox
        Me.txtFRDRiderSumAssured2 = New System.Windows.Forms.TextBox
        Me.txtFRDRiderSumAssured1 = New System.Windows.Forms.TextBox
        Me.lblFRDinfo1 = New System.Windows.Forms.Label
        Me.btnGenerateEBI = New System.Windows.Forms.Button
        Me.btnGenerateQPE = New System.Windows.Forms.Button
        Me.lblPODInfoMain = New System.Windows.Forms.Label
        Me.lblInfo = New System.Windows.Forms.Label
        Me.GPSNP.SuspendLayout()
        Me.SuspendLayout()
        '
        'GPSNP
        '
        Me.GPSNP.BackColor = System.Drawing.Color.White
        Me.GPSNP.Controls.Add(Me.ChkPan)
        Me.GPSNP.Controls.Add(Me.ChkNRI)
        Me.GPSNP.Controls.Add(Me.chkFrm60)
        Me.GPSNP.Controls.Add(Me.cmbSalesChannel)
        Me.GPSNP.Controls.Add(Me.Label10)
        Me.GPSNP.Controls.Add(Me.txtSnPPremInst)
        Me.GPSNP.Controls.Add(Me.Label9)
        Me.GPSNP.Controls.Add(Me.Label8)
        Me.GPSNP.Controls.Add(Me.Label7)
        Me.GPSNP.Controls.Add(Me.Label6)
        Me.GPSNP.Controls.Add(Me.Label5)
        Me.GPSNP.Controls.Add(Me.Label4)
        Me.GPSNP.Controls.Add(Me.Label3)
        Me.GPSNP.Controls.Add(Me.Label2)
        Me.GPSNP.Controls.Add(Me.txtTotFirstPrem)
        Me.GPSNP.Controls.Add(Me.txtInterestAmt)
        Me.GPSNP.Controls.Add(Me.txtSTAndEduCess)
        Me.GPSNP.Controls.Add(Me.txtPremArrear)
        Me.GPSNP.Controls.Add(Me.txtEduCess)
        Me.GPSNP.Controls.Add(Me.txtServiceTax)
        Me.GPSNP.Controls.Add(Me.txtPremInst)
        Me.GPSNP.Controls.Add(Me.txtNSAP)
        Me.GPSNP.Controls.Add(Me.txtCIR)
        Me.GPSNP.Controls.Add(Me.txtABRRider)
        Me.GPSNP.Controls.Add(Me.txtADBRRider)
        Me.GPSNP.Controls.Add(Me.Label1)
        Me.GPSNP.Controls.Add(Me.lblPODECSCity)
        Me.GPSNP.Controls.Add(Me.cmbPODECSCity)
        Me.GPSNP.Controls.Add(Me.cmbLAPayModeFPD)
        Me.GPSNP.Controls.Add(Me.lblPayModefpd)
        Me.GPSNP.Controls.Add(Me.txtLACollectedFirstPremium)
        Me.GPSNP.Controls.Add(Me.lblLACollectedFirstPremium)
        Me.GPSNP.Controls.Add(Me.chkLAEBIProofProvided)
        Me.GPSNP.Controls.Add(Me.btnDelete)
        Me.GPSNP.Controls.Add(Me.cmbLAIncomeProof)
        Me.GPSNP.Controls.Add(Me.lblLAIncomeProof)
        Me.GPSNP.Controls.Add(Me.txtLAMICRCode)
        Me.GPSNP.Controls.Add(Me.txtLAPinCode)
        Me.GPSNP.Controls.Add(Me.cmbLAIdentityProof)
        Me.GPSNP.Controls.Add(Me.cmbLAAddressProof)
        Me.GPSNP.Controls.Add(Me.txtLAApplicationNo)
        Me.GPSNP.Controls.Add(Me.chkLANomProposerAppointee)
        Me.GPSNP.Controls.Add(Me.chkLAHtWt)
        Me.GPSNP.Controls.Add(Me.lblLAMICRCode)
        Me.GPSNP.Controls.Add(Me.lblLAPinCode)
        Me.GPSNP.Controls.Add(Me.lblLAIdentityProof)
        Me.GPSNP.Controls.Add(Me.lblLAAddressProof)
        Me.GPSNP.Controls.Add(Me.lblLAApplicationNo)
        Me.GPSNP.Controls.Add(Me.lblLAMain)
        Me.GPSNP.Controls.Add(Me.cmbPODPCYear)
        Me.GPSNP.Controls.Add(Me.cmbPODPCMonth)
        Me.GPSNP.Controls.Add(Me.cmbPODPCDay)
        Me.GPSNP.Controls.Add(Me.txtPODSumAssured)
        Me.GPSNP.Controls.Add(Me.lblPODPolicyDate)
        Me.GPSNP.Controls.Add(Me.lblPODSumAssured)
        Me.GPSNP.Controls.Add(Me.cmbPODTermofIllustration)
        Me.GPSNP.Controls.Add(Me.cmbPODPaymentMode)
        Me.GPSNP.Controls.Add(Me.lblPODTermofIllustration)
        Me.GPSNP.Controls.Add(Me.lblPODPaymentMode)
        Me.GPSNP.Controls.Add(Me.lblFRDinfo4)
        Me.GPSNP.Controls.Add(Me.txtFRDRiderCoverageAge4)
        Me.GPSNP.Controls.Add(Me.txtFRDRiderCoverageAge3)
        Me.GPSNP.Controls.Add(Me.txtFRDRiderCoverageAge2)
        Me.GPSNP.Controls.Add(Me.txtFRDRiderCoverageAge1)
        Me.GPSNP.Controls.Add(Me.chkFRDRider4)
        Me.GPSNP.Controls.Add(Me.chkFRDRider3)
        Me.GPSNP.Controls.Add(Me.chkFRDRider2)
        Me.GPSNP.Controls.Add(Me.chkFRDRider1)
        Me.GPSNP.Controls.Add(Me.lblFRDinfo3)
        Me.GPSNP.Controls.Add(Me.txtFRDRiderCoverageTerm4)
        Me.GPSNP.Controls.Add(Me.txtFRDRiderCoverageTerm3)
        Me.GPSNP.Controls.Add(Me.txtFRDRiderCoverageTerm2)
        Me.GPSNP.Controls.Add(Me.txtFRDRiderCoverageTerm1)
        Me.GPSNP.Controls.Add(Me.lblFRDinfo2)
        Me.GPSNP.Controls.Add(Me.txtFRDRiderSumAssured4)
        Me.GPSNP.Controls.Add(Me.txtFRDRiderSumAssured3)
        Me.GPSNP.Controls.Add(Me.txtFRDRiderSumAssured2)
        Me.GPSNP.Controls.Add(Me.txtFRDRiderSumAssured1)
        Me.GPSNP.Controls.Add(Me.lblFRDinfo1)
        Me.GPSNP.Controls.Add(Me.btnGenerateEBI)
        Me.GPSNP.Controls.Add(Me.btnGenerateQPE)
        Me.GPSNP.Controls.Add(Me.lblPODInfoMain)
        Me.GPSNP.Controls.Add(Me.lblInfo)
        Me.GPSNP.Location = New System.Drawing.Point(6, 11)
        Me.GPSNP.Name = "GPSNP"
        Me.GPSNP.Size = New System.Drawing.Size(764, 637)
        Me.GPSNP.TabIndex = 1
        Me.GPSNP.TabStop = False
        '
        'ChkPan
        '
        Me.ChkPan.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.ChkPan.Enabled = False
        Me.ChkPan.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkPan.Location = New System.Drawing.Point(384, 608)
        Me.ChkPan.Name = "ChkPan"
        Me.ChkPan.Size = New System.Drawing.Size(96, 15)
        Me.ChkPan.TabIndex = 56
        Me.ChkPan.Text = "PAN"
        '
        'ChkNRI
        '
        Me.ChkNRI.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.ChkNRI.Enabled = False
        Me.ChkNRI.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkNRI.Location = New System.Drawing.Point(598, 608)
        Me.ChkNRI.Name = "ChkNRI"
        Me.ChkNRI.Size = New System.Drawing.Size(162, 15)
        Me.ChkNRI.TabIndex = 56
        Me.ChkNRI.Text = "PAN Declaration (for NRI’s)"
        '
        'chkFrm60
        '
        Me.chkFrm60.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkFrm60.Enabled = False
        Me.chkFrm60.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFrm60.Location = New System.Drawing.Point(496, 608)
        Me.chkFrm60.Name = "chkFrm60"
        Me.chkFrm60.Size = New System.Drawing.Size(88, 15)
        Me.chkFrm60.TabIndex = 57
        Me.chkFrm60.Text = "FORM60/61"
        '
        'cmbSalesChannel
        '
        Me.cmbSalesChannel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSalesChannel.Items.AddRange(New Object() {"Proprietary", "Agency", "CA and Brokers"})
        Me.cmbSalesChannel.Location = New System.Drawing.Point(160, 80)
        Me.cmbSalesChannel.Name = "cmbSalesChannel"
        Me.cmbSalesChannel.Size = New System.Drawing.Size(152, 21)
        Me.cmbSalesChannel.TabIndex = 121
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.White
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(10, 80)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(80, 20)
        Me.Label10.TabIndex = 122
        Me.Label10.Text = "Sales Channel"
        '
        'txtSnPPremInst
        '
        Me.txtSnPPremInst.Enabled = False
        Me.txtSnPPremInst.Location = New System.Drawing.Point(458, 206)
        Me.txtSnPPremInst.Name = "txtSnPPremInst"
        Me.txtSnPPremInst.ReadOnly = True
        Me.txtSnPPremInst.Size = New System.Drawing.Size(92, 20)
        Me.txtSnPPremInst.TabIndex = 119
        Me.txtSnPPremInst.TabStop = False
        Me.txtSnPPremInst.Text = "0"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(316, 384)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(140, 20)
        Me.Label9.TabIndex = 118
        Me.Label9.Text = "Premium Arrear"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(316, 450)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(140, 20)
        Me.Label8.TabIndex = 117
        Me.Label8.Text = "Total First Premium"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(316, 428)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(140, 20)
        Me.Label7.TabIndex = 116
        Me.Label7.Text = "Interest Amt."
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(316, 406)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(140, 20)
        Me.Label6.TabIndex = 115
        Me.Label6.Text = "ST and  " & Product.labelCess & " Arrears"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(316, 362)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(140, 20)
        Me.Label5.TabIndex = 114
        Me.Label5.Text = Product.labelCess
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(316, 340)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(140, 20)
        Me.Label4.TabIndex = 113
        Me.Label4.Text = "Service Tax"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(316, 318)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(140, 20)
        Me.Label3.TabIndex = 112
        Me.Label3.Text = "Premium Installment"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(316, 296)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(140, 20)
        Me.Label2.TabIndex = 111
        Me.Label2.Text = "Non-Std. Age Proof  Extra"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtTotFirstPrem
        '
        Me.txtTotFirstPrem.Enabled = False
        Me.txtTotFirstPrem.Location = New System.Drawing.Point(458, 448)
        Me.txtTotFirstPrem.Name = "txtTotFirstPrem"
        Me.txtTotFirstPrem.ReadOnly = True
        Me.txtTotFirstPrem.Size = New System.Drawing.Size(92, 20)
        Me.txtTotFirstPrem.TabIndex = 110
        Me.txtTotFirstPrem.TabStop = False
        Me.txtTotFirstPrem.Text = "0"
        '
        'txtInterestAmt
        '
        Me.txtInterestAmt.Enabled = False
        Me.txtInterestAmt.Location = New System.Drawing.Point(458, 426)
        Me.txtInterestAmt.Name = "txtInterestAmt"
        Me.txtInterestAmt.ReadOnly = True
        Me.txtInterestAmt.Size = New System.Drawing.Size(92, 20)
        Me.txtInterestAmt.TabIndex = 109
        Me.txtInterestAmt.TabStop = False
        Me.txtInterestAmt.Text = "0"
        '
        'txtSTAndEduCess
        '
        Me.txtSTAndEduCess.Enabled = False
        Me.txtSTAndEduCess.Location = New System.Drawing.Point(458, 404)
        Me.txtSTAndEduCess.Name = "txtSTAndEduCess"
        Me.txtSTAndEduCess.ReadOnly = True
        Me.txtSTAndEduCess.Size = New System.Drawing.Size(92, 20)
        Me.txtSTAndEduCess.TabIndex = 108
        Me.txtSTAndEduCess.TabStop = False
        Me.txtSTAndEduCess.Text = "0"
        '
        'txtPremArrear
        '
        Me.txtPremArrear.Enabled = False
        Me.txtPremArrear.Location = New System.Drawing.Point(458, 382)
        Me.txtPremArrear.Name = "txtPremArrear"
        Me.txtPremArrear.ReadOnly = True
        Me.txtPremArrear.Size = New System.Drawing.Size(92, 20)
        Me.txtPremArrear.TabIndex = 107
        Me.txtPremArrear.TabStop = False
        Me.txtPremArrear.Text = "0"
        '
        'txtEduCess
        '
        Me.txtEduCess.Enabled = False
        Me.txtEduCess.Location = New System.Drawing.Point(458, 360)
        Me.txtEduCess.Name = "txtEduCess"
        Me.txtEduCess.ReadOnly = True
        Me.txtEduCess.Size = New System.Drawing.Size(92, 20)
        Me.txtEduCess.TabIndex = 106
        Me.txtEduCess.TabStop = False
        Me.txtEduCess.Text = "0"
        '
        'txtServiceTax
        '
        Me.txtServiceTax.Enabled = False
        Me.txtServiceTax.Location = New System.Drawing.Point(458, 338)
        Me.txtServiceTax.Name = "txtServiceTax"
        Me.txtServiceTax.ReadOnly = True
        Me.txtServiceTax.Size = New System.Drawing.Size(92, 20)
        Me.txtServiceTax.TabIndex = 105
        Me.txtServiceTax.TabStop = False
        Me.txtServiceTax.Text = "0"
        '
        'txtPremInst
        '
        Me.txtPremInst.Enabled = False
        Me.txtPremInst.Location = New System.Drawing.Point(458, 316)
        Me.txtPremInst.Name = "txtPremInst"
        Me.txtPremInst.ReadOnly = True
        Me.txtPremInst.Size = New System.Drawing.Size(92, 20)
        Me.txtPremInst.TabIndex = 104
        Me.txtPremInst.TabStop = False
        Me.txtPremInst.Text = "0"
        '
        'txtNSAP
        '
        Me.txtNSAP.Enabled = False
        Me.txtNSAP.Location = New System.Drawing.Point(458, 294)
        Me.txtNSAP.Name = "txtNSAP"
        Me.txtNSAP.ReadOnly = True
        Me.txtNSAP.Size = New System.Drawing.Size(92, 20)
        Me.txtNSAP.TabIndex = 103
        Me.txtNSAP.TabStop = False
        Me.txtNSAP.Text = "0"
        '
        'txtCIR
        '
        Me.txtCIR.Enabled = False
        Me.txtCIR.Location = New System.Drawing.Point(458, 272)
        Me.txtCIR.Name = "txtCIR"
        Me.txtCIR.ReadOnly = True
        Me.txtCIR.Size = New System.Drawing.Size(92, 20)
        Me.txtCIR.TabIndex = 102
        Me.txtCIR.TabStop = False
        Me.txtCIR.Text = "0"
        '
        'txtABRRider
        '
        Me.txtABRRider.Enabled = False
        Me.txtABRRider.Location = New System.Drawing.Point(458, 250)
        Me.txtABRRider.Name = "txtABRRider"
        Me.txtABRRider.ReadOnly = True
        Me.txtABRRider.Size = New System.Drawing.Size(92, 20)
        Me.txtABRRider.TabIndex = 101
        Me.txtABRRider.TabStop = False
        Me.txtABRRider.Text = "0"
        '
        'txtADBRRider
        '
        Me.txtADBRRider.Enabled = False
        Me.txtADBRRider.Location = New System.Drawing.Point(458, 228)
        Me.txtADBRRider.Name = "txtADBRRider"
        Me.txtADBRRider.ReadOnly = True
        Me.txtADBRRider.Size = New System.Drawing.Size(92, 20)
        Me.txtADBRRider.TabIndex = 100
        Me.txtADBRRider.TabStop = False
        Me.txtADBRRider.Text = "0"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.White
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(460, 174)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(90, iRowsPerPage_FS)
        Me.Label1.TabIndex = 99
        Me.Label1.Text = "Premium Installment"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPODECSCity
        '
        Me.lblPODECSCity.BackColor = System.Drawing.Color.White
        Me.lblPODECSCity.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODECSCity.Location = New System.Drawing.Point(320, 104)
        Me.lblPODECSCity.Name = "lblPODECSCity"
        Me.lblPODECSCity.Size = New System.Drawing.Size(146, 20)
        Me.lblPODECSCity.TabIndex = 4
        Me.lblPODECSCity.Text = "ECS City"
        Me.lblPODECSCity.Visible = False
        '
        'cmbPODECSCity
        '
        Me.cmbPODECSCity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODECSCity.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPODECSCity.ItemHeight = 13
        Me.cmbPODECSCity.Location = New System.Drawing.Point(472, 104)
        Me.cmbPODECSCity.Name = "cmbPODECSCity"
        Me.cmbPODECSCity.Size = New System.Drawing.Size(148, 21)
        Me.cmbPODECSCity.TabIndex = 5
        Me.cmbPODECSCity.Visible = False
        '
        'cmbLAPayModeFPD
        '
        Me.cmbLAPayModeFPD.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAPayModeFPD.Location = New System.Drawing.Point(496, 574)
        Me.cmbLAPayModeFPD.Name = "cmbLAPayModeFPD"
        Me.cmbLAPayModeFPD.Size = New System.Drawing.Size(100, 21)
        Me.cmbLAPayModeFPD.TabIndex = 52
        '
        'lblPayModefpd
        '
        Me.lblPayModefpd.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblPayModefpd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPayModefpd.Location = New System.Drawing.Point(324, 578)
        Me.lblPayModefpd.Name = "lblPayModefpd"
        Me.lblPayModefpd.Size = New System.Drawing.Size(166, 14)
        Me.lblPayModefpd.TabIndex = 51
        Me.lblPayModefpd.Text = "Mode of First Premium Payment"
        '
        'txtLACollectedFirstPremium
        '
        Me.txtLACollectedFirstPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtLACollectedFirstPremium.Location = New System.Drawing.Point(220, 574)
        Me.txtLACollectedFirstPremium.MaxLength = 10
        Me.txtLACollectedFirstPremium.Name = "txtLACollectedFirstPremium"
        Me.txtLACollectedFirstPremium.Size = New System.Drawing.Size(98, 20)
        Me.txtLACollectedFirstPremium.TabIndex = 50
        TotalFPD = ""
        '
        'lblLACollectedFirstPremium
        '
        Me.lblLACollectedFirstPremium.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLACollectedFirstPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLACollectedFirstPremium.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblLACollectedFirstPremium.Location = New System.Drawing.Point(92, 570)
        Me.lblLACollectedFirstPremium.Name = "lblLACollectedFirstPremium"
        Me.lblLACollectedFirstPremium.Size = New System.Drawing.Size(126, 26)
        Me.lblLACollectedFirstPremium.TabIndex = 49
        Me.lblLACollectedFirstPremium.Text = "Collected Product First Premium Deposit"
        '
        'chkLAEBIProofProvided
        '
        Me.chkLAEBIProofProvided.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkLAEBIProofProvided.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLAEBIProofProvided.Location = New System.Drawing.Point(598, 548)
        Me.chkLAEBIProofProvided.Name = "chkLAEBIProofProvided"
        Me.chkLAEBIProofProvided.Size = New System.Drawing.Size(164, 16)
        Me.chkLAEBIProofProvided.TabIndex = 53
        Me.chkLAEBIProofProvided.Text = "Signed BI Provided"
        '
        'btnDelete
        '
        Me.btnDelete.BackColor = System.Drawing.Color.Gray
        Me.btnDelete.Location = New System.Drawing.Point(8, 576)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(68, 22)
        Me.btnDelete.TabIndex = 56
        Me.btnDelete.Text = "Delete"
        '
        'cmbLAIncomeProof
        '
        Me.cmbLAIncomeProof.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAIncomeProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLAIncomeProof.ItemHeight = 13
        Me.cmbLAIncomeProof.Items.AddRange(New Object() {"Yes", "No"})
        Me.cmbLAIncomeProof.Location = New System.Drawing.Point(80, 546)
        Me.cmbLAIncomeProof.Name = "cmbLAIncomeProof"
        Me.cmbLAIncomeProof.Size = New System.Drawing.Size(160, 21)
        Me.cmbLAIncomeProof.TabIndex = 44
        '
        'lblLAIncomeProof
        '
        Me.lblLAIncomeProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAIncomeProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAIncomeProof.Location = New System.Drawing.Point(8, 548)
        Me.lblLAIncomeProof.Name = "lblLAIncomeProof"
        Me.lblLAIncomeProof.Size = New System.Drawing.Size(72, 16)
        Me.lblLAIncomeProof.TabIndex = 43
        Me.lblLAIncomeProof.Text = "Income Proof"
        '
        'txtLAMICRCode
        '
        Me.txtLAMICRCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLAMICRCode.Location = New System.Drawing.Point(406, 550)
        Me.txtLAMICRCode.MaxLength = 9
        Me.txtLAMICRCode.Name = "txtLAMICRCode"
        Me.txtLAMICRCode.Size = New System.Drawing.Size(77, 20)
        Me.txtLAMICRCode.TabIndex = 46
        MicrCode = ""
        '
        'txtLAPinCode
        '
        Me.txtLAPinCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLAPinCode.Location = New System.Drawing.Point(546, 550)
        Me.txtLAPinCode.MaxLength = 6
        Me.txtLAPinCode.Name = "txtLAPinCode"
        Me.txtLAPinCode.Size = New System.Drawing.Size(46, 20)
        Me.txtLAPinCode.TabIndex = 48
        PinCode = ""
        '
        'cmbLAIdentityProof
        '
        Me.cmbLAIdentityProof.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAIdentityProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLAIdentityProof.ItemHeight = 13
        Me.cmbLAIdentityProof.Items.AddRange(New Object() {"Yes", "No"})
        Me.cmbLAIdentityProof.Location = New System.Drawing.Point(532, 524)
        Me.cmbLAIdentityProof.Name = "cmbLAIdentityProof"
        Me.cmbLAIdentityProof.Size = New System.Drawing.Size(220, 21)
        Me.cmbLAIdentityProof.TabIndex = 42
        '
        'cmbLAAddressProof
        '
        Me.cmbLAAddressProof.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAAddressProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLAAddressProof.ItemHeight = 13
        Me.cmbLAAddressProof.Items.AddRange(New Object() {"Yes", "No"})
        Me.cmbLAAddressProof.Location = New System.Drawing.Point(290, 524)
        Me.cmbLAAddressProof.Name = "cmbLAAddressProof"
        Me.cmbLAAddressProof.Size = New System.Drawing.Size(170, 21)
        Me.cmbLAAddressProof.TabIndex = 40
        '
        'txtLAApplicationNo
        '
        Me.txtLAApplicationNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLAApplicationNo.Location = New System.Drawing.Point(116, 524)
        Me.txtLAApplicationNo.MaxLength = 15
        Me.txtLAApplicationNo.Name = "txtLAApplicationNo"
        Me.txtLAApplicationNo.Size = New System.Drawing.Size(62, 20)
        Me.txtLAApplicationNo.TabIndex = 38
        AppNo = ""
        '
        'chkLANomProposerAppointee
        '
        Me.chkLANomProposerAppointee.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkLANomProposerAppointee.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLANomProposerAppointee.Location = New System.Drawing.Point(598, 584)
        Me.chkLANomProposerAppointee.Name = "chkLANomProposerAppointee"
        Me.chkLANomProposerAppointee.Size = New System.Drawing.Size(164, 16)
        Me.chkLANomProposerAppointee.TabIndex = 55
        Me.chkLANomProposerAppointee.Text = "Nom / Proposer / Appointee"
        '
        'chkLAHtWt
        '
        Me.chkLAHtWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkLAHtWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLAHtWt.Location = New System.Drawing.Point(598, 566)
        Me.chkLAHtWt.Name = "chkLAHtWt"
        Me.chkLAHtWt.Size = New System.Drawing.Size(164, 16)
        Me.chkLAHtWt.TabIndex = 54
        Me.chkLAHtWt.Text = "Ht / Wt & Med Qs Answered"
        '
        'lblLAMICRCode
        '
        Me.lblLAMICRCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAMICRCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAMICRCode.Location = New System.Drawing.Point(242, 552)
        Me.lblLAMICRCode.Name = "lblLAMICRCode"
        Me.lblLAMICRCode.Size = New System.Drawing.Size(162, 14)
        Me.lblLAMICRCode.TabIndex = 45
        Me.lblLAMICRCode.Text = "MICR Code from ECS Mandate"
        '
        'lblLAPinCode
        '
        Me.lblLAPinCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAPinCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAPinCode.Location = New System.Drawing.Point(492, 550)
        Me.lblLAPinCode.Name = "lblLAPinCode"
        Me.lblLAPinCode.Size = New System.Drawing.Size(52, 16)
        Me.lblLAPinCode.TabIndex = 47
        Me.lblLAPinCode.Text = "Pin Code"
        '
        'lblLAIdentityProof
        '
        Me.lblLAIdentityProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAIdentityProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAIdentityProof.Location = New System.Drawing.Point(464, 524)
        Me.lblLAIdentityProof.Name = "lblLAIdentityProof"
        Me.lblLAIdentityProof.Size = New System.Drawing.Size(72, 16)
        Me.lblLAIdentityProof.TabIndex = 41
        Me.lblLAIdentityProof.Text = "Identity Proof"
        '
        'lblLAAddressProof
        '
        Me.lblLAAddressProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAAddressProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAAddressProof.Location = New System.Drawing.Point(180, 524)
        Me.lblLAAddressProof.Name = "lblLAAddressProof"
        Me.lblLAAddressProof.Size = New System.Drawing.Size(110, 14)
        Me.lblLAAddressProof.TabIndex = 39
        Me.lblLAAddressProof.Text = "Address/Photo Proof"
        '
        'lblLAApplicationNo
        '
        Me.lblLAApplicationNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAApplicationNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAApplicationNo.Location = New System.Drawing.Point(8, 524)
        Me.lblLAApplicationNo.Name = "lblLAApplicationNo"
        Me.lblLAApplicationNo.Size = New System.Drawing.Size(112, 18)
        Me.lblLAApplicationNo.TabIndex = 37
        Me.lblLAApplicationNo.Text = "Application Form No."
        '
        'lblLAMain
        '
        Me.lblLAMain.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAMain.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAMain.ForeColor = System.Drawing.Color.Black
        Me.lblLAMain.Location = New System.Drawing.Point(8, 502)
        Me.lblLAMain.Name = "lblLAMain"
        Me.lblLAMain.Size = New System.Drawing.Size(754, 130)
        Me.lblLAMain.TabIndex = 36
        Me.lblLAMain.Text = "Please Enter Additional Fields for Login Assistant (To be filled up by Advisors/F" & _
            "SCs/UMs)"
        '
        'cmbPODPCYear
        '
        Me.cmbPODPCYear.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODPCYear.Location = New System.Drawing.Point(252, 126)
        Me.cmbPODPCYear.Name = "cmbPODPCYear"
        Me.cmbPODPCYear.Size = New System.Drawing.Size(56, 21)
        Me.cmbPODPCYear.TabIndex = 11
        '
        'cmbPODPCMonth
        '
        Me.cmbPODPCMonth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODPCMonth.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12"})
        Me.cmbPODPCMonth.Location = New System.Drawing.Point(208, 126)
        Me.cmbPODPCMonth.Name = "cmbPODPCMonth"
        Me.cmbPODPCMonth.Size = New System.Drawing.Size(44, 21)
        Me.cmbPODPCMonth.TabIndex = 10
        '
        'cmbPODPCDay
        '
        Me.cmbPODPCDay.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Dim dayItems As Object() = New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30", Nothing}
        dayItems(iRowsPerPage_FS) = "31"
        Me.cmbPODPCDay.Items.AddRange(dayItems)
        Me.cmbPODPCDay.Location = New System.Drawing.Point(160, 126)
        Me.cmbPODPCDay.Name = "cmbPODPCDay"
        Me.cmbPODPCDay.Size = New System.Drawing.Size(48, 21)
        Me.cmbPODPCDay.TabIndex = 9
        '
        'txtPODSumAssured
        '
        Me.txtPODSumAssured.Location = New System.Drawing.Point(160, 104)
        Me.txtPODSumAssured.MaxLength = 8
        Me.txtPODSumAssured.Name = "txtPODSumAssured"
        Me.txtPODSumAssured.Size = New System.Drawing.Size(146, 20)
        Me.txtPODSumAssured.TabIndex = 7
        Me.txtPODSumAssured.Text = ""
        '
        'lblPODPolicyDate
        '
        Me.lblPODPolicyDate.Location = New System.Drawing.Point(10, 128)
        Me.lblPODPolicyDate.Name = "lblPODPolicyDate"
        Me.lblPODPolicyDate.Size = New System.Drawing.Size(148, 20)
        Me.lblPODPolicyDate.TabIndex = 8
        Me.lblPODPolicyDate.Text = "Policy Commencement Date"
        '
        'lblPODSumAssured
        '
        Me.lblPODSumAssured.Location = New System.Drawing.Point(10, 106)
        Me.lblPODSumAssured.Name = "lblPODSumAssured"
        Me.lblPODSumAssured.Size = New System.Drawing.Size(148, 20)
        Me.lblPODSumAssured.TabIndex = 6
        Me.lblPODSumAssured.Text = "Sum Assured"
        '
        'cmbPODTermofIllustration
        '
        Me.cmbPODTermofIllustration.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODTermofIllustration.Location = New System.Drawing.Point(160, 148)
        Me.cmbPODTermofIllustration.Name = "cmbPODTermofIllustration"
        Me.cmbPODTermofIllustration.Size = New System.Drawing.Size(148, 21)
        Me.cmbPODTermofIllustration.TabIndex = 13
        '
        'cmbPODPaymentMode
        '
        Me.cmbPODPaymentMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODPaymentMode.Items.AddRange(New Object() {"Yearly", "Half-Yearly", "Monthly-ECS", "Monthly-Cash/Cheque", "Monthly-CC / PDC / DD"})
        Me.cmbPODPaymentMode.Location = New System.Drawing.Point(472, 80)
        Me.cmbPODPaymentMode.Name = "cmbPODPaymentMode"
        Me.cmbPODPaymentMode.Size = New System.Drawing.Size(148, 21)
        Me.cmbPODPaymentMode.TabIndex = 3
        '
        'lblPODTermofIllustration
        '
        Me.lblPODTermofIllustration.Location = New System.Drawing.Point(10, 150)
        Me.lblPODTermofIllustration.Name = "lblPODTermofIllustration"
        Me.lblPODTermofIllustration.Size = New System.Drawing.Size(148, 20)
        Me.lblPODTermofIllustration.TabIndex = 12
        Me.lblPODTermofIllustration.Text = "Term of Illustration"
        '
        'lblPODPaymentMode
        '
        Me.lblPODPaymentMode.Location = New System.Drawing.Point(320, 80)
        Me.lblPODPaymentMode.Name = "lblPODPaymentMode"
        Me.lblPODPaymentMode.Size = New System.Drawing.Size(148, 20)
        Me.lblPODPaymentMode.TabIndex = 2
        Me.lblPODPaymentMode.Text = "Premium Frequency"
        '
        'lblFRDinfo4
        '
        Me.lblFRDinfo4.BackColor = System.Drawing.Color.White
        Me.lblFRDinfo4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDinfo4.Location = New System.Drawing.Point(388, 174)
        Me.lblFRDinfo4.Name = "lblFRDinfo4"
        Me.lblFRDinfo4.Size = New System.Drawing.Size(68, iRowsPerPage_FS)
        Me.lblFRDinfo4.TabIndex = 17
        Me.lblFRDinfo4.Text = "Coverage Till Age"
        Me.lblFRDinfo4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtFRDRiderCoverageAge4
        '
        Me.txtFRDRiderCoverageAge4.Enabled = False
        Me.txtFRDRiderCoverageAge4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRiderCoverageAge4.Location = New System.Drawing.Point(388, 272)
        Me.txtFRDRiderCoverageAge4.MaxLength = 2
        Me.txtFRDRiderCoverageAge4.Name = "txtFRDRiderCoverageAge4"
        Me.txtFRDRiderCoverageAge4.ReadOnly = True
        Me.txtFRDRiderCoverageAge4.Size = New System.Drawing.Size(68, 20)
        Me.txtFRDRiderCoverageAge4.TabIndex = 33
        Me.txtFRDRiderCoverageAge4.TabStop = False
        Me.txtFRDRiderCoverageAge4.Text = "0"
        '
        'txtFRDRiderCoverageAge3
        '
        Me.txtFRDRiderCoverageAge3.Enabled = False
        Me.txtFRDRiderCoverageAge3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRiderCoverageAge3.Location = New System.Drawing.Point(388, 250)
        Me.txtFRDRiderCoverageAge3.MaxLength = 2
        Me.txtFRDRiderCoverageAge3.Name = "txtFRDRiderCoverageAge3"
        Me.txtFRDRiderCoverageAge3.ReadOnly = True
        Me.txtFRDRiderCoverageAge3.Size = New System.Drawing.Size(68, 20)
        Me.txtFRDRiderCoverageAge3.TabIndex = 29
        Me.txtFRDRiderCoverageAge3.TabStop = False
        Me.txtFRDRiderCoverageAge3.Text = "0"
        '
        'txtFRDRiderCoverageAge2
        '
        Me.txtFRDRiderCoverageAge2.Enabled = False
        Me.txtFRDRiderCoverageAge2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRiderCoverageAge2.Location = New System.Drawing.Point(388, 228)
        Me.txtFRDRiderCoverageAge2.MaxLength = 2
        Me.txtFRDRiderCoverageAge2.Name = "txtFRDRiderCoverageAge2"
        Me.txtFRDRiderCoverageAge2.ReadOnly = True
        Me.txtFRDRiderCoverageAge2.Size = New System.Drawing.Size(68, 20)
        Me.txtFRDRiderCoverageAge2.TabIndex = 25
        Me.txtFRDRiderCoverageAge2.TabStop = False
        Me.txtFRDRiderCoverageAge2.Text = "0"
        '
        'txtFRDRiderCoverageAge1
        '
        Me.txtFRDRiderCoverageAge1.Enabled = False
        Me.txtFRDRiderCoverageAge1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRiderCoverageAge1.Location = New System.Drawing.Point(388, 206)
        Me.txtFRDRiderCoverageAge1.MaxLength = 2
        Me.txtFRDRiderCoverageAge1.Name = "txtFRDRiderCoverageAge1"
        Me.txtFRDRiderCoverageAge1.ReadOnly = True
        Me.txtFRDRiderCoverageAge1.Size = New System.Drawing.Size(68, 20)
        Me.txtFRDRiderCoverageAge1.TabIndex = 21
        Me.txtFRDRiderCoverageAge1.TabStop = False
        Me.txtFRDRiderCoverageAge1.Text = "0"
        '
        'chkFRDRider4
        '
        Me.chkFRDRider4.Location = New System.Drawing.Point(10, 272)
        Me.chkFRDRider4.Name = "chkFRDRider4"
        Me.chkFRDRider4.Size = New System.Drawing.Size(206, 20)
        Me.chkFRDRider4.TabIndex = iRowsPerPage_FS
        Me.chkFRDRider4.Text = "Critical Illness Rider"
        '
        'chkFRDRider3
        '
        Me.chkFRDRider3.Location = New System.Drawing.Point(10, 252)
        Me.chkFRDRider3.Name = "chkFRDRider3"
        Me.chkFRDRider3.Size = New System.Drawing.Size(206, 20)
        Me.chkFRDRider3.TabIndex = 26
        Me.chkFRDRider3.Text = "Income Benefit Rider"
        '
        'chkFRDRider2
        '
        Me.chkFRDRider2.Location = New System.Drawing.Point(10, 228)
        Me.chkFRDRider2.Name = "chkFRDRider2"
        Me.chkFRDRider2.Size = New System.Drawing.Size(206, 20)
        Me.chkFRDRider2.TabIndex = 22
        Me.chkFRDRider2.Text = "Accident and Disability Benefit Rider"
        '
        'chkFRDRider1
        '
        Me.chkFRDRider1.Checked = True
        Me.chkFRDRider1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkFRDRider1.Enabled = False
        Me.chkFRDRider1.Location = New System.Drawing.Point(10, 206)
        Me.chkFRDRider1.Name = "chkFRDRider1"
        Me.chkFRDRider1.Size = New System.Drawing.Size(206, 20)
        Me.chkFRDRider1.TabIndex = 18
        Me.chkFRDRider1.Text = "Future Secure"
        '
        'lblFRDinfo3
        '
        Me.lblFRDinfo3.BackColor = System.Drawing.Color.White
        Me.lblFRDinfo3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDinfo3.Location = New System.Drawing.Point(316, 174)
        Me.lblFRDinfo3.Name = "lblFRDinfo3"
        Me.lblFRDinfo3.Size = New System.Drawing.Size(68, iRowsPerPage_FS)
        Me.lblFRDinfo3.TabIndex = 16
        Me.lblFRDinfo3.Text = "Coverage Term"
        Me.lblFRDinfo3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtFRDRiderCoverageTerm4
        '
        Me.txtFRDRiderCoverageTerm4.Enabled = False
        Me.txtFRDRiderCoverageTerm4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRiderCoverageTerm4.Location = New System.Drawing.Point(316, 272)
        Me.txtFRDRiderCoverageTerm4.MaxLength = 2
        Me.txtFRDRiderCoverageTerm4.Name = "txtFRDRiderCoverageTerm4"
        Me.txtFRDRiderCoverageTerm4.ReadOnly = True
        Me.txtFRDRiderCoverageTerm4.Size = New System.Drawing.Size(68, 20)
        Me.txtFRDRiderCoverageTerm4.TabIndex = 32
        Me.txtFRDRiderCoverageTerm4.TabStop = False
        Me.txtFRDRiderCoverageTerm4.Text = "0"
        '
        'txtFRDRiderCoverageTerm3
        '
        Me.txtFRDRiderCoverageTerm3.Enabled = False
        Me.txtFRDRiderCoverageTerm3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRiderCoverageTerm3.Location = New System.Drawing.Point(316, 250)
        Me.txtFRDRiderCoverageTerm3.MaxLength = 2
        Me.txtFRDRiderCoverageTerm3.Name = "txtFRDRiderCoverageTerm3"
        Me.txtFRDRiderCoverageTerm3.ReadOnly = True
        Me.txtFRDRiderCoverageTerm3.Size = New System.Drawing.Size(68, 20)
        Me.txtFRDRiderCoverageTerm3.TabIndex = 28
        Me.txtFRDRiderCoverageTerm3.TabStop = False
        Me.txtFRDRiderCoverageTerm3.Text = "0"
        '
        'txtFRDRiderCoverageTerm2
        '
        Me.txtFRDRiderCoverageTerm2.Enabled = False
        Me.txtFRDRiderCoverageTerm2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRiderCoverageTerm2.Location = New System.Drawing.Point(316, 228)
        Me.txtFRDRiderCoverageTerm2.MaxLength = 2
        Me.txtFRDRiderCoverageTerm2.Name = "txtFRDRiderCoverageTerm2"
        Me.txtFRDRiderCoverageTerm2.ReadOnly = True
        Me.txtFRDRiderCoverageTerm2.Size = New System.Drawing.Size(68, 20)
        Me.txtFRDRiderCoverageTerm2.TabIndex = 24
        Me.txtFRDRiderCoverageTerm2.TabStop = False
        Me.txtFRDRiderCoverageTerm2.Text = "0"
        '
        'txtFRDRiderCoverageTerm1
        '
        Me.txtFRDRiderCoverageTerm1.Enabled = False
        Me.txtFRDRiderCoverageTerm1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRiderCoverageTerm1.Location = New System.Drawing.Point(316, 206)
        Me.txtFRDRiderCoverageTerm1.MaxLength = 2
        Me.txtFRDRiderCoverageTerm1.Name = "txtFRDRiderCoverageTerm1"
        Me.txtFRDRiderCoverageTerm1.ReadOnly = True
        Me.txtFRDRiderCoverageTerm1.Size = New System.Drawing.Size(68, 20)
        Me.txtFRDRiderCoverageTerm1.TabIndex = 20
        Me.txtFRDRiderCoverageTerm1.TabStop = False
        Me.txtFRDRiderCoverageTerm1.Text = "0"
        '
        'lblFRDinfo2
        '
        Me.lblFRDinfo2.BackColor = System.Drawing.Color.White
        Me.lblFRDinfo2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDinfo2.Location = New System.Drawing.Point(222, 174)
        Me.lblFRDinfo2.Name = "lblFRDinfo2"
        Me.lblFRDinfo2.Size = New System.Drawing.Size(90, iRowsPerPage_FS)
        Me.lblFRDinfo2.TabIndex = 15
        Me.lblFRDinfo2.Text = "Sum Assured"
        Me.lblFRDinfo2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtFRDRiderSumAssured4
        '
        Me.txtFRDRiderSumAssured4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRiderSumAssured4.Location = New System.Drawing.Point(220, 272)
        Me.txtFRDRiderSumAssured4.MaxLength = 8
        Me.txtFRDRiderSumAssured4.Name = "txtFRDRiderSumAssured4"
        Me.txtFRDRiderSumAssured4.ReadOnly = True
        Me.txtFRDRiderSumAssured4.Size = New System.Drawing.Size(92, 20)
        Me.txtFRDRiderSumAssured4.TabIndex = 31
        Me.txtFRDRiderSumAssured4.TabStop = False
        Me.txtFRDRiderSumAssured4.Text = "0"
        '
        'txtFRDRiderSumAssured3
        '
        Me.txtFRDRiderSumAssured3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRiderSumAssured3.Location = New System.Drawing.Point(220, 250)
        Me.txtFRDRiderSumAssured3.MaxLength = 8
        Me.txtFRDRiderSumAssured3.Name = "txtFRDRiderSumAssured3"
        Me.txtFRDRiderSumAssured3.ReadOnly = True
        Me.txtFRDRiderSumAssured3.Size = New System.Drawing.Size(92, 20)
        Me.txtFRDRiderSumAssured3.TabIndex = 27
        Me.txtFRDRiderSumAssured3.TabStop = False
        Me.txtFRDRiderSumAssured3.Text = "0"
        '
        'txtFRDRiderSumAssured2
        '
        Me.txtFRDRiderSumAssured2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRiderSumAssured2.Location = New System.Drawing.Point(220, 228)
        Me.txtFRDRiderSumAssured2.MaxLength = 8
        Me.txtFRDRiderSumAssured2.Name = "txtFRDRiderSumAssured2"
        Me.txtFRDRiderSumAssured2.ReadOnly = True
        Me.txtFRDRiderSumAssured2.Size = New System.Drawing.Size(92, 20)
        Me.txtFRDRiderSumAssured2.TabIndex = 23
        Me.txtFRDRiderSumAssured2.TabStop = False
        Me.txtFRDRiderSumAssured2.Text = "0"
        '
        'txtFRDRiderSumAssured1
        '
        Me.txtFRDRiderSumAssured1.Enabled = False
        Me.txtFRDRiderSumAssured1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRiderSumAssured1.Location = New System.Drawing.Point(220, 206)
        Me.txtFRDRiderSumAssured1.MaxLength = 8
        Me.txtFRDRiderSumAssured1.Name = "txtFRDRiderSumAssured1"
        Me.txtFRDRiderSumAssured1.ReadOnly = True
        Me.txtFRDRiderSumAssured1.Size = New System.Drawing.Size(92, 20)
        Me.txtFRDRiderSumAssured1.TabIndex = 19
        Me.txtFRDRiderSumAssured1.TabStop = False
        Me.txtFRDRiderSumAssured1.Text = "0"
        '
        'lblFRDinfo1
        '
        Me.lblFRDinfo1.BackColor = System.Drawing.Color.White
        Me.lblFRDinfo1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDinfo1.Location = New System.Drawing.Point(10, 174)
        Me.lblFRDinfo1.Name = "lblFRDinfo1"
        Me.lblFRDinfo1.Size = New System.Drawing.Size(206, iRowsPerPage_FS)
        Me.lblFRDinfo1.TabIndex = 14
        Me.lblFRDinfo1.Text = "Rider Details"
        Me.lblFRDinfo1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnGenerateEBI
        '
        Me.btnGenerateEBI.BackColor = System.Drawing.Color.Gray
        Me.btnGenerateEBI.Location = New System.Drawing.Point(348, 474)
        Me.btnGenerateEBI.Name = "btnGenerateEBI"
        Me.btnGenerateEBI.Size = New System.Drawing.Size(180, 23)
        Me.btnGenerateEBI.TabIndex = 35
        Me.btnGenerateEBI.Text = "Generate EBI"
        '
        'btnGenerateQPE
        '
        Me.btnGenerateQPE.BackColor = System.Drawing.Color.Gray
        Me.btnGenerateQPE.Location = New System.Drawing.Point(190, 474)
        Me.btnGenerateQPE.Name = "btnGenerateQPE"
        Me.btnGenerateQPE.Size = New System.Drawing.Size(152, 23)
        Me.btnGenerateQPE.TabIndex = 34
        Me.btnGenerateQPE.Text = "Generate InstaQuote"
        '
        'lblPODInfoMain
        '
        Me.lblPODInfoMain.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODInfoMain.Location = New System.Drawing.Point(6, 31)
        Me.lblPODInfoMain.Name = "lblPODInfoMain"
        Me.lblPODInfoMain.Size = New System.Drawing.Size(752, 16)
        Me.lblPODInfoMain.TabIndex = 1
        Me.lblPODInfoMain.Text = "Please Enter Product Details"
        '
        'lblInfo
        '
        Me.lblInfo.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfo.Location = New System.Drawing.Point(6, 10)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(752, 22)
        Me.lblInfo.TabIndex = 0
        Me.lblInfo.Text = "OBTERO Talnerix Future Secure (E03)"
        Me.lblInfo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'FutureSecure
        '
        Me.Controls.Add(Me.GPSNP)
        Me.Name = "FutureSecure"
        Me.Size = New System.Drawing.Size(776, 648)
        Me.GPSNP.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
