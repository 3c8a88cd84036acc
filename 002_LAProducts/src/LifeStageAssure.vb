Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports Microsoft.Office.Interop

Partial Public Class LifeStageAssure
    Inherits Product

#Region " Windows Form Designer generated code "

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.GPLSRP = New System.Windows.Forms.GroupBox
        Me.cmbPODPPT = New System.Windows.Forms.ComboBox
        Me.lblPPT = New System.Windows.Forms.Label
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
        Me.lblFRDinfo1 = New System.Windows.Forms.Label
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
        Me.txtPODSumAssured = New System.Windows.Forms.TextBox
        Me.txtPODAnnualPremium = New System.Windows.Forms.TextBox
        Me.cmbPODTermofIllustration = New System.Windows.Forms.ComboBox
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
        Me.GPLSRP.SuspendLayout()
        Me.pnlFundAllocation.SuspendLayout()
        Me.SuspendLayout()
        '
        'GPLSRP
        '
        Me.GPLSRP.Controls.Add(Me.cmbPODPPT)
        Me.GPLSRP.Controls.Add(Me.lblPPT)
        Me.GPLSRP.Controls.Add(Me.pnlFundAllocation)
        Me.GPLSRP.Controls.Add(Me.cmbLAPayModeFPD)
        Me.GPLSRP.Controls.Add(Me.lblPayModefpd)
        Me.GPLSRP.Controls.Add(Me.txtLACollectedFirstPremium)
        Me.GPLSRP.Controls.Add(Me.lblLACollectedFirstPremium)
        Me.GPLSRP.Controls.Add(Me.chkLAEBIProofProvided)
        Me.GPLSRP.Controls.Add(Me.btnDelete)
        Me.GPLSRP.Controls.Add(Me.cmbLAIncomeProof)
        Me.GPLSRP.Controls.Add(Me.lblLAIncomeProof)
        Me.GPLSRP.Controls.Add(Me.txtLAMICRCode)
        Me.GPLSRP.Controls.Add(Me.txtLAPinCode)
        Me.GPLSRP.Controls.Add(Me.cmbLAIdentityProof)
        Me.GPLSRP.Controls.Add(Me.cmbLAAddressProof)
        Me.GPLSRP.Controls.Add(Me.txtLAApplicationNo)
        Me.GPLSRP.Controls.Add(Me.chkLANomProposerAppointee)
        Me.GPLSRP.Controls.Add(Me.chkLAHtWt)
        Me.GPLSRP.Controls.Add(Me.lblLAMICRCode)
        Me.GPLSRP.Controls.Add(Me.lblLAPinCode)
        Me.GPLSRP.Controls.Add(Me.lblLAIdentityProof)
        Me.GPLSRP.Controls.Add(Me.lblLAAddressProof)
        Me.GPLSRP.Controls.Add(Me.lblLAApplicationNo)
        Me.GPLSRP.Controls.Add(Me.lblLAMain)
        Me.GPLSRP.Controls.Add(Me.cmbPODPortfolioStratergy)
        Me.GPLSRP.Controls.Add(Me.lblPODPortfolioStratergy)
        Me.GPLSRP.Controls.Add(Me.lblFRDMain)
        Me.GPLSRP.Controls.Add(Me.btnGenerateEBI)
        Me.GPLSRP.Controls.Add(Me.btnGenerateQPE)
        Me.GPLSRP.Controls.Add(Me.txtPODTotalFirstPremium)
        Me.GPLSRP.Controls.Add(Me.lblPODTotalFirstPremium)
        Me.GPLSRP.Controls.Add(Me.lblPODECSCity)
        Me.GPLSRP.Controls.Add(Me.cmbPODECSCity)
        Me.GPLSRP.Controls.Add(Me.txtPODSumAssured)
        Me.GPLSRP.Controls.Add(Me.txtPODAnnualPremium)
        Me.GPLSRP.Controls.Add(Me.cmbPODTermofIllustration)
        Me.GPLSRP.Controls.Add(Me.cmbPODPaymentMode)
        Me.GPLSRP.Controls.Add(Me.txtPODModalPremium)
        Me.GPLSRP.Controls.Add(Me.lblPODInfo)
        Me.GPLSRP.Controls.Add(Me.lblPODSumAssured)
        Me.GPLSRP.Controls.Add(Me.lblPODAnnualPremium)
        Me.GPLSRP.Controls.Add(Me.lblPODTermofIllustration)
        Me.GPLSRP.Controls.Add(Me.lblPODModalPremium)
        Me.GPLSRP.Controls.Add(Me.lblPODPaymentMode)
        Me.GPLSRP.Controls.Add(Me.lblPODInfoMain)
        Me.GPLSRP.Controls.Add(Me.lblInfo)
        Me.GPLSRP.Location = New System.Drawing.Point(0, -4)
        Me.GPLSRP.Name = "GPLSRP"
        Me.GPLSRP.Size = New System.Drawing.Size(764, 496)
        Me.GPLSRP.TabIndex = 1
        Me.GPLSRP.TabStop = False
        '
        'cmbPODPPT
        '
        Me.cmbPODPPT.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODPPT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPODPPT.ItemHeight = 13
        Me.cmbPODPPT.Location = New System.Drawing.Point(642, 118)
        Me.cmbPODPPT.Name = "cmbPODPPT"
        Me.cmbPODPPT.Size = New System.Drawing.Size(71, 21)
        Me.cmbPODPPT.TabIndex = 20
        '
        'lblPPT
        '
        Me.lblPPT.BackColor = System.Drawing.Color.White
        Me.lblPPT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPPT.Location = New System.Drawing.Point(502, 118)
        Me.lblPPT.Name = "lblPPT"
        Me.lblPPT.Size = New System.Drawing.Size(136, 30)
        Me.lblPPT.TabIndex = 19
        Me.lblPPT.Text = "Cover Continuance option availed after (years)"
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
        Me.pnlFundAllocation.Controls.Add(Me.lblFRDinfo1)
        Me.pnlFundAllocation.Location = New System.Drawing.Point(6, 172)
        Me.pnlFundAllocation.Name = "pnlFundAllocation"
        Me.pnlFundAllocation.Size = New System.Drawing.Size(324, 180)
        Me.pnlFundAllocation.TabIndex = 22
        '
        'txtFRDFlexiBal
        '
        Me.txtFRDFlexiBal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDFlexiBal.Location = New System.Drawing.Point(248, 88)
        Me.txtFRDFlexiBal.MaxLength = 3
        Me.txtFRDFlexiBal.Name = "txtFRDFlexiBal"
        Me.txtFRDFlexiBal.Size = New System.Drawing.Size(58, 20)
        Me.txtFRDFlexiBal.TabIndex = 8
        Me.txtFRDFlexiBal.Text = "0"
        '
        'txtFRDRICH
        '
        Me.txtFRDRICH.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRICH.Location = New System.Drawing.Point(248, 66)
        Me.txtFRDRICH.MaxLength = 3
        Me.txtFRDRICH.Name = "txtFRDRICH"
        Me.txtFRDRICH.Size = New System.Drawing.Size(58, 20)
        Me.txtFRDRICH.TabIndex = 6
        Me.txtFRDRICH.Text = "0"
        '
        'txtFRDMultiplier
        '
        Me.txtFRDMultiplier.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDMultiplier.Location = New System.Drawing.Point(248, 44)
        Me.txtFRDMultiplier.MaxLength = 3
        Me.txtFRDMultiplier.Name = "txtFRDMultiplier"
        Me.txtFRDMultiplier.Size = New System.Drawing.Size(58, 20)
        Me.txtFRDMultiplier.TabIndex = 4
        Me.txtFRDMultiplier.Text = "0"
        '
        'lblFRDFlexiBal
        '
        Me.lblFRDFlexiBal.BackColor = System.Drawing.Color.White
        Me.lblFRDFlexiBal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDFlexiBal.Location = New System.Drawing.Point(8, 90)
        Me.lblFRDFlexiBal.Name = "lblFRDFlexiBal"
        Me.lblFRDFlexiBal.Size = New System.Drawing.Size(238, 18)
        Me.lblFRDFlexiBal.TabIndex = 7
        Me.lblFRDFlexiBal.Text = "d) Flexi Balanced IV"
        '
        'lblFRDRICH
        '
        Me.lblFRDRICH.BackColor = System.Drawing.Color.White
        Me.lblFRDRICH.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDRICH.Location = New System.Drawing.Point(8, 68)
        Me.lblFRDRICH.Name = "lblFRDRICH"
        Me.lblFRDRICH.Size = New System.Drawing.Size(238, 18)
        Me.lblFRDRICH.TabIndex = 5
        Me.lblFRDRICH.Text = "c) R.I.C.H. IV"
        '
        'lblFRDMultiplier
        '
        Me.lblFRDMultiplier.BackColor = System.Drawing.Color.White
        Me.lblFRDMultiplier.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDMultiplier.Location = New System.Drawing.Point(8, 46)
        Me.lblFRDMultiplier.Name = "lblFRDMultiplier"
        Me.lblFRDMultiplier.Size = New System.Drawing.Size(238, 18)
        Me.lblFRDMultiplier.TabIndex = 3
        Me.lblFRDMultiplier.Text = "b) Multiplier IV"
        '
        'txtFRDPreserver
        '
        Me.txtFRDPreserver.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDPreserver.Location = New System.Drawing.Point(248, 154)
        Me.txtFRDPreserver.MaxLength = 3
        Me.txtFRDPreserver.Name = "txtFRDPreserver"
        Me.txtFRDPreserver.Size = New System.Drawing.Size(58, 20)
        Me.txtFRDPreserver.TabIndex = 14
        Me.txtFRDPreserver.Text = "0"
        '
        'txtFRDProtecter
        '
        Me.txtFRDProtecter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDProtecter.Location = New System.Drawing.Point(248, 132)
        Me.txtFRDProtecter.MaxLength = 3
        Me.txtFRDProtecter.Name = "txtFRDProtecter"
        Me.txtFRDProtecter.Size = New System.Drawing.Size(58, 20)
        Me.txtFRDProtecter.TabIndex = 12
        Me.txtFRDProtecter.Text = "0"
        '
        'txtFRDBalance
        '
        Me.txtFRDBalance.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDBalance.Location = New System.Drawing.Point(248, 110)
        Me.txtFRDBalance.MaxLength = 3
        Me.txtFRDBalance.Name = "txtFRDBalance"
        Me.txtFRDBalance.Size = New System.Drawing.Size(58, 20)
        Me.txtFRDBalance.TabIndex = 10
        Me.txtFRDBalance.Text = "0"
        '
        'txtFRDGrowth
        '
        Me.txtFRDGrowth.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDGrowth.Location = New System.Drawing.Point(248, 22)
        Me.txtFRDGrowth.MaxLength = 3
        Me.txtFRDGrowth.Name = "txtFRDGrowth"
        Me.txtFRDGrowth.Size = New System.Drawing.Size(58, 20)
        Me.txtFRDGrowth.TabIndex = 2
        Me.txtFRDGrowth.Text = "0"
        '
        'lblFRDPreserver
        '
        Me.lblFRDPreserver.BackColor = System.Drawing.Color.White
        Me.lblFRDPreserver.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDPreserver.Location = New System.Drawing.Point(8, 156)
        Me.lblFRDPreserver.Name = "lblFRDPreserver"
        Me.lblFRDPreserver.Size = New System.Drawing.Size(238, 16)
        Me.lblFRDPreserver.TabIndex = 13
        Me.lblFRDPreserver.Text = "g) Preserver IV"
        '
        'lblFRDProtecter
        '
        Me.lblFRDProtecter.BackColor = System.Drawing.Color.White
        Me.lblFRDProtecter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDProtecter.Location = New System.Drawing.Point(8, 134)
        Me.lblFRDProtecter.Name = "lblFRDProtecter"
        Me.lblFRDProtecter.Size = New System.Drawing.Size(238, 18)
        Me.lblFRDProtecter.TabIndex = 11
        Me.lblFRDProtecter.Text = "f) Protector IV"
        '
        'lblFRDBalanced
        '
        Me.lblFRDBalanced.BackColor = System.Drawing.Color.White
        Me.lblFRDBalanced.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDBalanced.Location = New System.Drawing.Point(8, 112)
        Me.lblFRDBalanced.Name = "lblFRDBalanced"
        Me.lblFRDBalanced.Size = New System.Drawing.Size(236, 16)
        Me.lblFRDBalanced.TabIndex = 9
        Me.lblFRDBalanced.Text = "e) Balancer IV"
        '
        'lblFRDGrowth
        '
        Me.lblFRDGrowth.BackColor = System.Drawing.Color.White
        Me.lblFRDGrowth.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDGrowth.Location = New System.Drawing.Point(8, 24)
        Me.lblFRDGrowth.Name = "lblFRDGrowth"
        Me.lblFRDGrowth.Size = New System.Drawing.Size(238, 16)
        Me.lblFRDGrowth.TabIndex = 0
        Me.lblFRDGrowth.Text = "a) Flexi Growth IV"
        '
        'lblFRDinfo1
        '
        Me.lblFRDinfo1.BackColor = System.Drawing.Color.White
        Me.lblFRDinfo1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDinfo1.Location = New System.Drawing.Point(8, 4)
        Me.lblFRDinfo1.Name = "lblFRDinfo1"
        Me.lblFRDinfo1.Size = New System.Drawing.Size(198, 16)
        Me.lblFRDinfo1.TabIndex = 1
        Me.lblFRDinfo1.Text = "Fund Allocation"
        '
        'cmbLAPayModeFPD
        '
        Me.cmbLAPayModeFPD.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAPayModeFPD.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cmbLAPayModeFPD.Location = New System.Drawing.Point(494, 464)
        Me.cmbLAPayModeFPD.Name = "cmbLAPayModeFPD"
        Me.cmbLAPayModeFPD.Size = New System.Drawing.Size(100, 21)
        Me.cmbLAPayModeFPD.TabIndex = 58
        '
        'lblPayModefpd
        '
        Me.lblPayModefpd.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblPayModefpd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPayModefpd.Location = New System.Drawing.Point(322, 468)
        Me.lblPayModefpd.Name = "lblPayModefpd"
        Me.lblPayModefpd.Size = New System.Drawing.Size(166, 14)
        Me.lblPayModefpd.TabIndex = 57
        Me.lblPayModefpd.Text = "Mode of First Premium Payment"
        '
        'txtLACollectedFirstPremium
        '
        Me.txtLACollectedFirstPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtLACollectedFirstPremium.Location = New System.Drawing.Point(220, 464)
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
        Me.lblLACollectedFirstPremium.Location = New System.Drawing.Point(88, 462)
        Me.lblLACollectedFirstPremium.Name = "lblLACollectedFirstPremium"
        Me.lblLACollectedFirstPremium.Size = New System.Drawing.Size(126, 26)
        Me.lblLACollectedFirstPremium.TabIndex = 55
        Me.lblLACollectedFirstPremium.Text = "Collected Product First Premium Deposit"
        '
        'chkLAEBIProofProvided
        '
        Me.chkLAEBIProofProvided.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkLAEBIProofProvided.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLAEBIProofProvided.Location = New System.Drawing.Point(595, 436)
        Me.chkLAEBIProofProvided.Name = "chkLAEBIProofProvided"
        Me.chkLAEBIProofProvided.Size = New System.Drawing.Size(164, 16)
        Me.chkLAEBIProofProvided.TabIndex = 59
        Me.chkLAEBIProofProvided.Text = "Signed BI Provided"
        '
        'btnDelete
        '
        Me.btnDelete.BackColor = System.Drawing.Color.Gray
        Me.btnDelete.Location = New System.Drawing.Point(8, 464)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(72, 22)
        Me.btnDelete.TabIndex = 62
        Me.btnDelete.Text = "Delete"
        '
        'cmbLAIncomeProof
        '
        Me.cmbLAIncomeProof.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAIncomeProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLAIncomeProof.ItemHeight = 13
        Me.cmbLAIncomeProof.Items.AddRange(New Object() {"Yes", "No"})
        Me.cmbLAIncomeProof.Location = New System.Drawing.Point(80, 438)
        Me.cmbLAIncomeProof.Name = "cmbLAIncomeProof"
        Me.cmbLAIncomeProof.Size = New System.Drawing.Size(160, 21)
        Me.cmbLAIncomeProof.TabIndex = 50
        '
        'lblLAIncomeProof
        '
        Me.lblLAIncomeProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAIncomeProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAIncomeProof.Location = New System.Drawing.Point(8, 442)
        Me.lblLAIncomeProof.Name = "lblLAIncomeProof"
        Me.lblLAIncomeProof.Size = New System.Drawing.Size(72, 14)
        Me.lblLAIncomeProof.TabIndex = 49
        Me.lblLAIncomeProof.Text = "Income Proof"
        '
        'txtLAMICRCode
        '
        Me.txtLAMICRCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLAMICRCode.Location = New System.Drawing.Point(406, 440)
        Me.txtLAMICRCode.MaxLength = 9
        Me.txtLAMICRCode.Name = "txtLAMICRCode"
        Me.txtLAMICRCode.Size = New System.Drawing.Size(77, 20)
        Me.txtLAMICRCode.TabIndex = 52
        Me.MicrCode = ""
        '
        'txtLAPinCode
        '
        Me.txtLAPinCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLAPinCode.Location = New System.Drawing.Point(546, 440)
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
        Me.cmbLAIdentityProof.Location = New System.Drawing.Point(532, 414)
        Me.cmbLAIdentityProof.Name = "cmbLAIdentityProof"
        Me.cmbLAIdentityProof.Size = New System.Drawing.Size(222, 21)
        Me.cmbLAIdentityProof.TabIndex = 48
        '
        'cmbLAAddressProof
        '
        Me.cmbLAAddressProof.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAAddressProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLAAddressProof.ItemHeight = 13
        Me.cmbLAAddressProof.Items.AddRange(New Object() {"Yes", "No"})
        Me.cmbLAAddressProof.Location = New System.Drawing.Point(288, 414)
        Me.cmbLAAddressProof.Name = "cmbLAAddressProof"
        Me.cmbLAAddressProof.Size = New System.Drawing.Size(168, 21)
        Me.cmbLAAddressProof.TabIndex = 46
        '
        'txtLAApplicationNo
        '
        Me.txtLAApplicationNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLAApplicationNo.Location = New System.Drawing.Point(110, 414)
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
        Me.chkLANomProposerAppointee.Location = New System.Drawing.Point(595, 472)
        Me.chkLANomProposerAppointee.Name = "chkLANomProposerAppointee"
        Me.chkLANomProposerAppointee.Size = New System.Drawing.Size(164, 12)
        Me.chkLANomProposerAppointee.TabIndex = 61
        Me.chkLANomProposerAppointee.Text = "Nom / Proposer / Appointee"
        '
        'chkLAHtWt
        '
        Me.chkLAHtWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkLAHtWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLAHtWt.Location = New System.Drawing.Point(595, 454)
        Me.chkLAHtWt.Name = "chkLAHtWt"
        Me.chkLAHtWt.Size = New System.Drawing.Size(164, 12)
        Me.chkLAHtWt.TabIndex = 60
        Me.chkLAHtWt.Text = "Ht / Wt & Med Qs Answered"
        '
        'lblLAMICRCode
        '
        Me.lblLAMICRCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAMICRCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAMICRCode.Location = New System.Drawing.Point(242, 440)
        Me.lblLAMICRCode.Name = "lblLAMICRCode"
        Me.lblLAMICRCode.Size = New System.Drawing.Size(162, 20)
        Me.lblLAMICRCode.TabIndex = 51
        Me.lblLAMICRCode.Text = "MICR Code from ECS Mandate"
        '
        'lblLAPinCode
        '
        Me.lblLAPinCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAPinCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAPinCode.Location = New System.Drawing.Point(492, 440)
        Me.lblLAPinCode.Name = "lblLAPinCode"
        Me.lblLAPinCode.Size = New System.Drawing.Size(52, 20)
        Me.lblLAPinCode.TabIndex = 53
        Me.lblLAPinCode.Text = "Pin Code"
        '
        'lblLAIdentityProof
        '
        Me.lblLAIdentityProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAIdentityProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAIdentityProof.Location = New System.Drawing.Point(458, 418)
        Me.lblLAIdentityProof.Name = "lblLAIdentityProof"
        Me.lblLAIdentityProof.Size = New System.Drawing.Size(72, 14)
        Me.lblLAIdentityProof.TabIndex = 47
        Me.lblLAIdentityProof.Text = "Identity Proof"
        '
        'lblLAAddressProof
        '
        Me.lblLAAddressProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAAddressProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAAddressProof.Location = New System.Drawing.Point(178, 418)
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
        Me.lblLAApplicationNo.Size = New System.Drawing.Size(110, 14)
        Me.lblLAApplicationNo.TabIndex = 43
        Me.lblLAApplicationNo.Text = "Application Form No."
        '
        'lblLAMain
        '
        Me.lblLAMain.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAMain.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAMain.Location = New System.Drawing.Point(6, 390)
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
        Me.cmbPODPortfolioStratergy.Items.AddRange(New Object() {"Lifecycle Based", "Fixed Portfolio Strategy"})
        Me.cmbPODPortfolioStratergy.Location = New System.Drawing.Point(542, 76)
        Me.cmbPODPortfolioStratergy.Name = "cmbPODPortfolioStratergy"
        Me.cmbPODPortfolioStratergy.Size = New System.Drawing.Size(174, 21)
        Me.cmbPODPortfolioStratergy.TabIndex = 11
        '
        'lblPODPortfolioStratergy
        '
        Me.lblPODPortfolioStratergy.BackColor = System.Drawing.Color.White
        Me.lblPODPortfolioStratergy.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODPortfolioStratergy.Location = New System.Drawing.Point(384, 78)
        Me.lblPODPortfolioStratergy.Name = "lblPODPortfolioStratergy"
        Me.lblPODPortfolioStratergy.Size = New System.Drawing.Size(152, 20)
        Me.lblPODPortfolioStratergy.TabIndex = 10
        Me.lblPODPortfolioStratergy.Text = "Choice of Portfolio Stratergy"
        '
        'lblFRDMain
        '
        Me.lblFRDMain.BackColor = System.Drawing.Color.White
        Me.lblFRDMain.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDMain.Location = New System.Drawing.Point(6, 153)
        Me.lblFRDMain.Name = "lblFRDMain"
        Me.lblFRDMain.Size = New System.Drawing.Size(754, 16)
        Me.lblFRDMain.TabIndex = 21
        Me.lblFRDMain.Text = "Please Enter Fund Details"
        '
        'btnGenerateEBI
        '
        Me.btnGenerateEBI.BackColor = System.Drawing.Color.Gray
        Me.btnGenerateEBI.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGenerateEBI.Location = New System.Drawing.Point(372, 360)
        Me.btnGenerateEBI.Name = "btnGenerateEBI"
        Me.btnGenerateEBI.Size = New System.Drawing.Size(158, 23)
        Me.btnGenerateEBI.TabIndex = 41
        Me.btnGenerateEBI.Text = "Generate EBI"
        '
        'btnGenerateQPE
        '
        Me.btnGenerateQPE.BackColor = System.Drawing.Color.Gray
        Me.btnGenerateQPE.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGenerateQPE.Location = New System.Drawing.Point(202, 360)
        Me.btnGenerateQPE.Name = "btnGenerateQPE"
        Me.btnGenerateQPE.Size = New System.Drawing.Size(166, 23)
        Me.btnGenerateQPE.TabIndex = 40
        Me.btnGenerateQPE.Text = "Generate InstaQuote"
        Me.btnGenerateQPE.Visible = False
        '
        'txtPODTotalFirstPremium
        '
        Me.txtPODTotalFirstPremium.Enabled = False
        Me.txtPODTotalFirstPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPODTotalFirstPremium.Location = New System.Drawing.Point(391, 103)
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
        Me.lblPODTotalFirstPremium.Location = New System.Drawing.Point(274, 103)
        Me.lblPODTotalFirstPremium.Name = "lblPODTotalFirstPremium"
        Me.lblPODTotalFirstPremium.Size = New System.Drawing.Size(107, 20)
        Me.lblPODTotalFirstPremium.TabIndex = 15
        Me.lblPODTotalFirstPremium.Text = "Total First Premium"
        '
        'lblPODECSCity
        '
        Me.lblPODECSCity.BackColor = System.Drawing.Color.White
        Me.lblPODECSCity.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODECSCity.Location = New System.Drawing.Point(254, 51)
        Me.lblPODECSCity.Name = "lblPODECSCity"
        Me.lblPODECSCity.Size = New System.Drawing.Size(51, 20)
        Me.lblPODECSCity.TabIndex = 4
        Me.lblPODECSCity.Text = "ECS City"
        Me.lblPODECSCity.Visible = False
        '
        'cmbPODECSCity
        '
        Me.cmbPODECSCity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODECSCity.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPODECSCity.ItemHeight = 13
        Me.cmbPODECSCity.Location = New System.Drawing.Point(311, 51)
        Me.cmbPODECSCity.Name = "cmbPODECSCity"
        Me.cmbPODECSCity.Size = New System.Drawing.Size(156, 21)
        Me.cmbPODECSCity.TabIndex = 5
        Me.cmbPODECSCity.Visible = False
        '
        'txtPODSumAssured
        '
        Me.txtPODSumAssured.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPODSumAssured.Location = New System.Drawing.Point(391, 127)
        Me.txtPODSumAssured.MaxLength = 12
        Me.txtPODSumAssured.Name = "txtPODSumAssured"
        Me.txtPODSumAssured.Size = New System.Drawing.Size(92, 20)
        Me.txtPODSumAssured.TabIndex = 18
        Me.txtPODSumAssured.Text = "0"
        '
        'txtPODAnnualPremium
        '
        Me.txtPODAnnualPremium.Enabled = False
        Me.txtPODAnnualPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPODAnnualPremium.Location = New System.Drawing.Point(101, 127)
        Me.txtPODAnnualPremium.MaxLength = 10
        Me.txtPODAnnualPremium.Name = "txtPODAnnualPremium"
        Me.txtPODAnnualPremium.ReadOnly = True
        Me.txtPODAnnualPremium.Size = New System.Drawing.Size(92, 20)
        Me.txtPODAnnualPremium.TabIndex = 14
        Me.txtPODAnnualPremium.TabStop = False
        Me.txtPODAnnualPremium.Text = "0"
        '
        'cmbPODTermofIllustration
        '
        Me.cmbPODTermofIllustration.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODTermofIllustration.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPODTermofIllustration.ItemHeight = 13
        Me.cmbPODTermofIllustration.Location = New System.Drawing.Point(302, 77)
        Me.cmbPODTermofIllustration.Name = "cmbPODTermofIllustration"
        Me.cmbPODTermofIllustration.Size = New System.Drawing.Size(71, 21)
        Me.cmbPODTermofIllustration.TabIndex = 9
        '
        'cmbPODPaymentMode
        '
        Me.cmbPODPaymentMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODPaymentMode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPODPaymentMode.ItemHeight = 13
        Me.cmbPODPaymentMode.Location = New System.Drawing.Point(101, 51)
        Me.cmbPODPaymentMode.Name = "cmbPODPaymentMode"
        Me.cmbPODPaymentMode.Size = New System.Drawing.Size(140, 21)
        Me.cmbPODPaymentMode.TabIndex = 3
        '
        'txtPODModalPremium
        '
        Me.txtPODModalPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPODModalPremium.Location = New System.Drawing.Point(102, 77)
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
        Me.lblPODInfo.Location = New System.Drawing.Point(4, 103)
        Me.lblPODInfo.Name = "lblPODInfo"
        Me.lblPODInfo.Size = New System.Drawing.Size(262, 20)
        Me.lblPODInfo.TabIndex = 12
        Me.lblPODInfo.Text = "Indicate this Amount as ""Premium"" on App form"
        '
        'lblPODSumAssured
        '
        Me.lblPODSumAssured.BackColor = System.Drawing.Color.White
        Me.lblPODSumAssured.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODSumAssured.Location = New System.Drawing.Point(274, 127)
        Me.lblPODSumAssured.Name = "lblPODSumAssured"
        Me.lblPODSumAssured.Size = New System.Drawing.Size(109, 20)
        Me.lblPODSumAssured.TabIndex = 17
        Me.lblPODSumAssured.Text = "Sum Assured"
        '
        'lblPODAnnualPremium
        '
        Me.lblPODAnnualPremium.BackColor = System.Drawing.Color.White
        Me.lblPODAnnualPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODAnnualPremium.Location = New System.Drawing.Point(4, 127)
        Me.lblPODAnnualPremium.Name = "lblPODAnnualPremium"
        Me.lblPODAnnualPremium.Size = New System.Drawing.Size(89, 20)
        Me.lblPODAnnualPremium.TabIndex = 13
        Me.lblPODAnnualPremium.Text = "Annual Premium"
        '
        'lblPODTermofIllustration
        '
        Me.lblPODTermofIllustration.BackColor = System.Drawing.Color.White
        Me.lblPODTermofIllustration.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODTermofIllustration.Location = New System.Drawing.Point(198, 77)
        Me.lblPODTermofIllustration.Name = "lblPODTermofIllustration"
        Me.lblPODTermofIllustration.Size = New System.Drawing.Size(99, 20)
        Me.lblPODTermofIllustration.TabIndex = 8
        Me.lblPODTermofIllustration.Text = "Term of Illustration"
        '
        'lblPODModalPremium
        '
        Me.lblPODModalPremium.BackColor = System.Drawing.Color.White
        Me.lblPODModalPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODModalPremium.Location = New System.Drawing.Point(4, 77)
        Me.lblPODModalPremium.Name = "lblPODModalPremium"
        Me.lblPODModalPremium.Size = New System.Drawing.Size(89, 20)
        Me.lblPODModalPremium.TabIndex = 6
        Me.lblPODModalPremium.Text = "Modal Premium"
        '
        'lblPODPaymentMode
        '
        Me.lblPODPaymentMode.BackColor = System.Drawing.Color.White
        Me.lblPODPaymentMode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODPaymentMode.Location = New System.Drawing.Point(4, 51)
        Me.lblPODPaymentMode.Name = "lblPODPaymentMode"
        Me.lblPODPaymentMode.Size = New System.Drawing.Size(89, 22)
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
        Me.lblInfo.Text = "OBTERO Talnerix Life Stage Assure (U54)"
        Me.lblInfo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LifeStageAssure
        '
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.GPLSRP)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Name = "LifeStageAssure"
        Me.Size = New System.Drawing.Size(764, 494)
        Me.GPLSRP.ResumeLayout(False)
        Me.pnlFundAllocation.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
