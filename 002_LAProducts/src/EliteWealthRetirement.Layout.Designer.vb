Imports LAProducts.My
Imports System.Resources

Partial Public Class EliteWealthRetirement : Inherits Product
#Region " Windows Form Designer generated code "
#Region " Windows Form Designer generated code "
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.GPSNP = New System.Windows.Forms.GroupBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.RdbATPATS = New System.Windows.Forms.RadioButton
        Me.RdbFundAllc = New System.Windows.Forms.RadioButton
        Me.txtAnnualIncome = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtppTerm = New System.Windows.Forms.TextBox
        Me.chkAnnualincome = New System.Windows.Forms.RadioButton
        Me.RDModal = New System.Windows.Forms.RadioButton
        Me.txtPODModalPremium = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.cmbPortfolio = New System.Windows.Forms.ComboBox
        Me.cmbSalesChannel = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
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
        Me.lblPODInfoMain = New System.Windows.Forms.Label
        Me.lblInfo = New System.Windows.Forms.Label
        Me.cmbPODSPYear = New System.Windows.Forms.ComboBox
        Me.lblPODSpouseDataofBirth = New System.Windows.Forms.Label
        Me.txtPODSpouseAge = New System.Windows.Forms.TextBox
        Me.lblSpouseAGe = New System.Windows.Forms.Label
        Me.lblPODPaymentMode = New System.Windows.Forms.Label
        Me.txtPODTerm = New System.Windows.Forms.TextBox
        Me.cmbPODPaymentMode = New System.Windows.Forms.ComboBox
        Me.cmbPODSPDay = New System.Windows.Forms.ComboBox
        Me.cmbPODSPMonth = New System.Windows.Forms.ComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.cmbPlannedAge = New System.Windows.Forms.ComboBox
        Me.PnlFundAllc = New System.Windows.Forms.Panel
        Me.Label14 = New System.Windows.Forms.Label
        Me.txtFRDProtecter = New System.Windows.Forms.TextBox
        Me.txtFRDBalance = New System.Windows.Forms.TextBox
        Me.lblFRDPreserver = New System.Windows.Forms.Label
        Me.txtFRDGrowth = New System.Windows.Forms.TextBox
        Me.lblFRDBalanced = New System.Windows.Forms.Label
        Me.lblFRDProtecter = New System.Windows.Forms.Label
        Me.lblFRDGrowth = New System.Windows.Forms.Label
        Me.SecondPanel = New System.Windows.Forms.Panel
        Me.Label16 = New System.Windows.Forms.Label
        Me.txtFRDPreserver2 = New System.Windows.Forms.TextBox
        Me.lblFRDPreserver2 = New System.Windows.Forms.Label
        Me.txtFRDFlexiBal2 = New System.Windows.Forms.TextBox
        Me.txtFRDRICH2 = New System.Windows.Forms.TextBox
        Me.txtFRDMultiplier2 = New System.Windows.Forms.TextBox
        Me.lblFRDFlexiBal2 = New System.Windows.Forms.Label
        Me.lblFRDRICH2 = New System.Windows.Forms.Label
        Me.lblFRDMultiplier2 = New System.Windows.Forms.Label
        Me.txtFRDProtecter2 = New System.Windows.Forms.TextBox
        Me.txtFRDBalance2 = New System.Windows.Forms.TextBox
        Me.txtFRDGrowth2 = New System.Windows.Forms.TextBox
        Me.lblFRDProtecter2 = New System.Windows.Forms.Label
        Me.lblFRDBalanced2 = New System.Windows.Forms.Label
        Me.lblFRDGrowth2 = New System.Windows.Forms.Label
        Me.txtFRDMaxV2 = New System.Windows.Forms.TextBox
        Me.lblFRDRGFFund5 = New System.Windows.Forms.Label
        Me.txtFRDRGFFund5 = New System.Windows.Forms.TextBox
        Me.lblFRDRGFFund10 = New System.Windows.Forms.Label
        Me.txtFRDRGFFund10 = New System.Windows.Forms.TextBox
        Me.txtFRDFlexiBal = New System.Windows.Forms.TextBox
        Me.txtFRDRICH = New System.Windows.Forms.TextBox
        Me.txtFRDMultiplier = New System.Windows.Forms.TextBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.lblFRDFlexiBal = New System.Windows.Forms.Label
        Me.lblFRDRICH = New System.Windows.Forms.Label
        Me.lblFRDMultiplier = New System.Windows.Forms.Label
        Me.txtFRDMaxV = New System.Windows.Forms.TextBox
        Me.txtFRDPreserver = New System.Windows.Forms.TextBox
        Me.PnlATPATS = New System.Windows.Forms.Panel
        Me.Label11 = New System.Windows.Forms.Label
        Me.txtFundName = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.cmbFunds = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.CmbTransferMonth = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.CmbAtpFund = New System.Windows.Forms.ComboBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.btnGenerateEBI = New System.Windows.Forms.Button
        Me.ChkNRI = New System.Windows.Forms.CheckBox
        Me.GPSNP.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.PnlFundAllc.SuspendLayout()
        Me.SecondPanel.SuspendLayout()
        Me.PnlATPATS.SuspendLayout()
        Me.SuspendLayout()
        '
        'GPSNP
        '
        Me.GPSNP.BackColor = System.Drawing.Color.White
        Me.GPSNP.Controls.Add(Me.ChkNRI)
        Me.GPSNP.Controls.Add(Me.Panel1)
        Me.GPSNP.Controls.Add(Me.txtAnnualIncome)
        Me.GPSNP.Controls.Add(Me.Label1)
        Me.GPSNP.Controls.Add(Me.txtppTerm)
        Me.GPSNP.Controls.Add(Me.chkAnnualincome)
        Me.GPSNP.Controls.Add(Me.RDModal)
        Me.GPSNP.Controls.Add(Me.txtPODModalPremium)
        Me.GPSNP.Controls.Add(Me.Label3)
        Me.GPSNP.Controls.Add(Me.Label8)
        Me.GPSNP.Controls.Add(Me.cmbPortfolio)
        Me.GPSNP.Controls.Add(Me.cmbSalesChannel)
        Me.GPSNP.Controls.Add(Me.Label5)
        Me.GPSNP.Controls.Add(Me.ChkPan)
        Me.GPSNP.Controls.Add(Me.chkFrm60)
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
        Me.GPSNP.Controls.Add(Me.lblPODInfoMain)
        Me.GPSNP.Controls.Add(Me.lblInfo)
        Me.GPSNP.Controls.Add(Me.cmbPODSPYear)
        Me.GPSNP.Controls.Add(Me.lblPODSpouseDataofBirth)
        Me.GPSNP.Controls.Add(Me.txtPODSpouseAge)
        Me.GPSNP.Controls.Add(Me.lblSpouseAGe)
        Me.GPSNP.Controls.Add(Me.lblPODPaymentMode)
        Me.GPSNP.Controls.Add(Me.txtPODTerm)
        Me.GPSNP.Controls.Add(Me.cmbPODPaymentMode)
        Me.GPSNP.Controls.Add(Me.cmbPODSPDay)
        Me.GPSNP.Controls.Add(Me.cmbPODSPMonth)
        Me.GPSNP.Controls.Add(Me.Label6)
        Me.GPSNP.Controls.Add(Me.cmbPlannedAge)
        Me.GPSNP.Controls.Add(Me.PnlFundAllc)
        Me.GPSNP.Controls.Add(Me.PnlATPATS)
        Me.GPSNP.Controls.Add(Me.btnGenerateEBI)
        Me.GPSNP.Location = New System.Drawing.Point(-2, -4)
        Me.GPSNP.Name = "GPSNP"
        Me.GPSNP.Size = New System.Drawing.Size(764, 660)
        Me.GPSNP.TabIndex = 0
        Me.GPSNP.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.RdbATPATS)
        Me.Panel1.Controls.Add(Me.RdbFundAllc)
        Me.Panel1.Location = New System.Drawing.Point(16, 184)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(312, 32)
        Me.Panel1.TabIndex = 252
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
        'txtAnnualIncome
        '
        Me.txtAnnualIncome.Location = New System.Drawing.Point(184, 136)
        Me.txtAnnualIncome.MaxLength = 8
        Me.txtAnnualIncome.Name = "txtAnnualIncome"
        Me.txtAnnualIncome.Size = New System.Drawing.Size(160, 20)
        Me.txtAnnualIncome.TabIndex = 245
        Me.txtAnnualIncome.Text = ""
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(400, 160)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(160, 20)
        Me.Label1.TabIndex = 244
        Me.Label1.Text = "Premium Payment Term "
        '
        'txtppTerm
        '
        Me.txtppTerm.Enabled = False
        Me.txtppTerm.Location = New System.Drawing.Point(568, 160)
        Me.txtppTerm.MaxLength = 8
        Me.txtppTerm.Name = "txtppTerm"
        Me.txtppTerm.ReadOnly = True
        Me.txtppTerm.Size = New System.Drawing.Size(136, 20)
        Me.txtppTerm.TabIndex = 243
        Me.txtppTerm.Text = "5"
        '
        'chkAnnualincome
        '
        Me.chkAnnualincome.BackColor = System.Drawing.Color.White
        Me.chkAnnualincome.Location = New System.Drawing.Point(16, 136)
        Me.chkAnnualincome.Name = "chkAnnualincome"
        Me.chkAnnualincome.Size = New System.Drawing.Size(160, 24)
        Me.chkAnnualincome.TabIndex = 241
        Me.chkAnnualincome.Text = "Annual income  amount"
        '
        'RDModal
        '
        Me.RDModal.BackColor = System.Drawing.Color.White
        Me.RDModal.Location = New System.Drawing.Point(16, 112)
        Me.RDModal.Name = "RDModal"
        Me.RDModal.Size = New System.Drawing.Size(152, 24)
        Me.RDModal.TabIndex = 240
        Me.RDModal.Text = "Annual Premium amount"
        '
        'txtPODModalPremium
        '
        Me.txtPODModalPremium.Location = New System.Drawing.Point(184, 112)
        Me.txtPODModalPremium.MaxLength = 8
        Me.txtPODModalPremium.Name = "txtPODModalPremium"
        Me.txtPODModalPremium.Size = New System.Drawing.Size(160, 20)
        Me.txtPODModalPremium.TabIndex = 239
        Me.txtPODModalPremium.Text = ""
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(400, 48)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(148, 20)
        Me.Label3.TabIndex = 208
        Me.Label3.Text = "Policy Term "
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.White
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(16, 160)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(148, 20)
        Me.Label8.TabIndex = 207
        Me.Label8.Text = "Choice of Portfolio Stratergy"
        '
        'cmbPortfolio
        '
        Me.cmbPortfolio.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPortfolio.Enabled = False
        Me.cmbPortfolio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPortfolio.ItemHeight = 13
        Me.cmbPortfolio.Items.AddRange(New Object() {"LifeCycle Based", "Fixed", "Trigger"})
        Me.cmbPortfolio.Location = New System.Drawing.Point(184, 160)
        Me.cmbPortfolio.Name = "cmbPortfolio"
        Me.cmbPortfolio.Size = New System.Drawing.Size(160, 21)
        Me.cmbPortfolio.TabIndex = 205
        '
        'cmbSalesChannel
        '
        Me.cmbSalesChannel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSalesChannel.Items.AddRange(New Object() {"Proprietary", "Agency", "CA and Brokers"})
        Me.cmbSalesChannel.Location = New System.Drawing.Point(184, 88)
        Me.cmbSalesChannel.Name = "cmbSalesChannel"
        Me.cmbSalesChannel.Size = New System.Drawing.Size(160, 21)
        Me.cmbSalesChannel.TabIndex = 200
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.White
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(16, 80)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(80, 20)
        Me.Label5.TabIndex = 201
        Me.Label5.Text = "Sales Channel"
        '
        'ChkPan
        '
        Me.ChkPan.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.ChkPan.Enabled = False
        Me.ChkPan.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkPan.Location = New System.Drawing.Point(392, 545)
        Me.ChkPan.Name = "ChkPan"
        Me.ChkPan.Size = New System.Drawing.Size(64, 15)
        Me.ChkPan.TabIndex = 56
        Me.ChkPan.Text = "PAN"
        '
        'chkFrm60
        '
        Me.chkFrm60.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkFrm60.Enabled = False
        Me.chkFrm60.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFrm60.Location = New System.Drawing.Point(464, 544)
        Me.chkFrm60.Name = "chkFrm60"
        Me.chkFrm60.Size = New System.Drawing.Size(88, 16)
        Me.chkFrm60.TabIndex = 57
        Me.chkFrm60.Text = "FORM60/61"
        '
        'cmbLAPayModeFPD
        '
        Me.cmbLAPayModeFPD.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAPayModeFPD.Location = New System.Drawing.Point(496, 512)
        Me.cmbLAPayModeFPD.Name = "cmbLAPayModeFPD"
        Me.cmbLAPayModeFPD.Size = New System.Drawing.Size(100, 21)
        Me.cmbLAPayModeFPD.TabIndex = 52
        '
        'lblPayModefpd
        '
        Me.lblPayModefpd.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblPayModefpd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPayModefpd.Location = New System.Drawing.Point(320, 512)
        Me.lblPayModefpd.Name = "lblPayModefpd"
        Me.lblPayModefpd.Size = New System.Drawing.Size(166, 14)
        Me.lblPayModefpd.TabIndex = 51
        Me.lblPayModefpd.Text = "Mode of First Premium Payment"
        '
        'txtLACollectedFirstPremium
        '
        Me.txtLACollectedFirstPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtLACollectedFirstPremium.Location = New System.Drawing.Point(216, 512)
        Me.txtLACollectedFirstPremium.MaxLength = 10
        Me.txtLACollectedFirstPremium.Name = "txtLACollectedFirstPremium"
        Me.txtLACollectedFirstPremium.Size = New System.Drawing.Size(98, 20)
        Me.txtLACollectedFirstPremium.TabIndex = 50
        Me.TotalFPD = ""
        '
        'lblLACollectedFirstPremium
        '
        Me.lblLACollectedFirstPremium.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLACollectedFirstPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLACollectedFirstPremium.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblLACollectedFirstPremium.Location = New System.Drawing.Point(88, 504)
        Me.lblLACollectedFirstPremium.Name = "lblLACollectedFirstPremium"
        Me.lblLACollectedFirstPremium.Size = New System.Drawing.Size(126, 26)
        Me.lblLACollectedFirstPremium.TabIndex = 49
        Me.lblLACollectedFirstPremium.Text = "Collected Product First Premium Deposit"
        '
        'chkLAEBIProofProvided
        '
        Me.chkLAEBIProofProvided.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkLAEBIProofProvided.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLAEBIProofProvided.Location = New System.Drawing.Point(600, 480)
        Me.chkLAEBIProofProvided.Name = "chkLAEBIProofProvided"
        Me.chkLAEBIProofProvided.Size = New System.Drawing.Size(164, 16)
        Me.chkLAEBIProofProvided.TabIndex = 53
        Me.chkLAEBIProofProvided.Text = "Signed BI Provided"
        '
        'btnDelete
        '
        Me.btnDelete.BackColor = System.Drawing.Color.Gray
        Me.btnDelete.Location = New System.Drawing.Point(8, 512)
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
        Me.cmbLAIncomeProof.Location = New System.Drawing.Point(80, 480)
        Me.cmbLAIncomeProof.Name = "cmbLAIncomeProof"
        Me.cmbLAIncomeProof.Size = New System.Drawing.Size(160, 21)
        Me.cmbLAIncomeProof.TabIndex = 44
        '
        'lblLAIncomeProof
        '
        Me.lblLAIncomeProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAIncomeProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAIncomeProof.Location = New System.Drawing.Point(8, 480)
        Me.lblLAIncomeProof.Name = "lblLAIncomeProof"
        Me.lblLAIncomeProof.Size = New System.Drawing.Size(72, 16)
        Me.lblLAIncomeProof.TabIndex = 43
        Me.lblLAIncomeProof.Text = "Income Proof"
        '
        'txtLAMICRCode
        '
        Me.txtLAMICRCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLAMICRCode.Location = New System.Drawing.Point(408, 488)
        Me.txtLAMICRCode.MaxLength = 9
        Me.txtLAMICRCode.Name = "txtLAMICRCode"
        Me.txtLAMICRCode.Size = New System.Drawing.Size(77, 20)
        Me.txtLAMICRCode.TabIndex = 46
        Me.MicrCode = ""
        '
        'txtLAPinCode
        '
        Me.txtLAPinCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLAPinCode.Location = New System.Drawing.Point(544, 488)
        Me.txtLAPinCode.MaxLength = 6
        Me.txtLAPinCode.Name = "txtLAPinCode"
        Me.txtLAPinCode.Size = New System.Drawing.Size(46, 20)
        Me.txtLAPinCode.TabIndex = 48
        Me.PinCode = ""
        '
        'cmbLAIdentityProof
        '
        Me.cmbLAIdentityProof.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAIdentityProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLAIdentityProof.ItemHeight = 13
        Me.cmbLAIdentityProof.Items.AddRange(New Object() {"Yes", "No"})
        Me.cmbLAIdentityProof.Location = New System.Drawing.Point(528, 456)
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
        Me.cmbLAAddressProof.Location = New System.Drawing.Point(288, 456)
        Me.cmbLAAddressProof.Name = "cmbLAAddressProof"
        Me.cmbLAAddressProof.Size = New System.Drawing.Size(170, 21)
        Me.cmbLAAddressProof.TabIndex = 40
        '
        'txtLAApplicationNo
        '
        Me.txtLAApplicationNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLAApplicationNo.Location = New System.Drawing.Point(112, 456)
        Me.txtLAApplicationNo.MaxLength = 15
        Me.txtLAApplicationNo.Name = "txtLAApplicationNo"
        Me.txtLAApplicationNo.Size = New System.Drawing.Size(62, 20)
        Me.txtLAApplicationNo.TabIndex = 38
        Me.AppNo = ""
        '
        'chkLANomProposerAppointee
        '
        Me.chkLANomProposerAppointee.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkLANomProposerAppointee.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLANomProposerAppointee.Location = New System.Drawing.Point(600, 512)
        Me.chkLANomProposerAppointee.Name = "chkLANomProposerAppointee"
        Me.chkLANomProposerAppointee.Size = New System.Drawing.Size(164, 12)
        Me.chkLANomProposerAppointee.TabIndex = 55
        Me.chkLANomProposerAppointee.Text = "Nom / Proposer / Appointee"
        '
        'chkLAHtWt
        '
        Me.chkLAHtWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkLAHtWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLAHtWt.Location = New System.Drawing.Point(600, 496)
        Me.chkLAHtWt.Name = "chkLAHtWt"
        Me.chkLAHtWt.Size = New System.Drawing.Size(164, 16)
        Me.chkLAHtWt.TabIndex = 54
        Me.chkLAHtWt.Text = "Ht / Wt & Med Qs Answered"
        '
        'lblLAMICRCode
        '
        Me.lblLAMICRCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAMICRCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAMICRCode.Location = New System.Drawing.Point(240, 488)
        Me.lblLAMICRCode.Name = "lblLAMICRCode"
        Me.lblLAMICRCode.Size = New System.Drawing.Size(162, 14)
        Me.lblLAMICRCode.TabIndex = 45
        Me.lblLAMICRCode.Text = "MICR Code from ECS Mandate"
        '
        'lblLAPinCode
        '
        Me.lblLAPinCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAPinCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAPinCode.Location = New System.Drawing.Point(488, 488)
        Me.lblLAPinCode.Name = "lblLAPinCode"
        Me.lblLAPinCode.Size = New System.Drawing.Size(52, 16)
        Me.lblLAPinCode.TabIndex = 47
        Me.lblLAPinCode.Text = "Pin Code"
        '
        'lblLAIdentityProof
        '
        Me.lblLAIdentityProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAIdentityProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAIdentityProof.Location = New System.Drawing.Point(464, 456)
        Me.lblLAIdentityProof.Name = "lblLAIdentityProof"
        Me.lblLAIdentityProof.Size = New System.Drawing.Size(72, 16)
        Me.lblLAIdentityProof.TabIndex = 41
        Me.lblLAIdentityProof.Text = "Identity Proof"
        '
        'lblLAAddressProof
        '
        Me.lblLAAddressProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAAddressProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAAddressProof.Location = New System.Drawing.Point(176, 456)
        Me.lblLAAddressProof.Name = "lblLAAddressProof"
        Me.lblLAAddressProof.Size = New System.Drawing.Size(110, 14)
        Me.lblLAAddressProof.TabIndex = 39
        Me.lblLAAddressProof.Text = "Address/Photo Proof"
        '
        'lblLAApplicationNo
        '
        Me.lblLAApplicationNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAApplicationNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAApplicationNo.Location = New System.Drawing.Point(8, 456)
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
        Me.lblLAMain.Location = New System.Drawing.Point(8, 440)
        Me.lblLAMain.Name = "lblLAMain"
        Me.lblLAMain.Size = New System.Drawing.Size(754, 136)
        Me.lblLAMain.TabIndex = 36
        Me.lblLAMain.Text = "Please Enter Additional Fields for Login Assistant (To be filled up by Advisors/F" & _
        "SCs/UMs)"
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
        Me.lblInfo.Location = New System.Drawing.Point(368, 10)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(384, 22)
        Me.lblInfo.TabIndex = 0
        Me.lblInfo.Text = "OBTERO Elite  Retirement Solution"
        Me.lblInfo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbPODSPYear
        '
        Me.cmbPODSPYear.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODSPYear.Location = New System.Drawing.Point(672, 96)
        Me.cmbPODSPYear.Name = "cmbPODSPYear"
        Me.cmbPODSPYear.Size = New System.Drawing.Size(56, 21)
        Me.cmbPODSPYear.TabIndex = 132
        '
        'lblPODSpouseDataofBirth
        '
        Me.lblPODSpouseDataofBirth.Location = New System.Drawing.Point(400, 104)
        Me.lblPODSpouseDataofBirth.Name = "lblPODSpouseDataofBirth"
        Me.lblPODSpouseDataofBirth.Size = New System.Drawing.Size(120, 16)
        Me.lblPODSpouseDataofBirth.TabIndex = 129
        Me.lblPODSpouseDataofBirth.Text = "Spouse Date of Birth"
        '
        'txtPODSpouseAge
        '
        Me.txtPODSpouseAge.Enabled = False
        Me.txtPODSpouseAge.Location = New System.Drawing.Point(568, 120)
        Me.txtPODSpouseAge.Name = "txtPODSpouseAge"
        Me.txtPODSpouseAge.ReadOnly = True
        Me.txtPODSpouseAge.Size = New System.Drawing.Size(160, 20)
        Me.txtPODSpouseAge.TabIndex = 154
        Me.txtPODSpouseAge.TabStop = False
        Me.txtPODSpouseAge.Text = "0"
        '
        'lblSpouseAGe
        '
        Me.lblSpouseAGe.BackColor = System.Drawing.Color.White
        Me.lblSpouseAGe.Location = New System.Drawing.Point(400, 128)
        Me.lblSpouseAGe.Name = "lblSpouseAGe"
        Me.lblSpouseAGe.Size = New System.Drawing.Size(112, 16)
        Me.lblSpouseAGe.TabIndex = 155
        Me.lblSpouseAGe.Text = "Spouse Age"
        '
        'lblPODPaymentMode
        '
        Me.lblPODPaymentMode.Location = New System.Drawing.Point(400, 72)
        Me.lblPODPaymentMode.Name = "lblPODPaymentMode"
        Me.lblPODPaymentMode.Size = New System.Drawing.Size(128, 20)
        Me.lblPODPaymentMode.TabIndex = 2
        Me.lblPODPaymentMode.Text = "Premium Frequency"
        '
        'txtPODTerm
        '
        Me.txtPODTerm.Location = New System.Drawing.Point(568, 48)
        Me.txtPODTerm.MaxLength = 8
        Me.txtPODTerm.Name = "txtPODTerm"
        Me.txtPODTerm.ReadOnly = True
        Me.txtPODTerm.Size = New System.Drawing.Size(160, 20)
        Me.txtPODTerm.TabIndex = 124
        Me.txtPODTerm.Text = ""
        '
        'cmbPODPaymentMode
        '
        Me.cmbPODPaymentMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODPaymentMode.Enabled = False
        Me.cmbPODPaymentMode.Items.AddRange(New Object() {"Yearly", "Half-Yearly", "Monthly-ECS", "Monthly-Cash/Cheque", "Monthly-CC / PDC / DD"})
        Me.cmbPODPaymentMode.Location = New System.Drawing.Point(568, 72)
        Me.cmbPODPaymentMode.Name = "cmbPODPaymentMode"
        Me.cmbPODPaymentMode.Size = New System.Drawing.Size(160, 21)
        Me.cmbPODPaymentMode.TabIndex = 3
        '
        'cmbPODSPDay
        '
        Me.cmbPODSPDay.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODSPDay.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30", "31"})
        Me.cmbPODSPDay.Location = New System.Drawing.Point(568, 96)
        Me.cmbPODSPDay.Name = "cmbPODSPDay"
        Me.cmbPODSPDay.Size = New System.Drawing.Size(48, 21)
        Me.cmbPODSPDay.TabIndex = 130
        '
        'cmbPODSPMonth
        '
        Me.cmbPODSPMonth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODSPMonth.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12"})
        Me.cmbPODSPMonth.Location = New System.Drawing.Point(624, 96)
        Me.cmbPODSPMonth.Name = "cmbPODSPMonth"
        Me.cmbPODSPMonth.Size = New System.Drawing.Size(44, 21)
        Me.cmbPODSPMonth.TabIndex = 131
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(16, 56)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(128, 16)
        Me.Label6.TabIndex = 237
        Me.Label6.Text = "Planned Retirement Age"
        '
        'cmbPlannedAge
        '
        Me.cmbPlannedAge.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPlannedAge.Items.AddRange(New Object() {"7", "10"})
        Me.cmbPlannedAge.Location = New System.Drawing.Point(184, 56)
        Me.cmbPlannedAge.Name = "cmbPlannedAge"
        Me.cmbPlannedAge.Size = New System.Drawing.Size(160, 21)
        Me.cmbPlannedAge.TabIndex = 238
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
        Me.PnlFundAllc.Location = New System.Drawing.Point(16, 224)
        Me.PnlFundAllc.Name = "PnlFundAllc"
        Me.PnlFundAllc.Size = New System.Drawing.Size(744, 184)
        Me.PnlFundAllc.TabIndex = 246
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.White
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(248, 96)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(80, 16)
        Me.Label14.TabIndex = 142
        Me.Label14.Text = "j) Maximiser V"
        '
        'txtFRDProtecter
        '
        Me.txtFRDProtecter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDProtecter.Location = New System.Drawing.Point(176, 144)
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
        Me.lblFRDPreserver.Location = New System.Drawing.Point(248, 24)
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
        Me.lblFRDBalanced.Location = New System.Drawing.Point(16, 128)
        Me.lblFRDBalanced.Name = "lblFRDBalanced"
        Me.lblFRDBalanced.Size = New System.Drawing.Size(144, 16)
        Me.lblFRDBalanced.TabIndex = 226
        Me.lblFRDBalanced.Text = "e) Multi Cap Balanced Fund"
        '
        'lblFRDProtecter
        '
        Me.lblFRDProtecter.BackColor = System.Drawing.Color.White
        Me.lblFRDProtecter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDProtecter.Location = New System.Drawing.Point(16, 152)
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
        Me.SecondPanel.Size = New System.Drawing.Size(232, 192)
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
        Me.lblFRDRGFFund5.Location = New System.Drawing.Point(248, 48)
        Me.lblFRDRGFFund5.Name = "lblFRDRGFFund5"
        Me.lblFRDRGFFund5.Size = New System.Drawing.Size(152, 16)
        Me.lblFRDRGFFund5.TabIndex = 233
        Me.lblFRDRGFFund5.Text = "h) Return Guarantee Fund 5"
        '
        'txtFRDRGFFund5
        '
        Me.txtFRDRGFFund5.Enabled = False
        Me.txtFRDRGFFund5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRGFFund5.Location = New System.Drawing.Point(408, 48)
        Me.txtFRDRGFFund5.MaxLength = 3
        Me.txtFRDRGFFund5.Name = "txtFRDRGFFund5"
        Me.txtFRDRGFFund5.Size = New System.Drawing.Size(61, 20)
        Me.txtFRDRGFFund5.TabIndex = 220
        Me.txtFRDRGFFund5.Text = "0"
        '
        'lblFRDRGFFund10
        '
        Me.lblFRDRGFFund10.BackColor = System.Drawing.Color.White
        Me.lblFRDRGFFund10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDRGFFund10.Location = New System.Drawing.Point(248, 72)
        Me.lblFRDRGFFund10.Name = "lblFRDRGFFund10"
        Me.lblFRDRGFFund10.Size = New System.Drawing.Size(152, 16)
        Me.lblFRDRGFFund10.TabIndex = 234
        Me.lblFRDRGFFund10.Text = "i)Return Guarantee Fund 10"
        '
        'txtFRDRGFFund10
        '
        Me.txtFRDRGFFund10.Enabled = False
        Me.txtFRDRGFFund10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRGFFund10.Location = New System.Drawing.Point(408, 72)
        Me.txtFRDRGFFund10.MaxLength = 3
        Me.txtFRDRGFFund10.Name = "txtFRDRGFFund10"
        Me.txtFRDRGFFund10.Size = New System.Drawing.Size(61, 20)
        Me.txtFRDRGFFund10.TabIndex = 221
        Me.txtFRDRGFFund10.Text = "0"
        '
        'txtFRDFlexiBal
        '
        Me.txtFRDFlexiBal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDFlexiBal.Location = New System.Drawing.Point(176, 96)
        Me.txtFRDFlexiBal.MaxLength = 3
        Me.txtFRDFlexiBal.Name = "txtFRDFlexiBal"
        Me.txtFRDFlexiBal.Size = New System.Drawing.Size(61, 20)
        Me.txtFRDFlexiBal.TabIndex = 213
        Me.txtFRDFlexiBal.Text = "0"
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
        Me.lblFRDFlexiBal.Location = New System.Drawing.Point(16, 96)
        Me.lblFRDFlexiBal.Name = "lblFRDFlexiBal"
        Me.lblFRDFlexiBal.Size = New System.Drawing.Size(144, 14)
        Me.lblFRDFlexiBal.TabIndex = 225
        Me.lblFRDFlexiBal.Text = "d) Dynamic P/E Fund"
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
        Me.lblFRDMultiplier.Location = New System.Drawing.Point(16, 56)
        Me.lblFRDMultiplier.Name = "lblFRDMultiplier"
        Me.lblFRDMultiplier.Size = New System.Drawing.Size(144, 16)
        Me.lblFRDMultiplier.TabIndex = 223
        Me.lblFRDMultiplier.Text = "b) Bluechip Fund"
        '
        'txtFRDMaxV
        '
        Me.txtFRDMaxV.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDMaxV.Location = New System.Drawing.Point(408, 96)
        Me.txtFRDMaxV.MaxLength = 3
        Me.txtFRDMaxV.Name = "txtFRDMaxV"
        Me.txtFRDMaxV.Size = New System.Drawing.Size(61, 20)
        Me.txtFRDMaxV.TabIndex = 143
        Me.txtFRDMaxV.Text = "0"
        '
        'txtFRDPreserver
        '
        Me.txtFRDPreserver.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDPreserver.Location = New System.Drawing.Point(408, 22)
        Me.txtFRDPreserver.MaxLength = 3
        Me.txtFRDPreserver.Name = "txtFRDPreserver"
        Me.txtFRDPreserver.Size = New System.Drawing.Size(61, 20)
        Me.txtFRDPreserver.TabIndex = 216
        Me.txtFRDPreserver.Text = "0"
        '
        'PnlATPATS
        '
        Me.PnlATPATS.Controls.Add(Me.Label11)
        Me.PnlATPATS.Controls.Add(Me.txtFundName)
        Me.PnlATPATS.Controls.Add(Me.Label10)
        Me.PnlATPATS.Controls.Add(Me.cmbFunds)
        Me.PnlATPATS.Controls.Add(Me.Label4)
        Me.PnlATPATS.Controls.Add(Me.CmbTransferMonth)
        Me.PnlATPATS.Controls.Add(Me.Label2)
        Me.PnlATPATS.Controls.Add(Me.CmbAtpFund)
        Me.PnlATPATS.Controls.Add(Me.Label7)
        Me.PnlATPATS.Location = New System.Drawing.Point(16, 224)
        Me.PnlATPATS.Name = "PnlATPATS"
        Me.PnlATPATS.Size = New System.Drawing.Size(744, 184)
        Me.PnlATPATS.TabIndex = 249
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(16, 80)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(148, 20)
        Me.Label11.TabIndex = 270
        Me.Label11.Text = "ATP Source Fund"
        '
        'txtFundName
        '
        Me.txtFundName.Enabled = False
        Me.txtFundName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFundName.Location = New System.Drawing.Point(184, 80)
        Me.txtFundName.MaxLength = 3
        Me.txtFundName.Name = "txtFundName"
        Me.txtFundName.Size = New System.Drawing.Size(160, 20)
        Me.txtFundName.TabIndex = 269
        Me.txtFundName.Text = ""
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(16, 40)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(128, 16)
        Me.Label10.TabIndex = 267
        Me.Label10.Text = "Select Fund:"
        '
        'cmbFunds
        '
        Me.cmbFunds.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFunds.Items.AddRange(New Object() {"Income Fund", "Money Market Fund"})
        Me.cmbFunds.Location = New System.Drawing.Point(184, 40)
        Me.cmbFunds.Name = "cmbFunds"
        Me.cmbFunds.Size = New System.Drawing.Size(160, 21)
        Me.cmbFunds.TabIndex = 268
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(16, 168)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(128, 16)
        Me.Label4.TabIndex = 265
        Me.Label4.Text = "ATP Transfer Date"
        '
        'CmbTransferMonth
        '
        Me.CmbTransferMonth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbTransferMonth.Items.AddRange(New Object() {"1", "15"})
        Me.CmbTransferMonth.Location = New System.Drawing.Point(184, 160)
        Me.CmbTransferMonth.Name = "CmbTransferMonth"
        Me.CmbTransferMonth.Size = New System.Drawing.Size(160, 21)
        Me.CmbTransferMonth.TabIndex = 266
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(16, 128)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(128, 16)
        Me.Label2.TabIndex = 263
        Me.Label2.Text = "Target Fund of ATP"
        '
        'CmbAtpFund
        '
        Me.CmbAtpFund.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbAtpFund.Items.AddRange(New Object() {"Bluechip Fund", "Multicapgrowth Fund", "Maximiser V", "Opportunities Fund"})
        Me.CmbAtpFund.Location = New System.Drawing.Point(184, 120)
        Me.CmbAtpFund.Name = "CmbAtpFund"
        Me.CmbAtpFund.Size = New System.Drawing.Size(160, 21)
        Me.CmbAtpFund.TabIndex = 264
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.White
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(16, 16)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(136, 16)
        Me.Label7.TabIndex = 262
        Me.Label7.Text = "Fund Allocation"
        '
        'btnGenerateEBI
        '
        Me.btnGenerateEBI.BackColor = System.Drawing.Color.Gray
        Me.btnGenerateEBI.Location = New System.Drawing.Point(344, 416)
        Me.btnGenerateEBI.Name = "btnGenerateEBI"
        Me.btnGenerateEBI.Size = New System.Drawing.Size(180, 23)
        Me.btnGenerateEBI.TabIndex = 35
        Me.btnGenerateEBI.Text = "Generate EBI"
        '
        'ChkNRI
        '
        Me.ChkNRI.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.ChkNRI.Enabled = False
        Me.ChkNRI.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkNRI.Location = New System.Drawing.Point(568, 544)
        Me.ChkNRI.Name = "ChkNRI"
        Me.ChkNRI.Size = New System.Drawing.Size(168, 16)
        Me.ChkNRI.TabIndex = 253
        Me.ChkNRI.Text = "PAN Declaration (for NRI’s)"
        '
        'EliteWealthIIRetirement
        '
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.GPSNP)
        Me.Name = "EliteWealthIIRetirement"
        Me.Size = New System.Drawing.Size(764, 568)
        Me.GPSNP.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.PnlFundAllc.ResumeLayout(False)
        Me.SecondPanel.ResumeLayout(False)
        Me.PnlATPATS.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region
#End Region

End Class
