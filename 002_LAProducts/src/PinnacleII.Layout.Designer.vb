Option Strict Off
Option Explicit On
Partial Public Class PinnacleII
    Inherits LAProducts.Product
#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.GPILN = New System.Windows.Forms.GroupBox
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
        Me.txtFRDRiderTerm3 = New System.Windows.Forms.TextBox
        Me.txtFRDRiderTerm2 = New System.Windows.Forms.TextBox
        Me.txtFRDRiderTerm1 = New System.Windows.Forms.TextBox
        Me.txtFRDRiderSA3 = New System.Windows.Forms.TextBox
        Me.txtFRDRiderSA2 = New System.Windows.Forms.TextBox
        Me.txtFRDRiderSA1 = New System.Windows.Forms.TextBox
        Me.lblFRDinfo3 = New System.Windows.Forms.Label
        Me.lblFRDinfo2 = New System.Windows.Forms.Label
        Me.chkFRDRider3 = New System.Windows.Forms.CheckBox
        Me.chkFRDRider2 = New System.Windows.Forms.CheckBox
        Me.chkFRDRider1 = New System.Windows.Forms.CheckBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtFRDRiderPremium3 = New System.Windows.Forms.TextBox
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
        Me.GPILN.SuspendLayout()
        Me.SuspendLayout()
        '
        'GPILN
        '
        Me.GPILN.BackColor = System.Drawing.Color.White
        Me.GPILN.Controls.Add(Me.ChkPan)
        Me.GPILN.Controls.Add(Me.chkFrm60)
        Me.GPILN.Controls.Add(Me.Label10)
        Me.GPILN.Controls.Add(Me.Label9)
        Me.GPILN.Controls.Add(Me.Label8)
        Me.GPILN.Controls.Add(Me.Label7)
        Me.GPILN.Controls.Add(Me.txtFRDRiderNSAGE)
        Me.GPILN.Controls.Add(Me.txtFRDRiderST)
        Me.GPILN.Controls.Add(Me.txtFRDRiderEC)
        Me.GPILN.Controls.Add(Me.txtFRDRiderTotalPremium)
        Me.GPILN.Controls.Add(Me.txtFRDRiderTerm3)
        Me.GPILN.Controls.Add(Me.txtFRDRiderTerm2)
        Me.GPILN.Controls.Add(Me.txtFRDRiderTerm1)
        Me.GPILN.Controls.Add(Me.txtFRDRiderSA3)
        Me.GPILN.Controls.Add(Me.txtFRDRiderSA2)
        Me.GPILN.Controls.Add(Me.txtFRDRiderSA1)
        Me.GPILN.Controls.Add(Me.lblFRDinfo3)
        Me.GPILN.Controls.Add(Me.lblFRDinfo2)
        Me.GPILN.Controls.Add(Me.chkFRDRider3)
        Me.GPILN.Controls.Add(Me.chkFRDRider2)
        Me.GPILN.Controls.Add(Me.chkFRDRider1)
        Me.GPILN.Controls.Add(Me.Label6)
        Me.GPILN.Controls.Add(Me.txtFRDRiderPremium3)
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
        Me.GPILN.Location = New System.Drawing.Point(6, 11)
        Me.GPILN.Name = "GPILN"
        Me.GPILN.Size = New System.Drawing.Size(764, 461)
        Me.GPILN.TabIndex = 3
        Me.GPILN.TabStop = False
        '
        'ChkPan
        '
        Me.ChkPan.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.ChkPan.Enabled = False
        Me.ChkPan.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkPan.Location = New System.Drawing.Point(592, 416)
        Me.ChkPan.Name = "ChkPan"
        Me.ChkPan.Size = New System.Drawing.Size(96, 16)
        Me.ChkPan.TabIndex = 39
        Me.ChkPan.Text = "PAN"
        '
        'chkFrm60
        '
        Me.chkFrm60.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkFrm60.Enabled = False
        Me.chkFrm60.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFrm60.Location = New System.Drawing.Point(592, 432)
        Me.chkFrm60.Name = "chkFrm60"
        Me.chkFrm60.Size = New System.Drawing.Size(88, 16)
        Me.chkFrm60.TabIndex = 40
        Me.chkFrm60.Text = "FORM60/61"
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.White
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(376, 260)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(152, 16)
        Me.Label10.TabIndex = 141
        Me.Label10.Text = "Total rider premium"
        Me.Label10.Visible = False
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.White
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(376, 212)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(144, 16)
        Me.Label9.TabIndex = 140
        Me.Label9.Text = "Service Tax"
        Me.Label9.Visible = False
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.White
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(376, 236)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(144, 16)
        Me.Label8.TabIndex = 139
        Me.Label8.Text = "Edu  cess"
        Me.Label8.Visible = False
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.White
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(376, 188)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(144, 16)
        Me.Label7.TabIndex = 138
        Me.Label7.Text = "Non Std age proof extra"
        Me.Label7.Visible = False
        '
        'txtFRDRiderNSAGE
        '
        Me.txtFRDRiderNSAGE.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRiderNSAGE.Location = New System.Drawing.Point(672, 184)
        Me.txtFRDRiderNSAGE.MaxLength = 2
        Me.txtFRDRiderNSAGE.Name = "txtFRDRiderNSAGE"
        Me.txtFRDRiderNSAGE.ReadOnly = True
        Me.txtFRDRiderNSAGE.Size = New System.Drawing.Size(79, 20)
        Me.txtFRDRiderNSAGE.TabIndex = 137
        Me.txtFRDRiderNSAGE.TabStop = False
        Me.txtFRDRiderNSAGE.Text = ""
        Me.txtFRDRiderNSAGE.Visible = False
        '
        'txtFRDRiderST
        '
        Me.txtFRDRiderST.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRiderST.Location = New System.Drawing.Point(672, 208)
        Me.txtFRDRiderST.MaxLength = 2
        Me.txtFRDRiderST.Name = "txtFRDRiderST"
        Me.txtFRDRiderST.ReadOnly = True
        Me.txtFRDRiderST.Size = New System.Drawing.Size(79, 20)
        Me.txtFRDRiderST.TabIndex = 136
        Me.txtFRDRiderST.TabStop = False
        Me.txtFRDRiderST.Text = ""
        Me.txtFRDRiderST.Visible = False
        '
        'txtFRDRiderEC
        '
        Me.txtFRDRiderEC.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRiderEC.Location = New System.Drawing.Point(672, 232)
        Me.txtFRDRiderEC.MaxLength = 2
        Me.txtFRDRiderEC.Name = "txtFRDRiderEC"
        Me.txtFRDRiderEC.ReadOnly = True
        Me.txtFRDRiderEC.Size = New System.Drawing.Size(79, 20)
        Me.txtFRDRiderEC.TabIndex = 135
        Me.txtFRDRiderEC.TabStop = False
        Me.txtFRDRiderEC.Text = ""
        Me.txtFRDRiderEC.Visible = False
        '
        'txtFRDRiderTotalPremium
        '
        Me.txtFRDRiderTotalPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRiderTotalPremium.Location = New System.Drawing.Point(672, 256)
        Me.txtFRDRiderTotalPremium.MaxLength = 2
        Me.txtFRDRiderTotalPremium.Name = "txtFRDRiderTotalPremium"
        Me.txtFRDRiderTotalPremium.ReadOnly = True
        Me.txtFRDRiderTotalPremium.Size = New System.Drawing.Size(79, 20)
        Me.txtFRDRiderTotalPremium.TabIndex = 134
        Me.txtFRDRiderTotalPremium.TabStop = False
        Me.txtFRDRiderTotalPremium.Text = ""
        Me.txtFRDRiderTotalPremium.Visible = False
        '
        'txtFRDRiderTerm3
        '
        Me.txtFRDRiderTerm3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRiderTerm3.Location = New System.Drawing.Point(584, 158)
        Me.txtFRDRiderTerm3.MaxLength = 2
        Me.txtFRDRiderTerm3.Name = "txtFRDRiderTerm3"
        Me.txtFRDRiderTerm3.ReadOnly = True
        Me.txtFRDRiderTerm3.Size = New System.Drawing.Size(79, 20)
        Me.txtFRDRiderTerm3.TabIndex = 129
        Me.txtFRDRiderTerm3.TabStop = False
        Me.txtFRDRiderTerm3.Text = ""
        Me.txtFRDRiderTerm3.Visible = False
        '
        'txtFRDRiderTerm2
        '
        Me.txtFRDRiderTerm2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRiderTerm2.Location = New System.Drawing.Point(272, 248)
        Me.txtFRDRiderTerm2.MaxLength = 2
        Me.txtFRDRiderTerm2.Name = "txtFRDRiderTerm2"
        Me.txtFRDRiderTerm2.ReadOnly = True
        Me.txtFRDRiderTerm2.Size = New System.Drawing.Size(79, 20)
        Me.txtFRDRiderTerm2.TabIndex = 126
        Me.txtFRDRiderTerm2.TabStop = False
        Me.txtFRDRiderTerm2.Text = ""
        Me.txtFRDRiderTerm2.Visible = False
        '
        'txtFRDRiderTerm1
        '
        Me.txtFRDRiderTerm1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRiderTerm1.Location = New System.Drawing.Point(272, 216)
        Me.txtFRDRiderTerm1.MaxLength = 2
        Me.txtFRDRiderTerm1.Name = "txtFRDRiderTerm1"
        Me.txtFRDRiderTerm1.ReadOnly = True
        Me.txtFRDRiderTerm1.Size = New System.Drawing.Size(79, 20)
        Me.txtFRDRiderTerm1.TabIndex = 123
        Me.txtFRDRiderTerm1.TabStop = False
        Me.txtFRDRiderTerm1.Text = ""
        Me.txtFRDRiderTerm1.Visible = False
        '
        'txtFRDRiderSA3
        '
        Me.txtFRDRiderSA3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRiderSA3.Location = New System.Drawing.Point(496, 158)
        Me.txtFRDRiderSA3.MaxLength = 8
        Me.txtFRDRiderSA3.Name = "txtFRDRiderSA3"
        Me.txtFRDRiderSA3.ReadOnly = True
        Me.txtFRDRiderSA3.Size = New System.Drawing.Size(79, 20)
        Me.txtFRDRiderSA3.TabIndex = 128
        Me.txtFRDRiderSA3.TabStop = False
        Me.txtFRDRiderSA3.Text = ""
        Me.txtFRDRiderSA3.Visible = False
        '
        'txtFRDRiderSA2
        '
        Me.txtFRDRiderSA2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRiderSA2.Location = New System.Drawing.Point(184, 248)
        Me.txtFRDRiderSA2.MaxLength = 9
        Me.txtFRDRiderSA2.Name = "txtFRDRiderSA2"
        Me.txtFRDRiderSA2.ReadOnly = True
        Me.txtFRDRiderSA2.Size = New System.Drawing.Size(79, 20)
        Me.txtFRDRiderSA2.TabIndex = 125
        Me.txtFRDRiderSA2.TabStop = False
        Me.txtFRDRiderSA2.Text = ""
        Me.txtFRDRiderSA2.Visible = False
        '
        'txtFRDRiderSA1
        '
        Me.txtFRDRiderSA1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRiderSA1.Location = New System.Drawing.Point(184, 216)
        Me.txtFRDRiderSA1.MaxLength = 9
        Me.txtFRDRiderSA1.Name = "txtFRDRiderSA1"
        Me.txtFRDRiderSA1.ReadOnly = True
        Me.txtFRDRiderSA1.Size = New System.Drawing.Size(79, 20)
        Me.txtFRDRiderSA1.TabIndex = 122
        Me.txtFRDRiderSA1.TabStop = False
        Me.txtFRDRiderSA1.Text = ""
        Me.txtFRDRiderSA1.Visible = False
        '
        'lblFRDinfo3
        '
        Me.lblFRDinfo3.BackColor = System.Drawing.Color.White
        Me.lblFRDinfo3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDinfo3.Location = New System.Drawing.Point(584, 134)
        Me.lblFRDinfo3.Name = "lblFRDinfo3"
        Me.lblFRDinfo3.Size = New System.Drawing.Size(77, 17)
        Me.lblFRDinfo3.TabIndex = 133
        Me.lblFRDinfo3.Text = "Rider Term"
        Me.lblFRDinfo3.Visible = False
        '
        'lblFRDinfo2
        '
        Me.lblFRDinfo2.BackColor = System.Drawing.Color.White
        Me.lblFRDinfo2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDinfo2.Location = New System.Drawing.Point(496, 134)
        Me.lblFRDinfo2.Name = "lblFRDinfo2"
        Me.lblFRDinfo2.Size = New System.Drawing.Size(76, 17)
        Me.lblFRDinfo2.TabIndex = 131
        Me.lblFRDinfo2.Text = "Rider SA"
        Me.lblFRDinfo2.Visible = False
        '
        'chkFRDRider3
        '
        Me.chkFRDRider3.BackColor = System.Drawing.Color.White
        Me.chkFRDRider3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFRDRider3.Location = New System.Drawing.Point(359, 158)
        Me.chkFRDRider3.Name = "chkFRDRider3"
        Me.chkFRDRider3.Size = New System.Drawing.Size(120, 16)
        Me.chkFRDRider3.TabIndex = 127
        Me.chkFRDRider3.Text = "Waiver of Premium"
        Me.chkFRDRider3.Visible = False
        '
        'chkFRDRider2
        '
        Me.chkFRDRider2.BackColor = System.Drawing.Color.White
        Me.chkFRDRider2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFRDRider2.Location = New System.Drawing.Point(16, 248)
        Me.chkFRDRider2.Name = "chkFRDRider2"
        Me.chkFRDRider2.Size = New System.Drawing.Size(176, 16)
        Me.chkFRDRider2.TabIndex = 124
        Me.chkFRDRider2.Text = "Critical Illness Benefit Rider"
        Me.chkFRDRider2.Visible = False
        '
        'chkFRDRider1
        '
        Me.chkFRDRider1.BackColor = System.Drawing.Color.White
        Me.chkFRDRider1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFRDRider1.Location = New System.Drawing.Point(16, 216)
        Me.chkFRDRider1.Name = "chkFRDRider1"
        Me.chkFRDRider1.Size = New System.Drawing.Size(249, 16)
        Me.chkFRDRider1.TabIndex = 121
        Me.chkFRDRider1.Text = "Accidental Death and Disability Benefit Rider"
        Me.chkFRDRider1.Visible = False
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.White
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(672, 134)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(88, 17)
        Me.Label6.TabIndex = 132
        Me.Label6.Text = "Rider Premium"
        Me.Label6.Visible = False
        '
        'txtFRDRiderPremium3
        '
        Me.txtFRDRiderPremium3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRiderPremium3.Location = New System.Drawing.Point(672, 158)
        Me.txtFRDRiderPremium3.MaxLength = 2
        Me.txtFRDRiderPremium3.Name = "txtFRDRiderPremium3"
        Me.txtFRDRiderPremium3.ReadOnly = True
        Me.txtFRDRiderPremium3.Size = New System.Drawing.Size(79, 20)
        Me.txtFRDRiderPremium3.TabIndex = 130
        Me.txtFRDRiderPremium3.TabStop = False
        Me.txtFRDRiderPremium3.Text = ""
        Me.txtFRDRiderPremium3.Visible = False
        '
        'cmbSalesChannel
        '
        Me.cmbSalesChannel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSalesChannel.Items.AddRange(New Object() {"Proprietary", "Agency", "CA Broker & Others"})
        Me.cmbSalesChannel.Location = New System.Drawing.Point(498, 82)
        Me.cmbSalesChannel.Name = "cmbSalesChannel"
        Me.cmbSalesChannel.Size = New System.Drawing.Size(136, 21)
        Me.cmbSalesChannel.TabIndex = 8
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.White
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(410, 82)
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
        Me.cmbLAPayModeFPD.Location = New System.Drawing.Point(480, 395)
        Me.cmbLAPayModeFPD.Name = "cmbLAPayModeFPD"
        Me.cmbLAPayModeFPD.Size = New System.Drawing.Size(100, 21)
        Me.cmbLAPayModeFPD.TabIndex = 35
        '
        'lblPayModefpd
        '
        Me.lblPayModefpd.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblPayModefpd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPayModefpd.Location = New System.Drawing.Point(312, 398)
        Me.lblPayModefpd.Name = "lblPayModefpd"
        Me.lblPayModefpd.Size = New System.Drawing.Size(166, 14)
        Me.lblPayModefpd.TabIndex = 34
        Me.lblPayModefpd.Text = "Mode of First Premium Payment"
        '
        'txtLACollectedFirstPremium
        '
        Me.txtLACollectedFirstPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtLACollectedFirstPremium.Location = New System.Drawing.Point(200, 395)
        Me.txtLACollectedFirstPremium.MaxLength = 10
        Me.txtLACollectedFirstPremium.Name = "txtLACollectedFirstPremium"
        Me.txtLACollectedFirstPremium.Size = New System.Drawing.Size(98, 20)
        Me.txtLACollectedFirstPremium.TabIndex = 33
        Me.TotalFPD = ""
        '
        'lblLACollectedFirstPremium
        '
        Me.lblLACollectedFirstPremium.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLACollectedFirstPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLACollectedFirstPremium.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblLACollectedFirstPremium.Location = New System.Drawing.Point(88, 392)
        Me.lblLACollectedFirstPremium.Name = "lblLACollectedFirstPremium"
        Me.lblLACollectedFirstPremium.Size = New System.Drawing.Size(126, 26)
        Me.lblLACollectedFirstPremium.TabIndex = 32
        Me.lblLACollectedFirstPremium.Text = "Collected Product First Premium Deposit"
        '
        'chkLAEBIProofProvided
        '
        Me.chkLAEBIProofProvided.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkLAEBIProofProvided.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLAEBIProofProvided.Location = New System.Drawing.Point(592, 368)
        Me.chkLAEBIProofProvided.Name = "chkLAEBIProofProvided"
        Me.chkLAEBIProofProvided.Size = New System.Drawing.Size(164, 12)
        Me.chkLAEBIProofProvided.TabIndex = 36
        Me.chkLAEBIProofProvided.Text = "Signed BI Provided"
        '
        'btnDelete
        '
        Me.btnDelete.BackColor = System.Drawing.Color.Gray
        Me.btnDelete.Location = New System.Drawing.Point(8, 400)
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
        Me.cmbLAIncomeProof.Location = New System.Drawing.Point(80, 368)
        Me.cmbLAIncomeProof.Name = "cmbLAIncomeProof"
        Me.cmbLAIncomeProof.Size = New System.Drawing.Size(160, 21)
        Me.cmbLAIncomeProof.TabIndex = 27
        '
        'lblLAIncomeProof
        '
        Me.lblLAIncomeProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAIncomeProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAIncomeProof.Location = New System.Drawing.Point(8, 368)
        Me.lblLAIncomeProof.Name = "lblLAIncomeProof"
        Me.lblLAIncomeProof.Size = New System.Drawing.Size(72, 14)
        Me.lblLAIncomeProof.TabIndex = 26
        Me.lblLAIncomeProof.Text = "Income Proof"
        '
        'txtLAMICRCode
        '
        Me.txtLAMICRCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLAMICRCode.Location = New System.Drawing.Point(400, 368)
        Me.txtLAMICRCode.MaxLength = 9
        Me.txtLAMICRCode.Name = "txtLAMICRCode"
        Me.txtLAMICRCode.Size = New System.Drawing.Size(77, 20)
        Me.txtLAMICRCode.TabIndex = 29
        Me.MicrCode = ""
        '
        'txtLAPinCode
        '
        Me.txtLAPinCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLAPinCode.Location = New System.Drawing.Point(536, 368)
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
        Me.cmbLAIdentityProof.Location = New System.Drawing.Point(528, 344)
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
        Me.cmbLAAddressProof.Location = New System.Drawing.Point(288, 344)
        Me.cmbLAAddressProof.Name = "cmbLAAddressProof"
        Me.cmbLAAddressProof.Size = New System.Drawing.Size(164, 21)
        Me.cmbLAAddressProof.TabIndex = 23
        '
        'txtLAApplicationNo
        '
        Me.txtLAApplicationNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLAApplicationNo.Location = New System.Drawing.Point(112, 344)
        Me.txtLAApplicationNo.MaxLength = 15
        Me.txtLAApplicationNo.Name = "txtLAApplicationNo"
        Me.txtLAApplicationNo.Size = New System.Drawing.Size(68, 20)
        Me.txtLAApplicationNo.TabIndex = 21
        Me.AppNo = ""
        '
        'chkLANomProposerAppointee
        '
        Me.chkLANomProposerAppointee.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkLANomProposerAppointee.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLANomProposerAppointee.Location = New System.Drawing.Point(592, 400)
        Me.chkLANomProposerAppointee.Name = "chkLANomProposerAppointee"
        Me.chkLANomProposerAppointee.Size = New System.Drawing.Size(168, 14)
        Me.chkLANomProposerAppointee.TabIndex = 38
        Me.chkLANomProposerAppointee.Text = "Nom / Proposer / Appointee"
        '
        'chkLAHtWt
        '
        Me.chkLAHtWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkLAHtWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLAHtWt.Location = New System.Drawing.Point(592, 384)
        Me.chkLAHtWt.Name = "chkLAHtWt"
        Me.chkLAHtWt.Size = New System.Drawing.Size(151, 12)
        Me.chkLAHtWt.TabIndex = 37
        Me.chkLAHtWt.Text = "Ht / Wt & Med Qs Answered"
        '
        'lblLAMICRCode
        '
        Me.lblLAMICRCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAMICRCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAMICRCode.Location = New System.Drawing.Point(240, 368)
        Me.lblLAMICRCode.Name = "lblLAMICRCode"
        Me.lblLAMICRCode.Size = New System.Drawing.Size(162, 20)
        Me.lblLAMICRCode.TabIndex = 28
        Me.lblLAMICRCode.Text = "MICR Code from ECS Mandate"
        '
        'lblLAPinCode
        '
        Me.lblLAPinCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAPinCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAPinCode.Location = New System.Drawing.Point(488, 376)
        Me.lblLAPinCode.Name = "lblLAPinCode"
        Me.lblLAPinCode.Size = New System.Drawing.Size(52, 16)
        Me.lblLAPinCode.TabIndex = 30
        Me.lblLAPinCode.Text = "Pin Code"
        '
        'lblLAIdentityProof
        '
        Me.lblLAIdentityProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAIdentityProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAIdentityProof.Location = New System.Drawing.Point(456, 352)
        Me.lblLAIdentityProof.Name = "lblLAIdentityProof"
        Me.lblLAIdentityProof.Size = New System.Drawing.Size(72, 14)
        Me.lblLAIdentityProof.TabIndex = 24
        Me.lblLAIdentityProof.Text = "Identity Proof"
        '
        'lblLAAddressProof
        '
        Me.lblLAAddressProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAAddressProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAAddressProof.Location = New System.Drawing.Point(184, 344)
        Me.lblLAAddressProof.Name = "lblLAAddressProof"
        Me.lblLAAddressProof.Size = New System.Drawing.Size(110, 16)
        Me.lblLAAddressProof.TabIndex = 22
        Me.lblLAAddressProof.Text = "Address/Photo Proof"
        '
        'lblLAApplicationNo
        '
        Me.lblLAApplicationNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAApplicationNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAApplicationNo.Location = New System.Drawing.Point(8, 344)
        Me.lblLAApplicationNo.Name = "lblLAApplicationNo"
        Me.lblLAApplicationNo.Size = New System.Drawing.Size(110, 14)
        Me.lblLAApplicationNo.TabIndex = 20
        Me.lblLAApplicationNo.Text = "Application Form No."
        '
        'lblLAMain
        '
        Me.lblLAMain.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAMain.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAMain.Location = New System.Drawing.Point(8, 320)
        Me.lblLAMain.Name = "lblLAMain"
        Me.lblLAMain.Size = New System.Drawing.Size(754, 128)
        Me.lblLAMain.TabIndex = 19
        Me.lblLAMain.Text = "Please Enter Additional Fields for Login Assistant (To be filled up by Advisors/F" & _
            "SCs/UMs)"
        '
        'btnGenerateEBI
        '
        Me.btnGenerateEBI.BackColor = System.Drawing.Color.Gray
        Me.btnGenerateEBI.Location = New System.Drawing.Point(352, 296)
        Me.btnGenerateEBI.Name = "btnGenerateEBI"
        Me.btnGenerateEBI.Size = New System.Drawing.Size(180, 23)
        Me.btnGenerateEBI.TabIndex = 18
        Me.btnGenerateEBI.Text = "Generate EBI"
        '
        'btnGenerateQPE
        '
        Me.btnGenerateQPE.BackColor = System.Drawing.Color.Gray
        Me.btnGenerateQPE.Location = New System.Drawing.Point(192, 296)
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
        Me.lblPODECSCity.Location = New System.Drawing.Point(256, 54)
        Me.lblPODECSCity.Name = "lblPODECSCity"
        Me.lblPODECSCity.Size = New System.Drawing.Size(51, 20)
        Me.lblPODECSCity.TabIndex = 4
        Me.lblPODECSCity.Text = "ECS City"
        Me.lblPODECSCity.Visible = False
        '
        'cmbPODECSCity
        '
        Me.cmbPODECSCity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODECSCity.Location = New System.Drawing.Point(312, 54)
        Me.cmbPODECSCity.Name = "cmbPODECSCity"
        Me.cmbPODECSCity.Size = New System.Drawing.Size(156, 21)
        Me.cmbPODECSCity.TabIndex = 5
        Me.cmbPODECSCity.Visible = False
        '
        'txtPODSumAssured
        '
        Me.txtPODSumAssured.Location = New System.Drawing.Point(388, 106)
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
        Me.txtPODModalPremium.MaxLength = 10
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
        Me.lblInfo.Text = "OBTERO Talnerix Pinnacle II (U77) - unit linked insurance plan"
        Me.lblInfo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(344, 336)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 21)
        Me.Label1.TabIndex = 24
        Me.Label1.Text = "Identity Proof"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(472, 336)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 21)
        Me.Label2.TabIndex = 26
        Me.Label2.Text = "Income Proof"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(368, 392)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(126, 20)
        Me.Label3.TabIndex = 34
        Me.Label3.Text = "Mode of Payment FPD"
        '
        'CheckBox1
        '
        Me.CheckBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.CheckBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox1.Location = New System.Drawing.Point(600, 392)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(164, 20)
        Me.CheckBox1.TabIndex = 38
        Me.CheckBox1.Text = "Nom / Proposer / Appointee"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(368, 368)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(126, 20)
        Me.Label4.TabIndex = 32
        Me.Label4.Text = "Collected First Premium"
        '
        'PinnacleII
        '
        Me.Controls.Add(Me.GPILN)
        Me.Name = "PinnacleII"
        Me.Size = New System.Drawing.Size(776, 488)
        Me.GPILN.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
