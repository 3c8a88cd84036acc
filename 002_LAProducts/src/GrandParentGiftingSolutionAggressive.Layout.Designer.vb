Imports System.Drawing.Printing
Imports System.Data.OleDb
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html
Imports iTextSharp.text.xml
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Windows.Forms
Imports System.Web.Mail
Imports System.Net.Mail
Imports System.Web
Partial Public Class GrandParentGiftingSolutionAggressive
    Inherits Product

    Private Sub InitializeComponent()
        Me.ChkNRI = New System.Windows.Forms.CheckBox()
        Me.cmbPPT = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ChkPan = New System.Windows.Forms.CheckBox()
        Me.chkFrm60 = New System.Windows.Forms.CheckBox()
        Me.cmbLAPayModeFPD = New System.Windows.Forms.ComboBox()
        Me.lblPayModefpd = New System.Windows.Forms.Label()
        Me.txtLACollectedFirstPremium = New System.Windows.Forms.TextBox()
        Me.lblLACollectedFirstPremium = New System.Windows.Forms.Label()
        Me.chkLAEBIProofProvided = New System.Windows.Forms.CheckBox()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.cmbLAIncomeProof = New System.Windows.Forms.ComboBox()
        Me.lblLAIncomeProof = New System.Windows.Forms.Label()
        Me.txtLAPinCode = New System.Windows.Forms.TextBox()
        Me.cmbLAIdentityProof = New System.Windows.Forms.ComboBox()
        Me.cmbLAAddressProof = New System.Windows.Forms.ComboBox()
        Me.txtLAApplicationNo = New System.Windows.Forms.TextBox()
        Me.chkLANomProposerAppointee = New System.Windows.Forms.CheckBox()
        Me.chkLAHtWt = New System.Windows.Forms.CheckBox()
        Me.lblLAMICRCode = New System.Windows.Forms.Label()
        Me.lblLAPinCode = New System.Windows.Forms.Label()
        Me.lblLAIdentityProof = New System.Windows.Forms.Label()
        Me.lblLAAddressProof = New System.Windows.Forms.Label()
        Me.lblLAApplicationNo = New System.Windows.Forms.Label()
        Me.lblLAMain = New System.Windows.Forms.Label()
        Me.lblPODInfoMain = New System.Windows.Forms.Label()
        Me.lblInfo = New System.Windows.Forms.Label()
        Me.lblPODPaymentMode = New System.Windows.Forms.Label()
        Me.cmbPaymentMode = New System.Windows.Forms.ComboBox()
        Me.btnGenerateEBI = New System.Windows.Forms.Button()
        Me.cmbSalesChannel = New System.Windows.Forms.ComboBox()
        Me.cmbPolicyTerm = New System.Windows.Forms.ComboBox()
        Me.txtModalPremium = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtAnnualPremium = New System.Windows.Forms.TextBox()
        Me.PnlATPATS = New System.Windows.Forms.Panel()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtFundName = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cmbFunds = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.CmbTransferMonth = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.CmbAtpFund = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.RdbATPATS = New System.Windows.Forms.RadioButton()
        Me.RdbFundAllc = New System.Windows.Forms.RadioButton()
        Me.PnlFundAllc = New System.Windows.Forms.Panel()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtFRDProtecter = New System.Windows.Forms.TextBox()
        Me.txtFRDBalance = New System.Windows.Forms.TextBox()
        Me.lblFRDPreserver = New System.Windows.Forms.Label()
        Me.txtFRDGrowth = New System.Windows.Forms.TextBox()
        Me.lblFRDBalanced = New System.Windows.Forms.Label()
        Me.lblFRDProtecter = New System.Windows.Forms.Label()
        Me.lblFRDGrowth = New System.Windows.Forms.Label()
        Me.SecondPanel = New System.Windows.Forms.Panel()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtFRDPreserver2 = New System.Windows.Forms.TextBox()
        Me.lblFRDPreserver2 = New System.Windows.Forms.Label()
        Me.txtFRDFlexiBal2 = New System.Windows.Forms.TextBox()
        Me.txtFRDRICH2 = New System.Windows.Forms.TextBox()
        Me.txtFRDMultiplier2 = New System.Windows.Forms.TextBox()
        Me.lblFRDFlexiBal2 = New System.Windows.Forms.Label()
        Me.lblFRDRICH2 = New System.Windows.Forms.Label()
        Me.lblFRDMultiplier2 = New System.Windows.Forms.Label()
        Me.txtFRDProtecter2 = New System.Windows.Forms.TextBox()
        Me.txtFRDBalance2 = New System.Windows.Forms.TextBox()
        Me.txtFRDGrowth2 = New System.Windows.Forms.TextBox()
        Me.lblFRDProtecter2 = New System.Windows.Forms.Label()
        Me.lblFRDBalanced2 = New System.Windows.Forms.Label()
        Me.lblFRDGrowth2 = New System.Windows.Forms.Label()
        Me.txtFRDMaxV2 = New System.Windows.Forms.TextBox()
        Me.lblFRDRGFFund5 = New System.Windows.Forms.Label()
        Me.txtFRDRGFFund5 = New System.Windows.Forms.TextBox()
        Me.lblFRDRGFFund10 = New System.Windows.Forms.Label()
        Me.txtFRDRGFFund10 = New System.Windows.Forms.TextBox()
        Me.txtFRDFlexiBal = New System.Windows.Forms.TextBox()
        Me.txtFRDRICH = New System.Windows.Forms.TextBox()
        Me.txtFRDMultiplier = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.lblFRDFlexiBal = New System.Windows.Forms.Label()
        Me.lblFRDRICH = New System.Windows.Forms.Label()
        Me.lblFRDMultiplier = New System.Windows.Forms.Label()
        Me.txtFRDMaxV = New System.Windows.Forms.TextBox()
        Me.txtFRDPreserver = New System.Windows.Forms.TextBox()
        Me.txtLAMICRCode = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cmbPODSPYear = New System.Windows.Forms.ComboBox()
        Me.lblPODSpouseDataofBirth = New System.Windows.Forms.Label()
        Me.txtPODSpouseAge = New System.Windows.Forms.TextBox()
        Me.lblSpouseAGe = New System.Windows.Forms.Label()
        Me.cmbPODSPDay = New System.Windows.Forms.ComboBox()
        Me.cmbPODSPMonth = New System.Windows.Forms.ComboBox()
        Me.lblPODECSCity = New System.Windows.Forms.Label()
        Me.cmbPODECSCity = New System.Windows.Forms.ComboBox()
        Me.PnlATPATS.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.PnlFundAllc.SuspendLayout()
        Me.SecondPanel.SuspendLayout()
        Me.cmbCashBenefitMode = New System.Windows.Forms.ComboBox()
        Me.LabelNew = New System.Windows.Forms.Label()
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
        Me.cmbPPT.Items.AddRange(New Object() {"5", "10"})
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
        Me.lblInfo.Location = New System.Drawing.Point(217, 0)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(532, 22)
        Me.lblInfo.TabIndex = 263
        Me.lblInfo.Text = "Northwind Life Grand Parent Gifting Solution - Aggressive"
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
        Me.btnGenerateEBI.Location = New System.Drawing.Point(270, 376)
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
        Me.Label4.Text = "Modal Investment Amount"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(23, 137)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(128, 20)
        Me.Label2.TabIndex = 265
        Me.Label2.Text = "Annual Premium"
        Me.Label2.Visible = False
        '
        'txtAnnualPremium
        '
        Me.txtAnnualPremium.Location = New System.Drawing.Point(193, 137)
        Me.txtAnnualPremium.MaxLength = 8
        Me.txtAnnualPremium.Name = "txtAnnualPremium"
        Me.txtAnnualPremium.Size = New System.Drawing.Size(144, 20)
        Me.txtAnnualPremium.TabIndex = 293
        Me.txtAnnualPremium.Text = "0"
        Me.txtAnnualPremium.Visible = False
        '
        'PnlATPATS
        '
        Me.PnlATPATS.Controls.Add(Me.Label11)
        Me.PnlATPATS.Controls.Add(Me.txtFundName)
        Me.PnlATPATS.Controls.Add(Me.Label10)
        Me.PnlATPATS.Controls.Add(Me.cmbFunds)
        Me.PnlATPATS.Controls.Add(Me.Label6)
        Me.PnlATPATS.Controls.Add(Me.CmbTransferMonth)
        Me.PnlATPATS.Controls.Add(Me.Label7)
        Me.PnlATPATS.Controls.Add(Me.CmbAtpFund)
        Me.PnlATPATS.Controls.Add(Me.Label8)
        Me.PnlATPATS.Location = New System.Drawing.Point(4, 221)
        Me.PnlATPATS.Name = "PnlATPATS"
        Me.PnlATPATS.Size = New System.Drawing.Size(744, 129)
        Me.PnlATPATS.TabIndex = 300
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(384, 48)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(148, 20)
        Me.Label11.TabIndex = 270
        Me.Label11.Text = "ATP Source Fund"
        '
        'txtFundName
        '
        Me.txtFundName.Enabled = False
        Me.txtFundName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFundName.Location = New System.Drawing.Point(552, 48)
        Me.txtFundName.MaxLength = 3
        Me.txtFundName.Name = "txtFundName"
        Me.txtFundName.Size = New System.Drawing.Size(160, 20)
        Me.txtFundName.TabIndex = 269
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(16, 48)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(128, 16)
        Me.Label10.TabIndex = 267
        Me.Label10.Text = "Select Fund:"
        '
        'cmbFunds
        '
        Me.cmbFunds.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFunds.Items.AddRange(New Object() {"Income Fund"})
        Me.cmbFunds.Location = New System.Drawing.Point(184, 48)
        Me.cmbFunds.Name = "cmbFunds"
        Me.cmbFunds.Size = New System.Drawing.Size(160, 21)
        Me.cmbFunds.TabIndex = 268
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(384, 96)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(128, 16)
        Me.Label6.TabIndex = 265
        Me.Label6.Text = "ATP Transfer Date"
        '
        'CmbTransferMonth
        '
        Me.CmbTransferMonth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbTransferMonth.Items.AddRange(New Object() {"1", "15"})
        Me.CmbTransferMonth.Location = New System.Drawing.Point(552, 88)
        Me.CmbTransferMonth.Name = "CmbTransferMonth"
        Me.CmbTransferMonth.Size = New System.Drawing.Size(160, 21)
        Me.CmbTransferMonth.TabIndex = 266
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.White
        Me.Label7.Location = New System.Drawing.Point(16, 96)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(128, 16)
        Me.Label7.TabIndex = 263
        Me.Label7.Text = "Target Fund of ATP"
        '
        'CmbAtpFund
        '
        Me.CmbAtpFund.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbAtpFund.ItemHeight = 13
        Me.CmbAtpFund.Items.AddRange(New Object() {"Bluechip Fund", "Multicapgrowth Fund", "Maximiser V", "Opportunities Fund"})
        Me.CmbAtpFund.Location = New System.Drawing.Point(184, 96)
        Me.CmbAtpFund.Name = "CmbAtpFund"
        Me.CmbAtpFund.Size = New System.Drawing.Size(160, 21)
        Me.CmbAtpFund.TabIndex = 264
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.White
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(16, 8)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(136, 16)
        Me.Label8.TabIndex = 262
        Me.Label8.Text = "Fund Allocation"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.RdbATPATS)
        Me.Panel1.Controls.Add(Me.RdbFundAllc)
        Me.Panel1.Location = New System.Drawing.Point(22, 187)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(315, 30)
        Me.Panel1.TabIndex = 299
        '
        'RdbATPATS
        '
        Me.RdbATPATS.Location = New System.Drawing.Point(176, 8)
        Me.RdbATPATS.Name = "RdbATPATS"
        Me.RdbATPATS.Size = New System.Drawing.Size(104, 16)
        Me.RdbATPATS.TabIndex = 253
        Me.RdbATPATS.Text = "ATP / ATS"
        '
        'RdbFundAllc
        '
        Me.RdbFundAllc.Checked = True
        Me.RdbFundAllc.Location = New System.Drawing.Point(8, 8)
        Me.RdbFundAllc.Name = "RdbFundAllc"
        Me.RdbFundAllc.Size = New System.Drawing.Size(168, 16)
        Me.RdbFundAllc.TabIndex = 252
        Me.RdbFundAllc.TabStop = True
        Me.RdbFundAllc.Text = "Choose your fund allocation"
        '
        'PnlFundAllc
        '
        Me.PnlFundAllc.Controls.Add(Me.Label14)
        Me.PnlFundAllc.Controls.Add(Me.txtFRDProtecter)
        Me.PnlFundAllc.Controls.Add(Me.txtFRDBalance)
        Me.PnlFundAllc.Controls.Add(Me.lblFRDPreserver)
        Me.PnlFundAllc.Controls.Add(Me.txtFRDGrowth)
        Me.PnlFundAllc.Controls.Add(Me.lblFRDBalanced)
        Me.PnlFundAllc.Controls.Add(Me.lblFRDProtecter)
        Me.PnlFundAllc.Controls.Add(Me.lblFRDGrowth)
        Me.PnlFundAllc.Controls.Add(Me.SecondPanel)
        Me.PnlFundAllc.Controls.Add(Me.lblFRDRGFFund5)
        Me.PnlFundAllc.Controls.Add(Me.txtFRDRGFFund5)
        Me.PnlFundAllc.Controls.Add(Me.lblFRDRGFFund10)
        Me.PnlFundAllc.Controls.Add(Me.txtFRDRGFFund10)
        Me.PnlFundAllc.Controls.Add(Me.txtFRDFlexiBal)
        Me.PnlFundAllc.Controls.Add(Me.txtFRDRICH)
        Me.PnlFundAllc.Controls.Add(Me.txtFRDMultiplier)
        Me.PnlFundAllc.Controls.Add(Me.Label15)
        Me.PnlFundAllc.Controls.Add(Me.lblFRDFlexiBal)
        Me.PnlFundAllc.Controls.Add(Me.lblFRDRICH)
        Me.PnlFundAllc.Controls.Add(Me.lblFRDMultiplier)
        Me.PnlFundAllc.Controls.Add(Me.txtFRDMaxV)
        Me.PnlFundAllc.Controls.Add(Me.txtFRDPreserver)
        Me.PnlFundAllc.Location = New System.Drawing.Point(7, 224)
        Me.PnlFundAllc.Name = "PnlFundAllc"
        Me.PnlFundAllc.Size = New System.Drawing.Size(744, 146)
        Me.PnlFundAllc.TabIndex = 298
        Me.PnlFundAllc.Visible = False
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.White
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(16, 96)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(80, 16)
        Me.Label14.TabIndex = 142
        Me.Label14.Text = "d) Maximiser V"
        '
        'txtFRDProtecter
        '
        Me.txtFRDProtecter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDProtecter.Location = New System.Drawing.Point(403, 24)
        Me.txtFRDProtecter.MaxLength = 3
        Me.txtFRDProtecter.Name = "txtFRDProtecter"
        Me.txtFRDProtecter.Size = New System.Drawing.Size(61, 20)
        Me.txtFRDProtecter.TabIndex = 215
        Me.txtFRDProtecter.Text = "0"
        '
        'txtFRDBalance
        '
        Me.txtFRDBalance.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDBalance.Location = New System.Drawing.Point(176, 120)
        Me.txtFRDBalance.MaxLength = 3
        Me.txtFRDBalance.Name = "txtFRDBalance"
        Me.txtFRDBalance.Size = New System.Drawing.Size(61, 20)
        Me.txtFRDBalance.TabIndex = 214
        Me.txtFRDBalance.Text = "0"
        '
        'lblFRDPreserver
        '
        Me.lblFRDPreserver.BackColor = System.Drawing.Color.White
        Me.lblFRDPreserver.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDPreserver.Location = New System.Drawing.Point(243, 48)
        Me.lblFRDPreserver.Name = "lblFRDPreserver"
        Me.lblFRDPreserver.Size = New System.Drawing.Size(152, 16)
        Me.lblFRDPreserver.TabIndex = 228
        Me.lblFRDPreserver.Text = "g) Money Market Fund"
        '
        'txtFRDGrowth
        '
        Me.txtFRDGrowth.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDGrowth.Location = New System.Drawing.Point(176, 22)
        Me.txtFRDGrowth.MaxLength = 3
        Me.txtFRDGrowth.Name = "txtFRDGrowth"
        Me.txtFRDGrowth.Size = New System.Drawing.Size(61, 20)
        Me.txtFRDGrowth.TabIndex = 210
        Me.txtFRDGrowth.Text = "0"
        '
        'lblFRDBalanced
        '
        Me.lblFRDBalanced.BackColor = System.Drawing.Color.White
        Me.lblFRDBalanced.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDBalanced.Location = New System.Drawing.Point(16, 120)
        Me.lblFRDBalanced.Name = "lblFRDBalanced"
        Me.lblFRDBalanced.Size = New System.Drawing.Size(144, 16)
        Me.lblFRDBalanced.TabIndex = 226
        Me.lblFRDBalanced.Text = "e) Multi Cap Balanced Fund"
        '
        'lblFRDProtecter
        '
        Me.lblFRDProtecter.BackColor = System.Drawing.Color.White
        Me.lblFRDProtecter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDProtecter.Location = New System.Drawing.Point(243, 24)
        Me.lblFRDProtecter.Name = "lblFRDProtecter"
        Me.lblFRDProtecter.Size = New System.Drawing.Size(144, 16)
        Me.lblFRDProtecter.TabIndex = 227
        Me.lblFRDProtecter.Text = "f) Income Fund"
        '
        'lblFRDGrowth
        '
        Me.lblFRDGrowth.BackColor = System.Drawing.Color.White
        Me.lblFRDGrowth.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDGrowth.Location = New System.Drawing.Point(16, 24)
        Me.lblFRDGrowth.Name = "lblFRDGrowth"
        Me.lblFRDGrowth.Size = New System.Drawing.Size(144, 16)
        Me.lblFRDGrowth.TabIndex = 222
        Me.lblFRDGrowth.Text = "a) Multi Cap Growth Fund"
        '
        'SecondPanel
        '
        Me.SecondPanel.Controls.Add(Me.Label16)
        Me.SecondPanel.Controls.Add(Me.txtFRDPreserver2)
        Me.SecondPanel.Controls.Add(Me.lblFRDPreserver2)
        Me.SecondPanel.Controls.Add(Me.txtFRDFlexiBal2)
        Me.SecondPanel.Controls.Add(Me.txtFRDRICH2)
        Me.SecondPanel.Controls.Add(Me.txtFRDMultiplier2)
        Me.SecondPanel.Controls.Add(Me.lblFRDFlexiBal2)
        Me.SecondPanel.Controls.Add(Me.lblFRDRICH2)
        Me.SecondPanel.Controls.Add(Me.lblFRDMultiplier2)
        Me.SecondPanel.Controls.Add(Me.txtFRDProtecter2)
        Me.SecondPanel.Controls.Add(Me.txtFRDBalance2)
        Me.SecondPanel.Controls.Add(Me.txtFRDGrowth2)
        Me.SecondPanel.Controls.Add(Me.lblFRDProtecter2)
        Me.SecondPanel.Controls.Add(Me.lblFRDBalanced2)
        Me.SecondPanel.Controls.Add(Me.lblFRDGrowth2)
        Me.SecondPanel.Controls.Add(Me.txtFRDMaxV2)
        Me.SecondPanel.Location = New System.Drawing.Point(504, 8)
        Me.SecondPanel.Name = "SecondPanel"
        Me.SecondPanel.Size = New System.Drawing.Size(232, 139)
        Me.SecondPanel.TabIndex = 235
        Me.SecondPanel.Visible = False
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.White
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(8, 8)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(200, 16)
        Me.Label16.TabIndex = 154
        Me.Label16.Text = "Second Year Allocation for RGF"
        '
        'txtFRDPreserver2
        '
        Me.txtFRDPreserver2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDPreserver2.Location = New System.Drawing.Point(160, 163)
        Me.txtFRDPreserver2.MaxLength = 3
        Me.txtFRDPreserver2.Name = "txtFRDPreserver2"
        Me.txtFRDPreserver2.Size = New System.Drawing.Size(61, 20)
        Me.txtFRDPreserver2.TabIndex = 30
        Me.txtFRDPreserver2.Text = "0"
        '
        'lblFRDPreserver2
        '
        Me.lblFRDPreserver2.BackColor = System.Drawing.Color.White
        Me.lblFRDPreserver2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDPreserver2.Location = New System.Drawing.Point(8, 165)
        Me.lblFRDPreserver2.Name = "lblFRDPreserver2"
        Me.lblFRDPreserver2.Size = New System.Drawing.Size(152, 16)
        Me.lblFRDPreserver2.TabIndex = 152
        Me.lblFRDPreserver2.Text = "g) Money Market Fund"
        '
        'txtFRDFlexiBal2
        '
        Me.txtFRDFlexiBal2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDFlexiBal2.Location = New System.Drawing.Point(160, 97)
        Me.txtFRDFlexiBal2.MaxLength = 3
        Me.txtFRDFlexiBal2.Name = "txtFRDFlexiBal2"
        Me.txtFRDFlexiBal2.Size = New System.Drawing.Size(61, 20)
        Me.txtFRDFlexiBal2.TabIndex = 27
        Me.txtFRDFlexiBal2.Text = "0"
        '
        'txtFRDRICH2
        '
        Me.txtFRDRICH2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRICH2.Location = New System.Drawing.Point(160, 75)
        Me.txtFRDRICH2.MaxLength = 3
        Me.txtFRDRICH2.Name = "txtFRDRICH2"
        Me.txtFRDRICH2.Size = New System.Drawing.Size(61, 20)
        Me.txtFRDRICH2.TabIndex = 26
        Me.txtFRDRICH2.Text = "0"
        '
        'txtFRDMultiplier2
        '
        Me.txtFRDMultiplier2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDMultiplier2.Location = New System.Drawing.Point(160, 53)
        Me.txtFRDMultiplier2.MaxLength = 3
        Me.txtFRDMultiplier2.Name = "txtFRDMultiplier2"
        Me.txtFRDMultiplier2.Size = New System.Drawing.Size(61, 20)
        Me.txtFRDMultiplier2.TabIndex = 25
        Me.txtFRDMultiplier2.Text = "0"
        '
        'lblFRDFlexiBal2
        '
        Me.lblFRDFlexiBal2.BackColor = System.Drawing.Color.White
        Me.lblFRDFlexiBal2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDFlexiBal2.Location = New System.Drawing.Point(8, 100)
        Me.lblFRDFlexiBal2.Name = "lblFRDFlexiBal2"
        Me.lblFRDFlexiBal2.Size = New System.Drawing.Size(144, 14)
        Me.lblFRDFlexiBal2.TabIndex = 147
        Me.lblFRDFlexiBal2.Text = "d) Dynamic P/E Fund"
        '
        'lblFRDRICH2
        '
        Me.lblFRDRICH2.BackColor = System.Drawing.Color.White
        Me.lblFRDRICH2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDRICH2.Location = New System.Drawing.Point(8, 77)
        Me.lblFRDRICH2.Name = "lblFRDRICH2"
        Me.lblFRDRICH2.Size = New System.Drawing.Size(144, 16)
        Me.lblFRDRICH2.TabIndex = 145
        Me.lblFRDRICH2.Text = "c) Opportunities Fund"
        '
        'lblFRDMultiplier2
        '
        Me.lblFRDMultiplier2.BackColor = System.Drawing.Color.White
        Me.lblFRDMultiplier2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDMultiplier2.Location = New System.Drawing.Point(8, 55)
        Me.lblFRDMultiplier2.Name = "lblFRDMultiplier2"
        Me.lblFRDMultiplier2.Size = New System.Drawing.Size(144, 16)
        Me.lblFRDMultiplier2.TabIndex = 142
        Me.lblFRDMultiplier2.Text = "b) Bluechip Fund"
        '
        'txtFRDProtecter2
        '
        Me.txtFRDProtecter2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDProtecter2.Location = New System.Drawing.Point(160, 141)
        Me.txtFRDProtecter2.MaxLength = 3
        Me.txtFRDProtecter2.Name = "txtFRDProtecter2"
        Me.txtFRDProtecter2.Size = New System.Drawing.Size(61, 20)
        Me.txtFRDProtecter2.TabIndex = 29
        Me.txtFRDProtecter2.Text = "0"
        '
        'txtFRDBalance2
        '
        Me.txtFRDBalance2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDBalance2.Location = New System.Drawing.Point(160, 119)
        Me.txtFRDBalance2.MaxLength = 3
        Me.txtFRDBalance2.Name = "txtFRDBalance2"
        Me.txtFRDBalance2.Size = New System.Drawing.Size(61, 20)
        Me.txtFRDBalance2.TabIndex = 28
        Me.txtFRDBalance2.Text = "0"
        '
        'txtFRDGrowth2
        '
        Me.txtFRDGrowth2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDGrowth2.Location = New System.Drawing.Point(160, 31)
        Me.txtFRDGrowth2.MaxLength = 3
        Me.txtFRDGrowth2.Name = "txtFRDGrowth2"
        Me.txtFRDGrowth2.Size = New System.Drawing.Size(61, 20)
        Me.txtFRDGrowth2.TabIndex = 24
        Me.txtFRDGrowth2.Text = "0"
        '
        'lblFRDProtecter2
        '
        Me.lblFRDProtecter2.BackColor = System.Drawing.Color.White
        Me.lblFRDProtecter2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDProtecter2.Location = New System.Drawing.Point(8, 143)
        Me.lblFRDProtecter2.Name = "lblFRDProtecter2"
        Me.lblFRDProtecter2.Size = New System.Drawing.Size(144, 16)
        Me.lblFRDProtecter2.TabIndex = 151
        Me.lblFRDProtecter2.Text = "f) Income Fund"
        '
        'lblFRDBalanced2
        '
        Me.lblFRDBalanced2.BackColor = System.Drawing.Color.White
        Me.lblFRDBalanced2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDBalanced2.Location = New System.Drawing.Point(8, 121)
        Me.lblFRDBalanced2.Name = "lblFRDBalanced2"
        Me.lblFRDBalanced2.Size = New System.Drawing.Size(144, 16)
        Me.lblFRDBalanced2.TabIndex = 148
        Me.lblFRDBalanced2.Text = "e) Multi Cap Balanced Fund"
        '
        'lblFRDGrowth2
        '
        Me.lblFRDGrowth2.BackColor = System.Drawing.Color.White
        Me.lblFRDGrowth2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDGrowth2.Location = New System.Drawing.Point(8, 33)
        Me.lblFRDGrowth2.Name = "lblFRDGrowth2"
        Me.lblFRDGrowth2.Size = New System.Drawing.Size(144, 16)
        Me.lblFRDGrowth2.TabIndex = 141
        Me.lblFRDGrowth2.Text = "a) Multi Cap Growth Fund"
        '
        'txtFRDMaxV2
        '
        Me.txtFRDMaxV2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDMaxV2.Location = New System.Drawing.Point(112, 152)
        Me.txtFRDMaxV2.MaxLength = 3
        Me.txtFRDMaxV2.Name = "txtFRDMaxV2"
        Me.txtFRDMaxV2.Size = New System.Drawing.Size(61, 20)
        Me.txtFRDMaxV2.TabIndex = 236
        Me.txtFRDMaxV2.Text = "0"
        Me.txtFRDMaxV2.Visible = False
        '
        'lblFRDRGFFund5
        '
        Me.lblFRDRGFFund5.BackColor = System.Drawing.Color.White
        Me.lblFRDRGFFund5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDRGFFund5.Location = New System.Drawing.Point(243, 100)
        Me.lblFRDRGFFund5.Name = "lblFRDRGFFund5"
        Me.lblFRDRGFFund5.Size = New System.Drawing.Size(152, 16)
        Me.lblFRDRGFFund5.TabIndex = 233
        Me.lblFRDRGFFund5.Text = "i) Return Guarantee Fund 5"
        Me.lblFRDRGFFund5.Visible = False
        '
        'txtFRDRGFFund5
        '
        Me.txtFRDRGFFund5.Enabled = False
        Me.txtFRDRGFFund5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRGFFund5.Location = New System.Drawing.Point(403, 101)
        Me.txtFRDRGFFund5.MaxLength = 3
        Me.txtFRDRGFFund5.Name = "txtFRDRGFFund5"
        Me.txtFRDRGFFund5.Size = New System.Drawing.Size(61, 20)
        Me.txtFRDRGFFund5.TabIndex = 220
        Me.txtFRDRGFFund5.Text = "0"
        Me.txtFRDRGFFund5.Visible = False
        '
        'lblFRDRGFFund10
        '
        Me.lblFRDRGFFund10.BackColor = System.Drawing.Color.White
        Me.lblFRDRGFFund10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDRGFFund10.Location = New System.Drawing.Point(243, 126)
        Me.lblFRDRGFFund10.Name = "lblFRDRGFFund10"
        Me.lblFRDRGFFund10.Size = New System.Drawing.Size(152, 16)
        Me.lblFRDRGFFund10.TabIndex = 234
        Me.lblFRDRGFFund10.Text = "j)Return Guarantee Fund 10"
        Me.lblFRDRGFFund10.Visible = False
        '
        'txtFRDRGFFund10
        '
        Me.txtFRDRGFFund10.Enabled = False
        Me.txtFRDRGFFund10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRGFFund10.Location = New System.Drawing.Point(403, 127)
        Me.txtFRDRGFFund10.MaxLength = 3
        Me.txtFRDRGFFund10.Name = "txtFRDRGFFund10"
        Me.txtFRDRGFFund10.Size = New System.Drawing.Size(61, 20)
        Me.txtFRDRGFFund10.TabIndex = 221
        Me.txtFRDRGFFund10.Text = "0"
        Me.txtFRDRGFFund10.Visible = False
        '
        'txtFRDFlexiBal
        '
        Me.txtFRDFlexiBal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDFlexiBal.Location = New System.Drawing.Point(403, 74)
        Me.txtFRDFlexiBal.MaxLength = 3
        Me.txtFRDFlexiBal.Name = "txtFRDFlexiBal"
        Me.txtFRDFlexiBal.Size = New System.Drawing.Size(61, 20)
        Me.txtFRDFlexiBal.TabIndex = 213
        Me.txtFRDFlexiBal.Text = "0"
        Me.txtFRDFlexiBal.Visible = False
        '
        'txtFRDRICH
        '
        Me.txtFRDRICH.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRICH.Location = New System.Drawing.Point(176, 72)
        Me.txtFRDRICH.MaxLength = 3
        Me.txtFRDRICH.Name = "txtFRDRICH"
        Me.txtFRDRICH.Size = New System.Drawing.Size(61, 20)
        Me.txtFRDRICH.TabIndex = 212
        Me.txtFRDRICH.Text = "0"
        '
        'txtFRDMultiplier
        '
        Me.txtFRDMultiplier.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDMultiplier.Location = New System.Drawing.Point(176, 48)
        Me.txtFRDMultiplier.MaxLength = 3
        Me.txtFRDMultiplier.Name = "txtFRDMultiplier"
        Me.txtFRDMultiplier.Size = New System.Drawing.Size(61, 20)
        Me.txtFRDMultiplier.TabIndex = 211
        Me.txtFRDMultiplier.Text = "0"
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.White
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(16, 8)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(136, 16)
        Me.Label15.TabIndex = 230
        Me.Label15.Text = "Fund Allocation"
        '
        'lblFRDFlexiBal
        '
        Me.lblFRDFlexiBal.BackColor = System.Drawing.Color.White
        Me.lblFRDFlexiBal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDFlexiBal.Location = New System.Drawing.Point(243, 76)
        Me.lblFRDFlexiBal.Name = "lblFRDFlexiBal"
        Me.lblFRDFlexiBal.Size = New System.Drawing.Size(144, 14)
        Me.lblFRDFlexiBal.TabIndex = 225
        Me.lblFRDFlexiBal.Text = "h) Dynamic P/E Fund"
        Me.lblFRDFlexiBal.Visible = False
        '
        'lblFRDRICH
        '
        Me.lblFRDRICH.BackColor = System.Drawing.Color.White
        Me.lblFRDRICH.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDRICH.Location = New System.Drawing.Point(16, 72)
        Me.lblFRDRICH.Name = "lblFRDRICH"
        Me.lblFRDRICH.Size = New System.Drawing.Size(144, 16)
        Me.lblFRDRICH.TabIndex = 224
        Me.lblFRDRICH.Text = "c) Opportunities Fund"
        '
        'lblFRDMultiplier
        '
        Me.lblFRDMultiplier.BackColor = System.Drawing.Color.White
        Me.lblFRDMultiplier.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDMultiplier.Location = New System.Drawing.Point(16, 48)
        Me.lblFRDMultiplier.Name = "lblFRDMultiplier"
        Me.lblFRDMultiplier.Size = New System.Drawing.Size(144, 16)
        Me.lblFRDMultiplier.TabIndex = 223
        Me.lblFRDMultiplier.Text = "b) Bluechip Fund"
        '
        'txtFRDMaxV
        '
        Me.txtFRDMaxV.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDMaxV.Location = New System.Drawing.Point(176, 96)
        Me.txtFRDMaxV.MaxLength = 3
        Me.txtFRDMaxV.Name = "txtFRDMaxV"
        Me.txtFRDMaxV.Size = New System.Drawing.Size(61, 20)
        Me.txtFRDMaxV.TabIndex = 143
        Me.txtFRDMaxV.Text = "0"
        '
        'txtFRDPreserver
        '
        Me.txtFRDPreserver.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDPreserver.Location = New System.Drawing.Point(403, 46)
        Me.txtFRDPreserver.MaxLength = 3
        Me.txtFRDPreserver.Name = "txtFRDPreserver"
        Me.txtFRDPreserver.Size = New System.Drawing.Size(61, 20)
        Me.txtFRDPreserver.TabIndex = 216
        Me.txtFRDPreserver.Text = "0"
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
        Me.cmbPODSPYear.Location = New System.Drawing.Point(647, 169)
        Me.cmbPODSPYear.Name = "cmbPODSPYear"
        Me.cmbPODSPYear.Size = New System.Drawing.Size(60, 21)
        Me.cmbPODSPYear.TabIndex = 304
        '
        'lblPODSpouseDataofBirth
        '
        Me.lblPODSpouseDataofBirth.Location = New System.Drawing.Point(394, 169)
        Me.lblPODSpouseDataofBirth.Name = "lblPODSpouseDataofBirth"
        Me.lblPODSpouseDataofBirth.Size = New System.Drawing.Size(120, 16)
        Me.lblPODSpouseDataofBirth.TabIndex = 301
        Me.lblPODSpouseDataofBirth.Text = "Spouse Date of Birth"
        '
        'txtPODSpouseAge
        '
        Me.txtPODSpouseAge.Enabled = False
        Me.txtPODSpouseAge.Location = New System.Drawing.Point(563, 201)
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
        Me.lblSpouseAGe.Location = New System.Drawing.Point(394, 201)
        Me.lblSpouseAGe.Name = "lblSpouseAGe"
        Me.lblSpouseAGe.Size = New System.Drawing.Size(80, 16)
        Me.lblSpouseAGe.TabIndex = 306
        Me.lblSpouseAGe.Text = "Spouse Age"
        '
        'cmbPODSPDay
        '
        Me.cmbPODSPDay.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODSPDay.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30", "31"})
        Me.cmbPODSPDay.Location = New System.Drawing.Point(563, 169)
        Me.cmbPODSPDay.Name = "cmbPODSPDay"
        Me.cmbPODSPDay.Size = New System.Drawing.Size(36, 21)
        Me.cmbPODSPDay.TabIndex = 302
        '
        'cmbPODSPMonth
        '
        Me.cmbPODSPMonth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODSPMonth.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12"})
        Me.cmbPODSPMonth.Location = New System.Drawing.Point(605, 169)
        Me.cmbPODSPMonth.Name = "cmbPODSPMonth"
        Me.cmbPODSPMonth.Size = New System.Drawing.Size(36, 21)
        Me.cmbPODSPMonth.TabIndex = 303
        '
        'lblPODECSCity
        '
        Me.lblPODECSCity.Location = New System.Drawing.Point(23, 166)
        Me.lblPODECSCity.Name = "lblPODECSCity"
        Me.lblPODECSCity.Size = New System.Drawing.Size(51, 20)
        Me.lblPODECSCity.TabIndex = 309
        Me.lblPODECSCity.Text = "ECS City"
        Me.lblPODECSCity.Visible = False
        '
        'cmbPODECSCity
        '
        Me.cmbPODECSCity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODECSCity.Location = New System.Drawing.Point(191, 166)
        Me.cmbPODECSCity.Name = "cmbPODECSCity"
        Me.cmbPODECSCity.Size = New System.Drawing.Size(144, 21)
        Me.cmbPODECSCity.TabIndex = 310
        Me.cmbPODECSCity.Visible = False
        '
        'LabelNew
        '
        Me.LabelNew.Location = New System.Drawing.Point(25, 140)
        Me.LabelNew.Name = "LabelNew"
        Me.LabelNew.Size = New System.Drawing.Size(148, 20)
        Me.LabelNew.TabIndex = 320
        Me.LabelNew.Text = "Cash Benefit Mode"
        '
        'cmbCashBenefitMode
        '
        Me.cmbCashBenefitMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCashBenefitMode.Enabled = True
        Me.cmbCashBenefitMode.Items.AddRange(New Object() {"Annual", "Monthly"})
        Me.cmbCashBenefitMode.Location = New System.Drawing.Point(193, 140)
        Me.cmbCashBenefitMode.Name = "cmbCashBenefitMode"
        Me.cmbCashBenefitMode.Size = New System.Drawing.Size(144, 21)
        Me.cmbCashBenefitMode.TabIndex = 319
        '
        'GrandParentGiftingSolutionAggressive
        '
        Me.Controls.Add(Me.LabelNew)
        Me.Controls.Add(Me.cmbCashBenefitMode)
        Me.Controls.Add(Me.lblPODECSCity)
        Me.Controls.Add(Me.cmbPODECSCity)
        Me.Controls.Add(Me.cmbPODSPYear)
        Me.Controls.Add(Me.lblPODSpouseDataofBirth)
        Me.Controls.Add(Me.txtPODSpouseAge)
        Me.Controls.Add(Me.lblSpouseAGe)
        Me.Controls.Add(Me.cmbPODSPDay)
        Me.Controls.Add(Me.cmbPODSPMonth)
        Me.Controls.Add(Me.PnlATPATS)
        Me.Controls.Add(Me.txtLAMICRCode)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.PnlFundAllc)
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
        Me.Name = "GrandParentGiftingSolutionAggressive"
        Me.Size = New System.Drawing.Size(754, 540)
        Me.PnlATPATS.ResumeLayout(False)
        Me.PnlATPATS.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.PnlFundAllc.ResumeLayout(False)
        Me.PnlFundAllc.PerformLayout()
        Me.SecondPanel.ResumeLayout(False)
        Me.SecondPanel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
