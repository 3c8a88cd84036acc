Option Strict Off
Option Explicit On
Partial Public Class PinnacleSuper
	Inherits Product
#Region " Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.GPILN = New System.Windows.Forms.GroupBox
		Me.chkNRI = New System.Windows.Forms.CheckBox
		Me.ChkPan = New System.Windows.Forms.CheckBox
		Me.chkFrm60 = New System.Windows.Forms.CheckBox
		Me.SecondPanel = New System.Windows.Forms.Panel
		Me.txtFRDMaxV2 = New System.Windows.Forms.TextBox
		Me.Label17 = New System.Windows.Forms.Label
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
		Me.txtFRDNAVA = New System.Windows.Forms.TextBox
		Me.lblFRDNAVA = New System.Windows.Forms.Label
		Me.lblFRDNAVB = New System.Windows.Forms.Label
		Me.txtFRDNAVB = New System.Windows.Forms.TextBox
		Me.lblFRDNAVC = New System.Windows.Forms.Label
		Me.txtFRDNAVC = New System.Windows.Forms.TextBox
		Me.lblFRDRGFFund5 = New System.Windows.Forms.Label
		Me.txtFRDRGFFund5 = New System.Windows.Forms.TextBox
		Me.lblFRDRGFFund10 = New System.Windows.Forms.Label
		Me.txtFRDRGFFund10 = New System.Windows.Forms.TextBox
		Me.Label10 = New System.Windows.Forms.Label
		Me.Label11 = New System.Windows.Forms.Label
		Me.Label12 = New System.Windows.Forms.Label
		Me.Label13 = New System.Windows.Forms.Label
		Me.txtFRDRiderNSAGE = New System.Windows.Forms.TextBox
		Me.txtFRDRiderST = New System.Windows.Forms.TextBox
		Me.txtFRDRiderEC = New System.Windows.Forms.TextBox
		Me.txtFRDRiderTotalPremium = New System.Windows.Forms.TextBox
		Me.txtFRDRiderTerm3 = New System.Windows.Forms.TextBox
		Me.txtFRDRiderSA3 = New System.Windows.Forms.TextBox
		Me.lblFRDinfo3 = New System.Windows.Forms.Label
		Me.lblFRDinfo2 = New System.Windows.Forms.Label
		Me.chkFRDRider3 = New System.Windows.Forms.CheckBox
		Me.Label9 = New System.Windows.Forms.Label
		Me.txtFRDRiderPremium3 = New System.Windows.Forms.TextBox
		Me.btntopup = New System.Windows.Forms.Button
		Me.txtFRDFlexiBal = New System.Windows.Forms.TextBox
		Me.txtFRDRICH = New System.Windows.Forms.TextBox
		Me.txtFRDMultiplier = New System.Windows.Forms.TextBox
		Me.lblFRDFlexiBal = New System.Windows.Forms.Label
		Me.lblFRDRICH = New System.Windows.Forms.Label
		Me.lblFRDMultiplier = New System.Windows.Forms.Label
		Me.txtFRDPreserver = New System.Windows.Forms.TextBox
		Me.txtFRDProtecter = New System.Windows.Forms.TextBox
		Me.txtFRDBalance = New System.Windows.Forms.TextBox
		Me.txtFRDGrowth = New System.Windows.Forms.TextBox
		Me.lblFRDPreserver = New System.Windows.Forms.Label
		Me.lblFRDProtecter = New System.Windows.Forms.Label
		Me.lblFRDBalanced = New System.Windows.Forms.Label
		Me.lblFRDGrowth = New System.Windows.Forms.Label
		Me.Label8 = New System.Windows.Forms.Label
		Me.cmbPortfolio = New System.Windows.Forms.ComboBox
		Me.Label7 = New System.Windows.Forms.Label
		Me.Label6 = New System.Windows.Forms.Label
		Me.CmbPPo = New System.Windows.Forms.ComboBox
		Me.cmbSalesChannel = New System.Windows.Forms.ComboBox
		Me.Label5 = New System.Windows.Forms.Label
		Me.txtPODTerm = New System.Windows.Forms.TextBox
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
		Me.btnGenerateEBI = New System.Windows.Forms.Button
		Me.btnGenerateQPE = New System.Windows.Forms.Button
		Me.txtPODTotalFirstpremium = New System.Windows.Forms.TextBox
		Me.lblPODTotalFirstPremium = New System.Windows.Forms.Label
		Me.lblPODECSCity = New System.Windows.Forms.Label
		Me.cmbPODECSCity = New System.Windows.Forms.ComboBox
		Me.txtPODSumAssured = New System.Windows.Forms.TextBox
		Me.txtPODAnnualPremium = New System.Windows.Forms.TextBox
		Me.cmbPODPaymentMode = New System.Windows.Forms.ComboBox
		Me.txtPODModalPremium = New System.Windows.Forms.TextBox
		Me.lblPODInfo = New System.Windows.Forms.Label
		Me.lblPODSumAssured = New System.Windows.Forms.Label
		Me.lblPODAnnualPremium = New System.Windows.Forms.Label
		Me.lblPODTermofIllustration = New System.Windows.Forms.Label
		Me.lblPODModalPremium = New System.Windows.Forms.Label
		Me.lblPODPaymentMode = New System.Windows.Forms.Label
		Me.lblPODInfoMain = New System.Windows.Forms.Label
		Me.lblInfo = New System.Windows.Forms.Label
		Me.Label1 = New System.Windows.Forms.Label
		Me.Label2 = New System.Windows.Forms.Label
		Me.Label3 = New System.Windows.Forms.Label
		Me.CheckBox1 = New System.Windows.Forms.CheckBox
		Me.Label4 = New System.Windows.Forms.Label
		Me.txtPODPPT = New System.Windows.Forms.TextBox
		Me.Label14 = New System.Windows.Forms.Label
		Me.txtFRDMaxV = New System.Windows.Forms.TextBox
		Me.Label15 = New System.Windows.Forms.Label
		Me.GPILN.SuspendLayout()
		Me.SecondPanel.SuspendLayout()
		Me.SuspendLayout()
		'
		'GPILN
		'
		Me.GPILN.BackColor = System.Drawing.Color.White
		Me.GPILN.Controls.Add(Me.chkNRI)
		Me.GPILN.Controls.Add(Me.ChkPan)
		Me.GPILN.Controls.Add(Me.chkFrm60)
		Me.GPILN.Controls.Add(Me.SecondPanel)
		Me.GPILN.Controls.Add(Me.txtFRDNAVA)
		Me.GPILN.Controls.Add(Me.lblFRDNAVA)
		Me.GPILN.Controls.Add(Me.lblFRDNAVB)
		Me.GPILN.Controls.Add(Me.txtFRDNAVB)
		Me.GPILN.Controls.Add(Me.lblFRDNAVC)
		Me.GPILN.Controls.Add(Me.txtFRDNAVC)
		Me.GPILN.Controls.Add(Me.lblFRDRGFFund5)
		Me.GPILN.Controls.Add(Me.txtFRDRGFFund5)
		Me.GPILN.Controls.Add(Me.lblFRDRGFFund10)
		Me.GPILN.Controls.Add(Me.txtFRDRGFFund10)
		Me.GPILN.Controls.Add(Me.Label10)
		Me.GPILN.Controls.Add(Me.Label11)
		Me.GPILN.Controls.Add(Me.Label12)
		Me.GPILN.Controls.Add(Me.Label13)
		Me.GPILN.Controls.Add(Me.txtFRDRiderNSAGE)
		Me.GPILN.Controls.Add(Me.txtFRDRiderST)
		Me.GPILN.Controls.Add(Me.txtFRDRiderEC)
		Me.GPILN.Controls.Add(Me.txtFRDRiderTotalPremium)
		Me.GPILN.Controls.Add(Me.txtFRDRiderTerm3)
		Me.GPILN.Controls.Add(Me.txtFRDRiderSA3)
		Me.GPILN.Controls.Add(Me.lblFRDinfo3)
		Me.GPILN.Controls.Add(Me.lblFRDinfo2)
		Me.GPILN.Controls.Add(Me.chkFRDRider3)
		Me.GPILN.Controls.Add(Me.Label9)
		Me.GPILN.Controls.Add(Me.txtFRDRiderPremium3)
		Me.GPILN.Controls.Add(Me.btntopup)
		Me.GPILN.Controls.Add(Me.txtFRDFlexiBal)
		Me.GPILN.Controls.Add(Me.txtFRDRICH)
		Me.GPILN.Controls.Add(Me.txtFRDMultiplier)
		Me.GPILN.Controls.Add(Me.lblFRDFlexiBal)
		Me.GPILN.Controls.Add(Me.lblFRDRICH)
		Me.GPILN.Controls.Add(Me.lblFRDMultiplier)
		Me.GPILN.Controls.Add(Me.txtFRDPreserver)
		Me.GPILN.Controls.Add(Me.txtFRDProtecter)
		Me.GPILN.Controls.Add(Me.txtFRDBalance)
		Me.GPILN.Controls.Add(Me.txtFRDGrowth)
		Me.GPILN.Controls.Add(Me.lblFRDPreserver)
		Me.GPILN.Controls.Add(Me.lblFRDProtecter)
		Me.GPILN.Controls.Add(Me.lblFRDBalanced)
		Me.GPILN.Controls.Add(Me.lblFRDGrowth)
		Me.GPILN.Controls.Add(Me.Label8)
		Me.GPILN.Controls.Add(Me.cmbPortfolio)
		Me.GPILN.Controls.Add(Me.Label7)
		Me.GPILN.Controls.Add(Me.Label6)
		Me.GPILN.Controls.Add(Me.CmbPPo)
		Me.GPILN.Controls.Add(Me.cmbSalesChannel)
		Me.GPILN.Controls.Add(Me.Label5)
		Me.GPILN.Controls.Add(Me.txtPODTerm)
		Me.GPILN.Controls.Add(Me.cmbLAPayModeFPD)
		Me.GPILN.Controls.Add(Me.lblPayModefpd)
		Me.GPILN.Controls.Add(Me.txtLACollectedFirstPremium)
		Me.GPILN.Controls.Add(Me.lblLACollectedFirstPremium)
		Me.GPILN.Controls.Add(Me.chkLAEBIProofProvided)
		Me.GPILN.Controls.Add(Me.btnDelete)
		Me.GPILN.Controls.Add(Me.cmbLAIncomeProof)
		Me.GPILN.Controls.Add(Me.lblLAIncomeProof)
		Me.GPILN.Controls.Add(Me.txtLAMICRCode)
		Me.GPILN.Controls.Add(Me.txtLAPinCode)
		Me.GPILN.Controls.Add(Me.cmbLAIdentityProof)
		Me.GPILN.Controls.Add(Me.cmbLAAddressProof)
		Me.GPILN.Controls.Add(Me.txtLAApplicationNo)
		Me.GPILN.Controls.Add(Me.chkLANomProposerAppointee)
		Me.GPILN.Controls.Add(Me.chkLAHtWt)
		Me.GPILN.Controls.Add(Me.lblLAMICRCode)
		Me.GPILN.Controls.Add(Me.lblLAPinCode)
		Me.GPILN.Controls.Add(Me.lblLAIdentityProof)
		Me.GPILN.Controls.Add(Me.lblLAAddressProof)
		Me.GPILN.Controls.Add(Me.lblLAApplicationNo)
		Me.GPILN.Controls.Add(Me.lblLAMain)
		Me.GPILN.Controls.Add(Me.btnGenerateEBI)
		Me.GPILN.Controls.Add(Me.btnGenerateQPE)
		Me.GPILN.Controls.Add(Me.txtPODTotalFirstpremium)
		Me.GPILN.Controls.Add(Me.lblPODTotalFirstPremium)
		Me.GPILN.Controls.Add(Me.lblPODECSCity)
		Me.GPILN.Controls.Add(Me.cmbPODECSCity)
		Me.GPILN.Controls.Add(Me.txtPODSumAssured)
		Me.GPILN.Controls.Add(Me.txtPODAnnualPremium)
		Me.GPILN.Controls.Add(Me.cmbPODPaymentMode)
		Me.GPILN.Controls.Add(Me.txtPODModalPremium)
		Me.GPILN.Controls.Add(Me.lblPODInfo)
		Me.GPILN.Controls.Add(Me.lblPODSumAssured)
		Me.GPILN.Controls.Add(Me.lblPODAnnualPremium)
		Me.GPILN.Controls.Add(Me.lblPODTermofIllustration)
		Me.GPILN.Controls.Add(Me.lblPODModalPremium)
		Me.GPILN.Controls.Add(Me.lblPODPaymentMode)
		Me.GPILN.Controls.Add(Me.lblPODInfoMain)
		Me.GPILN.Controls.Add(Me.lblInfo)
		Me.GPILN.Controls.Add(Me.Label1)
		Me.GPILN.Controls.Add(Me.Label2)
		Me.GPILN.Controls.Add(Me.Label3)
		Me.GPILN.Controls.Add(Me.CheckBox1)
		Me.GPILN.Controls.Add(Me.Label4)
		Me.GPILN.Controls.Add(Me.txtPODPPT)
		Me.GPILN.Controls.Add(Me.Label14)
		Me.GPILN.Controls.Add(Me.txtFRDMaxV)
		Me.GPILN.Controls.Add(Me.Label15)
		Me.GPILN.Location = New System.Drawing.Point(6, 11)
		Me.GPILN.Name = "GPILN"
		Me.GPILN.Size = New System.Drawing.Size(764, 725)
		Me.GPILN.TabIndex = 3
		Me.GPILN.TabStop = False
		'
		'chkNRI
		'
		Me.chkNRI.BackColor = System.Drawing.Color.FromArgb(CType(255, Byte), CType(192, Byte), CType(128, Byte))
		Me.chkNRI.Enabled = False
		Me.chkNRI.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkNRI.Location = New System.Drawing.Point(456, 688)
		Me.chkNRI.Name = "chkNRI"
		Me.chkNRI.Size = New System.Drawing.Size(176, 15)
		Me.chkNRI.TabIndex = 170
		Me.chkNRI.Text = "PAN Declaration (for NRI’s)"
		'
		'ChkPan
		'
		Me.ChkPan.BackColor = System.Drawing.Color.FromArgb(CType(255, Byte), CType(192, Byte), CType(128, Byte))
		Me.ChkPan.Enabled = False
		Me.ChkPan.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ChkPan.Location = New System.Drawing.Point(264, 688)
		Me.ChkPan.Name = "ChkPan"
		Me.ChkPan.Size = New System.Drawing.Size(96, 15)
		Me.ChkPan.TabIndex = 39
		Me.ChkPan.Text = "PAN"
		'
		'chkFrm60
		'
		Me.chkFrm60.BackColor = System.Drawing.Color.FromArgb(CType(255, Byte), CType(192, Byte), CType(128, Byte))
		Me.chkFrm60.Enabled = False
		Me.chkFrm60.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkFrm60.Location = New System.Drawing.Point(360, 688)
		Me.chkFrm60.Name = "chkFrm60"
		Me.chkFrm60.Size = New System.Drawing.Size(96, 15)
		Me.chkFrm60.TabIndex = 40
		Me.chkFrm60.Text = "FORM60/61"
		'
		'SecondPanel
		'
		Me.SecondPanel.Controls.Add(Me.txtFRDMaxV2)
		Me.SecondPanel.Controls.Add(Me.Label17)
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
		Me.SecondPanel.Location = New System.Drawing.Point(24, 360)
		Me.SecondPanel.Name = "SecondPanel"
		Me.SecondPanel.Size = New System.Drawing.Size(456, 136)
		Me.SecondPanel.TabIndex = 169
		Me.SecondPanel.Visible = False
		'
		'txtFRDMaxV2
		'
		Me.txtFRDMaxV2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtFRDMaxV2.Location = New System.Drawing.Point(384, 104)
		Me.txtFRDMaxV2.MaxLength = 3
		Me.txtFRDMaxV2.Name = "txtFRDMaxV2"
		Me.txtFRDMaxV2.Size = New System.Drawing.Size(61, 20)
		Me.txtFRDMaxV2.TabIndex = 156
		Me.txtFRDMaxV2.Text = "0"
		'
		'Label17
		'
		Me.Label17.BackColor = System.Drawing.Color.White
		Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label17.Location = New System.Drawing.Point(232, 104)
		Me.Label17.Name = "Label17"
		Me.Label17.Size = New System.Drawing.Size(152, 16)
		Me.Label17.TabIndex = 155
		Me.Label17.Text = "h) Maximiser V"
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
		Me.txtFRDPreserver2.Location = New System.Drawing.Point(384, 80)
		Me.txtFRDPreserver2.MaxLength = 3
		Me.txtFRDPreserver2.Name = "txtFRDPreserver2"
		Me.txtFRDPreserver2.Size = New System.Drawing.Size(61, 20)
		Me.txtFRDPreserver2.TabIndex = 153
		Me.txtFRDPreserver2.Text = "0"
		'
		'lblFRDPreserver2
		'
		Me.lblFRDPreserver2.BackColor = System.Drawing.Color.White
		Me.lblFRDPreserver2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblFRDPreserver2.Location = New System.Drawing.Point(232, 80)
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
		Me.txtFRDFlexiBal2.TabIndex = 146
		Me.txtFRDFlexiBal2.Text = "0"
		'
		'txtFRDRICH2
		'
		Me.txtFRDRICH2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtFRDRICH2.Location = New System.Drawing.Point(160, 75)
		Me.txtFRDRICH2.MaxLength = 3
		Me.txtFRDRICH2.Name = "txtFRDRICH2"
		Me.txtFRDRICH2.Size = New System.Drawing.Size(61, 20)
		Me.txtFRDRICH2.TabIndex = 144
		Me.txtFRDRICH2.Text = "0"
		'
		'txtFRDMultiplier2
		'
		Me.txtFRDMultiplier2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtFRDMultiplier2.Location = New System.Drawing.Point(160, 53)
		Me.txtFRDMultiplier2.MaxLength = 3
		Me.txtFRDMultiplier2.Name = "txtFRDMultiplier2"
		Me.txtFRDMultiplier2.Size = New System.Drawing.Size(61, 20)
		Me.txtFRDMultiplier2.TabIndex = 143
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
		Me.txtFRDProtecter2.Location = New System.Drawing.Point(384, 56)
		Me.txtFRDProtecter2.MaxLength = 3
		Me.txtFRDProtecter2.Name = "txtFRDProtecter2"
		Me.txtFRDProtecter2.Size = New System.Drawing.Size(61, 20)
		Me.txtFRDProtecter2.TabIndex = 150
		Me.txtFRDProtecter2.Text = "0"
		'
		'txtFRDBalance2
		'
		Me.txtFRDBalance2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtFRDBalance2.Location = New System.Drawing.Point(384, 32)
		Me.txtFRDBalance2.MaxLength = 3
		Me.txtFRDBalance2.Name = "txtFRDBalance2"
		Me.txtFRDBalance2.Size = New System.Drawing.Size(61, 20)
		Me.txtFRDBalance2.TabIndex = 149
		Me.txtFRDBalance2.Text = "0"
		'
		'txtFRDGrowth2
		'
		Me.txtFRDGrowth2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtFRDGrowth2.Location = New System.Drawing.Point(160, 31)
		Me.txtFRDGrowth2.MaxLength = 3
		Me.txtFRDGrowth2.Name = "txtFRDGrowth2"
		Me.txtFRDGrowth2.Size = New System.Drawing.Size(61, 20)
		Me.txtFRDGrowth2.TabIndex = 140
		Me.txtFRDGrowth2.Text = "0"
		'
		'lblFRDProtecter2
		'
		Me.lblFRDProtecter2.BackColor = System.Drawing.Color.White
		Me.lblFRDProtecter2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblFRDProtecter2.Location = New System.Drawing.Point(232, 56)
		Me.lblFRDProtecter2.Name = "lblFRDProtecter2"
		Me.lblFRDProtecter2.Size = New System.Drawing.Size(144, 16)
		Me.lblFRDProtecter2.TabIndex = 151
		Me.lblFRDProtecter2.Text = "f) Income Fund"
		'
		'lblFRDBalanced2
		'
		Me.lblFRDBalanced2.BackColor = System.Drawing.Color.White
		Me.lblFRDBalanced2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblFRDBalanced2.Location = New System.Drawing.Point(232, 32)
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
		'txtFRDNAVA
		'
		Me.txtFRDNAVA.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtFRDNAVA.Location = New System.Drawing.Point(672, 352)
		Me.txtFRDNAVA.MaxLength = 3
		Me.txtFRDNAVA.Name = "txtFRDNAVA"
		Me.txtFRDNAVA.Size = New System.Drawing.Size(61, 20)
		Me.txtFRDNAVA.TabIndex = 141
		Me.txtFRDNAVA.Text = "0"
		Me.txtFRDNAVA.Visible = False
		'
		'lblFRDNAVA
		'
		Me.lblFRDNAVA.BackColor = System.Drawing.Color.White
		Me.lblFRDNAVA.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblFRDNAVA.Location = New System.Drawing.Point(520, 352)
		Me.lblFRDNAVA.Name = "lblFRDNAVA"
		Me.lblFRDNAVA.Size = New System.Drawing.Size(152, 16)
		Me.lblFRDNAVA.TabIndex = 141
		Me.lblFRDNAVA.Text = "h) Highest NAV Fund A"
		Me.lblFRDNAVA.Visible = False
		'
		'lblFRDNAVB
		'
		Me.lblFRDNAVB.BackColor = System.Drawing.Color.White
		Me.lblFRDNAVB.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblFRDNAVB.Location = New System.Drawing.Point(248, 248)
		Me.lblFRDNAVB.Name = "lblFRDNAVB"
		Me.lblFRDNAVB.Size = New System.Drawing.Size(152, 16)
		Me.lblFRDNAVB.TabIndex = 142
		Me.lblFRDNAVB.Text = "h) Highest NAV Fund B"
		'
		'txtFRDNAVB
		'
		Me.txtFRDNAVB.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtFRDNAVB.Location = New System.Drawing.Point(400, 246)
		Me.txtFRDNAVB.MaxLength = 3
		Me.txtFRDNAVB.Name = "txtFRDNAVB"
		Me.txtFRDNAVB.Size = New System.Drawing.Size(61, 20)
		Me.txtFRDNAVB.TabIndex = 142
		Me.txtFRDNAVB.Text = "0"
		'
		'lblFRDNAVC
		'
		Me.lblFRDNAVC.BackColor = System.Drawing.Color.White
		Me.lblFRDNAVC.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblFRDNAVC.Location = New System.Drawing.Point(520, 328)
		Me.lblFRDNAVC.Name = "lblFRDNAVC"
		Me.lblFRDNAVC.Size = New System.Drawing.Size(152, 16)
		Me.lblFRDNAVC.TabIndex = 143
		Me.lblFRDNAVC.Text = "j) Highest NAV Fund C"
		Me.lblFRDNAVC.Visible = False
		'
		'txtFRDNAVC
		'
		Me.txtFRDNAVC.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtFRDNAVC.Location = New System.Drawing.Point(672, 328)
		Me.txtFRDNAVC.MaxLength = 3
		Me.txtFRDNAVC.Name = "txtFRDNAVC"
		Me.txtFRDNAVC.Size = New System.Drawing.Size(61, 20)
		Me.txtFRDNAVC.TabIndex = 143
		Me.txtFRDNAVC.Text = "0"
		Me.txtFRDNAVC.Visible = False
		'
		'lblFRDRGFFund5
		'
		Me.lblFRDRGFFund5.BackColor = System.Drawing.Color.White
		Me.lblFRDRGFFund5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblFRDRGFFund5.Location = New System.Drawing.Point(248, 270)
		Me.lblFRDRGFFund5.Name = "lblFRDRGFFund5"
		Me.lblFRDRGFFund5.Size = New System.Drawing.Size(152, 16)
		Me.lblFRDRGFFund5.TabIndex = 144
		Me.lblFRDRGFFund5.Text = "i) Return Guarantee Fund 5"
		'
		'txtFRDRGFFund5
		'
		Me.txtFRDRGFFund5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtFRDRGFFund5.Location = New System.Drawing.Point(400, 268)
		Me.txtFRDRGFFund5.MaxLength = 3
		Me.txtFRDRGFFund5.Name = "txtFRDRGFFund5"
		Me.txtFRDRGFFund5.Size = New System.Drawing.Size(61, 20)
		Me.txtFRDRGFFund5.TabIndex = 144
		Me.txtFRDRGFFund5.Text = "0"
		'
		'lblFRDRGFFund10
		'
		Me.lblFRDRGFFund10.BackColor = System.Drawing.Color.White
		Me.lblFRDRGFFund10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblFRDRGFFund10.Location = New System.Drawing.Point(248, 292)
		Me.lblFRDRGFFund10.Name = "lblFRDRGFFund10"
		Me.lblFRDRGFFund10.Size = New System.Drawing.Size(152, 16)
		Me.lblFRDRGFFund10.TabIndex = 145
		Me.lblFRDRGFFund10.Text = "j)Return Guarantee Fund 10"
		'
		'txtFRDRGFFund10
		'
		Me.txtFRDRGFFund10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtFRDRGFFund10.Location = New System.Drawing.Point(400, 290)
		Me.txtFRDRGFFund10.MaxLength = 3
		Me.txtFRDRGFFund10.Name = "txtFRDRGFFund10"
		Me.txtFRDRGFFund10.Size = New System.Drawing.Size(61, 20)
		Me.txtFRDRGFFund10.TabIndex = 145
		Me.txtFRDRGFFund10.Text = "0"
		'
		'Label10
		'
		Me.Label10.BackColor = System.Drawing.Color.White
		Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label10.Location = New System.Drawing.Point(520, 292)
		Me.Label10.Name = "Label10"
		Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.Yes
		Me.Label10.Size = New System.Drawing.Size(104, 16)
		Me.Label10.TabIndex = 167
		Me.Label10.Text = "Total rider premium"
		'
		'Label11
		'
		Me.Label11.BackColor = System.Drawing.Color.White
		Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label11.Location = New System.Drawing.Point(536, 248)
		Me.Label11.Name = "Label11"
		Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.Yes
		Me.Label11.Size = New System.Drawing.Size(88, 16)
		Me.Label11.TabIndex = 166
		Me.Label11.Text = "Service Tax"
		'
		'Label12
		'
		Me.Label12.BackColor = System.Drawing.Color.White
		Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label12.Location = New System.Drawing.Point(536, 270)
		Me.Label12.Name = "Label12"
		Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.Yes
		Me.Label12.Size = New System.Drawing.Size(88, 16)
		Me.Label12.TabIndex = 165
		Me.Label12.Text = "Edu  cess"
		'
		'Label13
		'
		Me.Label13.BackColor = System.Drawing.Color.White
		Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label13.Location = New System.Drawing.Point(496, 226)
		Me.Label13.Name = "Label13"
		Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.Yes
		Me.Label13.Size = New System.Drawing.Size(128, 16)
		Me.Label13.TabIndex = 164
		Me.Label13.Text = "Non Std age proof extra"
		'
		'txtFRDRiderNSAGE
		'
		Me.txtFRDRiderNSAGE.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtFRDRiderNSAGE.Location = New System.Drawing.Point(656, 224)
		Me.txtFRDRiderNSAGE.MaxLength = 2
		Me.txtFRDRiderNSAGE.Name = "txtFRDRiderNSAGE"
		Me.txtFRDRiderNSAGE.ReadOnly = True
		Me.txtFRDRiderNSAGE.Size = New System.Drawing.Size(96, 20)
		Me.txtFRDRiderNSAGE.TabIndex = 163
		Me.txtFRDRiderNSAGE.TabStop = False
		Me.txtFRDRiderNSAGE.Text = ""
		'
		'txtFRDRiderST
		'
		Me.txtFRDRiderST.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtFRDRiderST.Location = New System.Drawing.Point(656, 246)
		Me.txtFRDRiderST.MaxLength = 2
		Me.txtFRDRiderST.Name = "txtFRDRiderST"
		Me.txtFRDRiderST.ReadOnly = True
		Me.txtFRDRiderST.Size = New System.Drawing.Size(96, 20)
		Me.txtFRDRiderST.TabIndex = 162
		Me.txtFRDRiderST.TabStop = False
		Me.txtFRDRiderST.Text = ""
		'
		'txtFRDRiderEC
		'
		Me.txtFRDRiderEC.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtFRDRiderEC.Location = New System.Drawing.Point(656, 268)
		Me.txtFRDRiderEC.MaxLength = 2
		Me.txtFRDRiderEC.Name = "txtFRDRiderEC"
		Me.txtFRDRiderEC.ReadOnly = True
		Me.txtFRDRiderEC.Size = New System.Drawing.Size(96, 20)
		Me.txtFRDRiderEC.TabIndex = 161
		Me.txtFRDRiderEC.TabStop = False
		Me.txtFRDRiderEC.Text = ""
		'
		'txtFRDRiderTotalPremium
		'
		Me.txtFRDRiderTotalPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtFRDRiderTotalPremium.Location = New System.Drawing.Point(656, 290)
		Me.txtFRDRiderTotalPremium.MaxLength = 2
		Me.txtFRDRiderTotalPremium.Name = "txtFRDRiderTotalPremium"
		Me.txtFRDRiderTotalPremium.ReadOnly = True
		Me.txtFRDRiderTotalPremium.Size = New System.Drawing.Size(96, 20)
		Me.txtFRDRiderTotalPremium.TabIndex = 160
		Me.txtFRDRiderTotalPremium.TabStop = False
		Me.txtFRDRiderTotalPremium.Text = ""
		'
		'txtFRDRiderTerm3
		'
		Me.txtFRDRiderTerm3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtFRDRiderTerm3.Location = New System.Drawing.Point(560, 192)
		Me.txtFRDRiderTerm3.MaxLength = 2
		Me.txtFRDRiderTerm3.Name = "txtFRDRiderTerm3"
		Me.txtFRDRiderTerm3.ReadOnly = True
		Me.txtFRDRiderTerm3.Size = New System.Drawing.Size(80, 20)
		Me.txtFRDRiderTerm3.TabIndex = 155
		Me.txtFRDRiderTerm3.TabStop = False
		Me.txtFRDRiderTerm3.Text = ""
		'
		'txtFRDRiderSA3
		'
		Me.txtFRDRiderSA3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtFRDRiderSA3.Location = New System.Drawing.Point(464, 192)
		Me.txtFRDRiderSA3.MaxLength = 8
		Me.txtFRDRiderSA3.Name = "txtFRDRiderSA3"
		Me.txtFRDRiderSA3.ReadOnly = True
		Me.txtFRDRiderSA3.Size = New System.Drawing.Size(80, 20)
		Me.txtFRDRiderSA3.TabIndex = 154
		Me.txtFRDRiderSA3.TabStop = False
		Me.txtFRDRiderSA3.Text = ""
		'
		'lblFRDinfo3
		'
		Me.lblFRDinfo3.BackColor = System.Drawing.Color.White
		Me.lblFRDinfo3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblFRDinfo3.Location = New System.Drawing.Point(564, 176)
		Me.lblFRDinfo3.Name = "lblFRDinfo3"
		Me.lblFRDinfo3.Size = New System.Drawing.Size(72, 17)
		Me.lblFRDinfo3.TabIndex = 159
		Me.lblFRDinfo3.Text = "Rider Term"
		'
		'lblFRDinfo2
		'
		Me.lblFRDinfo2.BackColor = System.Drawing.Color.White
		Me.lblFRDinfo2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblFRDinfo2.Location = New System.Drawing.Point(464, 176)
		Me.lblFRDinfo2.Name = "lblFRDinfo2"
		Me.lblFRDinfo2.Size = New System.Drawing.Size(80, 17)
		Me.lblFRDinfo2.TabIndex = 157
		Me.lblFRDinfo2.Text = "Rider SA"
		'
		'chkFRDRider3
		'
		Me.chkFRDRider3.BackColor = System.Drawing.Color.White
		Me.chkFRDRider3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkFRDRider3.Location = New System.Drawing.Point(312, 192)
		Me.chkFRDRider3.Name = "chkFRDRider3"
		Me.chkFRDRider3.Size = New System.Drawing.Size(136, 16)
		Me.chkFRDRider3.TabIndex = 153
		Me.chkFRDRider3.Text = "Waiver of Premium"
		'
		'Label9
		'
		Me.Label9.BackColor = System.Drawing.Color.White
		Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label9.Location = New System.Drawing.Point(652, 176)
		Me.Label9.Name = "Label9"
		Me.Label9.Size = New System.Drawing.Size(104, 16)
		Me.Label9.TabIndex = 158
		Me.Label9.Text = "Rider Premium"
		'
		'txtFRDRiderPremium3
		'
		Me.txtFRDRiderPremium3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtFRDRiderPremium3.Location = New System.Drawing.Point(656, 192)
		Me.txtFRDRiderPremium3.MaxLength = 2
		Me.txtFRDRiderPremium3.Name = "txtFRDRiderPremium3"
		Me.txtFRDRiderPremium3.ReadOnly = True
		Me.txtFRDRiderPremium3.Size = New System.Drawing.Size(96, 20)
		Me.txtFRDRiderPremium3.TabIndex = 156
		Me.txtFRDRiderPremium3.TabStop = False
		Me.txtFRDRiderPremium3.Text = ""
		'
		'btntopup
		'
		Me.btntopup.BackColor = System.Drawing.Color.Gray
		Me.btntopup.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btntopup.Location = New System.Drawing.Point(152, 552)
		Me.btntopup.Name = "btntopup"
		Me.btntopup.Size = New System.Drawing.Size(142, 23)
		Me.btntopup.TabIndex = 144
		Me.btntopup.Text = "Top Up"
		'
		'txtFRDFlexiBal
		'
		Me.txtFRDFlexiBal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtFRDFlexiBal.Location = New System.Drawing.Point(168, 290)
		Me.txtFRDFlexiBal.MaxLength = 3
		Me.txtFRDFlexiBal.Name = "txtFRDFlexiBal"
		Me.txtFRDFlexiBal.Size = New System.Drawing.Size(61, 20)
		Me.txtFRDFlexiBal.TabIndex = 137
		Me.txtFRDFlexiBal.Text = "0"
		'
		'txtFRDRICH
		'
		Me.txtFRDRICH.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtFRDRICH.Location = New System.Drawing.Point(168, 268)
		Me.txtFRDRICH.MaxLength = 3
		Me.txtFRDRICH.Name = "txtFRDRICH"
		Me.txtFRDRICH.Size = New System.Drawing.Size(61, 20)
		Me.txtFRDRICH.TabIndex = 136
		Me.txtFRDRICH.Text = "0"
		'
		'txtFRDMultiplier
		'
		Me.txtFRDMultiplier.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtFRDMultiplier.Location = New System.Drawing.Point(168, 246)
		Me.txtFRDMultiplier.MaxLength = 3
		Me.txtFRDMultiplier.Name = "txtFRDMultiplier"
		Me.txtFRDMultiplier.Size = New System.Drawing.Size(61, 20)
		Me.txtFRDMultiplier.TabIndex = 135
		Me.txtFRDMultiplier.Text = "0"
		'
		'lblFRDFlexiBal
		'
		Me.lblFRDFlexiBal.BackColor = System.Drawing.Color.White
		Me.lblFRDFlexiBal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblFRDFlexiBal.Location = New System.Drawing.Point(16, 293)
		Me.lblFRDFlexiBal.Name = "lblFRDFlexiBal"
		Me.lblFRDFlexiBal.Size = New System.Drawing.Size(144, 14)
		Me.lblFRDFlexiBal.TabIndex = 137
		Me.lblFRDFlexiBal.Text = "d) Dynamic P/E Fund"
		'
		'lblFRDRICH
		'
		Me.lblFRDRICH.BackColor = System.Drawing.Color.White
		Me.lblFRDRICH.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblFRDRICH.Location = New System.Drawing.Point(16, 270)
		Me.lblFRDRICH.Name = "lblFRDRICH"
		Me.lblFRDRICH.Size = New System.Drawing.Size(144, 16)
		Me.lblFRDRICH.TabIndex = 136
		Me.lblFRDRICH.Text = "c) Opportunities Fund"
		'
		'lblFRDMultiplier
		'
		Me.lblFRDMultiplier.BackColor = System.Drawing.Color.White
		Me.lblFRDMultiplier.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblFRDMultiplier.Location = New System.Drawing.Point(16, 248)
		Me.lblFRDMultiplier.Name = "lblFRDMultiplier"
		Me.lblFRDMultiplier.Size = New System.Drawing.Size(144, 16)
		Me.lblFRDMultiplier.TabIndex = 135
		Me.lblFRDMultiplier.Text = "b) Bluechip Fund"
		'
		'txtFRDPreserver
		'
		Me.txtFRDPreserver.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtFRDPreserver.Location = New System.Drawing.Point(400, 224)
		Me.txtFRDPreserver.MaxLength = 3
		Me.txtFRDPreserver.Name = "txtFRDPreserver"
		Me.txtFRDPreserver.Size = New System.Drawing.Size(61, 20)
		Me.txtFRDPreserver.TabIndex = 140
		Me.txtFRDPreserver.Text = "0"
		'
		'txtFRDProtecter
		'
		Me.txtFRDProtecter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtFRDProtecter.Location = New System.Drawing.Point(168, 334)
		Me.txtFRDProtecter.MaxLength = 3
		Me.txtFRDProtecter.Name = "txtFRDProtecter"
		Me.txtFRDProtecter.Size = New System.Drawing.Size(61, 20)
		Me.txtFRDProtecter.TabIndex = 139
		Me.txtFRDProtecter.Text = "0"
		'
		'txtFRDBalance
		'
		Me.txtFRDBalance.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtFRDBalance.Location = New System.Drawing.Point(168, 312)
		Me.txtFRDBalance.MaxLength = 3
		Me.txtFRDBalance.Name = "txtFRDBalance"
		Me.txtFRDBalance.Size = New System.Drawing.Size(61, 20)
		Me.txtFRDBalance.TabIndex = 138
		Me.txtFRDBalance.Text = "0"
		'
		'txtFRDGrowth
		'
		Me.txtFRDGrowth.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtFRDGrowth.Location = New System.Drawing.Point(168, 224)
		Me.txtFRDGrowth.MaxLength = 3
		Me.txtFRDGrowth.Name = "txtFRDGrowth"
		Me.txtFRDGrowth.Size = New System.Drawing.Size(61, 20)
		Me.txtFRDGrowth.TabIndex = 134
		Me.txtFRDGrowth.Text = "0"
		'
		'lblFRDPreserver
		'
		Me.lblFRDPreserver.BackColor = System.Drawing.Color.White
		Me.lblFRDPreserver.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblFRDPreserver.Location = New System.Drawing.Point(248, 224)
		Me.lblFRDPreserver.Name = "lblFRDPreserver"
		Me.lblFRDPreserver.Size = New System.Drawing.Size(152, 16)
		Me.lblFRDPreserver.TabIndex = 140
		Me.lblFRDPreserver.Text = "g) Money Market Fund"
		'
		'lblFRDProtecter
		'
		Me.lblFRDProtecter.BackColor = System.Drawing.Color.White
		Me.lblFRDProtecter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblFRDProtecter.Location = New System.Drawing.Point(16, 336)
		Me.lblFRDProtecter.Name = "lblFRDProtecter"
		Me.lblFRDProtecter.Size = New System.Drawing.Size(144, 16)
		Me.lblFRDProtecter.TabIndex = 139
		Me.lblFRDProtecter.Text = "f) Income Fund"
		'
		'lblFRDBalanced
		'
		Me.lblFRDBalanced.BackColor = System.Drawing.Color.White
		Me.lblFRDBalanced.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblFRDBalanced.Location = New System.Drawing.Point(16, 314)
		Me.lblFRDBalanced.Name = "lblFRDBalanced"
		Me.lblFRDBalanced.Size = New System.Drawing.Size(144, 16)
		Me.lblFRDBalanced.TabIndex = 138
		Me.lblFRDBalanced.Text = "e) Multi Cap Balanced Fund"
		'
		'lblFRDGrowth
		'
		Me.lblFRDGrowth.BackColor = System.Drawing.Color.White
		Me.lblFRDGrowth.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblFRDGrowth.Location = New System.Drawing.Point(16, 226)
		Me.lblFRDGrowth.Name = "lblFRDGrowth"
		Me.lblFRDGrowth.Size = New System.Drawing.Size(144, 16)
		Me.lblFRDGrowth.TabIndex = 134
		Me.lblFRDGrowth.Text = "a) Multi Cap Growth Fund"
		'
		'Label8
		'
		Me.Label8.BackColor = System.Drawing.Color.White
		Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label8.Location = New System.Drawing.Point(8, 160)
		Me.Label8.Name = "Label8"
		Me.Label8.Size = New System.Drawing.Size(148, 20)
		Me.Label8.TabIndex = 127
		Me.Label8.Text = "Choice of Portfolio Stratergy"
		'
		'cmbPortfolio
		'
		Me.cmbPortfolio.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbPortfolio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmbPortfolio.ItemHeight = 13
		Me.cmbPortfolio.Items.AddRange(New Object() {"LifeCycle Based", "Fixed", "Trigger"})
		Me.cmbPortfolio.Location = New System.Drawing.Point(168, 160)
		Me.cmbPortfolio.Name = "cmbPortfolio"
		Me.cmbPortfolio.Size = New System.Drawing.Size(104, 21)
		Me.cmbPortfolio.TabIndex = 126
		'
		'Label7
		'
		Me.Label7.BackColor = System.Drawing.Color.White
		Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label7.Location = New System.Drawing.Point(440, 80)
		Me.Label7.Name = "Label7"
		Me.Label7.Size = New System.Drawing.Size(128, 20)
		Me.Label7.TabIndex = 125
		Me.Label7.Text = "Premium Payment Term"
		'
		'Label6
		'
		Me.Label6.BackColor = System.Drawing.Color.White
		Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label6.Location = New System.Drawing.Point(272, 56)
		Me.Label6.Name = "Label6"
		Me.Label6.Size = New System.Drawing.Size(144, 16)
		Me.Label6.TabIndex = 124
		Me.Label6.Text = "Premium Payment Option:"
		Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'CmbPPo
		'
		Me.CmbPPo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CmbPPo.Items.AddRange(New Object() {"Single pay", "Five pay"})
		Me.CmbPPo.Location = New System.Drawing.Point(416, 56)
		Me.CmbPPo.Name = "CmbPPo"
		Me.CmbPPo.Size = New System.Drawing.Size(128, 21)
		Me.CmbPPo.TabIndex = 123
		'
		'cmbSalesChannel
		'
		Me.cmbSalesChannel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbSalesChannel.Items.AddRange(New Object() {"Proprietary", "Agency", "CA Broker & Others"})
		Me.cmbSalesChannel.Location = New System.Drawing.Point(576, 104)
		Me.cmbSalesChannel.Name = "cmbSalesChannel"
		Me.cmbSalesChannel.Size = New System.Drawing.Size(136, 21)
		Me.cmbSalesChannel.TabIndex = 8
		'
		'Label5
		'
		Me.Label5.BackColor = System.Drawing.Color.White
		Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label5.Location = New System.Drawing.Point(488, 104)
		Me.Label5.Name = "Label5"
		Me.Label5.Size = New System.Drawing.Size(80, 20)
		Me.Label5.TabIndex = 120
		Me.Label5.Text = "Sales Channel"
		'
		'txtPODTerm
		'
		Me.txtPODTerm.Location = New System.Drawing.Point(312, 80)
		Me.txtPODTerm.Name = "txtPODTerm"
		Me.txtPODTerm.ReadOnly = True
		Me.txtPODTerm.Size = New System.Drawing.Size(92, 20)
		Me.txtPODTerm.TabIndex = 40
		Me.txtPODTerm.TabStop = False
		Me.txtPODTerm.Text = "10"
		'
		'cmbLAPayModeFPD
		'
		Me.cmbLAPayModeFPD.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbLAPayModeFPD.Location = New System.Drawing.Point(496, 656)
		Me.cmbLAPayModeFPD.Name = "cmbLAPayModeFPD"
		Me.cmbLAPayModeFPD.Size = New System.Drawing.Size(100, 21)
		Me.cmbLAPayModeFPD.TabIndex = 35
		'
		'lblPayModefpd
		'
		Me.lblPayModefpd.BackColor = System.Drawing.Color.FromArgb(CType(255, Byte), CType(192, Byte), CType(128, Byte))
		Me.lblPayModefpd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblPayModefpd.Location = New System.Drawing.Point(328, 656)
		Me.lblPayModefpd.Name = "lblPayModefpd"
		Me.lblPayModefpd.Size = New System.Drawing.Size(166, 14)
		Me.lblPayModefpd.TabIndex = 34
		Me.lblPayModefpd.Text = "Mode of First Premium Payment"
		'
		'txtLACollectedFirstPremium
		'
		Me.txtLACollectedFirstPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
		Me.txtLACollectedFirstPremium.Location = New System.Drawing.Point(224, 656)
		Me.txtLACollectedFirstPremium.MaxLength = 10
		Me.txtLACollectedFirstPremium.Name = "txtLACollectedFirstPremium"
		Me.txtLACollectedFirstPremium.Size = New System.Drawing.Size(98, 20)
		Me.txtLACollectedFirstPremium.TabIndex = 33
		Me.TotalFPD = ""
		'
		'lblLACollectedFirstPremium
		'
		Me.lblLACollectedFirstPremium.BackColor = System.Drawing.Color.FromArgb(CType(255, Byte), CType(192, Byte), CType(128, Byte))
		Me.lblLACollectedFirstPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblLACollectedFirstPremium.ImageAlign = System.Drawing.ContentAlignment.TopCenter
		Me.lblLACollectedFirstPremium.Location = New System.Drawing.Point(96, 656)
		Me.lblLACollectedFirstPremium.Name = "lblLACollectedFirstPremium"
		Me.lblLACollectedFirstPremium.Size = New System.Drawing.Size(126, 26)
		Me.lblLACollectedFirstPremium.TabIndex = 32
		Me.lblLACollectedFirstPremium.Text = "Collected Product First Premium Deposit"
		'
		'chkLAEBIProofProvided
		'
		Me.chkLAEBIProofProvided.BackColor = System.Drawing.Color.FromArgb(CType(255, Byte), CType(192, Byte), CType(128, Byte))
		Me.chkLAEBIProofProvided.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkLAEBIProofProvided.Location = New System.Drawing.Point(600, 631)
		Me.chkLAEBIProofProvided.Name = "chkLAEBIProofProvided"
		Me.chkLAEBIProofProvided.Size = New System.Drawing.Size(128, 12)
		Me.chkLAEBIProofProvided.TabIndex = 36
		Me.chkLAEBIProofProvided.Text = "Signed BI Provided"
		'
		'btnDelete
		'
		Me.btnDelete.BackColor = System.Drawing.Color.Gray
		Me.btnDelete.Location = New System.Drawing.Point(8, 656)
		Me.btnDelete.Name = "btnDelete"
		Me.btnDelete.Size = New System.Drawing.Size(74, 22)
		Me.btnDelete.TabIndex = 39
		Me.btnDelete.Text = "Delete"
		'
		'cmbLAIncomeProof
		'
		Me.cmbLAIncomeProof.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbLAIncomeProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmbLAIncomeProof.ItemHeight = 13
		Me.cmbLAIncomeProof.Items.AddRange(New Object() {"Yes", "No"})
		Me.cmbLAIncomeProof.Location = New System.Drawing.Point(88, 632)
		Me.cmbLAIncomeProof.Name = "cmbLAIncomeProof"
		Me.cmbLAIncomeProof.Size = New System.Drawing.Size(160, 21)
		Me.cmbLAIncomeProof.TabIndex = 27
		'
		'lblLAIncomeProof
		'
		Me.lblLAIncomeProof.BackColor = System.Drawing.Color.FromArgb(CType(255, Byte), CType(192, Byte), CType(128, Byte))
		Me.lblLAIncomeProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblLAIncomeProof.Location = New System.Drawing.Point(8, 632)
		Me.lblLAIncomeProof.Name = "lblLAIncomeProof"
		Me.lblLAIncomeProof.Size = New System.Drawing.Size(72, 14)
		Me.lblLAIncomeProof.TabIndex = 26
		Me.lblLAIncomeProof.Text = "Income Proof"
		'
		'txtLAMICRCode
		'
		Me.txtLAMICRCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtLAMICRCode.Location = New System.Drawing.Point(408, 632)
		Me.txtLAMICRCode.MaxLength = 9
		Me.txtLAMICRCode.Name = "txtLAMICRCode"
		Me.txtLAMICRCode.Size = New System.Drawing.Size(77, 20)
		Me.txtLAMICRCode.TabIndex = 29
		Me.MicrCode = ""
		'
		'txtLAPinCode
		'
		Me.txtLAPinCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtLAPinCode.Location = New System.Drawing.Point(552, 632)
		Me.txtLAPinCode.MaxLength = 6
		Me.txtLAPinCode.Name = "txtLAPinCode"
		Me.txtLAPinCode.Size = New System.Drawing.Size(46, 20)
		Me.txtLAPinCode.TabIndex = 31
		Me.PinCode = ""
		'
		'cmbLAIdentityProof
		'
		Me.cmbLAIdentityProof.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbLAIdentityProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmbLAIdentityProof.ItemHeight = 13
		Me.cmbLAIdentityProof.Items.AddRange(New Object() {"Yes", "No"})
		Me.cmbLAIdentityProof.Location = New System.Drawing.Point(528, 608)
		Me.cmbLAIdentityProof.Name = "cmbLAIdentityProof"
		Me.cmbLAIdentityProof.Size = New System.Drawing.Size(230, 21)
		Me.cmbLAIdentityProof.TabIndex = 25
		'
		'cmbLAAddressProof
		'
		Me.cmbLAAddressProof.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbLAAddressProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmbLAAddressProof.ItemHeight = 13
		Me.cmbLAAddressProof.Items.AddRange(New Object() {"Yes", "No"})
		Me.cmbLAAddressProof.Location = New System.Drawing.Point(288, 608)
		Me.cmbLAAddressProof.Name = "cmbLAAddressProof"
		Me.cmbLAAddressProof.Size = New System.Drawing.Size(164, 21)
		Me.cmbLAAddressProof.TabIndex = 23
		'
		'txtLAApplicationNo
		'
		Me.txtLAApplicationNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtLAApplicationNo.Location = New System.Drawing.Point(112, 608)
		Me.txtLAApplicationNo.MaxLength = 15
		Me.txtLAApplicationNo.Name = "txtLAApplicationNo"
		Me.txtLAApplicationNo.Size = New System.Drawing.Size(68, 20)
		Me.txtLAApplicationNo.TabIndex = 21
		Me.AppNo = ""
		'
		'chkLANomProposerAppointee
		'
		Me.chkLANomProposerAppointee.BackColor = System.Drawing.Color.FromArgb(CType(255, Byte), CType(192, Byte), CType(128, Byte))
		Me.chkLANomProposerAppointee.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkLANomProposerAppointee.Location = New System.Drawing.Point(600, 663)
		Me.chkLANomProposerAppointee.Name = "chkLANomProposerAppointee"
		Me.chkLANomProposerAppointee.Size = New System.Drawing.Size(168, 16)
		Me.chkLANomProposerAppointee.TabIndex = 38
		Me.chkLANomProposerAppointee.Text = "Nom / Proposer / Appointee"
		'
		'chkLAHtWt
		'
		Me.chkLAHtWt.BackColor = System.Drawing.Color.FromArgb(CType(255, Byte), CType(192, Byte), CType(128, Byte))
		Me.chkLAHtWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkLAHtWt.Location = New System.Drawing.Point(600, 647)
		Me.chkLAHtWt.Name = "chkLAHtWt"
		Me.chkLAHtWt.Size = New System.Drawing.Size(150, 16)
		Me.chkLAHtWt.TabIndex = 37
		Me.chkLAHtWt.Text = "Ht / Wt & Med Qs Answered"
		'
		'lblLAMICRCode
		'
		Me.lblLAMICRCode.BackColor = System.Drawing.Color.FromArgb(CType(255, Byte), CType(192, Byte), CType(128, Byte))
		Me.lblLAMICRCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblLAMICRCode.Location = New System.Drawing.Point(248, 632)
		Me.lblLAMICRCode.Name = "lblLAMICRCode"
		Me.lblLAMICRCode.Size = New System.Drawing.Size(162, 20)
		Me.lblLAMICRCode.TabIndex = 28
		Me.lblLAMICRCode.Text = "MICR Code from ECS Mandate"
		'
		'lblLAPinCode
		'
		Me.lblLAPinCode.BackColor = System.Drawing.Color.FromArgb(CType(255, Byte), CType(192, Byte), CType(128, Byte))
		Me.lblLAPinCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblLAPinCode.Location = New System.Drawing.Point(496, 632)
		Me.lblLAPinCode.Name = "lblLAPinCode"
		Me.lblLAPinCode.Size = New System.Drawing.Size(52, 16)
		Me.lblLAPinCode.TabIndex = 30
		Me.lblLAPinCode.Text = "Pin Code"
		'
		'lblLAIdentityProof
		'
		Me.lblLAIdentityProof.BackColor = System.Drawing.Color.FromArgb(CType(255, Byte), CType(192, Byte), CType(128, Byte))
		Me.lblLAIdentityProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblLAIdentityProof.Location = New System.Drawing.Point(456, 608)
		Me.lblLAIdentityProof.Name = "lblLAIdentityProof"
		Me.lblLAIdentityProof.Size = New System.Drawing.Size(72, 14)
		Me.lblLAIdentityProof.TabIndex = 24
		Me.lblLAIdentityProof.Text = "Identity Proof"
		'
		'lblLAAddressProof
		'
		Me.lblLAAddressProof.BackColor = System.Drawing.Color.FromArgb(CType(255, Byte), CType(192, Byte), CType(128, Byte))
		Me.lblLAAddressProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblLAAddressProof.Location = New System.Drawing.Point(184, 608)
		Me.lblLAAddressProof.Name = "lblLAAddressProof"
		Me.lblLAAddressProof.Size = New System.Drawing.Size(110, 16)
		Me.lblLAAddressProof.TabIndex = 22
		Me.lblLAAddressProof.Text = "Address/Photo Proof"
		'
		'lblLAApplicationNo
		'
		Me.lblLAApplicationNo.BackColor = System.Drawing.Color.FromArgb(CType(255, Byte), CType(192, Byte), CType(128, Byte))
		Me.lblLAApplicationNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblLAApplicationNo.Location = New System.Drawing.Point(8, 608)
		Me.lblLAApplicationNo.Name = "lblLAApplicationNo"
		Me.lblLAApplicationNo.Size = New System.Drawing.Size(110, 14)
		Me.lblLAApplicationNo.TabIndex = 20
		Me.lblLAApplicationNo.Text = "Application Form No."
		'
		'lblLAMain
		'
		Me.lblLAMain.BackColor = System.Drawing.Color.FromArgb(CType(255, Byte), CType(192, Byte), CType(128, Byte))
		Me.lblLAMain.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblLAMain.Location = New System.Drawing.Point(8, 576)
		Me.lblLAMain.Name = "lblLAMain"
		Me.lblLAMain.Size = New System.Drawing.Size(754, 136)
		Me.lblLAMain.TabIndex = 19
		Me.lblLAMain.Text = "Please Enter Additional Fields for Login Assistant (To be filled up by Advisors/F" & _
		"SCs/UMs)"
		'
		'btnGenerateEBI
		'
		Me.btnGenerateEBI.BackColor = System.Drawing.Color.Gray
		Me.btnGenerateEBI.Location = New System.Drawing.Point(464, 552)
		Me.btnGenerateEBI.Name = "btnGenerateEBI"
		Me.btnGenerateEBI.Size = New System.Drawing.Size(180, 23)
		Me.btnGenerateEBI.TabIndex = 18
		Me.btnGenerateEBI.Text = "Generate EBI"
		'
		'btnGenerateQPE
		'
		Me.btnGenerateQPE.BackColor = System.Drawing.Color.Gray
		Me.btnGenerateQPE.Location = New System.Drawing.Point(304, 552)
		Me.btnGenerateQPE.Name = "btnGenerateQPE"
		Me.btnGenerateQPE.Size = New System.Drawing.Size(152, 23)
		Me.btnGenerateQPE.TabIndex = 17
		Me.btnGenerateQPE.Text = "Generate InstaQuote"
		'
		'txtPODTotalFirstpremium
		'
		Me.txtPODTotalFirstpremium.Location = New System.Drawing.Point(388, 132)
		Me.txtPODTotalFirstpremium.Name = "txtPODTotalFirstpremium"
		Me.txtPODTotalFirstpremium.ReadOnly = True
		Me.txtPODTotalFirstpremium.Size = New System.Drawing.Size(92, 20)
		Me.txtPODTotalFirstpremium.TabIndex = 12
		Me.txtPODTotalFirstpremium.TabStop = False
		Me.txtPODTotalFirstpremium.Text = "0"
		'
		'lblPODTotalFirstPremium
		'
		Me.lblPODTotalFirstPremium.Location = New System.Drawing.Point(274, 132)
		Me.lblPODTotalFirstPremium.Name = "lblPODTotalFirstPremium"
		Me.lblPODTotalFirstPremium.Size = New System.Drawing.Size(108, 20)
		Me.lblPODTotalFirstPremium.TabIndex = 11
		Me.lblPODTotalFirstPremium.Text = "Total First Premium"
		'
		'lblPODECSCity
		'
		Me.lblPODECSCity.Location = New System.Drawing.Point(496, 136)
		Me.lblPODECSCity.Name = "lblPODECSCity"
		Me.lblPODECSCity.Size = New System.Drawing.Size(51, 20)
		Me.lblPODECSCity.TabIndex = 4
		Me.lblPODECSCity.Text = "ECS City"
		Me.lblPODECSCity.Visible = False
		'
		'cmbPODECSCity
		'
		Me.cmbPODECSCity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbPODECSCity.Location = New System.Drawing.Point(552, 136)
		Me.cmbPODECSCity.Name = "cmbPODECSCity"
		Me.cmbPODECSCity.Size = New System.Drawing.Size(156, 21)
		Me.cmbPODECSCity.TabIndex = 5
		Me.cmbPODECSCity.Visible = False
		'
		'txtPODSumAssured
		'
		Me.txtPODSumAssured.Location = New System.Drawing.Point(388, 106)
		Me.txtPODSumAssured.MaxLength = 14
		Me.txtPODSumAssured.Name = "txtPODSumAssured"
		Me.txtPODSumAssured.Size = New System.Drawing.Size(92, 20)
		Me.txtPODSumAssured.TabIndex = 16
		Me.txtPODSumAssured.TabStop = False
		Me.txtPODSumAssured.Text = "0"
		'
		'txtPODAnnualPremium
		'
		Me.txtPODAnnualPremium.Location = New System.Drawing.Point(102, 130)
		Me.txtPODAnnualPremium.Name = "txtPODAnnualPremium"
		Me.txtPODAnnualPremium.ReadOnly = True
		Me.txtPODAnnualPremium.Size = New System.Drawing.Size(92, 20)
		Me.txtPODAnnualPremium.TabIndex = 14
		Me.txtPODAnnualPremium.TabStop = False
		Me.txtPODAnnualPremium.Text = "0"
		'
		'cmbPODPaymentMode
		'
		Me.cmbPODPaymentMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbPODPaymentMode.Enabled = False
		Me.cmbPODPaymentMode.Items.AddRange(New Object() {"Yearly"})
		Me.cmbPODPaymentMode.Location = New System.Drawing.Point(102, 54)
		Me.cmbPODPaymentMode.Name = "cmbPODPaymentMode"
		Me.cmbPODPaymentMode.Size = New System.Drawing.Size(140, 21)
		Me.cmbPODPaymentMode.TabIndex = 3
		'
		'txtPODModalPremium
		'
		Me.txtPODModalPremium.Location = New System.Drawing.Point(104, 80)
		Me.txtPODModalPremium.MaxLength = 9
		Me.txtPODModalPremium.Name = "txtPODModalPremium"
		Me.txtPODModalPremium.Size = New System.Drawing.Size(90, 20)
		Me.txtPODModalPremium.TabIndex = 7
		Me.txtPODModalPremium.Text = "0"
		'
		'lblPODInfo
		'
		Me.lblPODInfo.Location = New System.Drawing.Point(6, 106)
		Me.lblPODInfo.Name = "lblPODInfo"
		Me.lblPODInfo.Size = New System.Drawing.Size(262, 20)
		Me.lblPODInfo.TabIndex = 10
		Me.lblPODInfo.Text = "* Indicate this Amount as ""Premium"" on App form"
		'
		'lblPODSumAssured
		'
		Me.lblPODSumAssured.Location = New System.Drawing.Point(276, 106)
		Me.lblPODSumAssured.Name = "lblPODSumAssured"
		Me.lblPODSumAssured.Size = New System.Drawing.Size(108, 20)
		Me.lblPODSumAssured.TabIndex = 15
		Me.lblPODSumAssured.Text = "Sum Assured"
		'
		'lblPODAnnualPremium
		'
		Me.lblPODAnnualPremium.Location = New System.Drawing.Point(6, 130)
		Me.lblPODAnnualPremium.Name = "lblPODAnnualPremium"
		Me.lblPODAnnualPremium.Size = New System.Drawing.Size(89, 20)
		Me.lblPODAnnualPremium.TabIndex = 13
		Me.lblPODAnnualPremium.Text = "Annual Premium"
		'
		'lblPODTermofIllustration
		'
		Me.lblPODTermofIllustration.Location = New System.Drawing.Point(208, 80)
		Me.lblPODTermofIllustration.Name = "lblPODTermofIllustration"
		Me.lblPODTermofIllustration.Size = New System.Drawing.Size(99, 20)
		Me.lblPODTermofIllustration.TabIndex = 8
		Me.lblPODTermofIllustration.Text = "Term of Illustration"
		'
		'lblPODModalPremium
		'
		Me.lblPODModalPremium.Location = New System.Drawing.Point(6, 81)
		Me.lblPODModalPremium.Name = "lblPODModalPremium"
		Me.lblPODModalPremium.Size = New System.Drawing.Size(89, 20)
		Me.lblPODModalPremium.TabIndex = 6
		Me.lblPODModalPremium.Text = "Modal Premium*"
		'
		'lblPODPaymentMode
		'
		Me.lblPODPaymentMode.Location = New System.Drawing.Point(6, 54)
		Me.lblPODPaymentMode.Name = "lblPODPaymentMode"
		Me.lblPODPaymentMode.Size = New System.Drawing.Size(89, 22)
		Me.lblPODPaymentMode.TabIndex = 2
		Me.lblPODPaymentMode.Text = "Payment Mode"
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
		Me.lblInfo.Text = "OBTERO Talnerix Pinnacle Super (U92) - unit linked insurance plan"
		Me.lblInfo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(255, Byte), CType(192, Byte), CType(128, Byte))
		Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label1.Location = New System.Drawing.Point(344, 584)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(72, 21)
		Me.Label1.TabIndex = 24
		Me.Label1.Text = "Identity Proof"
		'
		'Label2
		'
		Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(255, Byte), CType(192, Byte), CType(128, Byte))
		Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label2.Location = New System.Drawing.Point(472, 584)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(72, 21)
		Me.Label2.TabIndex = 26
		Me.Label2.Text = "Income Proof"
		'
		'Label3
		'
		Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(255, Byte), CType(192, Byte), CType(128, Byte))
		Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label3.Location = New System.Drawing.Point(368, 640)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(126, 20)
		Me.Label3.TabIndex = 34
		Me.Label3.Text = "Mode of Payment FPD"
		'
		'CheckBox1
		'
		Me.CheckBox1.BackColor = System.Drawing.Color.FromArgb(CType(255, Byte), CType(192, Byte), CType(128, Byte))
		Me.CheckBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.CheckBox1.Location = New System.Drawing.Point(600, 640)
		Me.CheckBox1.Name = "CheckBox1"
		Me.CheckBox1.Size = New System.Drawing.Size(160, 20)
		Me.CheckBox1.TabIndex = 38
		Me.CheckBox1.Text = "Nom / Proposer / Appointee"
		'
		'Label4
		'
		Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(255, Byte), CType(192, Byte), CType(128, Byte))
		Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label4.Location = New System.Drawing.Point(368, 616)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(126, 20)
		Me.Label4.TabIndex = 32
		Me.Label4.Text = "Collected First Premium"
		'
		'txtPODPPT
		'
		Me.txtPODPPT.Location = New System.Drawing.Point(584, 80)
		Me.txtPODPPT.Name = "txtPODPPT"
		Me.txtPODPPT.ReadOnly = True
		Me.txtPODPPT.Size = New System.Drawing.Size(40, 20)
		Me.txtPODPPT.TabIndex = 40
		Me.txtPODPPT.TabStop = False
		Me.txtPODPPT.Text = "10"
		'
		'Label14
		'
		Me.Label14.BackColor = System.Drawing.Color.White
		Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label14.Location = New System.Drawing.Point(248, 312)
		Me.Label14.Name = "Label14"
		Me.Label14.Size = New System.Drawing.Size(80, 16)
		Me.Label14.TabIndex = 140
		Me.Label14.Text = "k) Maximiser V"
		'
		'txtFRDMaxV
		'
		Me.txtFRDMaxV.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtFRDMaxV.Location = New System.Drawing.Point(400, 310)
		Me.txtFRDMaxV.MaxLength = 3
		Me.txtFRDMaxV.Name = "txtFRDMaxV"
		Me.txtFRDMaxV.Size = New System.Drawing.Size(61, 20)
		Me.txtFRDMaxV.TabIndex = 141
		Me.txtFRDMaxV.Text = "0"
		'
		'Label15
		'
		Me.Label15.BackColor = System.Drawing.Color.White
		Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label15.Location = New System.Drawing.Point(8, 200)
		Me.Label15.Name = "Label15"
		Me.Label15.Size = New System.Drawing.Size(136, 16)
		Me.Label15.TabIndex = 142
		Me.Label15.Text = "Fund Allocation"
		'
		'PinnacleSuper
		'
		Me.Controls.Add(Me.GPILN)
		Me.Name = "PinnacleSuper"
		Me.Size = New System.Drawing.Size(776, 736)
		Me.GPILN.ResumeLayout(False)
		Me.SecondPanel.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
#End Region
End Class
