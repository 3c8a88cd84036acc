Partial Public Class RetirementBenefit
    Inherits LAProducts.Product


    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GPSNP = New System.Windows.Forms.GroupBox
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
        Me.txtFRDNAVA = New System.Windows.Forms.TextBox
        Me.lblFRDNAVA = New System.Windows.Forms.Label
        Me.lblFRDNAVB = New System.Windows.Forms.Label
        Me.txtFRDNAVB = New System.Windows.Forms.TextBox
        Me.txtFRDNAVC = New System.Windows.Forms.TextBox
        Me.lblFRDRGFFund5 = New System.Windows.Forms.Label
        Me.txtFRDRGFFund5 = New System.Windows.Forms.TextBox
        Me.lblFRDRGFFund10 = New System.Windows.Forms.Label
        Me.txtFRDRGFFund10 = New System.Windows.Forms.TextBox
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
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.cmbPortfolio = New System.Windows.Forms.ComboBox
        Me.cmbRiskType = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.cmbSalesChannel = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtPinacaleTerm = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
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
        Me.btnGenerateEBI = New System.Windows.Forms.Button
        Me.lblPODInfoMain = New System.Windows.Forms.Label
        Me.lblInfo = New System.Windows.Forms.Label
        Me.cmbPODSPYear = New System.Windows.Forms.ComboBox
        Me.lblPODSpouseDataofBirth = New System.Windows.Forms.Label
        Me.txtPODSpouseAge = New System.Windows.Forms.TextBox
        Me.lblSpouseAGe = New System.Windows.Forms.Label
        Me.lblPODPaymentMode = New System.Windows.Forms.Label
        Me.txtPODTerm = New System.Windows.Forms.TextBox
        Me.txtPODModalPremium = New System.Windows.Forms.TextBox
        Me.cmbPODPPT = New System.Windows.Forms.ComboBox
        Me.cmbPODPaymentMode = New System.Windows.Forms.ComboBox
        Me.cmbPODSPDay = New System.Windows.Forms.ComboBox
        Me.cmbPODSPMonth = New System.Windows.Forms.ComboBox
        Me.txtFRDMaxV = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.ChkNRI = New System.Windows.Forms.CheckBox
        Me.GPSNP.SuspendLayout()
        Me.SecondPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'GPSNP
        '
        Me.GPSNP.BackColor = System.Drawing.Color.White
        Me.GPSNP.Controls.Add(Me.ChkNRI)
        Me.GPSNP.Controls.Add(Me.SecondPanel)
        Me.GPSNP.Controls.Add(Me.txtFRDNAVA)
        Me.GPSNP.Controls.Add(Me.lblFRDNAVA)
        Me.GPSNP.Controls.Add(Me.lblFRDNAVB)
        Me.GPSNP.Controls.Add(Me.txtFRDNAVB)
        Me.GPSNP.Controls.Add(Me.txtFRDNAVC)
        Me.GPSNP.Controls.Add(Me.lblFRDRGFFund5)
        Me.GPSNP.Controls.Add(Me.txtFRDRGFFund5)
        Me.GPSNP.Controls.Add(Me.lblFRDRGFFund10)
        Me.GPSNP.Controls.Add(Me.txtFRDRGFFund10)
        Me.GPSNP.Controls.Add(Me.txtFRDFlexiBal)
        Me.GPSNP.Controls.Add(Me.txtFRDRICH)
        Me.GPSNP.Controls.Add(Me.txtFRDMultiplier)
        Me.GPSNP.Controls.Add(Me.lblFRDFlexiBal)
        Me.GPSNP.Controls.Add(Me.lblFRDRICH)
        Me.GPSNP.Controls.Add(Me.lblFRDMultiplier)
        Me.GPSNP.Controls.Add(Me.txtFRDPreserver)
        Me.GPSNP.Controls.Add(Me.txtFRDProtecter)
        Me.GPSNP.Controls.Add(Me.txtFRDBalance)
        Me.GPSNP.Controls.Add(Me.txtFRDGrowth)
        Me.GPSNP.Controls.Add(Me.lblFRDPreserver)
        Me.GPSNP.Controls.Add(Me.lblFRDProtecter)
        Me.GPSNP.Controls.Add(Me.lblFRDBalanced)
        Me.GPSNP.Controls.Add(Me.lblFRDGrowth)
        Me.GPSNP.Controls.Add(Me.Label15)
        Me.GPSNP.Controls.Add(Me.Label4)
        Me.GPSNP.Controls.Add(Me.Label3)
        Me.GPSNP.Controls.Add(Me.Label8)
        Me.GPSNP.Controls.Add(Me.cmbPortfolio)
        Me.GPSNP.Controls.Add(Me.cmbRiskType)
        Me.GPSNP.Controls.Add(Me.Label2)
        Me.GPSNP.Controls.Add(Me.cmbSalesChannel)
        Me.GPSNP.Controls.Add(Me.Label5)
        Me.GPSNP.Controls.Add(Me.Label1)
        Me.GPSNP.Controls.Add(Me.txtPinacaleTerm)
        Me.GPSNP.Controls.Add(Me.Label11)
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
        Me.GPSNP.Controls.Add(Me.btnGenerateEBI)
        Me.GPSNP.Controls.Add(Me.lblPODInfoMain)
        Me.GPSNP.Controls.Add(Me.lblInfo)
        Me.GPSNP.Controls.Add(Me.cmbPODSPYear)
        Me.GPSNP.Controls.Add(Me.lblPODSpouseDataofBirth)
        Me.GPSNP.Controls.Add(Me.txtPODSpouseAge)
        Me.GPSNP.Controls.Add(Me.lblSpouseAGe)
        Me.GPSNP.Controls.Add(Me.lblPODPaymentMode)
        Me.GPSNP.Controls.Add(Me.txtPODTerm)
        Me.GPSNP.Controls.Add(Me.txtPODModalPremium)
        Me.GPSNP.Controls.Add(Me.cmbPODPPT)
        Me.GPSNP.Controls.Add(Me.cmbPODPaymentMode)
        Me.GPSNP.Controls.Add(Me.cmbPODSPDay)
        Me.GPSNP.Controls.Add(Me.cmbPODSPMonth)
        Me.GPSNP.Controls.Add(Me.txtFRDMaxV)
        Me.GPSNP.Controls.Add(Me.Label14)
        Me.GPSNP.Location = New System.Drawing.Point(-2, -4)
        Me.GPSNP.Name = "GPSNP"
        Me.GPSNP.Size = New System.Drawing.Size(764, 564)
        Me.GPSNP.TabIndex = 0
        Me.GPSNP.TabStop = False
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
        Me.SecondPanel.Location = New System.Drawing.Point(512, 208)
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
        'txtFRDNAVA
        '
        Me.txtFRDNAVA.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDNAVA.Location = New System.Drawing.Point(416, 344)
        Me.txtFRDNAVA.MaxLength = 3
        Me.txtFRDNAVA.Name = "txtFRDNAVA"
        Me.txtFRDNAVA.Size = New System.Drawing.Size(61, 20)
        Me.txtFRDNAVA.TabIndex = 219
        Me.txtFRDNAVA.Text = "0"
        Me.txtFRDNAVA.Visible = False
        '
        'lblFRDNAVA
        '
        Me.lblFRDNAVA.BackColor = System.Drawing.Color.White
        Me.lblFRDNAVA.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDNAVA.Location = New System.Drawing.Point(248, 352)
        Me.lblFRDNAVA.Name = "lblFRDNAVA"
        Me.lblFRDNAVA.Size = New System.Drawing.Size(144, 16)
        Me.lblFRDNAVA.TabIndex = 229
        Me.lblFRDNAVA.Text = "h) Highest NAV Fund A"
        Me.lblFRDNAVA.Visible = False
        '
        'lblFRDNAVB
        '
        Me.lblFRDNAVB.BackColor = System.Drawing.Color.White
        Me.lblFRDNAVB.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDNAVB.Location = New System.Drawing.Point(248, 248)
        Me.lblFRDNAVB.Name = "lblFRDNAVB"
        Me.lblFRDNAVB.Size = New System.Drawing.Size(144, 16)
        Me.lblFRDNAVB.TabIndex = 231
        Me.lblFRDNAVB.Text = "h) Highest NAV Fund B"
        '
        'txtFRDNAVB
        '
        Me.txtFRDNAVB.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDNAVB.Location = New System.Drawing.Point(416, 248)
        Me.txtFRDNAVB.MaxLength = 3
        Me.txtFRDNAVB.Name = "txtFRDNAVB"
        Me.txtFRDNAVB.Size = New System.Drawing.Size(61, 20)
        Me.txtFRDNAVB.TabIndex = 217
        Me.txtFRDNAVB.Text = "0"
        '
        'txtFRDNAVC
        '
        Me.txtFRDNAVC.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDNAVC.Location = New System.Drawing.Point(416, 360)
        Me.txtFRDNAVC.MaxLength = 3
        Me.txtFRDNAVC.Name = "txtFRDNAVC"
        Me.txtFRDNAVC.Size = New System.Drawing.Size(61, 20)
        Me.txtFRDNAVC.TabIndex = 218
        Me.txtFRDNAVC.Text = "0"
        Me.txtFRDNAVC.Visible = False
        '
        'lblFRDRGFFund5
        '
        Me.lblFRDRGFFund5.BackColor = System.Drawing.Color.White
        Me.lblFRDRGFFund5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDRGFFund5.Location = New System.Drawing.Point(248, 272)
        Me.lblFRDRGFFund5.Name = "lblFRDRGFFund5"
        Me.lblFRDRGFFund5.Size = New System.Drawing.Size(144, 16)
        Me.lblFRDRGFFund5.TabIndex = 233
        Me.lblFRDRGFFund5.Text = "i) Return Guarantee Fund 5"
        '
        'txtFRDRGFFund5
        '
        Me.txtFRDRGFFund5.Enabled = False
        Me.txtFRDRGFFund5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRGFFund5.Location = New System.Drawing.Point(416, 272)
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
        Me.lblFRDRGFFund10.Location = New System.Drawing.Point(248, 304)
        Me.lblFRDRGFFund10.Name = "lblFRDRGFFund10"
        Me.lblFRDRGFFund10.Size = New System.Drawing.Size(152, 16)
        Me.lblFRDRGFFund10.TabIndex = 234
        Me.lblFRDRGFFund10.Text = "j)Return Guarantee Fund 10"
        '
        'txtFRDRGFFund10
        '
        Me.txtFRDRGFFund10.Enabled = False
        Me.txtFRDRGFFund10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRGFFund10.Location = New System.Drawing.Point(416, 296)
        Me.txtFRDRGFFund10.MaxLength = 3
        Me.txtFRDRGFFund10.Name = "txtFRDRGFFund10"
        Me.txtFRDRGFFund10.Size = New System.Drawing.Size(61, 20)
        Me.txtFRDRGFFund10.TabIndex = 221
        Me.txtFRDRGFFund10.Text = "0"
        '
        'txtFRDFlexiBal
        '
        Me.txtFRDFlexiBal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDFlexiBal.Location = New System.Drawing.Point(168, 296)
        Me.txtFRDFlexiBal.MaxLength = 3
        Me.txtFRDFlexiBal.Name = "txtFRDFlexiBal"
        Me.txtFRDFlexiBal.Size = New System.Drawing.Size(61, 20)
        Me.txtFRDFlexiBal.TabIndex = 213
        Me.txtFRDFlexiBal.Text = "0"
        '
        'txtFRDRICH
        '
        Me.txtFRDRICH.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRICH.Location = New System.Drawing.Point(168, 272)
        Me.txtFRDRICH.MaxLength = 3
        Me.txtFRDRICH.Name = "txtFRDRICH"
        Me.txtFRDRICH.Size = New System.Drawing.Size(61, 20)
        Me.txtFRDRICH.TabIndex = 212
        Me.txtFRDRICH.Text = "0"
        '
        'txtFRDMultiplier
        '
        Me.txtFRDMultiplier.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDMultiplier.Location = New System.Drawing.Point(168, 248)
        Me.txtFRDMultiplier.MaxLength = 3
        Me.txtFRDMultiplier.Name = "txtFRDMultiplier"
        Me.txtFRDMultiplier.Size = New System.Drawing.Size(61, 20)
        Me.txtFRDMultiplier.TabIndex = 211
        Me.txtFRDMultiplier.Text = "0"
        '
        'lblFRDFlexiBal
        '
        Me.lblFRDFlexiBal.BackColor = System.Drawing.Color.White
        Me.lblFRDFlexiBal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDFlexiBal.Location = New System.Drawing.Point(16, 296)
        Me.lblFRDFlexiBal.Name = "lblFRDFlexiBal"
        Me.lblFRDFlexiBal.Size = New System.Drawing.Size(144, 14)
        Me.lblFRDFlexiBal.TabIndex = 225
        Me.lblFRDFlexiBal.Text = "d) Dynamic P/E Fund"
        '
        'lblFRDRICH
        '
        Me.lblFRDRICH.BackColor = System.Drawing.Color.White
        Me.lblFRDRICH.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDRICH.Location = New System.Drawing.Point(16, 272)
        Me.lblFRDRICH.Name = "lblFRDRICH"
        Me.lblFRDRICH.Size = New System.Drawing.Size(144, 16)
        Me.lblFRDRICH.TabIndex = 224
        Me.lblFRDRICH.Text = "c) Opportunities Fund"
        '
        'lblFRDMultiplier
        '
        Me.lblFRDMultiplier.BackColor = System.Drawing.Color.White
        Me.lblFRDMultiplier.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDMultiplier.Location = New System.Drawing.Point(16, 256)
        Me.lblFRDMultiplier.Name = "lblFRDMultiplier"
        Me.lblFRDMultiplier.Size = New System.Drawing.Size(144, 16)
        Me.lblFRDMultiplier.TabIndex = 223
        Me.lblFRDMultiplier.Text = "b) Bluechip Fund"
        '
        'txtFRDPreserver
        '
        Me.txtFRDPreserver.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDPreserver.Location = New System.Drawing.Point(416, 224)
        Me.txtFRDPreserver.MaxLength = 3
        Me.txtFRDPreserver.Name = "txtFRDPreserver"
        Me.txtFRDPreserver.Size = New System.Drawing.Size(61, 20)
        Me.txtFRDPreserver.TabIndex = 216
        Me.txtFRDPreserver.Text = "0"
        '
        'txtFRDProtecter
        '
        Me.txtFRDProtecter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDProtecter.Location = New System.Drawing.Point(168, 344)
        Me.txtFRDProtecter.MaxLength = 3
        Me.txtFRDProtecter.Name = "txtFRDProtecter"
        Me.txtFRDProtecter.Size = New System.Drawing.Size(61, 20)
        Me.txtFRDProtecter.TabIndex = 215
        Me.txtFRDProtecter.Text = "0"
        '
        'txtFRDBalance
        '
        Me.txtFRDBalance.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDBalance.Location = New System.Drawing.Point(168, 320)
        Me.txtFRDBalance.MaxLength = 3
        Me.txtFRDBalance.Name = "txtFRDBalance"
        Me.txtFRDBalance.Size = New System.Drawing.Size(61, 20)
        Me.txtFRDBalance.TabIndex = 214
        Me.txtFRDBalance.Text = "0"
        '
        'txtFRDGrowth
        '
        Me.txtFRDGrowth.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDGrowth.Location = New System.Drawing.Point(168, 224)
        Me.txtFRDGrowth.MaxLength = 3
        Me.txtFRDGrowth.Name = "txtFRDGrowth"
        Me.txtFRDGrowth.Size = New System.Drawing.Size(61, 20)
        Me.txtFRDGrowth.TabIndex = 210
        Me.txtFRDGrowth.Text = "0"
        '
        'lblFRDPreserver
        '
        Me.lblFRDPreserver.BackColor = System.Drawing.Color.White
        Me.lblFRDPreserver.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDPreserver.Location = New System.Drawing.Point(248, 224)
        Me.lblFRDPreserver.Name = "lblFRDPreserver"
        Me.lblFRDPreserver.Size = New System.Drawing.Size(144, 16)
        Me.lblFRDPreserver.TabIndex = 228
        Me.lblFRDPreserver.Text = "g) Money Market Fund"
        '
        'lblFRDProtecter
        '
        Me.lblFRDProtecter.BackColor = System.Drawing.Color.White
        Me.lblFRDProtecter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDProtecter.Location = New System.Drawing.Point(16, 344)
        Me.lblFRDProtecter.Name = "lblFRDProtecter"
        Me.lblFRDProtecter.Size = New System.Drawing.Size(144, 16)
        Me.lblFRDProtecter.TabIndex = 227
        Me.lblFRDProtecter.Text = "f) Income Fund"
        '
        'lblFRDBalanced
        '
        Me.lblFRDBalanced.BackColor = System.Drawing.Color.White
        Me.lblFRDBalanced.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDBalanced.Location = New System.Drawing.Point(16, 320)
        Me.lblFRDBalanced.Name = "lblFRDBalanced"
        Me.lblFRDBalanced.Size = New System.Drawing.Size(144, 16)
        Me.lblFRDBalanced.TabIndex = 226
        Me.lblFRDBalanced.Text = "e) Multi Cap Balanced Fund"
        '
        'lblFRDGrowth
        '
        Me.lblFRDGrowth.BackColor = System.Drawing.Color.White
        Me.lblFRDGrowth.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDGrowth.Location = New System.Drawing.Point(16, 224)
        Me.lblFRDGrowth.Name = "lblFRDGrowth"
        Me.lblFRDGrowth.Size = New System.Drawing.Size(144, 16)
        Me.lblFRDGrowth.TabIndex = 222
        Me.lblFRDGrowth.Text = "a) Multi Cap Growth Fund"
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.White
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(16, 208)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(136, 16)
        Me.Label15.TabIndex = 230
        Me.Label15.Text = "Fund Allocation"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(400, 96)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(148, 20)
        Me.Label4.TabIndex = 209
        Me.Label4.Text = "Premium Amount"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(408, 48)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(148, 20)
        Me.Label3.TabIndex = 208
        Me.Label3.Text = "Policy Term "
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.White
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(8, 152)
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
        Me.cmbPortfolio.Location = New System.Drawing.Point(232, 152)
        Me.cmbPortfolio.Name = "cmbPortfolio"
        Me.cmbPortfolio.Size = New System.Drawing.Size(136, 21)
        Me.cmbPortfolio.TabIndex = 205
        '
        'cmbRiskType
        '
        Me.cmbRiskType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRiskType.Items.AddRange(New Object() {"Aggressive", "Moderate", "Conservative"})
        Me.cmbRiskType.Location = New System.Drawing.Point(232, 128)
        Me.cmbRiskType.Name = "cmbRiskType"
        Me.cmbRiskType.Size = New System.Drawing.Size(136, 21)
        Me.cmbRiskType.TabIndex = 204
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.White
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(8, 128)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 20)
        Me.Label2.TabIndex = 206
        Me.Label2.Text = "Risk Type "
        '
        'cmbSalesChannel
        '
        Me.cmbSalesChannel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSalesChannel.Items.AddRange(New Object() {"Proprietary", "Agency", "CA and Brokers"})
        Me.cmbSalesChannel.Location = New System.Drawing.Point(232, 104)
        Me.cmbSalesChannel.Name = "cmbSalesChannel"
        Me.cmbSalesChannel.Size = New System.Drawing.Size(136, 21)
        Me.cmbSalesChannel.TabIndex = 200
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.White
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(8, 104)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(80, 20)
        Me.Label5.TabIndex = 201
        Me.Label5.Text = "Sales Channel"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 80)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(208, 20)
        Me.Label1.TabIndex = 198
        Me.Label1.Text = "Premium Payment Term Pinnacle Super "
        '
        'txtPinacaleTerm
        '
        Me.txtPinacaleTerm.Enabled = False
        Me.txtPinacaleTerm.Location = New System.Drawing.Point(232, 80)
        Me.txtPinacaleTerm.MaxLength = 8
        Me.txtPinacaleTerm.Name = "txtPinacaleTerm"
        Me.txtPinacaleTerm.ReadOnly = True
        Me.txtPinacaleTerm.Size = New System.Drawing.Size(136, 20)
        Me.txtPinacaleTerm.TabIndex = 197
        Me.txtPinacaleTerm.Text = "5"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(8, 56)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(184, 20)
        Me.Label11.TabIndex = 156
        Me.Label11.Text = "Premium Payment Term GSIP "
        '
        'ChkPan
        '
        Me.ChkPan.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.ChkPan.Enabled = False
        Me.ChkPan.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkPan.Location = New System.Drawing.Point(416, 504)
        Me.ChkPan.Name = "ChkPan"
        Me.ChkPan.Size = New System.Drawing.Size(48, 15)
        Me.ChkPan.TabIndex = 56
        Me.ChkPan.Text = "PAN"
        '
        'chkFrm60
        '
        Me.chkFrm60.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkFrm60.Enabled = False
        Me.chkFrm60.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFrm60.Location = New System.Drawing.Point(488, 504)
        Me.chkFrm60.Name = "chkFrm60"
        Me.chkFrm60.Size = New System.Drawing.Size(88, 15)
        Me.chkFrm60.TabIndex = 57
        Me.chkFrm60.Text = "FORM60/61"
        '
        'cmbLAPayModeFPD
        '
        Me.cmbLAPayModeFPD.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAPayModeFPD.Location = New System.Drawing.Point(496, 480)
        Me.cmbLAPayModeFPD.Name = "cmbLAPayModeFPD"
        Me.cmbLAPayModeFPD.Size = New System.Drawing.Size(100, 21)
        Me.cmbLAPayModeFPD.TabIndex = 52
        '
        'lblPayModefpd
        '
        Me.lblPayModefpd.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblPayModefpd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPayModefpd.Location = New System.Drawing.Point(320, 480)
        Me.lblPayModefpd.Name = "lblPayModefpd"
        Me.lblPayModefpd.Size = New System.Drawing.Size(166, 14)
        Me.lblPayModefpd.TabIndex = 51
        Me.lblPayModefpd.Text = "Mode of First Premium Payment"
        '
        'txtLACollectedFirstPremium
        '
        Me.txtLACollectedFirstPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtLACollectedFirstPremium.Location = New System.Drawing.Point(216, 480)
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
        Me.lblLACollectedFirstPremium.Location = New System.Drawing.Point(88, 472)
        Me.lblLACollectedFirstPremium.Name = "lblLACollectedFirstPremium"
        Me.lblLACollectedFirstPremium.Size = New System.Drawing.Size(126, 26)
        Me.lblLACollectedFirstPremium.TabIndex = 49
        Me.lblLACollectedFirstPremium.Text = "Collected Product First Premium Deposit"
        '
        'chkLAEBIProofProvided
        '
        Me.chkLAEBIProofProvided.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkLAEBIProofProvided.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLAEBIProofProvided.Location = New System.Drawing.Point(600, 448)
        Me.chkLAEBIProofProvided.Name = "chkLAEBIProofProvided"
        Me.chkLAEBIProofProvided.Size = New System.Drawing.Size(164, 16)
        Me.chkLAEBIProofProvided.TabIndex = 53
        Me.chkLAEBIProofProvided.Text = "Signed BI Provided"
        '
        'btnDelete
        '
        Me.btnDelete.BackColor = System.Drawing.Color.Gray
        Me.btnDelete.Location = New System.Drawing.Point(8, 480)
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
        Me.cmbLAIncomeProof.Location = New System.Drawing.Point(80, 448)
        Me.cmbLAIncomeProof.Name = "cmbLAIncomeProof"
        Me.cmbLAIncomeProof.Size = New System.Drawing.Size(160, 21)
        Me.cmbLAIncomeProof.TabIndex = 44
        '
        'lblLAIncomeProof
        '
        Me.lblLAIncomeProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAIncomeProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAIncomeProof.Location = New System.Drawing.Point(8, 448)
        Me.lblLAIncomeProof.Name = "lblLAIncomeProof"
        Me.lblLAIncomeProof.Size = New System.Drawing.Size(72, 16)
        Me.lblLAIncomeProof.TabIndex = 43
        Me.lblLAIncomeProof.Text = "Income Proof"
        '
        'txtLAMICRCode
        '
        Me.txtLAMICRCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLAMICRCode.Location = New System.Drawing.Point(408, 456)
        Me.txtLAMICRCode.MaxLength = 9
        Me.txtLAMICRCode.Name = "txtLAMICRCode"
        Me.txtLAMICRCode.Size = New System.Drawing.Size(77, 20)
        Me.txtLAMICRCode.TabIndex = 46
        Me.MicrCode = ""
        '
        'txtLAPinCode
        '
        Me.txtLAPinCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLAPinCode.Location = New System.Drawing.Point(544, 456)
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
        Me.cmbLAIdentityProof.Location = New System.Drawing.Point(528, 424)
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
        Me.cmbLAAddressProof.Location = New System.Drawing.Point(288, 424)
        Me.cmbLAAddressProof.Name = "cmbLAAddressProof"
        Me.cmbLAAddressProof.Size = New System.Drawing.Size(170, 21)
        Me.cmbLAAddressProof.TabIndex = 40
        '
        'txtLAApplicationNo
        '
        Me.txtLAApplicationNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLAApplicationNo.Location = New System.Drawing.Point(112, 424)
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
        Me.chkLANomProposerAppointee.Location = New System.Drawing.Point(600, 488)
        Me.chkLANomProposerAppointee.Name = "chkLANomProposerAppointee"
        Me.chkLANomProposerAppointee.Size = New System.Drawing.Size(164, 12)
        Me.chkLANomProposerAppointee.TabIndex = 55
        Me.chkLANomProposerAppointee.Text = "Nom / Proposer / Appointee"
        '
        'chkLAHtWt
        '
        Me.chkLAHtWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkLAHtWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLAHtWt.Location = New System.Drawing.Point(600, 472)
        Me.chkLAHtWt.Name = "chkLAHtWt"
        Me.chkLAHtWt.Size = New System.Drawing.Size(164, 16)
        Me.chkLAHtWt.TabIndex = 54
        Me.chkLAHtWt.Text = "Ht / Wt & Med Qs Answered"
        '
        'lblLAMICRCode
        '
        Me.lblLAMICRCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAMICRCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAMICRCode.Location = New System.Drawing.Point(240, 456)
        Me.lblLAMICRCode.Name = "lblLAMICRCode"
        Me.lblLAMICRCode.Size = New System.Drawing.Size(162, 14)
        Me.lblLAMICRCode.TabIndex = 45
        Me.lblLAMICRCode.Text = "MICR Code from ECS Mandate"
        '
        'lblLAPinCode
        '
        Me.lblLAPinCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAPinCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAPinCode.Location = New System.Drawing.Point(488, 456)
        Me.lblLAPinCode.Name = "lblLAPinCode"
        Me.lblLAPinCode.Size = New System.Drawing.Size(52, 16)
        Me.lblLAPinCode.TabIndex = 47
        Me.lblLAPinCode.Text = "Pin Code"
        '
        'lblLAIdentityProof
        '
        Me.lblLAIdentityProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAIdentityProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAIdentityProof.Location = New System.Drawing.Point(464, 424)
        Me.lblLAIdentityProof.Name = "lblLAIdentityProof"
        Me.lblLAIdentityProof.Size = New System.Drawing.Size(72, 16)
        Me.lblLAIdentityProof.TabIndex = 41
        Me.lblLAIdentityProof.Text = "Identity Proof"
        '
        'lblLAAddressProof
        '
        Me.lblLAAddressProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAAddressProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAAddressProof.Location = New System.Drawing.Point(176, 424)
        Me.lblLAAddressProof.Name = "lblLAAddressProof"
        Me.lblLAAddressProof.Size = New System.Drawing.Size(110, 14)
        Me.lblLAAddressProof.TabIndex = 39
        Me.lblLAAddressProof.Text = "Address/Photo Proof"
        '
        'lblLAApplicationNo
        '
        Me.lblLAApplicationNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAApplicationNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAApplicationNo.Location = New System.Drawing.Point(8, 424)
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
        Me.lblLAMain.Location = New System.Drawing.Point(8, 408)
        Me.lblLAMain.Name = "lblLAMain"
        Me.lblLAMain.Size = New System.Drawing.Size(754, 136)
        Me.lblLAMain.TabIndex = 36
        Me.lblLAMain.Text = "Please Enter Additional Fields for Login Assistant (To be filled up by Advisors/FS" & _
            "Cs/UMs)"
        '
        'btnGenerateEBI
        '
        Me.btnGenerateEBI.BackColor = System.Drawing.Color.Gray
        Me.btnGenerateEBI.Location = New System.Drawing.Point(288, 376)
        Me.btnGenerateEBI.Name = "btnGenerateEBI"
        Me.btnGenerateEBI.Size = New System.Drawing.Size(180, 23)
        Me.btnGenerateEBI.TabIndex = 35
        Me.btnGenerateEBI.Text = "Generate EBI"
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
        Me.lblInfo.Text = "Contoso Life Retirement Benefit Solution"
        Me.lblInfo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbPODSPYear
        '
        Me.cmbPODSPYear.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODSPYear.Location = New System.Drawing.Point(672, 128)
        Me.cmbPODSPYear.Name = "cmbPODSPYear"
        Me.cmbPODSPYear.Size = New System.Drawing.Size(56, 21)
        Me.cmbPODSPYear.TabIndex = 132
        '
        'lblPODSpouseDataofBirth
        '
        Me.lblPODSpouseDataofBirth.Location = New System.Drawing.Point(400, 136)
        Me.lblPODSpouseDataofBirth.Name = "lblPODSpouseDataofBirth"
        Me.lblPODSpouseDataofBirth.Size = New System.Drawing.Size(120, 16)
        Me.lblPODSpouseDataofBirth.TabIndex = 129
        Me.lblPODSpouseDataofBirth.Text = "Spouse Date of Birth"
        '
        'txtPODSpouseAge
        '
        Me.txtPODSpouseAge.Enabled = False
        Me.txtPODSpouseAge.Location = New System.Drawing.Point(568, 160)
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
        Me.lblSpouseAGe.Location = New System.Drawing.Point(400, 160)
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
        'txtPODModalPremium
        '
        Me.txtPODModalPremium.Location = New System.Drawing.Point(568, 104)
        Me.txtPODModalPremium.MaxLength = 8
        Me.txtPODModalPremium.Name = "txtPODModalPremium"
        Me.txtPODModalPremium.Size = New System.Drawing.Size(160, 20)
        Me.txtPODModalPremium.TabIndex = 123
        Me.txtPODModalPremium.Text = ""
        '
        'cmbPODPPT
        '
        Me.cmbPODPPT.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODPPT.Enabled = False
        Me.cmbPODPPT.Items.AddRange(New Object() {"7", "10"})
        Me.cmbPODPPT.Location = New System.Drawing.Point(232, 56)
        Me.cmbPODPPT.Name = "cmbPODPPT"
        Me.cmbPODPPT.Size = New System.Drawing.Size(136, 21)
        Me.cmbPODPPT.TabIndex = 13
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
        Me.cmbPODSPDay.Location = New System.Drawing.Point(568, 128)
        Me.cmbPODSPDay.Name = "cmbPODSPDay"
        Me.cmbPODSPDay.Size = New System.Drawing.Size(48, 21)
        Me.cmbPODSPDay.TabIndex = 130
        '
        'cmbPODSPMonth
        '
        Me.cmbPODSPMonth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODSPMonth.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12"})
        Me.cmbPODSPMonth.Location = New System.Drawing.Point(624, 128)
        Me.cmbPODSPMonth.Name = "cmbPODSPMonth"
        Me.cmbPODSPMonth.Size = New System.Drawing.Size(44, 21)
        Me.cmbPODSPMonth.TabIndex = 131
        '
        'txtFRDMaxV
        '
        Me.txtFRDMaxV.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDMaxV.Location = New System.Drawing.Point(416, 320)
        Me.txtFRDMaxV.MaxLength = 3
        Me.txtFRDMaxV.Name = "txtFRDMaxV"
        Me.txtFRDMaxV.Size = New System.Drawing.Size(61, 20)
        Me.txtFRDMaxV.TabIndex = 143
        Me.txtFRDMaxV.Text = "0"
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.White
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(248, 328)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(96, 16)
        Me.Label14.TabIndex = 142
        Me.Label14.Text = "k) Maximiser V"
        '
        'ChkNRI
        '
        Me.ChkNRI.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.ChkNRI.Enabled = False
        Me.ChkNRI.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkNRI.Location = New System.Drawing.Point(592, 504)
        Me.ChkNRI.Name = "ChkNRI"
        Me.ChkNRI.Size = New System.Drawing.Size(168, 15)
        Me.ChkNRI.TabIndex = 236
        Me.ChkNRI.Text = "PAN Declaration (for NRI’s)"
        '
        'RetirementBenefit
        '
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.GPSNP)
        Me.Name = "RetirementBenefit"
        Me.Size = New System.Drawing.Size(764, 568)
        Me.GPSNP.ResumeLayout(False)
        Me.SecondPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
