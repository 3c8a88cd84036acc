Option Strict Off
Option Explicit On
#If CONFIG = "Staging" Then
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Data.SqlClient
#Else
#End If
Imports Microsoft.Office.Interop
Imports System.io


Partial Public Class GrandParentGiftingSolutionConservative
    Inherits Product

#Region " Designer "
    Private Sub InitializeComponent()
        Me.ChkNRI = New System.Windows.Forms.CheckBox
        Me.cmbPPT = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.ChkPan = New System.Windows.Forms.CheckBox
        Me.chkFrm60 = New System.Windows.Forms.CheckBox
        Me.cmbLAPayModeFPD = New System.Windows.Forms.ComboBox
        Me.lblPayModefpd = New System.Windows.Forms.Label
        Me.txtLACollectedFirstPremium = New System.Windows.Forms.TextBox
        Me.lblLACollectedFirstPremium = New System.Windows.Forms.Label
        Me.chkLAEBIProofProvided = New System.Windows.Forms.CheckBox
        Me.btnDelete = New System.Windows.Forms.Button
        Me.cmbLAIncomeProof = New System.Windows.Forms.ComboBox
        Me.lblLAIncomeProof = New System.Windows.Forms.Label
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
        Me.lblPODInfoMain = New System.Windows.Forms.Label
        Me.lblInfo = New System.Windows.Forms.Label
        Me.lblPODPaymentMode = New System.Windows.Forms.Label
        Me.cmbPaymentMode = New System.Windows.Forms.ComboBox
        Me.btnGenerateEBI = New System.Windows.Forms.Button
        Me.cmbSalesChannel = New System.Windows.Forms.ComboBox
        Me.cmbPolicyTerm = New System.Windows.Forms.ComboBox
        Me.txtModalPremium = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtAnnualPremium = New System.Windows.Forms.TextBox
        Me.txtLAMICRCode = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.cmbPODSPYear = New System.Windows.Forms.ComboBox
        Me.lblPODSpouseDataofBirth = New System.Windows.Forms.Label
        Me.txtPODSpouseAge = New System.Windows.Forms.TextBox
        Me.lblSpouseAGe = New System.Windows.Forms.Label
        Me.cmbPODSPDay = New System.Windows.Forms.ComboBox
        Me.cmbPODSPMonth = New System.Windows.Forms.ComboBox
        Me.lblPODECSCity = New System.Windows.Forms.Label
        Me.cmbPODECSCity = New System.Windows.Forms.ComboBox
        Me.cmbBackDation = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.cmbPODPCYear = New System.Windows.Forms.ComboBox
        Me.cmbPODPCMonth = New System.Windows.Forms.ComboBox
        Me.cmbPODPCDay = New System.Windows.Forms.ComboBox
        Me.lblBackdationDate = New System.Windows.Forms.Label
        Me.txtPremToCollect = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.cmbCashBenefitMode = New System.Windows.Forms.ComboBox
        Me.SuspendLayout()
        '
        'ChkNRI
        '
        Me.ChkNRI.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.ChkNRI.Enabled = False
        Me.ChkNRI.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkNRI.Location = New System.Drawing.Point(576, 518)
        Me.ChkNRI.Name = "ChkNRI"
        Me.ChkNRI.Size = New System.Drawing.Size(168, 15)
        Me.ChkNRI.TabIndex = 294
        Me.ChkNRI.Text = "PAN Declaration (for NRI’s)"
        Me.ChkNRI.UseVisualStyleBackColor = False
        '
        'cmbPPT
        '
        Me.cmbPPT.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPPT.Items.AddRange(New Object() {"5", "7", "10"})
        Me.cmbPPT.Location = New System.Drawing.Point(193, 73)
        Me.cmbPPT.Name = "cmbPPT"
        Me.cmbPPT.Size = New System.Drawing.Size(144, 21)
        Me.cmbPPT.TabIndex = 292
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(25, 76)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(160, 20)
        Me.Label1.TabIndex = 291
        Me.Label1.Text = "Premium Payment Term "
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(395, 106)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(148, 20)
        Me.Label3.TabIndex = 290
        Me.Label3.Text = "Policy Term "
        '
        'ChkPan
        '
        Me.ChkPan.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.ChkPan.Enabled = False
        Me.ChkPan.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkPan.Location = New System.Drawing.Point(360, 518)
        Me.ChkPan.Name = "ChkPan"
        Me.ChkPan.Size = New System.Drawing.Size(96, 15)
        Me.ChkPan.TabIndex = 286
        Me.ChkPan.Text = "PAN"
        Me.ChkPan.UseVisualStyleBackColor = False
        '
        'chkFrm60
        '
        Me.chkFrm60.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkFrm60.Enabled = False
        Me.chkFrm60.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFrm60.Location = New System.Drawing.Point(480, 518)
        Me.chkFrm60.Name = "chkFrm60"
        Me.chkFrm60.Size = New System.Drawing.Size(88, 15)
        Me.chkFrm60.TabIndex = 288
        Me.chkFrm60.Text = "FORM60/61"
        Me.chkFrm60.UseVisualStyleBackColor = False
        '
        'cmbLAPayModeFPD
        '
        Me.cmbLAPayModeFPD.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAPayModeFPD.Location = New System.Drawing.Point(488, 478)
        Me.cmbLAPayModeFPD.Name = "cmbLAPayModeFPD"
        Me.cmbLAPayModeFPD.Size = New System.Drawing.Size(100, 21)
        Me.cmbLAPayModeFPD.TabIndex = 282
        '
        'lblPayModefpd
        '
        Me.lblPayModefpd.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblPayModefpd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPayModefpd.Location = New System.Drawing.Point(312, 478)
        Me.lblPayModefpd.Name = "lblPayModefpd"
        Me.lblPayModefpd.Size = New System.Drawing.Size(166, 14)
        Me.lblPayModefpd.TabIndex = 281
        Me.lblPayModefpd.Text = "Mode of First Premium Payment"
        '
        'txtLACollectedFirstPremium
        '
        Me.txtLACollectedFirstPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtLACollectedFirstPremium.Location = New System.Drawing.Point(208, 478)
        Me.txtLACollectedFirstPremium.MaxLength = 10
        Me.txtLACollectedFirstPremium.Name = "txtLACollectedFirstPremium"
        Me.txtLACollectedFirstPremium.Size = New System.Drawing.Size(98, 20)
        Me.txtLACollectedFirstPremium.TabIndex = 280
        '
        'lblLACollectedFirstPremium
        '
        Me.lblLACollectedFirstPremium.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLACollectedFirstPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLACollectedFirstPremium.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblLACollectedFirstPremium.Location = New System.Drawing.Point(80, 470)
        Me.lblLACollectedFirstPremium.Name = "lblLACollectedFirstPremium"
        Me.lblLACollectedFirstPremium.Size = New System.Drawing.Size(126, 26)
        Me.lblLACollectedFirstPremium.TabIndex = 279
        Me.lblLACollectedFirstPremium.Text = "Collected Product First Premium Deposit"
        '
        'chkLAEBIProofProvided
        '
        Me.chkLAEBIProofProvided.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkLAEBIProofProvided.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLAEBIProofProvided.Location = New System.Drawing.Point(592, 446)
        Me.chkLAEBIProofProvided.Name = "chkLAEBIProofProvided"
        Me.chkLAEBIProofProvided.Size = New System.Drawing.Size(164, 16)
        Me.chkLAEBIProofProvided.TabIndex = 283
        Me.chkLAEBIProofProvided.Text = "Signed BI Provided"
        Me.chkLAEBIProofProvided.UseVisualStyleBackColor = False
        '
        'btnDelete
        '
        Me.btnDelete.BackColor = System.Drawing.Color.Gray
        Me.btnDelete.Location = New System.Drawing.Point(12, 511)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(68, 22)
        Me.btnDelete.TabIndex = 287
        Me.btnDelete.Text = "Delete"
        Me.btnDelete.UseVisualStyleBackColor = False
        '
        'cmbLAIncomeProof
        '
        Me.cmbLAIncomeProof.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAIncomeProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLAIncomeProof.ItemHeight = 13
        Me.cmbLAIncomeProof.Items.AddRange(New Object() {"Yes", "No"})
        Me.cmbLAIncomeProof.Location = New System.Drawing.Point(72, 446)
        Me.cmbLAIncomeProof.Name = "cmbLAIncomeProof"
        Me.cmbLAIncomeProof.Size = New System.Drawing.Size(160, 21)
        Me.cmbLAIncomeProof.TabIndex = 275
        '
        'lblLAIncomeProof
        '
        Me.lblLAIncomeProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAIncomeProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAIncomeProof.Location = New System.Drawing.Point(1, 451)
        Me.lblLAIncomeProof.Name = "lblLAIncomeProof"
        Me.lblLAIncomeProof.Size = New System.Drawing.Size(72, 16)
        Me.lblLAIncomeProof.TabIndex = 274
        Me.lblLAIncomeProof.Text = "Income Proof"
        '
        'txtLAPinCode
        '
        Me.txtLAPinCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLAPinCode.Location = New System.Drawing.Point(536, 454)
        Me.txtLAPinCode.MaxLength = 6
        Me.txtLAPinCode.Name = "txtLAPinCode"
        Me.txtLAPinCode.Size = New System.Drawing.Size(46, 20)
        Me.txtLAPinCode.TabIndex = 278
        '
        'cmbLAIdentityProof
        '
        Me.cmbLAIdentityProof.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAIdentityProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLAIdentityProof.ItemHeight = 13
        Me.cmbLAIdentityProof.Items.AddRange(New Object() {"Yes", "No"})
        Me.cmbLAIdentityProof.Location = New System.Drawing.Point(520, 422)
        Me.cmbLAIdentityProof.Name = "cmbLAIdentityProof"
        Me.cmbLAIdentityProof.Size = New System.Drawing.Size(220, 21)
        Me.cmbLAIdentityProof.TabIndex = 273
        '
        'cmbLAAddressProof
        '
        Me.cmbLAAddressProof.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAAddressProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLAAddressProof.ItemHeight = 13
        Me.cmbLAAddressProof.Items.AddRange(New Object() {"Yes", "No"})
        Me.cmbLAAddressProof.Location = New System.Drawing.Point(280, 422)
        Me.cmbLAAddressProof.Name = "cmbLAAddressProof"
        Me.cmbLAAddressProof.Size = New System.Drawing.Size(170, 21)
        Me.cmbLAAddressProof.TabIndex = 271
        '
        'txtLAApplicationNo
        '
        Me.txtLAApplicationNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLAApplicationNo.Location = New System.Drawing.Point(104, 422)
        Me.txtLAApplicationNo.MaxLength = 15
        Me.txtLAApplicationNo.Name = "txtLAApplicationNo"
        Me.txtLAApplicationNo.Size = New System.Drawing.Size(62, 20)
        Me.txtLAApplicationNo.TabIndex = 269
        '
        'chkLANomProposerAppointee
        '
        Me.chkLANomProposerAppointee.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkLANomProposerAppointee.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLANomProposerAppointee.Location = New System.Drawing.Point(592, 486)
        Me.chkLANomProposerAppointee.Name = "chkLANomProposerAppointee"
        Me.chkLANomProposerAppointee.Size = New System.Drawing.Size(164, 26)
        Me.chkLANomProposerAppointee.TabIndex = 285
        Me.chkLANomProposerAppointee.Text = "Nom / Proposer / Appointee"
        Me.chkLANomProposerAppointee.UseVisualStyleBackColor = False
        '
        'chkLAHtWt
        '
        Me.chkLAHtWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkLAHtWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLAHtWt.Location = New System.Drawing.Point(592, 469)
        Me.chkLAHtWt.Name = "chkLAHtWt"
        Me.chkLAHtWt.Size = New System.Drawing.Size(164, 16)
        Me.chkLAHtWt.TabIndex = 284
        Me.chkLAHtWt.Text = "Ht / Wt & Med Qs Answered"
        Me.chkLAHtWt.UseVisualStyleBackColor = False
        '
        'lblLAMICRCode
        '
        Me.lblLAMICRCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAMICRCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAMICRCode.Location = New System.Drawing.Point(232, 454)
        Me.lblLAMICRCode.Name = "lblLAMICRCode"
        Me.lblLAMICRCode.Size = New System.Drawing.Size(162, 14)
        Me.lblLAMICRCode.TabIndex = 276
        Me.lblLAMICRCode.Text = "MICR Code from ECS Mandate"
        '
        'lblLAPinCode
        '
        Me.lblLAPinCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAPinCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAPinCode.Location = New System.Drawing.Point(480, 454)
        Me.lblLAPinCode.Name = "lblLAPinCode"
        Me.lblLAPinCode.Size = New System.Drawing.Size(52, 16)
        Me.lblLAPinCode.TabIndex = 277
        Me.lblLAPinCode.Text = "Pin Code"
        '
        'lblLAIdentityProof
        '
        Me.lblLAIdentityProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAIdentityProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAIdentityProof.Location = New System.Drawing.Point(456, 422)
        Me.lblLAIdentityProof.Name = "lblLAIdentityProof"
        Me.lblLAIdentityProof.Size = New System.Drawing.Size(72, 16)
        Me.lblLAIdentityProof.TabIndex = 272
        Me.lblLAIdentityProof.Text = "Identity Proof"
        '
        'lblLAAddressProof
        '
        Me.lblLAAddressProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAAddressProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAAddressProof.Location = New System.Drawing.Point(168, 422)
        Me.lblLAAddressProof.Name = "lblLAAddressProof"
        Me.lblLAAddressProof.Size = New System.Drawing.Size(110, 14)
        Me.lblLAAddressProof.TabIndex = 270
        Me.lblLAAddressProof.Text = "Address/Photo Proof"
        '
        'lblLAApplicationNo
        '
        Me.lblLAApplicationNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAApplicationNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAApplicationNo.Location = New System.Drawing.Point(0, 422)
        Me.lblLAApplicationNo.Name = "lblLAApplicationNo"
        Me.lblLAApplicationNo.Size = New System.Drawing.Size(112, 18)
        Me.lblLAApplicationNo.TabIndex = 268
        Me.lblLAApplicationNo.Text = "Application Form No."
        '
        'lblLAMain
        '
        Me.lblLAMain.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAMain.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAMain.ForeColor = System.Drawing.Color.Black
        Me.lblLAMain.Location = New System.Drawing.Point(0, 406)
        Me.lblLAMain.Name = "lblLAMain"
        Me.lblLAMain.Size = New System.Drawing.Size(754, 136)
        Me.lblLAMain.TabIndex = 267
        Me.lblLAMain.Text = "Please Enter Additional Fields for Login Assistant (To be filled up by Advisors/F" & _
            "SCs/UMs)"
        '
        'lblPODInfoMain
        '
        Me.lblPODInfoMain.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODInfoMain.Location = New System.Drawing.Point(7, 29)
        Me.lblPODInfoMain.Name = "lblPODInfoMain"
        Me.lblPODInfoMain.Size = New System.Drawing.Size(752, 16)
        Me.lblPODInfoMain.TabIndex = 264
        Me.lblPODInfoMain.Text = "Please Enter Product Details"
        '
        'lblInfo
        '
        Me.lblInfo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblInfo.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfo.Location = New System.Drawing.Point(270, 0)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(479, 22)
        Me.lblInfo.TabIndex = 263
        Me.lblInfo.Text = "NorviNor Grand Parent Gifting Solution - Conservative"
        Me.lblInfo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblPODPaymentMode
        '
        Me.lblPODPaymentMode.Location = New System.Drawing.Point(394, 76)
        Me.lblPODPaymentMode.Name = "lblPODPaymentMode"
        Me.lblPODPaymentMode.Size = New System.Drawing.Size(164, 20)
        Me.lblPODPaymentMode.TabIndex = 265
        Me.lblPODPaymentMode.Text = "Premium Payment Frequency"
        '
        'cmbPaymentMode
        '
        Me.cmbPaymentMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPaymentMode.Items.AddRange(New Object() {"Yearly", "Half-Yearly", "Monthly-ECS", "Monthly-Cash/Cheque", "Monthly-CC / PDC / DD"})
        Me.cmbPaymentMode.Location = New System.Drawing.Point(563, 73)
        Me.cmbPaymentMode.Name = "cmbPaymentMode"
        Me.cmbPaymentMode.Size = New System.Drawing.Size(144, 21)
        Me.cmbPaymentMode.TabIndex = 266
        '
        'btnGenerateEBI
        '
        Me.btnGenerateEBI.BackColor = System.Drawing.Color.Gray
        Me.btnGenerateEBI.Location = New System.Drawing.Point(270, 279)
        Me.btnGenerateEBI.Name = "btnGenerateEBI"
        Me.btnGenerateEBI.Size = New System.Drawing.Size(180, 23)
        Me.btnGenerateEBI.TabIndex = 295
        Me.btnGenerateEBI.Text = "Generate EBI"
        Me.btnGenerateEBI.UseVisualStyleBackColor = False
        '
        'cmbSalesChannel
        '
        Me.cmbSalesChannel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSalesChannel.Items.AddRange(New Object() {"Proprietary", "Agency", "CA and Brokers"})
        Me.cmbSalesChannel.Location = New System.Drawing.Point(563, 136)
        Me.cmbSalesChannel.Name = "cmbSalesChannel"
        Me.cmbSalesChannel.Size = New System.Drawing.Size(144, 21)
        Me.cmbSalesChannel.TabIndex = 296
        '
        'cmbPolicyTerm
        '
        Me.cmbPolicyTerm.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPolicyTerm.Enabled = False
        Me.cmbPolicyTerm.Items.AddRange(New Object() {"Yearly", "Half-Yearly", "Monthly-ECS", "Monthly-Cash/Cheque", "Monthly-CC / PDC / DD"})
        Me.cmbPolicyTerm.Location = New System.Drawing.Point(563, 102)
        Me.cmbPolicyTerm.Name = "cmbPolicyTerm"
        Me.cmbPolicyTerm.Size = New System.Drawing.Size(144, 21)
        Me.cmbPolicyTerm.TabIndex = 266
        '
        'txtModalPremium
        '
        Me.txtModalPremium.Location = New System.Drawing.Point(193, 105)
        Me.txtModalPremium.MaxLength = 8
        Me.txtModalPremium.Name = "txtModalPremium"
        Me.txtModalPremium.Size = New System.Drawing.Size(144, 20)
        Me.txtModalPremium.TabIndex = 293
        Me.txtModalPremium.Text = "0"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(25, 105)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(142, 20)
        Me.Label4.TabIndex = 265
        Me.Label4.Text = "Annual Investment Amount"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(27, 243)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(128, 20)
        Me.Label2.TabIndex = 265
        Me.Label2.Text = "Annual Premium"
        Me.Label2.Visible = False
        '
        'txtAnnualPremium
        '
        Me.txtAnnualPremium.Location = New System.Drawing.Point(197, 243)
        Me.txtAnnualPremium.MaxLength = 8
        Me.txtAnnualPremium.Name = "txtAnnualPremium"
        Me.txtAnnualPremium.Size = New System.Drawing.Size(144, 20)
        Me.txtAnnualPremium.TabIndex = 293
        Me.txtAnnualPremium.Text = "0"
        Me.txtAnnualPremium.Visible = False
        '
        'txtLAMICRCode
        '
        Me.txtLAMICRCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLAMICRCode.Location = New System.Drawing.Point(387, 448)
        Me.txtLAMICRCode.MaxLength = 9
        Me.txtLAMICRCode.Name = "txtLAMICRCode"
        Me.txtLAMICRCode.Size = New System.Drawing.Size(88, 20)
        Me.txtLAMICRCode.TabIndex = 300
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(395, 140)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(148, 20)
        Me.Label9.TabIndex = 290
        Me.Label9.Text = "Sales Channel"
        '
        'cmbPODSPYear
        '
        Me.cmbPODSPYear.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODSPYear.Location = New System.Drawing.Point(648, 208)
        Me.cmbPODSPYear.Name = "cmbPODSPYear"
        Me.cmbPODSPYear.Size = New System.Drawing.Size(60, 21)
        Me.cmbPODSPYear.TabIndex = 304
        '
        'lblPODSpouseDataofBirth
        '
        Me.lblPODSpouseDataofBirth.Location = New System.Drawing.Point(395, 208)
        Me.lblPODSpouseDataofBirth.Name = "lblPODSpouseDataofBirth"
        Me.lblPODSpouseDataofBirth.Size = New System.Drawing.Size(120, 16)
        Me.lblPODSpouseDataofBirth.TabIndex = 301
        Me.lblPODSpouseDataofBirth.Text = "Spouse Date of Birth"
        '
        'txtPODSpouseAge
        '
        Me.txtPODSpouseAge.Enabled = False
        Me.txtPODSpouseAge.Location = New System.Drawing.Point(564, 240)
        Me.txtPODSpouseAge.Name = "txtPODSpouseAge"
        Me.txtPODSpouseAge.ReadOnly = True
        Me.txtPODSpouseAge.Size = New System.Drawing.Size(144, 20)
        Me.txtPODSpouseAge.TabIndex = 305
        Me.txtPODSpouseAge.TabStop = False
        Me.txtPODSpouseAge.Text = "0"
        '
        'lblSpouseAGe
        '
        Me.lblSpouseAGe.BackColor = System.Drawing.Color.White
        Me.lblSpouseAGe.Location = New System.Drawing.Point(395, 240)
        Me.lblSpouseAGe.Name = "lblSpouseAGe"
        Me.lblSpouseAGe.Size = New System.Drawing.Size(80, 16)
        Me.lblSpouseAGe.TabIndex = 306
        Me.lblSpouseAGe.Text = "Spouse Age"
        '
        'cmbPODSPDay
        '
        Me.cmbPODSPDay.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODSPDay.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30", "31"})
        Me.cmbPODSPDay.Location = New System.Drawing.Point(564, 208)
        Me.cmbPODSPDay.Name = "cmbPODSPDay"
        Me.cmbPODSPDay.Size = New System.Drawing.Size(36, 21)
        Me.cmbPODSPDay.TabIndex = 302
        '
        'cmbPODSPMonth
        '
        Me.cmbPODSPMonth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODSPMonth.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12"})
        Me.cmbPODSPMonth.Location = New System.Drawing.Point(606, 208)
        Me.cmbPODSPMonth.Name = "cmbPODSPMonth"
        Me.cmbPODSPMonth.Size = New System.Drawing.Size(36, 21)
        Me.cmbPODSPMonth.TabIndex = 303
        '
        'lblPODECSCity
        '
        Me.lblPODECSCity.Location = New System.Drawing.Point(25, 176)
        Me.lblPODECSCity.Name = "lblPODECSCity"
        Me.lblPODECSCity.Size = New System.Drawing.Size(51, 20)
        Me.lblPODECSCity.TabIndex = 309
        Me.lblPODECSCity.Text = "ECS City"
        Me.lblPODECSCity.Visible = False
        '
        'cmbPODECSCity
        '
        Me.cmbPODECSCity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODECSCity.Location = New System.Drawing.Point(193, 176)
        Me.cmbPODECSCity.Name = "cmbPODECSCity"
        Me.cmbPODECSCity.Size = New System.Drawing.Size(144, 21)
        Me.cmbPODECSCity.TabIndex = 310
        Me.cmbPODECSCity.Visible = False
        '
        'cmbBackDation
        '
        Me.cmbBackDation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBackDation.FormattingEnabled = True
        Me.cmbBackDation.Items.AddRange(New Object() {"No", "Yes"})
        Me.cmbBackDation.Location = New System.Drawing.Point(193, 46)
        Me.cmbBackDation.Name = "cmbBackDation"
        Me.cmbBackDation.Size = New System.Drawing.Size(48, 21)
        Me.cmbBackDation.TabIndex = 311
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(27, 49)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(160, 20)
        Me.Label5.TabIndex = 312
        Me.Label5.Text = "Do you want to backdate? "
        '
        'cmbPODPCYear
        '
        Me.cmbPODPCYear.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODPCYear.Location = New System.Drawing.Point(655, 42)
        Me.cmbPODPCYear.Name = "cmbPODPCYear"
        Me.cmbPODPCYear.Size = New System.Drawing.Size(56, 21)
        Me.cmbPODPCYear.TabIndex = 316
        '
        'cmbPODPCMonth
        '
        Me.cmbPODPCMonth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODPCMonth.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12"})
        Me.cmbPODPCMonth.Location = New System.Drawing.Point(611, 42)
        Me.cmbPODPCMonth.Name = "cmbPODPCMonth"
        Me.cmbPODPCMonth.Size = New System.Drawing.Size(44, 21)
        Me.cmbPODPCMonth.TabIndex = 315
        '
        'cmbPODPCDay
        '
        Me.cmbPODPCDay.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODPCDay.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30", "31"})
        Me.cmbPODPCDay.Location = New System.Drawing.Point(563, 42)
        Me.cmbPODPCDay.Name = "cmbPODPCDay"
        Me.cmbPODPCDay.Size = New System.Drawing.Size(48, 21)
        Me.cmbPODPCDay.TabIndex = 314
        '
        'lblBackdationDate
        '
        Me.lblBackdationDate.Location = New System.Drawing.Point(395, 46)
        Me.lblBackdationDate.Name = "lblBackdationDate"
        Me.lblBackdationDate.Size = New System.Drawing.Size(148, 16)
        Me.lblBackdationDate.TabIndex = 313
        Me.lblBackdationDate.Text = "Backdation Date"
        '
        'txtPremToCollect
        '
        Me.txtPremToCollect.Location = New System.Drawing.Point(193, 140)
        Me.txtPremToCollect.MaxLength = 8
        Me.txtPremToCollect.Name = "txtPremToCollect"
        Me.txtPremToCollect.Size = New System.Drawing.Size(144, 20)
        Me.txtPremToCollect.TabIndex = 318
        Me.txtPremToCollect.Text = "0"
        Me.txtPremToCollect.Visible = True
        Me.txtPremToCollect.Enabled = False
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(23, 140)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(140, 20)
        Me.Label6.TabIndex = 317
        Me.Label6.Text = "Premium To Be Collected"
        Me.Label6.Visible = True
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(395, 176)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(148, 20)
        Me.Label7.TabIndex = 320
        Me.Label7.Text = "Cash Benefit Mode"
        '
        'cmbCashBenefitMode
        '
        Me.cmbCashBenefitMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCashBenefitMode.Enabled = True
        Me.cmbCashBenefitMode.Items.AddRange(New Object() {"Annual", "Monthly"})
        Me.cmbCashBenefitMode.Location = New System.Drawing.Point(563, 172)
        Me.cmbCashBenefitMode.Name = "cmbCashBenefitMode"
        Me.cmbCashBenefitMode.Size = New System.Drawing.Size(144, 21)
        Me.cmbCashBenefitMode.TabIndex = 319
        '
        'GrandParentGiftingSolutionConservative
        '
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.cmbCashBenefitMode)
        Me.Controls.Add(Me.txtPremToCollect)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.cmbPODPCYear)
        Me.Controls.Add(Me.cmbPODPCMonth)
        Me.Controls.Add(Me.cmbPODPCDay)
        Me.Controls.Add(Me.lblBackdationDate)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.cmbBackDation)
        Me.Controls.Add(Me.lblPODECSCity)
        Me.Controls.Add(Me.cmbPODECSCity)
        Me.Controls.Add(Me.cmbPODSPYear)
        Me.Controls.Add(Me.lblPODSpouseDataofBirth)
        Me.Controls.Add(Me.txtPODSpouseAge)
        Me.Controls.Add(Me.lblSpouseAGe)
        Me.Controls.Add(Me.cmbPODSPDay)
        Me.Controls.Add(Me.cmbPODSPMonth)
        Me.Controls.Add(Me.txtLAMICRCode)
        Me.Controls.Add(Me.cmbSalesChannel)
        Me.Controls.Add(Me.btnGenerateEBI)
        Me.Controls.Add(Me.ChkNRI)
        Me.Controls.Add(Me.txtAnnualPremium)
        Me.Controls.Add(Me.txtModalPremium)
        Me.Controls.Add(Me.cmbPPT)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.ChkPan)
        Me.Controls.Add(Me.chkFrm60)
        Me.Controls.Add(Me.cmbLAPayModeFPD)
        Me.Controls.Add(Me.lblPayModefpd)
        Me.Controls.Add(Me.txtLACollectedFirstPremium)
        Me.Controls.Add(Me.lblLACollectedFirstPremium)
        Me.Controls.Add(Me.chkLAEBIProofProvided)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.cmbLAIncomeProof)
        Me.Controls.Add(Me.lblLAIncomeProof)
        Me.Controls.Add(Me.txtLAPinCode)
        Me.Controls.Add(Me.cmbLAIdentityProof)
        Me.Controls.Add(Me.cmbLAAddressProof)
        Me.Controls.Add(Me.txtLAApplicationNo)
        Me.Controls.Add(Me.chkLANomProposerAppointee)
        Me.Controls.Add(Me.chkLAHtWt)
        Me.Controls.Add(Me.lblLAMICRCode)
        Me.Controls.Add(Me.lblLAPinCode)
        Me.Controls.Add(Me.lblLAIdentityProof)
        Me.Controls.Add(Me.lblLAAddressProof)
        Me.Controls.Add(Me.lblLAApplicationNo)
        Me.Controls.Add(Me.lblLAMain)
        Me.Controls.Add(Me.lblPODInfoMain)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblInfo)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lblPODPaymentMode)
        Me.Controls.Add(Me.cmbPolicyTerm)
        Me.Controls.Add(Me.cmbPaymentMode)
        Me.Name = "GrandParentGiftingSolutionConservative"
        Me.Size = New System.Drawing.Size(754, 540)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region

End Class
