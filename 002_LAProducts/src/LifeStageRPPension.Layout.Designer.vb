Partial Public Class LifeStageRPPension
    Inherits LAProducts.Product

#Region " Windows Form Designer generated code "

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.GPLSP = New System.Windows.Forms.GroupBox
        Me.lblFRDinfo1 = New System.Windows.Forms.Label
        Me.btnTopUp = New System.Windows.Forms.Button
        Me.txtPODTermOfIllustration = New System.Windows.Forms.TextBox
        Me.lblPODTermofIllustration = New System.Windows.Forms.Label
        Me.cmbPODVestingAge = New System.Windows.Forms.ComboBox
        Me.lblPODVestingAge = New System.Windows.Forms.Label
        Me.cmbFRDSpouseAge = New System.Windows.Forms.ComboBox
        Me.cmbFRDFrequencyofPension = New System.Windows.Forms.ComboBox
        Me.lblFRDSpouseAge = New System.Windows.Forms.Label
        Me.lblFRDFrequencyofPension = New System.Windows.Forms.Label
        Me.cmbFRDAnnuityLifeGuarented = New System.Windows.Forms.ComboBox
        Me.optFRDAnnuityLifeGuarented = New System.Windows.Forms.RadioButton
        Me.optFRDAnnuityJointWoRPP = New System.Windows.Forms.RadioButton
        Me.optFRDAnnuityJointWRPP = New System.Windows.Forms.RadioButton
        Me.optFRDAnnuityLifeWRPP = New System.Windows.Forms.RadioButton
        Me.optFRDAnnuityLifeWoRPP = New System.Windows.Forms.RadioButton
        Me.lblFRDinfo2 = New System.Windows.Forms.Label
        Me.pnlFundAllocation = New System.Windows.Forms.Panel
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
        Me.cmbPODPortfolioStratergy = New System.Windows.Forms.ComboBox
        Me.lblPODPortfolioStratergy = New System.Windows.Forms.Label
        Me.lblFRDMain = New System.Windows.Forms.Label
        Me.btnGenerateEBI = New System.Windows.Forms.Button
        Me.btnGenerateQPE = New System.Windows.Forms.Button
        Me.txtPODTotalFirstPremium = New System.Windows.Forms.TextBox
        Me.lblPODTotalFirstPremium = New System.Windows.Forms.Label
        Me.lblPODECSCity = New System.Windows.Forms.Label
        Me.cmbPODECSCity = New System.Windows.Forms.ComboBox
        Me.txtPODAnnualPremium = New System.Windows.Forms.TextBox
        Me.cmbPODPaymentMode = New System.Windows.Forms.ComboBox
        Me.txtPODModalPremium = New System.Windows.Forms.TextBox
        Me.lblPODInfo = New System.Windows.Forms.Label
        Me.lblPODAnnualPremium = New System.Windows.Forms.Label
        Me.lblPODModalPremium = New System.Windows.Forms.Label
        Me.lblPODPaymentMode = New System.Windows.Forms.Label
        Me.lblPODInfoMain = New System.Windows.Forms.Label
        Me.lblInfo = New System.Windows.Forms.Label
        Me.chkFRDRGF = New System.Windows.Forms.CheckBox
        Me.GPLSP.SuspendLayout()
        Me.pnlFundAllocation.SuspendLayout()
        Me.SuspendLayout()
        '
        'GPLSP
        '
        Me.GPLSP.Controls.Add(Me.lblFRDinfo1)
        Me.GPLSP.Controls.Add(Me.btnTopUp)
        Me.GPLSP.Controls.Add(Me.txtPODTermOfIllustration)
        Me.GPLSP.Controls.Add(Me.lblPODTermofIllustration)
        Me.GPLSP.Controls.Add(Me.cmbPODVestingAge)
        Me.GPLSP.Controls.Add(Me.lblPODVestingAge)
        Me.GPLSP.Controls.Add(Me.cmbFRDSpouseAge)
        Me.GPLSP.Controls.Add(Me.cmbFRDFrequencyofPension)
        Me.GPLSP.Controls.Add(Me.lblFRDSpouseAge)
        Me.GPLSP.Controls.Add(Me.lblFRDFrequencyofPension)
        Me.GPLSP.Controls.Add(Me.cmbFRDAnnuityLifeGuarented)
        Me.GPLSP.Controls.Add(Me.optFRDAnnuityLifeGuarented)
        Me.GPLSP.Controls.Add(Me.optFRDAnnuityJointWoRPP)
        Me.GPLSP.Controls.Add(Me.optFRDAnnuityJointWRPP)
        Me.GPLSP.Controls.Add(Me.optFRDAnnuityLifeWRPP)
        Me.GPLSP.Controls.Add(Me.optFRDAnnuityLifeWoRPP)
        Me.GPLSP.Controls.Add(Me.lblFRDinfo2)
        Me.GPLSP.Controls.Add(Me.pnlFundAllocation)
        Me.GPLSP.Controls.Add(Me.cmbLAPayModeFPD)
        Me.GPLSP.Controls.Add(Me.lblPayModefpd)
        Me.GPLSP.Controls.Add(Me.txtLACollectedFirstPremium)
        Me.GPLSP.Controls.Add(Me.lblLACollectedFirstPremium)
        Me.GPLSP.Controls.Add(Me.chkLAEBIProofProvided)
        Me.GPLSP.Controls.Add(Me.btnDelete)
        Me.GPLSP.Controls.Add(Me.cmbLAIncomeProof)
        Me.GPLSP.Controls.Add(Me.lblLAIncomeProof)
        Me.GPLSP.Controls.Add(Me.txtLAMICRCode)
        Me.GPLSP.Controls.Add(Me.txtLAPinCode)
        Me.GPLSP.Controls.Add(Me.cmbLAIdentityProof)
        Me.GPLSP.Controls.Add(Me.cmbLAAddressProof)
        Me.GPLSP.Controls.Add(Me.txtLAApplicationNo)
        Me.GPLSP.Controls.Add(Me.chkLANomProposerAppointee)
        Me.GPLSP.Controls.Add(Me.chkLAHtWt)
        Me.GPLSP.Controls.Add(Me.lblLAMICRCode)
        Me.GPLSP.Controls.Add(Me.lblLAPinCode)
        Me.GPLSP.Controls.Add(Me.lblLAIdentityProof)
        Me.GPLSP.Controls.Add(Me.lblLAAddressProof)
        Me.GPLSP.Controls.Add(Me.lblLAApplicationNo)
        Me.GPLSP.Controls.Add(Me.lblLAMain)
        Me.GPLSP.Controls.Add(Me.cmbPODPortfolioStratergy)
        Me.GPLSP.Controls.Add(Me.lblPODPortfolioStratergy)
        Me.GPLSP.Controls.Add(Me.lblFRDMain)
        Me.GPLSP.Controls.Add(Me.btnGenerateEBI)
        Me.GPLSP.Controls.Add(Me.btnGenerateQPE)
        Me.GPLSP.Controls.Add(Me.txtPODTotalFirstPremium)
        Me.GPLSP.Controls.Add(Me.lblPODTotalFirstPremium)
        Me.GPLSP.Controls.Add(Me.lblPODECSCity)
        Me.GPLSP.Controls.Add(Me.cmbPODECSCity)
        Me.GPLSP.Controls.Add(Me.txtPODAnnualPremium)
        Me.GPLSP.Controls.Add(Me.cmbPODPaymentMode)
        Me.GPLSP.Controls.Add(Me.txtPODModalPremium)
        Me.GPLSP.Controls.Add(Me.lblPODInfo)
        Me.GPLSP.Controls.Add(Me.lblPODAnnualPremium)
        Me.GPLSP.Controls.Add(Me.lblPODModalPremium)
        Me.GPLSP.Controls.Add(Me.lblPODPaymentMode)
        Me.GPLSP.Controls.Add(Me.lblPODInfoMain)
        Me.GPLSP.Controls.Add(Me.lblInfo)
        Me.GPLSP.Controls.Add(Me.chkFRDRGF)
        Me.GPLSP.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GPLSP.Location = New System.Drawing.Point(0, -4)
        Me.GPLSP.Name = "GPLSP"
        Me.GPLSP.Size = New System.Drawing.Size(764, 498)
        Me.GPLSP.TabIndex = 0
        Me.GPLSP.TabStop = False
        '
        'lblFRDinfo1
        '
        Me.lblFRDinfo1.BackColor = System.Drawing.Color.White
        Me.lblFRDinfo1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDinfo1.Location = New System.Drawing.Point(6, 157)
        Me.lblFRDinfo1.Name = "lblFRDinfo1"
        Me.lblFRDinfo1.Size = New System.Drawing.Size(146, 16)
        Me.lblFRDinfo1.TabIndex = 20
        Me.lblFRDinfo1.Text = "Fund Allocation"
        '
        'btnTopUp
        '
        Me.btnTopUp.BackColor = System.Drawing.Color.Gray
        Me.btnTopUp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTopUp.Location = New System.Drawing.Point(342, 364)
        Me.btnTopUp.Name = "btnTopUp"
        Me.btnTopUp.Size = New System.Drawing.Size(122, 23)
        Me.btnTopUp.TabIndex = 34
        Me.btnTopUp.Text = "Top Up"
        '
        'txtPODTermOfIllustration
        '
        Me.txtPODTermOfIllustration.Enabled = False
        Me.txtPODTermOfIllustration.Location = New System.Drawing.Point(426, 73)
        Me.txtPODTermOfIllustration.Name = "txtPODTermOfIllustration"
        Me.txtPODTermOfIllustration.ReadOnly = True
        Me.txtPODTermOfIllustration.Size = New System.Drawing.Size(50, 20)
        Me.txtPODTermOfIllustration.TabIndex = 133
        Me.txtPODTermOfIllustration.TabStop = False
        Me.txtPODTermOfIllustration.Text = ""
        '
        'lblPODTermofIllustration
        '
        Me.lblPODTermofIllustration.BackColor = System.Drawing.Color.White
        Me.lblPODTermofIllustration.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODTermofIllustration.Location = New System.Drawing.Point(342, 75)
        Me.lblPODTermofIllustration.Name = "lblPODTermofIllustration"
        Me.lblPODTermofIllustration.Size = New System.Drawing.Size(76, 16)
        Me.lblPODTermofIllustration.TabIndex = 132
        Me.lblPODTermofIllustration.Text = "Term of Policy"
        '
        'cmbPODVestingAge
        '
        Me.cmbPODVestingAge.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODVestingAge.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPODVestingAge.ItemHeight = 13
        Me.cmbPODVestingAge.Location = New System.Drawing.Point(272, 73)
        Me.cmbPODVestingAge.Name = "cmbPODVestingAge"
        Me.cmbPODVestingAge.Size = New System.Drawing.Size(62, 21)
        Me.cmbPODVestingAge.TabIndex = 131
        '
        'lblPODVestingAge
        '
        Me.lblPODVestingAge.BackColor = System.Drawing.Color.White
        Me.lblPODVestingAge.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODVestingAge.Location = New System.Drawing.Point(200, 75)
        Me.lblPODVestingAge.Name = "lblPODVestingAge"
        Me.lblPODVestingAge.Size = New System.Drawing.Size(66, 16)
        Me.lblPODVestingAge.TabIndex = 130
        Me.lblPODVestingAge.Text = "Vesting Age"
        '
        'cmbFRDSpouseAge
        '
        Me.cmbFRDSpouseAge.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFRDSpouseAge.Location = New System.Drawing.Point(690, 273)
        Me.cmbFRDSpouseAge.Name = "cmbFRDSpouseAge"
        Me.cmbFRDSpouseAge.Size = New System.Drawing.Size(64, 22)
        Me.cmbFRDSpouseAge.TabIndex = 33
        '
        'cmbFRDFrequencyofPension
        '
        Me.cmbFRDFrequencyofPension.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFRDFrequencyofPension.Items.AddRange(New Object() {"Annual", "Half Yearly", "Quarterly", "Monthly"})
        Me.cmbFRDFrequencyofPension.Location = New System.Drawing.Point(500, 273)
        Me.cmbFRDFrequencyofPension.Name = "cmbFRDFrequencyofPension"
        Me.cmbFRDFrequencyofPension.Size = New System.Drawing.Size(118, 22)
        Me.cmbFRDFrequencyofPension.TabIndex = 31
        '
        'lblFRDSpouseAge
        '
        Me.lblFRDSpouseAge.BackColor = System.Drawing.Color.White
        Me.lblFRDSpouseAge.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDSpouseAge.Location = New System.Drawing.Point(622, 273)
        Me.lblFRDSpouseAge.Name = "lblFRDSpouseAge"
        Me.lblFRDSpouseAge.Size = New System.Drawing.Size(66, 20)
        Me.lblFRDSpouseAge.TabIndex = 32
        Me.lblFRDSpouseAge.Text = "Spouse Age"
        '
        'lblFRDFrequencyofPension
        '
        Me.lblFRDFrequencyofPension.BackColor = System.Drawing.Color.White
        Me.lblFRDFrequencyofPension.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDFrequencyofPension.Location = New System.Drawing.Point(380, 273)
        Me.lblFRDFrequencyofPension.Name = "lblFRDFrequencyofPension"
        Me.lblFRDFrequencyofPension.Size = New System.Drawing.Size(116, 16)
        Me.lblFRDFrequencyofPension.TabIndex = 30
        Me.lblFRDFrequencyofPension.Text = "Frequency of Pension"
        '
        'cmbFRDAnnuityLifeGuarented
        '
        Me.cmbFRDAnnuityLifeGuarented.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFRDAnnuityLifeGuarented.Enabled = False
        Me.cmbFRDAnnuityLifeGuarented.Items.AddRange(New Object() {"5", "10", "15"})
        Me.cmbFRDAnnuityLifeGuarented.Location = New System.Drawing.Point(692, 251)
        Me.cmbFRDAnnuityLifeGuarented.Name = "cmbFRDAnnuityLifeGuarented"
        Me.cmbFRDAnnuityLifeGuarented.Size = New System.Drawing.Size(64, 22)
        Me.cmbFRDAnnuityLifeGuarented.TabIndex = 29
        '
        'optFRDAnnuityLifeGuarented
        '
        Me.optFRDAnnuityLifeGuarented.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optFRDAnnuityLifeGuarented.Location = New System.Drawing.Point(380, 253)
        Me.optFRDAnnuityLifeGuarented.Name = "optFRDAnnuityLifeGuarented"
        Me.optFRDAnnuityLifeGuarented.Size = New System.Drawing.Size(310, 18)
        Me.optFRDAnnuityLifeGuarented.TabIndex = 28
        Me.optFRDAnnuityLifeGuarented.Text = "Life Annuity Guarenteed for 5 years, 10 Years or 15 Years"
        '
        'optFRDAnnuityJointWoRPP
        '
        Me.optFRDAnnuityJointWoRPP.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optFRDAnnuityJointWoRPP.Location = New System.Drawing.Point(380, 235)
        Me.optFRDAnnuityJointWoRPP.Name = "optFRDAnnuityJointWoRPP"
        Me.optFRDAnnuityJointWoRPP.Size = New System.Drawing.Size(376, 16)
        Me.optFRDAnnuityJointWoRPP.TabIndex = 27
        Me.optFRDAnnuityJointWoRPP.Text = "Joint Life, Last Survivor without Return of Purchase Price"
        '
        'optFRDAnnuityJointWRPP
        '
        Me.optFRDAnnuityJointWRPP.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optFRDAnnuityJointWRPP.Location = New System.Drawing.Point(380, 217)
        Me.optFRDAnnuityJointWRPP.Name = "optFRDAnnuityJointWRPP"
        Me.optFRDAnnuityJointWRPP.Size = New System.Drawing.Size(376, 16)
        Me.optFRDAnnuityJointWRPP.TabIndex = 26
        Me.optFRDAnnuityJointWRPP.Text = "Joint Life, Last Survivor with Return of Purchase Price"
        '
        'optFRDAnnuityLifeWRPP
        '
        Me.optFRDAnnuityLifeWRPP.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optFRDAnnuityLifeWRPP.Location = New System.Drawing.Point(380, 199)
        Me.optFRDAnnuityLifeWRPP.Name = "optFRDAnnuityLifeWRPP"
        Me.optFRDAnnuityLifeWRPP.Size = New System.Drawing.Size(376, 16)
        Me.optFRDAnnuityLifeWRPP.TabIndex = 25
        Me.optFRDAnnuityLifeWRPP.Text = "Life Annuity with Return of Purchase Price"
        '
        'optFRDAnnuityLifeWoRPP
        '
        Me.optFRDAnnuityLifeWoRPP.Checked = True
        Me.optFRDAnnuityLifeWoRPP.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optFRDAnnuityLifeWoRPP.Location = New System.Drawing.Point(380, 181)
        Me.optFRDAnnuityLifeWoRPP.Name = "optFRDAnnuityLifeWoRPP"
        Me.optFRDAnnuityLifeWoRPP.Size = New System.Drawing.Size(376, 16)
        Me.optFRDAnnuityLifeWoRPP.TabIndex = 24
        Me.optFRDAnnuityLifeWoRPP.TabStop = True
        Me.optFRDAnnuityLifeWoRPP.Text = "Life Annuity without Return of Purchase Price"
        '
        'lblFRDinfo2
        '
        Me.lblFRDinfo2.BackColor = System.Drawing.Color.White
        Me.lblFRDinfo2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDinfo2.Location = New System.Drawing.Point(376, 157)
        Me.lblFRDinfo2.Name = "lblFRDinfo2"
        Me.lblFRDinfo2.Size = New System.Drawing.Size(198, 16)
        Me.lblFRDinfo2.TabIndex = 23
        Me.lblFRDinfo2.Text = "Annuity Details"
        '
        'pnlFundAllocation
        '
        Me.pnlFundAllocation.Controls.Add(Me.txtFRDFlexiBal)
        Me.pnlFundAllocation.Controls.Add(Me.txtFRDRICH)
        Me.pnlFundAllocation.Controls.Add(Me.txtFRDMultiplier)
        Me.pnlFundAllocation.Controls.Add(Me.lblFRDFlexiBal)
        Me.pnlFundAllocation.Controls.Add(Me.lblFRDRICH)
        Me.pnlFundAllocation.Controls.Add(Me.lblFRDMultiplier)
        Me.pnlFundAllocation.Controls.Add(Me.txtFRDPreserver)
        Me.pnlFundAllocation.Controls.Add(Me.txtFRDProtecter)
        Me.pnlFundAllocation.Controls.Add(Me.txtFRDBalance)
        Me.pnlFundAllocation.Controls.Add(Me.txtFRDGrowth)
        Me.pnlFundAllocation.Controls.Add(Me.lblFRDPreserver)
        Me.pnlFundAllocation.Controls.Add(Me.lblFRDProtecter)
        Me.pnlFundAllocation.Controls.Add(Me.lblFRDBalanced)
        Me.pnlFundAllocation.Controls.Add(Me.lblFRDGrowth)
        Me.pnlFundAllocation.Location = New System.Drawing.Point(8, 200)
        Me.pnlFundAllocation.Name = "pnlFundAllocation"
        Me.pnlFundAllocation.Size = New System.Drawing.Size(330, 156)
        Me.pnlFundAllocation.TabIndex = 22
        '
        'txtFRDFlexiBal
        '
        Me.txtFRDFlexiBal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDFlexiBal.Location = New System.Drawing.Point(236, 66)
        Me.txtFRDFlexiBal.MaxLength = 3
        Me.txtFRDFlexiBal.Name = "txtFRDFlexiBal"
        Me.txtFRDFlexiBal.Size = New System.Drawing.Size(55, 20)
        Me.txtFRDFlexiBal.TabIndex = 7
        Me.txtFRDFlexiBal.Text = "0"
        '
        'txtFRDRICH
        '
        Me.txtFRDRICH.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRICH.Location = New System.Drawing.Point(236, 45)
        Me.txtFRDRICH.MaxLength = 3
        Me.txtFRDRICH.Name = "txtFRDRICH"
        Me.txtFRDRICH.Size = New System.Drawing.Size(55, 20)
        Me.txtFRDRICH.TabIndex = 5
        Me.txtFRDRICH.Text = "0"
        '
        'txtFRDMultiplier
        '
        Me.txtFRDMultiplier.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDMultiplier.Location = New System.Drawing.Point(236, 24)
        Me.txtFRDMultiplier.MaxLength = 3
        Me.txtFRDMultiplier.Name = "txtFRDMultiplier"
        Me.txtFRDMultiplier.Size = New System.Drawing.Size(55, 20)
        Me.txtFRDMultiplier.TabIndex = 3
        Me.txtFRDMultiplier.Text = "0"
        '
        'lblFRDFlexiBal
        '
        Me.lblFRDFlexiBal.BackColor = System.Drawing.Color.White
        Me.lblFRDFlexiBal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDFlexiBal.Location = New System.Drawing.Point(4, 68)
        Me.lblFRDFlexiBal.Name = "lblFRDFlexiBal"
        Me.lblFRDFlexiBal.Size = New System.Drawing.Size(226, 16)
        Me.lblFRDFlexiBal.TabIndex = 6
        Me.lblFRDFlexiBal.Text = "d) Pension Flexi Balanced"
        '
        'lblFRDRICH
        '
        Me.lblFRDRICH.BackColor = System.Drawing.Color.White
        Me.lblFRDRICH.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDRICH.Location = New System.Drawing.Point(4, 47)
        Me.lblFRDRICH.Name = "lblFRDRICH"
        Me.lblFRDRICH.Size = New System.Drawing.Size(226, 16)
        Me.lblFRDRICH.TabIndex = 8
        Me.lblFRDRICH.Text = "c) Pension R.I.C.H."
        '
        'lblFRDMultiplier
        '
        Me.lblFRDMultiplier.BackColor = System.Drawing.Color.White
        Me.lblFRDMultiplier.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDMultiplier.Location = New System.Drawing.Point(4, 26)
        Me.lblFRDMultiplier.Name = "lblFRDMultiplier"
        Me.lblFRDMultiplier.Size = New System.Drawing.Size(226, 16)
        Me.lblFRDMultiplier.TabIndex = 2
        Me.lblFRDMultiplier.Text = "b) Pension Multiplier "
        '
        'txtFRDPreserver
        '
        Me.txtFRDPreserver.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDPreserver.Location = New System.Drawing.Point(236, 129)
        Me.txtFRDPreserver.MaxLength = 3
        Me.txtFRDPreserver.Name = "txtFRDPreserver"
        Me.txtFRDPreserver.Size = New System.Drawing.Size(55, 20)
        Me.txtFRDPreserver.TabIndex = 13
        Me.txtFRDPreserver.Text = "0"
        '
        'txtFRDProtecter
        '
        Me.txtFRDProtecter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDProtecter.Location = New System.Drawing.Point(236, 108)
        Me.txtFRDProtecter.MaxLength = 3
        Me.txtFRDProtecter.Name = "txtFRDProtecter"
        Me.txtFRDProtecter.Size = New System.Drawing.Size(55, 20)
        Me.txtFRDProtecter.TabIndex = 11
        Me.txtFRDProtecter.Text = "0"
        '
        'txtFRDBalance
        '
        Me.txtFRDBalance.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDBalance.Location = New System.Drawing.Point(236, 87)
        Me.txtFRDBalance.MaxLength = 3
        Me.txtFRDBalance.Name = "txtFRDBalance"
        Me.txtFRDBalance.Size = New System.Drawing.Size(55, 20)
        Me.txtFRDBalance.TabIndex = 9
        Me.txtFRDBalance.Text = "0"
        '
        'txtFRDGrowth
        '
        Me.txtFRDGrowth.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDGrowth.Location = New System.Drawing.Point(236, 3)
        Me.txtFRDGrowth.MaxLength = 3
        Me.txtFRDGrowth.Name = "txtFRDGrowth"
        Me.txtFRDGrowth.Size = New System.Drawing.Size(55, 20)
        Me.txtFRDGrowth.TabIndex = 1
        Me.txtFRDGrowth.Text = "0"
        '
        'lblFRDPreserver
        '
        Me.lblFRDPreserver.BackColor = System.Drawing.Color.White
        Me.lblFRDPreserver.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDPreserver.Location = New System.Drawing.Point(4, 131)
        Me.lblFRDPreserver.Name = "lblFRDPreserver"
        Me.lblFRDPreserver.Size = New System.Drawing.Size(226, 16)
        Me.lblFRDPreserver.TabIndex = 12
        Me.lblFRDPreserver.Text = "d) Pension Preserver"
        '
        'lblFRDProtecter
        '
        Me.lblFRDProtecter.BackColor = System.Drawing.Color.White
        Me.lblFRDProtecter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDProtecter.Location = New System.Drawing.Point(4, 110)
        Me.lblFRDProtecter.Name = "lblFRDProtecter"
        Me.lblFRDProtecter.Size = New System.Drawing.Size(226, 16)
        Me.lblFRDProtecter.TabIndex = 10
        Me.lblFRDProtecter.Text = "c) Pension Protector"
        '
        'lblFRDBalanced
        '
        Me.lblFRDBalanced.BackColor = System.Drawing.Color.White
        Me.lblFRDBalanced.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDBalanced.Location = New System.Drawing.Point(4, 89)
        Me.lblFRDBalanced.Name = "lblFRDBalanced"
        Me.lblFRDBalanced.Size = New System.Drawing.Size(226, 16)
        Me.lblFRDBalanced.TabIndex = 8
        Me.lblFRDBalanced.Text = "e) Pension Balancer"
        '
        'lblFRDGrowth
        '
        Me.lblFRDGrowth.BackColor = System.Drawing.Color.White
        Me.lblFRDGrowth.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDGrowth.Location = New System.Drawing.Point(4, 5)
        Me.lblFRDGrowth.Name = "lblFRDGrowth"
        Me.lblFRDGrowth.Size = New System.Drawing.Size(226, 16)
        Me.lblFRDGrowth.TabIndex = 0
        Me.lblFRDGrowth.Text = "a) Pension Flexi Growth"
        '
        'cmbLAPayModeFPD
        '
        Me.cmbLAPayModeFPD.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAPayModeFPD.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cmbLAPayModeFPD.Location = New System.Drawing.Point(494, 468)
        Me.cmbLAPayModeFPD.Name = "cmbLAPayModeFPD"
        Me.cmbLAPayModeFPD.Size = New System.Drawing.Size(100, 21)
        Me.cmbLAPayModeFPD.TabIndex = 115
        '
        'lblPayModefpd
        '
        Me.lblPayModefpd.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblPayModefpd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPayModefpd.Location = New System.Drawing.Point(322, 472)
        Me.lblPayModefpd.Name = "lblPayModefpd"
        Me.lblPayModefpd.Size = New System.Drawing.Size(166, 14)
        Me.lblPayModefpd.TabIndex = 114
        Me.lblPayModefpd.Text = "Mode of First Premium Payment"
        '
        'txtLACollectedFirstPremium
        '
        Me.txtLACollectedFirstPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtLACollectedFirstPremium.Location = New System.Drawing.Point(218, 468)
        Me.txtLACollectedFirstPremium.MaxLength = 10
        Me.txtLACollectedFirstPremium.Name = "txtLACollectedFirstPremium"
        Me.txtLACollectedFirstPremium.Size = New System.Drawing.Size(98, 20)
        Me.txtLACollectedFirstPremium.TabIndex = 56
        Me.TotalFPD = ""
        '
        'lblLACollectedFirstPremium
        '
        Me.lblLACollectedFirstPremium.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLACollectedFirstPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLACollectedFirstPremium.Location = New System.Drawing.Point(86, 466)
        Me.lblLACollectedFirstPremium.Name = "lblLACollectedFirstPremium"
        Me.lblLACollectedFirstPremium.Size = New System.Drawing.Size(126, 26)
        Me.lblLACollectedFirstPremium.TabIndex = 55
        Me.lblLACollectedFirstPremium.Text = "Collected Product First Premium Deposit"
        '
        'chkLAEBIProofProvided
        '
        Me.chkLAEBIProofProvided.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkLAEBIProofProvided.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLAEBIProofProvided.Location = New System.Drawing.Point(596, 440)
        Me.chkLAEBIProofProvided.Name = "chkLAEBIProofProvided"
        Me.chkLAEBIProofProvided.Size = New System.Drawing.Size(164, 16)
        Me.chkLAEBIProofProvided.TabIndex = 57
        Me.chkLAEBIProofProvided.Text = "Signed BI Provided"
        '
        'btnDelete
        '
        Me.btnDelete.BackColor = System.Drawing.Color.Gray
        Me.btnDelete.Location = New System.Drawing.Point(6, 470)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(66, 22)
        Me.btnDelete.TabIndex = 60
        Me.btnDelete.Text = "Delete"
        '
        'cmbLAIncomeProof
        '
        Me.cmbLAIncomeProof.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAIncomeProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLAIncomeProof.ItemHeight = 13
        Me.cmbLAIncomeProof.Items.AddRange(New Object() {"Yes", "No"})
        Me.cmbLAIncomeProof.Location = New System.Drawing.Point(80, 442)
        Me.cmbLAIncomeProof.Name = "cmbLAIncomeProof"
        Me.cmbLAIncomeProof.Size = New System.Drawing.Size(160, 21)
        Me.cmbLAIncomeProof.TabIndex = 50
        '
        'lblLAIncomeProof
        '
        Me.lblLAIncomeProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAIncomeProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAIncomeProof.Location = New System.Drawing.Point(6, 444)
        Me.lblLAIncomeProof.Name = "lblLAIncomeProof"
        Me.lblLAIncomeProof.Size = New System.Drawing.Size(72, 14)
        Me.lblLAIncomeProof.TabIndex = 49
        Me.lblLAIncomeProof.Text = "Income Proof"
        '
        'txtLAMICRCode
        '
        Me.txtLAMICRCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLAMICRCode.Location = New System.Drawing.Point(406, 444)
        Me.txtLAMICRCode.MaxLength = 9
        Me.txtLAMICRCode.Name = "txtLAMICRCode"
        Me.txtLAMICRCode.Size = New System.Drawing.Size(77, 20)
        Me.txtLAMICRCode.TabIndex = 52
        Me.MicrCode = ""
        '
        'txtLAPinCode
        '
        Me.txtLAPinCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLAPinCode.Location = New System.Drawing.Point(546, 444)
        Me.txtLAPinCode.MaxLength = 6
        Me.txtLAPinCode.Name = "txtLAPinCode"
        Me.txtLAPinCode.Size = New System.Drawing.Size(46, 20)
        Me.txtLAPinCode.TabIndex = 54
        Me.PinCode = ""
        '
        'cmbLAIdentityProof
        '
        Me.cmbLAIdentityProof.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAIdentityProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLAIdentityProof.ItemHeight = 13
        Me.cmbLAIdentityProof.Items.AddRange(New Object() {"Yes", "No"})
        Me.cmbLAIdentityProof.Location = New System.Drawing.Point(538, 418)
        Me.cmbLAIdentityProof.Name = "cmbLAIdentityProof"
        Me.cmbLAIdentityProof.Size = New System.Drawing.Size(216, 21)
        Me.cmbLAIdentityProof.TabIndex = 48
        '
        'cmbLAAddressProof
        '
        Me.cmbLAAddressProof.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAAddressProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLAAddressProof.ItemHeight = 13
        Me.cmbLAAddressProof.Items.AddRange(New Object() {"Yes", "No"})
        Me.cmbLAAddressProof.Location = New System.Drawing.Point(288, 418)
        Me.cmbLAAddressProof.Name = "cmbLAAddressProof"
        Me.cmbLAAddressProof.Size = New System.Drawing.Size(174, 21)
        Me.cmbLAAddressProof.TabIndex = 46
        '
        'txtLAApplicationNo
        '
        Me.txtLAApplicationNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLAApplicationNo.Location = New System.Drawing.Point(110, 418)
        Me.txtLAApplicationNo.MaxLength = 15
        Me.txtLAApplicationNo.Name = "txtLAApplicationNo"
        Me.txtLAApplicationNo.Size = New System.Drawing.Size(68, 20)
        Me.txtLAApplicationNo.TabIndex = 44
        Me.AppNo = ""
        '
        'chkLANomProposerAppointee
        '
        Me.chkLANomProposerAppointee.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkLANomProposerAppointee.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLANomProposerAppointee.Location = New System.Drawing.Point(596, 478)
        Me.chkLANomProposerAppointee.Name = "chkLANomProposerAppointee"
        Me.chkLANomProposerAppointee.Size = New System.Drawing.Size(164, 14)
        Me.chkLANomProposerAppointee.TabIndex = 59
        Me.chkLANomProposerAppointee.Text = "Nom / Proposer / Appointee"
        '
        'chkLAHtWt
        '
        Me.chkLAHtWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkLAHtWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLAHtWt.Location = New System.Drawing.Point(596, 460)
        Me.chkLAHtWt.Name = "chkLAHtWt"
        Me.chkLAHtWt.Size = New System.Drawing.Size(164, 12)
        Me.chkLAHtWt.TabIndex = 58
        Me.chkLAHtWt.Text = "Ht / Wt & Med Qs Answered"
        '
        'lblLAMICRCode
        '
        Me.lblLAMICRCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAMICRCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAMICRCode.Location = New System.Drawing.Point(242, 446)
        Me.lblLAMICRCode.Name = "lblLAMICRCode"
        Me.lblLAMICRCode.Size = New System.Drawing.Size(162, 16)
        Me.lblLAMICRCode.TabIndex = 51
        Me.lblLAMICRCode.Text = "MICR Code from ECS Mandate"
        '
        'lblLAPinCode
        '
        Me.lblLAPinCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAPinCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAPinCode.Location = New System.Drawing.Point(490, 446)
        Me.lblLAPinCode.Name = "lblLAPinCode"
        Me.lblLAPinCode.Size = New System.Drawing.Size(52, 16)
        Me.lblLAPinCode.TabIndex = 53
        Me.lblLAPinCode.Text = "Pin Code"
        '
        'lblLAIdentityProof
        '
        Me.lblLAIdentityProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAIdentityProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAIdentityProof.Location = New System.Drawing.Point(466, 420)
        Me.lblLAIdentityProof.Name = "lblLAIdentityProof"
        Me.lblLAIdentityProof.Size = New System.Drawing.Size(72, 14)
        Me.lblLAIdentityProof.TabIndex = 47
        Me.lblLAIdentityProof.Text = "Identity Proof"
        '
        'lblLAAddressProof
        '
        Me.lblLAAddressProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAAddressProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAAddressProof.Location = New System.Drawing.Point(178, 422)
        Me.lblLAAddressProof.Name = "lblLAAddressProof"
        Me.lblLAAddressProof.Size = New System.Drawing.Size(110, 14)
        Me.lblLAAddressProof.TabIndex = 45
        Me.lblLAAddressProof.Text = "Address/Photo Proof"
        '
        'lblLAApplicationNo
        '
        Me.lblLAApplicationNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAApplicationNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAApplicationNo.Location = New System.Drawing.Point(6, 418)
        Me.lblLAApplicationNo.Name = "lblLAApplicationNo"
        Me.lblLAApplicationNo.Size = New System.Drawing.Size(110, 21)
        Me.lblLAApplicationNo.TabIndex = 43
        Me.lblLAApplicationNo.Text = "Application Form No."
        '
        'lblLAMain
        '
        Me.lblLAMain.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAMain.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAMain.Location = New System.Drawing.Point(4, 394)
        Me.lblLAMain.Name = "lblLAMain"
        Me.lblLAMain.Size = New System.Drawing.Size(754, 98)
        Me.lblLAMain.TabIndex = 42
        Me.lblLAMain.Text = "Please Enter Additional Fields for Login Assistant (To be filled up by Advisors/F" & _
            "SCs/UMs)"
        '
        'cmbPODPortfolioStratergy
        '
        Me.cmbPODPortfolioStratergy.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODPortfolioStratergy.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPODPortfolioStratergy.ItemHeight = 13
        Me.cmbPODPortfolioStratergy.Items.AddRange(New Object() {"Lifecycle Based", "Fixed Based"})
        Me.cmbPODPortfolioStratergy.Location = New System.Drawing.Point(364, 117)
        Me.cmbPODPortfolioStratergy.Name = "cmbPODPortfolioStratergy"
        Me.cmbPODPortfolioStratergy.Size = New System.Drawing.Size(174, 21)
        Me.cmbPODPortfolioStratergy.TabIndex = 11
        '
        'lblPODPortfolioStratergy
        '
        Me.lblPODPortfolioStratergy.BackColor = System.Drawing.Color.White
        Me.lblPODPortfolioStratergy.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODPortfolioStratergy.Location = New System.Drawing.Point(206, 119)
        Me.lblPODPortfolioStratergy.Name = "lblPODPortfolioStratergy"
        Me.lblPODPortfolioStratergy.Size = New System.Drawing.Size(152, 16)
        Me.lblPODPortfolioStratergy.TabIndex = 10
        Me.lblPODPortfolioStratergy.Text = "Choice of Portfolio Stratergy"
        '
        'lblFRDMain
        '
        Me.lblFRDMain.BackColor = System.Drawing.Color.White
        Me.lblFRDMain.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDMain.Location = New System.Drawing.Point(6, 139)
        Me.lblFRDMain.Name = "lblFRDMain"
        Me.lblFRDMain.Size = New System.Drawing.Size(754, 16)
        Me.lblFRDMain.TabIndex = 19
        Me.lblFRDMain.Text = "Please Enter Fund Details"
        '
        'btnGenerateEBI
        '
        Me.btnGenerateEBI.BackColor = System.Drawing.Color.Gray
        Me.btnGenerateEBI.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGenerateEBI.Location = New System.Drawing.Point(468, 364)
        Me.btnGenerateEBI.Name = "btnGenerateEBI"
        Me.btnGenerateEBI.Size = New System.Drawing.Size(158, 23)
        Me.btnGenerateEBI.TabIndex = 36
        Me.btnGenerateEBI.Text = "Generate EBI"
        '
        'btnGenerateQPE
        '
        Me.btnGenerateQPE.BackColor = System.Drawing.Color.Gray
        Me.btnGenerateQPE.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGenerateQPE.Location = New System.Drawing.Point(368, 318)
        Me.btnGenerateQPE.Name = "btnGenerateQPE"
        Me.btnGenerateQPE.Size = New System.Drawing.Size(166, 23)
        Me.btnGenerateQPE.TabIndex = 35
        Me.btnGenerateQPE.Text = "Generate InstaQuote"
        Me.btnGenerateQPE.Visible = False
        '
        'txtPODTotalFirstPremium
        '
        Me.txtPODTotalFirstPremium.Enabled = False
        Me.txtPODTotalFirstPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPODTotalFirstPremium.Location = New System.Drawing.Point(590, 48)
        Me.txtPODTotalFirstPremium.MaxLength = 10
        Me.txtPODTotalFirstPremium.Name = "txtPODTotalFirstPremium"
        Me.txtPODTotalFirstPremium.ReadOnly = True
        Me.txtPODTotalFirstPremium.Size = New System.Drawing.Size(116, 20)
        Me.txtPODTotalFirstPremium.TabIndex = 16
        Me.txtPODTotalFirstPremium.TabStop = False
        Me.txtPODTotalFirstPremium.Text = "0"
        '
        'lblPODTotalFirstPremium
        '
        Me.lblPODTotalFirstPremium.BackColor = System.Drawing.Color.White
        Me.lblPODTotalFirstPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODTotalFirstPremium.Location = New System.Drawing.Point(474, 51)
        Me.lblPODTotalFirstPremium.Name = "lblPODTotalFirstPremium"
        Me.lblPODTotalFirstPremium.Size = New System.Drawing.Size(106, 15)
        Me.lblPODTotalFirstPremium.TabIndex = 15
        Me.lblPODTotalFirstPremium.Text = "Total First Premium"
        '
        'lblPODECSCity
        '
        Me.lblPODECSCity.BackColor = System.Drawing.Color.White
        Me.lblPODECSCity.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODECSCity.Location = New System.Drawing.Point(254, 51)
        Me.lblPODECSCity.Name = "lblPODECSCity"
        Me.lblPODECSCity.Size = New System.Drawing.Size(51, 15)
        Me.lblPODECSCity.TabIndex = 4
        Me.lblPODECSCity.Text = "ECS City"
        Me.lblPODECSCity.Visible = False
        '
        'cmbPODECSCity
        '
        Me.cmbPODECSCity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODECSCity.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPODECSCity.ItemHeight = 13
        Me.cmbPODECSCity.Location = New System.Drawing.Point(311, 48)
        Me.cmbPODECSCity.Name = "cmbPODECSCity"
        Me.cmbPODECSCity.Size = New System.Drawing.Size(156, 21)
        Me.cmbPODECSCity.TabIndex = 5
        Me.cmbPODECSCity.Visible = False
        '
        'txtPODAnnualPremium
        '
        Me.txtPODAnnualPremium.Enabled = False
        Me.txtPODAnnualPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPODAnnualPremium.Location = New System.Drawing.Point(101, 117)
        Me.txtPODAnnualPremium.MaxLength = 10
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
        Me.cmbPODPaymentMode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPODPaymentMode.ItemHeight = 13
        Me.cmbPODPaymentMode.Location = New System.Drawing.Point(101, 48)
        Me.cmbPODPaymentMode.Name = "cmbPODPaymentMode"
        Me.cmbPODPaymentMode.Size = New System.Drawing.Size(140, 21)
        Me.cmbPODPaymentMode.TabIndex = 3
        '
        'txtPODModalPremium
        '
        Me.txtPODModalPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPODModalPremium.Location = New System.Drawing.Point(102, 73)
        Me.txtPODModalPremium.MaxLength = 8
        Me.txtPODModalPremium.Name = "txtPODModalPremium"
        Me.txtPODModalPremium.Size = New System.Drawing.Size(90, 20)
        Me.txtPODModalPremium.TabIndex = 7
        Me.txtPODModalPremium.Text = "0"
        '
        'lblPODInfo
        '
        Me.lblPODInfo.BackColor = System.Drawing.Color.White
        Me.lblPODInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODInfo.Location = New System.Drawing.Point(4, 98)
        Me.lblPODInfo.Name = "lblPODInfo"
        Me.lblPODInfo.Size = New System.Drawing.Size(262, 15)
        Me.lblPODInfo.TabIndex = 12
        Me.lblPODInfo.Text = "Indicate this Amount as ""Premium"" on App form"
        '
        'lblPODAnnualPremium
        '
        Me.lblPODAnnualPremium.BackColor = System.Drawing.Color.White
        Me.lblPODAnnualPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODAnnualPremium.Location = New System.Drawing.Point(4, 120)
        Me.lblPODAnnualPremium.Name = "lblPODAnnualPremium"
        Me.lblPODAnnualPremium.Size = New System.Drawing.Size(89, 15)
        Me.lblPODAnnualPremium.TabIndex = 13
        Me.lblPODAnnualPremium.Text = "Annual Premium"
        '
        'lblPODModalPremium
        '
        Me.lblPODModalPremium.BackColor = System.Drawing.Color.White
        Me.lblPODModalPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODModalPremium.Location = New System.Drawing.Point(4, 76)
        Me.lblPODModalPremium.Name = "lblPODModalPremium"
        Me.lblPODModalPremium.Size = New System.Drawing.Size(89, 15)
        Me.lblPODModalPremium.TabIndex = 6
        Me.lblPODModalPremium.Text = "Modal Premium"
        '
        'lblPODPaymentMode
        '
        Me.lblPODPaymentMode.BackColor = System.Drawing.Color.White
        Me.lblPODPaymentMode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODPaymentMode.Location = New System.Drawing.Point(4, 49)
        Me.lblPODPaymentMode.Name = "lblPODPaymentMode"
        Me.lblPODPaymentMode.Size = New System.Drawing.Size(89, 18)
        Me.lblPODPaymentMode.TabIndex = 2
        Me.lblPODPaymentMode.Text = "Payment Mode"
        '
        'lblPODInfoMain
        '
        Me.lblPODInfoMain.BackColor = System.Drawing.Color.White
        Me.lblPODInfoMain.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODInfoMain.Location = New System.Drawing.Point(6, 29)
        Me.lblPODInfoMain.Name = "lblPODInfoMain"
        Me.lblPODInfoMain.Size = New System.Drawing.Size(754, 16)
        Me.lblPODInfoMain.TabIndex = 1
        Me.lblPODInfoMain.Text = "Please Enter Product Details"
        '
        'lblInfo
        '
        Me.lblInfo.BackColor = System.Drawing.Color.White
        Me.lblInfo.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfo.Location = New System.Drawing.Point(5, 11)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(754, 20)
        Me.lblInfo.TabIndex = 0
        Me.lblInfo.Text = "Contoso Life LifeStage Pension (U49)"
        Me.lblInfo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkFRDRGF
        '
        Me.chkFRDRGF.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFRDRGF.Location = New System.Drawing.Point(12, 177)
        Me.chkFRDRGF.Name = "chkFRDRGF"
        Me.chkFRDRGF.Size = New System.Drawing.Size(312, 20)
        Me.chkFRDRGF.TabIndex = 21
        Me.chkFRDRGF.Text = "Pension Return Guarantee Fund*"
        '
        'LifeStageRPPension
        '
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.GPLSP)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Name = "LifeStageRPPension"
        Me.Size = New System.Drawing.Size(764, 498)
        Me.GPLSP.ResumeLayout(False)
        Me.pnlFundAllocation.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
