Partial Public Class LifeLinkWealthSP
    Inherits Product

#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.GPLLSP = New System.Windows.Forms.GroupBox
        Me.ChkPan = New System.Windows.Forms.CheckBox
        Me.chkFrm60 = New System.Windows.Forms.CheckBox
        Me.cmbSalesChannel = New System.Windows.Forms.ComboBox
        Me.lblSalesChannel = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.cmbPODTerm = New System.Windows.Forms.ComboBox
        Me.txtFRDFlexiBal = New System.Windows.Forms.TextBox
        Me.txtFRDRICH = New System.Windows.Forms.TextBox
        Me.txtFRDMultiplier = New System.Windows.Forms.TextBox
        Me.lblFRDFlexiBal = New System.Windows.Forms.Label
        Me.lblFRDRICH = New System.Windows.Forms.Label
        Me.lblFRDMultiplier = New System.Windows.Forms.Label
        Me.btnTopUp = New System.Windows.Forms.Button
        Me.chkFRDRGF = New System.Windows.Forms.CheckBox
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
        Me.lblFRDinfo2 = New System.Windows.Forms.Label
        Me.txtPODTermofpolicy = New System.Windows.Forms.TextBox
        Me.cmbPODVestingAge = New System.Windows.Forms.ComboBox
        Me.txtFRDPreserver = New System.Windows.Forms.TextBox
        Me.txtFRDProtecter = New System.Windows.Forms.TextBox
        Me.txtFRDBalance = New System.Windows.Forms.TextBox
        Me.txtFRDGrowth = New System.Windows.Forms.TextBox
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
        Me.txtPODSinglePremium = New System.Windows.Forms.TextBox
        Me.lblPODSinglePremium = New System.Windows.Forms.Label
        Me.lblPODTermofpolicy = New System.Windows.Forms.Label
        Me.lblPODInfoMain = New System.Windows.Forms.Label
        Me.lblInfo = New System.Windows.Forms.Label
        Me.txtPODSA = New System.Windows.Forms.TextBox
        Me.cmbPODSAPerc = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.cmbPODPortfolioStratergy = New System.Windows.Forms.ComboBox
        Me.cmbRGFTerm = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.chkNRI = New System.Windows.Forms.CheckBox
        Me.GPLLSP.SuspendLayout()
        Me.SuspendLayout()
        '
        'GPLLSP
        '
        Me.GPLLSP.Controls.Add(Me.chkNRI)
        Me.GPLLSP.Controls.Add(Me.ChkPan)
        Me.GPLLSP.Controls.Add(Me.chkFrm60)
        Me.GPLLSP.Controls.Add(Me.cmbSalesChannel)
        Me.GPLLSP.Controls.Add(Me.lblSalesChannel)
        Me.GPLLSP.Controls.Add(Me.Label3)
        Me.GPLLSP.Controls.Add(Me.cmbPODTerm)
        Me.GPLLSP.Controls.Add(Me.txtFRDFlexiBal)
        Me.GPLLSP.Controls.Add(Me.txtFRDRICH)
        Me.GPLLSP.Controls.Add(Me.txtFRDMultiplier)
        Me.GPLLSP.Controls.Add(Me.lblFRDFlexiBal)
        Me.GPLLSP.Controls.Add(Me.lblFRDRICH)
        Me.GPLLSP.Controls.Add(Me.lblFRDMultiplier)
        Me.GPLLSP.Controls.Add(Me.btnTopUp)
        Me.GPLLSP.Controls.Add(Me.chkFRDRGF)
        Me.GPLLSP.Controls.Add(Me.cmbLAPayModeFPD)
        Me.GPLLSP.Controls.Add(Me.lblPayModefpd)
        Me.GPLLSP.Controls.Add(Me.txtLACollectedFirstPremium)
        Me.GPLLSP.Controls.Add(Me.lblLACollectedFirstPremium)
        Me.GPLLSP.Controls.Add(Me.chkLAEBIProofProvided)
        Me.GPLLSP.Controls.Add(Me.btnDelete)
        Me.GPLLSP.Controls.Add(Me.cmbLAIncomeProof)
        Me.GPLLSP.Controls.Add(Me.lblLAIncomeProof)
        Me.GPLLSP.Controls.Add(Me.txtLAMICRCode)
        Me.GPLLSP.Controls.Add(Me.txtLAPinCode)
        Me.GPLLSP.Controls.Add(Me.cmbLAIdentityProof)
        Me.GPLLSP.Controls.Add(Me.cmbLAAddressProof)
        Me.GPLLSP.Controls.Add(Me.txtLAApplicationNo)
        Me.GPLLSP.Controls.Add(Me.chkLANomProposerAppointee)
        Me.GPLLSP.Controls.Add(Me.chkLAHtWt)
        Me.GPLLSP.Controls.Add(Me.lblLAMICRCode)
        Me.GPLLSP.Controls.Add(Me.lblLAPinCode)
        Me.GPLLSP.Controls.Add(Me.lblLAIdentityProof)
        Me.GPLLSP.Controls.Add(Me.lblLAAddressProof)
        Me.GPLLSP.Controls.Add(Me.lblLAApplicationNo)
        Me.GPLLSP.Controls.Add(Me.lblLAMain)
        Me.GPLLSP.Controls.Add(Me.lblFRDinfo2)
        Me.GPLLSP.Controls.Add(Me.txtPODTermofpolicy)
        Me.GPLLSP.Controls.Add(Me.cmbPODVestingAge)
        Me.GPLLSP.Controls.Add(Me.txtFRDPreserver)
        Me.GPLLSP.Controls.Add(Me.txtFRDProtecter)
        Me.GPLLSP.Controls.Add(Me.txtFRDBalance)
        Me.GPLLSP.Controls.Add(Me.txtFRDGrowth)
        Me.GPLLSP.Controls.Add(Me.lblFRDPreserver)
        Me.GPLLSP.Controls.Add(Me.lblFRDProtecter)
        Me.GPLLSP.Controls.Add(Me.lblFRDBalanced)
        Me.GPLLSP.Controls.Add(Me.lblFRDGrowth)
        Me.GPLLSP.Controls.Add(Me.lblFRDinfo1)
        Me.GPLLSP.Controls.Add(Me.lblFRDMain)
        Me.GPLLSP.Controls.Add(Me.btnGenerateEBI)
        Me.GPLLSP.Controls.Add(Me.btnGenerateQPE)
        Me.GPLLSP.Controls.Add(Me.txtPODTotalFirstPremium)
        Me.GPLLSP.Controls.Add(Me.lblPODTotalFirstPremium)
        Me.GPLLSP.Controls.Add(Me.txtPODSinglePremium)
        Me.GPLLSP.Controls.Add(Me.lblPODSinglePremium)
        Me.GPLLSP.Controls.Add(Me.lblPODTermofpolicy)
        Me.GPLLSP.Controls.Add(Me.lblPODInfoMain)
        Me.GPLLSP.Controls.Add(Me.lblInfo)
        Me.GPLLSP.Controls.Add(Me.txtPODSA)
        Me.GPLLSP.Controls.Add(Me.cmbPODSAPerc)
        Me.GPLLSP.Controls.Add(Me.Label1)
        Me.GPLLSP.Controls.Add(Me.Label2)
        Me.GPLLSP.Controls.Add(Me.cmbPODPortfolioStratergy)
        Me.GPLLSP.Controls.Add(Me.cmbRGFTerm)
        Me.GPLLSP.Controls.Add(Me.Label4)
        Me.GPLLSP.Location = New System.Drawing.Point(0, 0)
        Me.GPLLSP.Name = "GPLLSP"
        Me.GPLLSP.Size = New System.Drawing.Size(764, 528)
        Me.GPLLSP.TabIndex = 0
        Me.GPLLSP.TabStop = False
        '
        'ChkPan
        '
        Me.ChkPan.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.ChkPan.Enabled = False
        Me.ChkPan.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkPan.Location = New System.Drawing.Point(224, 432)
        Me.ChkPan.Name = "ChkPan"
        Me.ChkPan.Size = New System.Drawing.Size(96, 15)
        Me.ChkPan.TabIndex = 121
        Me.ChkPan.Text = "PAN"
        '
        'chkFrm60
        '
        Me.chkFrm60.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkFrm60.Enabled = False
        Me.chkFrm60.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFrm60.Location = New System.Drawing.Point(328, 432)
        Me.chkFrm60.Name = "chkFrm60"
        Me.chkFrm60.Size = New System.Drawing.Size(88, 15)
        Me.chkFrm60.TabIndex = 122
        Me.chkFrm60.Text = "FORM60/61"
        '
        'cmbSalesChannel
        '
        Me.cmbSalesChannel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSalesChannel.Items.AddRange(New Object() {"Proprietary", "Agency", "CA Broker & Others"})
        Me.cmbSalesChannel.Location = New System.Drawing.Point(388, 88)
        Me.cmbSalesChannel.Name = "cmbSalesChannel"
        Me.cmbSalesChannel.Size = New System.Drawing.Size(232, 21)
        Me.cmbSalesChannel.TabIndex = 5
        '
        'lblSalesChannel
        '
        Me.lblSalesChannel.BackColor = System.Drawing.Color.White
        Me.lblSalesChannel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSalesChannel.Location = New System.Drawing.Point(296, 88)
        Me.lblSalesChannel.Name = "lblSalesChannel"
        Me.lblSalesChannel.Size = New System.Drawing.Size(80, 20)
        Me.lblSalesChannel.TabIndex = 120
        Me.lblSalesChannel.Text = "Sales Channel"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.White
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(16, 112)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(144, 20)
        Me.Label3.TabIndex = 64
        Me.Label3.Text = "Choice of Portfolio strategy"
        '
        'cmbPODTerm
        '
        Me.cmbPODTerm.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODTerm.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPODTerm.ItemHeight = 13
        Me.cmbPODTerm.Location = New System.Drawing.Point(120, 40)
        Me.cmbPODTerm.Name = "cmbPODTerm"
        Me.cmbPODTerm.Size = New System.Drawing.Size(56, 21)
        Me.cmbPODTerm.TabIndex = 0
        '
        'txtFRDFlexiBal
        '
        Me.txtFRDFlexiBal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDFlexiBal.Location = New System.Drawing.Point(306, 224)
        Me.txtFRDFlexiBal.MaxLength = 3
        Me.txtFRDFlexiBal.Name = "txtFRDFlexiBal"
        Me.txtFRDFlexiBal.Size = New System.Drawing.Size(58, 20)
        Me.txtFRDFlexiBal.TabIndex = 10
        Me.txtFRDFlexiBal.Text = "0"
        '
        'txtFRDRICH
        '
        Me.txtFRDRICH.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRICH.Location = New System.Drawing.Point(306, 200)
        Me.txtFRDRICH.MaxLength = 3
        Me.txtFRDRICH.Name = "txtFRDRICH"
        Me.txtFRDRICH.Size = New System.Drawing.Size(58, 20)
        Me.txtFRDRICH.TabIndex = 9
        Me.txtFRDRICH.Text = "0"
        '
        'txtFRDMultiplier
        '
        Me.txtFRDMultiplier.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDMultiplier.Location = New System.Drawing.Point(306, 176)
        Me.txtFRDMultiplier.MaxLength = 3
        Me.txtFRDMultiplier.Name = "txtFRDMultiplier"
        Me.txtFRDMultiplier.Size = New System.Drawing.Size(58, 20)
        Me.txtFRDMultiplier.TabIndex = 8
        Me.txtFRDMultiplier.Text = "0"
        '
        'lblFRDFlexiBal
        '
        Me.lblFRDFlexiBal.BackColor = System.Drawing.Color.White
        Me.lblFRDFlexiBal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDFlexiBal.Location = New System.Drawing.Point(2, 226)
        Me.lblFRDFlexiBal.Name = "lblFRDFlexiBal"
        Me.lblFRDFlexiBal.Size = New System.Drawing.Size(294, 16)
        Me.lblFRDFlexiBal.TabIndex = 19
        Me.lblFRDFlexiBal.Text = "d) Dynamic P/E Fund"
        '
        'lblFRDRICH
        '
        Me.lblFRDRICH.BackColor = System.Drawing.Color.White
        Me.lblFRDRICH.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDRICH.Location = New System.Drawing.Point(2, 202)
        Me.lblFRDRICH.Name = "lblFRDRICH"
        Me.lblFRDRICH.Size = New System.Drawing.Size(294, 16)
        Me.lblFRDRICH.TabIndex = 17
        Me.lblFRDRICH.Text = "c) Bluechip Fund"
        '
        'lblFRDMultiplier
        '
        Me.lblFRDMultiplier.BackColor = System.Drawing.Color.White
        Me.lblFRDMultiplier.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDMultiplier.Location = New System.Drawing.Point(2, 178)
        Me.lblFRDMultiplier.Name = "lblFRDMultiplier"
        Me.lblFRDMultiplier.Size = New System.Drawing.Size(294, 16)
        Me.lblFRDMultiplier.TabIndex = 15
        Me.lblFRDMultiplier.Text = "b) Opportunities Fund"
        '
        'btnTopUp
        '
        Me.btnTopUp.BackColor = System.Drawing.Color.Gray
        Me.btnTopUp.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTopUp.Location = New System.Drawing.Point(332, 316)
        Me.btnTopUp.Name = "btnTopUp"
        Me.btnTopUp.Size = New System.Drawing.Size(168, 23)
        Me.btnTopUp.TabIndex = 39
        Me.btnTopUp.Text = "Top Up"
        '
        'chkFRDRGF
        '
        Me.chkFRDRGF.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkFRDRGF.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFRDRGF.Location = New System.Drawing.Point(312, 115)
        Me.chkFRDRGF.Name = "chkFRDRGF"
        Me.chkFRDRGF.Size = New System.Drawing.Size(184, 14)
        Me.chkFRDRGF.TabIndex = 12
        Me.chkFRDRGF.Text = "Return Guarantee Fund*"
        '
        'cmbLAPayModeFPD
        '
        Me.cmbLAPayModeFPD.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAPayModeFPD.Location = New System.Drawing.Point(494, 410)
        Me.cmbLAPayModeFPD.Name = "cmbLAPayModeFPD"
        Me.cmbLAPayModeFPD.Size = New System.Drawing.Size(100, 21)
        Me.cmbLAPayModeFPD.TabIndex = 58
        '
        'lblPayModefpd
        '
        Me.lblPayModefpd.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblPayModefpd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPayModefpd.Location = New System.Drawing.Point(322, 412)
        Me.lblPayModefpd.Name = "lblPayModefpd"
        Me.lblPayModefpd.Size = New System.Drawing.Size(166, 16)
        Me.lblPayModefpd.TabIndex = 57
        Me.lblPayModefpd.Text = "Mode of First Premium Payment"
        '
        'txtLACollectedFirstPremium
        '
        Me.txtLACollectedFirstPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtLACollectedFirstPremium.Location = New System.Drawing.Point(220, 410)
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
        Me.lblLACollectedFirstPremium.Location = New System.Drawing.Point(88, 408)
        Me.lblLACollectedFirstPremium.Name = "lblLACollectedFirstPremium"
        Me.lblLACollectedFirstPremium.Size = New System.Drawing.Size(126, 28)
        Me.lblLACollectedFirstPremium.TabIndex = 55
        Me.lblLACollectedFirstPremium.Text = "Collected Product First Premium Deposit"
        '
        'chkLAEBIProofProvided
        '
        Me.chkLAEBIProofProvided.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkLAEBIProofProvided.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLAEBIProofProvided.Location = New System.Drawing.Point(596, 374)
        Me.chkLAEBIProofProvided.Name = "chkLAEBIProofProvided"
        Me.chkLAEBIProofProvided.Size = New System.Drawing.Size(164, 16)
        Me.chkLAEBIProofProvided.TabIndex = 59
        Me.chkLAEBIProofProvided.Text = "Signed BI Provided"
        '
        'btnDelete
        '
        Me.btnDelete.BackColor = System.Drawing.Color.Gray
        Me.btnDelete.Location = New System.Drawing.Point(6, 408)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(72, 24)
        Me.btnDelete.TabIndex = 62
        Me.btnDelete.Text = "Delete"
        '
        'cmbLAIncomeProof
        '
        Me.cmbLAIncomeProof.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAIncomeProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLAIncomeProof.ItemHeight = 13
        Me.cmbLAIncomeProof.Items.AddRange(New Object() {"Yes", "No"})
        Me.cmbLAIncomeProof.Location = New System.Drawing.Point(82, 384)
        Me.cmbLAIncomeProof.Name = "cmbLAIncomeProof"
        Me.cmbLAIncomeProof.Size = New System.Drawing.Size(158, 21)
        Me.cmbLAIncomeProof.TabIndex = 50
        '
        'lblLAIncomeProof
        '
        Me.lblLAIncomeProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAIncomeProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAIncomeProof.Location = New System.Drawing.Point(6, 386)
        Me.lblLAIncomeProof.Name = "lblLAIncomeProof"
        Me.lblLAIncomeProof.Size = New System.Drawing.Size(72, 16)
        Me.lblLAIncomeProof.TabIndex = 49
        Me.lblLAIncomeProof.Text = "Income Proof"
        '
        'txtLAMICRCode
        '
        Me.txtLAMICRCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLAMICRCode.Location = New System.Drawing.Point(406, 384)
        Me.txtLAMICRCode.MaxLength = 9
        Me.txtLAMICRCode.Name = "txtLAMICRCode"
        Me.txtLAMICRCode.Size = New System.Drawing.Size(77, 20)
        Me.txtLAMICRCode.TabIndex = 52
        Me.MicrCode = ""
        '
        'txtLAPinCode
        '
        Me.txtLAPinCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLAPinCode.Location = New System.Drawing.Point(546, 384)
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
        Me.cmbLAIdentityProof.Location = New System.Drawing.Point(532, 352)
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
        Me.cmbLAAddressProof.Location = New System.Drawing.Point(288, 360)
        Me.cmbLAAddressProof.Name = "cmbLAAddressProof"
        Me.cmbLAAddressProof.Size = New System.Drawing.Size(166, 21)
        Me.cmbLAAddressProof.TabIndex = 46
        '
        'txtLAApplicationNo
        '
        Me.txtLAApplicationNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLAApplicationNo.Location = New System.Drawing.Point(110, 360)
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
        Me.chkLANomProposerAppointee.Location = New System.Drawing.Point(596, 404)
        Me.chkLANomProposerAppointee.Name = "chkLANomProposerAppointee"
        Me.chkLANomProposerAppointee.Size = New System.Drawing.Size(164, 14)
        Me.chkLANomProposerAppointee.TabIndex = 61
        Me.chkLANomProposerAppointee.Text = "Nom / Proposer / Appointee"
        '
        'chkLAHtWt
        '
        Me.chkLAHtWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkLAHtWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLAHtWt.Location = New System.Drawing.Point(596, 390)
        Me.chkLAHtWt.Name = "chkLAHtWt"
        Me.chkLAHtWt.Size = New System.Drawing.Size(164, 12)
        Me.chkLAHtWt.TabIndex = 60
        Me.chkLAHtWt.Text = "Ht / Wt & Med Qs Answered"
        '
        'lblLAMICRCode
        '
        Me.lblLAMICRCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAMICRCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAMICRCode.Location = New System.Drawing.Point(242, 384)
        Me.lblLAMICRCode.Name = "lblLAMICRCode"
        Me.lblLAMICRCode.Size = New System.Drawing.Size(162, 20)
        Me.lblLAMICRCode.TabIndex = 51
        Me.lblLAMICRCode.Text = "MICR Code from ECS Mandate"
        '
        'lblLAPinCode
        '
        Me.lblLAPinCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAPinCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAPinCode.Location = New System.Drawing.Point(492, 384)
        Me.lblLAPinCode.Name = "lblLAPinCode"
        Me.lblLAPinCode.Size = New System.Drawing.Size(52, 20)
        Me.lblLAPinCode.TabIndex = 53
        Me.lblLAPinCode.Text = "Pin Code"
        '
        'lblLAIdentityProof
        '
        Me.lblLAIdentityProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAIdentityProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAIdentityProof.Location = New System.Drawing.Point(458, 360)
        Me.lblLAIdentityProof.Name = "lblLAIdentityProof"
        Me.lblLAIdentityProof.Size = New System.Drawing.Size(72, 14)
        Me.lblLAIdentityProof.TabIndex = 47
        Me.lblLAIdentityProof.Text = "Identity Proof"
        '
        'lblLAAddressProof
        '
        Me.lblLAAddressProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAAddressProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAAddressProof.Location = New System.Drawing.Point(178, 360)
        Me.lblLAAddressProof.Name = "lblLAAddressProof"
        Me.lblLAAddressProof.Size = New System.Drawing.Size(110, 14)
        Me.lblLAAddressProof.TabIndex = 45
        Me.lblLAAddressProof.Text = "Address/Photo Proof"
        '
        'lblLAApplicationNo
        '
        Me.lblLAApplicationNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAApplicationNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAApplicationNo.Location = New System.Drawing.Point(6, 360)
        Me.lblLAApplicationNo.Name = "lblLAApplicationNo"
        Me.lblLAApplicationNo.Size = New System.Drawing.Size(110, 21)
        Me.lblLAApplicationNo.TabIndex = 43
        Me.lblLAApplicationNo.Text = "Application Form No."
        '
        'lblLAMain
        '
        Me.lblLAMain.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAMain.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAMain.Location = New System.Drawing.Point(6, 339)
        Me.lblLAMain.Name = "lblLAMain"
        Me.lblLAMain.Size = New System.Drawing.Size(754, 109)
        Me.lblLAMain.TabIndex = 42
        Me.lblLAMain.Text = "Please Enter Additional Fields for Login Assistant (To be filled up by Advisors/F" & _
        "SCs/UMs)"
        '
        'lblFRDinfo2
        '
        Me.lblFRDinfo2.BackColor = System.Drawing.Color.White
        Me.lblFRDinfo2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDinfo2.Location = New System.Drawing.Point(392, 192)
        Me.lblFRDinfo2.Name = "lblFRDinfo2"
        Me.lblFRDinfo2.Size = New System.Drawing.Size(198, 16)
        Me.lblFRDinfo2.TabIndex = 27
        Me.lblFRDinfo2.Text = "Annuity"
        Me.lblFRDinfo2.Visible = False
        '
        'txtPODTermofpolicy
        '
        Me.txtPODTermofpolicy.Location = New System.Drawing.Point(250, 40)
        Me.txtPODTermofpolicy.Name = "txtPODTermofpolicy"
        Me.txtPODTermofpolicy.ReadOnly = True
        Me.txtPODTermofpolicy.Size = New System.Drawing.Size(36, 20)
        Me.txtPODTermofpolicy.TabIndex = 5
        Me.txtPODTermofpolicy.TabStop = False
        Me.txtPODTermofpolicy.Text = ""
        Me.txtPODTermofpolicy.Visible = False
        '
        'cmbPODVestingAge
        '
        Me.cmbPODVestingAge.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODVestingAge.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPODVestingAge.ItemHeight = 13
        Me.cmbPODVestingAge.Location = New System.Drawing.Point(608, 160)
        Me.cmbPODVestingAge.Name = "cmbPODVestingAge"
        Me.cmbPODVestingAge.Size = New System.Drawing.Size(56, 21)
        Me.cmbPODVestingAge.TabIndex = 14
        Me.cmbPODVestingAge.Visible = False
        '
        'txtFRDPreserver
        '
        Me.txtFRDPreserver.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDPreserver.Location = New System.Drawing.Point(306, 294)
        Me.txtFRDPreserver.MaxLength = 3
        Me.txtFRDPreserver.Name = "txtFRDPreserver"
        Me.txtFRDPreserver.Size = New System.Drawing.Size(58, 20)
        Me.txtFRDPreserver.TabIndex = 13
        Me.txtFRDPreserver.Text = "0"
        '
        'txtFRDProtecter
        '
        Me.txtFRDProtecter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDProtecter.Location = New System.Drawing.Point(306, 272)
        Me.txtFRDProtecter.MaxLength = 3
        Me.txtFRDProtecter.Name = "txtFRDProtecter"
        Me.txtFRDProtecter.Size = New System.Drawing.Size(58, 20)
        Me.txtFRDProtecter.TabIndex = 12
        Me.txtFRDProtecter.Text = "0"
        '
        'txtFRDBalance
        '
        Me.txtFRDBalance.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDBalance.Location = New System.Drawing.Point(306, 248)
        Me.txtFRDBalance.MaxLength = 3
        Me.txtFRDBalance.Name = "txtFRDBalance"
        Me.txtFRDBalance.Size = New System.Drawing.Size(58, 20)
        Me.txtFRDBalance.TabIndex = 11
        Me.txtFRDBalance.Text = "0"
        '
        'txtFRDGrowth
        '
        Me.txtFRDGrowth.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDGrowth.Location = New System.Drawing.Point(306, 152)
        Me.txtFRDGrowth.MaxLength = 3
        Me.txtFRDGrowth.Name = "txtFRDGrowth"
        Me.txtFRDGrowth.Size = New System.Drawing.Size(58, 20)
        Me.txtFRDGrowth.TabIndex = 7
        Me.txtFRDGrowth.Text = "0"
        '
        'lblFRDPreserver
        '
        Me.lblFRDPreserver.BackColor = System.Drawing.Color.White
        Me.lblFRDPreserver.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDPreserver.Location = New System.Drawing.Point(2, 296)
        Me.lblFRDPreserver.Name = "lblFRDPreserver"
        Me.lblFRDPreserver.Size = New System.Drawing.Size(294, 16)
        Me.lblFRDPreserver.TabIndex = 25
        Me.lblFRDPreserver.Text = "g) Money Market Fund"
        '
        'lblFRDProtecter
        '
        Me.lblFRDProtecter.BackColor = System.Drawing.Color.White
        Me.lblFRDProtecter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDProtecter.Location = New System.Drawing.Point(2, 274)
        Me.lblFRDProtecter.Name = "lblFRDProtecter"
        Me.lblFRDProtecter.Size = New System.Drawing.Size(294, 16)
        Me.lblFRDProtecter.TabIndex = 23
        Me.lblFRDProtecter.Text = "f) Income Fund"
        '
        'lblFRDBalanced
        '
        Me.lblFRDBalanced.BackColor = System.Drawing.Color.White
        Me.lblFRDBalanced.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDBalanced.Location = New System.Drawing.Point(2, 250)
        Me.lblFRDBalanced.Name = "lblFRDBalanced"
        Me.lblFRDBalanced.Size = New System.Drawing.Size(294, 16)
        Me.lblFRDBalanced.TabIndex = 21
        Me.lblFRDBalanced.Text = "e) Multi Cap Balanced Fund"
        '
        'lblFRDGrowth
        '
        Me.lblFRDGrowth.BackColor = System.Drawing.Color.White
        Me.lblFRDGrowth.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDGrowth.Location = New System.Drawing.Point(2, 154)
        Me.lblFRDGrowth.Name = "lblFRDGrowth"
        Me.lblFRDGrowth.Size = New System.Drawing.Size(294, 16)
        Me.lblFRDGrowth.TabIndex = 13
        Me.lblFRDGrowth.Text = "a) Multi Cap Growth Fund"
        '
        'lblFRDinfo1
        '
        Me.lblFRDinfo1.BackColor = System.Drawing.Color.White
        Me.lblFRDinfo1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDinfo1.Location = New System.Drawing.Point(392, 168)
        Me.lblFRDinfo1.Name = "lblFRDinfo1"
        Me.lblFRDinfo1.Size = New System.Drawing.Size(198, 16)
        Me.lblFRDinfo1.TabIndex = 11
        Me.lblFRDinfo1.Text = "Fund Allocation"
        Me.lblFRDinfo1.Visible = False
        '
        'lblFRDMain
        '
        Me.lblFRDMain.BackColor = System.Drawing.Color.White
        Me.lblFRDMain.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDMain.Location = New System.Drawing.Point(6, 136)
        Me.lblFRDMain.Name = "lblFRDMain"
        Me.lblFRDMain.Size = New System.Drawing.Size(170, 16)
        Me.lblFRDMain.TabIndex = 10
        Me.lblFRDMain.Text = "Please Enter Fund Details"
        '
        'btnGenerateEBI
        '
        Me.btnGenerateEBI.BackColor = System.Drawing.Color.Gray
        Me.btnGenerateEBI.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGenerateEBI.Location = New System.Drawing.Point(502, 316)
        Me.btnGenerateEBI.Name = "btnGenerateEBI"
        Me.btnGenerateEBI.Size = New System.Drawing.Size(168, 23)
        Me.btnGenerateEBI.TabIndex = 41
        Me.btnGenerateEBI.Text = "Generate EBI"
        '
        'btnGenerateQPE
        '
        Me.btnGenerateQPE.BackColor = System.Drawing.Color.Gray
        Me.btnGenerateQPE.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGenerateQPE.Location = New System.Drawing.Point(176, 316)
        Me.btnGenerateQPE.Name = "btnGenerateQPE"
        Me.btnGenerateQPE.Size = New System.Drawing.Size(152, 23)
        Me.btnGenerateQPE.TabIndex = 40
        Me.btnGenerateQPE.Text = "Generate InstaQuote"
        '
        'txtPODTotalFirstPremium
        '
        Me.txtPODTotalFirstPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPODTotalFirstPremium.Location = New System.Drawing.Point(598, 40)
        Me.txtPODTotalFirstPremium.Name = "txtPODTotalFirstPremium"
        Me.txtPODTotalFirstPremium.ReadOnly = True
        Me.txtPODTotalFirstPremium.Size = New System.Drawing.Size(92, 20)
        Me.txtPODTotalFirstPremium.TabIndex = 2
        Me.txtPODTotalFirstPremium.TabStop = False
        Me.txtPODTotalFirstPremium.Text = "0"
        '
        'lblPODTotalFirstPremium
        '
        Me.lblPODTotalFirstPremium.BackColor = System.Drawing.Color.White
        Me.lblPODTotalFirstPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODTotalFirstPremium.Location = New System.Drawing.Point(486, 40)
        Me.lblPODTotalFirstPremium.Name = "lblPODTotalFirstPremium"
        Me.lblPODTotalFirstPremium.Size = New System.Drawing.Size(104, 20)
        Me.lblPODTotalFirstPremium.TabIndex = 8
        Me.lblPODTotalFirstPremium.Text = "Total First Premium"
        '
        'txtPODSinglePremium
        '
        Me.txtPODSinglePremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPODSinglePremium.Location = New System.Drawing.Point(388, 40)
        Me.txtPODSinglePremium.MaxLength = 8
        Me.txtPODSinglePremium.Name = "txtPODSinglePremium"
        Me.txtPODSinglePremium.Size = New System.Drawing.Size(92, 20)
        Me.txtPODSinglePremium.TabIndex = 1
        Me.txtPODSinglePremium.Text = "0"
        '
        'lblPODSinglePremium
        '
        Me.lblPODSinglePremium.BackColor = System.Drawing.Color.White
        Me.lblPODSinglePremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODSinglePremium.Location = New System.Drawing.Point(296, 40)
        Me.lblPODSinglePremium.Name = "lblPODSinglePremium"
        Me.lblPODSinglePremium.Size = New System.Drawing.Size(88, 20)
        Me.lblPODSinglePremium.TabIndex = 6
        Me.lblPODSinglePremium.Text = "Single Premium"
        '
        'lblPODTermofpolicy
        '
        Me.lblPODTermofpolicy.BackColor = System.Drawing.Color.White
        Me.lblPODTermofpolicy.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODTermofpolicy.Location = New System.Drawing.Point(8, 40)
        Me.lblPODTermofpolicy.Name = "lblPODTermofpolicy"
        Me.lblPODTermofpolicy.Size = New System.Drawing.Size(102, 20)
        Me.lblPODTermofpolicy.TabIndex = 4
        Me.lblPODTermofpolicy.Text = "Term of Policy"
        '
        'lblPODInfoMain
        '
        Me.lblPODInfoMain.BackColor = System.Drawing.Color.White
        Me.lblPODInfoMain.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODInfoMain.Location = New System.Drawing.Point(6, 24)
        Me.lblPODInfoMain.Name = "lblPODInfoMain"
        Me.lblPODInfoMain.Size = New System.Drawing.Size(186, 16)
        Me.lblPODInfoMain.TabIndex = 1
        Me.lblPODInfoMain.Text = "Please Enter Product Details"
        '
        'lblInfo
        '
        Me.lblInfo.BackColor = System.Drawing.Color.White
        Me.lblInfo.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfo.Location = New System.Drawing.Point(464, 11)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(288, 17)
        Me.lblInfo.TabIndex = 0
        Me.lblInfo.Text = "OBTERO Talnerix LifeLink Wealth SP (U76)"
        Me.lblInfo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtPODSA
        '
        Me.txtPODSA.Location = New System.Drawing.Point(388, 64)
        Me.txtPODSA.Name = "txtPODSA"
        Me.txtPODSA.ReadOnly = True
        Me.txtPODSA.Size = New System.Drawing.Size(92, 20)
        Me.txtPODSA.TabIndex = 4
        Me.txtPODSA.TabStop = False
        Me.txtPODSA.Text = ""
        '
        'cmbPODSAPerc
        '
        Me.cmbPODSAPerc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODSAPerc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPODSAPerc.ItemHeight = 13
        Me.cmbPODSAPerc.Location = New System.Drawing.Point(120, 64)
        Me.cmbPODSAPerc.Name = "cmbPODSAPerc"
        Me.cmbPODSAPerc.Size = New System.Drawing.Size(56, 21)
        Me.cmbPODSAPerc.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.White
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(8, 64)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(88, 20)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Sum Assured %"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.White
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(296, 64)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(88, 20)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Sum Assured"
        '
        'cmbPODPortfolioStratergy
        '
        Me.cmbPODPortfolioStratergy.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODPortfolioStratergy.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPODPortfolioStratergy.ItemHeight = 13
        Me.cmbPODPortfolioStratergy.Items.AddRange(New Object() {"Trigger", "Fixed"})
        Me.cmbPODPortfolioStratergy.Location = New System.Drawing.Point(160, 112)
        Me.cmbPODPortfolioStratergy.Name = "cmbPODPortfolioStratergy"
        Me.cmbPODPortfolioStratergy.Size = New System.Drawing.Size(112, 21)
        Me.cmbPODPortfolioStratergy.TabIndex = 6
        '
        'cmbRGFTerm
        '
        Me.cmbRGFTerm.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRGFTerm.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbRGFTerm.ItemHeight = 13
        Me.cmbRGFTerm.Items.AddRange(New Object() {"5", "10"})
        Me.cmbRGFTerm.Location = New System.Drawing.Point(616, 112)
        Me.cmbRGFTerm.Name = "cmbRGFTerm"
        Me.cmbRGFTerm.Size = New System.Drawing.Size(80, 21)
        Me.cmbRGFTerm.TabIndex = 6
        Me.cmbRGFTerm.Visible = False
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.White
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(504, 112)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(104, 20)
        Me.Label4.TabIndex = 64
        Me.Label4.Text = "RGF Tranche Term"
        Me.Label4.Visible = False
        '
        'chkNRI
        '
        Me.chkNRI.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkNRI.Enabled = False
        Me.chkNRI.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkNRI.Location = New System.Drawing.Point(456, 432)
        Me.chkNRI.Name = "chkNRI"
        Me.chkNRI.Size = New System.Drawing.Size(168, 15)
        Me.chkNRI.TabIndex = 123
        Me.chkNRI.Text = "PAN Declaration (for NRI’s)"
        '
        'LifeLinkWealthSP
        '
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.GPLLSP)
        Me.Name = "LifeLinkWealthSP"
        Me.Size = New System.Drawing.Size(764, 446)
        Me.GPLLSP.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
