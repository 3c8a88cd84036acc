Partial Public Class SmartkidNewULSP
    Inherits LAProducts.Product

#Region "Designer Code"

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GPSKNULSP = New System.Windows.Forms.GroupBox
        Me.txtFRDFlexiBal = New System.Windows.Forms.TextBox
        Me.txtFRDRICH = New System.Windows.Forms.TextBox
        Me.txtFRDMultiplier = New System.Windows.Forms.TextBox
        Me.lblFRDFlexiBal = New System.Windows.Forms.Label
        Me.lblFRDRICH = New System.Windows.Forms.Label
        Me.lblFRDMultiplier = New System.Windows.Forms.Label
        Me.btntopup = New System.Windows.Forms.Button
        Me.chkFRDRGF = New System.Windows.Forms.CheckBox
        Me.btnWithDrawal = New System.Windows.Forms.Button
        Me.txtPODTermOfIllustration = New System.Windows.Forms.TextBox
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
        Me.txtPODAgeofChildMaturity = New System.Windows.Forms.TextBox
        Me.lblPODAgeofChildMaturity = New System.Windows.Forms.Label
        Me.txtPODAgeofChildEntry = New System.Windows.Forms.TextBox
        Me.lblPODAgeofChildEntry = New System.Windows.Forms.Label
        Me.txtFRDRiderTerm2 = New System.Windows.Forms.TextBox
        Me.txtFRDRiderTerm1 = New System.Windows.Forms.TextBox
        Me.txtFRDRiderSA2 = New System.Windows.Forms.TextBox
        Me.txtFRDRiderSA1 = New System.Windows.Forms.TextBox
        Me.txtFRDPreserver = New System.Windows.Forms.TextBox
        Me.txtFRDProtecter = New System.Windows.Forms.TextBox
        Me.txtFRDBalance = New System.Windows.Forms.TextBox
        Me.txtFRDGrowth = New System.Windows.Forms.TextBox
        Me.lblFRDinfo3 = New System.Windows.Forms.Label
        Me.lblFRDinfo2 = New System.Windows.Forms.Label
        Me.chkFRDRider2 = New System.Windows.Forms.CheckBox
        Me.chkFRDRider1 = New System.Windows.Forms.CheckBox
        Me.lblFRDPreserver = New System.Windows.Forms.Label
        Me.lblFRDProtecter = New System.Windows.Forms.Label
        Me.lblFRDBalanced = New System.Windows.Forms.Label
        Me.lblFRDGrowth = New System.Windows.Forms.Label
        Me.lblFRDinfo1 = New System.Windows.Forms.Label
        Me.lblFRDMain = New System.Windows.Forms.Label
        Me.btnSKNULSPGenerateEBI = New System.Windows.Forms.Button
        Me.btnSKNULSPGenerateQPE = New System.Windows.Forms.Button
        Me.txtPODTotalFirstPremium = New System.Windows.Forms.TextBox
        Me.lblPODTotalFirstPremium = New System.Windows.Forms.Label
        Me.txtPODSumAssured = New System.Windows.Forms.TextBox
        Me.txtPODSinglePremium = New System.Windows.Forms.TextBox
        Me.lblPODSumAssured = New System.Windows.Forms.Label
        Me.lblPODTermofIllustration = New System.Windows.Forms.Label
        Me.lblPODSinglePremium = New System.Windows.Forms.Label
        Me.lblPODInfoMain = New System.Windows.Forms.Label
        Me.lblInfo = New System.Windows.Forms.Label
        Me.GPSKNULSP.SuspendLayout()
        Me.SuspendLayout()
        '
        'GPSKNULSP
        '
        Me.GPSKNULSP.Controls.Add(Me.txtFRDFlexiBal)
        Me.GPSKNULSP.Controls.Add(Me.txtFRDRICH)
        Me.GPSKNULSP.Controls.Add(Me.txtFRDMultiplier)
        Me.GPSKNULSP.Controls.Add(Me.lblFRDFlexiBal)
        Me.GPSKNULSP.Controls.Add(Me.lblFRDRICH)
        Me.GPSKNULSP.Controls.Add(Me.lblFRDMultiplier)
        Me.GPSKNULSP.Controls.Add(Me.btntopup)
        Me.GPSKNULSP.Controls.Add(Me.chkFRDRGF)
        Me.GPSKNULSP.Controls.Add(Me.btnWithDrawal)
        Me.GPSKNULSP.Controls.Add(Me.txtPODTermOfIllustration)
        Me.GPSKNULSP.Controls.Add(Me.cmbLAPayModeFPD)
        Me.GPSKNULSP.Controls.Add(Me.lblPayModefpd)
        Me.GPSKNULSP.Controls.Add(Me.txtLACollectedFirstPremium)
        Me.GPSKNULSP.Controls.Add(Me.lblLACollectedFirstPremium)
        Me.GPSKNULSP.Controls.Add(Me.chkLAEBIProofProvided)
        Me.GPSKNULSP.Controls.Add(Me.btnDelete)
        Me.GPSKNULSP.Controls.Add(Me.cmbLAIncomeProof)
        Me.GPSKNULSP.Controls.Add(Me.lblLAIncomeProof)
        Me.GPSKNULSP.Controls.Add(Me.txtLAMICRCode)
        Me.GPSKNULSP.Controls.Add(Me.txtLAPinCode)
        Me.GPSKNULSP.Controls.Add(Me.cmbLAIdentityProof)
        Me.GPSKNULSP.Controls.Add(Me.cmbLAAddressProof)
        Me.GPSKNULSP.Controls.Add(Me.txtLAApplicationNo)
        Me.GPSKNULSP.Controls.Add(Me.chkLANomProposerAppointee)
        Me.GPSKNULSP.Controls.Add(Me.chkLAHtWt)
        Me.GPSKNULSP.Controls.Add(Me.lblLAMICRCode)
        Me.GPSKNULSP.Controls.Add(Me.lblLAPinCode)
        Me.GPSKNULSP.Controls.Add(Me.lblLAIdentityProof)
        Me.GPSKNULSP.Controls.Add(Me.lblLAAddressProof)
        Me.GPSKNULSP.Controls.Add(Me.lblLAApplicationNo)
        Me.GPSKNULSP.Controls.Add(Me.lblLAMain)
        Me.GPSKNULSP.Controls.Add(Me.txtPODAgeofChildMaturity)
        Me.GPSKNULSP.Controls.Add(Me.lblPODAgeofChildMaturity)
        Me.GPSKNULSP.Controls.Add(Me.txtPODAgeofChildEntry)
        Me.GPSKNULSP.Controls.Add(Me.lblPODAgeofChildEntry)
        Me.GPSKNULSP.Controls.Add(Me.txtFRDRiderTerm2)
        Me.GPSKNULSP.Controls.Add(Me.txtFRDRiderTerm1)
        Me.GPSKNULSP.Controls.Add(Me.txtFRDRiderSA2)
        Me.GPSKNULSP.Controls.Add(Me.txtFRDRiderSA1)
        Me.GPSKNULSP.Controls.Add(Me.txtFRDPreserver)
        Me.GPSKNULSP.Controls.Add(Me.txtFRDProtecter)
        Me.GPSKNULSP.Controls.Add(Me.txtFRDBalance)
        Me.GPSKNULSP.Controls.Add(Me.txtFRDGrowth)
        Me.GPSKNULSP.Controls.Add(Me.lblFRDinfo3)
        Me.GPSKNULSP.Controls.Add(Me.lblFRDinfo2)
        Me.GPSKNULSP.Controls.Add(Me.chkFRDRider2)
        Me.GPSKNULSP.Controls.Add(Me.chkFRDRider1)
        Me.GPSKNULSP.Controls.Add(Me.lblFRDPreserver)
        Me.GPSKNULSP.Controls.Add(Me.lblFRDProtecter)
        Me.GPSKNULSP.Controls.Add(Me.lblFRDBalanced)
        Me.GPSKNULSP.Controls.Add(Me.lblFRDGrowth)
        Me.GPSKNULSP.Controls.Add(Me.lblFRDinfo1)
        Me.GPSKNULSP.Controls.Add(Me.lblFRDMain)
        Me.GPSKNULSP.Controls.Add(Me.btnSKNULSPGenerateEBI)
        Me.GPSKNULSP.Controls.Add(Me.btnSKNULSPGenerateQPE)
        Me.GPSKNULSP.Controls.Add(Me.txtPODTotalFirstPremium)
        Me.GPSKNULSP.Controls.Add(Me.lblPODTotalFirstPremium)
        Me.GPSKNULSP.Controls.Add(Me.txtPODSumAssured)
        Me.GPSKNULSP.Controls.Add(Me.txtPODSinglePremium)
        Me.GPSKNULSP.Controls.Add(Me.lblPODSumAssured)
        Me.GPSKNULSP.Controls.Add(Me.lblPODTermofIllustration)
        Me.GPSKNULSP.Controls.Add(Me.lblPODSinglePremium)
        Me.GPSKNULSP.Controls.Add(Me.lblPODInfoMain)
        Me.GPSKNULSP.Controls.Add(Me.lblInfo)
        Me.GPSKNULSP.Location = New System.Drawing.Point(0, -5)
        Me.GPSKNULSP.Name = "GPSKNULSP"
        Me.GPSKNULSP.Size = New System.Drawing.Size(764, 485)
        Me.GPSKNULSP.TabIndex = 0
        Me.GPSKNULSP.TabStop = False
        '
        'txtFRDFlexiBal
        '
        Me.txtFRDFlexiBal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDFlexiBal.Location = New System.Drawing.Point(235, 259)
        Me.txtFRDFlexiBal.MaxLength = 3
        Me.txtFRDFlexiBal.Name = "txtFRDFlexiBal"
        Me.txtFRDFlexiBal.Size = New System.Drawing.Size(57, 20)
        Me.txtFRDFlexiBal.TabIndex = 24
        Me.txtFRDFlexiBal.Text = "0"
        '
        'txtFRDRICH
        '
        Me.txtFRDRICH.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRICH.Location = New System.Drawing.Point(235, 237)
        Me.txtFRDRICH.MaxLength = 3
        Me.txtFRDRICH.Name = "txtFRDRICH"
        Me.txtFRDRICH.Size = New System.Drawing.Size(57, 20)
        Me.txtFRDRICH.TabIndex = 22
        Me.txtFRDRICH.Text = "0"
        '
        'txtFRDMultiplier
        '
        Me.txtFRDMultiplier.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDMultiplier.Location = New System.Drawing.Point(235, 215)
        Me.txtFRDMultiplier.MaxLength = 3
        Me.txtFRDMultiplier.Name = "txtFRDMultiplier"
        Me.txtFRDMultiplier.Size = New System.Drawing.Size(57, 20)
        Me.txtFRDMultiplier.TabIndex = 20
        Me.txtFRDMultiplier.Text = "0"
        '
        'lblFRDFlexiBal
        '
        Me.lblFRDFlexiBal.BackColor = System.Drawing.Color.White
        Me.lblFRDFlexiBal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDFlexiBal.Location = New System.Drawing.Point(6, 259)
        Me.lblFRDFlexiBal.Name = "lblFRDFlexiBal"
        Me.lblFRDFlexiBal.Size = New System.Drawing.Size(224, 16)
        Me.lblFRDFlexiBal.TabIndex = 23
        Me.lblFRDFlexiBal.Text = "d) Flexi Balanced II"
        '
        'lblFRDRICH
        '
        Me.lblFRDRICH.BackColor = System.Drawing.Color.White
        Me.lblFRDRICH.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDRICH.Location = New System.Drawing.Point(6, 237)
        Me.lblFRDRICH.Name = "lblFRDRICH"
        Me.lblFRDRICH.Size = New System.Drawing.Size(224, 16)
        Me.lblFRDRICH.TabIndex = 21
        Me.lblFRDRICH.Text = "c) R.I.C.H. II"
        '
        'lblFRDMultiplier
        '
        Me.lblFRDMultiplier.BackColor = System.Drawing.Color.White
        Me.lblFRDMultiplier.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDMultiplier.Location = New System.Drawing.Point(6, 215)
        Me.lblFRDMultiplier.Name = "lblFRDMultiplier"
        Me.lblFRDMultiplier.Size = New System.Drawing.Size(224, 16)
        Me.lblFRDMultiplier.TabIndex = 19
        Me.lblFRDMultiplier.Text = "b) Multiplier II "
        '
        'btntopup
        '
        Me.btntopup.BackColor = System.Drawing.Color.Gray
        Me.btntopup.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btntopup.Location = New System.Drawing.Point(87, 352)
        Me.btntopup.Name = "btntopup"
        Me.btntopup.Size = New System.Drawing.Size(142, 23)
        Me.btntopup.TabIndex = 39
        Me.btntopup.Text = "Top Up"
        '
        'chkFRDRGF
        '
        Me.chkFRDRGF.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFRDRGF.Location = New System.Drawing.Point(6, 176)
        Me.chkFRDRGF.Name = "chkFRDRGF"
        Me.chkFRDRGF.Size = New System.Drawing.Size(270, 14)
        Me.chkFRDRGF.TabIndex = 16
        Me.chkFRDRGF.Text = "Return Guarantee Fund*"
        '
        'btnWithDrawal
        '
        Me.btnWithDrawal.BackColor = System.Drawing.Color.Gray
        Me.btnWithDrawal.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnWithDrawal.Location = New System.Drawing.Point(235, 352)
        Me.btnWithDrawal.Name = "btnWithDrawal"
        Me.btnWithDrawal.Size = New System.Drawing.Size(142, 23)
        Me.btnWithDrawal.TabIndex = 40
        Me.btnWithDrawal.Text = "WithDrawal"
        '
        'txtPODTermOfIllustration
        '
        Me.txtPODTermOfIllustration.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPODTermOfIllustration.Location = New System.Drawing.Point(552, 110)
        Me.txtPODTermOfIllustration.MaxLength = 2
        Me.txtPODTermOfIllustration.Name = "txtPODTermOfIllustration"
        Me.txtPODTermOfIllustration.ReadOnly = True
        Me.txtPODTermOfIllustration.Size = New System.Drawing.Size(48, 20)
        Me.txtPODTermOfIllustration.TabIndex = 13
        Me.txtPODTermOfIllustration.TabStop = False
        Me.txtPODTermOfIllustration.Text = "0"
        Me.txtPODTermOfIllustration.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmbLAPayModeFPD
        '
        Me.cmbLAPayModeFPD.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAPayModeFPD.Location = New System.Drawing.Point(494, 454)
        Me.cmbLAPayModeFPD.Name = "cmbLAPayModeFPD"
        Me.cmbLAPayModeFPD.Size = New System.Drawing.Size(100, 21)
        Me.cmbLAPayModeFPD.TabIndex = 59
        '
        'lblPayModefpd
        '
        Me.lblPayModefpd.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblPayModefpd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPayModefpd.Location = New System.Drawing.Point(323, 458)
        Me.lblPayModefpd.Name = "lblPayModefpd"
        Me.lblPayModefpd.Size = New System.Drawing.Size(166, 12)
        Me.lblPayModefpd.TabIndex = 58
        Me.lblPayModefpd.Text = "Mode of First Premium Payment"
        '
        'txtLACollectedFirstPremium
        '
        Me.txtLACollectedFirstPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtLACollectedFirstPremium.Location = New System.Drawing.Point(222, 456)
        Me.txtLACollectedFirstPremium.MaxLength = 10
        Me.txtLACollectedFirstPremium.Name = "txtLACollectedFirstPremium"
        Me.txtLACollectedFirstPremium.Size = New System.Drawing.Size(98, 20)
        Me.txtLACollectedFirstPremium.TabIndex = 57
        Me.TotalFPD = ""
        '
        'lblLACollectedFirstPremium
        '
        Me.lblLACollectedFirstPremium.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLACollectedFirstPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLACollectedFirstPremium.Location = New System.Drawing.Point(90, 452)
        Me.lblLACollectedFirstPremium.Name = "lblLACollectedFirstPremium"
        Me.lblLACollectedFirstPremium.Size = New System.Drawing.Size(126, 26)
        Me.lblLACollectedFirstPremium.TabIndex = 56
        Me.lblLACollectedFirstPremium.Text = "Collected Product First Premium Deposit"
        '
        'chkLAEBIProofProvided
        '
        Me.chkLAEBIProofProvided.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkLAEBIProofProvided.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLAEBIProofProvided.Location = New System.Drawing.Point(596, 428)
        Me.chkLAEBIProofProvided.Name = "chkLAEBIProofProvided"
        Me.chkLAEBIProofProvided.Size = New System.Drawing.Size(164, 16)
        Me.chkLAEBIProofProvided.TabIndex = 60
        Me.chkLAEBIProofProvided.Text = "Signed BI Provided"
        '
        'btnDelete
        '
        Me.btnDelete.BackColor = System.Drawing.Color.Gray
        Me.btnDelete.Location = New System.Drawing.Point(6, 456)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(72, 22)
        Me.btnDelete.TabIndex = 63
        Me.btnDelete.Text = "Delete"
        '
        'cmbLAIncomeProof
        '
        Me.cmbLAIncomeProof.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAIncomeProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLAIncomeProof.ItemHeight = 13
        Me.cmbLAIncomeProof.Items.AddRange(New Object() {"Yes", "No"})
        Me.cmbLAIncomeProof.Location = New System.Drawing.Point(80, 428)
        Me.cmbLAIncomeProof.Name = "cmbLAIncomeProof"
        Me.cmbLAIncomeProof.Size = New System.Drawing.Size(160, 21)
        Me.cmbLAIncomeProof.TabIndex = 51
        '
        'lblLAIncomeProof
        '
        Me.lblLAIncomeProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAIncomeProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAIncomeProof.Location = New System.Drawing.Point(8, 430)
        Me.lblLAIncomeProof.Name = "lblLAIncomeProof"
        Me.lblLAIncomeProof.Size = New System.Drawing.Size(72, 14)
        Me.lblLAIncomeProof.TabIndex = 50
        Me.lblLAIncomeProof.Text = "Income Proof"
        '
        'txtLAMICRCode
        '
        Me.txtLAMICRCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLAMICRCode.Location = New System.Drawing.Point(406, 430)
        Me.txtLAMICRCode.MaxLength = 9
        Me.txtLAMICRCode.Name = "txtLAMICRCode"
        Me.txtLAMICRCode.Size = New System.Drawing.Size(77, 20)
        Me.txtLAMICRCode.TabIndex = 53
        Me.MicrCode = ""
        '
        'txtLAPinCode
        '
        Me.txtLAPinCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLAPinCode.Location = New System.Drawing.Point(546, 430)
        Me.txtLAPinCode.MaxLength = 6
        Me.txtLAPinCode.Name = "txtLAPinCode"
        Me.txtLAPinCode.Size = New System.Drawing.Size(46, 20)
        Me.txtLAPinCode.TabIndex = 55
        Me.PinCode = ""
        '
        'cmbLAIdentityProof
        '
        Me.cmbLAIdentityProof.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAIdentityProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLAIdentityProof.ItemHeight = 13
        Me.cmbLAIdentityProof.Items.AddRange(New Object() {"Yes", "No"})
        Me.cmbLAIdentityProof.Location = New System.Drawing.Point(528, 404)
        Me.cmbLAIdentityProof.Name = "cmbLAIdentityProof"
        Me.cmbLAIdentityProof.Size = New System.Drawing.Size(224, 21)
        Me.cmbLAIdentityProof.TabIndex = 49
        '
        'cmbLAAddressProof
        '
        Me.cmbLAAddressProof.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAAddressProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLAAddressProof.ItemHeight = 13
        Me.cmbLAAddressProof.Items.AddRange(New Object() {"Yes", "No"})
        Me.cmbLAAddressProof.Location = New System.Drawing.Point(288, 404)
        Me.cmbLAAddressProof.Name = "cmbLAAddressProof"
        Me.cmbLAAddressProof.Size = New System.Drawing.Size(168, 21)
        Me.cmbLAAddressProof.TabIndex = 47
        '
        'txtLAApplicationNo
        '
        Me.txtLAApplicationNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLAApplicationNo.Location = New System.Drawing.Point(110, 404)
        Me.txtLAApplicationNo.MaxLength = 15
        Me.txtLAApplicationNo.Name = "txtLAApplicationNo"
        Me.txtLAApplicationNo.Size = New System.Drawing.Size(68, 20)
        Me.txtLAApplicationNo.TabIndex = 45
        Me.AppNo = ""
        '
        'chkLANomProposerAppointee
        '
        Me.chkLANomProposerAppointee.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkLANomProposerAppointee.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLANomProposerAppointee.Location = New System.Drawing.Point(596, 462)
        Me.chkLANomProposerAppointee.Name = "chkLANomProposerAppointee"
        Me.chkLANomProposerAppointee.Size = New System.Drawing.Size(164, 14)
        Me.chkLANomProposerAppointee.TabIndex = 62
        Me.chkLANomProposerAppointee.Text = "Nom / Proposer / Appointee"
        '
        'chkLAHtWt
        '
        Me.chkLAHtWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkLAHtWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLAHtWt.Location = New System.Drawing.Point(596, 446)
        Me.chkLAHtWt.Name = "chkLAHtWt"
        Me.chkLAHtWt.Size = New System.Drawing.Size(164, 14)
        Me.chkLAHtWt.TabIndex = 61
        Me.chkLAHtWt.Text = "Ht / Wt & Med Qs Answered"
        '
        'lblLAMICRCode
        '
        Me.lblLAMICRCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAMICRCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAMICRCode.Location = New System.Drawing.Point(242, 430)
        Me.lblLAMICRCode.Name = "lblLAMICRCode"
        Me.lblLAMICRCode.Size = New System.Drawing.Size(162, 20)
        Me.lblLAMICRCode.TabIndex = 52
        Me.lblLAMICRCode.Text = "MICR Code from ECS Mandate"
        '
        'lblLAPinCode
        '
        Me.lblLAPinCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAPinCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAPinCode.Location = New System.Drawing.Point(492, 430)
        Me.lblLAPinCode.Name = "lblLAPinCode"
        Me.lblLAPinCode.Size = New System.Drawing.Size(52, 20)
        Me.lblLAPinCode.TabIndex = 54
        Me.lblLAPinCode.Text = "Pin Code"
        '
        'lblLAIdentityProof
        '
        Me.lblLAIdentityProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAIdentityProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAIdentityProof.Location = New System.Drawing.Point(460, 406)
        Me.lblLAIdentityProof.Name = "lblLAIdentityProof"
        Me.lblLAIdentityProof.Size = New System.Drawing.Size(72, 16)
        Me.lblLAIdentityProof.TabIndex = 48
        Me.lblLAIdentityProof.Text = "Identity Proof"
        '
        'lblLAAddressProof
        '
        Me.lblLAAddressProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAAddressProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAAddressProof.Location = New System.Drawing.Point(178, 406)
        Me.lblLAAddressProof.Name = "lblLAAddressProof"
        Me.lblLAAddressProof.Size = New System.Drawing.Size(110, 16)
        Me.lblLAAddressProof.TabIndex = 46
        Me.lblLAAddressProof.Text = "Address/Photo Proof"
        '
        'lblLAApplicationNo
        '
        Me.lblLAApplicationNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAApplicationNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAApplicationNo.Location = New System.Drawing.Point(6, 406)
        Me.lblLAApplicationNo.Name = "lblLAApplicationNo"
        Me.lblLAApplicationNo.Size = New System.Drawing.Size(110, 14)
        Me.lblLAApplicationNo.TabIndex = 44
        Me.lblLAApplicationNo.Text = "Application Form No."
        '
        'lblLAMain
        '
        Me.lblLAMain.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAMain.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAMain.Location = New System.Drawing.Point(6, 382)
        Me.lblLAMain.Name = "lblLAMain"
        Me.lblLAMain.Size = New System.Drawing.Size(756, 98)
        Me.lblLAMain.TabIndex = 43
        Me.lblLAMain.Text = "Please Enter Additional Fields for Login Assistant (To be filled up by Advisors/F" & _
            "SCs/UMs)"
        '
        'txtPODAgeofChildMaturity
        '
        Me.txtPODAgeofChildMaturity.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPODAgeofChildMaturity.Location = New System.Drawing.Point(552, 86)
        Me.txtPODAgeofChildMaturity.MaxLength = 2
        Me.txtPODAgeofChildMaturity.Name = "txtPODAgeofChildMaturity"
        Me.txtPODAgeofChildMaturity.Size = New System.Drawing.Size(46, 20)
        Me.txtPODAgeofChildMaturity.TabIndex = 7
        Me.txtPODAgeofChildMaturity.Text = "0"
        '
        'lblPODAgeofChildMaturity
        '
        Me.lblPODAgeofChildMaturity.BackColor = System.Drawing.Color.White
        Me.lblPODAgeofChildMaturity.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODAgeofChildMaturity.Location = New System.Drawing.Point(396, 84)
        Me.lblPODAgeofChildMaturity.Name = "lblPODAgeofChildMaturity"
        Me.lblPODAgeofChildMaturity.Size = New System.Drawing.Size(138, 20)
        Me.lblPODAgeofChildMaturity.TabIndex = 6
        Me.lblPODAgeofChildMaturity.Text = "Age of Child at Maturity"
        '
        'txtPODAgeofChildEntry
        '
        Me.txtPODAgeofChildEntry.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPODAgeofChildEntry.Location = New System.Drawing.Point(552, 58)
        Me.txtPODAgeofChildEntry.MaxLength = 2
        Me.txtPODAgeofChildEntry.Name = "txtPODAgeofChildEntry"
        Me.txtPODAgeofChildEntry.Size = New System.Drawing.Size(46, 20)
        Me.txtPODAgeofChildEntry.TabIndex = 5
        Me.txtPODAgeofChildEntry.Text = "0"
        '
        'lblPODAgeofChildEntry
        '
        Me.lblPODAgeofChildEntry.BackColor = System.Drawing.Color.White
        Me.lblPODAgeofChildEntry.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODAgeofChildEntry.Location = New System.Drawing.Point(396, 58)
        Me.lblPODAgeofChildEntry.Name = "lblPODAgeofChildEntry"
        Me.lblPODAgeofChildEntry.Size = New System.Drawing.Size(138, 20)
        Me.lblPODAgeofChildEntry.TabIndex = 4
        Me.lblPODAgeofChildEntry.Text = "Age of Child at Entry"
        '
        'txtFRDRiderTerm2
        '
        Me.txtFRDRiderTerm2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRiderTerm2.Location = New System.Drawing.Point(643, 214)
        Me.txtFRDRiderTerm2.MaxLength = 2
        Me.txtFRDRiderTerm2.Name = "txtFRDRiderTerm2"
        Me.txtFRDRiderTerm2.ReadOnly = True
        Me.txtFRDRiderTerm2.Size = New System.Drawing.Size(79, 20)
        Me.txtFRDRiderTerm2.TabIndex = 36
        Me.txtFRDRiderTerm2.TabStop = False
        Me.txtFRDRiderTerm2.Text = ""
        '
        'txtFRDRiderTerm1
        '
        Me.txtFRDRiderTerm1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRiderTerm1.Location = New System.Drawing.Point(642, 193)
        Me.txtFRDRiderTerm1.MaxLength = 2
        Me.txtFRDRiderTerm1.Name = "txtFRDRiderTerm1"
        Me.txtFRDRiderTerm1.ReadOnly = True
        Me.txtFRDRiderTerm1.Size = New System.Drawing.Size(79, 20)
        Me.txtFRDRiderTerm1.TabIndex = 33
        Me.txtFRDRiderTerm1.TabStop = False
        Me.txtFRDRiderTerm1.Text = ""
        '
        'txtFRDRiderSA2
        '
        Me.txtFRDRiderSA2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRiderSA2.Location = New System.Drawing.Point(553, 215)
        Me.txtFRDRiderSA2.MaxLength = 8
        Me.txtFRDRiderSA2.Name = "txtFRDRiderSA2"
        Me.txtFRDRiderSA2.ReadOnly = True
        Me.txtFRDRiderSA2.Size = New System.Drawing.Size(79, 20)
        Me.txtFRDRiderSA2.TabIndex = 35
        Me.txtFRDRiderSA2.TabStop = False
        Me.txtFRDRiderSA2.Text = ""
        '
        'txtFRDRiderSA1
        '
        Me.txtFRDRiderSA1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRiderSA1.Location = New System.Drawing.Point(553, 193)
        Me.txtFRDRiderSA1.MaxLength = 8
        Me.txtFRDRiderSA1.Name = "txtFRDRiderSA1"
        Me.txtFRDRiderSA1.ReadOnly = True
        Me.txtFRDRiderSA1.Size = New System.Drawing.Size(79, 20)
        Me.txtFRDRiderSA1.TabIndex = 32
        Me.txtFRDRiderSA1.TabStop = False
        Me.txtFRDRiderSA1.Text = ""
        '
        'txtFRDPreserver
        '
        Me.txtFRDPreserver.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDPreserver.Location = New System.Drawing.Point(235, 325)
        Me.txtFRDPreserver.MaxLength = 3
        Me.txtFRDPreserver.Name = "txtFRDPreserver"
        Me.txtFRDPreserver.Size = New System.Drawing.Size(57, 20)
        Me.txtFRDPreserver.TabIndex = 30
        Me.txtFRDPreserver.Text = "0"
        '
        'txtFRDProtecter
        '
        Me.txtFRDProtecter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDProtecter.Location = New System.Drawing.Point(235, 303)
        Me.txtFRDProtecter.MaxLength = 3
        Me.txtFRDProtecter.Name = "txtFRDProtecter"
        Me.txtFRDProtecter.Size = New System.Drawing.Size(57, 20)
        Me.txtFRDProtecter.TabIndex = 28
        Me.txtFRDProtecter.Text = "0"
        '
        'txtFRDBalance
        '
        Me.txtFRDBalance.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDBalance.Location = New System.Drawing.Point(235, 281)
        Me.txtFRDBalance.MaxLength = 3
        Me.txtFRDBalance.Name = "txtFRDBalance"
        Me.txtFRDBalance.Size = New System.Drawing.Size(57, 20)
        Me.txtFRDBalance.TabIndex = 26
        Me.txtFRDBalance.Text = "0"
        '
        'txtFRDGrowth
        '
        Me.txtFRDGrowth.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDGrowth.Location = New System.Drawing.Point(235, 193)
        Me.txtFRDGrowth.MaxLength = 3
        Me.txtFRDGrowth.Name = "txtFRDGrowth"
        Me.txtFRDGrowth.Size = New System.Drawing.Size(57, 20)
        Me.txtFRDGrowth.TabIndex = 18
        Me.txtFRDGrowth.Text = "0"
        '
        'lblFRDinfo3
        '
        Me.lblFRDinfo3.BackColor = System.Drawing.Color.White
        Me.lblFRDinfo3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDinfo3.Location = New System.Drawing.Point(643, 172)
        Me.lblFRDinfo3.Name = "lblFRDinfo3"
        Me.lblFRDinfo3.Size = New System.Drawing.Size(77, 17)
        Me.lblFRDinfo3.TabIndex = 38
        Me.lblFRDinfo3.Text = "Rider Term"
        '
        'lblFRDinfo2
        '
        Me.lblFRDinfo2.BackColor = System.Drawing.Color.White
        Me.lblFRDinfo2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDinfo2.Location = New System.Drawing.Point(553, 172)
        Me.lblFRDinfo2.Name = "lblFRDinfo2"
        Me.lblFRDinfo2.Size = New System.Drawing.Size(76, 17)
        Me.lblFRDinfo2.TabIndex = 37
        Me.lblFRDinfo2.Text = "Rider SA"
        '
        'chkFRDRider2
        '
        Me.chkFRDRider2.BackColor = System.Drawing.Color.White
        Me.chkFRDRider2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFRDRider2.Location = New System.Drawing.Point(299, 215)
        Me.chkFRDRider2.Name = "chkFRDRider2"
        Me.chkFRDRider2.Size = New System.Drawing.Size(249, 16)
        Me.chkFRDRider2.TabIndex = 34
        Me.chkFRDRider2.Text = "Income Benefit Rider"
        '
        'chkFRDRider1
        '
        Me.chkFRDRider1.BackColor = System.Drawing.Color.White
        Me.chkFRDRider1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFRDRider1.Location = New System.Drawing.Point(299, 193)
        Me.chkFRDRider1.Name = "chkFRDRider1"
        Me.chkFRDRider1.Size = New System.Drawing.Size(249, 16)
        Me.chkFRDRider1.TabIndex = 31
        Me.chkFRDRider1.Text = "Accident And Disability Benefit Rider"
        '
        'lblFRDPreserver
        '
        Me.lblFRDPreserver.BackColor = System.Drawing.Color.White
        Me.lblFRDPreserver.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDPreserver.Location = New System.Drawing.Point(6, 325)
        Me.lblFRDPreserver.Name = "lblFRDPreserver"
        Me.lblFRDPreserver.Size = New System.Drawing.Size(224, 16)
        Me.lblFRDPreserver.TabIndex = 29
        Me.lblFRDPreserver.Text = "g) Preserver"
        '
        'lblFRDProtecter
        '
        Me.lblFRDProtecter.BackColor = System.Drawing.Color.White
        Me.lblFRDProtecter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDProtecter.Location = New System.Drawing.Point(6, 303)
        Me.lblFRDProtecter.Name = "lblFRDProtecter"
        Me.lblFRDProtecter.Size = New System.Drawing.Size(224, 16)
        Me.lblFRDProtecter.TabIndex = 27
        Me.lblFRDProtecter.Text = "f) Protector II"
        '
        'lblFRDBalanced
        '
        Me.lblFRDBalanced.BackColor = System.Drawing.Color.White
        Me.lblFRDBalanced.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDBalanced.Location = New System.Drawing.Point(6, 281)
        Me.lblFRDBalanced.Name = "lblFRDBalanced"
        Me.lblFRDBalanced.Size = New System.Drawing.Size(224, 16)
        Me.lblFRDBalanced.TabIndex = 25
        Me.lblFRDBalanced.Text = "e) Balancer II"
        '
        'lblFRDGrowth
        '
        Me.lblFRDGrowth.BackColor = System.Drawing.Color.White
        Me.lblFRDGrowth.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDGrowth.Location = New System.Drawing.Point(6, 193)
        Me.lblFRDGrowth.Name = "lblFRDGrowth"
        Me.lblFRDGrowth.Size = New System.Drawing.Size(224, 16)
        Me.lblFRDGrowth.TabIndex = 17
        Me.lblFRDGrowth.Text = "a) Flexi Growth II "
        '
        'lblFRDinfo1
        '
        Me.lblFRDinfo1.BackColor = System.Drawing.Color.White
        Me.lblFRDinfo1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDinfo1.Location = New System.Drawing.Point(6, 158)
        Me.lblFRDinfo1.Name = "lblFRDinfo1"
        Me.lblFRDinfo1.Size = New System.Drawing.Size(198, 16)
        Me.lblFRDinfo1.TabIndex = 15
        Me.lblFRDinfo1.Text = "Fund Allocation"
        '
        'lblFRDMain
        '
        Me.lblFRDMain.BackColor = System.Drawing.Color.White
        Me.lblFRDMain.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDMain.Location = New System.Drawing.Point(6, 138)
        Me.lblFRDMain.Name = "lblFRDMain"
        Me.lblFRDMain.Size = New System.Drawing.Size(754, 16)
        Me.lblFRDMain.TabIndex = 14
        Me.lblFRDMain.Text = "Please Enter Fund and Rider Details"
        '
        'btnSKNULSPGenerateEBI
        '
        Me.btnSKNULSPGenerateEBI.BackColor = System.Drawing.Color.Gray
        Me.btnSKNULSPGenerateEBI.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSKNULSPGenerateEBI.Location = New System.Drawing.Point(382, 353)
        Me.btnSKNULSPGenerateEBI.Name = "btnGenerateEBI"
        Me.btnSKNULSPGenerateEBI.Size = New System.Drawing.Size(142, 23)
        Me.btnSKNULSPGenerateEBI.TabIndex = 42
        Me.btnSKNULSPGenerateEBI.Text = "Generate EBI"
        '
        'btnSKNULSPGenerateQPE
        '
        Me.btnSKNULSPGenerateQPE.BackColor = System.Drawing.Color.Gray
        Me.btnSKNULSPGenerateQPE.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSKNULSPGenerateQPE.Location = New System.Drawing.Point(383, 298)
        Me.btnSKNULSPGenerateQPE.Name = "btnGenerateQPE"
        Me.btnSKNULSPGenerateQPE.Size = New System.Drawing.Size(142, 23)
        Me.btnSKNULSPGenerateQPE.TabIndex = 41
        Me.btnSKNULSPGenerateQPE.Text = "Generate InstaQuote"
        Me.btnSKNULSPGenerateQPE.Visible = False
        '
        'txtPODTotalFirstPremium
        '
        Me.txtPODTotalFirstPremium.Enabled = False
        Me.txtPODTotalFirstPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPODTotalFirstPremium.Location = New System.Drawing.Point(134, 86)
        Me.txtPODTotalFirstPremium.Name = "txtPODTotalFirstPremium"
        Me.txtPODTotalFirstPremium.ReadOnly = True
        Me.txtPODTotalFirstPremium.Size = New System.Drawing.Size(92, 20)
        Me.txtPODTotalFirstPremium.TabIndex = 10
        Me.txtPODTotalFirstPremium.TabStop = False
        Me.txtPODTotalFirstPremium.Text = "0"
        '
        'lblPODTotalFirstPremium
        '
        Me.lblPODTotalFirstPremium.BackColor = System.Drawing.Color.White
        Me.lblPODTotalFirstPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODTotalFirstPremium.Location = New System.Drawing.Point(16, 86)
        Me.lblPODTotalFirstPremium.Name = "lblPODTotalFirstPremium"
        Me.lblPODTotalFirstPremium.Size = New System.Drawing.Size(110, 20)
        Me.lblPODTotalFirstPremium.TabIndex = 9
        Me.lblPODTotalFirstPremium.Text = "Total First Premium"
        '
        'txtPODSumAssured
        '
        Me.txtPODSumAssured.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPODSumAssured.Location = New System.Drawing.Point(134, 110)
        Me.txtPODSumAssured.Name = "txtPODSumAssured"
        Me.txtPODSumAssured.ReadOnly = True
        Me.txtPODSumAssured.Size = New System.Drawing.Size(92, 20)
        Me.txtPODSumAssured.TabIndex = 11
        Me.txtPODSumAssured.TabStop = False
        Me.txtPODSumAssured.Text = "0"
        '
        'txtPODSinglePremium
        '
        Me.txtPODSinglePremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPODSinglePremium.Location = New System.Drawing.Point(134, 58)
        Me.txtPODSinglePremium.MaxLength = 8
        Me.txtPODSinglePremium.Name = "txtPODSinglePremium"
        Me.txtPODSinglePremium.Size = New System.Drawing.Size(92, 20)
        Me.txtPODSinglePremium.TabIndex = 3
        Me.txtPODSinglePremium.Text = "0"
        '
        'lblPODSumAssured
        '
        Me.lblPODSumAssured.BackColor = System.Drawing.Color.White
        Me.lblPODSumAssured.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODSumAssured.Location = New System.Drawing.Point(16, 110)
        Me.lblPODSumAssured.Name = "lblPODSumAssured"
        Me.lblPODSumAssured.Size = New System.Drawing.Size(109, 20)
        Me.lblPODSumAssured.TabIndex = 8
        Me.lblPODSumAssured.Text = "Sum Assured"
        '
        'lblPODTermofIllustration
        '
        Me.lblPODTermofIllustration.BackColor = System.Drawing.Color.White
        Me.lblPODTermofIllustration.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODTermofIllustration.Location = New System.Drawing.Point(396, 110)
        Me.lblPODTermofIllustration.Name = "lblPODTermofIllustration"
        Me.lblPODTermofIllustration.Size = New System.Drawing.Size(138, 20)
        Me.lblPODTermofIllustration.TabIndex = 12
        Me.lblPODTermofIllustration.Text = "Term of Illustration"
        '
        'lblPODSinglePremium
        '
        Me.lblPODSinglePremium.BackColor = System.Drawing.Color.White
        Me.lblPODSinglePremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODSinglePremium.Location = New System.Drawing.Point(16, 58)
        Me.lblPODSinglePremium.Name = "lblPODSinglePremium"
        Me.lblPODSinglePremium.Size = New System.Drawing.Size(110, 20)
        Me.lblPODSinglePremium.TabIndex = 2
        Me.lblPODSinglePremium.Text = "Single Premium"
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
        Me.lblInfo.Text = "OBTERO Pru SmartKid New Unit-linked Single Premium (U45) "
        Me.lblInfo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SmartkidNewULSP
        '
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.GPSKNULSP)
        Me.Name = "SmartkidNewULSP"
        Me.Size = New System.Drawing.Size(764, 480)
        Me.GPSKNULSP.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region
End Class
