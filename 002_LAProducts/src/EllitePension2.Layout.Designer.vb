Imports VB = Microsoft.VisualBasic

Partial Public Class EllitePension2
    Inherits Product

#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.GPPLP = New System.Windows.Forms.GroupBox()
        Me.cmbSalesChannel = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.pnlFundAllocation = New System.Windows.Forms.Panel()
        Me.txtDynamic = New System.Windows.Forms.TextBox()
        Me.txtOpportunity = New System.Windows.Forms.TextBox()
        Me.txtbluechip = New System.Windows.Forms.TextBox()
        Me.lblFRDFlexiBal = New System.Windows.Forms.Label()
        Me.lblFRDRICH = New System.Windows.Forms.Label()
        Me.lblFRDMultiplier = New System.Windows.Forms.Label()
        Me.txtMoneyMarket = New System.Windows.Forms.TextBox()
        Me.txtIncome = New System.Windows.Forms.TextBox()
        Me.txtMultiBalaced = New System.Windows.Forms.TextBox()
        Me.txtMultiCapGrowth = New System.Windows.Forms.TextBox()
        Me.lblFRDPreserver = New System.Windows.Forms.Label()
        Me.lblFRDProtecter = New System.Windows.Forms.Label()
        Me.lblFRDBalanced = New System.Windows.Forms.Label()
        Me.lblFRDGrowth = New System.Windows.Forms.Label()
        Me.cmbPODPortfolioStratergy = New System.Windows.Forms.ComboBox()
        Me.lblPODPortfolioStratergy = New System.Windows.Forms.Label()
        Me.txtPODTermOfIllustration = New System.Windows.Forms.TextBox()
        Me.cmbPODVestingAge = New System.Windows.Forms.ComboBox()
        Me.lblPODVestingAge = New System.Windows.Forms.Label()
        Me.cmbFRDSpouseAge = New System.Windows.Forms.ComboBox()
        Me.cmbFRDFrequencyofPension = New System.Windows.Forms.ComboBox()
        Me.lblFRDSpouseAge = New System.Windows.Forms.Label()
        Me.lblFRDFrequencyofPension = New System.Windows.Forms.Label()
        Me.cmbFRDAnnuityLifeGuarented = New System.Windows.Forms.ComboBox()
        Me.optFRDAnnuityLifeGuarented = New System.Windows.Forms.RadioButton()
        Me.optFRDAnnuityJointWoRPP = New System.Windows.Forms.RadioButton()
        Me.optFRDAnnuityJointWRPP = New System.Windows.Forms.RadioButton()
        Me.optFRDAnnuityLifeWRPP = New System.Windows.Forms.RadioButton()
        Me.optFRDAnnuityLifeWoRPP = New System.Windows.Forms.RadioButton()
        Me.lblFRDinfo2 = New System.Windows.Forms.Label()
        Me.cmbLAPayModeFPD = New System.Windows.Forms.ComboBox()
        Me.lblPayModefpd = New System.Windows.Forms.Label()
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
        Me.btnTopUp = New System.Windows.Forms.Button()
        Me.lblFRDinfo1 = New System.Windows.Forms.Label()
        Me.lblFRDMain = New System.Windows.Forms.Label()
        Me.btnGenerateEBI = New System.Windows.Forms.Button()
        Me.btnGenerateQPE = New System.Windows.Forms.Button()
        Me.txtPODTotalFirstPremium = New System.Windows.Forms.TextBox()
        Me.lblPODTotalFirstPremium = New System.Windows.Forms.Label()
        Me.lblPODECSCity = New System.Windows.Forms.Label()
        Me.cmbPODECSCity = New System.Windows.Forms.ComboBox()
        Me.txtPODAnnualPremium = New System.Windows.Forms.TextBox()
        Me.cmbPODPaymentMode = New System.Windows.Forms.ComboBox()
        Me.txtPODModalPremium = New System.Windows.Forms.TextBox()
        Me.lblPODInfo = New System.Windows.Forms.Label()
        Me.lblPODAnnualPremium = New System.Windows.Forms.Label()
        Me.lblPODTermofIllustration = New System.Windows.Forms.Label()
        Me.lblPODModalPremium = New System.Windows.Forms.Label()
        Me.lblPODPaymentMode = New System.Windows.Forms.Label()
        Me.lblInfo = New System.Windows.Forms.Label()
        Me.chkFRDRGF = New System.Windows.Forms.CheckBox()
        Me.GPPLP.SuspendLayout()
        Me.pnlFundAllocation.SuspendLayout()
        Me.SuspendLayout()
        '
        'GPPLP
        '
        Me.GPPLP.BackColor = System.Drawing.Color.Transparent
        Me.GPPLP.Controls.Add(Me.cmbSalesChannel)
        Me.GPPLP.Controls.Add(Me.Label2)
        Me.GPPLP.Controls.Add(Me.pnlFundAllocation)
        Me.GPPLP.Controls.Add(Me.cmbPODPortfolioStratergy)
        Me.GPPLP.Controls.Add(Me.lblPODPortfolioStratergy)
        Me.GPPLP.Controls.Add(Me.txtPODTermOfIllustration)
        Me.GPPLP.Controls.Add(Me.cmbPODVestingAge)
        Me.GPPLP.Controls.Add(Me.lblPODVestingAge)
        Me.GPPLP.Controls.Add(Me.cmbFRDSpouseAge)
        Me.GPPLP.Controls.Add(Me.cmbFRDFrequencyofPension)
        Me.GPPLP.Controls.Add(Me.lblFRDSpouseAge)
        Me.GPPLP.Controls.Add(Me.lblFRDFrequencyofPension)
        Me.GPPLP.Controls.Add(Me.cmbFRDAnnuityLifeGuarented)
        Me.GPPLP.Controls.Add(Me.optFRDAnnuityLifeGuarented)
        Me.GPPLP.Controls.Add(Me.optFRDAnnuityJointWoRPP)
        Me.GPPLP.Controls.Add(Me.optFRDAnnuityJointWRPP)
        Me.GPPLP.Controls.Add(Me.optFRDAnnuityLifeWRPP)
        Me.GPPLP.Controls.Add(Me.optFRDAnnuityLifeWoRPP)
        Me.GPPLP.Controls.Add(Me.lblFRDinfo2)
        Me.GPPLP.Controls.Add(Me.cmbLAPayModeFPD)
        Me.GPPLP.Controls.Add(Me.lblPayModefpd)
        Me.GPPLP.Controls.Add(Me.txtLACollectedFirstPremium)
        Me.GPPLP.Controls.Add(Me.lblLACollectedFirstPremium)
        Me.GPPLP.Controls.Add(Me.chkLAEBIProofProvided)
        Me.GPPLP.Controls.Add(Me.btnDelete)
        Me.GPPLP.Controls.Add(Me.cmbLAIncomeProof)
        Me.GPPLP.Controls.Add(Me.lblLAIncomeProof)
        Me.GPPLP.Controls.Add(Me.txtLAMICRCode)
        Me.GPPLP.Controls.Add(Me.txtLAPinCode)
        Me.GPPLP.Controls.Add(Me.cmbLAIdentityProof)
        Me.GPPLP.Controls.Add(Me.cmbLAAddressProof)
        Me.GPPLP.Controls.Add(Me.txtLAApplicationNo)
        Me.GPPLP.Controls.Add(Me.chkLANomProposerAppointee)
        Me.GPPLP.Controls.Add(Me.chkLAHtWt)
        Me.GPPLP.Controls.Add(Me.lblLAMICRCode)
        Me.GPPLP.Controls.Add(Me.lblLAPinCode)
        Me.GPPLP.Controls.Add(Me.lblLAIdentityProof)
        Me.GPPLP.Controls.Add(Me.lblLAAddressProof)
        Me.GPPLP.Controls.Add(Me.lblLAApplicationNo)
        Me.GPPLP.Controls.Add(Me.lblLAMain)
        Me.GPPLP.Controls.Add(Me.btnTopUp)
        Me.GPPLP.Controls.Add(Me.lblFRDinfo1)
        Me.GPPLP.Controls.Add(Me.lblFRDMain)
        Me.GPPLP.Controls.Add(Me.btnGenerateEBI)
        Me.GPPLP.Controls.Add(Me.btnGenerateQPE)
        Me.GPPLP.Controls.Add(Me.txtPODTotalFirstPremium)
        Me.GPPLP.Controls.Add(Me.lblPODTotalFirstPremium)
        Me.GPPLP.Controls.Add(Me.lblPODECSCity)
        Me.GPPLP.Controls.Add(Me.cmbPODECSCity)
        Me.GPPLP.Controls.Add(Me.txtPODAnnualPremium)
        Me.GPPLP.Controls.Add(Me.cmbPODPaymentMode)
        Me.GPPLP.Controls.Add(Me.txtPODModalPremium)
        Me.GPPLP.Controls.Add(Me.lblPODInfo)
        Me.GPPLP.Controls.Add(Me.lblPODAnnualPremium)
        Me.GPPLP.Controls.Add(Me.lblPODTermofIllustration)
        Me.GPPLP.Controls.Add(Me.lblPODModalPremium)
        Me.GPPLP.Controls.Add(Me.lblPODPaymentMode)
        Me.GPPLP.Controls.Add(Me.lblInfo)
        Me.GPPLP.Controls.Add(Me.chkFRDRGF)
        Me.GPPLP.Location = New System.Drawing.Point(0, -4)
        Me.GPPLP.Name = "GPPLP"
        Me.GPPLP.Size = New System.Drawing.Size(764, 524)
        Me.GPPLP.TabIndex = 0
        Me.GPPLP.TabStop = False
        '
        'cmbSalesChannel
        '
        Me.cmbSalesChannel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSalesChannel.Items.AddRange(New Object() {"Proprietary", "Non-Proprietary", "OBTERO Bank"})
        Me.cmbSalesChannel.Location = New System.Drawing.Point(576, 40)
        Me.cmbSalesChannel.Name = "cmbSalesChannel"
        Me.cmbSalesChannel.Size = New System.Drawing.Size(136, 21)
        Me.cmbSalesChannel.TabIndex = 6
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.White
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(488, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 20)
        Me.Label2.TabIndex = 120
        Me.Label2.Text = "Sales Channel"
        '
        'pnlFundAllocation
        '
        Me.pnlFundAllocation.Controls.Add(Me.txtDynamic)
        Me.pnlFundAllocation.Controls.Add(Me.txtOpportunity)
        Me.pnlFundAllocation.Controls.Add(Me.txtbluechip)
        Me.pnlFundAllocation.Controls.Add(Me.lblFRDFlexiBal)
        Me.pnlFundAllocation.Controls.Add(Me.lblFRDRICH)
        Me.pnlFundAllocation.Controls.Add(Me.lblFRDMultiplier)
        Me.pnlFundAllocation.Controls.Add(Me.txtMoneyMarket)
        Me.pnlFundAllocation.Controls.Add(Me.txtIncome)
        Me.pnlFundAllocation.Controls.Add(Me.txtMultiBalaced)
        Me.pnlFundAllocation.Controls.Add(Me.txtMultiCapGrowth)
        Me.pnlFundAllocation.Controls.Add(Me.lblFRDPreserver)
        Me.pnlFundAllocation.Controls.Add(Me.lblFRDProtecter)
        Me.pnlFundAllocation.Controls.Add(Me.lblFRDBalanced)
        Me.pnlFundAllocation.Controls.Add(Me.lblFRDGrowth)
        Me.pnlFundAllocation.Location = New System.Drawing.Point(8, 219)
        Me.pnlFundAllocation.Name = "pnlFundAllocation"
        Me.pnlFundAllocation.Size = New System.Drawing.Size(294, 152)
        Me.pnlFundAllocation.TabIndex = 78
        '
        'txtDynamic
        '
        Me.txtDynamic.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDynamic.Location = New System.Drawing.Point(240, 68)
        Me.txtDynamic.MaxLength = 3
        Me.txtDynamic.Name = "txtDynamic"
        Me.txtDynamic.Size = New System.Drawing.Size(50, 20)
        Me.txtDynamic.TabIndex = 42
        Me.txtDynamic.Text = "0"
        '
        'txtOpportunity
        '
        Me.txtOpportunity.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOpportunity.Location = New System.Drawing.Point(240, 47)
        Me.txtOpportunity.MaxLength = 3
        Me.txtOpportunity.Name = "txtOpportunity"
        Me.txtOpportunity.Size = New System.Drawing.Size(50, 20)
        Me.txtOpportunity.TabIndex = 40
        Me.txtOpportunity.Text = "0"
        '
        'txtbluechip
        '
        Me.txtbluechip.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtbluechip.Location = New System.Drawing.Point(240, 26)
        Me.txtbluechip.MaxLength = 3
        Me.txtbluechip.Name = "txtbluechip"
        Me.txtbluechip.Size = New System.Drawing.Size(50, 20)
        Me.txtbluechip.TabIndex = 38
        Me.txtbluechip.Text = "0"
        '
        'lblFRDFlexiBal
        '
        Me.lblFRDFlexiBal.BackColor = System.Drawing.Color.White
        Me.lblFRDFlexiBal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDFlexiBal.Location = New System.Drawing.Point(8, 68)
        Me.lblFRDFlexiBal.Name = "lblFRDFlexiBal"
        Me.lblFRDFlexiBal.Size = New System.Drawing.Size(226, 16)
        Me.lblFRDFlexiBal.TabIndex = 41
        Me.lblFRDFlexiBal.Text = "d) Pension Dynamic P/E Fund"
        '
        'lblFRDRICH
        '
        Me.lblFRDRICH.BackColor = System.Drawing.Color.White
        Me.lblFRDRICH.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDRICH.Location = New System.Drawing.Point(8, 47)
        Me.lblFRDRICH.Name = "lblFRDRICH"
        Me.lblFRDRICH.Size = New System.Drawing.Size(226, 16)
        Me.lblFRDRICH.TabIndex = 39
        Me.lblFRDRICH.Text = "c) Pension Opportunities Fund"
        '
        'lblFRDMultiplier
        '
        Me.lblFRDMultiplier.BackColor = System.Drawing.Color.White
        Me.lblFRDMultiplier.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDMultiplier.Location = New System.Drawing.Point(8, 26)
        Me.lblFRDMultiplier.Name = "lblFRDMultiplier"
        Me.lblFRDMultiplier.Size = New System.Drawing.Size(226, 16)
        Me.lblFRDMultiplier.TabIndex = 37
        Me.lblFRDMultiplier.Text = "b) Pension Bluechip Fund"
        '
        'txtMoneyMarket
        '
        Me.txtMoneyMarket.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMoneyMarket.Location = New System.Drawing.Point(240, 131)
        Me.txtMoneyMarket.MaxLength = 3
        Me.txtMoneyMarket.Name = "txtMoneyMarket"
        Me.txtMoneyMarket.Size = New System.Drawing.Size(50, 20)
        Me.txtMoneyMarket.TabIndex = 48
        Me.txtMoneyMarket.Text = "0"
        '
        'txtIncome
        '
        Me.txtIncome.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIncome.Location = New System.Drawing.Point(240, 110)
        Me.txtIncome.MaxLength = 3
        Me.txtIncome.Name = "txtIncome"
        Me.txtIncome.Size = New System.Drawing.Size(50, 20)
        Me.txtIncome.TabIndex = 46
        Me.txtIncome.Text = "0"
        '
        'txtMultiBalaced
        '
        Me.txtMultiBalaced.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMultiBalaced.Location = New System.Drawing.Point(240, 89)
        Me.txtMultiBalaced.MaxLength = 3
        Me.txtMultiBalaced.Name = "txtMultiBalaced"
        Me.txtMultiBalaced.Size = New System.Drawing.Size(50, 20)
        Me.txtMultiBalaced.TabIndex = 44
        Me.txtMultiBalaced.Text = "0"
        '
        'txtMultiCapGrowth
        '
        Me.txtMultiCapGrowth.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMultiCapGrowth.Location = New System.Drawing.Point(240, 5)
        Me.txtMultiCapGrowth.MaxLength = 3
        Me.txtMultiCapGrowth.Name = "txtMultiCapGrowth"
        Me.txtMultiCapGrowth.Size = New System.Drawing.Size(50, 20)
        Me.txtMultiCapGrowth.TabIndex = 36
        Me.txtMultiCapGrowth.Text = "0"
        '
        'lblFRDPreserver
        '
        Me.lblFRDPreserver.BackColor = System.Drawing.Color.White
        Me.lblFRDPreserver.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDPreserver.Location = New System.Drawing.Point(8, 131)
        Me.lblFRDPreserver.Name = "lblFRDPreserver"
        Me.lblFRDPreserver.Size = New System.Drawing.Size(226, 16)
        Me.lblFRDPreserver.TabIndex = 47
        Me.lblFRDPreserver.Text = "g) Pension Money Market Fund"
        '
        'lblFRDProtecter
        '
        Me.lblFRDProtecter.BackColor = System.Drawing.Color.White
        Me.lblFRDProtecter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDProtecter.Location = New System.Drawing.Point(8, 110)
        Me.lblFRDProtecter.Name = "lblFRDProtecter"
        Me.lblFRDProtecter.Size = New System.Drawing.Size(226, 16)
        Me.lblFRDProtecter.TabIndex = 45
        Me.lblFRDProtecter.Text = "f) Pension Income Fund"
        '
        'lblFRDBalanced
        '
        Me.lblFRDBalanced.BackColor = System.Drawing.Color.White
        Me.lblFRDBalanced.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDBalanced.Location = New System.Drawing.Point(8, 89)
        Me.lblFRDBalanced.Name = "lblFRDBalanced"
        Me.lblFRDBalanced.Size = New System.Drawing.Size(226, 16)
        Me.lblFRDBalanced.TabIndex = 43
        Me.lblFRDBalanced.Text = "e) Pension Multi Cap Balanced Fund"
        '
        'lblFRDGrowth
        '
        Me.lblFRDGrowth.BackColor = System.Drawing.Color.White
        Me.lblFRDGrowth.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDGrowth.Location = New System.Drawing.Point(8, 5)
        Me.lblFRDGrowth.Name = "lblFRDGrowth"
        Me.lblFRDGrowth.Size = New System.Drawing.Size(226, 16)
        Me.lblFRDGrowth.TabIndex = 35
        Me.lblFRDGrowth.Text = "a) Pension Multi Cap Growth Fund"
        '
        'cmbPODPortfolioStratergy
        '
        Me.cmbPODPortfolioStratergy.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODPortfolioStratergy.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPODPortfolioStratergy.ItemHeight = 13
        Me.cmbPODPortfolioStratergy.Items.AddRange(New Object() {"Trigger", "Fixed"})
        Me.cmbPODPortfolioStratergy.Location = New System.Drawing.Point(168, 136)
        Me.cmbPODPortfolioStratergy.Name = "cmbPODPortfolioStratergy"
        Me.cmbPODPortfolioStratergy.Size = New System.Drawing.Size(174, 21)
        Me.cmbPODPortfolioStratergy.TabIndex = 77
        '
        'lblPODPortfolioStratergy
        '
        Me.lblPODPortfolioStratergy.BackColor = System.Drawing.Color.White
        Me.lblPODPortfolioStratergy.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODPortfolioStratergy.Location = New System.Drawing.Point(8, 138)
        Me.lblPODPortfolioStratergy.Name = "lblPODPortfolioStratergy"
        Me.lblPODPortfolioStratergy.Size = New System.Drawing.Size(152, 16)
        Me.lblPODPortfolioStratergy.TabIndex = 76
        Me.lblPODPortfolioStratergy.Text = "Choice of Portfolio Stratergy"
        '
        'txtPODTermOfIllustration
        '
        Me.txtPODTermOfIllustration.Enabled = False
        Me.txtPODTermOfIllustration.Location = New System.Drawing.Point(424, 88)
        Me.txtPODTermOfIllustration.Name = "txtPODTermOfIllustration"
        Me.txtPODTermOfIllustration.ReadOnly = True
        Me.txtPODTermOfIllustration.Size = New System.Drawing.Size(50, 20)
        Me.txtPODTermOfIllustration.TabIndex = 16
        Me.txtPODTermOfIllustration.TabStop = False
        Me.txtPODTermOfIllustration.Text = ""
        '
        'cmbPODVestingAge
        '
        Me.cmbPODVestingAge.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODVestingAge.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPODVestingAge.ItemHeight = 13
        Me.cmbPODVestingAge.Location = New System.Drawing.Point(414, 65)
        Me.cmbPODVestingAge.Name = "cmbPODVestingAge"
        Me.cmbPODVestingAge.Size = New System.Drawing.Size(62, 21)
        Me.cmbPODVestingAge.TabIndex = 11
        '
        'lblPODVestingAge
        '
        Me.lblPODVestingAge.BackColor = System.Drawing.Color.White
        Me.lblPODVestingAge.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODVestingAge.Location = New System.Drawing.Point(342, 65)
        Me.lblPODVestingAge.Name = "lblPODVestingAge"
        Me.lblPODVestingAge.Size = New System.Drawing.Size(66, 21)
        Me.lblPODVestingAge.TabIndex = 10
        Me.lblPODVestingAge.Text = "Vesting Age"
        '
        'cmbFRDSpouseAge
        '
        Me.cmbFRDSpouseAge.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFRDSpouseAge.Enabled = False
        Me.cmbFRDSpouseAge.Location = New System.Drawing.Point(682, 302)
        Me.cmbFRDSpouseAge.Name = "cmbFRDSpouseAge"
        Me.cmbFRDSpouseAge.Size = New System.Drawing.Size(64, 21)
        Me.cmbFRDSpouseAge.TabIndex = 45
        '
        'cmbFRDFrequencyofPension
        '
        Me.cmbFRDFrequencyofPension.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFRDFrequencyofPension.Items.AddRange(New Object() {"Annual", "Half Yearly", "Quarterly", "Monthly"})
        Me.cmbFRDFrequencyofPension.Location = New System.Drawing.Point(486, 302)
        Me.cmbFRDFrequencyofPension.Name = "cmbFRDFrequencyofPension"
        Me.cmbFRDFrequencyofPension.Size = New System.Drawing.Size(118, 21)
        Me.cmbFRDFrequencyofPension.TabIndex = 43
        '
        'lblFRDSpouseAge
        '
        Me.lblFRDSpouseAge.BackColor = System.Drawing.Color.White
        Me.lblFRDSpouseAge.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDSpouseAge.Location = New System.Drawing.Point(610, 302)
        Me.lblFRDSpouseAge.Name = "lblFRDSpouseAge"
        Me.lblFRDSpouseAge.Size = New System.Drawing.Size(66, 20)
        Me.lblFRDSpouseAge.TabIndex = 44
        Me.lblFRDSpouseAge.Text = "Spouse Age"
        '
        'lblFRDFrequencyofPension
        '
        Me.lblFRDFrequencyofPension.BackColor = System.Drawing.Color.White
        Me.lblFRDFrequencyofPension.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDFrequencyofPension.Location = New System.Drawing.Point(366, 302)
        Me.lblFRDFrequencyofPension.Name = "lblFRDFrequencyofPension"
        Me.lblFRDFrequencyofPension.Size = New System.Drawing.Size(116, 20)
        Me.lblFRDFrequencyofPension.TabIndex = 42
        Me.lblFRDFrequencyofPension.Text = "Frequency of Pension"
        '
        'cmbFRDAnnuityLifeGuarented
        '
        Me.cmbFRDAnnuityLifeGuarented.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFRDAnnuityLifeGuarented.Enabled = False
        Me.cmbFRDAnnuityLifeGuarented.Items.AddRange(New Object() {"5", "10", "15"})
        Me.cmbFRDAnnuityLifeGuarented.Location = New System.Drawing.Point(682, 278)
        Me.cmbFRDAnnuityLifeGuarented.Name = "cmbFRDAnnuityLifeGuarented"
        Me.cmbFRDAnnuityLifeGuarented.Size = New System.Drawing.Size(64, 21)
        Me.cmbFRDAnnuityLifeGuarented.TabIndex = 41
        '
        'optFRDAnnuityLifeGuarented
        '
        Me.optFRDAnnuityLifeGuarented.Location = New System.Drawing.Point(366, 278)
        Me.optFRDAnnuityLifeGuarented.Name = "optFRDAnnuityLifeGuarented"
        Me.optFRDAnnuityLifeGuarented.Size = New System.Drawing.Size(314, 18)
        Me.optFRDAnnuityLifeGuarented.TabIndex = 40
        Me.optFRDAnnuityLifeGuarented.Text = "Life Annuity Guarenteed for 5 years, 10 Years or 15 Years"
        '
        'optFRDAnnuityJointWoRPP
        '
        Me.optFRDAnnuityJointWoRPP.Location = New System.Drawing.Point(366, 260)
        Me.optFRDAnnuityJointWoRPP.Name = "optFRDAnnuityJointWoRPP"
        Me.optFRDAnnuityJointWoRPP.Size = New System.Drawing.Size(314, 16)
        Me.optFRDAnnuityJointWoRPP.TabIndex = 39
        Me.optFRDAnnuityJointWoRPP.Text = "Joint Life, Last Survivor without Return of Purchase Price"
        '
        'optFRDAnnuityJointWRPP
        '
        Me.optFRDAnnuityJointWRPP.Location = New System.Drawing.Point(366, 242)
        Me.optFRDAnnuityJointWRPP.Name = "optFRDAnnuityJointWRPP"
        Me.optFRDAnnuityJointWRPP.Size = New System.Drawing.Size(314, 16)
        Me.optFRDAnnuityJointWRPP.TabIndex = 38
        Me.optFRDAnnuityJointWRPP.Text = "Joint Life, Last Survivor with Return of Purchase Price"
        '
        'optFRDAnnuityLifeWRPP
        '
        Me.optFRDAnnuityLifeWRPP.Location = New System.Drawing.Point(366, 224)
        Me.optFRDAnnuityLifeWRPP.Name = "optFRDAnnuityLifeWRPP"
        Me.optFRDAnnuityLifeWRPP.Size = New System.Drawing.Size(314, 16)
        Me.optFRDAnnuityLifeWRPP.TabIndex = 37
        Me.optFRDAnnuityLifeWRPP.Text = "Life Annuity with Return of Purchase Price"
        '
        'optFRDAnnuityLifeWoRPP
        '
        Me.optFRDAnnuityLifeWoRPP.Checked = True
        Me.optFRDAnnuityLifeWoRPP.Location = New System.Drawing.Point(366, 206)
        Me.optFRDAnnuityLifeWoRPP.Name = "optFRDAnnuityLifeWoRPP"
        Me.optFRDAnnuityLifeWoRPP.Size = New System.Drawing.Size(314, 16)
        Me.optFRDAnnuityLifeWoRPP.TabIndex = 36
        Me.optFRDAnnuityLifeWoRPP.TabStop = True
        Me.optFRDAnnuityLifeWoRPP.Text = "Life Annuity"
        '
        'lblFRDinfo2
        '
        Me.lblFRDinfo2.BackColor = System.Drawing.Color.White
        Me.lblFRDinfo2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDinfo2.Location = New System.Drawing.Point(366, 186)
        Me.lblFRDinfo2.Name = "lblFRDinfo2"
        Me.lblFRDinfo2.Size = New System.Drawing.Size(198, 16)
        Me.lblFRDinfo2.TabIndex = 35
        Me.lblFRDinfo2.Text = "Annuity"
        '
        'cmbLAPayModeFPD
        '
        Me.cmbLAPayModeFPD.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAPayModeFPD.Location = New System.Drawing.Point(494, 465)
        Me.cmbLAPayModeFPD.Name = "cmbLAPayModeFPD"
        Me.cmbLAPayModeFPD.Size = New System.Drawing.Size(100, 21)
        Me.cmbLAPayModeFPD.TabIndex = 66
        '
        'lblPayModefpd
        '
        Me.lblPayModefpd.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblPayModefpd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPayModefpd.Location = New System.Drawing.Point(322, 467)
        Me.lblPayModefpd.Name = "lblPayModefpd"
        Me.lblPayModefpd.Size = New System.Drawing.Size(166, 14)
        Me.lblPayModefpd.TabIndex = 65
        Me.lblPayModefpd.Text = "Mode of First Premium Payment"
        '
        'txtLACollectedFirstPremium
        '
        Me.txtLACollectedFirstPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtLACollectedFirstPremium.Location = New System.Drawing.Point(216, 465)
        Me.txtLACollectedFirstPremium.MaxLength = 10
        Me.txtLACollectedFirstPremium.Name = "txtLACollectedFirstPremium"
        Me.txtLACollectedFirstPremium.Size = New System.Drawing.Size(98, 20)
        Me.txtLACollectedFirstPremium.TabIndex = 64
        Me.TotalFPD = ""
        '
        'lblLACollectedFirstPremium
        '
        Me.lblLACollectedFirstPremium.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLACollectedFirstPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLACollectedFirstPremium.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblLACollectedFirstPremium.Location = New System.Drawing.Point(84, 461)
        Me.lblLACollectedFirstPremium.Name = "lblLACollectedFirstPremium"
        Me.lblLACollectedFirstPremium.Size = New System.Drawing.Size(126, 26)
        Me.lblLACollectedFirstPremium.TabIndex = 63
        Me.lblLACollectedFirstPremium.Text = "Collected Product First Premium Deposit"
        '
        'chkLAEBIProofProvided
        '
        Me.chkLAEBIProofProvided.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkLAEBIProofProvided.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLAEBIProofProvided.Location = New System.Drawing.Point(596, 437)
        Me.chkLAEBIProofProvided.Name = "chkLAEBIProofProvided"
        Me.chkLAEBIProofProvided.Size = New System.Drawing.Size(164, 16)
        Me.chkLAEBIProofProvided.TabIndex = 67
        Me.chkLAEBIProofProvided.Text = "Signed BI Provided"
        '
        'btnDelete
        '
        Me.btnDelete.BackColor = System.Drawing.Color.Gray
        Me.btnDelete.Location = New System.Drawing.Point(6, 467)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(66, 22)
        Me.btnDelete.TabIndex = 70
        Me.btnDelete.Text = "Delete"
        '
        'cmbLAIncomeProof
        '
        Me.cmbLAIncomeProof.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAIncomeProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLAIncomeProof.ItemHeight = 13
        Me.cmbLAIncomeProof.Items.AddRange(New Object() {"Yes", "No"})
        Me.cmbLAIncomeProof.Location = New System.Drawing.Point(78, 437)
        Me.cmbLAIncomeProof.Name = "cmbLAIncomeProof"
        Me.cmbLAIncomeProof.Size = New System.Drawing.Size(162, 21)
        Me.cmbLAIncomeProof.TabIndex = 58
        '
        'lblLAIncomeProof
        '
        Me.lblLAIncomeProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAIncomeProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAIncomeProof.Location = New System.Drawing.Point(6, 439)
        Me.lblLAIncomeProof.Name = "lblLAIncomeProof"
        Me.lblLAIncomeProof.Size = New System.Drawing.Size(72, 21)
        Me.lblLAIncomeProof.TabIndex = 57
        Me.lblLAIncomeProof.Text = "Income Proof"
        '
        'txtLAMICRCode
        '
        Me.txtLAMICRCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLAMICRCode.Location = New System.Drawing.Point(406, 441)
        Me.txtLAMICRCode.MaxLength = 9
        Me.txtLAMICRCode.Name = "txtLAMICRCode"
        Me.txtLAMICRCode.Size = New System.Drawing.Size(77, 20)
        Me.txtLAMICRCode.TabIndex = 60
        Me.MicrCode = ""
        '
        'txtLAPinCode
        '
        Me.txtLAPinCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLAPinCode.Location = New System.Drawing.Point(546, 441)
        Me.txtLAPinCode.MaxLength = 6
        Me.txtLAPinCode.Name = "txtLAPinCode"
        Me.txtLAPinCode.Size = New System.Drawing.Size(46, 20)
        Me.txtLAPinCode.TabIndex = 62
        Me.PinCode = ""
        '
        'cmbLAIdentityProof
        '
        Me.cmbLAIdentityProof.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAIdentityProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLAIdentityProof.ItemHeight = 13
        Me.cmbLAIdentityProof.Items.AddRange(New Object() {"Yes", "No"})
        Me.cmbLAIdentityProof.Location = New System.Drawing.Point(532, 415)
        Me.cmbLAIdentityProof.Name = "cmbLAIdentityProof"
        Me.cmbLAIdentityProof.Size = New System.Drawing.Size(224, 21)
        Me.cmbLAIdentityProof.TabIndex = 56
        '
        'cmbLAAddressProof
        '
        Me.cmbLAAddressProof.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAAddressProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLAAddressProof.ItemHeight = 13
        Me.cmbLAAddressProof.Items.AddRange(New Object() {"Yes", "No"})
        Me.cmbLAAddressProof.Location = New System.Drawing.Point(288, 415)
        Me.cmbLAAddressProof.Name = "cmbLAAddressProof"
        Me.cmbLAAddressProof.Size = New System.Drawing.Size(170, 21)
        Me.cmbLAAddressProof.TabIndex = 54
        '
        'txtLAApplicationNo
        '
        Me.txtLAApplicationNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLAApplicationNo.Location = New System.Drawing.Point(110, 415)
        Me.txtLAApplicationNo.MaxLength = 15
        Me.txtLAApplicationNo.Name = "txtLAApplicationNo"
        Me.txtLAApplicationNo.Size = New System.Drawing.Size(68, 20)
        Me.txtLAApplicationNo.TabIndex = 52
        Me.AppNo = ""
        '
        'chkLANomProposerAppointee
        '
        Me.chkLANomProposerAppointee.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkLANomProposerAppointee.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLANomProposerAppointee.Location = New System.Drawing.Point(596, 475)
        Me.chkLANomProposerAppointee.Name = "chkLANomProposerAppointee"
        Me.chkLANomProposerAppointee.Size = New System.Drawing.Size(164, 14)
        Me.chkLANomProposerAppointee.TabIndex = 69
        Me.chkLANomProposerAppointee.Text = "Nom / Proposer / Appointee"
        '
        'chkLAHtWt
        '
        Me.chkLAHtWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkLAHtWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLAHtWt.Location = New System.Drawing.Point(596, 457)
        Me.chkLAHtWt.Name = "chkLAHtWt"
        Me.chkLAHtWt.Size = New System.Drawing.Size(164, 12)
        Me.chkLAHtWt.TabIndex = 68
        Me.chkLAHtWt.Text = "Ht / Wt & Med Qs Answered"
        '
        'lblLAMICRCode
        '
        Me.lblLAMICRCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAMICRCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAMICRCode.Location = New System.Drawing.Point(242, 441)
        Me.lblLAMICRCode.Name = "lblLAMICRCode"
        Me.lblLAMICRCode.Size = New System.Drawing.Size(162, 20)
        Me.lblLAMICRCode.TabIndex = 59
        Me.lblLAMICRCode.Text = "MICR Code from ECS Mandate"
        '
        'lblLAPinCode
        '
        Me.lblLAPinCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAPinCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAPinCode.Location = New System.Drawing.Point(492, 441)
        Me.lblLAPinCode.Name = "lblLAPinCode"
        Me.lblLAPinCode.Size = New System.Drawing.Size(52, 20)
        Me.lblLAPinCode.TabIndex = 61
        Me.lblLAPinCode.Text = "Pin Code"
        '
        'lblLAIdentityProof
        '
        Me.lblLAIdentityProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAIdentityProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAIdentityProof.Location = New System.Drawing.Point(462, 417)
        Me.lblLAIdentityProof.Name = "lblLAIdentityProof"
        Me.lblLAIdentityProof.Size = New System.Drawing.Size(72, 14)
        Me.lblLAIdentityProof.TabIndex = 55
        Me.lblLAIdentityProof.Text = "Identity Proof"
        '
        'lblLAAddressProof
        '
        Me.lblLAAddressProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAAddressProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAAddressProof.Location = New System.Drawing.Point(180, 419)
        Me.lblLAAddressProof.Name = "lblLAAddressProof"
        Me.lblLAAddressProof.Size = New System.Drawing.Size(110, 14)
        Me.lblLAAddressProof.TabIndex = 53
        Me.lblLAAddressProof.Text = "Address/Photo Proof"
        '
        'lblLAApplicationNo
        '
        Me.lblLAApplicationNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAApplicationNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAApplicationNo.Location = New System.Drawing.Point(6, 417)
        Me.lblLAApplicationNo.Name = "lblLAApplicationNo"
        Me.lblLAApplicationNo.Size = New System.Drawing.Size(110, 14)
        Me.lblLAApplicationNo.TabIndex = 51
        Me.lblLAApplicationNo.Text = "Application Form No."
        '
        'lblLAMain
        '
        Me.lblLAMain.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAMain.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAMain.Location = New System.Drawing.Point(0, 400)
        Me.lblLAMain.Name = "lblLAMain"
        Me.lblLAMain.Size = New System.Drawing.Size(760, 96)
        Me.lblLAMain.TabIndex = 50
        Me.lblLAMain.Text = "Please Enter Additional Fields for Login Assistant (To be filled up by Advisors/F" & _
            "SCs/UMs)"
        '
        'btnTopUp
        '
        Me.btnTopUp.BackColor = System.Drawing.Color.Gray
        Me.btnTopUp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTopUp.Location = New System.Drawing.Point(48, 376)
        Me.btnTopUp.Name = "btnTopUp"
        Me.btnTopUp.Size = New System.Drawing.Size(122, 23)
        Me.btnTopUp.TabIndex = 48
        Me.btnTopUp.Text = "Top Up"
        Me.btnTopUp.Visible = False
        '
        'lblFRDinfo1
        '
        Me.lblFRDinfo1.BackColor = System.Drawing.Color.White
        Me.lblFRDinfo1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDinfo1.Location = New System.Drawing.Point(8, 184)
        Me.lblFRDinfo1.Name = "lblFRDinfo1"
        Me.lblFRDinfo1.Size = New System.Drawing.Size(198, 16)
        Me.lblFRDinfo1.TabIndex = 75
        Me.lblFRDinfo1.Text = "Fund Allocation"
        '
        'lblFRDMain
        '
        Me.lblFRDMain.BackColor = System.Drawing.Color.White
        Me.lblFRDMain.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDMain.Location = New System.Drawing.Point(6, 160)
        Me.lblFRDMain.Name = "lblFRDMain"
        Me.lblFRDMain.Size = New System.Drawing.Size(754, 16)
        Me.lblFRDMain.TabIndex = 19
        Me.lblFRDMain.Text = "Please Enter Fund Details"
        '
        'btnGenerateEBI
        '
        Me.btnGenerateEBI.BackColor = System.Drawing.Color.Gray
        Me.btnGenerateEBI.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGenerateEBI.Location = New System.Drawing.Point(352, 376)
        Me.btnGenerateEBI.Name = "btnGenerateEBI"
        Me.btnGenerateEBI.Size = New System.Drawing.Size(140, 23)
        Me.btnGenerateEBI.TabIndex = 49
        Me.btnGenerateEBI.Text = "Generate EBI"
        '
        'btnGenerateQPE
        '
        Me.btnGenerateQPE.BackColor = System.Drawing.Color.Gray
        Me.btnGenerateQPE.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGenerateQPE.Location = New System.Drawing.Point(200, 375)
        Me.btnGenerateQPE.Name = "btnGenerateQPE"
        Me.btnGenerateQPE.Size = New System.Drawing.Size(144, 23)
        Me.btnGenerateQPE.TabIndex = 46
        Me.btnGenerateQPE.Text = "Generate InstaQuote"
        '
        'txtPODTotalFirstPremium
        '
        Me.txtPODTotalFirstPremium.Enabled = False
        Me.txtPODTotalFirstPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPODTotalFirstPremium.Location = New System.Drawing.Point(384, 114)
        Me.txtPODTotalFirstPremium.MaxLength = 10
        Me.txtPODTotalFirstPremium.Name = "txtPODTotalFirstPremium"
        Me.txtPODTotalFirstPremium.ReadOnly = True
        Me.txtPODTotalFirstPremium.Size = New System.Drawing.Size(92, 20)
        Me.txtPODTotalFirstPremium.TabIndex = 18
        Me.txtPODTotalFirstPremium.TabStop = False
        Me.txtPODTotalFirstPremium.Text = "0"
        '
        'lblPODTotalFirstPremium
        '
        Me.lblPODTotalFirstPremium.BackColor = System.Drawing.Color.White
        Me.lblPODTotalFirstPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODTotalFirstPremium.Location = New System.Drawing.Point(272, 114)
        Me.lblPODTotalFirstPremium.Name = "lblPODTotalFirstPremium"
        Me.lblPODTotalFirstPremium.Size = New System.Drawing.Size(107, 20)
        Me.lblPODTotalFirstPremium.TabIndex = 17
        Me.lblPODTotalFirstPremium.Text = "Total First Premium"
        '
        'lblPODECSCity
        '
        Me.lblPODECSCity.BackColor = System.Drawing.Color.White
        Me.lblPODECSCity.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODECSCity.Location = New System.Drawing.Point(250, 38)
        Me.lblPODECSCity.Name = "lblPODECSCity"
        Me.lblPODECSCity.Size = New System.Drawing.Size(51, 22)
        Me.lblPODECSCity.TabIndex = 4
        Me.lblPODECSCity.Text = "ECS City"
        Me.lblPODECSCity.Visible = False
        '
        'cmbPODECSCity
        '
        Me.cmbPODECSCity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODECSCity.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPODECSCity.ItemHeight = 13
        Me.cmbPODECSCity.Location = New System.Drawing.Point(306, 39)
        Me.cmbPODECSCity.Name = "cmbPODECSCity"
        Me.cmbPODECSCity.Size = New System.Drawing.Size(170, 21)
        Me.cmbPODECSCity.TabIndex = 5
        Me.cmbPODECSCity.Visible = False
        '
        'txtPODAnnualPremium
        '
        Me.txtPODAnnualPremium.Enabled = False
        Me.txtPODAnnualPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPODAnnualPremium.Location = New System.Drawing.Point(101, 114)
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
        Me.cmbPODPaymentMode.Location = New System.Drawing.Point(101, 39)
        Me.cmbPODPaymentMode.Name = "cmbPODPaymentMode"
        Me.cmbPODPaymentMode.Size = New System.Drawing.Size(140, 21)
        Me.cmbPODPaymentMode.TabIndex = 3
        '
        'txtPODModalPremium
        '
        Me.txtPODModalPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPODModalPremium.Location = New System.Drawing.Point(102, 65)
        Me.txtPODModalPremium.MaxLength = 10
        Me.txtPODModalPremium.Name = "txtPODModalPremium"
        Me.txtPODModalPremium.Size = New System.Drawing.Size(90, 20)
        Me.txtPODModalPremium.TabIndex = 7
        Me.txtPODModalPremium.Text = "0"
        '
        'lblPODInfo
        '
        Me.lblPODInfo.BackColor = System.Drawing.Color.White
        Me.lblPODInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODInfo.Location = New System.Drawing.Point(6, 91)
        Me.lblPODInfo.Name = "lblPODInfo"
        Me.lblPODInfo.Size = New System.Drawing.Size(262, 20)
        Me.lblPODInfo.TabIndex = 12
        Me.lblPODInfo.Text = "Indicate this Amount as ""Premium"" on App form"
        '
        'lblPODAnnualPremium
        '
        Me.lblPODAnnualPremium.BackColor = System.Drawing.Color.White
        Me.lblPODAnnualPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODAnnualPremium.Location = New System.Drawing.Point(6, 114)
        Me.lblPODAnnualPremium.Name = "lblPODAnnualPremium"
        Me.lblPODAnnualPremium.Size = New System.Drawing.Size(89, 20)
        Me.lblPODAnnualPremium.TabIndex = 13
        Me.lblPODAnnualPremium.Text = "Annual Premium"
        '
        'lblPODTermofIllustration
        '
        Me.lblPODTermofIllustration.BackColor = System.Drawing.Color.White
        Me.lblPODTermofIllustration.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODTermofIllustration.Location = New System.Drawing.Point(342, 91)
        Me.lblPODTermofIllustration.Name = "lblPODTermofIllustration"
        Me.lblPODTermofIllustration.Size = New System.Drawing.Size(76, 20)
        Me.lblPODTermofIllustration.TabIndex = 15
        Me.lblPODTermofIllustration.Text = "Term of Policy"
        '
        'lblPODModalPremium
        '
        Me.lblPODModalPremium.BackColor = System.Drawing.Color.White
        Me.lblPODModalPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODModalPremium.Location = New System.Drawing.Point(6, 65)
        Me.lblPODModalPremium.Name = "lblPODModalPremium"
        Me.lblPODModalPremium.Size = New System.Drawing.Size(89, 21)
        Me.lblPODModalPremium.TabIndex = 6
        Me.lblPODModalPremium.Text = "Modal Premium"
        '
        'lblPODPaymentMode
        '
        Me.lblPODPaymentMode.BackColor = System.Drawing.Color.White
        Me.lblPODPaymentMode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODPaymentMode.Location = New System.Drawing.Point(6, 38)
        Me.lblPODPaymentMode.Name = "lblPODPaymentMode"
        Me.lblPODPaymentMode.Size = New System.Drawing.Size(89, 22)
        Me.lblPODPaymentMode.TabIndex = 2
        Me.lblPODPaymentMode.Text = "Payment Mode"
        '
        'lblInfo
        '
        Me.lblInfo.BackColor = System.Drawing.Color.White
        Me.lblInfo.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfo.Location = New System.Drawing.Point(5, 11)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(754, 20)
        Me.lblInfo.TabIndex = 0
        Me.lblInfo.Text = "Please Enter Product Details                                                               OBTERO Talnerix  Elite Pension II  (U65)"
        Me.lblInfo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkFRDRGF
        '
        Me.chkFRDRGF.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.25!, System.Drawing.FontStyle.Bold)
        Me.chkFRDRGF.Location = New System.Drawing.Point(8, 200)
        Me.chkFRDRGF.Name = "chkFRDRGF"
        Me.chkFRDRGF.Size = New System.Drawing.Size(292, 18)
        Me.chkFRDRGF.TabIndex = 20
        Me.chkFRDRGF.Text = "Pension Return Guarantee Fund*"
        '
        'EllitePension2
        '
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.GPPLP)
        Me.Name = "EllitePension2"
        Me.Size = New System.Drawing.Size(764, 496)
        Me.GPPLP.ResumeLayout(False)
        Me.pnlFundAllocation.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region

End Class
