Partial Class DiabetesActive
    Inherits LAProducts.Product

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GPDC = New System.Windows.Forms.GroupBox()
        Me.txtDeathBenefitRider4 = New System.Windows.Forms.TextBox()
        Me.txtDeathBenefitRider3 = New System.Windows.Forms.TextBox()
        Me.txtDeathBenefitRider2 = New System.Windows.Forms.TextBox()
        Me.txtDeathBenefitRider1 = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txtDEBRSumAssured = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtDeathBenefitRider = New System.Windows.Forms.TextBox()
        Me.txtRPPremPayable4 = New System.Windows.Forms.TextBox()
        Me.txtRPPremPayable3 = New System.Windows.Forms.TextBox()
        Me.txtDBRPremReducIncrease4 = New System.Windows.Forms.TextBox()
        Me.txtDBRPremReducIncrease3 = New System.Windows.Forms.TextBox()
        Me.txtRPServiceTax4 = New System.Windows.Forms.TextBox()
        Me.txtRPServiceTax3 = New System.Windows.Forms.TextBox()
        Me.txtRPDiabetesEnhanBenefitRider4 = New System.Windows.Forms.TextBox()
        Me.txtRPDiabetesEnhanBenefitRider3 = New System.Windows.Forms.TextBox()
        Me.txtBasePrem4 = New System.Windows.Forms.TextBox()
        Me.txtBasePrem3 = New System.Windows.Forms.TextBox()
        Me.txtRPPremPayable2 = New System.Windows.Forms.TextBox()
        Me.txtDBRPremReducIncrease2 = New System.Windows.Forms.TextBox()
        Me.txtRPServiceTax2 = New System.Windows.Forms.TextBox()
        Me.txtRPDiabetesEnhanBenefitRider2 = New System.Windows.Forms.TextBox()
        Me.txtBasePrem2 = New System.Windows.Forms.TextBox()
        Me.txtRPPremPayable1 = New System.Windows.Forms.TextBox()
        Me.txtDBRPremReducIncrease1 = New System.Windows.Forms.TextBox()
        Me.txtRPServiceTax1 = New System.Windows.Forms.TextBox()
        Me.txtRPDiabetesEnhanBenefitRider1 = New System.Windows.Forms.TextBox()
        Me.txtBasePrem1 = New System.Windows.Forms.TextBox()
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
        Me.txtNonStandardAgeProof = New System.Windows.Forms.TextBox()
        Me.txtSTandEduCess = New System.Windows.Forms.TextBox()
        Me.txtDiabetesEnhancedBenifitRiderPrem = New System.Windows.Forms.TextBox()
        Me.txtBasePrem = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtDBRSumAssured = New System.Windows.Forms.TextBox()
        Me.txtCritIllCover = New System.Windows.Forms.TextBox()
        Me.label = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkDBRRider = New System.Windows.Forms.CheckBox()
        Me.cmbLAPayModeFPD = New System.Windows.Forms.ComboBox()
        Me.lblPayModefpd = New System.Windows.Forms.Label()
        Me.lblPODECSCity = New System.Windows.Forms.Label()
        Me.cmbPODECSCity = New System.Windows.Forms.ComboBox()
        Me.chkDEBRider = New System.Windows.Forms.CheckBox()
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
        'GPDC
        Me.GPDC.Controls.Add(Me.txtDeathBenefitRider4)
        Me.GPDC.Controls.Add(Me.txtDeathBenefitRider3)
        Me.GPDC.Controls.Add(Me.txtDeathBenefitRider2)
        Me.GPDC.Controls.Add(Me.txtDeathBenefitRider1)
        Me.GPDC.Controls.Add(Me.Label18)
        Me.GPDC.Controls.Add(Me.txtDEBRSumAssured)
        Me.GPDC.Controls.Add(Me.Label3)
        Me.GPDC.Controls.Add(Me.txtDeathBenefitRider)
        Me.GPDC.Controls.Add(Me.txtRPPremPayable4)
        Me.GPDC.Controls.Add(Me.txtRPPremPayable3)
        Me.GPDC.Controls.Add(Me.txtDBRPremReducIncrease4)
        Me.GPDC.Controls.Add(Me.txtDBRPremReducIncrease3)
        Me.GPDC.Controls.Add(Me.txtRPServiceTax4)
        Me.GPDC.Controls.Add(Me.txtRPServiceTax3)
        Me.GPDC.Controls.Add(Me.txtRPDiabetesEnhanBenefitRider4)
        Me.GPDC.Controls.Add(Me.txtRPDiabetesEnhanBenefitRider3)
        Me.GPDC.Controls.Add(Me.txtBasePrem4)
        Me.GPDC.Controls.Add(Me.txtBasePrem3)
        Me.GPDC.Controls.Add(Me.txtRPPremPayable2)
        Me.GPDC.Controls.Add(Me.txtDBRPremReducIncrease2)
        Me.GPDC.Controls.Add(Me.txtRPServiceTax2)
        Me.GPDC.Controls.Add(Me.txtRPDiabetesEnhanBenefitRider2)
        Me.GPDC.Controls.Add(Me.txtBasePrem2)
        Me.GPDC.Controls.Add(Me.txtRPPremPayable1)
        Me.GPDC.Controls.Add(Me.txtDBRPremReducIncrease1)
        Me.GPDC.Controls.Add(Me.txtRPServiceTax1)
        Me.GPDC.Controls.Add(Me.txtRPDiabetesEnhanBenefitRider1)
        Me.GPDC.Controls.Add(Me.txtBasePrem1)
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
        Me.GPDC.Controls.Add(Me.txtNonStandardAgeProof)
        Me.GPDC.Controls.Add(Me.txtSTandEduCess)
        Me.GPDC.Controls.Add(Me.txtDiabetesEnhancedBenifitRiderPrem)
        Me.GPDC.Controls.Add(Me.txtBasePrem)
        Me.GPDC.Controls.Add(Me.Label8)
        Me.GPDC.Controls.Add(Me.Label7)
        Me.GPDC.Controls.Add(Me.Label6)
        Me.GPDC.Controls.Add(Me.Label4)
        Me.GPDC.Controls.Add(Me.txtDBRSumAssured)
        Me.GPDC.Controls.Add(Me.txtCritIllCover)
        Me.GPDC.Controls.Add(Me.label)
        Me.GPDC.Controls.Add(Me.Label2)
        Me.GPDC.Controls.Add(Me.Label1)
        Me.GPDC.Controls.Add(Me.chkDBRRider)
        Me.GPDC.Controls.Add(Me.cmbLAPayModeFPD)
        Me.GPDC.Controls.Add(Me.lblPayModefpd)
        Me.GPDC.Controls.Add(Me.lblPODECSCity)
        Me.GPDC.Controls.Add(Me.cmbPODECSCity)
        Me.GPDC.Controls.Add(Me.chkDEBRider)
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
        Me.GPDC.Size = New System.Drawing.Size(764, 609)
        Me.GPDC.TabIndex = 0
        Me.GPDC.TabStop = False
        'txtDeathBenefitRider4
        Me.txtDeathBenefitRider4.BackColor = System.Drawing.Color.LightGray
        Me.txtDeathBenefitRider4.Location = New System.Drawing.Point(252, 438)
        Me.txtDeathBenefitRider4.Name = "txtDeathBenefitRider4"
        Me.txtDeathBenefitRider4.ReadOnly = True
        Me.txtDeathBenefitRider4.Size = New System.Drawing.Size(82, 20)
        Me.txtDeathBenefitRider4.TabIndex = 135
        Me.txtDeathBenefitRider4.Text = "0"
        'txtDeathBenefitRider3
        Me.txtDeathBenefitRider3.BackColor = System.Drawing.Color.LightGray
        Me.txtDeathBenefitRider3.Location = New System.Drawing.Point(252, 414)
        Me.txtDeathBenefitRider3.Name = "txtDeathBenefitRider3"
        Me.txtDeathBenefitRider3.ReadOnly = True
        Me.txtDeathBenefitRider3.Size = New System.Drawing.Size(82, 20)
        Me.txtDeathBenefitRider3.TabIndex = 134
        Me.txtDeathBenefitRider3.Text = "0"
        'txtDeathBenefitRider2
        Me.txtDeathBenefitRider2.BackColor = System.Drawing.Color.LightGray
        Me.txtDeathBenefitRider2.Location = New System.Drawing.Point(252, 390)
        Me.txtDeathBenefitRider2.Name = "txtDeathBenefitRider2"
        Me.txtDeathBenefitRider2.ReadOnly = True
        Me.txtDeathBenefitRider2.Size = New System.Drawing.Size(82, 20)
        Me.txtDeathBenefitRider2.TabIndex = 133
        Me.txtDeathBenefitRider2.Text = "0"
        'txtDeathBenefitRider1
        Me.txtDeathBenefitRider1.BackColor = System.Drawing.Color.LightGray
        Me.txtDeathBenefitRider1.Location = New System.Drawing.Point(252, 366)
        Me.txtDeathBenefitRider1.Name = "txtDeathBenefitRider1"
        Me.txtDeathBenefitRider1.ReadOnly = True
        Me.txtDeathBenefitRider1.Size = New System.Drawing.Size(82, 20)
        Me.txtDeathBenefitRider1.TabIndex = 132
        Me.txtDeathBenefitRider1.Text = "0"
        'Label18
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(247, 328)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(92, 30)
        Me.Label18.TabIndex = 131
        Me.Label18.Text = "Death Benefit Rider"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        'txtDEBRSumAssured
        Me.txtDEBRSumAssured.BackColor = System.Drawing.Color.LightGray
        Me.txtDEBRSumAssured.Location = New System.Drawing.Point(168, 182)
        Me.txtDEBRSumAssured.Name = "txtDEBRSumAssured"
        Me.txtDEBRSumAssured.ReadOnly = True
        Me.txtDEBRSumAssured.TabIndex = 130
        Me.txtDEBRSumAssured.Text = "0"
        'Label3
        Me.Label3.Location = New System.Drawing.Point(58, 182)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(108, 20)
        Me.Label3.TabIndex = 129
        Me.Label3.Text = "DEBR Sum Assured"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'txtDeathBenefitRider
        Me.txtDeathBenefitRider.BackColor = System.Drawing.Color.LightGray
        Me.txtDeathBenefitRider.Location = New System.Drawing.Point(570, 160)
        Me.txtDeathBenefitRider.Name = "txtDeathBenefitRider"
        Me.txtDeathBenefitRider.ReadOnly = True
        Me.txtDeathBenefitRider.TabIndex = 128
        Me.txtDeathBenefitRider.Text = "0"
        'txtRPPremPayable4
        Me.txtRPPremPayable4.BackColor = System.Drawing.Color.LightGray
        Me.txtRPPremPayable4.Location = New System.Drawing.Point(674, 438)
        Me.txtRPPremPayable4.Name = "txtRPPremPayable4"
        Me.txtRPPremPayable4.ReadOnly = True
        Me.txtRPPremPayable4.Size = New System.Drawing.Size(82, 20)
        Me.txtRPPremPayable4.TabIndex = 126
        Me.txtRPPremPayable4.Text = "0"
        'txtRPPremPayable3
        Me.txtRPPremPayable3.BackColor = System.Drawing.Color.LightGray
        Me.txtRPPremPayable3.Location = New System.Drawing.Point(674, 414)
        Me.txtRPPremPayable3.Name = "txtRPPremPayable3"
        Me.txtRPPremPayable3.ReadOnly = True
        Me.txtRPPremPayable3.Size = New System.Drawing.Size(82, 20)
        Me.txtRPPremPayable3.TabIndex = 125
        Me.txtRPPremPayable3.Text = "0"
        'txtDBRPremReducIncrease4
        Me.txtDBRPremReducIncrease4.BackColor = System.Drawing.Color.LightGray
        Me.txtDBRPremReducIncrease4.Location = New System.Drawing.Point(572, 438)
        Me.txtDBRPremReducIncrease4.Name = "txtDBRPremReducIncrease4"
        Me.txtDBRPremReducIncrease4.ReadOnly = True
        Me.txtDBRPremReducIncrease4.Size = New System.Drawing.Size(82, 20)
        Me.txtDBRPremReducIncrease4.TabIndex = 124
        Me.txtDBRPremReducIncrease4.Text = "0"
        'txtDBRPremReducIncrease3
        Me.txtDBRPremReducIncrease3.BackColor = System.Drawing.Color.LightGray
        Me.txtDBRPremReducIncrease3.Location = New System.Drawing.Point(572, 414)
        Me.txtDBRPremReducIncrease3.Name = "txtDBRPremReducIncrease3"
        Me.txtDBRPremReducIncrease3.ReadOnly = True
        Me.txtDBRPremReducIncrease3.Size = New System.Drawing.Size(82, 20)
        Me.txtDBRPremReducIncrease3.TabIndex = 123
        Me.txtDBRPremReducIncrease3.Text = "0"
        'txtRPServiceTax4
        Me.txtRPServiceTax4.BackColor = System.Drawing.Color.LightGray
        Me.txtRPServiceTax4.Location = New System.Drawing.Point(464, 438)
        Me.txtRPServiceTax4.Name = "txtRPServiceTax4"
        Me.txtRPServiceTax4.ReadOnly = True
        Me.txtRPServiceTax4.Size = New System.Drawing.Size(82, 20)
        Me.txtRPServiceTax4.TabIndex = 122
        Me.txtRPServiceTax4.Text = "0"
        'txtRPServiceTax3
        Me.txtRPServiceTax3.BackColor = System.Drawing.Color.LightGray
        Me.txtRPServiceTax3.Location = New System.Drawing.Point(464, 414)
        Me.txtRPServiceTax3.Name = "txtRPServiceTax3"
        Me.txtRPServiceTax3.ReadOnly = True
        Me.txtRPServiceTax3.Size = New System.Drawing.Size(82, 20)
        Me.txtRPServiceTax3.TabIndex = 121
        Me.txtRPServiceTax3.Text = "0"
        'txtRPDiabetesEnhanBenefitRider4
        Me.txtRPDiabetesEnhanBenefitRider4.BackColor = System.Drawing.Color.LightGray
        Me.txtRPDiabetesEnhanBenefitRider4.Location = New System.Drawing.Point(356, 438)
        Me.txtRPDiabetesEnhanBenefitRider4.Name = "txtRPDiabetesEnhanBenefitRider4"
        Me.txtRPDiabetesEnhanBenefitRider4.ReadOnly = True
        Me.txtRPDiabetesEnhanBenefitRider4.Size = New System.Drawing.Size(82, 20)
        Me.txtRPDiabetesEnhanBenefitRider4.TabIndex = 120
        Me.txtRPDiabetesEnhanBenefitRider4.Text = "0"
        'txtRPDiabetesEnhanBenefitRider3
        Me.txtRPDiabetesEnhanBenefitRider3.BackColor = System.Drawing.Color.LightGray
        Me.txtRPDiabetesEnhanBenefitRider3.Location = New System.Drawing.Point(356, 414)
        Me.txtRPDiabetesEnhanBenefitRider3.Name = "txtRPDiabetesEnhanBenefitRider3"
        Me.txtRPDiabetesEnhanBenefitRider3.ReadOnly = True
        Me.txtRPDiabetesEnhanBenefitRider3.Size = New System.Drawing.Size(82, 20)
        Me.txtRPDiabetesEnhanBenefitRider3.TabIndex = 119
        Me.txtRPDiabetesEnhanBenefitRider3.Text = "0"
        'txtBasePrem4
        Me.txtBasePrem4.BackColor = System.Drawing.Color.LightGray
        Me.txtBasePrem4.Location = New System.Drawing.Point(154, 438)
        Me.txtBasePrem4.Name = "txtBasePrem4"
        Me.txtBasePrem4.ReadOnly = True
        Me.txtBasePrem4.Size = New System.Drawing.Size(82, 20)
        Me.txtBasePrem4.TabIndex = 118
        Me.txtBasePrem4.Text = "0"
        'txtBasePrem3
        Me.txtBasePrem3.BackColor = System.Drawing.Color.LightGray
        Me.txtBasePrem3.Location = New System.Drawing.Point(154, 414)
        Me.txtBasePrem3.Name = "txtBasePrem3"
        Me.txtBasePrem3.ReadOnly = True
        Me.txtBasePrem3.Size = New System.Drawing.Size(82, 20)
        Me.txtBasePrem3.TabIndex = 117
        Me.txtBasePrem3.Text = "0"
        'txtRPPremPayable2
        Me.txtRPPremPayable2.BackColor = System.Drawing.Color.LightGray
        Me.txtRPPremPayable2.Location = New System.Drawing.Point(674, 390)
        Me.txtRPPremPayable2.Name = "txtRPPremPayable2"
        Me.txtRPPremPayable2.ReadOnly = True
        Me.txtRPPremPayable2.Size = New System.Drawing.Size(82, 20)
        Me.txtRPPremPayable2.TabIndex = 116
        Me.txtRPPremPayable2.Text = "0"
        'txtDBRPremReducIncrease2
        Me.txtDBRPremReducIncrease2.BackColor = System.Drawing.Color.LightGray
        Me.txtDBRPremReducIncrease2.Location = New System.Drawing.Point(572, 390)
        Me.txtDBRPremReducIncrease2.Name = "txtDBRPremReducIncrease2"
        Me.txtDBRPremReducIncrease2.ReadOnly = True
        Me.txtDBRPremReducIncrease2.Size = New System.Drawing.Size(82, 20)
        Me.txtDBRPremReducIncrease2.TabIndex = 115
        Me.txtDBRPremReducIncrease2.Text = "0"
        'txtRPServiceTax2
        Me.txtRPServiceTax2.BackColor = System.Drawing.Color.LightGray
        Me.txtRPServiceTax2.Location = New System.Drawing.Point(464, 390)
        Me.txtRPServiceTax2.Name = "txtRPServiceTax2"
        Me.txtRPServiceTax2.ReadOnly = True
        Me.txtRPServiceTax2.Size = New System.Drawing.Size(82, 20)
        Me.txtRPServiceTax2.TabIndex = 114
        Me.txtRPServiceTax2.Text = "0"
        'txtRPDiabetesEnhanBenefitRider2
        Me.txtRPDiabetesEnhanBenefitRider2.BackColor = System.Drawing.Color.LightGray
        Me.txtRPDiabetesEnhanBenefitRider2.Location = New System.Drawing.Point(356, 390)
        Me.txtRPDiabetesEnhanBenefitRider2.Name = "txtRPDiabetesEnhanBenefitRider2"
        Me.txtRPDiabetesEnhanBenefitRider2.ReadOnly = True
        Me.txtRPDiabetesEnhanBenefitRider2.Size = New System.Drawing.Size(82, 20)
        Me.txtRPDiabetesEnhanBenefitRider2.TabIndex = 113
        Me.txtRPDiabetesEnhanBenefitRider2.Text = "0"
        'txtBasePrem2
        Me.txtBasePrem2.BackColor = System.Drawing.Color.LightGray
        Me.txtBasePrem2.Location = New System.Drawing.Point(154, 390)
        Me.txtBasePrem2.Name = "txtBasePrem2"
        Me.txtBasePrem2.ReadOnly = True
        Me.txtBasePrem2.Size = New System.Drawing.Size(82, 20)
        Me.txtBasePrem2.TabIndex = 112
        Me.txtBasePrem2.Text = "0"
        'txtRPPremPayable1
        Me.txtRPPremPayable1.BackColor = System.Drawing.Color.LightGray
        Me.txtRPPremPayable1.Location = New System.Drawing.Point(674, 366)
        Me.txtRPPremPayable1.Name = "txtRPPremPayable1"
        Me.txtRPPremPayable1.ReadOnly = True
        Me.txtRPPremPayable1.Size = New System.Drawing.Size(82, 20)
        Me.txtRPPremPayable1.TabIndex = 111
        Me.txtRPPremPayable1.Text = "0"
        'txtDBRPremReducIncrease1
        Me.txtDBRPremReducIncrease1.BackColor = System.Drawing.Color.LightGray
        Me.txtDBRPremReducIncrease1.Location = New System.Drawing.Point(572, 366)
        Me.txtDBRPremReducIncrease1.Name = "txtDBRPremReducIncrease1"
        Me.txtDBRPremReducIncrease1.ReadOnly = True
        Me.txtDBRPremReducIncrease1.Size = New System.Drawing.Size(82, 20)
        Me.txtDBRPremReducIncrease1.TabIndex = 110
        Me.txtDBRPremReducIncrease1.Text = "0"
        'txtRPServiceTax1
        Me.txtRPServiceTax1.BackColor = System.Drawing.Color.LightGray
        Me.txtRPServiceTax1.Location = New System.Drawing.Point(464, 366)
        Me.txtRPServiceTax1.Name = "txtRPServiceTax1"
        Me.txtRPServiceTax1.ReadOnly = True
        Me.txtRPServiceTax1.Size = New System.Drawing.Size(82, 20)
        Me.txtRPServiceTax1.TabIndex = 109
        Me.txtRPServiceTax1.Text = "0"
        'txtRPDiabetesEnhanBenefitRider1
        Me.txtRPDiabetesEnhanBenefitRider1.BackColor = System.Drawing.Color.LightGray
        Me.txtRPDiabetesEnhanBenefitRider1.Location = New System.Drawing.Point(356, 366)
        Me.txtRPDiabetesEnhanBenefitRider1.Name = "txtRPDiabetesEnhanBenefitRider1"
        Me.txtRPDiabetesEnhanBenefitRider1.ReadOnly = True
        Me.txtRPDiabetesEnhanBenefitRider1.Size = New System.Drawing.Size(82, 20)
        Me.txtRPDiabetesEnhanBenefitRider1.TabIndex = 108
        Me.txtRPDiabetesEnhanBenefitRider1.Text = "0"
        'txtBasePrem1
        Me.txtBasePrem1.BackColor = System.Drawing.Color.LightGray
        Me.txtBasePrem1.Location = New System.Drawing.Point(154, 366)
        Me.txtBasePrem1.Name = "txtBasePrem1"
        Me.txtBasePrem1.ReadOnly = True
        Me.txtBasePrem1.Size = New System.Drawing.Size(82, 20)
        Me.txtBasePrem1.TabIndex = 107
        Me.txtBasePrem1.Text = "0"
        'Label17
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(682, 332)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(66, 26)
        Me.Label17.TabIndex = 106
        Me.Label17.Text = "Premium Payable"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        'Label16
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(562, 312)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(110, 46)
        Me.Label16.TabIndex = 105
        Me.Label16.Text = "(%) of DBR Premium Reduction/Increase"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        'Label15
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(458, 318)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(94, 40)
        Me.Label15.TabIndex = 104
        Me.Label15.Text = "Service tax @10% Education"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        'Label14
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(356, 320)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(84, 38)
        Me.Label14.TabIndex = 103
        Me.Label14.Text = "Diabetes Enhanced Benefit Rider"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        'Label13
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(150, 342)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(90, 16)
        Me.Label13.TabIndex = 102
        Me.Label13.Text = "Base Premium"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        'Label12
        Me.Label12.Location = New System.Drawing.Point(10, 440)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(138, 16)
        Me.Label12.TabIndex = 101
        Me.Label12.Text = "Higher Premium Level 2"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        'Label11
        Me.Label11.Location = New System.Drawing.Point(8, 416)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(140, 16)
        Me.Label11.TabIndex = 100
        Me.Label11.Text = "Higher Premium Level 1"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        'Label10
        Me.Label10.Location = New System.Drawing.Point(8, 392)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(140, 16)
        Me.Label10.TabIndex = 99
        Me.Label10.Text = "Reduced Premium Level 2"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        'Label9
        Me.Label9.Location = New System.Drawing.Point(10, 368)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(138, 16)
        Me.Label9.TabIndex = 98
        Me.Label9.Text = "Reduced Premium Level 1"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        'Label5
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(6, 276)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(756, 28)
        Me.Label5.TabIndex = 97
        Me.Label5.Text = "Based on the results of the tests in the wellness  program you will be required t" & _
            "o pay a reduced or higher annual premium as follows in the subsequent years:"
        'txtTotalFirstPrem
        Me.txtTotalFirstPrem.BackColor = System.Drawing.Color.LightGray
        Me.txtTotalFirstPrem.Location = New System.Drawing.Point(570, 248)
        Me.txtTotalFirstPrem.Name = "txtTotalFirstPrem"
        Me.txtTotalFirstPrem.ReadOnly = True
        Me.txtTotalFirstPrem.TabIndex = 96
        Me.txtTotalFirstPrem.Text = "0"
        'txtNonStandardAgeProof
        Me.txtNonStandardAgeProof.BackColor = System.Drawing.Color.LightGray
        Me.txtNonStandardAgeProof.Location = New System.Drawing.Point(570, 226)
        Me.txtNonStandardAgeProof.Name = "txtNonStandardAgeProof"
        Me.txtNonStandardAgeProof.ReadOnly = True
        Me.txtNonStandardAgeProof.TabIndex = 95
        Me.txtNonStandardAgeProof.Text = "0"
        'txtSTandEduCess
        Me.txtSTandEduCess.BackColor = System.Drawing.Color.LightGray
        Me.txtSTandEduCess.Location = New System.Drawing.Point(570, 204)
        Me.txtSTandEduCess.Name = "txtSTandEduCess"
        Me.txtSTandEduCess.ReadOnly = True
        Me.txtSTandEduCess.TabIndex = 94
        Me.txtSTandEduCess.Text = "0"
        'txtDiabetesEnhancedBenifitRiderPrem
        Me.txtDiabetesEnhancedBenifitRiderPrem.BackColor = System.Drawing.Color.LightGray
        Me.txtDiabetesEnhancedBenifitRiderPrem.Location = New System.Drawing.Point(570, 182)
        Me.txtDiabetesEnhancedBenifitRiderPrem.Name = "txtDiabetesEnhancedBenifitRiderPrem"
        Me.txtDiabetesEnhancedBenifitRiderPrem.ReadOnly = True
        Me.txtDiabetesEnhancedBenifitRiderPrem.TabIndex = 93
        Me.txtDiabetesEnhancedBenifitRiderPrem.Text = "0"
        'txtBasePrem
        Me.txtBasePrem.BackColor = System.Drawing.Color.LightGray
        Me.txtBasePrem.Location = New System.Drawing.Point(570, 138)
        Me.txtBasePrem.Name = "txtBasePrem"
        Me.txtBasePrem.ReadOnly = True
        Me.txtBasePrem.TabIndex = 92
        Me.txtBasePrem.Text = "0"
        'Label8
        Me.Label8.Location = New System.Drawing.Point(378, 248)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(188, 20)
        Me.Label8.TabIndex = 90
        Me.Label8.Text = "Total First Premium"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        'Label7
        Me.Label7.Location = New System.Drawing.Point(366, 226)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(200, 20)
        Me.Label7.TabIndex = 89
        Me.Label7.Text = "Non-Standard Age Proof Extra "
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        'Label6
        Me.Label6.Location = New System.Drawing.Point(332, 204)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(234, 20)
        Me.Label6.TabIndex = 88
        Me.Label6.Text = "Service tax @10% and swachh bharat cess (if applicable) @3%"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        'Label4
        Me.Label4.Location = New System.Drawing.Point(476, 138)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(90, 20)
        Me.Label4.TabIndex = 87
        Me.Label4.Text = "Base Premium"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        'txtDBRSumAssured
        Me.txtDBRSumAssured.BackColor = System.Drawing.Color.LightGray
        Me.txtDBRSumAssured.Location = New System.Drawing.Point(168, 160)
        Me.txtDBRSumAssured.Name = "txtDBRSumAssured"
        Me.txtDBRSumAssured.ReadOnly = True
        Me.txtDBRSumAssured.TabIndex = 86
        Me.txtDBRSumAssured.Text = "0"
        'txtCritIllCover
        Me.txtCritIllCover.BackColor = System.Drawing.Color.LightGray
        Me.txtCritIllCover.Location = New System.Drawing.Point(168, 138)
        Me.txtCritIllCover.Name = "txtCritIllCover"
        Me.txtCritIllCover.ReadOnly = True
        Me.txtCritIllCover.TabIndex = 85
        Me.txtCritIllCover.Text = "0"
        'label
        Me.label.Location = New System.Drawing.Point(58, 160)
        Me.label.Name = "label"
        Me.label.Size = New System.Drawing.Size(108, 20)
        Me.label.TabIndex = 84
        Me.label.Text = "DBR Sum Assured"
        Me.label.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Label2
        Me.Label2.Location = New System.Drawing.Point(58, 138)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(108, 20)
        Me.Label2.TabIndex = 83
        Me.Label2.Text = "Critical Illness Cover"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Label1
        Me.Label1.BackColor = System.Drawing.Color.Silver
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(6, 114)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(752, 16)
        Me.Label1.TabIndex = 82
        Me.Label1.Text = "Premium Payable"
        'chkDBRRider
        Me.chkDBRRider.Location = New System.Drawing.Point(436, 160)
        Me.chkDBRRider.Name = "chkDBRRider"
        Me.chkDBRRider.Size = New System.Drawing.Size(130, 20)
        Me.chkDBRRider.TabIndex = 36
        Me.chkDBRRider.Text = " Death Benefit Rider"
        'cmbLAPayModeFPD
        Me.cmbLAPayModeFPD.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAPayModeFPD.Location = New System.Drawing.Point(488, 578)
        Me.cmbLAPayModeFPD.Name = "cmbLAPayModeFPD"
        Me.cmbLAPayModeFPD.Size = New System.Drawing.Size(100, 21)
        Me.cmbLAPayModeFPD.TabIndex = 31
        'lblPayModefpd
        Me.lblPayModefpd.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblPayModefpd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPayModefpd.Location = New System.Drawing.Point(326, 582)
        Me.lblPayModefpd.Name = "lblPayModefpd"
        Me.lblPayModefpd.Size = New System.Drawing.Size(166, 14)
        Me.lblPayModefpd.TabIndex = 30
        Me.lblPayModefpd.Text = "Mode of First Premium Payment"
        'lblPODECSCity
        Me.lblPODECSCity.BackColor = System.Drawing.Color.White
        Me.lblPODECSCity.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODECSCity.Location = New System.Drawing.Point(246, 80)
        Me.lblPODECSCity.Name = "lblPODECSCity"
        Me.lblPODECSCity.Size = New System.Drawing.Size(54, 20)
        Me.lblPODECSCity.TabIndex = 8
        Me.lblPODECSCity.Text = "ECS City"
        Me.lblPODECSCity.Visible = False
        'cmbPODECSCity
        Me.cmbPODECSCity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODECSCity.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPODECSCity.ItemHeight = 13
        Me.cmbPODECSCity.Location = New System.Drawing.Point(304, 80)
        Me.cmbPODECSCity.Name = "cmbPODECSCity"
        Me.cmbPODECSCity.Size = New System.Drawing.Size(156, 21)
        Me.cmbPODECSCity.TabIndex = 9
        Me.cmbPODECSCity.Visible = False
        'chkDEBRider
        Me.chkDEBRider.Location = New System.Drawing.Point(374, 182)
        Me.chkDEBRider.Name = "chkDEBRider"
        Me.chkDEBRider.Size = New System.Drawing.Size(192, 20)
        Me.chkDEBRider.TabIndex = 12
        Me.chkDEBRider.Text = "Diabetes Enhanced Benefit Rider"
        'txtLACollectedFirstPremium
        Me.txtLACollectedFirstPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtLACollectedFirstPremium.Location = New System.Drawing.Point(218, 580)
        Me.txtLACollectedFirstPremium.MaxLength = 10
        Me.txtLACollectedFirstPremium.Name = "txtLACollectedFirstPremium"
        Me.txtLACollectedFirstPremium.Size = New System.Drawing.Size(98, 20)
        Me.txtLACollectedFirstPremium.TabIndex = 29
        Me.TotalFPD = ""
        'lblLACollectedFirstPremium
        Me.lblLACollectedFirstPremium.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLACollectedFirstPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLACollectedFirstPremium.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblLACollectedFirstPremium.Location = New System.Drawing.Point(86, 576)
        Me.lblLACollectedFirstPremium.Name = "lblLACollectedFirstPremium"
        Me.lblLACollectedFirstPremium.Size = New System.Drawing.Size(126, 26)
        Me.lblLACollectedFirstPremium.TabIndex = 28
        Me.lblLACollectedFirstPremium.Text = "Collected Product First Premium Deposit"
        'chkLAEBIProofProvided
        Me.chkLAEBIProofProvided.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkLAEBIProofProvided.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLAEBIProofProvided.Location = New System.Drawing.Point(594, 552)
        Me.chkLAEBIProofProvided.Name = "chkLAEBIProofProvided"
        Me.chkLAEBIProofProvided.Size = New System.Drawing.Size(164, 16)
        Me.chkLAEBIProofProvided.TabIndex = 32
        Me.chkLAEBIProofProvided.Text = "Signed BI Provided"
        'btnDelete
        Me.btnDelete.BackColor = System.Drawing.Color.Gray
        Me.btnDelete.Location = New System.Drawing.Point(10, 578)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(66, 22)
        Me.btnDelete.TabIndex = 35
        Me.btnDelete.Text = "Delete"
        'cmbLAIncomeProof
        Me.cmbLAIncomeProof.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAIncomeProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLAIncomeProof.ItemHeight = 13
        Me.cmbLAIncomeProof.Items.AddRange(New Object() {"Yes", "No"})
        Me.cmbLAIncomeProof.Location = New System.Drawing.Point(76, 552)
        Me.cmbLAIncomeProof.Name = "cmbLAIncomeProof"
        Me.cmbLAIncomeProof.Size = New System.Drawing.Size(164, 21)
        Me.cmbLAIncomeProof.TabIndex = 23
        'lblLAIncomeProof
        Me.lblLAIncomeProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAIncomeProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAIncomeProof.Location = New System.Drawing.Point(8, 554)
        Me.lblLAIncomeProof.Name = "lblLAIncomeProof"
        Me.lblLAIncomeProof.Size = New System.Drawing.Size(74, 14)
        Me.lblLAIncomeProof.TabIndex = 22
        Me.lblLAIncomeProof.Text = "Income Proof"
        'txtLAMICRCode
        Me.txtLAMICRCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLAMICRCode.Location = New System.Drawing.Point(404, 556)
        Me.txtLAMICRCode.MaxLength = 9
        Me.txtLAMICRCode.Name = "txtLAMICRCode"
        Me.txtLAMICRCode.Size = New System.Drawing.Size(77, 20)
        Me.txtLAMICRCode.TabIndex = 25
        Me.MicrCode = ""
        'txtLAPinCode
        Me.txtLAPinCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLAPinCode.Location = New System.Drawing.Point(544, 556)
        Me.txtLAPinCode.MaxLength = 6
        Me.txtLAPinCode.Name = "txtLAPinCode"
        Me.txtLAPinCode.Size = New System.Drawing.Size(46, 20)
        Me.txtLAPinCode.TabIndex = 27
        Me.PinCode = ""
        'cmbLAIdentityProof
        Me.cmbLAIdentityProof.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAIdentityProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLAIdentityProof.ItemHeight = 13
        Me.cmbLAIdentityProof.Items.AddRange(New Object() {"Yes", "No"})
        Me.cmbLAIdentityProof.Location = New System.Drawing.Point(550, 528)
        Me.cmbLAIdentityProof.Name = "cmbLAIdentityProof"
        Me.cmbLAIdentityProof.Size = New System.Drawing.Size(202, 21)
        Me.cmbLAIdentityProof.TabIndex = 21
        'cmbLAAddressProof
        Me.cmbLAAddressProof.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAAddressProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLAAddressProof.ItemHeight = 13
        Me.cmbLAAddressProof.Items.AddRange(New Object() {"Yes", "No"})
        Me.cmbLAAddressProof.Location = New System.Drawing.Point(302, 528)
        Me.cmbLAAddressProof.Name = "cmbLAAddressProof"
        Me.cmbLAAddressProof.Size = New System.Drawing.Size(170, 21)
        Me.cmbLAAddressProof.TabIndex = 19
        'txtLAApplicationNo
        Me.txtLAApplicationNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLAApplicationNo.Location = New System.Drawing.Point(108, 530)
        Me.txtLAApplicationNo.MaxLength = 15
        Me.txtLAApplicationNo.Name = "txtLAApplicationNo"
        Me.txtLAApplicationNo.Size = New System.Drawing.Size(78, 20)
        Me.txtLAApplicationNo.TabIndex = 17
        Me.AppNo = ""
        'chkLANomProposerAppointee
        Me.chkLANomProposerAppointee.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkLANomProposerAppointee.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLANomProposerAppointee.Location = New System.Drawing.Point(594, 588)
        Me.chkLANomProposerAppointee.Name = "chkLANomProposerAppointee"
        Me.chkLANomProposerAppointee.Size = New System.Drawing.Size(164, 12)
        Me.chkLANomProposerAppointee.TabIndex = 34
        Me.chkLANomProposerAppointee.Text = "Nom / Proposer / Appointee"
        'chkLAHtWt
        Me.chkLAHtWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkLAHtWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLAHtWt.Location = New System.Drawing.Point(594, 570)
        Me.chkLAHtWt.Name = "chkLAHtWt"
        Me.chkLAHtWt.Size = New System.Drawing.Size(164, 12)
        Me.chkLAHtWt.TabIndex = 33
        Me.chkLAHtWt.Text = "Ht / Wt & Med Qs Answered"
        'lblLAMICRCode
        Me.lblLAMICRCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAMICRCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAMICRCode.Location = New System.Drawing.Point(240, 556)
        Me.lblLAMICRCode.Name = "lblLAMICRCode"
        Me.lblLAMICRCode.Size = New System.Drawing.Size(162, 20)
        Me.lblLAMICRCode.TabIndex = 24
        Me.lblLAMICRCode.Text = "MICR Code from ECS Mandate"
        'lblLAPinCode
        Me.lblLAPinCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAPinCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAPinCode.Location = New System.Drawing.Point(490, 556)
        Me.lblLAPinCode.Name = "lblLAPinCode"
        Me.lblLAPinCode.Size = New System.Drawing.Size(52, 20)
        Me.lblLAPinCode.TabIndex = 26
        Me.lblLAPinCode.Text = "Pin Code"
        'lblLAIdentityProof
        Me.lblLAIdentityProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAIdentityProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAIdentityProof.Location = New System.Drawing.Point(478, 532)
        Me.lblLAIdentityProof.Name = "lblLAIdentityProof"
        Me.lblLAIdentityProof.Size = New System.Drawing.Size(72, 14)
        Me.lblLAIdentityProof.TabIndex = 20
        Me.lblLAIdentityProof.Text = "Identity Proof"
        'lblLAAddressProof
        Me.lblLAAddressProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAAddressProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAAddressProof.Location = New System.Drawing.Point(192, 532)
        Me.lblLAAddressProof.Name = "lblLAAddressProof"
        Me.lblLAAddressProof.Size = New System.Drawing.Size(110, 14)
        Me.lblLAAddressProof.TabIndex = 18
        Me.lblLAAddressProof.Text = "Address/Photo Proof"
        'lblLAApplicationNo
        Me.lblLAApplicationNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAApplicationNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAApplicationNo.Location = New System.Drawing.Point(6, 530)
        Me.lblLAApplicationNo.Name = "lblLAApplicationNo"
        Me.lblLAApplicationNo.Size = New System.Drawing.Size(110, 21)
        Me.lblLAApplicationNo.TabIndex = 16
        Me.lblLAApplicationNo.Text = "Application Form No."
        'lblLAMain
        Me.lblLAMain.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAMain.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAMain.Location = New System.Drawing.Point(6, 508)
        Me.lblLAMain.Name = "lblLAMain"
        Me.lblLAMain.Size = New System.Drawing.Size(754, 96)
        Me.lblLAMain.TabIndex = 15
        Me.lblLAMain.Text = "Please Enter Additional Fields for Login Assistant (To be filled up by Advisors/F" & _
            "SCs/UMs)"
        'btnGenerateEBI
        Me.btnGenerateEBI.BackColor = System.Drawing.Color.Gray
        Me.btnGenerateEBI.Location = New System.Drawing.Point(346, 474)
        Me.btnGenerateEBI.Name = "btnGenerateEBI"
        Me.btnGenerateEBI.Size = New System.Drawing.Size(180, 23)
        Me.btnGenerateEBI.TabIndex = 14
        Me.btnGenerateEBI.Text = "Generate EBI"
        'btnGenerateQPE
        Me.btnGenerateQPE.BackColor = System.Drawing.Color.Gray
        Me.btnGenerateQPE.Location = New System.Drawing.Point(188, 474)
        Me.btnGenerateQPE.Name = "btnGenerateQPE"
        Me.btnGenerateQPE.Size = New System.Drawing.Size(152, 23)
        Me.btnGenerateQPE.TabIndex = 13
        Me.btnGenerateQPE.Text = "Generate InstaQuote"
        'lblPODSumAssured
        Me.lblPODSumAssured.Location = New System.Drawing.Point(6, 52)
        Me.lblPODSumAssured.Name = "lblPODSumAssured"
        Me.lblPODSumAssured.Size = New System.Drawing.Size(106, 20)
        Me.lblPODSumAssured.TabIndex = 10
        Me.lblPODSumAssured.Text = "Sum Assured"
        'cmbPODSumAssured
        Me.cmbPODSumAssured.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODSumAssured.Location = New System.Drawing.Point(114, 52)
        Me.cmbPODSumAssured.Name = "cmbPODSumAssured"
        Me.cmbPODSumAssured.Size = New System.Drawing.Size(128, 21)
        Me.cmbPODSumAssured.TabIndex = 11
        'cmbPODTermofIllustration
        Me.cmbPODTermofIllustration.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODTermofIllustration.Location = New System.Drawing.Point(372, 54)
        Me.cmbPODTermofIllustration.Name = "cmbPODTermofIllustration"
        Me.cmbPODTermofIllustration.Size = New System.Drawing.Size(84, 21)
        Me.cmbPODTermofIllustration.TabIndex = 5
        'cmbPODPaymentMode
        Me.cmbPODPaymentMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODPaymentMode.Items.AddRange(New Object() {"Yearly", "Half-Yearly", "Monthly-ECS", "Monthly-Cash/Cheque", "Monthly-CC / PDC / DD"})
        Me.cmbPODPaymentMode.Location = New System.Drawing.Point(116, 78)
        Me.cmbPODPaymentMode.Name = "cmbPODPaymentMode"
        Me.cmbPODPaymentMode.Size = New System.Drawing.Size(126, 21)
        Me.cmbPODPaymentMode.TabIndex = 7
        'lblPODTermofIllustration
        Me.lblPODTermofIllustration.Location = New System.Drawing.Point(246, 54)
        Me.lblPODTermofIllustration.Name = "lblPODTermofIllustration"
        Me.lblPODTermofIllustration.Size = New System.Drawing.Size(124, 20)
        Me.lblPODTermofIllustration.TabIndex = 4
        Me.lblPODTermofIllustration.Text = "Term of Illustration"
        'lblPODPaymentMode
        Me.lblPODPaymentMode.Location = New System.Drawing.Point(6, 78)
        Me.lblPODPaymentMode.Name = "lblPODPaymentMode"
        Me.lblPODPaymentMode.Size = New System.Drawing.Size(106, 22)
        Me.lblPODPaymentMode.TabIndex = 6
        Me.lblPODPaymentMode.Text = "Premium Frequency"
        'lblPODInfoMain
        Me.lblPODInfoMain.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODInfoMain.Location = New System.Drawing.Point(6, 31)
        Me.lblPODInfoMain.Name = "lblPODInfoMain"
        Me.lblPODInfoMain.Size = New System.Drawing.Size(752, 16)
        Me.lblPODInfoMain.TabIndex = 1
        Me.lblPODInfoMain.Text = "Please Enter Product Details"
        'lblInfo
        Me.lblInfo.BackColor = System.Drawing.Color.White
        Me.lblInfo.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfo.Location = New System.Drawing.Point(6, 10)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(752, 22)
        Me.lblInfo.TabIndex = 0
        Me.lblInfo.Text = "OBTERO Talnerix Diabetes Care Active (T17)"
        Me.lblInfo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        'DiabetesActive
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.GPDC)
        Me.Name = "DiabetesActive"
        Me.Size = New System.Drawing.Size(764, 604)
        Me.GPDC.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
