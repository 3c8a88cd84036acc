Partial Public Class DiabetesCare
	Inherits LAProducts.Product
#Region " Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.GPDC = New System.Windows.Forms.GroupBox()
		Me.txtHPPremPayable4 = New System.Windows.Forms.TextBox()
		Me.txtRPPremPayable3 = New System.Windows.Forms.TextBox()
		Me.txtHPNSAP4 = New System.Windows.Forms.TextBox()
		Me.txtRPNSAP3 = New System.Windows.Forms.TextBox()
		Me.txtHPServiceTax4 = New System.Windows.Forms.TextBox()
		Me.txtRPServiceTax3 = New System.Windows.Forms.TextBox()
		Me.txtHPDiabetesEnhanBenefitRider4 = New System.Windows.Forms.TextBox()
		Me.txtRPDiabetesEnhanBenefitRider3 = New System.Windows.Forms.TextBox()
		Me.txtHPBasePrem4 = New System.Windows.Forms.TextBox()
		Me.txtRPBasePrem3 = New System.Windows.Forms.TextBox()
		Me.txtRPPremPayable2 = New System.Windows.Forms.TextBox()
		Me.txtRPNSAP2 = New System.Windows.Forms.TextBox()
		Me.txtRPServiceTax2 = New System.Windows.Forms.TextBox()
		Me.txtRPDiabetesEnhanBenefitRider2 = New System.Windows.Forms.TextBox()
		Me.txtRPBasePrem2 = New System.Windows.Forms.TextBox()
		Me.txtRPPremPayable1 = New System.Windows.Forms.TextBox()
		Me.txtRPNSAP1 = New System.Windows.Forms.TextBox()
		Me.txtRPServiceTax1 = New System.Windows.Forms.TextBox()
		Me.txtRPDiabetesEnhanBenefitRider1 = New System.Windows.Forms.TextBox()
		Me.txtRPBasePrem1 = New System.Windows.Forms.TextBox()
		Me.Label17 = New System.Windows.Forms.Label()
		Me.Label16 = New System.Windows.Forms.Label()
		Me.Label15 = New System.Windows.Forms.Label()
		Me.Label14 = New System.Windows.Forms.Label()
		Me.Label13 = New System.Windows.Forms.Label()
		Me.Label12 = New System.Windows.Forms.Label()
		Me.Label11 = New System.Windows.Forms.Label()
		Me.Label10 = New System.Windows.Forms.Label()
		Me.Label9 = New System.Windows.Forms.Label()
		Me.Label5 = New System.Windows.Forms.Label()
		Me.txtTotalFirstPrem = New System.Windows.Forms.TextBox()
		Me.txtNSAP = New System.Windows.Forms.TextBox()
		Me.txtSTAndEduCess = New System.Windows.Forms.TextBox()
		Me.txtDiabetesEnhancedBenifitRiderPrem = New System.Windows.Forms.TextBox()
		Me.txtBasePrem = New System.Windows.Forms.TextBox()
		Me.Label8 = New System.Windows.Forms.Label()
		Me.Label7 = New System.Windows.Forms.Label()
		Me.Label6 = New System.Windows.Forms.Label()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.txtRiderSumAssured = New System.Windows.Forms.TextBox()
		Me.txtCritIllCover = New System.Windows.Forms.TextBox()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.cmbLAPayModeFPD = New System.Windows.Forms.ComboBox()
		Me.lblPayModefpd = New System.Windows.Forms.Label()
		Me.lblPODECSCity = New System.Windows.Forms.Label()
		Me.cmbPODECSCity = New System.Windows.Forms.ComboBox()
		Me.chkRiderPremium = New System.Windows.Forms.CheckBox()
		Me.txtLACollectedFirstPremium = New System.Windows.Forms.TextBox()
		Me.lblLACollectedFirstPremium = New System.Windows.Forms.Label()
		Me.chkLAEBIProofProvided = New System.Windows.Forms.CheckBox()
		Me.btnDelete = New System.Windows.Forms.Button()
		Me.cmbLAIncomeProof = New System.Windows.Forms.ComboBox()
		Me.lblLAIncomeProof = New System.Windows.Forms.Label()
		Me.txtLAMICRCode = New System.Windows.Forms.TextBox()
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
		Me.cmbPODProductType = New System.Windows.Forms.ComboBox()
		Me.lblPODProductType = New System.Windows.Forms.Label()
		Me.btnGenerateEBI = New System.Windows.Forms.Button()
		Me.btnGenerateQPE = New System.Windows.Forms.Button()
		Me.lblPODSumAssured = New System.Windows.Forms.Label()
		Me.cmbPODSumAssured = New System.Windows.Forms.ComboBox()
		Me.cmbPODTermofIllustration = New System.Windows.Forms.ComboBox()
		Me.cmbPODPaymentMode = New System.Windows.Forms.ComboBox()
		Me.lblPODTermofIllustration = New System.Windows.Forms.Label()
		Me.lblPODPaymentMode = New System.Windows.Forms.Label()
		Me.lblPODInfoMain = New System.Windows.Forms.Label()
		Me.lblInfo = New System.Windows.Forms.Label()
		Me.GPDC.SuspendLayout()
		Me.SuspendLayout()
		'
		'GPDC
		'
		Me.GPDC.Controls.Add(Me.txtHPPremPayable4)
		Me.GPDC.Controls.Add(Me.txtRPPremPayable3)
		Me.GPDC.Controls.Add(Me.txtHPNSAP4)
		Me.GPDC.Controls.Add(Me.txtRPNSAP3)
		Me.GPDC.Controls.Add(Me.txtHPServiceTax4)
		Me.GPDC.Controls.Add(Me.txtRPServiceTax3)
		Me.GPDC.Controls.Add(Me.txtHPDiabetesEnhanBenefitRider4)
		Me.GPDC.Controls.Add(Me.txtRPDiabetesEnhanBenefitRider3)
		Me.GPDC.Controls.Add(Me.txtHPBasePrem4)
		Me.GPDC.Controls.Add(Me.txtRPBasePrem3)
		Me.GPDC.Controls.Add(Me.txtRPPremPayable2)
		Me.GPDC.Controls.Add(Me.txtRPNSAP2)
		Me.GPDC.Controls.Add(Me.txtRPServiceTax2)
		Me.GPDC.Controls.Add(Me.txtRPDiabetesEnhanBenefitRider2)
		Me.GPDC.Controls.Add(Me.txtRPBasePrem2)
		Me.GPDC.Controls.Add(Me.txtRPPremPayable1)
		Me.GPDC.Controls.Add(Me.txtRPNSAP1)
		Me.GPDC.Controls.Add(Me.txtRPServiceTax1)
		Me.GPDC.Controls.Add(Me.txtRPDiabetesEnhanBenefitRider1)
		Me.GPDC.Controls.Add(Me.txtRPBasePrem1)
		Me.GPDC.Controls.Add(Me.Label17)
		Me.GPDC.Controls.Add(Me.Label16)
		Me.GPDC.Controls.Add(Me.Label15)
		Me.GPDC.Controls.Add(Me.Label14)
		Me.GPDC.Controls.Add(Me.Label13)
		Me.GPDC.Controls.Add(Me.Label12)
		Me.GPDC.Controls.Add(Me.Label11)
		Me.GPDC.Controls.Add(Me.Label10)
		Me.GPDC.Controls.Add(Me.Label9)
		Me.GPDC.Controls.Add(Me.Label5)
		Me.GPDC.Controls.Add(Me.txtTotalFirstPrem)
		Me.GPDC.Controls.Add(Me.txtNSAP)
		Me.GPDC.Controls.Add(Me.txtSTAndEduCess)
		Me.GPDC.Controls.Add(Me.txtDiabetesEnhancedBenifitRiderPrem)
		Me.GPDC.Controls.Add(Me.txtBasePrem)
		Me.GPDC.Controls.Add(Me.Label8)
		Me.GPDC.Controls.Add(Me.Label7)
		Me.GPDC.Controls.Add(Me.Label6)
		Me.GPDC.Controls.Add(Me.Label4)
		Me.GPDC.Controls.Add(Me.txtRiderSumAssured)
		Me.GPDC.Controls.Add(Me.txtCritIllCover)
		Me.GPDC.Controls.Add(Me.Label3)
		Me.GPDC.Controls.Add(Me.Label2)
		Me.GPDC.Controls.Add(Me.Label1)
		Me.GPDC.Controls.Add(Me.cmbLAPayModeFPD)
		Me.GPDC.Controls.Add(Me.lblPayModefpd)
		Me.GPDC.Controls.Add(Me.lblPODECSCity)
		Me.GPDC.Controls.Add(Me.cmbPODECSCity)
		Me.GPDC.Controls.Add(Me.chkRiderPremium)
		Me.GPDC.Controls.Add(Me.txtLACollectedFirstPremium)
		Me.GPDC.Controls.Add(Me.lblLACollectedFirstPremium)
		Me.GPDC.Controls.Add(Me.chkLAEBIProofProvided)
		Me.GPDC.Controls.Add(Me.btnDelete)
		Me.GPDC.Controls.Add(Me.cmbLAIncomeProof)
		Me.GPDC.Controls.Add(Me.lblLAIncomeProof)
		Me.GPDC.Controls.Add(Me.txtLAMICRCode)
		Me.GPDC.Controls.Add(Me.txtLAPinCode)
		Me.GPDC.Controls.Add(Me.cmbLAIdentityProof)
		Me.GPDC.Controls.Add(Me.cmbLAAddressProof)
		Me.GPDC.Controls.Add(Me.txtLAApplicationNo)
		Me.GPDC.Controls.Add(Me.chkLANomProposerAppointee)
		Me.GPDC.Controls.Add(Me.chkLAHtWt)
		Me.GPDC.Controls.Add(Me.lblLAMICRCode)
		Me.GPDC.Controls.Add(Me.lblLAPinCode)
		Me.GPDC.Controls.Add(Me.lblLAIdentityProof)
		Me.GPDC.Controls.Add(Me.lblLAAddressProof)
		Me.GPDC.Controls.Add(Me.lblLAApplicationNo)
		Me.GPDC.Controls.Add(Me.lblLAMain)
		Me.GPDC.Controls.Add(Me.cmbPODProductType)
		Me.GPDC.Controls.Add(Me.lblPODProductType)
		Me.GPDC.Controls.Add(Me.btnGenerateEBI)
		Me.GPDC.Controls.Add(Me.btnGenerateQPE)
		Me.GPDC.Controls.Add(Me.lblPODSumAssured)
		Me.GPDC.Controls.Add(Me.cmbPODSumAssured)
		Me.GPDC.Controls.Add(Me.cmbPODTermofIllustration)
		Me.GPDC.Controls.Add(Me.cmbPODPaymentMode)
		Me.GPDC.Controls.Add(Me.lblPODTermofIllustration)
		Me.GPDC.Controls.Add(Me.lblPODPaymentMode)
		Me.GPDC.Controls.Add(Me.lblPODInfoMain)
		Me.GPDC.Controls.Add(Me.lblInfo)
		Me.GPDC.Location = New System.Drawing.Point(0, -5)
		Me.GPDC.Name = "GPDC"
		Me.GPDC.Size = New System.Drawing.Size(764, 587)
		Me.GPDC.TabIndex = 0
		Me.GPDC.TabStop = False
		'
		'txtHPPremPayable4
		'
		Me.txtHPPremPayable4.BackColor = System.Drawing.Color.LightGray
		Me.txtHPPremPayable4.Location = New System.Drawing.Point(664, 418)
		Me.txtHPPremPayable4.Name = "txtHPPremPayable4"
		Me.txtHPPremPayable4.ReadOnly = True
		Me.txtHPPremPayable4.Size = New System.Drawing.Size(82, 20)
		Me.txtHPPremPayable4.TabIndex = 81
		Me.txtHPPremPayable4.Text = ""
		'
		'txtRPPremPayable3
		'
		Me.txtRPPremPayable3.BackColor = System.Drawing.Color.LightGray
		Me.txtRPPremPayable3.Location = New System.Drawing.Point(664, 394)
		Me.txtRPPremPayable3.Name = "txtRPPremPayable3"
		Me.txtRPPremPayable3.ReadOnly = True
		Me.txtRPPremPayable3.Size = New System.Drawing.Size(82, 20)
		Me.txtRPPremPayable3.TabIndex = 80
		Me.txtRPPremPayable3.Text = ""
		'
		'txtHPNSAP4
		'
		Me.txtHPNSAP4.BackColor = System.Drawing.Color.LightGray
		Me.txtHPNSAP4.Location = New System.Drawing.Point(544, 420)
		Me.txtHPNSAP4.Name = "txtHPNSAP4"
		Me.txtHPNSAP4.ReadOnly = True
		Me.txtHPNSAP4.Size = New System.Drawing.Size(82, 20)
		Me.txtHPNSAP4.TabIndex = 79
		Me.txtHPNSAP4.Text = ""
		'
		'txtRPNSAP3
		'
		Me.txtRPNSAP3.BackColor = System.Drawing.Color.LightGray
		Me.txtRPNSAP3.Location = New System.Drawing.Point(544, 396)
		Me.txtRPNSAP3.Name = "txtRPNSAP3"
		Me.txtRPNSAP3.ReadOnly = True
		Me.txtRPNSAP3.Size = New System.Drawing.Size(82, 20)
		Me.txtRPNSAP3.TabIndex = 78
		Me.txtRPNSAP3.Text = ""
		'
		'txtHPServiceTax4
		'
		Me.txtHPServiceTax4.BackColor = System.Drawing.Color.LightGray
		Me.txtHPServiceTax4.Location = New System.Drawing.Point(424, 420)
		Me.txtHPServiceTax4.Name = "txtHPServiceTax4"
		Me.txtHPServiceTax4.ReadOnly = True
		Me.txtHPServiceTax4.Size = New System.Drawing.Size(82, 20)
		Me.txtHPServiceTax4.TabIndex = 77
		Me.txtHPServiceTax4.Text = ""
		'
		'txtRPServiceTax3
		'
		Me.txtRPServiceTax3.BackColor = System.Drawing.Color.LightGray
		Me.txtRPServiceTax3.Location = New System.Drawing.Point(424, 396)
		Me.txtRPServiceTax3.Name = "txtRPServiceTax3"
		Me.txtRPServiceTax3.ReadOnly = True
		Me.txtRPServiceTax3.Size = New System.Drawing.Size(82, 20)
		Me.txtRPServiceTax3.TabIndex = 76
		Me.txtRPServiceTax3.Text = ""
		'
		'txtHPDiabetesEnhanBenefitRider4
		'
		Me.txtHPDiabetesEnhanBenefitRider4.BackColor = System.Drawing.Color.LightGray
		Me.txtHPDiabetesEnhanBenefitRider4.Location = New System.Drawing.Point(302, 420)
		Me.txtHPDiabetesEnhanBenefitRider4.Name = "txtHPDiabetesEnhanBenefitRider4"
		Me.txtHPDiabetesEnhanBenefitRider4.ReadOnly = True
		Me.txtHPDiabetesEnhanBenefitRider4.Size = New System.Drawing.Size(82, 20)
		Me.txtHPDiabetesEnhanBenefitRider4.TabIndex = 75
		Me.txtHPDiabetesEnhanBenefitRider4.Text = ""
		'
		'txtRPDiabetesEnhanBenefitRider3
		'
		Me.txtRPDiabetesEnhanBenefitRider3.BackColor = System.Drawing.Color.LightGray
		Me.txtRPDiabetesEnhanBenefitRider3.Location = New System.Drawing.Point(302, 396)
		Me.txtRPDiabetesEnhanBenefitRider3.Name = "txtRPDiabetesEnhanBenefitRider3"
		Me.txtRPDiabetesEnhanBenefitRider3.ReadOnly = True
		Me.txtRPDiabetesEnhanBenefitRider3.Size = New System.Drawing.Size(82, 20)
		Me.txtRPDiabetesEnhanBenefitRider3.TabIndex = 74
		Me.txtRPDiabetesEnhanBenefitRider3.Text = ""
		'
		'txtHPBasePrem4
		'
		Me.txtHPBasePrem4.BackColor = System.Drawing.Color.LightGray
		Me.txtHPBasePrem4.Location = New System.Drawing.Point(178, 420)
		Me.txtHPBasePrem4.Name = "txtHPBasePrem4"
		Me.txtHPBasePrem4.ReadOnly = True
		Me.txtHPBasePrem4.Size = New System.Drawing.Size(82, 20)
		Me.txtHPBasePrem4.TabIndex = 73
		Me.txtHPBasePrem4.Text = ""
		'
		'txtRPBasePrem3
		'
		Me.txtRPBasePrem3.BackColor = System.Drawing.Color.LightGray
		Me.txtRPBasePrem3.Location = New System.Drawing.Point(178, 396)
		Me.txtRPBasePrem3.Name = "txtRPBasePrem3"
		Me.txtRPBasePrem3.ReadOnly = True
		Me.txtRPBasePrem3.Size = New System.Drawing.Size(82, 20)
		Me.txtRPBasePrem3.TabIndex = 72
		Me.txtRPBasePrem3.Text = ""
		'
		'txtRPPremPayable2
		'
		Me.txtRPPremPayable2.BackColor = System.Drawing.Color.LightGray
		Me.txtRPPremPayable2.Location = New System.Drawing.Point(664, 370)
		Me.txtRPPremPayable2.Name = "txtRPPremPayable2"
		Me.txtRPPremPayable2.ReadOnly = True
		Me.txtRPPremPayable2.Size = New System.Drawing.Size(82, 20)
		Me.txtRPPremPayable2.TabIndex = 71
		Me.txtRPPremPayable2.Text = ""
		'
		'txtRPNSAP2
		'
		Me.txtRPNSAP2.BackColor = System.Drawing.Color.LightGray
		Me.txtRPNSAP2.Location = New System.Drawing.Point(544, 372)
		Me.txtRPNSAP2.Name = "txtRPNSAP2"
		Me.txtRPNSAP2.ReadOnly = True
		Me.txtRPNSAP2.Size = New System.Drawing.Size(82, 20)
		Me.txtRPNSAP2.TabIndex = 70
		Me.txtRPNSAP2.Text = ""
		'
		'txtRPServiceTax2
		'
		Me.txtRPServiceTax2.BackColor = System.Drawing.Color.LightGray
		Me.txtRPServiceTax2.Location = New System.Drawing.Point(424, 372)
		Me.txtRPServiceTax2.Name = "txtRPServiceTax2"
		Me.txtRPServiceTax2.ReadOnly = True
		Me.txtRPServiceTax2.Size = New System.Drawing.Size(82, 20)
		Me.txtRPServiceTax2.TabIndex = 69
		Me.txtRPServiceTax2.Text = ""
		'
		'txtRPDiabetesEnhanBenefitRider2
		'
		Me.txtRPDiabetesEnhanBenefitRider2.BackColor = System.Drawing.Color.LightGray
		Me.txtRPDiabetesEnhanBenefitRider2.Location = New System.Drawing.Point(302, 372)
		Me.txtRPDiabetesEnhanBenefitRider2.Name = "txtRPDiabetesEnhanBenefitRider2"
		Me.txtRPDiabetesEnhanBenefitRider2.ReadOnly = True
		Me.txtRPDiabetesEnhanBenefitRider2.Size = New System.Drawing.Size(82, 20)
		Me.txtRPDiabetesEnhanBenefitRider2.TabIndex = 68
		Me.txtRPDiabetesEnhanBenefitRider2.Text = ""
		'
		'txtRPBasePrem2
		'
		Me.txtRPBasePrem2.BackColor = System.Drawing.Color.LightGray
		Me.txtRPBasePrem2.Location = New System.Drawing.Point(178, 372)
		Me.txtRPBasePrem2.Name = "txtRPBasePrem2"
		Me.txtRPBasePrem2.ReadOnly = True
		Me.txtRPBasePrem2.Size = New System.Drawing.Size(82, 20)
		Me.txtRPBasePrem2.TabIndex = 67
		Me.txtRPBasePrem2.Text = ""
		'
		'txtRPPremPayable1
		'
		Me.txtRPPremPayable1.BackColor = System.Drawing.Color.LightGray
		Me.txtRPPremPayable1.Location = New System.Drawing.Point(664, 346)
		Me.txtRPPremPayable1.Name = "txtRPPremPayable1"
		Me.txtRPPremPayable1.ReadOnly = True
		Me.txtRPPremPayable1.Size = New System.Drawing.Size(82, 20)
		Me.txtRPPremPayable1.TabIndex = 66
		Me.txtRPPremPayable1.Text = ""
		'
		'txtRPNSAP1
		'
		Me.txtRPNSAP1.BackColor = System.Drawing.Color.LightGray
		Me.txtRPNSAP1.Location = New System.Drawing.Point(544, 348)
		Me.txtRPNSAP1.Name = "txtRPNSAP1"
		Me.txtRPNSAP1.ReadOnly = True
		Me.txtRPNSAP1.Size = New System.Drawing.Size(82, 20)
		Me.txtRPNSAP1.TabIndex = 65
		Me.txtRPNSAP1.Text = ""
		'
		'txtRPServiceTax1
		'
		Me.txtRPServiceTax1.BackColor = System.Drawing.Color.LightGray
		Me.txtRPServiceTax1.Location = New System.Drawing.Point(424, 348)
		Me.txtRPServiceTax1.Name = "txtRPServiceTax1"
		Me.txtRPServiceTax1.ReadOnly = True
		Me.txtRPServiceTax1.Size = New System.Drawing.Size(82, 20)
		Me.txtRPServiceTax1.TabIndex = 64
		Me.txtRPServiceTax1.Text = ""
		'
		'txtRPDiabetesEnhanBenefitRider1
		'
		Me.txtRPDiabetesEnhanBenefitRider1.BackColor = System.Drawing.Color.LightGray
		Me.txtRPDiabetesEnhanBenefitRider1.Location = New System.Drawing.Point(302, 348)
		Me.txtRPDiabetesEnhanBenefitRider1.Name = "txtRPDiabetesEnhanBenefitRider1"
		Me.txtRPDiabetesEnhanBenefitRider1.ReadOnly = True
		Me.txtRPDiabetesEnhanBenefitRider1.Size = New System.Drawing.Size(82, 20)
		Me.txtRPDiabetesEnhanBenefitRider1.TabIndex = 63
		Me.txtRPDiabetesEnhanBenefitRider1.Text = ""
		'
		'txtRPBasePrem1
		'
		Me.txtRPBasePrem1.BackColor = System.Drawing.Color.LightGray
		Me.txtRPBasePrem1.Location = New System.Drawing.Point(178, 348)
		Me.txtRPBasePrem1.Name = "txtRPBasePrem1"
		Me.txtRPBasePrem1.ReadOnly = True
		Me.txtRPBasePrem1.Size = New System.Drawing.Size(82, 20)
		Me.txtRPBasePrem1.TabIndex = 62
		Me.txtRPBasePrem1.Text = ""
		'
		'Label17
		'
		Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label17.Location = New System.Drawing.Point(672, 312)
		Me.Label17.Name = "Label17"
		Me.Label17.Size = New System.Drawing.Size(66, 26)
		Me.Label17.TabIndex = 61
		Me.Label17.Text = "Premium Payable"
		Me.Label17.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		'
		'Label16
		'
		Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label16.Location = New System.Drawing.Point(540, 310)
		Me.Label16.Name = "Label16"
		Me.Label16.Size = New System.Drawing.Size(90, 28)
		Me.Label16.TabIndex = 60
		Me.Label16.Text = "Non-std Age Proof"
		Me.Label16.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		'
		'Label15
		'
		Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label15.Location = New System.Drawing.Point(414, 312)
		Me.Label15.Name = "Label15"
		Me.Label15.Size = New System.Drawing.Size(104, 26)
		Me.Label15.TabIndex = 59
		Me.Label15.Text = "Service tax @12% Education"
		Me.Label15.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		'
		'Label14
		'
		Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label14.Location = New System.Drawing.Point(290, 312)
		Me.Label14.Name = "Label14"
		Me.Label14.Size = New System.Drawing.Size(108, 26)
		Me.Label14.TabIndex = 58
		Me.Label14.Text = "Diabetes Enhanced Benefit Rider"
		Me.Label14.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		'
		'Label13
		'
		Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label13.Location = New System.Drawing.Point(174, 322)
		Me.Label13.Name = "Label13"
		Me.Label13.Size = New System.Drawing.Size(90, 16)
		Me.Label13.TabIndex = 57
		Me.Label13.Text = "Base Premium"
		Me.Label13.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		'
		'Label12
		'
		Me.Label12.Location = New System.Drawing.Point(30, 420)
		Me.Label12.Name = "Label12"
		Me.Label12.Size = New System.Drawing.Size(120, 20)
		Me.Label12.TabIndex = 56
		Me.Label12.Text = "Higher Premium Level"
		Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label11
		'
		Me.Label11.Location = New System.Drawing.Point(10, 396)
		Me.Label11.Name = "Label11"
		Me.Label11.Size = New System.Drawing.Size(140, 20)
		Me.Label11.TabIndex = 55
		Me.Label11.Text = "Reduced Premium Level 3"
		Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label10
		'
		Me.Label10.Location = New System.Drawing.Point(10, 372)
		Me.Label10.Name = "Label10"
		Me.Label10.Size = New System.Drawing.Size(140, 20)
		Me.Label10.TabIndex = 54
		Me.Label10.Text = "Reduced Premium Level 2"
		Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label9
		'
		Me.Label9.Location = New System.Drawing.Point(12, 348)
		Me.Label9.Name = "Label9"
		Me.Label9.Size = New System.Drawing.Size(138, 20)
		Me.Label9.TabIndex = 53
		Me.Label9.Text = "Reduced Premium Level 1"
		Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label5
		'
		Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label5.Location = New System.Drawing.Point(14, 276)
		Me.Label5.Name = "Label5"
		Me.Label5.Size = New System.Drawing.Size(736, 28)
		Me.Label5.TabIndex = 52
		Me.Label5.Text = "Based on the results of the tests in the wellness program you will be required to " & _
		"pay a reduced or higher annual premium as follows in the subsequent years:"
		'
		'txtTotalFirstPrem
		'
		Me.txtTotalFirstPrem.BackColor = System.Drawing.Color.LightGray
		Me.txtTotalFirstPrem.Location = New System.Drawing.Point(526, 242)
		Me.txtTotalFirstPrem.Name = "txtTotalFirstPrem"
		Me.txtTotalFirstPrem.ReadOnly = True
		Me.txtTotalFirstPrem.TabIndex = 51
		Me.txtTotalFirstPrem.Text = ""
		'
		'txtNSAP
		'
		Me.txtNSAP.BackColor = System.Drawing.Color.LightGray
		Me.txtNSAP.Location = New System.Drawing.Point(526, 220)
		Me.txtNSAP.Name = "txtNSAP"
		Me.txtNSAP.ReadOnly = True
		Me.txtNSAP.TabIndex = 50
		Me.txtNSAP.Text = ""
		'
		'txtSTAndEduCess
		'
		Me.txtSTAndEduCess.BackColor = System.Drawing.Color.LightGray
		Me.txtSTAndEduCess.Location = New System.Drawing.Point(526, 198)
		Me.txtSTAndEduCess.Name = "txtSTAndEduCess"
		Me.txtSTAndEduCess.ReadOnly = True
		Me.txtSTAndEduCess.TabIndex = 49
		Me.txtSTAndEduCess.Text = ""
		'
		'txtDiabetesEnhancedBenifitRiderPrem
		'
		Me.txtDiabetesEnhancedBenifitRiderPrem.BackColor = System.Drawing.Color.LightGray
		Me.txtDiabetesEnhancedBenifitRiderPrem.Location = New System.Drawing.Point(526, 176)
		Me.txtDiabetesEnhancedBenifitRiderPrem.Name = "txtDiabetesEnhancedBenifitRiderPrem"
		Me.txtDiabetesEnhancedBenifitRiderPrem.ReadOnly = True
		Me.txtDiabetesEnhancedBenifitRiderPrem.TabIndex = 48
		Me.txtDiabetesEnhancedBenifitRiderPrem.Text = ""
		'
		'txtBasePrem
		'
		Me.txtBasePrem.BackColor = System.Drawing.Color.LightGray
		Me.txtBasePrem.Location = New System.Drawing.Point(526, 154)
		Me.txtBasePrem.Name = "txtBasePrem"
		Me.txtBasePrem.ReadOnly = True
		Me.txtBasePrem.TabIndex = 47
		Me.txtBasePrem.Text = ""
		'
		'Label8
		'
		Me.Label8.Location = New System.Drawing.Point(336, 244)
		Me.Label8.Name = "Label8"
		Me.Label8.Size = New System.Drawing.Size(188, 20)
		Me.Label8.TabIndex = 45
		Me.Label8.Text = "Total First Premium"
		Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label7
		'
		Me.Label7.Location = New System.Drawing.Point(324, 222)
		Me.Label7.Name = "Label7"
		Me.Label7.Size = New System.Drawing.Size(200, 20)
		Me.Label7.TabIndex = 44
		Me.Label7.Text = "Non-Standard Age Proof Extra "
		Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label6
		'
		Me.Label6.Location = New System.Drawing.Point(290, 200)
		Me.Label6.Name = "Label6"
		Me.Label6.Size = New System.Drawing.Size(234, 20)
		Me.Label6.TabIndex = 43
		Me.Label6.Text = "Service tax @12% and swachh bharat cess (if applicable) @3%"
		Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label4
		'
		Me.Label4.Location = New System.Drawing.Point(434, 156)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(90, 20)
		Me.Label4.TabIndex = 41
		Me.Label4.Text = "Base Premium"
		Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'txtRiderSumAssured
		'
		Me.txtRiderSumAssured.BackColor = System.Drawing.Color.LightGray
		Me.txtRiderSumAssured.Location = New System.Drawing.Point(122, 178)
		Me.txtRiderSumAssured.Name = "txtRiderSumAssured"
		Me.txtRiderSumAssured.ReadOnly = True
		Me.txtRiderSumAssured.TabIndex = 40
		Me.txtRiderSumAssured.Text = ""
		'
		'txtCritIllCover
		'
		Me.txtCritIllCover.BackColor = System.Drawing.Color.LightGray
		Me.txtCritIllCover.Location = New System.Drawing.Point(122, 156)
		Me.txtCritIllCover.Name = "txtCritIllCover"
		Me.txtCritIllCover.ReadOnly = True
		Me.txtCritIllCover.TabIndex = 39
		Me.txtCritIllCover.Text = ""
		'
		'Label3
		'
		Me.Label3.Location = New System.Drawing.Point(12, 178)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(108, 16)
		Me.Label3.TabIndex = 38
		Me.Label3.Text = "Rider Sum Assured"
		'
		'Label2
		'
		Me.Label2.Location = New System.Drawing.Point(12, 160)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(108, 16)
		Me.Label2.TabIndex = 37
		Me.Label2.Text = "Critical Illness Cover"
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.Color.Silver
		Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label1.Location = New System.Drawing.Point(8, 138)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(752, 16)
		Me.Label1.TabIndex = 36
		Me.Label1.Text = "Premium Payable"
		'
		'cmbLAPayModeFPD
		'
		Me.cmbLAPayModeFPD.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbLAPayModeFPD.Location = New System.Drawing.Point(494, 554)
		Me.cmbLAPayModeFPD.Name = "cmbLAPayModeFPD"
		Me.cmbLAPayModeFPD.Size = New System.Drawing.Size(100, 21)
		Me.cmbLAPayModeFPD.TabIndex = 31
		'
		'lblPayModefpd
		'
		Me.lblPayModefpd.BackColor = System.Drawing.Color.FromArgb((CType(255, Byte)), (CType(192, Byte)), (CType(128, Byte)))
		Me.lblPayModefpd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblPayModefpd.Location = New System.Drawing.Point(322, 558)
		Me.lblPayModefpd.Name = "lblPayModefpd"
		Me.lblPayModefpd.Size = New System.Drawing.Size(166, 14)
		Me.lblPayModefpd.TabIndex = 30
		Me.lblPayModefpd.Text = "Mode of First Premium Payment"
		'
		'lblPODECSCity
		'
		Me.lblPODECSCity.BackColor = System.Drawing.Color.White
		Me.lblPODECSCity.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblPODECSCity.Location = New System.Drawing.Point(246, 80)
		Me.lblPODECSCity.Name = "lblPODECSCity"
		Me.lblPODECSCity.Size = New System.Drawing.Size(54, 20)
		Me.lblPODECSCity.TabIndex = 8
		Me.lblPODECSCity.Text = "ECS City"
		Me.lblPODECSCity.Visible = False
		'
		'cmbPODECSCity
		'
		Me.cmbPODECSCity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbPODECSCity.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmbPODECSCity.ItemHeight = 13
		Me.cmbPODECSCity.Location = New System.Drawing.Point(304, 80)
		Me.cmbPODECSCity.Name = "cmbPODECSCity"
		Me.cmbPODECSCity.Size = New System.Drawing.Size(156, 21)
		Me.cmbPODECSCity.TabIndex = 9
		Me.cmbPODECSCity.Visible = False
		'
		'chkRiderPremium
		'
		Me.chkRiderPremium.Location = New System.Drawing.Point(310, 178)
		Me.chkRiderPremium.Name = "chkRiderPremium"
		Me.chkRiderPremium.Size = New System.Drawing.Size(214, 20)
		Me.chkRiderPremium.TabIndex = 12
		Me.chkRiderPremium.Text = "Diabetes Enhanced Benefit Rider"
		Me.chkRiderPremium.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'txtLACollectedFirstPremium
		'
		Me.txtLACollectedFirstPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
		Me.txtLACollectedFirstPremium.Location = New System.Drawing.Point(222, 554)
		Me.txtLACollectedFirstPremium.MaxLength = 10
		Me.txtLACollectedFirstPremium.Name = "txtLACollectedFirstPremium"
		Me.txtLACollectedFirstPremium.Size = New System.Drawing.Size(98, 20)
		Me.txtLACollectedFirstPremium.TabIndex = 29
		Me.TotalFPD = ""
		'
		'lblLACollectedFirstPremium
		'
		Me.lblLACollectedFirstPremium.BackColor = System.Drawing.Color.FromArgb((CType(255, Byte)), (CType(192, Byte)), (CType(128, Byte)))
		Me.lblLACollectedFirstPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblLACollectedFirstPremium.ImageAlign = System.Drawing.ContentAlignment.TopCenter
		Me.lblLACollectedFirstPremium.Location = New System.Drawing.Point(90, 550)
		Me.lblLACollectedFirstPremium.Name = "lblLACollectedFirstPremium"
		Me.lblLACollectedFirstPremium.Size = New System.Drawing.Size(126, 26)
		Me.lblLACollectedFirstPremium.TabIndex = 28
		Me.lblLACollectedFirstPremium.Text = "Collected Product First Premium Deposit"
		'
		'chkLAEBIProofProvided
		'
		Me.chkLAEBIProofProvided.BackColor = System.Drawing.Color.FromArgb((CType(255, Byte)), (CType(192, Byte)), (CType(128, Byte)))
		Me.chkLAEBIProofProvided.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkLAEBIProofProvided.Location = New System.Drawing.Point(596, 528)
		Me.chkLAEBIProofProvided.Name = "chkLAEBIProofProvided"
		Me.chkLAEBIProofProvided.Size = New System.Drawing.Size(164, 16)
		Me.chkLAEBIProofProvided.TabIndex = 32
		Me.chkLAEBIProofProvided.Text = "Signed BI Provided"
		'
		'btnDelete
		'
		Me.btnDelete.BackColor = System.Drawing.Color.Gray
		Me.btnDelete.Location = New System.Drawing.Point(6, 556)
		Me.btnDelete.Name = "btnDelete"
		Me.btnDelete.Size = New System.Drawing.Size(68, 22)
		Me.btnDelete.TabIndex = 35
		Me.btnDelete.Text = "Delete"
		'
		'cmbLAIncomeProof
		'
		Me.cmbLAIncomeProof.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbLAIncomeProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmbLAIncomeProof.ItemHeight = 13
		Me.cmbLAIncomeProof.Items.AddRange(New Object() {"Yes", "No"})
		Me.cmbLAIncomeProof.Location = New System.Drawing.Point(80, 524)
		Me.cmbLAIncomeProof.Name = "cmbLAIncomeProof"
		Me.cmbLAIncomeProof.Size = New System.Drawing.Size(162, 21)
		Me.cmbLAIncomeProof.TabIndex = 23
		'
		'lblLAIncomeProof
		'
		Me.lblLAIncomeProof.BackColor = System.Drawing.Color.FromArgb((CType(255, Byte)), (CType(192, Byte)), (CType(128, Byte)))
		Me.lblLAIncomeProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblLAIncomeProof.Location = New System.Drawing.Point(8, 524)
		Me.lblLAIncomeProof.Name = "lblLAIncomeProof"
		Me.lblLAIncomeProof.Size = New System.Drawing.Size(74, 16)
		Me.lblLAIncomeProof.TabIndex = 22
		Me.lblLAIncomeProof.Text = "Income Proof"
		'
		'txtLAMICRCode
		'
		Me.txtLAMICRCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtLAMICRCode.Location = New System.Drawing.Point(406, 530)
		Me.txtLAMICRCode.MaxLength = 9
		Me.txtLAMICRCode.Name = "txtLAMICRCode"
		Me.txtLAMICRCode.Size = New System.Drawing.Size(77, 20)
		Me.txtLAMICRCode.TabIndex = 25
		Me.MicrCode = ""
		'
		'txtLAPinCode
		'
		Me.txtLAPinCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtLAPinCode.Location = New System.Drawing.Point(546, 530)
		Me.txtLAPinCode.MaxLength = 6
		Me.txtLAPinCode.Name = "txtLAPinCode"
		Me.txtLAPinCode.Size = New System.Drawing.Size(46, 20)
		Me.txtLAPinCode.TabIndex = 27
		Me.PinCode = ""
		'
		'cmbLAIdentityProof
		'
		Me.cmbLAIdentityProof.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbLAIdentityProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmbLAIdentityProof.ItemHeight = 13
		Me.cmbLAIdentityProof.Items.AddRange(New Object() {"Yes", "No"})
		Me.cmbLAIdentityProof.Location = New System.Drawing.Point(534, 504)
		Me.cmbLAIdentityProof.Name = "cmbLAIdentityProof"
		Me.cmbLAIdentityProof.Size = New System.Drawing.Size(222, 21)
		Me.cmbLAIdentityProof.TabIndex = 21
		'
		'cmbLAAddressProof
		'
		Me.cmbLAAddressProof.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbLAAddressProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmbLAAddressProof.ItemHeight = 13
		Me.cmbLAAddressProof.Items.AddRange(New Object() {"Yes", "No"})
		Me.cmbLAAddressProof.Location = New System.Drawing.Point(292, 504)
		Me.cmbLAAddressProof.Name = "cmbLAAddressProof"
		Me.cmbLAAddressProof.Size = New System.Drawing.Size(168, 21)
		Me.cmbLAAddressProof.TabIndex = 19
		'
		'txtLAApplicationNo
		'
		Me.txtLAApplicationNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtLAApplicationNo.Location = New System.Drawing.Point(110, 504)
		Me.txtLAApplicationNo.MaxLength = 15
		Me.txtLAApplicationNo.Name = "txtLAApplicationNo"
		Me.txtLAApplicationNo.Size = New System.Drawing.Size(68, 20)
		Me.txtLAApplicationNo.TabIndex = 17
		Me.AppNo = ""
		'
		'chkLANomProposerAppointee
		'
		Me.chkLANomProposerAppointee.BackColor = System.Drawing.Color.FromArgb((CType(255, Byte)), (CType(192, Byte)), (CType(128, Byte)))
		Me.chkLANomProposerAppointee.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkLANomProposerAppointee.Location = New System.Drawing.Point(596, 564)
		Me.chkLANomProposerAppointee.Name = "chkLANomProposerAppointee"
		Me.chkLANomProposerAppointee.Size = New System.Drawing.Size(164, 14)
		Me.chkLANomProposerAppointee.TabIndex = 34
		Me.chkLANomProposerAppointee.Text = "Nom / Proposer / Appointee"
		'
		'chkLAHtWt
		'
		Me.chkLAHtWt.BackColor = System.Drawing.Color.FromArgb((CType(255, Byte)), (CType(192, Byte)), (CType(128, Byte)))
		Me.chkLAHtWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkLAHtWt.Location = New System.Drawing.Point(596, 548)
		Me.chkLAHtWt.Name = "chkLAHtWt"
		Me.chkLAHtWt.Size = New System.Drawing.Size(164, 12)
		Me.chkLAHtWt.TabIndex = 33
		Me.chkLAHtWt.Text = "Ht / Wt & Med Qs Answered"
		'
		'lblLAMICRCode
		'
		Me.lblLAMICRCode.BackColor = System.Drawing.Color.FromArgb((CType(255, Byte)), (CType(192, Byte)), (CType(128, Byte)))
		Me.lblLAMICRCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblLAMICRCode.Location = New System.Drawing.Point(242, 530)
		Me.lblLAMICRCode.Name = "lblLAMICRCode"
		Me.lblLAMICRCode.Size = New System.Drawing.Size(162, 14)
		Me.lblLAMICRCode.TabIndex = 24
		Me.lblLAMICRCode.Text = "MICR Code from ECS Mandate"
		'
		'lblLAPinCode
		'
		Me.lblLAPinCode.BackColor = System.Drawing.Color.FromArgb((CType(255, Byte)), (CType(192, Byte)), (CType(128, Byte)))
		Me.lblLAPinCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblLAPinCode.Location = New System.Drawing.Point(492, 530)
		Me.lblLAPinCode.Name = "lblLAPinCode"
		Me.lblLAPinCode.Size = New System.Drawing.Size(52, 14)
		Me.lblLAPinCode.TabIndex = 26
		Me.lblLAPinCode.Text = "Pin Code"
		'
		'lblLAIdentityProof
		'
		Me.lblLAIdentityProof.BackColor = System.Drawing.Color.FromArgb((CType(255, Byte)), (CType(192, Byte)), (CType(128, Byte)))
		Me.lblLAIdentityProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblLAIdentityProof.Location = New System.Drawing.Point(462, 504)
		Me.lblLAIdentityProof.Name = "lblLAIdentityProof"
		Me.lblLAIdentityProof.Size = New System.Drawing.Size(72, 14)
		Me.lblLAIdentityProof.TabIndex = 20
		Me.lblLAIdentityProof.Text = "Identity Proof"
		'
		'lblLAAddressProof
		'
		Me.lblLAAddressProof.BackColor = System.Drawing.Color.FromArgb((CType(255, Byte)), (CType(192, Byte)), (CType(128, Byte)))
		Me.lblLAAddressProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblLAAddressProof.Location = New System.Drawing.Point(180, 504)
		Me.lblLAAddressProof.Name = "lblLAAddressProof"
		Me.lblLAAddressProof.Size = New System.Drawing.Size(110, 14)
		Me.lblLAAddressProof.TabIndex = 18
		Me.lblLAAddressProof.Text = "Address/Photo Proof"
		'
		'lblLAApplicationNo
		'
		Me.lblLAApplicationNo.BackColor = System.Drawing.Color.FromArgb((CType(255, Byte)), (CType(192, Byte)), (CType(128, Byte)))
		Me.lblLAApplicationNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblLAApplicationNo.Location = New System.Drawing.Point(6, 504)
		Me.lblLAApplicationNo.Name = "lblLAApplicationNo"
		Me.lblLAApplicationNo.Size = New System.Drawing.Size(110, 21)
		Me.lblLAApplicationNo.TabIndex = 16
		Me.lblLAApplicationNo.Text = "Application Form No."
		'
		'lblLAMain
		'
		Me.lblLAMain.BackColor = System.Drawing.Color.FromArgb((CType(255, Byte)), (CType(192, Byte)), (CType(128, Byte)))
		Me.lblLAMain.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblLAMain.Location = New System.Drawing.Point(6, 486)
		Me.lblLAMain.Name = "lblLAMain"
		Me.lblLAMain.Size = New System.Drawing.Size(754, 96)
		Me.lblLAMain.TabIndex = 15
		Me.lblLAMain.Text = "Please Enter Additional Fields for Login Assistant (To be filled up by Advisors/F" & _
		"SCs/UMs)"
		'
		'cmbPODProductType
		'
		Me.cmbPODProductType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbPODProductType.Items.AddRange(New Object() {"Diabetes Care", "Diabetes Care Plus"})
		Me.cmbPODProductType.Location = New System.Drawing.Point(102, 52)
		Me.cmbPODProductType.Name = "cmbPODProductType"
		Me.cmbPODProductType.Size = New System.Drawing.Size(140, 21)
		Me.cmbPODProductType.TabIndex = 3
		'
		'lblPODProductType
		'
		Me.lblPODProductType.Location = New System.Drawing.Point(6, 52)
		Me.lblPODProductType.Name = "lblPODProductType"
		Me.lblPODProductType.Size = New System.Drawing.Size(90, 22)
		Me.lblPODProductType.TabIndex = 2
		Me.lblPODProductType.Text = "Product Type"
		'
		'btnGenerateEBI
		'
		Me.btnGenerateEBI.BackColor = System.Drawing.Color.Gray
		Me.btnGenerateEBI.Location = New System.Drawing.Point(348, 452)
		Me.btnGenerateEBI.Name = "btnGenerateEBI"
		Me.btnGenerateEBI.Size = New System.Drawing.Size(180, 23)
		Me.btnGenerateEBI.TabIndex = 14
		Me.btnGenerateEBI.Text = "Generate EBI"
		'
		'btnGenerateQPE
		'
		Me.btnGenerateQPE.BackColor = System.Drawing.Color.Gray
		Me.btnGenerateQPE.Location = New System.Drawing.Point(190, 452)
		Me.btnGenerateQPE.Name = "btnGenerateQPE"
		Me.btnGenerateQPE.Size = New System.Drawing.Size(152, 23)
		Me.btnGenerateQPE.TabIndex = 13
		Me.btnGenerateQPE.Text = "Generate InstaQuote"
		'
		'lblPODSumAssured
		'
		Me.lblPODSumAssured.Location = New System.Drawing.Point(6, 104)
		Me.lblPODSumAssured.Name = "lblPODSumAssured"
		Me.lblPODSumAssured.Size = New System.Drawing.Size(106, 20)
		Me.lblPODSumAssured.TabIndex = 10
		Me.lblPODSumAssured.Text = "Sum Assured"
		'
		'cmbPODSumAssured
		'
		Me.cmbPODSumAssured.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbPODSumAssured.Location = New System.Drawing.Point(114, 104)
		Me.cmbPODSumAssured.Name = "cmbPODSumAssured"
		Me.cmbPODSumAssured.Size = New System.Drawing.Size(128, 21)
		Me.cmbPODSumAssured.TabIndex = 11
		'
		'cmbPODTermofIllustration
		'
		Me.cmbPODTermofIllustration.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbPODTermofIllustration.Location = New System.Drawing.Point(372, 54)
		Me.cmbPODTermofIllustration.Name = "cmbPODTermofIllustration"
		Me.cmbPODTermofIllustration.Size = New System.Drawing.Size(84, 21)
		Me.cmbPODTermofIllustration.TabIndex = 5
		'
		'cmbPODPaymentMode
		'
		Me.cmbPODPaymentMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbPODPaymentMode.Items.AddRange(New Object() {"Yearly", "Half-Yearly", "Monthly-ECS", "Monthly-Cash/Cheque", "Monthly-CC / PDC / DD"})
		Me.cmbPODPaymentMode.Location = New System.Drawing.Point(116, 78)
		Me.cmbPODPaymentMode.Name = "cmbPODPaymentMode"
		Me.cmbPODPaymentMode.Size = New System.Drawing.Size(126, 21)
		Me.cmbPODPaymentMode.TabIndex = 7
		'
		'lblPODTermofIllustration
		'
		Me.lblPODTermofIllustration.Location = New System.Drawing.Point(246, 54)
		Me.lblPODTermofIllustration.Name = "lblPODTermofIllustration"
		Me.lblPODTermofIllustration.Size = New System.Drawing.Size(124, 20)
		Me.lblPODTermofIllustration.TabIndex = 4
		Me.lblPODTermofIllustration.Text = "Term of Illustration"
		'
		'lblPODPaymentMode
		'
		Me.lblPODPaymentMode.Location = New System.Drawing.Point(6, 78)
		Me.lblPODPaymentMode.Name = "lblPODPaymentMode"
		Me.lblPODPaymentMode.Size = New System.Drawing.Size(106, 22)
		Me.lblPODPaymentMode.TabIndex = 6
		Me.lblPODPaymentMode.Text = "Premium Frequency"
		'
		'lblPODInfoMain
		'
		Me.lblPODInfoMain.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblPODInfoMain.Location = New System.Drawing.Point(4, 26)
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
		Me.lblInfo.Text = "OBTERO Talnerix Diabetes Care (T14)"
		Me.lblInfo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'DiabetesCare
		'
		Me.BackColor = System.Drawing.Color.White
		Me.Controls.Add(Me.GPDC)
		Me.Name = "DiabetesCare"
		Me.Size = New System.Drawing.Size(766, 582)
		Me.GPDC.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
#End Region
End Class
