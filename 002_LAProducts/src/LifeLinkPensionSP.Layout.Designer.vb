Option Strict Off
Option Explicit On
Partial Public Class LifeLinkPensionSP
    Inherits LAProducts.Product

#Region " Windows Form Designer generated code "

    'Required by the Windows Form Designer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.GPPLP = New System.Windows.Forms.GroupBox
        Me.cmbSalesChannel = New System.Windows.Forms.ComboBox
        Me.txtVestingAge = New System.Windows.Forms.TextBox
        Me.txtPODSumAssured = New System.Windows.Forms.TextBox
        Me.lblPODSumAssured = New System.Windows.Forms.Label
        Me.cmbPODTermofIllustration = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmbPODPortfolioStratergy = New System.Windows.Forms.ComboBox
        Me.lblPODPortfolioStratergy = New System.Windows.Forms.Label
        Me.txtFRDFlexiBal = New System.Windows.Forms.TextBox
        Me.txtFRDOpportunity = New System.Windows.Forms.TextBox
        Me.txtFRDBlueChip = New System.Windows.Forms.TextBox
        Me.lblFRDFlexiBal = New System.Windows.Forms.Label
        Me.lblFRDOpportunity = New System.Windows.Forms.Label
        Me.lblFRDBlueChip = New System.Windows.Forms.Label
        Me.txtPODTermOfIllustration = New System.Windows.Forms.TextBox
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
        Me.btnTopUp = New System.Windows.Forms.Button
        Me.txtFRDMoneyMarket = New System.Windows.Forms.TextBox
        Me.txtFRDIncome = New System.Windows.Forms.TextBox
        Me.txtFRDMulticapBal = New System.Windows.Forms.TextBox
        Me.txtFRDMulticapGrowth = New System.Windows.Forms.TextBox
        Me.lblFRDMoneyMarket = New System.Windows.Forms.Label
        Me.lblFRDIncome = New System.Windows.Forms.Label
        Me.lblFRDMulticapBal = New System.Windows.Forms.Label
        Me.lblFRDMulticapGrowth = New System.Windows.Forms.Label
        Me.lblFRDinfo1 = New System.Windows.Forms.Label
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
        Me.lblPODTermofIllustration = New System.Windows.Forms.Label
        Me.lblPODModalPremium = New System.Windows.Forms.Label
        Me.lblPODPaymentMode = New System.Windows.Forms.Label
        Me.lblPODInfoMain = New System.Windows.Forms.Label
        Me.lblInfo = New System.Windows.Forms.Label
        Me.chkFRDRGF = New System.Windows.Forms.CheckBox
        Me.GPPLP.SuspendLayout()
        Me.SuspendLayout()
        '
        'GPPLP
        '
        Me.GPPLP.Controls.Add(Me.cmbSalesChannel)
        Me.GPPLP.Controls.Add(Me.txtVestingAge)
        Me.GPPLP.Controls.Add(Me.txtPODSumAssured)
        Me.GPPLP.Controls.Add(Me.lblPODSumAssured)
        Me.GPPLP.Controls.Add(Me.cmbPODTermofIllustration)
        Me.GPPLP.Controls.Add(Me.Label1)
        Me.GPPLP.Controls.Add(Me.cmbPODPortfolioStratergy)
        Me.GPPLP.Controls.Add(Me.lblPODPortfolioStratergy)
        Me.GPPLP.Controls.Add(Me.txtFRDFlexiBal)
        Me.GPPLP.Controls.Add(Me.txtFRDOpportunity)
        Me.GPPLP.Controls.Add(Me.txtFRDBlueChip)
        Me.GPPLP.Controls.Add(Me.lblFRDFlexiBal)
        Me.GPPLP.Controls.Add(Me.lblFRDOpportunity)
        Me.GPPLP.Controls.Add(Me.lblFRDBlueChip)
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
        Me.GPPLP.Controls.Add(Me.txtFRDMoneyMarket)
        Me.GPPLP.Controls.Add(Me.txtFRDIncome)
        Me.GPPLP.Controls.Add(Me.txtFRDMulticapBal)
        Me.GPPLP.Controls.Add(Me.txtFRDMulticapGrowth)
        Me.GPPLP.Controls.Add(Me.lblFRDMoneyMarket)
        Me.GPPLP.Controls.Add(Me.lblFRDIncome)
        Me.GPPLP.Controls.Add(Me.lblFRDMulticapBal)
        Me.GPPLP.Controls.Add(Me.lblFRDMulticapGrowth)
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
        Me.GPPLP.Controls.Add(Me.lblPODInfoMain)
        Me.GPPLP.Controls.Add(Me.lblInfo)
        Me.GPPLP.Controls.Add(Me.chkFRDRGF)
        Me.GPPLP.Location = New System.Drawing.Point(0, 0)
        Me.GPPLP.Name = "GPPLP"
        Me.GPPLP.Size = New System.Drawing.Size(764, 494)
        Me.GPPLP.TabIndex = 1
        Me.GPPLP.TabStop = False
        '
        'cmbSalesChannel
        '
        Me.cmbSalesChannel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSalesChannel.Items.AddRange(New Object() {"Proprietary", "Agency", "CA Broker & Others"})
        Me.cmbSalesChannel.Location = New System.Drawing.Point(600, 46)
        Me.cmbSalesChannel.Name = "cmbSalesChannel"
        Me.cmbSalesChannel.Size = New System.Drawing.Size(144, 21)
        Me.cmbSalesChannel.TabIndex = 7
        '
        'txtVestingAge
        '
        Me.txtVestingAge.Enabled = False
        Me.txtVestingAge.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVestingAge.Location = New System.Drawing.Point(600, intMaxAge)
        Me.txtVestingAge.MaxLength = 10
        Me.txtVestingAge.Name = "txtVestingAge"
        Me.txtVestingAge.ReadOnly = True
        Me.txtVestingAge.Size = New System.Drawing.Size(74, 20)
        Me.txtVestingAge.TabIndex = 13
        Me.txtVestingAge.TabStop = False
        Me.txtVestingAge.Text = "0"
        '
        'txtPODSumAssured
        '
        Me.txtPODSumAssured.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPODSumAssured.Location = New System.Drawing.Point(432, 120)
        Me.txtPODSumAssured.MaxLength = 9
        Me.txtPODSumAssured.Name = "txtPODSumAssured"
        Me.txtPODSumAssured.Size = New System.Drawing.Size(92, 20)
        Me.txtPODSumAssured.TabIndex = 18
        Me.txtPODSumAssured.Text = "0"
        Me.txtPODSumAssured.Visible = False
        Me.txtPODSumAssured.WordWrap = False
        '
        'lblPODSumAssured
        '
        Me.lblPODSumAssured.BackColor = System.Drawing.Color.White
        Me.lblPODSumAssured.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODSumAssured.Location = New System.Drawing.Point(352, 120)
        Me.lblPODSumAssured.Name = "lblPODSumAssured"
        Me.lblPODSumAssured.Size = New System.Drawing.Size(74, 20)
        Me.lblPODSumAssured.TabIndex = 17
        Me.lblPODSumAssured.Text = "Sum Assured"
        Me.lblPODSumAssured.Visible = False
        '
        'cmbPODTermofIllustration
        '
        Me.cmbPODTermofIllustration.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODTermofIllustration.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPODTermofIllustration.ItemHeight = 13
        Me.cmbPODTermofIllustration.Location = New System.Drawing.Point(368, intMaxAge)
        Me.cmbPODTermofIllustration.Name = "cmbPODTermofIllustration"
        Me.cmbPODTermofIllustration.Size = New System.Drawing.Size(71, 21)
        Me.cmbPODTermofIllustration.TabIndex = 11
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.White
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(264, intMaxAge)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(99, 20)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Term of Illustration"
        '
        'cmbPODPortfolioStratergy
        '
        Me.cmbPODPortfolioStratergy.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODPortfolioStratergy.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPODPortfolioStratergy.ItemHeight = 13
        Me.cmbPODPortfolioStratergy.Items.AddRange(New Object() {"Trigger", "Fixed"})
        Me.cmbPODPortfolioStratergy.Location = New System.Drawing.Point(160, 118)
        Me.cmbPODPortfolioStratergy.Name = "cmbPODPortfolioStratergy"
        Me.cmbPODPortfolioStratergy.Size = New System.Drawing.Size(174, 21)
        Me.cmbPODPortfolioStratergy.TabIndex = 20
        '
        'lblPODPortfolioStratergy
        '
        Me.lblPODPortfolioStratergy.BackColor = System.Drawing.Color.White
        Me.lblPODPortfolioStratergy.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODPortfolioStratergy.Location = New System.Drawing.Point(8, 122)
        Me.lblPODPortfolioStratergy.Name = "lblPODPortfolioStratergy"
        Me.lblPODPortfolioStratergy.Size = New System.Drawing.Size(152, 16)
        Me.lblPODPortfolioStratergy.TabIndex = 19
        Me.lblPODPortfolioStratergy.Text = "Choice of Portfolio Stratergy"
        Me.lblPODPortfolioStratergy.Visible = False
        '
        'txtFRDFlexiBal
        '
        Me.txtFRDFlexiBal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDFlexiBal.Location = New System.Drawing.Point(240, 284)
        Me.txtFRDFlexiBal.MaxLength = 3
        Me.txtFRDFlexiBal.Name = "txtFRDFlexiBal"
        Me.txtFRDFlexiBal.Size = New System.Drawing.Size(50, 20)
        Me.txtFRDFlexiBal.TabIndex = 28
        Me.txtFRDFlexiBal.Text = "0"
        Me.txtFRDFlexiBal.Visible = False
        '
        'txtFRDOpportunity
        '
        Me.txtFRDOpportunity.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDOpportunity.Location = New System.Drawing.Point(240, 262)
        Me.txtFRDOpportunity.MaxLength = 3
        Me.txtFRDOpportunity.Name = "txtFRDOpportunity"
        Me.txtFRDOpportunity.Size = New System.Drawing.Size(50, 20)
        Me.txtFRDOpportunity.TabIndex = 26
        Me.txtFRDOpportunity.Text = "0"
        Me.txtFRDOpportunity.Visible = False
        '
        'txtFRDBlueChip
        '
        Me.txtFRDBlueChip.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDBlueChip.Location = New System.Drawing.Point(240, 242)
        Me.txtFRDBlueChip.MaxLength = 3
        Me.txtFRDBlueChip.Name = "txtFRDBlueChip"
        Me.txtFRDBlueChip.Size = New System.Drawing.Size(50, 20)
        Me.txtFRDBlueChip.TabIndex = 24
        Me.txtFRDBlueChip.Text = "0"
        Me.txtFRDBlueChip.Visible = False
        '
        'lblFRDFlexiBal
        '
        Me.lblFRDFlexiBal.BackColor = System.Drawing.Color.White
        Me.lblFRDFlexiBal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDFlexiBal.Location = New System.Drawing.Point(8, 286)
        Me.lblFRDFlexiBal.Name = "lblFRDFlexiBal"
        Me.lblFRDFlexiBal.Size = New System.Drawing.Size(226, 16)
        Me.lblFRDFlexiBal.TabIndex = 27
        Me.lblFRDFlexiBal.Text = "d) Pension Dynamic P/E Fund"
        Me.lblFRDFlexiBal.Visible = False
        '
        'lblFRDOpportunity
        '
        Me.lblFRDOpportunity.BackColor = System.Drawing.Color.White
        Me.lblFRDOpportunity.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDOpportunity.Location = New System.Drawing.Point(8, 264)
        Me.lblFRDOpportunity.Name = "lblFRDOpportunity"
        Me.lblFRDOpportunity.Size = New System.Drawing.Size(226, 16)
        Me.lblFRDOpportunity.TabIndex = 25
        Me.lblFRDOpportunity.Text = "c) Pension Opportunities Fund"
        Me.lblFRDOpportunity.Visible = False
        '
        'lblFRDBlueChip
        '
        Me.lblFRDBlueChip.BackColor = System.Drawing.Color.White
        Me.lblFRDBlueChip.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDBlueChip.Location = New System.Drawing.Point(8, 244)
        Me.lblFRDBlueChip.Name = "lblFRDBlueChip"
        Me.lblFRDBlueChip.Size = New System.Drawing.Size(226, 16)
        Me.lblFRDBlueChip.TabIndex = 23
        Me.lblFRDBlueChip.Text = "b) Pension Bluechip Fund"
        Me.lblFRDBlueChip.Visible = False
        '
        'txtPODTermOfIllustration
        '
        Me.txtPODTermOfIllustration.Enabled = False
        Me.txtPODTermOfIllustration.Location = New System.Drawing.Point(704, 136)
        Me.txtPODTermOfIllustration.Name = "txtPODTermOfIllustration"
        Me.txtPODTermOfIllustration.ReadOnly = True
        Me.txtPODTermOfIllustration.Size = New System.Drawing.Size(50, 20)
        Me.txtPODTermOfIllustration.TabIndex = 16
        Me.txtPODTermOfIllustration.TabStop = False
        Me.txtPODTermOfIllustration.Text = ""
        Me.txtPODTermOfIllustration.Visible = False
        '
        'cmbPODVestingAge
        '
        Me.cmbPODVestingAge.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODVestingAge.Enabled = False
        Me.cmbPODVestingAge.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPODVestingAge.ItemHeight = 13
        Me.cmbPODVestingAge.Location = New System.Drawing.Point(688, 138)
        Me.cmbPODVestingAge.Name = "cmbPODVestingAge"
        Me.cmbPODVestingAge.Size = New System.Drawing.Size(62, 21)
        Me.cmbPODVestingAge.TabIndex = 8
        Me.cmbPODVestingAge.Visible = False
        '
        'lblPODVestingAge
        '
        Me.lblPODVestingAge.BackColor = System.Drawing.Color.White
        Me.lblPODVestingAge.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODVestingAge.Location = New System.Drawing.Point(520, intMaxAge)
        Me.lblPODVestingAge.Name = "lblPODVestingAge"
        Me.lblPODVestingAge.Size = New System.Drawing.Size(66, 21)
        Me.lblPODVestingAge.TabIndex = 12
        Me.lblPODVestingAge.Text = "Vesting Age"
        '
        'cmbFRDSpouseAge
        '
        Me.cmbFRDSpouseAge.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFRDSpouseAge.Enabled = False
        Me.cmbFRDSpouseAge.Location = New System.Drawing.Point(680, 302)
        Me.cmbFRDSpouseAge.Name = "cmbFRDSpouseAge"
        Me.cmbFRDSpouseAge.Size = New System.Drawing.Size(64, 21)
        Me.cmbFRDSpouseAge.TabIndex = 45
        '
        'cmbFRDFrequencyofPension
        '
        Me.cmbFRDFrequencyofPension.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFRDFrequencyofPension.Items.AddRange(New Object() {"Annual", "Half Yearly", "Quarterly", "Monthly"})
        Me.cmbFRDFrequencyofPension.Location = New System.Drawing.Point(488, 302)
        Me.cmbFRDFrequencyofPension.Name = "cmbFRDFrequencyofPension"
        Me.cmbFRDFrequencyofPension.Size = New System.Drawing.Size(118, 21)
        Me.cmbFRDFrequencyofPension.TabIndex = 43
        '
        'lblFRDSpouseAge
        '
        Me.lblFRDSpouseAge.BackColor = System.Drawing.Color.White
        Me.lblFRDSpouseAge.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDSpouseAge.Location = New System.Drawing.Point(608, 302)
        Me.lblFRDSpouseAge.Name = "lblFRDSpouseAge"
        Me.lblFRDSpouseAge.Size = New System.Drawing.Size(66, 20)
        Me.lblFRDSpouseAge.TabIndex = 44
        Me.lblFRDSpouseAge.Text = "Spouse Age"
        '
        'lblFRDFrequencyofPension
        '
        Me.lblFRDFrequencyofPension.BackColor = System.Drawing.Color.White
        Me.lblFRDFrequencyofPension.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDFrequencyofPension.Location = New System.Drawing.Point(368, 302)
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
        Me.cmbFRDAnnuityLifeGuarented.Location = New System.Drawing.Point(680, 278)
        Me.cmbFRDAnnuityLifeGuarented.Name = "cmbFRDAnnuityLifeGuarented"
        Me.cmbFRDAnnuityLifeGuarented.Size = New System.Drawing.Size(64, 21)
        Me.cmbFRDAnnuityLifeGuarented.TabIndex = 41
        '
        'optFRDAnnuityLifeGuarented
        '
        Me.optFRDAnnuityLifeGuarented.Location = New System.Drawing.Point(368, 278)
        Me.optFRDAnnuityLifeGuarented.Name = "optFRDAnnuityLifeGuarented"
        Me.optFRDAnnuityLifeGuarented.Size = New System.Drawing.Size(314, 18)
        Me.optFRDAnnuityLifeGuarented.TabIndex = 40
        Me.optFRDAnnuityLifeGuarented.Text = "Life Annuity Guarenteed for 5 years, 10 Years or 15 Years"
        '
        'optFRDAnnuityJointWoRPP
        '
        Me.optFRDAnnuityJointWoRPP.Location = New System.Drawing.Point(368, 260)
        Me.optFRDAnnuityJointWoRPP.Name = "optFRDAnnuityJointWoRPP"
        Me.optFRDAnnuityJointWoRPP.Size = New System.Drawing.Size(314, 16)
        Me.optFRDAnnuityJointWoRPP.TabIndex = 39
        Me.optFRDAnnuityJointWoRPP.Text = "Joint Life, Last Survivor without Return of Purchase Price"
        '
        'optFRDAnnuityJointWRPP
        '
        Me.optFRDAnnuityJointWRPP.Location = New System.Drawing.Point(368, 242)
        Me.optFRDAnnuityJointWRPP.Name = "optFRDAnnuityJointWRPP"
        Me.optFRDAnnuityJointWRPP.Size = New System.Drawing.Size(314, 16)
        Me.optFRDAnnuityJointWRPP.TabIndex = 38
        Me.optFRDAnnuityJointWRPP.Text = "Joint Life, Last Survivor with Return of Purchase Price"
        '
        'optFRDAnnuityLifeWRPP
        '
        Me.optFRDAnnuityLifeWRPP.Location = New System.Drawing.Point(368, 224)
        Me.optFRDAnnuityLifeWRPP.Name = "optFRDAnnuityLifeWRPP"
        Me.optFRDAnnuityLifeWRPP.Size = New System.Drawing.Size(314, 16)
        Me.optFRDAnnuityLifeWRPP.TabIndex = 37
        Me.optFRDAnnuityLifeWRPP.Text = "Life Annuity with Return of Purchase Price"
        '
        'optFRDAnnuityLifeWoRPP
        '
        Me.optFRDAnnuityLifeWoRPP.Checked = True
        Me.optFRDAnnuityLifeWoRPP.Location = New System.Drawing.Point(368, 206)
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
        Me.lblFRDinfo2.Location = New System.Drawing.Point(368, 186)
        Me.lblFRDinfo2.Name = "lblFRDinfo2"
        Me.lblFRDinfo2.Size = New System.Drawing.Size(198, 16)
        Me.lblFRDinfo2.TabIndex = 35
        Me.lblFRDinfo2.Text = "Annuity"
        '
        'cmbLAPayModeFPD
        '
        Me.cmbLAPayModeFPD.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAPayModeFPD.Location = New System.Drawing.Point(496, 465)
        Me.cmbLAPayModeFPD.Name = "cmbLAPayModeFPD"
        Me.cmbLAPayModeFPD.Size = New System.Drawing.Size(100, 21)
        Me.cmbLAPayModeFPD.TabIndex = 66
        '
        'lblPayModefpd
        '
        Me.lblPayModefpd.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblPayModefpd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPayModefpd.Location = New System.Drawing.Point(320, 467)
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
        Me.lblLACollectedFirstPremium.Location = New System.Drawing.Point(intMaxVestingAge, 461)
        Me.lblLACollectedFirstPremium.Name = "lblLACollectedFirstPremium"
        Me.lblLACollectedFirstPremium.Size = New System.Drawing.Size(126, 26)
        Me.lblLACollectedFirstPremium.TabIndex = 63
        Me.lblLACollectedFirstPremium.Text = "Collected Product First Premium Deposit"
        '
        'chkLAEBIProofProvided
        '
        Me.chkLAEBIProofProvided.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkLAEBIProofProvided.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLAEBIProofProvided.Location = New System.Drawing.Point(592, 437)
        Me.chkLAEBIProofProvided.Name = "chkLAEBIProofProvided"
        Me.chkLAEBIProofProvided.Size = New System.Drawing.Size(164, 16)
        Me.chkLAEBIProofProvided.TabIndex = 67
        Me.chkLAEBIProofProvided.Text = "Signed BI Provided"
        '
        'btnDelete
        '
        Me.btnDelete.BackColor = System.Drawing.Color.Gray
        Me.btnDelete.Location = New System.Drawing.Point(8, 467)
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
        Me.cmbLAIncomeProof.Location = New System.Drawing.Point(intMaxVestingAge, 437)
        Me.cmbLAIncomeProof.Name = "cmbLAIncomeProof"
        Me.cmbLAIncomeProof.Size = New System.Drawing.Size(162, 21)
        Me.cmbLAIncomeProof.TabIndex = 58
        '
        'lblLAIncomeProof
        '
        Me.lblLAIncomeProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAIncomeProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAIncomeProof.Location = New System.Drawing.Point(8, 439)
        Me.lblLAIncomeProof.Name = "lblLAIncomeProof"
        Me.lblLAIncomeProof.Size = New System.Drawing.Size(72, 21)
        Me.lblLAIncomeProof.TabIndex = 57
        Me.lblLAIncomeProof.Text = "Income Proof"
        '
        'txtLAMICRCode
        '
        Me.txtLAMICRCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLAMICRCode.Location = New System.Drawing.Point(408, 441)
        Me.txtLAMICRCode.MaxLength = 9
        Me.txtLAMICRCode.Name = "txtLAMICRCode"
        Me.txtLAMICRCode.Size = New System.Drawing.Size(77, 20)
        Me.txtLAMICRCode.TabIndex = 60
        Me.MicrCode = ""
        '
        'txtLAPinCode
        '
        Me.txtLAPinCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLAPinCode.Location = New System.Drawing.Point(544, 441)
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
        Me.cmbLAIdentityProof.Location = New System.Drawing.Point(528, 415)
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
        Me.txtLAApplicationNo.Location = New System.Drawing.Point(112, 415)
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
        Me.chkLANomProposerAppointee.Location = New System.Drawing.Point(592, 475)
        Me.chkLANomProposerAppointee.Name = "chkLANomProposerAppointee"
        Me.chkLANomProposerAppointee.Size = New System.Drawing.Size(164, 14)
        Me.chkLANomProposerAppointee.TabIndex = 69
        Me.chkLANomProposerAppointee.Text = "Nom / Proposer / Appointee"
        '
        'chkLAHtWt
        '
        Me.chkLAHtWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkLAHtWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLAHtWt.Location = New System.Drawing.Point(592, 457)
        Me.chkLAHtWt.Name = "chkLAHtWt"
        Me.chkLAHtWt.Size = New System.Drawing.Size(164, 12)
        Me.chkLAHtWt.TabIndex = 68
        Me.chkLAHtWt.Text = "Ht / Wt & Med Qs Answered"
        '
        'lblLAMICRCode
        '
        Me.lblLAMICRCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAMICRCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAMICRCode.Location = New System.Drawing.Point(240, 441)
        Me.lblLAMICRCode.Name = "lblLAMICRCode"
        Me.lblLAMICRCode.Size = New System.Drawing.Size(162, 20)
        Me.lblLAMICRCode.TabIndex = 59
        Me.lblLAMICRCode.Text = "MICR Code from ECS Mandate"
        '
        'lblLAPinCode
        '
        Me.lblLAPinCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAPinCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAPinCode.Location = New System.Drawing.Point(488, 441)
        Me.lblLAPinCode.Name = "lblLAPinCode"
        Me.lblLAPinCode.Size = New System.Drawing.Size(52, 20)
        Me.lblLAPinCode.TabIndex = 61
        Me.lblLAPinCode.Text = "Pin Code"
        '
        'lblLAIdentityProof
        '
        Me.lblLAIdentityProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAIdentityProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAIdentityProof.Location = New System.Drawing.Point(464, 417)
        Me.lblLAIdentityProof.Name = "lblLAIdentityProof"
        Me.lblLAIdentityProof.Size = New System.Drawing.Size(72, 14)
        Me.lblLAIdentityProof.TabIndex = 55
        Me.lblLAIdentityProof.Text = "Identity Proof"
        '
        'lblLAAddressProof
        '
        Me.lblLAAddressProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAAddressProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAAddressProof.Location = New System.Drawing.Point(176, 419)
        Me.lblLAAddressProof.Name = "lblLAAddressProof"
        Me.lblLAAddressProof.Size = New System.Drawing.Size(110, 14)
        Me.lblLAAddressProof.TabIndex = 53
        Me.lblLAAddressProof.Text = "Address/Photo Proof"
        '
        'lblLAApplicationNo
        '
        Me.lblLAApplicationNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAApplicationNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAApplicationNo.Location = New System.Drawing.Point(8, 417)
        Me.lblLAApplicationNo.Name = "lblLAApplicationNo"
        Me.lblLAApplicationNo.Size = New System.Drawing.Size(110, 14)
        Me.lblLAApplicationNo.TabIndex = 51
        Me.lblLAApplicationNo.Text = "Application Form No."
        '
        'lblLAMain
        '
        Me.lblLAMain.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAMain.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAMain.Location = New System.Drawing.Point(8, 394)
        Me.lblLAMain.Name = "lblLAMain"
        Me.lblLAMain.Size = New System.Drawing.Size(758, 98)
        Me.lblLAMain.TabIndex = 50
        Me.lblLAMain.Text = "Please Enter Additional Fields for Login Assistant (To be filled up by Advisors/FS" & _
        "Cs/UMs)"
        '
        'btnTopUp
        '
        Me.btnTopUp.BackColor = System.Drawing.Color.Gray
        Me.btnTopUp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTopUp.Location = New System.Drawing.Point(184, 368)
        Me.btnTopUp.Name = "btnTopUp"
        Me.btnTopUp.Size = New System.Drawing.Size(122, 23)
        Me.btnTopUp.TabIndex = 48
        Me.btnTopUp.Text = "Top Up"
        Me.btnTopUp.Visible = False
        '
        'txtFRDMoneyMarket
        '
        Me.txtFRDMoneyMarket.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDMoneyMarket.Location = New System.Drawing.Point(240, 346)
        Me.txtFRDMoneyMarket.MaxLength = 3
        Me.txtFRDMoneyMarket.Name = "txtFRDMoneyMarket"
        Me.txtFRDMoneyMarket.Size = New System.Drawing.Size(50, 20)
        Me.txtFRDMoneyMarket.TabIndex = 34
        Me.txtFRDMoneyMarket.Text = "0"
        Me.txtFRDMoneyMarket.Visible = False
        '
        'txtFRDIncome
        '
        Me.txtFRDIncome.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDIncome.Location = New System.Drawing.Point(240, 326)
        Me.txtFRDIncome.MaxLength = 3
        Me.txtFRDIncome.Name = "txtFRDIncome"
        Me.txtFRDIncome.Size = New System.Drawing.Size(50, 20)
        Me.txtFRDIncome.TabIndex = 32
        Me.txtFRDIncome.Text = "0"
        Me.txtFRDIncome.Visible = False
        '
        'txtFRDMulticapBal
        '
        Me.txtFRDMulticapBal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDMulticapBal.Location = New System.Drawing.Point(240, 304)
        Me.txtFRDMulticapBal.MaxLength = 3
        Me.txtFRDMulticapBal.Name = "txtFRDMulticapBal"
        Me.txtFRDMulticapBal.Size = New System.Drawing.Size(50, 20)
        Me.txtFRDMulticapBal.TabIndex = 30
        Me.txtFRDMulticapBal.Text = "0"
        Me.txtFRDMulticapBal.Visible = False
        '
        'txtFRDMulticapGrowth
        '
        Me.txtFRDMulticapGrowth.Enabled = False
        Me.txtFRDMulticapGrowth.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDMulticapGrowth.Location = New System.Drawing.Point(240, 220)
        Me.txtFRDMulticapGrowth.MaxLength = 3
        Me.txtFRDMulticapGrowth.Name = "txtFRDMulticapGrowth"
        Me.txtFRDMulticapGrowth.Size = New System.Drawing.Size(50, 20)
        Me.txtFRDMulticapGrowth.TabIndex = 22
        Me.txtFRDMulticapGrowth.Text = "0"
        '
        'lblFRDMoneyMarket
        '
        Me.lblFRDMoneyMarket.BackColor = System.Drawing.Color.White
        Me.lblFRDMoneyMarket.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDMoneyMarket.Location = New System.Drawing.Point(8, 348)
        Me.lblFRDMoneyMarket.Name = "lblFRDMoneyMarket"
        Me.lblFRDMoneyMarket.Size = New System.Drawing.Size(226, 16)
        Me.lblFRDMoneyMarket.TabIndex = 33
        Me.lblFRDMoneyMarket.Text = "g) Pension Money Market Fund"
        Me.lblFRDMoneyMarket.Visible = False
        '
        'lblFRDIncome
        '
        Me.lblFRDIncome.BackColor = System.Drawing.Color.White
        Me.lblFRDIncome.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDIncome.Location = New System.Drawing.Point(8, 328)
        Me.lblFRDIncome.Name = "lblFRDIncome"
        Me.lblFRDIncome.Size = New System.Drawing.Size(226, 16)
        Me.lblFRDIncome.TabIndex = 31
        Me.lblFRDIncome.Text = "f) Pension Income Fund"
        Me.lblFRDIncome.Visible = False
        '
        'lblFRDMulticapBal
        '
        Me.lblFRDMulticapBal.BackColor = System.Drawing.Color.White
        Me.lblFRDMulticapBal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDMulticapBal.Location = New System.Drawing.Point(8, 306)
        Me.lblFRDMulticapBal.Name = "lblFRDMulticapBal"
        Me.lblFRDMulticapBal.Size = New System.Drawing.Size(226, 16)
        Me.lblFRDMulticapBal.TabIndex = 29
        Me.lblFRDMulticapBal.Text = "e) Pension Multi Cap Balanced Fund"
        Me.lblFRDMulticapBal.Visible = False
        '
        'lblFRDMulticapGrowth
        '
        Me.lblFRDMulticapGrowth.BackColor = System.Drawing.Color.White
        Me.lblFRDMulticapGrowth.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDMulticapGrowth.Location = New System.Drawing.Point(8, 222)
        Me.lblFRDMulticapGrowth.Name = "lblFRDMulticapGrowth"
        Me.lblFRDMulticapGrowth.Size = New System.Drawing.Size(226, 16)
        Me.lblFRDMulticapGrowth.TabIndex = 21
        Me.lblFRDMulticapGrowth.Text = "Pension Return Guarantee Fund"
        '
        'lblFRDinfo1
        '
        Me.lblFRDinfo1.BackColor = System.Drawing.Color.White
        Me.lblFRDinfo1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDinfo1.Location = New System.Drawing.Point(8, 182)
        Me.lblFRDinfo1.Name = "lblFRDinfo1"
        Me.lblFRDinfo1.Size = New System.Drawing.Size(198, 16)
        Me.lblFRDinfo1.TabIndex = 75
        Me.lblFRDinfo1.Text = "Fund Allocation"
        '
        'lblFRDMain
        '
        Me.lblFRDMain.BackColor = System.Drawing.Color.White
        Me.lblFRDMain.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDMain.Location = New System.Drawing.Point(8, 154)
        Me.lblFRDMain.Name = "lblFRDMain"
        Me.lblFRDMain.Size = New System.Drawing.Size(754, 16)
        Me.lblFRDMain.TabIndex = 19
        Me.lblFRDMain.Text = "Please Enter Fund Details"
        '
        'btnGenerateEBI
        '
        Me.btnGenerateEBI.BackColor = System.Drawing.Color.Gray
        Me.btnGenerateEBI.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGenerateEBI.Location = New System.Drawing.Point(472, 368)
        Me.btnGenerateEBI.Name = "btnGenerateEBI"
        Me.btnGenerateEBI.Size = New System.Drawing.Size(140, 23)
        Me.btnGenerateEBI.TabIndex = 49
        Me.btnGenerateEBI.Text = "Generate EBI"
        '
        'btnGenerateQPE
        '
        Me.btnGenerateQPE.BackColor = System.Drawing.Color.Gray
        Me.btnGenerateQPE.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGenerateQPE.Location = New System.Drawing.Point(312, 368)
        Me.btnGenerateQPE.Name = "btnGenerateQPE"
        Me.btnGenerateQPE.Size = New System.Drawing.Size(144, 23)
        Me.btnGenerateQPE.TabIndex = 46
        Me.btnGenerateQPE.Text = "Generate InstaQuote"
        '
        'txtPODTotalFirstPremium
        '
        Me.txtPODTotalFirstPremium.Enabled = False
        Me.txtPODTotalFirstPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPODTotalFirstPremium.Location = New System.Drawing.Point(376, 94)
        Me.txtPODTotalFirstPremium.MaxLength = 10
        Me.txtPODTotalFirstPremium.Name = "txtPODTotalFirstPremium"
        Me.txtPODTotalFirstPremium.ReadOnly = True
        Me.txtPODTotalFirstPremium.Size = New System.Drawing.Size(intMaxVestingAge, 20)
        Me.txtPODTotalFirstPremium.TabIndex = 16
        Me.txtPODTotalFirstPremium.TabStop = False
        Me.txtPODTotalFirstPremium.Text = "0"
        '
        'lblPODTotalFirstPremium
        '
        Me.lblPODTotalFirstPremium.BackColor = System.Drawing.Color.White
        Me.lblPODTotalFirstPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODTotalFirstPremium.Location = New System.Drawing.Point(264, 94)
        Me.lblPODTotalFirstPremium.Name = "lblPODTotalFirstPremium"
        Me.lblPODTotalFirstPremium.Size = New System.Drawing.Size(107, 20)
        Me.lblPODTotalFirstPremium.TabIndex = 15
        Me.lblPODTotalFirstPremium.Text = "Total First Premium"
        '
        'lblPODECSCity
        '
        Me.lblPODECSCity.BackColor = System.Drawing.Color.White
        Me.lblPODECSCity.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODECSCity.Location = New System.Drawing.Point(264, 46)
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
        Me.cmbPODECSCity.Location = New System.Drawing.Point(320, 48)
        Me.cmbPODECSCity.Name = "cmbPODECSCity"
        Me.cmbPODECSCity.Size = New System.Drawing.Size(170, 21)
        Me.cmbPODECSCity.TabIndex = 5
        Me.cmbPODECSCity.Visible = False
        '
        'txtPODAnnualPremium
        '
        Me.txtPODAnnualPremium.Enabled = False
        Me.txtPODAnnualPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPODAnnualPremium.Location = New System.Drawing.Point(600, 94)
        Me.txtPODAnnualPremium.MaxLength = 10
        Me.txtPODAnnualPremium.Name = "txtPODAnnualPremium"
        Me.txtPODAnnualPremium.ReadOnly = True
        Me.txtPODAnnualPremium.Size = New System.Drawing.Size(92, 20)
        Me.txtPODAnnualPremium.TabIndex = 22
        Me.txtPODAnnualPremium.TabStop = False
        Me.txtPODAnnualPremium.Text = "0"
        '
        'cmbPODPaymentMode
        '
        Me.cmbPODPaymentMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODPaymentMode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPODPaymentMode.ItemHeight = 13
        Me.cmbPODPaymentMode.Location = New System.Drawing.Point(104, 48)
        Me.cmbPODPaymentMode.Name = "cmbPODPaymentMode"
        Me.cmbPODPaymentMode.Size = New System.Drawing.Size(140, 21)
        Me.cmbPODPaymentMode.TabIndex = 3
        Me.cmbPODPaymentMode.Visible = False
        '
        'txtPODModalPremium
        '
        Me.txtPODModalPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPODModalPremium.Location = New System.Drawing.Point(104, intMaxAge)
        Me.txtPODModalPremium.MaxLength = 8
        Me.txtPODModalPremium.Name = "txtPODModalPremium"
        Me.txtPODModalPremium.Size = New System.Drawing.Size(90, 20)
        Me.txtPODModalPremium.TabIndex = 9
        Me.txtPODModalPremium.Text = "200000"
        '
        'lblPODInfo
        '
        Me.lblPODInfo.BackColor = System.Drawing.Color.White
        Me.lblPODInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODInfo.Location = New System.Drawing.Point(8, 94)
        Me.lblPODInfo.Name = "lblPODInfo"
        Me.lblPODInfo.Size = New System.Drawing.Size(250, 20)
        Me.lblPODInfo.TabIndex = 14
        Me.lblPODInfo.Text = "Indicate this Amount as ""Premium"" on App form"
        '
        'lblPODAnnualPremium
        '
        Me.lblPODAnnualPremium.BackColor = System.Drawing.Color.White
        Me.lblPODAnnualPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODAnnualPremium.Location = New System.Drawing.Point(496, 94)
        Me.lblPODAnnualPremium.Name = "lblPODAnnualPremium"
        Me.lblPODAnnualPremium.Size = New System.Drawing.Size(90, 20)
        Me.lblPODAnnualPremium.TabIndex = 21
        Me.lblPODAnnualPremium.Text = "Annual Premium"
        '
        'lblPODTermofIllustration
        '
        Me.lblPODTermofIllustration.BackColor = System.Drawing.Color.White
        Me.lblPODTermofIllustration.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODTermofIllustration.Location = New System.Drawing.Point(504, 48)
        Me.lblPODTermofIllustration.Name = "lblPODTermofIllustration"
        Me.lblPODTermofIllustration.Size = New System.Drawing.Size(intMaxVestingAge, 20)
        Me.lblPODTermofIllustration.TabIndex = 6
        Me.lblPODTermofIllustration.Text = "Sales Channel"
        '
        'lblPODModalPremium
        '
        Me.lblPODModalPremium.BackColor = System.Drawing.Color.White
        Me.lblPODModalPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODModalPremium.Location = New System.Drawing.Point(8, intMaxAge)
        Me.lblPODModalPremium.Name = "lblPODModalPremium"
        Me.lblPODModalPremium.Size = New System.Drawing.Size(89, 21)
        Me.lblPODModalPremium.TabIndex = 8
        Me.lblPODModalPremium.Text = "Modal Premium"
        '
        'lblPODPaymentMode
        '
        Me.lblPODPaymentMode.BackColor = System.Drawing.Color.White
        Me.lblPODPaymentMode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODPaymentMode.Location = New System.Drawing.Point(8, 46)
        Me.lblPODPaymentMode.Name = "lblPODPaymentMode"
        Me.lblPODPaymentMode.Size = New System.Drawing.Size(89, 22)
        Me.lblPODPaymentMode.TabIndex = 2
        Me.lblPODPaymentMode.Text = "Payment Mode"
        Me.lblPODPaymentMode.Visible = False
        '
        'lblPODInfoMain
        '
        Me.lblPODInfoMain.BackColor = System.Drawing.Color.White
        Me.lblPODInfoMain.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODInfoMain.Location = New System.Drawing.Point(8, 26)
        Me.lblPODInfoMain.Name = "lblPODInfoMain"
        Me.lblPODInfoMain.Size = New System.Drawing.Size(754, 16)
        Me.lblPODInfoMain.TabIndex = 1
        Me.lblPODInfoMain.Text = "Please Enter Product Details"
        Me.lblPODInfoMain.Visible = False
        '
        'lblInfo
        '
        Me.lblInfo.BackColor = System.Drawing.Color.White
        Me.lblInfo.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfo.Location = New System.Drawing.Point(8, 11)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(754, 20)
        Me.lblInfo.TabIndex = 0
        Me.lblInfo.Text = "OBTERO Talnerix LifeLink Pension  SP (U81)"
        Me.lblInfo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkFRDRGF
        '
        Me.chkFRDRGF.Checked = True
        Me.chkFRDRGF.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkFRDRGF.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.25!, System.Drawing.FontStyle.Bold)
        Me.chkFRDRGF.Location = New System.Drawing.Point(8, 200)
        Me.chkFRDRGF.Name = "chkFRDRGF"
        Me.chkFRDRGF.Size = New System.Drawing.Size(292, 18)
        Me.chkFRDRGF.TabIndex = 20
        Me.chkFRDRGF.Text = "Pension Return Guarantee Fund*"
        Me.chkFRDRGF.Visible = False
        '
        'LifeLinkPensionSP
        '
        Me.Controls.Add(Me.GPPLP)
        Me.Name = "LifeLinkPensionSP"
        Me.Size = New System.Drawing.Size(776, 504)
        Me.GPPLP.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
