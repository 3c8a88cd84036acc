Partial Public Class SmartKidPremier
    Inherits LAProducts.Product

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GPSKNULRP = New System.Windows.Forms.GroupBox
        Me.ChkPan = New System.Windows.Forms.CheckBox
        Me.chkFrm60 = New System.Windows.Forms.CheckBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtFRDRiderNSAGE = New System.Windows.Forms.TextBox
        Me.txtFRDRiderST = New System.Windows.Forms.TextBox
        Me.txtFRDRiderEC = New System.Windows.Forms.TextBox
        Me.txtFRDRiderTotalPremium = New System.Windows.Forms.TextBox
        Me.txtSpousAge = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.cmbPDGender = New System.Windows.Forms.ComboBox
        Me.cmbSpouseYear = New System.Windows.Forms.ComboBox
        Me.cmbSpouseMonth = New System.Windows.Forms.ComboBox
        Me.cmbSpouseDay = New System.Windows.Forms.ComboBox
        Me.cmbPDAgeProof = New System.Windows.Forms.ComboBox
        Me.txtSpouseName = New System.Windows.Forms.TextBox
        Me.lblPDAgeProof = New System.Windows.Forms.Label
        Me.lblPDDOB = New System.Windows.Forms.Label
        Me.lblPDFirstName = New System.Windows.Forms.Label
        Me.ChkJointLife = New System.Windows.Forms.CheckBox
        Me.txtPODAgeofChildMaturity = New System.Windows.Forms.TextBox
        Me.lblPODAgeofChildMaturity = New System.Windows.Forms.Label
        Me.txtPODAgeofChildEntry = New System.Windows.Forms.TextBox
        Me.lblPODAgeofChildEntry = New System.Windows.Forms.Label
        Me.lblTranch = New System.Windows.Forms.Label
        Me.cmbRGFTranch = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.CmbPPo = New System.Windows.Forms.ComboBox
        Me.cmbSalesChannel = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmbPortfolio = New System.Windows.Forms.ComboBox
        Me.cmbTerm = New System.Windows.Forms.ComboBox
        Me.txtFRDFlexiBal = New System.Windows.Forms.TextBox
        Me.txtFRDRICH = New System.Windows.Forms.TextBox
        Me.txtFRDMultiplier = New System.Windows.Forms.TextBox
        Me.lblFRDFlexiBal = New System.Windows.Forms.Label
        Me.lblFRDRICH = New System.Windows.Forms.Label
        Me.lblFRDMultiplier = New System.Windows.Forms.Label
        Me.btntopup = New System.Windows.Forms.Button
        Me.chkFRDRGF = New System.Windows.Forms.CheckBox
        Me.btnWithDrawal = New System.Windows.Forms.Button
        Me.cmbPODTermOfIllustration = New System.Windows.Forms.TextBox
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
        Me.txtFRDRiderTerm3 = New System.Windows.Forms.TextBox
        Me.txtFRDRiderTerm2 = New System.Windows.Forms.TextBox
        Me.txtFRDRiderTerm1 = New System.Windows.Forms.TextBox
        Me.txtFRDRiderSA3 = New System.Windows.Forms.TextBox
        Me.txtFRDRiderSA2 = New System.Windows.Forms.TextBox
        Me.txtFRDRiderSA1 = New System.Windows.Forms.TextBox
        Me.txtFRDPreserver = New System.Windows.Forms.TextBox
        Me.txtFRDProtecter = New System.Windows.Forms.TextBox
        Me.txtFRDBalance = New System.Windows.Forms.TextBox
        Me.txtFRDGrowth = New System.Windows.Forms.TextBox
        Me.lblFRDinfo3 = New System.Windows.Forms.Label
        Me.lblFRDinfo2 = New System.Windows.Forms.Label
        Me.chkFRDRider3 = New System.Windows.Forms.CheckBox
        Me.chkFRDRider2 = New System.Windows.Forms.CheckBox
        Me.chkFRDRider1 = New System.Windows.Forms.CheckBox
        Me.lblFRDPreserver = New System.Windows.Forms.Label
        Me.lblFRDProtecter = New System.Windows.Forms.Label
        Me.lblFRDBalanced = New System.Windows.Forms.Label
        Me.lblFRDGrowth = New System.Windows.Forms.Label
        Me.lblFRDinfo1 = New System.Windows.Forms.Label
        Me.lblFRDMain = New System.Windows.Forms.Label
        Me.btnGenerateEBI = New System.Windows.Forms.Button
        Me.btnGenerateQPE = New System.Windows.Forms.Button
        Me.txtPODTotalFirstPremium = New System.Windows.Forms.TextBox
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
        Me.txtFRDRiderPremium3 = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.TextBox4 = New System.Windows.Forms.TextBox
        Me.ChkNRI = New System.Windows.Forms.CheckBox
        Me.GPSKNULRP.SuspendLayout()
        Me.SuspendLayout()
        '
        'GPSKNULRP
        '
        Me.GPSKNULRP.Controls.Add(Me.ChkNRI)
        Me.GPSKNULRP.Controls.Add(Me.ChkPan)
        Me.GPSKNULRP.Controls.Add(Me.chkFrm60)
        Me.GPSKNULRP.Controls.Add(Me.Label10)
        Me.GPSKNULRP.Controls.Add(Me.Label9)
        Me.GPSKNULRP.Controls.Add(Me.Label8)
        Me.GPSKNULRP.Controls.Add(Me.Label7)
        Me.GPSKNULRP.Controls.Add(Me.txtFRDRiderNSAGE)
        Me.GPSKNULRP.Controls.Add(Me.txtFRDRiderST)
        Me.GPSKNULRP.Controls.Add(Me.txtFRDRiderEC)
        Me.GPSKNULRP.Controls.Add(Me.txtFRDRiderTotalPremium)
        Me.GPSKNULRP.Controls.Add(Me.txtSpousAge)
        Me.GPSKNULRP.Controls.Add(Me.Label5)
        Me.GPSKNULRP.Controls.Add(Me.Label4)
        Me.GPSKNULRP.Controls.Add(Me.cmbPDGender)
        Me.GPSKNULRP.Controls.Add(Me.cmbSpouseYear)
        Me.GPSKNULRP.Controls.Add(Me.cmbSpouseMonth)
        Me.GPSKNULRP.Controls.Add(Me.cmbSpouseDay)
        Me.GPSKNULRP.Controls.Add(Me.cmbPDAgeProof)
        Me.GPSKNULRP.Controls.Add(Me.txtSpouseName)
        Me.GPSKNULRP.Controls.Add(Me.lblPDAgeProof)
        Me.GPSKNULRP.Controls.Add(Me.lblPDDOB)
        Me.GPSKNULRP.Controls.Add(Me.lblPDFirstName)
        Me.GPSKNULRP.Controls.Add(Me.ChkJointLife)
        Me.GPSKNULRP.Controls.Add(Me.txtPODAgeofChildMaturity)
        Me.GPSKNULRP.Controls.Add(Me.lblPODAgeofChildMaturity)
        Me.GPSKNULRP.Controls.Add(Me.txtPODAgeofChildEntry)
        Me.GPSKNULRP.Controls.Add(Me.lblPODAgeofChildEntry)
        Me.GPSKNULRP.Controls.Add(Me.lblTranch)
        Me.GPSKNULRP.Controls.Add(Me.cmbRGFTranch)
        Me.GPSKNULRP.Controls.Add(Me.Label3)
        Me.GPSKNULRP.Controls.Add(Me.CmbPPo)
        Me.GPSKNULRP.Controls.Add(Me.cmbSalesChannel)
        Me.GPSKNULRP.Controls.Add(Me.Label2)
        Me.GPSKNULRP.Controls.Add(Me.Label1)
        Me.GPSKNULRP.Controls.Add(Me.cmbPortfolio)
        Me.GPSKNULRP.Controls.Add(Me.cmbTerm)
        Me.GPSKNULRP.Controls.Add(Me.txtFRDFlexiBal)
        Me.GPSKNULRP.Controls.Add(Me.txtFRDRICH)
        Me.GPSKNULRP.Controls.Add(Me.txtFRDMultiplier)
        Me.GPSKNULRP.Controls.Add(Me.lblFRDFlexiBal)
        Me.GPSKNULRP.Controls.Add(Me.lblFRDRICH)
        Me.GPSKNULRP.Controls.Add(Me.lblFRDMultiplier)
        Me.GPSKNULRP.Controls.Add(Me.btntopup)
        Me.GPSKNULRP.Controls.Add(Me.chkFRDRGF)
        Me.GPSKNULRP.Controls.Add(Me.btnWithDrawal)
        Me.GPSKNULRP.Controls.Add(Me.cmbPODTermOfIllustration)
        Me.GPSKNULRP.Controls.Add(Me.cmbLAPayModeFPD)
        Me.GPSKNULRP.Controls.Add(Me.lblPayModefpd)
        Me.GPSKNULRP.Controls.Add(Me.txtLACollectedFirstPremium)
        Me.GPSKNULRP.Controls.Add(Me.lblLACollectedFirstPremium)
        Me.GPSKNULRP.Controls.Add(Me.chkLAEBIProofProvided)
        Me.GPSKNULRP.Controls.Add(Me.btnDelete)
        Me.GPSKNULRP.Controls.Add(Me.cmbLAIncomeProof)
        Me.GPSKNULRP.Controls.Add(Me.lblLAIncomeProof)
        Me.GPSKNULRP.Controls.Add(Me.txtLAMICRCode)
        Me.GPSKNULRP.Controls.Add(Me.txtLAPinCode)
        Me.GPSKNULRP.Controls.Add(Me.cmbLAIdentityProof)
        Me.GPSKNULRP.Controls.Add(Me.cmbLAAddressProof)
        Me.GPSKNULRP.Controls.Add(Me.txtLAApplicationNo)
        Me.GPSKNULRP.Controls.Add(Me.chkLANomProposerAppointee)
        Me.GPSKNULRP.Controls.Add(Me.chkLAHtWt)
        Me.GPSKNULRP.Controls.Add(Me.lblLAMICRCode)
        Me.GPSKNULRP.Controls.Add(Me.lblLAPinCode)
        Me.GPSKNULRP.Controls.Add(Me.lblLAIdentityProof)
        Me.GPSKNULRP.Controls.Add(Me.lblLAAddressProof)
        Me.GPSKNULRP.Controls.Add(Me.lblLAApplicationNo)
        Me.GPSKNULRP.Controls.Add(Me.lblLAMain)
        Me.GPSKNULRP.Controls.Add(Me.txtFRDRiderTerm3)
        Me.GPSKNULRP.Controls.Add(Me.txtFRDRiderTerm2)
        Me.GPSKNULRP.Controls.Add(Me.txtFRDRiderTerm1)
        Me.GPSKNULRP.Controls.Add(Me.txtFRDRiderSA3)
        Me.GPSKNULRP.Controls.Add(Me.txtFRDRiderSA2)
        Me.GPSKNULRP.Controls.Add(Me.txtFRDRiderSA1)
        Me.GPSKNULRP.Controls.Add(Me.txtFRDPreserver)
        Me.GPSKNULRP.Controls.Add(Me.txtFRDProtecter)
        Me.GPSKNULRP.Controls.Add(Me.txtFRDBalance)
        Me.GPSKNULRP.Controls.Add(Me.txtFRDGrowth)
        Me.GPSKNULRP.Controls.Add(Me.lblFRDinfo3)
        Me.GPSKNULRP.Controls.Add(Me.lblFRDinfo2)
        Me.GPSKNULRP.Controls.Add(Me.chkFRDRider3)
        Me.GPSKNULRP.Controls.Add(Me.chkFRDRider2)
        Me.GPSKNULRP.Controls.Add(Me.chkFRDRider1)
        Me.GPSKNULRP.Controls.Add(Me.lblFRDPreserver)
        Me.GPSKNULRP.Controls.Add(Me.lblFRDProtecter)
        Me.GPSKNULRP.Controls.Add(Me.lblFRDBalanced)
        Me.GPSKNULRP.Controls.Add(Me.lblFRDGrowth)
        Me.GPSKNULRP.Controls.Add(Me.lblFRDinfo1)
        Me.GPSKNULRP.Controls.Add(Me.lblFRDMain)
        Me.GPSKNULRP.Controls.Add(Me.btnGenerateEBI)
        Me.GPSKNULRP.Controls.Add(Me.btnGenerateQPE)
        Me.GPSKNULRP.Controls.Add(Me.txtPODTotalFirstPremium)
        Me.GPSKNULRP.Controls.Add(Me.lblPODTotalFirstPremium)
        Me.GPSKNULRP.Controls.Add(Me.lblPODECSCity)
        Me.GPSKNULRP.Controls.Add(Me.cmbPODECSCity)
        Me.GPSKNULRP.Controls.Add(Me.txtPODSumAssured)
        Me.GPSKNULRP.Controls.Add(Me.txtPODAnnualPremium)
        Me.GPSKNULRP.Controls.Add(Me.cmbPODPaymentMode)
        Me.GPSKNULRP.Controls.Add(Me.txtPODModalPremium)
        Me.GPSKNULRP.Controls.Add(Me.lblPODInfo)
        Me.GPSKNULRP.Controls.Add(Me.lblPODSumAssured)
        Me.GPSKNULRP.Controls.Add(Me.lblPODAnnualPremium)
        Me.GPSKNULRP.Controls.Add(Me.lblPODTermofIllustration)
        Me.GPSKNULRP.Controls.Add(Me.lblPODModalPremium)
        Me.GPSKNULRP.Controls.Add(Me.lblPODPaymentMode)
        Me.GPSKNULRP.Controls.Add(Me.lblPODInfoMain)
        Me.GPSKNULRP.Controls.Add(Me.lblInfo)
        Me.GPSKNULRP.Controls.Add(Me.txtFRDRiderPremium3)
        Me.GPSKNULRP.Controls.Add(Me.Label6)
        Me.GPSKNULRP.Controls.Add(Me.TextBox3)
        Me.GPSKNULRP.Controls.Add(Me.TextBox4)
        Me.GPSKNULRP.Location = New System.Drawing.Point(0, 8)
        Me.GPSKNULRP.Name = "GPSKNULRP"
        Me.GPSKNULRP.Size = New System.Drawing.Size(760, 576)
        Me.GPSKNULRP.TabIndex = 1
        Me.GPSKNULRP.TabStop = False
        '
        'ChkPan
        '
        Me.ChkPan.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.ChkPan.Enabled = False
        Me.ChkPan.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkPan.Location = New System.Drawing.Point(376, 560)
        Me.ChkPan.Name = "ChkPan"
        Me.ChkPan.Size = New System.Drawing.Size(96, 15)
        Me.ChkPan.TabIndex = 74
        Me.ChkPan.Text = "PAN"
        '
        'chkFrm60
        '
        Me.chkFrm60.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkFrm60.Enabled = False
        Me.chkFrm60.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFrm60.Location = New System.Drawing.Point(480, 560)
        Me.chkFrm60.Name = "chkFrm60"
        Me.chkFrm60.Size = New System.Drawing.Size(88, 15)
        Me.chkFrm60.TabIndex = 75
        Me.chkFrm60.Text = "FORM60/61"
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.White
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(327, 376)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(152, 16)
        Me.Label10.TabIndex = 157
        Me.Label10.Text = "Total rider premium"
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.White
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(327, 328)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(144, 16)
        Me.Label9.TabIndex = 156
        Me.Label9.Text = "Service Tax"
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.White
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(327, 352)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(144, 16)
        Me.Label8.TabIndex = 155
        Me.Label8.Text = "Edu  cess"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.White
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(327, 304)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(144, 16)
        Me.Label7.TabIndex = 154
        Me.Label7.Text = "Non Std age proof extra"
        '
        'txtFRDRiderNSAGE
        '
        Me.txtFRDRiderNSAGE.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRiderNSAGE.Location = New System.Drawing.Point(664, 304)
        Me.txtFRDRiderNSAGE.MaxLength = 2
        Me.txtFRDRiderNSAGE.Name = "txtFRDRiderNSAGE"
        Me.txtFRDRiderNSAGE.ReadOnly = True
        Me.txtFRDRiderNSAGE.Size = New System.Drawing.Size(79, 20)
        Me.txtFRDRiderNSAGE.TabIndex = 153
        Me.txtFRDRiderNSAGE.TabStop = False
        Me.txtFRDRiderNSAGE.Text = ""
        '
        'txtFRDRiderST
        '
        Me.txtFRDRiderST.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRiderST.Location = New System.Drawing.Point(664, 328)
        Me.txtFRDRiderST.MaxLength = 2
        Me.txtFRDRiderST.Name = "txtFRDRiderST"
        Me.txtFRDRiderST.ReadOnly = True
        Me.txtFRDRiderST.Size = New System.Drawing.Size(79, 20)
        Me.txtFRDRiderST.TabIndex = 152
        Me.txtFRDRiderST.TabStop = False
        Me.txtFRDRiderST.Text = ""
        '
        'txtFRDRiderEC
        '
        Me.txtFRDRiderEC.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRiderEC.Location = New System.Drawing.Point(664, 352)
        Me.txtFRDRiderEC.MaxLength = 2
        Me.txtFRDRiderEC.Name = "txtFRDRiderEC"
        Me.txtFRDRiderEC.ReadOnly = True
        Me.txtFRDRiderEC.Size = New System.Drawing.Size(79, 20)
        Me.txtFRDRiderEC.TabIndex = 151
        Me.txtFRDRiderEC.TabStop = False
        Me.txtFRDRiderEC.Text = ""
        '
        'txtFRDRiderTotalPremium
        '
        Me.txtFRDRiderTotalPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRiderTotalPremium.Location = New System.Drawing.Point(664, 376)
        Me.txtFRDRiderTotalPremium.MaxLength = 2
        Me.txtFRDRiderTotalPremium.Name = "txtFRDRiderTotalPremium"
        Me.txtFRDRiderTotalPremium.ReadOnly = True
        Me.txtFRDRiderTotalPremium.Size = New System.Drawing.Size(79, 20)
        Me.txtFRDRiderTotalPremium.TabIndex = 150
        Me.txtFRDRiderTotalPremium.TabStop = False
        Me.txtFRDRiderTotalPremium.Text = ""
        '
        'txtSpousAge
        '
        Me.txtSpousAge.Enabled = False
        Me.txtSpousAge.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSpousAge.Location = New System.Drawing.Point(672, 208)
        Me.txtSpousAge.MaxLength = 2
        Me.txtSpousAge.Name = "txtSpousAge"
        Me.txtSpousAge.Size = New System.Drawing.Size(32, 20)
        Me.txtSpousAge.TabIndex = 141
        Me.txtSpousAge.Text = "0"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.White
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(578, 208)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(80, 20)
        Me.Label5.TabIndex = 140
        Me.Label5.Text = "Age of Spouse"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.White
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(608, 184)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(50, 20)
        Me.Label4.TabIndex = 139
        Me.Label4.Text = "Gender"
        '
        'cmbPDGender
        '
        Me.cmbPDGender.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPDGender.Enabled = False
        Me.cmbPDGender.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPDGender.Items.AddRange(New Object() {"Male", "Female"})
        Me.cmbPDGender.Location = New System.Drawing.Point(672, 184)
        Me.cmbPDGender.Name = "cmbPDGender"
        Me.cmbPDGender.Size = New System.Drawing.Size(80, 21)
        Me.cmbPDGender.TabIndex = 138
        '
        'cmbSpouseYear
        '
        Me.cmbSpouseYear.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSpouseYear.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cmbSpouseYear.Location = New System.Drawing.Point(472, 208)
        Me.cmbSpouseYear.Name = "cmbSpouseYear"
        Me.cmbSpouseYear.Size = New System.Drawing.Size(56, 21)
        Me.cmbSpouseYear.TabIndex = 135
        '
        'cmbSpouseMonth
        '
        Me.cmbSpouseMonth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSpouseMonth.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cmbSpouseMonth.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12"})
        Me.cmbSpouseMonth.Location = New System.Drawing.Point(440, 208)
        Me.cmbSpouseMonth.Name = "cmbSpouseMonth"
        Me.cmbSpouseMonth.Size = New System.Drawing.Size(38, 21)
        Me.cmbSpouseMonth.TabIndex = 134
        '
        'cmbSpouseDay
        '
        Me.cmbSpouseDay.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSpouseDay.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cmbSpouseDay.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30", "31"})
        Me.cmbSpouseDay.Location = New System.Drawing.Point(400, 208)
        Me.cmbSpouseDay.Name = "cmbSpouseDay"
        Me.cmbSpouseDay.Size = New System.Drawing.Size(38, 21)
        Me.cmbSpouseDay.TabIndex = 133
        '
        'cmbPDAgeProof
        '
        Me.cmbPDAgeProof.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPDAgeProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPDAgeProof.Items.AddRange(New Object() {"Age Proof not Submitted", "Baptism Certificate frm Church", "Birth cert. from hosptl < 5yrs", "Brth Cert from Gram Panchayat", "Central Govt. Health Schm Cert", "CGHS card for depndnt age prf", "Declaration by Gram Panchayat", "Def I-Card for Depndnt age prf", "Defence I Card", "Domicile Certificate", "Driving License", "Driving License < 1yr", "ELDERS DECLARATION", "Employers Certificate", "ESIS Card", "Existing Client - Non Standard", "Existing Client - Standard", "Government ID.", "Govt.Service Register Extract", "HR Declaration", "OBTERO Talnerix Advisor ID", "LIC Policy-Non-Standard proof", "LIC Policy - standard proof", "Marriage Cert from Church", "MRTA Policy", "Municipal Record", "Org. declaration for the customers", "PAN Card", "Passport", "Pilgrim Pass", "Private LIC Policy", "Provident Fund Statement", "Ration Card", "School/College Record", "SSC/HSC Certificate", "Voters ID Card"})
        Me.cmbPDAgeProof.Location = New System.Drawing.Point(400, 232)
        Me.cmbPDAgeProof.Name = "cmbPDAgeProof"
        Me.cmbPDAgeProof.Size = New System.Drawing.Size(194, 21)
        Me.cmbPDAgeProof.Sorted = True
        Me.cmbPDAgeProof.TabIndex = 137
        '
        'txtSpouseName
        '
        Me.txtSpouseName.Location = New System.Drawing.Point(400, 184)
        Me.txtSpouseName.MaxLength = 30
        Me.txtSpouseName.Name = "txtSpouseName"
        Me.txtSpouseName.Size = New System.Drawing.Size(192, 20)
        Me.txtSpouseName.TabIndex = 131
        Me.txtSpouseName.Text = ""
        '
        'lblPDAgeProof
        '
        Me.lblPDAgeProof.BackColor = System.Drawing.Color.White
        Me.lblPDAgeProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPDAgeProof.Location = New System.Drawing.Point(312, 232)
        Me.lblPDAgeProof.Name = "lblPDAgeProof"
        Me.lblPDAgeProof.Size = New System.Drawing.Size(56, 20)
        Me.lblPDAgeProof.TabIndex = 136
        Me.lblPDAgeProof.Text = "Age Proof"
        '
        'lblPDDOB
        '
        Me.lblPDDOB.BackColor = System.Drawing.Color.White
        Me.lblPDDOB.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPDDOB.Location = New System.Drawing.Point(312, 208)
        Me.lblPDDOB.Name = "lblPDDOB"
        Me.lblPDDOB.Size = New System.Drawing.Size(68, 20)
        Me.lblPDDOB.TabIndex = 132
        Me.lblPDDOB.Text = "Date of Birth"
        '
        'lblPDFirstName
        '
        Me.lblPDFirstName.BackColor = System.Drawing.Color.White
        Me.lblPDFirstName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPDFirstName.Location = New System.Drawing.Point(312, 184)
        Me.lblPDFirstName.Name = "lblPDFirstName"
        Me.lblPDFirstName.Size = New System.Drawing.Size(80, 20)
        Me.lblPDFirstName.TabIndex = 130
        Me.lblPDFirstName.Text = "Spouse Name"
        '
        'ChkJointLife
        '
        Me.ChkJointLife.BackColor = System.Drawing.Color.White
        Me.ChkJointLife.Enabled = False
        Me.ChkJointLife.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkJointLife.Location = New System.Drawing.Point(312, 160)
        Me.ChkJointLife.Name = "ChkJointLife"
        Me.ChkJointLife.Size = New System.Drawing.Size(88, 16)
        Me.ChkJointLife.TabIndex = 129
        Me.ChkJointLife.Text = "Joint Life"
        '
        'txtPODAgeofChildMaturity
        '
        Me.txtPODAgeofChildMaturity.Enabled = False
        Me.txtPODAgeofChildMaturity.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPODAgeofChildMaturity.Location = New System.Drawing.Point(632, 136)
        Me.txtPODAgeofChildMaturity.MaxLength = 2
        Me.txtPODAgeofChildMaturity.Name = "txtPODAgeofChildMaturity"
        Me.txtPODAgeofChildMaturity.ReadOnly = True
        Me.txtPODAgeofChildMaturity.Size = New System.Drawing.Size(120, 20)
        Me.txtPODAgeofChildMaturity.TabIndex = 128
        Me.txtPODAgeofChildMaturity.Text = "0"
        '
        'lblPODAgeofChildMaturity
        '
        Me.lblPODAgeofChildMaturity.BackColor = System.Drawing.Color.White
        Me.lblPODAgeofChildMaturity.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODAgeofChildMaturity.Location = New System.Drawing.Point(488, 136)
        Me.lblPODAgeofChildMaturity.Name = "lblPODAgeofChildMaturity"
        Me.lblPODAgeofChildMaturity.Size = New System.Drawing.Size(136, 20)
        Me.lblPODAgeofChildMaturity.TabIndex = 127
        Me.lblPODAgeofChildMaturity.Text = "Age of Child at Maturity"
        '
        'txtPODAgeofChildEntry
        '
        Me.txtPODAgeofChildEntry.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPODAgeofChildEntry.Location = New System.Drawing.Point(632, 112)
        Me.txtPODAgeofChildEntry.MaxLength = 2
        Me.txtPODAgeofChildEntry.Name = "txtPODAgeofChildEntry"
        Me.txtPODAgeofChildEntry.Size = New System.Drawing.Size(120, 20)
        Me.txtPODAgeofChildEntry.TabIndex = 126
        Me.txtPODAgeofChildEntry.Text = "0"
        '
        'lblPODAgeofChildEntry
        '
        Me.lblPODAgeofChildEntry.BackColor = System.Drawing.Color.White
        Me.lblPODAgeofChildEntry.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODAgeofChildEntry.Location = New System.Drawing.Point(488, 112)
        Me.lblPODAgeofChildEntry.Name = "lblPODAgeofChildEntry"
        Me.lblPODAgeofChildEntry.Size = New System.Drawing.Size(138, 20)
        Me.lblPODAgeofChildEntry.TabIndex = 125
        Me.lblPODAgeofChildEntry.Text = "Age of Child at Entry"
        '
        'lblTranch
        '
        Me.lblTranch.BackColor = System.Drawing.Color.White
        Me.lblTranch.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTranch.Location = New System.Drawing.Point(267, 136)
        Me.lblTranch.Name = "lblTranch"
        Me.lblTranch.Size = New System.Drawing.Size(109, 20)
        Me.lblTranch.TabIndex = 124
        Me.lblTranch.Text = "RGF Tranche Term"
        '
        'cmbRGFTranch
        '
        Me.cmbRGFTranch.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRGFTranch.Enabled = False
        Me.cmbRGFTranch.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbRGFTranch.ItemHeight = 13
        Me.cmbRGFTranch.Items.AddRange(New Object() {"5", "10"})
        Me.cmbRGFTranch.Location = New System.Drawing.Point(376, 136)
        Me.cmbRGFTranch.Name = "cmbRGFTranch"
        Me.cmbRGFTranch.Size = New System.Drawing.Size(104, 21)
        Me.cmbRGFTranch.TabIndex = 123
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.White
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(488, 40)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(144, 16)
        Me.Label3.TabIndex = 122
        Me.Label3.Text = "Premium Payment Option:"
        '
        'CmbPPo
        '
        Me.CmbPPo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbPPo.Items.AddRange(New Object() {"Regular pay", "Limited pay 5", "Limited pay 7", "Limited pay 10"})
        Me.CmbPPo.Location = New System.Drawing.Point(632, 40)
        Me.CmbPPo.Name = "CmbPPo"
        Me.CmbPPo.Size = New System.Drawing.Size(120, 21)
        Me.CmbPPo.TabIndex = 121
        '
        'cmbSalesChannel
        '
        Me.cmbSalesChannel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSalesChannel.Items.AddRange(New Object() {"Proprietary", "Agency", "CA Broker & Others"})
        Me.cmbSalesChannel.Location = New System.Drawing.Point(96, 40)
        Me.cmbSalesChannel.Name = "cmbSalesChannel"
        Me.cmbSalesChannel.Size = New System.Drawing.Size(136, 21)
        Me.cmbSalesChannel.TabIndex = 8
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.White
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(8, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 20)
        Me.Label2.TabIndex = 120
        Me.Label2.Text = "Sales Channel"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.White
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(8, 208)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(148, 20)
        Me.Label1.TabIndex = 77
        Me.Label1.Text = "Choice of Portfolio Stratergy"
        '
        'cmbPortfolio
        '
        Me.cmbPortfolio.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPortfolio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPortfolio.ItemHeight = 13
        Me.cmbPortfolio.Items.AddRange(New Object() {"LifeCycle Based", "Fixed", "Trigger"})
        Me.cmbPortfolio.Location = New System.Drawing.Point(168, 208)
        Me.cmbPortfolio.Name = "cmbPortfolio"
        Me.cmbPortfolio.Size = New System.Drawing.Size(104, 21)
        Me.cmbPortfolio.TabIndex = 19
        '
        'cmbTerm
        '
        Me.cmbTerm.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTerm.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTerm.ItemHeight = 13
        Me.cmbTerm.Location = New System.Drawing.Point(632, 84)
        Me.cmbTerm.Name = "cmbTerm"
        Me.cmbTerm.Size = New System.Drawing.Size(56, 21)
        Me.cmbTerm.TabIndex = 75
        '
        'txtFRDFlexiBal
        '
        Me.txtFRDFlexiBal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDFlexiBal.Location = New System.Drawing.Point(236, 296)
        Me.txtFRDFlexiBal.MaxLength = 3
        Me.txtFRDFlexiBal.Name = "txtFRDFlexiBal"
        Me.txtFRDFlexiBal.Size = New System.Drawing.Size(61, 20)
        Me.txtFRDFlexiBal.TabIndex = 31
        Me.txtFRDFlexiBal.Text = "0"
        '
        'txtFRDRICH
        '
        Me.txtFRDRICH.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRICH.Location = New System.Drawing.Point(236, 272)
        Me.txtFRDRICH.MaxLength = 3
        Me.txtFRDRICH.Name = "txtFRDRICH"
        Me.txtFRDRICH.Size = New System.Drawing.Size(61, 20)
        Me.txtFRDRICH.TabIndex = 29
        Me.txtFRDRICH.Text = "0"
        '
        'txtFRDMultiplier
        '
        Me.txtFRDMultiplier.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDMultiplier.Location = New System.Drawing.Point(236, 256)
        Me.txtFRDMultiplier.MaxLength = 3
        Me.txtFRDMultiplier.Name = "txtFRDMultiplier"
        Me.txtFRDMultiplier.Size = New System.Drawing.Size(61, 20)
        Me.txtFRDMultiplier.TabIndex = 27
        Me.txtFRDMultiplier.Text = "0"
        '
        'lblFRDFlexiBal
        '
        Me.lblFRDFlexiBal.BackColor = System.Drawing.Color.White
        Me.lblFRDFlexiBal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDFlexiBal.Location = New System.Drawing.Point(6, 304)
        Me.lblFRDFlexiBal.Name = "lblFRDFlexiBal"
        Me.lblFRDFlexiBal.Size = New System.Drawing.Size(224, 14)
        Me.lblFRDFlexiBal.TabIndex = 30
        Me.lblFRDFlexiBal.Text = "d) Dynamic P/E Fund"
        '
        'lblFRDRICH
        '
        Me.lblFRDRICH.BackColor = System.Drawing.Color.White
        Me.lblFRDRICH.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDRICH.Location = New System.Drawing.Point(6, 280)
        Me.lblFRDRICH.Name = "lblFRDRICH"
        Me.lblFRDRICH.Size = New System.Drawing.Size(224, 16)
        Me.lblFRDRICH.TabIndex = 28
        Me.lblFRDRICH.Text = "c) Opportunities Fund"
        '
        'lblFRDMultiplier
        '
        Me.lblFRDMultiplier.BackColor = System.Drawing.Color.White
        Me.lblFRDMultiplier.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDMultiplier.Location = New System.Drawing.Point(6, 256)
        Me.lblFRDMultiplier.Name = "lblFRDMultiplier"
        Me.lblFRDMultiplier.Size = New System.Drawing.Size(224, 16)
        Me.lblFRDMultiplier.TabIndex = 26
        Me.lblFRDMultiplier.Text = "b) Bluechip Fund"
        '
        'btntopup
        '
        Me.btntopup.BackColor = System.Drawing.Color.Gray
        Me.btntopup.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btntopup.Location = New System.Drawing.Point(232, 424)
        Me.btntopup.Name = "btntopup"
        Me.btntopup.Size = New System.Drawing.Size(142, 23)
        Me.btntopup.TabIndex = 49
        Me.btntopup.Text = "Top Up"
        '
        'chkFRDRGF
        '
        Me.chkFRDRGF.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFRDRGF.Location = New System.Drawing.Point(8, 136)
        Me.chkFRDRGF.Name = "chkFRDRGF"
        Me.chkFRDRGF.Size = New System.Drawing.Size(240, 14)
        Me.chkFRDRGF.TabIndex = 23
        Me.chkFRDRGF.Text = "Return Guarantee Fund*"
        Me.chkFRDRGF.Visible = False
        '
        'btnWithDrawal
        '
        Me.btnWithDrawal.BackColor = System.Drawing.Color.Gray
        Me.btnWithDrawal.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnWithDrawal.Location = New System.Drawing.Point(64, 424)
        Me.btnWithDrawal.Name = "btnWithDrawal"
        Me.btnWithDrawal.Size = New System.Drawing.Size(142, 23)
        Me.btnWithDrawal.TabIndex = 50
        Me.btnWithDrawal.Text = "WithDrawal"
        Me.btnWithDrawal.Visible = False
        '
        'cmbPODTermOfIllustration
        '
        Me.cmbPODTermOfIllustration.Enabled = False
        Me.cmbPODTermOfIllustration.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPODTermOfIllustration.Location = New System.Drawing.Point(704, 86)
        Me.cmbPODTermOfIllustration.MaxLength = 2
        Me.cmbPODTermOfIllustration.Name = "cmbPODTermOfIllustration"
        Me.cmbPODTermOfIllustration.ReadOnly = True
        Me.cmbPODTermOfIllustration.Size = New System.Drawing.Size(48, 20)
        Me.cmbPODTermOfIllustration.TabIndex = 20
        Me.cmbPODTermOfIllustration.TabStop = False
        Me.cmbPODTermOfIllustration.Text = "0"
        '
        'cmbLAPayModeFPD
        '
        Me.cmbLAPayModeFPD.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAPayModeFPD.Location = New System.Drawing.Point(488, 528)
        Me.cmbLAPayModeFPD.Name = "cmbLAPayModeFPD"
        Me.cmbLAPayModeFPD.Size = New System.Drawing.Size(100, 21)
        Me.cmbLAPayModeFPD.TabIndex = 70
        '
        'lblPayModefpd
        '
        Me.lblPayModefpd.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblPayModefpd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPayModefpd.Location = New System.Drawing.Point(312, 528)
        Me.lblPayModefpd.Name = "lblPayModefpd"
        Me.lblPayModefpd.Size = New System.Drawing.Size(166, 14)
        Me.lblPayModefpd.TabIndex = 69
        Me.lblPayModefpd.Text = "Mode of First Premium Payment"
        '
        'txtLACollectedFirstPremium
        '
        Me.txtLACollectedFirstPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtLACollectedFirstPremium.Location = New System.Drawing.Point(208, 528)
        Me.txtLACollectedFirstPremium.MaxLength = 10
        Me.txtLACollectedFirstPremium.Name = "txtLACollectedFirstPremium"
        Me.txtLACollectedFirstPremium.Size = New System.Drawing.Size(98, 20)
        Me.txtLACollectedFirstPremium.TabIndex = 68
        Me.TotalFPD = ""
        '
        'lblLACollectedFirstPremium
        '
        Me.lblLACollectedFirstPremium.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLACollectedFirstPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLACollectedFirstPremium.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblLACollectedFirstPremium.Location = New System.Drawing.Point(80, 528)
        Me.lblLACollectedFirstPremium.Name = "lblLACollectedFirstPremium"
        Me.lblLACollectedFirstPremium.Size = New System.Drawing.Size(126, 26)
        Me.lblLACollectedFirstPremium.TabIndex = 67
        Me.lblLACollectedFirstPremium.Text = "Collected Product First Premium Deposit"
        '
        'chkLAEBIProofProvided
        '
        Me.chkLAEBIProofProvided.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkLAEBIProofProvided.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLAEBIProofProvided.Location = New System.Drawing.Point(592, 501)
        Me.chkLAEBIProofProvided.Name = "chkLAEBIProofProvided"
        Me.chkLAEBIProofProvided.Size = New System.Drawing.Size(164, 16)
        Me.chkLAEBIProofProvided.TabIndex = 71
        Me.chkLAEBIProofProvided.Text = "Signed BI Provided"
        '
        'btnDelete
        '
        Me.btnDelete.BackColor = System.Drawing.Color.Gray
        Me.btnDelete.Location = New System.Drawing.Point(0, 528)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(71, 22)
        Me.btnDelete.TabIndex = 74
        Me.btnDelete.Text = "Delete"
        '
        'cmbLAIncomeProof
        '
        Me.cmbLAIncomeProof.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAIncomeProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLAIncomeProof.ItemHeight = 13
        Me.cmbLAIncomeProof.Items.AddRange(New Object() {"Yes", "No"})
        Me.cmbLAIncomeProof.Location = New System.Drawing.Point(72, 504)
        Me.cmbLAIncomeProof.Name = "cmbLAIncomeProof"
        Me.cmbLAIncomeProof.Size = New System.Drawing.Size(162, 21)
        Me.cmbLAIncomeProof.TabIndex = 62
        '
        'lblLAIncomeProof
        '
        Me.lblLAIncomeProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAIncomeProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAIncomeProof.Location = New System.Drawing.Point(0, 504)
        Me.lblLAIncomeProof.Name = "lblLAIncomeProof"
        Me.lblLAIncomeProof.Size = New System.Drawing.Size(74, 14)
        Me.lblLAIncomeProof.TabIndex = 61
        Me.lblLAIncomeProof.Text = "Income Proof"
        '
        'txtLAMICRCode
        '
        Me.txtLAMICRCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLAMICRCode.Location = New System.Drawing.Point(400, 504)
        Me.txtLAMICRCode.MaxLength = 9
        Me.txtLAMICRCode.Name = "txtLAMICRCode"
        Me.txtLAMICRCode.Size = New System.Drawing.Size(77, 20)
        Me.txtLAMICRCode.TabIndex = 64
        Me.MicrCode = ""
        '
        'txtLAPinCode
        '
        Me.txtLAPinCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLAPinCode.Location = New System.Drawing.Point(536, 504)
        Me.txtLAPinCode.MaxLength = 6
        Me.txtLAPinCode.Name = "txtLAPinCode"
        Me.txtLAPinCode.Size = New System.Drawing.Size(46, 20)
        Me.txtLAPinCode.TabIndex = 66
        Me.PinCode = ""
        '
        'cmbLAIdentityProof
        '
        Me.cmbLAIdentityProof.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAIdentityProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLAIdentityProof.ItemHeight = 13
        Me.cmbLAIdentityProof.Items.AddRange(New Object() {"Yes", "No"})
        Me.cmbLAIdentityProof.Location = New System.Drawing.Point(536, 475)
        Me.cmbLAIdentityProof.Name = "cmbLAIdentityProof"
        Me.cmbLAIdentityProof.Size = New System.Drawing.Size(216, 21)
        Me.cmbLAIdentityProof.TabIndex = 60
        '
        'cmbLAAddressProof
        '
        Me.cmbLAAddressProof.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAAddressProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLAAddressProof.ItemHeight = 13
        Me.cmbLAAddressProof.Items.AddRange(New Object() {"Yes", "No"})
        Me.cmbLAAddressProof.Location = New System.Drawing.Point(280, 475)
        Me.cmbLAAddressProof.Name = "cmbLAAddressProof"
        Me.cmbLAAddressProof.Size = New System.Drawing.Size(175, 21)
        Me.cmbLAAddressProof.TabIndex = 57
        '
        'txtLAApplicationNo
        '
        Me.txtLAApplicationNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLAApplicationNo.Location = New System.Drawing.Point(104, 475)
        Me.txtLAApplicationNo.MaxLength = 15
        Me.txtLAApplicationNo.Name = "txtLAApplicationNo"
        Me.txtLAApplicationNo.Size = New System.Drawing.Size(68, 20)
        Me.txtLAApplicationNo.TabIndex = 55
        Me.AppNo = ""
        '
        'chkLANomProposerAppointee
        '
        Me.chkLANomProposerAppointee.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkLANomProposerAppointee.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLANomProposerAppointee.Location = New System.Drawing.Point(592, 533)
        Me.chkLANomProposerAppointee.Name = "chkLANomProposerAppointee"
        Me.chkLANomProposerAppointee.Size = New System.Drawing.Size(164, 14)
        Me.chkLANomProposerAppointee.TabIndex = 73
        Me.chkLANomProposerAppointee.Text = "Nom / Proposer / Appointee"
        '
        'chkLAHtWt
        '
        Me.chkLAHtWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkLAHtWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLAHtWt.Location = New System.Drawing.Point(592, 517)
        Me.chkLAHtWt.Name = "chkLAHtWt"
        Me.chkLAHtWt.Size = New System.Drawing.Size(164, 16)
        Me.chkLAHtWt.TabIndex = 72
        Me.chkLAHtWt.Text = "Ht / Wt & Med Qs Answered"
        '
        'lblLAMICRCode
        '
        Me.lblLAMICRCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAMICRCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAMICRCode.Location = New System.Drawing.Point(232, 504)
        Me.lblLAMICRCode.Name = "lblLAMICRCode"
        Me.lblLAMICRCode.Size = New System.Drawing.Size(162, 20)
        Me.lblLAMICRCode.TabIndex = 63
        Me.lblLAMICRCode.Text = "MICR Code from ECS Mandate"
        '
        'lblLAPinCode
        '
        Me.lblLAPinCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAPinCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAPinCode.Location = New System.Drawing.Point(488, 504)
        Me.lblLAPinCode.Name = "lblLAPinCode"
        Me.lblLAPinCode.Size = New System.Drawing.Size(52, 20)
        Me.lblLAPinCode.TabIndex = 65
        Me.lblLAPinCode.Text = "Pin Code"
        '
        'lblLAIdentityProof
        '
        Me.lblLAIdentityProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAIdentityProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAIdentityProof.Location = New System.Drawing.Point(456, 475)
        Me.lblLAIdentityProof.Name = "lblLAIdentityProof"
        Me.lblLAIdentityProof.Size = New System.Drawing.Size(72, 14)
        Me.lblLAIdentityProof.TabIndex = 59
        Me.lblLAIdentityProof.Text = "Identity Proof"
        '
        'lblLAAddressProof
        '
        Me.lblLAAddressProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAAddressProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAAddressProof.Location = New System.Drawing.Point(176, 475)
        Me.lblLAAddressProof.Name = "lblLAAddressProof"
        Me.lblLAAddressProof.Size = New System.Drawing.Size(110, 16)
        Me.lblLAAddressProof.TabIndex = 56
        Me.lblLAAddressProof.Text = "Address/Photo Proof"
        '
        'lblLAApplicationNo
        '
        Me.lblLAApplicationNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAApplicationNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAApplicationNo.Location = New System.Drawing.Point(0, 475)
        Me.lblLAApplicationNo.Name = "lblLAApplicationNo"
        Me.lblLAApplicationNo.Size = New System.Drawing.Size(111, 21)
        Me.lblLAApplicationNo.TabIndex = 54
        Me.lblLAApplicationNo.Text = "Application Form No."
        '
        'lblLAMain
        '
        Me.lblLAMain.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAMain.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAMain.Location = New System.Drawing.Point(0, 452)
        Me.lblLAMain.Name = "lblLAMain"
        Me.lblLAMain.Size = New System.Drawing.Size(754, 124)
        Me.lblLAMain.TabIndex = 58
        Me.lblLAMain.Text = "Please Enter Additional Fields for Login Assistant (To be filled up by Advisors/F" & _
            "SCs/UMs)"
        '
        'txtFRDRiderTerm3
        '
        Me.txtFRDRiderTerm3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRiderTerm3.Location = New System.Drawing.Point(576, 280)
        Me.txtFRDRiderTerm3.MaxLength = 2
        Me.txtFRDRiderTerm3.Name = "txtFRDRiderTerm3"
        Me.txtFRDRiderTerm3.ReadOnly = True
        Me.txtFRDRiderTerm3.Size = New System.Drawing.Size(79, 20)
        Me.txtFRDRiderTerm3.TabIndex = 46
        Me.txtFRDRiderTerm3.TabStop = False
        Me.txtFRDRiderTerm3.Text = ""
        '
        'txtFRDRiderTerm2
        '
        Me.txtFRDRiderTerm2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRiderTerm2.Location = New System.Drawing.Point(312, 304)
        Me.txtFRDRiderTerm2.MaxLength = 2
        Me.txtFRDRiderTerm2.Name = "txtFRDRiderTerm2"
        Me.txtFRDRiderTerm2.ReadOnly = True
        Me.txtFRDRiderTerm2.Size = New System.Drawing.Size(79, 20)
        Me.txtFRDRiderTerm2.TabIndex = 43
        Me.txtFRDRiderTerm2.TabStop = False
        Me.txtFRDRiderTerm2.Text = ""
        Me.txtFRDRiderTerm2.Visible = False
        '
        'txtFRDRiderTerm1
        '
        Me.txtFRDRiderTerm1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRiderTerm1.Location = New System.Drawing.Point(304, 336)
        Me.txtFRDRiderTerm1.MaxLength = 2
        Me.txtFRDRiderTerm1.Name = "txtFRDRiderTerm1"
        Me.txtFRDRiderTerm1.ReadOnly = True
        Me.txtFRDRiderTerm1.Size = New System.Drawing.Size(79, 20)
        Me.txtFRDRiderTerm1.TabIndex = 40
        Me.txtFRDRiderTerm1.TabStop = False
        Me.txtFRDRiderTerm1.Text = ""
        Me.txtFRDRiderTerm1.Visible = False
        '
        'txtFRDRiderSA3
        '
        Me.txtFRDRiderSA3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRiderSA3.Location = New System.Drawing.Point(488, 280)
        Me.txtFRDRiderSA3.MaxLength = 8
        Me.txtFRDRiderSA3.Name = "txtFRDRiderSA3"
        Me.txtFRDRiderSA3.ReadOnly = True
        Me.txtFRDRiderSA3.Size = New System.Drawing.Size(79, 20)
        Me.txtFRDRiderSA3.TabIndex = 45
        Me.txtFRDRiderSA3.TabStop = False
        Me.txtFRDRiderSA3.Text = ""
        '
        'txtFRDRiderSA2
        '
        Me.txtFRDRiderSA2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRiderSA2.Location = New System.Drawing.Point(304, 304)
        Me.txtFRDRiderSA2.MaxLength = 9
        Me.txtFRDRiderSA2.Name = "txtFRDRiderSA2"
        Me.txtFRDRiderSA2.ReadOnly = True
        Me.txtFRDRiderSA2.Size = New System.Drawing.Size(79, 20)
        Me.txtFRDRiderSA2.TabIndex = 42
        Me.txtFRDRiderSA2.TabStop = False
        Me.txtFRDRiderSA2.Text = ""
        Me.txtFRDRiderSA2.Visible = False
        '
        'txtFRDRiderSA1
        '
        Me.txtFRDRiderSA1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRiderSA1.Location = New System.Drawing.Point(304, 336)
        Me.txtFRDRiderSA1.MaxLength = 9
        Me.txtFRDRiderSA1.Name = "txtFRDRiderSA1"
        Me.txtFRDRiderSA1.ReadOnly = True
        Me.txtFRDRiderSA1.Size = New System.Drawing.Size(79, 20)
        Me.txtFRDRiderSA1.TabIndex = 39
        Me.txtFRDRiderSA1.TabStop = False
        Me.txtFRDRiderSA1.Text = ""
        Me.txtFRDRiderSA1.Visible = False
        '
        'txtFRDPreserver
        '
        Me.txtFRDPreserver.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDPreserver.Location = New System.Drawing.Point(236, 360)
        Me.txtFRDPreserver.MaxLength = 3
        Me.txtFRDPreserver.Name = "txtFRDPreserver"
        Me.txtFRDPreserver.Size = New System.Drawing.Size(61, 20)
        Me.txtFRDPreserver.TabIndex = 37
        Me.txtFRDPreserver.Text = "0"
        '
        'txtFRDProtecter
        '
        Me.txtFRDProtecter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDProtecter.Location = New System.Drawing.Point(236, 336)
        Me.txtFRDProtecter.MaxLength = 3
        Me.txtFRDProtecter.Name = "txtFRDProtecter"
        Me.txtFRDProtecter.Size = New System.Drawing.Size(61, 20)
        Me.txtFRDProtecter.TabIndex = 35
        Me.txtFRDProtecter.Text = "0"
        '
        'txtFRDBalance
        '
        Me.txtFRDBalance.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDBalance.Location = New System.Drawing.Point(236, 320)
        Me.txtFRDBalance.MaxLength = 3
        Me.txtFRDBalance.Name = "txtFRDBalance"
        Me.txtFRDBalance.Size = New System.Drawing.Size(61, 20)
        Me.txtFRDBalance.TabIndex = 33
        Me.txtFRDBalance.Text = "0"
        '
        'txtFRDGrowth
        '
        Me.txtFRDGrowth.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDGrowth.Location = New System.Drawing.Point(236, 232)
        Me.txtFRDGrowth.MaxLength = 3
        Me.txtFRDGrowth.Name = "txtFRDGrowth"
        Me.txtFRDGrowth.Size = New System.Drawing.Size(61, 20)
        Me.txtFRDGrowth.TabIndex = 25
        Me.txtFRDGrowth.Text = "0"
        '
        'lblFRDinfo3
        '
        Me.lblFRDinfo3.BackColor = System.Drawing.Color.White
        Me.lblFRDinfo3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDinfo3.Location = New System.Drawing.Point(576, 256)
        Me.lblFRDinfo3.Name = "lblFRDinfo3"
        Me.lblFRDinfo3.Size = New System.Drawing.Size(77, 17)
        Me.lblFRDinfo3.TabIndex = 48
        Me.lblFRDinfo3.Text = "Rider Term"
        '
        'lblFRDinfo2
        '
        Me.lblFRDinfo2.BackColor = System.Drawing.Color.White
        Me.lblFRDinfo2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDinfo2.Location = New System.Drawing.Point(488, 256)
        Me.lblFRDinfo2.Name = "lblFRDinfo2"
        Me.lblFRDinfo2.Size = New System.Drawing.Size(76, 17)
        Me.lblFRDinfo2.TabIndex = 47
        Me.lblFRDinfo2.Text = "Rider SA"
        '
        'chkFRDRider3
        '
        Me.chkFRDRider3.BackColor = System.Drawing.Color.White
        Me.chkFRDRider3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFRDRider3.Location = New System.Drawing.Point(312, 268)
        Me.chkFRDRider3.Name = "chkFRDRider3"
        Me.chkFRDRider3.Size = New System.Drawing.Size(160, 32)
        Me.chkFRDRider3.TabIndex = 44
        Me.chkFRDRider3.Text = "Waiver of Premium on Critical Illness  Rider"
        '
        'chkFRDRider2
        '
        Me.chkFRDRider2.BackColor = System.Drawing.Color.White
        Me.chkFRDRider2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFRDRider2.Location = New System.Drawing.Point(312, 304)
        Me.chkFRDRider2.Name = "chkFRDRider2"
        Me.chkFRDRider2.Size = New System.Drawing.Size(168, 16)
        Me.chkFRDRider2.TabIndex = 41
        Me.chkFRDRider2.Text = "Critical Illness Benefit Rider"
        Me.chkFRDRider2.Visible = False
        '
        'chkFRDRider1
        '
        Me.chkFRDRider1.BackColor = System.Drawing.Color.White
        Me.chkFRDRider1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFRDRider1.Location = New System.Drawing.Point(312, 328)
        Me.chkFRDRider1.Name = "chkFRDRider1"
        Me.chkFRDRider1.Size = New System.Drawing.Size(160, 32)
        Me.chkFRDRider1.TabIndex = 38
        Me.chkFRDRider1.Text = "Accidental Death and Disability Benefit Rider"
        Me.chkFRDRider1.Visible = False
        '
        'lblFRDPreserver
        '
        Me.lblFRDPreserver.BackColor = System.Drawing.Color.White
        Me.lblFRDPreserver.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDPreserver.Location = New System.Drawing.Point(6, 360)
        Me.lblFRDPreserver.Name = "lblFRDPreserver"
        Me.lblFRDPreserver.Size = New System.Drawing.Size(224, 16)
        Me.lblFRDPreserver.TabIndex = 36
        Me.lblFRDPreserver.Text = "g) Money Market Fund"
        '
        'lblFRDProtecter
        '
        Me.lblFRDProtecter.BackColor = System.Drawing.Color.White
        Me.lblFRDProtecter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDProtecter.Location = New System.Drawing.Point(6, 344)
        Me.lblFRDProtecter.Name = "lblFRDProtecter"
        Me.lblFRDProtecter.Size = New System.Drawing.Size(224, 16)
        Me.lblFRDProtecter.TabIndex = 34
        Me.lblFRDProtecter.Text = "f) Income Fund"
        '
        'lblFRDBalanced
        '
        Me.lblFRDBalanced.BackColor = System.Drawing.Color.White
        Me.lblFRDBalanced.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDBalanced.Location = New System.Drawing.Point(6, 320)
        Me.lblFRDBalanced.Name = "lblFRDBalanced"
        Me.lblFRDBalanced.Size = New System.Drawing.Size(224, 16)
        Me.lblFRDBalanced.TabIndex = 32
        Me.lblFRDBalanced.Text = "e) Multi Cap Balanced Fund"
        '
        'lblFRDGrowth
        '
        Me.lblFRDGrowth.BackColor = System.Drawing.Color.White
        Me.lblFRDGrowth.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDGrowth.Location = New System.Drawing.Point(6, 232)
        Me.lblFRDGrowth.Name = "lblFRDGrowth"
        Me.lblFRDGrowth.Size = New System.Drawing.Size(224, 16)
        Me.lblFRDGrowth.TabIndex = 24
        Me.lblFRDGrowth.Text = "a) Multi Cap Growth Fund"
        '
        'lblFRDinfo1
        '
        Me.lblFRDinfo1.BackColor = System.Drawing.Color.White
        Me.lblFRDinfo1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDinfo1.Location = New System.Drawing.Point(8, 190)
        Me.lblFRDinfo1.Name = "lblFRDinfo1"
        Me.lblFRDinfo1.Size = New System.Drawing.Size(198, 16)
        Me.lblFRDinfo1.TabIndex = 22
        Me.lblFRDinfo1.Text = "Fund Allocation"
        '
        'lblFRDMain
        '
        Me.lblFRDMain.BackColor = System.Drawing.Color.White
        Me.lblFRDMain.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDMain.Location = New System.Drawing.Point(8, 172)
        Me.lblFRDMain.Name = "lblFRDMain"
        Me.lblFRDMain.Size = New System.Drawing.Size(162, 16)
        Me.lblFRDMain.TabIndex = 21
        Me.lblFRDMain.Text = "Please Enter Fund Details"
        '
        'btnGenerateEBI
        '
        Me.btnGenerateEBI.BackColor = System.Drawing.Color.Gray
        Me.btnGenerateEBI.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGenerateEBI.Location = New System.Drawing.Point(528, 424)
        Me.btnGenerateEBI.Name = "btnGenerateEBI"
        Me.btnGenerateEBI.Size = New System.Drawing.Size(142, 23)
        Me.btnGenerateEBI.TabIndex = 52
        Me.btnGenerateEBI.Text = "Generate EBI"
        '
        'btnGenerateQPE
        '
        Me.btnGenerateQPE.BackColor = System.Drawing.Color.Gray
        Me.btnGenerateQPE.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGenerateQPE.Location = New System.Drawing.Point(384, 424)
        Me.btnGenerateQPE.Name = "btnGenerateQPE"
        Me.btnGenerateQPE.Size = New System.Drawing.Size(142, 23)
        Me.btnGenerateQPE.TabIndex = 51
        Me.btnGenerateQPE.Text = "Generate InstaQuote"
        '
        'txtPODTotalFirstPremium
        '
        Me.txtPODTotalFirstPremium.Enabled = False
        Me.txtPODTotalFirstPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPODTotalFirstPremium.Location = New System.Drawing.Point(376, 86)
        Me.txtPODTotalFirstPremium.MaxLength = 10
        Me.txtPODTotalFirstPremium.Name = "txtPODTotalFirstPremium"
        Me.txtPODTotalFirstPremium.ReadOnly = True
        Me.txtPODTotalFirstPremium.Size = New System.Drawing.Size(92, 20)
        Me.txtPODTotalFirstPremium.TabIndex = 16
        Me.txtPODTotalFirstPremium.TabStop = False
        Me.txtPODTotalFirstPremium.Text = "0"
        '
        'lblPODTotalFirstPremium
        '
        Me.lblPODTotalFirstPremium.BackColor = System.Drawing.Color.White
        Me.lblPODTotalFirstPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODTotalFirstPremium.Location = New System.Drawing.Point(267, 86)
        Me.lblPODTotalFirstPremium.Name = "lblPODTotalFirstPremium"
        Me.lblPODTotalFirstPremium.Size = New System.Drawing.Size(107, 20)
        Me.lblPODTotalFirstPremium.TabIndex = 15
        Me.lblPODTotalFirstPremium.Text = "Total First Premium"
        '
        'lblPODECSCity
        '
        Me.lblPODECSCity.BackColor = System.Drawing.Color.White
        Me.lblPODECSCity.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODECSCity.Location = New System.Drawing.Point(240, 38)
        Me.lblPODECSCity.Name = "lblPODECSCity"
        Me.lblPODECSCity.Size = New System.Drawing.Size(56, 18)
        Me.lblPODECSCity.TabIndex = 4
        Me.lblPODECSCity.Text = "ECS City"
        Me.lblPODECSCity.Visible = False
        '
        'cmbPODECSCity
        '
        Me.cmbPODECSCity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODECSCity.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPODECSCity.ItemHeight = 13
        Me.cmbPODECSCity.Location = New System.Drawing.Point(296, 38)
        Me.cmbPODECSCity.Name = "cmbPODECSCity"
        Me.cmbPODECSCity.Size = New System.Drawing.Size(183, 21)
        Me.cmbPODECSCity.TabIndex = 5
        Me.cmbPODECSCity.Visible = False
        '
        'txtPODSumAssured
        '
        Me.txtPODSumAssured.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPODSumAssured.Location = New System.Drawing.Point(376, 108)
        Me.txtPODSumAssured.MaxLength = 9
        Me.txtPODSumAssured.Name = "txtPODSumAssured"
        Me.txtPODSumAssured.Size = New System.Drawing.Size(92, 20)
        Me.txtPODSumAssured.TabIndex = 18
        Me.txtPODSumAssured.Text = "0"
        '
        'txtPODAnnualPremium
        '
        Me.txtPODAnnualPremium.Enabled = False
        Me.txtPODAnnualPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPODAnnualPremium.Location = New System.Drawing.Point(101, 108)
        Me.txtPODAnnualPremium.MaxLength = 10
        Me.txtPODAnnualPremium.Name = "txtPODAnnualPremium"
        Me.txtPODAnnualPremium.ReadOnly = True
        Me.txtPODAnnualPremium.Size = New System.Drawing.Size(131, 20)
        Me.txtPODAnnualPremium.TabIndex = 14
        Me.txtPODAnnualPremium.TabStop = False
        Me.txtPODAnnualPremium.Text = "0"
        '
        'cmbPODPaymentMode
        '
        Me.cmbPODPaymentMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODPaymentMode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPODPaymentMode.ItemHeight = 13
        Me.cmbPODPaymentMode.Items.AddRange(New Object() {"Yearly", "Half-Yearly", "Monthly-Cash/Cheque", "Monthly-ECS", "Monthly-CC / PDC / DD"})
        Me.cmbPODPaymentMode.Location = New System.Drawing.Point(336, 62)
        Me.cmbPODPaymentMode.Name = "cmbPODPaymentMode"
        Me.cmbPODPaymentMode.Size = New System.Drawing.Size(131, 21)
        Me.cmbPODPaymentMode.TabIndex = 3
        '
        'txtPODModalPremium
        '
        Me.txtPODModalPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPODModalPremium.Location = New System.Drawing.Point(96, 62)
        Me.txtPODModalPremium.MaxLength = 8
        Me.txtPODModalPremium.Name = "txtPODModalPremium"
        Me.txtPODModalPremium.Size = New System.Drawing.Size(131, 20)
        Me.txtPODModalPremium.TabIndex = 7
        Me.txtPODModalPremium.Text = "0"
        '
        'lblPODInfo
        '
        Me.lblPODInfo.BackColor = System.Drawing.Color.White
        Me.lblPODInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODInfo.Location = New System.Drawing.Point(4, 86)
        Me.lblPODInfo.Name = "lblPODInfo"
        Me.lblPODInfo.Size = New System.Drawing.Size(244, 20)
        Me.lblPODInfo.TabIndex = 12
        Me.lblPODInfo.Text = "Indicate this Amount as ""Premium"" on App form"
        '
        'lblPODSumAssured
        '
        Me.lblPODSumAssured.BackColor = System.Drawing.Color.White
        Me.lblPODSumAssured.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODSumAssured.Location = New System.Drawing.Point(267, 108)
        Me.lblPODSumAssured.Name = "lblPODSumAssured"
        Me.lblPODSumAssured.Size = New System.Drawing.Size(101, 20)
        Me.lblPODSumAssured.TabIndex = 17
        Me.lblPODSumAssured.Text = "Sum Assured"
        '
        'lblPODAnnualPremium
        '
        Me.lblPODAnnualPremium.BackColor = System.Drawing.Color.White
        Me.lblPODAnnualPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODAnnualPremium.Location = New System.Drawing.Point(4, 108)
        Me.lblPODAnnualPremium.Name = "lblPODAnnualPremium"
        Me.lblPODAnnualPremium.Size = New System.Drawing.Size(89, 20)
        Me.lblPODAnnualPremium.TabIndex = 13
        Me.lblPODAnnualPremium.Text = "Annual Premium"
        '
        'lblPODTermofIllustration
        '
        Me.lblPODTermofIllustration.BackColor = System.Drawing.Color.White
        Me.lblPODTermofIllustration.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODTermofIllustration.Location = New System.Drawing.Point(488, 86)
        Me.lblPODTermofIllustration.Name = "lblPODTermofIllustration"
        Me.lblPODTermofIllustration.Size = New System.Drawing.Size(138, 20)
        Me.lblPODTermofIllustration.TabIndex = 19
        Me.lblPODTermofIllustration.Text = "Term of Illustration"
        '
        'lblPODModalPremium
        '
        Me.lblPODModalPremium.BackColor = System.Drawing.Color.White
        Me.lblPODModalPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODModalPremium.Location = New System.Drawing.Point(4, 62)
        Me.lblPODModalPremium.Name = "lblPODModalPremium"
        Me.lblPODModalPremium.Size = New System.Drawing.Size(89, 20)
        Me.lblPODModalPremium.TabIndex = 6
        Me.lblPODModalPremium.Text = "Modal Premium"
        '
        'lblPODPaymentMode
        '
        Me.lblPODPaymentMode.BackColor = System.Drawing.Color.White
        Me.lblPODPaymentMode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODPaymentMode.Location = New System.Drawing.Point(240, 64)
        Me.lblPODPaymentMode.Name = "lblPODPaymentMode"
        Me.lblPODPaymentMode.Size = New System.Drawing.Size(89, 16)
        Me.lblPODPaymentMode.TabIndex = 2
        Me.lblPODPaymentMode.Text = "Payment Mode"
        '
        'lblPODInfoMain
        '
        Me.lblPODInfoMain.BackColor = System.Drawing.Color.White
        Me.lblPODInfoMain.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODInfoMain.Location = New System.Drawing.Point(6, 20)
        Me.lblPODInfoMain.Name = "lblPODInfoMain"
        Me.lblPODInfoMain.Size = New System.Drawing.Size(338, 16)
        Me.lblPODInfoMain.TabIndex = 1
        Me.lblPODInfoMain.Text = "Please Enter Product Details"
        '
        'lblInfo
        '
        Me.lblInfo.BackColor = System.Drawing.Color.White
        Me.lblInfo.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfo.Location = New System.Drawing.Point(260, 8)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(498, 20)
        Me.lblInfo.TabIndex = 0
        Me.lblInfo.Text = "OBTERO Talnerix SmartKid Premier (U82)"
        Me.lblInfo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtFRDRiderPremium3
        '
        Me.txtFRDRiderPremium3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRiderPremium3.Location = New System.Drawing.Point(664, 280)
        Me.txtFRDRiderPremium3.MaxLength = 2
        Me.txtFRDRiderPremium3.Name = "txtFRDRiderPremium3"
        Me.txtFRDRiderPremium3.ReadOnly = True
        Me.txtFRDRiderPremium3.Size = New System.Drawing.Size(79, 20)
        Me.txtFRDRiderPremium3.TabIndex = 46
        Me.txtFRDRiderPremium3.TabStop = False
        Me.txtFRDRiderPremium3.Text = ""
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.White
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(664, 256)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(88, 16)
        Me.Label6.TabIndex = 48
        Me.Label6.Text = "Rider Premium"
        '
        'TextBox3
        '
        Me.TextBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox3.Location = New System.Drawing.Point(336, 336)
        Me.TextBox3.MaxLength = 2
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.ReadOnly = True
        Me.TextBox3.Size = New System.Drawing.Size(79, 20)
        Me.TextBox3.TabIndex = 43
        Me.TextBox3.TabStop = False
        Me.TextBox3.Text = ""
        Me.TextBox3.Visible = False
        '
        'TextBox4
        '
        Me.TextBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox4.Location = New System.Drawing.Point(352, 304)
        Me.TextBox4.MaxLength = 2
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.ReadOnly = True
        Me.TextBox4.Size = New System.Drawing.Size(79, 20)
        Me.TextBox4.TabIndex = 43
        Me.TextBox4.TabStop = False
        Me.TextBox4.Text = ""
        Me.TextBox4.Visible = False
        '
        'ChkNRI
        '
        Me.ChkNRI.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.ChkNRI.Enabled = False
        Me.ChkNRI.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkNRI.Location = New System.Drawing.Point(576, 560)
        Me.ChkNRI.Name = "ChkNRI"
        Me.ChkNRI.Size = New System.Drawing.Size(168, 15)
        Me.ChkNRI.TabIndex = 158
        Me.ChkNRI.Text = "PAN Declaration (for NRI’s)"
        '
        'SmartKidPremier
        '
        Me.Controls.Add(Me.GPSKNULRP)
        Me.Name = "SmartKidPremier"
        Me.Size = New System.Drawing.Size(760, 584)
        Me.GPSKNULRP.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub


End Class
