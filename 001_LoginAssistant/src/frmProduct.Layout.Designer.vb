Partial Public Class frmProduct
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProduct))
        Me.picLogo = New System.Windows.Forms.PictureBox
        Me.GPPersonalDetails = New System.Windows.Forms.GroupBox
        Me.chkPDDistanceMarket = New System.Windows.Forms.CheckBox
        Me.chkPDServiceTax = New System.Windows.Forms.CheckBox
        Me.lblPDAnri = New System.Windows.Forms.Label
        Me.cmbPDNRI = New System.Windows.Forms.ComboBox
        Me.lblPDAgent = New System.Windows.Forms.Label
        Me.cmbPDYear = New System.Windows.Forms.ComboBox
        Me.cmbPDMonth = New System.Windows.Forms.ComboBox
        Me.cmbPDDay = New System.Windows.Forms.ComboBox
        Me.chkPDStaff = New System.Windows.Forms.CheckBox
        Me.cmbCity = New System.Windows.Forms.ComboBox
        Me.lblCity = New System.Windows.Forms.Label
        Me.cmbPDMaritalStatus = New System.Windows.Forms.ComboBox
        Me.cmbState = New System.Windows.Forms.ComboBox
        Me.lblPDMaritalStatus = New System.Windows.Forms.Label
        Me.cmbPDAgeProof = New System.Windows.Forms.ComboBox
        Me.txtPDCurrentAge = New System.Windows.Forms.TextBox
        Me.cmbPDGender = New System.Windows.Forms.ComboBox
        Me.txtPDLastName = New System.Windows.Forms.TextBox
        Me.lblState = New System.Windows.Forms.Label
        Me.txtPDFirstName = New System.Windows.Forms.TextBox
        Me.lblPDAgeProof = New System.Windows.Forms.Label
        Me.lblPDCurrentAge = New System.Windows.Forms.Label
        Me.lblPDGender = New System.Windows.Forms.Label
        Me.lblPDDOB = New System.Windows.Forms.Label
        Me.lblPDLastName = New System.Windows.Forms.Label
        Me.lblPDFirstName = New System.Windows.Forms.Label
        Me.GPBelow = New System.Windows.Forms.GroupBox
        Me.ChkNRI = New System.Windows.Forms.CheckBox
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
        Me.txtIcareIIAppNo = New System.Windows.Forms.TextBox
        Me.txtLAApplicationNo = New System.Windows.Forms.TextBox
        Me.chkLANomProposerAppointee = New System.Windows.Forms.CheckBox
        Me.chkLAHtWt = New System.Windows.Forms.CheckBox
        Me.lblLAMICRCode = New System.Windows.Forms.Label
        Me.lblLAPinCode = New System.Windows.Forms.Label
        Me.lblLAIdentityProof = New System.Windows.Forms.Label
        Me.lblIcareIIAppNo = New System.Windows.Forms.Label
        Me.lblLAAddressProof = New System.Windows.Forms.Label
        Me.lblLAApplicationNo = New System.Windows.Forms.Label
        Me.lblLAMain = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.chkCombo = New System.Windows.Forms.CheckBox
        Me.cmbProduct = New System.Windows.Forms.ComboBox
        Me.btnAddProduct = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnPrintInstaQuote = New System.Windows.Forms.Button
        Me.btnCombo = New System.Windows.Forms.Button
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.gbECSdd = New System.Windows.Forms.GroupBox
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.TextBox5 = New System.Windows.Forms.TextBox
        Me.TextBox4 = New System.Windows.Forms.TextBox
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.gbCreditCard = New System.Windows.Forms.GroupBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.TextBox12 = New System.Windows.Forms.TextBox
        Me.TextBox11 = New System.Windows.Forms.TextBox
        Me.TextBox10 = New System.Windows.Forms.TextBox
        Me.TextBox9 = New System.Windows.Forms.TextBox
        Me.TextBox8 = New System.Windows.Forms.TextBox
        Me.TextBox7 = New System.Windows.Forms.TextBox
        Me.TextBox6 = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblPaymentMode = New System.Windows.Forms.Label
        Me.gbIsIcareII = New System.Windows.Forms.GroupBox
        Me.btnGenerateEBI = New System.Windows.Forms.Button
        Me.btnTopUp = New System.Windows.Forms.Button
        Me.btnInstaquote = New System.Windows.Forms.Button
        Me.cmbIsIcareii = New System.Windows.Forms.ComboBox
        Me.lblIsIcareII = New System.Windows.Forms.Label
        Me.lblUserControlName = New System.Windows.Forms.Label
        CType(Me.picLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GPPersonalDetails.SuspendLayout()
        Me.GPBelow.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbECSdd.SuspendLayout()
        Me.gbCreditCard.SuspendLayout()
        Me.gbIsIcareII.SuspendLayout()
        Me.SuspendLayout()
        '
        'picLogo
        '
        Me.picLogo.Image = CType(resources.GetObject("picLogo.Image"), System.Drawing.Image)
        Me.picLogo.Location = New System.Drawing.Point(560, 16)
        Me.picLogo.Name = "picLogo"
        Me.picLogo.Size = New System.Drawing.Size(194, 47)
        Me.picLogo.TabIndex = 17
        Me.picLogo.TabStop = False
        '
        'GPPersonalDetails
        '
        Me.GPPersonalDetails.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GPPersonalDetails.Controls.Add(Me.chkPDDistanceMarket)
        Me.GPPersonalDetails.Controls.Add(Me.chkPDServiceTax)
        Me.GPPersonalDetails.Controls.Add(Me.lblPDAnri)
        Me.GPPersonalDetails.Controls.Add(Me.cmbPDNRI)
        Me.GPPersonalDetails.Controls.Add(Me.lblPDAgent)
        Me.GPPersonalDetails.Controls.Add(Me.cmbPDYear)
        Me.GPPersonalDetails.Controls.Add(Me.cmbPDMonth)
        Me.GPPersonalDetails.Controls.Add(Me.cmbPDDay)
        Me.GPPersonalDetails.Controls.Add(Me.chkPDStaff)
        Me.GPPersonalDetails.Controls.Add(Me.cmbCity)
        Me.GPPersonalDetails.Controls.Add(Me.lblCity)
        Me.GPPersonalDetails.Controls.Add(Me.cmbPDMaritalStatus)
        Me.GPPersonalDetails.Controls.Add(Me.cmbState)
        Me.GPPersonalDetails.Controls.Add(Me.lblPDMaritalStatus)
        Me.GPPersonalDetails.Controls.Add(Me.cmbPDAgeProof)
        Me.GPPersonalDetails.Controls.Add(Me.txtPDCurrentAge)
        Me.GPPersonalDetails.Controls.Add(Me.cmbPDGender)
        Me.GPPersonalDetails.Controls.Add(Me.txtPDLastName)
        Me.GPPersonalDetails.Controls.Add(Me.lblState)
        Me.GPPersonalDetails.Controls.Add(Me.txtPDFirstName)
        Me.GPPersonalDetails.Controls.Add(Me.lblPDAgeProof)
        Me.GPPersonalDetails.Controls.Add(Me.lblPDCurrentAge)
        Me.GPPersonalDetails.Controls.Add(Me.lblPDGender)
        Me.GPPersonalDetails.Controls.Add(Me.lblPDDOB)
        Me.GPPersonalDetails.Controls.Add(Me.lblPDLastName)
        Me.GPPersonalDetails.Controls.Add(Me.lblPDFirstName)
        Me.GPPersonalDetails.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GPPersonalDetails.Location = New System.Drawing.Point(6, 77)
        Me.GPPersonalDetails.Name = "GPPersonalDetails"
        Me.GPPersonalDetails.Size = New System.Drawing.Size(371, 148)
        Me.GPPersonalDetails.TabIndex = 0
        Me.GPPersonalDetails.TabStop = False
        Me.GPPersonalDetails.Text = "Please Enter Personal Details"
        '
        'chkPDDistanceMarket
        '
        Me.chkPDDistanceMarket.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.chkPDDistanceMarket.Location = New System.Drawing.Point(358, 46)
        Me.chkPDDistanceMarket.Name = "chkPDDistanceMarket"
        Me.chkPDDistanceMarket.Size = New System.Drawing.Size(254, 32)
        Me.chkPDDistanceMarket.TabIndex = 21
        Me.chkPDDistanceMarket.Text = "Distance Marketing"
        '
        'chkPDServiceTax
        '
        Me.chkPDServiceTax.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.chkPDServiceTax.Location = New System.Drawing.Point(616, 48)
        Me.chkPDServiceTax.Name = "chkPDServiceTax"
        Me.chkPDServiceTax.Size = New System.Drawing.Size(149, 30)
        Me.chkPDServiceTax.TabIndex = 8
        Me.chkPDServiceTax.Text = "Proposer from JnK/Bahrain/Dubai only"
        Me.chkPDServiceTax.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.chkPDServiceTax.Visible = False
        '
        'lblPDAnri
        '
        Me.lblPDAnri.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPDAnri.Location = New System.Drawing.Point(636, 26)
        Me.lblPDAnri.Name = "lblPDAnri"
        Me.lblPDAnri.Size = New System.Drawing.Size(34, 14)
        Me.lblPDAnri.TabIndex = 20
        Me.lblPDAnri.Text = "NRI"
        Me.lblPDAnri.Visible = False
        '
        'cmbPDNRI
        '
        Me.cmbPDNRI.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPDNRI.Items.AddRange(New Object() {"Yes", "No"})
        Me.cmbPDNRI.Location = New System.Drawing.Point(672, 20)
        Me.cmbPDNRI.Name = "cmbPDNRI"
        Me.cmbPDNRI.Size = New System.Drawing.Size(62, 23)
        Me.cmbPDNRI.TabIndex = 7
        Me.cmbPDNRI.Visible = False
        '
        'lblPDAgent
        '
        Me.lblPDAgent.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPDAgent.Location = New System.Drawing.Point(128, 46)
        Me.lblPDAgent.Name = "lblPDAgent"
        Me.lblPDAgent.Size = New System.Drawing.Size(214, 16)
        Me.lblPDAgent.TabIndex = 17
        Me.lblPDAgent.Text = "Applicable for noncommission Agent only"
        '
        'cmbPDYear
        '
        Me.cmbPDYear.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPDYear.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cmbPDYear.Location = New System.Drawing.Point(158, 84)
        Me.cmbPDYear.Name = "cmbPDYear"
        Me.cmbPDYear.Size = New System.Drawing.Size(56, 21)
        Me.cmbPDYear.TabIndex = 10
        '
        'cmbPDMonth
        '
        Me.cmbPDMonth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPDMonth.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cmbPDMonth.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12"})
        Me.cmbPDMonth.Location = New System.Drawing.Point(120, 84)
        Me.cmbPDMonth.Name = "cmbPDMonth"
        Me.cmbPDMonth.Size = New System.Drawing.Size(38, 21)
        Me.cmbPDMonth.TabIndex = 9
        '
        'cmbPDDay
        '
        Me.cmbPDDay.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPDDay.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cmbPDDay.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30", "31"})
        Me.cmbPDDay.Location = New System.Drawing.Point(80, 84)
        Me.cmbPDDay.Name = "cmbPDDay"
        Me.cmbPDDay.Size = New System.Drawing.Size(38, 21)
        Me.cmbPDDay.TabIndex = 8
        '
        'chkPDStaff
        '
        Me.chkPDStaff.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkPDStaff.Location = New System.Drawing.Point(8, 46)
        Me.chkPDStaff.Name = "chkPDStaff"
        Me.chkPDStaff.Size = New System.Drawing.Size(118, 15)
        Me.chkPDStaff.TabIndex = 6
        Me.chkPDStaff.Text = "Is Proposer a Staff "
        '
        'cmbCity
        '
        Me.cmbCity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCity.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbCity.ItemHeight = 13
        Me.cmbCity.Items.AddRange(New Object() {"Select"})
        Me.cmbCity.Location = New System.Drawing.Point(616, 116)
        Me.cmbCity.Name = "cmbCity"
        Me.cmbCity.Size = New System.Drawing.Size(155, 21)
        Me.cmbCity.TabIndex = 16
        '
        'lblCity
        '
        Me.lblCity.BackColor = System.Drawing.Color.White
        Me.lblCity.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCity.Location = New System.Drawing.Point(541, 121)
        Me.lblCity.Name = "lblCity"
        Me.lblCity.Size = New System.Drawing.Size(74, 16)
        Me.lblCity.TabIndex = 15
        Me.lblCity.Text = "Sourcing City"
        '
        'cmbPDMaritalStatus
        '
        Me.cmbPDMaritalStatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPDMaritalStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPDMaritalStatus.ItemHeight = 13
        Me.cmbPDMaritalStatus.Items.AddRange(New Object() {"Single", "Married", "Divorced", "Widowed"})
        Me.cmbPDMaritalStatus.Location = New System.Drawing.Point(648, 84)
        Me.cmbPDMaritalStatus.Name = "cmbPDMaritalStatus"
        Me.cmbPDMaritalStatus.Size = New System.Drawing.Size(110, 21)
        Me.cmbPDMaritalStatus.TabIndex = 16
        '
        'cmbState
        '
        Me.cmbState.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbState.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbState.Items.AddRange(New Object() {""})
        Me.cmbState.Location = New System.Drawing.Point(370, 116)
        Me.cmbState.Name = "cmbState"
        Me.cmbState.Size = New System.Drawing.Size(154, 21)
        Me.cmbState.TabIndex = 14
        '
        'lblPDMaritalStatus
        '
        Me.lblPDMaritalStatus.BackColor = System.Drawing.Color.White
        Me.lblPDMaritalStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPDMaritalStatus.Location = New System.Drawing.Point(574, 88)
        Me.lblPDMaritalStatus.Name = "lblPDMaritalStatus"
        Me.lblPDMaritalStatus.Size = New System.Drawing.Size(74, 16)
        Me.lblPDMaritalStatus.TabIndex = 15
        Me.lblPDMaritalStatus.Text = "Marital Status"
        '
        'cmbPDAgeProof
        '
        Me.cmbPDAgeProof.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPDAgeProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPDAgeProof.Items.AddRange(New Object() {"Aadhaar Authentication", "Age Proof Not Mandatory", "Age Proof not Submitted", "Baptism Certificate frm Church", _
                                                      "Birth cert. from hosptl < 5yrs", "Brth Cert from Gram Panchayat", "Central Govt. Health Schm Cert", "CGHS card for depndnt age prf", _
                                                      "Declaration by Gram Panchayat", "Def I-Card for Depndnt age prf", "Defence I Card", "Domicile Certificate", _
                                                      "Driving License", "Driving License < 1yr", "Employers Certificate", "ESIS Card", _
                                                      "Existing Client - Non Standard", "Existing Client - Standard", "Government ID.", "Govt.Service Register Extract", _
                                                      "HR Declaration", "OBTERO Pru Advisor ID", "LIC Policy-Non-Standard proof", "LIC Policy - standard proof", _
                                                      "Marriage Cert from Church", "MRTA Policy", "Municipal Record", "Org. declaration for the customers", _
                                                      "PAN Card", "Passport", "Pilgrim Pass", "Private LIC Policy", _
                                                      "Provident Fund Statement", "Ration Card", "School/College Record", "SSC/HSC Certificate", _
                                                      "Voters ID Card"})
        Me.cmbPDAgeProof.Location = New System.Drawing.Point(370, 84)
        Me.cmbPDAgeProof.Name = "cmbPDAgeProof"
        Me.cmbPDAgeProof.Size = New System.Drawing.Size(202, 21)
        Me.cmbPDAgeProof.Sorted = True
        Me.cmbPDAgeProof.TabIndex = 14
        '
        'txtPDCurrentAge
        '
        Me.txtPDCurrentAge.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPDCurrentAge.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPDCurrentAge.Location = New System.Drawing.Point(278, 84)
        Me.txtPDCurrentAge.Name = "txtPDCurrentAge"
        Me.txtPDCurrentAge.ReadOnly = True
        Me.txtPDCurrentAge.Size = New System.Drawing.Size(36, 20)
        Me.txtPDCurrentAge.TabIndex = 12
        Me.txtPDCurrentAge.TabStop = False
        '
        'cmbPDGender
        '
        Me.cmbPDGender.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPDGender.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPDGender.Items.AddRange(New Object() {"Male", "Female"})
        Me.cmbPDGender.Location = New System.Drawing.Point(610, 21)
        Me.cmbPDGender.Name = "cmbPDGender"
        Me.cmbPDGender.Size = New System.Drawing.Size(63, 21)
        Me.cmbPDGender.TabIndex = 5
        '
        'txtPDLastName
        '
        Me.txtPDLastName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPDLastName.Location = New System.Drawing.Point(314, 21)
        Me.txtPDLastName.MaxLength = 30
        Me.txtPDLastName.Name = "txtPDLastName"
        Me.txtPDLastName.Size = New System.Drawing.Size(228, 21)
        Me.txtPDLastName.TabIndex = 3
        '
        'lblState
        '
        Me.lblState.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblState.Location = New System.Drawing.Point(281, 119)
        Me.lblState.Name = "lblState"
        Me.lblState.Size = New System.Drawing.Size(85, 20)
        Me.lblState.TabIndex = 13
        Me.lblState.Text = "Sourcing State"
        '
        'txtPDFirstName
        '
        Me.txtPDFirstName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPDFirstName.Location = New System.Drawing.Point(60, 21)
        Me.txtPDFirstName.MaxLength = 30
        Me.txtPDFirstName.Name = "txtPDFirstName"
        Me.txtPDFirstName.Size = New System.Drawing.Size(202, 21)
        Me.txtPDFirstName.TabIndex = 1
        '
        'lblPDAgeProof
        '
        Me.lblPDAgeProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPDAgeProof.Location = New System.Drawing.Point(316, 84)
        Me.lblPDAgeProof.Name = "lblPDAgeProof"
        Me.lblPDAgeProof.Size = New System.Drawing.Size(56, 20)
        Me.lblPDAgeProof.TabIndex = 13
        Me.lblPDAgeProof.Text = "Age Proof"
        '
        'lblPDCurrentAge
        '
        Me.lblPDCurrentAge.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPDCurrentAge.Location = New System.Drawing.Point(214, 84)
        Me.lblPDCurrentAge.Name = "lblPDCurrentAge"
        Me.lblPDCurrentAge.Size = New System.Drawing.Size(66, 20)
        Me.lblPDCurrentAge.TabIndex = 11
        Me.lblPDCurrentAge.Text = "Current Age"
        '
        'lblPDGender
        '
        Me.lblPDGender.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPDGender.Location = New System.Drawing.Point(564, 21)
        Me.lblPDGender.Name = "lblPDGender"
        Me.lblPDGender.Size = New System.Drawing.Size(44, 20)
        Me.lblPDGender.TabIndex = 4
        Me.lblPDGender.Text = "Gender"
        '
        'lblPDDOB
        '
        Me.lblPDDOB.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPDDOB.Location = New System.Drawing.Point(10, 84)
        Me.lblPDDOB.Name = "lblPDDOB"
        Me.lblPDDOB.Size = New System.Drawing.Size(68, 20)
        Me.lblPDDOB.TabIndex = 7
        Me.lblPDDOB.Text = "Date of Birth"
        '
        'lblPDLastName
        '
        Me.lblPDLastName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPDLastName.Location = New System.Drawing.Point(262, 21)
        Me.lblPDLastName.Name = "lblPDLastName"
        Me.lblPDLastName.Size = New System.Drawing.Size(56, 20)
        Me.lblPDLastName.TabIndex = 2
        Me.lblPDLastName.Text = "LastName"
        '
        'lblPDFirstName
        '
        Me.lblPDFirstName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPDFirstName.Location = New System.Drawing.Point(6, 21)
        Me.lblPDFirstName.Name = "lblPDFirstName"
        Me.lblPDFirstName.Size = New System.Drawing.Size(60, 20)
        Me.lblPDFirstName.TabIndex = 0
        Me.lblPDFirstName.Text = "First Name"
        '
        'GPBelow
        '
        Me.GPBelow.Controls.Add(Me.ChkNRI)
        Me.GPBelow.Controls.Add(Me.ChkPan)
        Me.GPBelow.Controls.Add(Me.chkFrm60)
        Me.GPBelow.Controls.Add(Me.cmbLAPayModeFPD)
        Me.GPBelow.Controls.Add(Me.lblPayModefpd)
        Me.GPBelow.Controls.Add(Me.txtLACollectedFirstPremium)
        Me.GPBelow.Controls.Add(Me.lblLACollectedFirstPremium)
        Me.GPBelow.Controls.Add(Me.chkLAEBIProofProvided)
        Me.GPBelow.Controls.Add(Me.btnDelete)
        Me.GPBelow.Controls.Add(Me.cmbLAIncomeProof)
        Me.GPBelow.Controls.Add(Me.lblLAIncomeProof)
        Me.GPBelow.Controls.Add(Me.txtLAMICRCode)
        Me.GPBelow.Controls.Add(Me.txtLAPinCode)
        Me.GPBelow.Controls.Add(Me.cmbLAIdentityProof)
        Me.GPBelow.Controls.Add(Me.cmbLAAddressProof)
        Me.GPBelow.Controls.Add(Me.txtIcareIIAppNo)
        Me.GPBelow.Controls.Add(Me.txtLAApplicationNo)
        Me.GPBelow.Controls.Add(Me.chkLANomProposerAppointee)
        Me.GPBelow.Controls.Add(Me.chkLAHtWt)
        Me.GPBelow.Controls.Add(Me.lblLAMICRCode)
        Me.GPBelow.Controls.Add(Me.lblLAPinCode)
        Me.GPBelow.Controls.Add(Me.lblLAIdentityProof)
        Me.GPBelow.Controls.Add(Me.lblIcareIIAppNo)
        Me.GPBelow.Controls.Add(Me.lblLAAddressProof)
        Me.GPBelow.Controls.Add(Me.lblLAApplicationNo)
        Me.GPBelow.Controls.Add(Me.lblLAMain)
        Me.GPBelow.Controls.Add(Me.Label12)
        Me.GPBelow.Controls.Add(Me.Label13)
        Me.GPBelow.Controls.Add(Me.Label14)
        Me.GPBelow.Controls.Add(Me.CheckBox1)
        Me.GPBelow.Controls.Add(Me.Label15)
        Me.GPBelow.Controls.Add(Me.chkCombo)
        Me.GPBelow.Controls.Add(Me.cmbProduct)
        Me.GPBelow.Controls.Add(Me.btnAddProduct)
        Me.GPBelow.Controls.Add(Me.btnCancel)
        Me.GPBelow.Controls.Add(Me.btnPrintInstaQuote)
        Me.GPBelow.Controls.Add(Me.btnCombo)
        Me.GPBelow.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.GPBelow.Location = New System.Drawing.Point(0, 637)
        Me.GPBelow.Name = "GPBelow"
        Me.GPBelow.Size = New System.Drawing.Size(824, 212)
        Me.GPBelow.TabIndex = 40
        Me.GPBelow.TabStop = False
        '
        'ChkNRI
        '
        Me.ChkNRI.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.ChkNRI.Enabled = False
        Me.ChkNRI.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkNRI.Location = New System.Drawing.Point(640, 142)
        Me.ChkNRI.Name = "ChkNRI"
        Me.ChkNRI.Size = New System.Drawing.Size(170, 15)
        Me.ChkNRI.TabIndex = 242
        Me.ChkNRI.Text = "PAN Declaration (for NRI’s)"
        Me.ChkNRI.UseVisualStyleBackColor = False
        '
        'ChkPan
        '
        Me.ChkPan.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.ChkPan.Enabled = False
        Me.ChkPan.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkPan.Location = New System.Drawing.Point(441, 142)
        Me.ChkPan.Name = "ChkPan"
        Me.ChkPan.Size = New System.Drawing.Size(96, 15)
        Me.ChkPan.TabIndex = 239
        Me.ChkPan.Text = "PAN"
        Me.ChkPan.UseVisualStyleBackColor = False
        '
        'chkFrm60
        '
        Me.chkFrm60.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkFrm60.Enabled = False
        Me.chkFrm60.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFrm60.Location = New System.Drawing.Point(539, 142)
        Me.chkFrm60.Name = "chkFrm60"
        Me.chkFrm60.Size = New System.Drawing.Size(88, 15)
        Me.chkFrm60.TabIndex = 241
        Me.chkFrm60.Text = "FORM60/61"
        Me.chkFrm60.UseVisualStyleBackColor = False
        '
        'cmbLAPayModeFPD
        '
        Me.cmbLAPayModeFPD.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAPayModeFPD.ItemHeight = 13
        Me.cmbLAPayModeFPD.Location = New System.Drawing.Point(503, 118)
        Me.cmbLAPayModeFPD.Name = "cmbLAPayModeFPD"
        Me.cmbLAPayModeFPD.Size = New System.Drawing.Size(117, 21)
        Me.cmbLAPayModeFPD.TabIndex = 234
        '
        'lblPayModefpd
        '
        Me.lblPayModefpd.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblPayModefpd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPayModefpd.Location = New System.Drawing.Point(335, 118)
        Me.lblPayModefpd.Name = "lblPayModefpd"
        Me.lblPayModefpd.Size = New System.Drawing.Size(166, 14)
        Me.lblPayModefpd.TabIndex = 232
        Me.lblPayModefpd.Text = "Mode of First Premium Payment"
        '
        'txtLACollectedFirstPremium
        '
        Me.txtLACollectedFirstPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtLACollectedFirstPremium.Location = New System.Drawing.Point(231, 118)
        Me.txtLACollectedFirstPremium.MaxLength = 10
        Me.txtLACollectedFirstPremium.Name = "txtLACollectedFirstPremium"
        Me.txtLACollectedFirstPremium.Size = New System.Drawing.Size(98, 20)
        Me.txtLACollectedFirstPremium.TabIndex = 231
        '
        'lblLACollectedFirstPremium
        '
        Me.lblLACollectedFirstPremium.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLACollectedFirstPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLACollectedFirstPremium.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblLACollectedFirstPremium.Location = New System.Drawing.Point(103, 118)
        Me.lblLACollectedFirstPremium.Name = "lblLACollectedFirstPremium"
        Me.lblLACollectedFirstPremium.Size = New System.Drawing.Size(126, 26)
        Me.lblLACollectedFirstPremium.TabIndex = 229
        Me.lblLACollectedFirstPremium.Text = "Collected Product First Premium Deposit"
        '
        'chkLAEBIProofProvided
        '
        Me.chkLAEBIProofProvided.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkLAEBIProofProvided.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLAEBIProofProvided.Location = New System.Drawing.Point(640, 86)
        Me.chkLAEBIProofProvided.Name = "chkLAEBIProofProvided"
        Me.chkLAEBIProofProvided.Size = New System.Drawing.Size(128, 20)
        Me.chkLAEBIProofProvided.TabIndex = 235
        Me.chkLAEBIProofProvided.Text = "Signed BI Provided"
        Me.chkLAEBIProofProvided.UseVisualStyleBackColor = False
        '
        'btnDelete
        '
        Me.btnDelete.BackColor = System.Drawing.Color.Gray
        Me.btnDelete.Location = New System.Drawing.Point(15, 118)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(74, 22)
        Me.btnDelete.TabIndex = 240
        Me.btnDelete.Text = "Delete"
        Me.btnDelete.UseVisualStyleBackColor = False
        Me.btnDelete.Visible = False
        '
        'cmbLAIncomeProof
        '
        Me.cmbLAIncomeProof.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAIncomeProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLAIncomeProof.ItemHeight = 13
        Me.cmbLAIncomeProof.Items.AddRange(New Object() {"Yes", "No"})
        Me.cmbLAIncomeProof.Location = New System.Drawing.Point(95, 86)
        Me.cmbLAIncomeProof.Name = "cmbLAIncomeProof"
        Me.cmbLAIncomeProof.Size = New System.Drawing.Size(160, 21)
        Me.cmbLAIncomeProof.TabIndex = 224
        '
        'lblLAIncomeProof
        '
        Me.lblLAIncomeProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAIncomeProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAIncomeProof.Location = New System.Drawing.Point(15, 86)
        Me.lblLAIncomeProof.Name = "lblLAIncomeProof"
        Me.lblLAIncomeProof.Size = New System.Drawing.Size(72, 14)
        Me.lblLAIncomeProof.TabIndex = 222
        Me.lblLAIncomeProof.Text = "Income Proof"
        '
        'txtLAMICRCode
        '
        Me.txtLAMICRCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLAMICRCode.Location = New System.Drawing.Point(415, 86)
        Me.txtLAMICRCode.MaxLength = 9
        Me.txtLAMICRCode.Name = "txtLAMICRCode"
        Me.txtLAMICRCode.Size = New System.Drawing.Size(77, 20)
        Me.txtLAMICRCode.TabIndex = 226
        '
        'txtLAPinCode
        '
        Me.txtLAPinCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLAPinCode.Location = New System.Drawing.Point(559, 88)
        Me.txtLAPinCode.MaxLength = 6
        Me.txtLAPinCode.Name = "txtLAPinCode"
        Me.txtLAPinCode.Size = New System.Drawing.Size(64, 20)
        Me.txtLAPinCode.TabIndex = 228
        '
        'cmbLAIdentityProof
        '
        Me.cmbLAIdentityProof.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAIdentityProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLAIdentityProof.ItemHeight = 13
        Me.cmbLAIdentityProof.Items.AddRange(New Object() {"Yes", "No"})
        Me.cmbLAIdentityProof.Location = New System.Drawing.Point(535, 44)
        Me.cmbLAIdentityProof.Name = "cmbLAIdentityProof"
        Me.cmbLAIdentityProof.Size = New System.Drawing.Size(230, 21)
        Me.cmbLAIdentityProof.TabIndex = 221
        '
        'cmbLAAddressProof
        '
        Me.cmbLAAddressProof.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAAddressProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLAAddressProof.ItemHeight = 13
        Me.cmbLAAddressProof.Items.AddRange(New Object() {"Yes", "No"})
        Me.cmbLAAddressProof.Location = New System.Drawing.Point(295, 42)
        Me.cmbLAAddressProof.Name = "cmbLAAddressProof"
        Me.cmbLAAddressProof.Size = New System.Drawing.Size(164, 21)
        Me.cmbLAAddressProof.TabIndex = 218
        '
        'txtIcareIIAppNo
        '
        Me.txtIcareIIAppNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIcareIIAppNo.Location = New System.Drawing.Point(164, 60)
        Me.txtIcareIIAppNo.MaxLength = 15
        Me.txtIcareIIAppNo.Name = "txtIcareIIAppNo"
        Me.txtIcareIIAppNo.Size = New System.Drawing.Size(105, 20)
        Me.txtIcareIIAppNo.TabIndex = 216
        '
        'txtLAApplicationNo
        '
        Me.txtLAApplicationNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLAApplicationNo.Location = New System.Drawing.Point(119, 36)
        Me.txtLAApplicationNo.MaxLength = 15
        Me.txtLAApplicationNo.Name = "txtLAApplicationNo"
        Me.txtLAApplicationNo.Size = New System.Drawing.Size(68, 20)
        Me.txtLAApplicationNo.TabIndex = 216
        '
        'chkLANomProposerAppointee
        '
        Me.chkLANomProposerAppointee.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkLANomProposerAppointee.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLANomProposerAppointee.Location = New System.Drawing.Point(640, 123)
        Me.chkLANomProposerAppointee.Name = "chkLANomProposerAppointee"
        Me.chkLANomProposerAppointee.Size = New System.Drawing.Size(168, 16)
        Me.chkLANomProposerAppointee.TabIndex = 237
        Me.chkLANomProposerAppointee.Text = "Nom / Proposer / Appointee"
        Me.chkLANomProposerAppointee.UseVisualStyleBackColor = False
        '
        'chkLAHtWt
        '
        Me.chkLAHtWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkLAHtWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLAHtWt.Location = New System.Drawing.Point(640, 105)
        Me.chkLAHtWt.Name = "chkLAHtWt"
        Me.chkLAHtWt.Size = New System.Drawing.Size(150, 16)
        Me.chkLAHtWt.TabIndex = 236
        Me.chkLAHtWt.Text = "Ht / Wt & Med Qs Answered"
        Me.chkLAHtWt.UseVisualStyleBackColor = False
        '
        'lblLAMICRCode
        '
        Me.lblLAMICRCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAMICRCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAMICRCode.Location = New System.Drawing.Point(255, 89)
        Me.lblLAMICRCode.Name = "lblLAMICRCode"
        Me.lblLAMICRCode.Size = New System.Drawing.Size(162, 20)
        Me.lblLAMICRCode.TabIndex = 225
        Me.lblLAMICRCode.Text = "MICR Code from ECS Mandate"
        '
        'lblLAPinCode
        '
        Me.lblLAPinCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAPinCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAPinCode.Location = New System.Drawing.Point(503, 88)
        Me.lblLAPinCode.Name = "lblLAPinCode"
        Me.lblLAPinCode.Size = New System.Drawing.Size(52, 16)
        Me.lblLAPinCode.TabIndex = 227
        Me.lblLAPinCode.Text = "Pin Code"
        '
        'lblLAIdentityProof
        '
        Me.lblLAIdentityProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAIdentityProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAIdentityProof.Location = New System.Drawing.Point(463, 44)
        Me.lblLAIdentityProof.Name = "lblLAIdentityProof"
        Me.lblLAIdentityProof.Size = New System.Drawing.Size(72, 14)
        Me.lblLAIdentityProof.TabIndex = 219
        Me.lblLAIdentityProof.Text = "Identity Proof"
        '
        'lblIcareIIAppNo
        '
        Me.lblIcareIIAppNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblIcareIIAppNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIcareIIAppNo.Location = New System.Drawing.Point(16, 66)
        Me.lblIcareIIAppNo.Name = "lblIcareIIAppNo"
        Me.lblIcareIIAppNo.Size = New System.Drawing.Size(157, 16)
        Me.lblIcareIIAppNo.TabIndex = 215
        Me.lblIcareIIAppNo.Text = "IcareII Application Form No."
        '
        'lblLAAddressProof
        '
        Me.lblLAAddressProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAAddressProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAAddressProof.Location = New System.Drawing.Point(191, 42)
        Me.lblLAAddressProof.Name = "lblLAAddressProof"
        Me.lblLAAddressProof.Size = New System.Drawing.Size(110, 16)
        Me.lblLAAddressProof.TabIndex = 217
        Me.lblLAAddressProof.Text = "Address/Photo Proof"
        '
        'lblLAApplicationNo
        '
        Me.lblLAApplicationNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAApplicationNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAApplicationNo.Location = New System.Drawing.Point(15, 44)
        Me.lblLAApplicationNo.Name = "lblLAApplicationNo"
        Me.lblLAApplicationNo.Size = New System.Drawing.Size(110, 14)
        Me.lblLAApplicationNo.TabIndex = 215
        Me.lblLAApplicationNo.Text = "Application Form No."
        '
        'lblLAMain
        '
        Me.lblLAMain.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblLAMain.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAMain.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAMain.Location = New System.Drawing.Point(7, 10)
        Me.lblLAMain.Name = "lblLAMain"
        Me.lblLAMain.Size = New System.Drawing.Size(803, 167)
        Me.lblLAMain.TabIndex = 214
        Me.lblLAMain.Text = "Please Enter Additional Fields for Login Assistant (To be filled up by Advisors/FS" & _
            "Cs/UMs)"
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(351, 18)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(72, 21)
        Me.Label12.TabIndex = 220
        Me.Label12.Text = "Identity Proof"
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(479, 18)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(72, 21)
        Me.Label13.TabIndex = 223
        Me.Label13.Text = "Income Proof"
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(375, 74)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(126, 20)
        Me.Label14.TabIndex = 233
        Me.Label14.Text = "Mode of Payment FPD"
        '
        'CheckBox1
        '
        Me.CheckBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.CheckBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox1.Location = New System.Drawing.Point(607, 74)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(160, 20)
        Me.CheckBox1.TabIndex = 238
        Me.CheckBox1.Text = "Nom / Proposer / Appointee"
        Me.CheckBox1.UseVisualStyleBackColor = False
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(375, 50)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(126, 20)
        Me.Label15.TabIndex = 230
        Me.Label15.Text = "Collected First Premium"
        '
        'chkCombo
        '
        Me.chkCombo.Location = New System.Drawing.Point(392, 180)
        Me.chkCombo.Name = "chkCombo"
        Me.chkCombo.Size = New System.Drawing.Size(16, 24)
        Me.chkCombo.TabIndex = 5
        Me.chkCombo.Text = "CheckBox1"
        Me.chkCombo.Visible = False
        '
        'cmbProduct
        '
        Me.cmbProduct.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbProduct.Location = New System.Drawing.Point(536, 180)
        Me.cmbProduct.Name = "cmbProduct"
        Me.cmbProduct.Size = New System.Drawing.Size(221, 21)
        Me.cmbProduct.TabIndex = 2
        '
        'btnAddProduct
        '
        Me.btnAddProduct.BackColor = System.Drawing.Color.Gray
        Me.btnAddProduct.Location = New System.Drawing.Point(418, 180)
        Me.btnAddProduct.Name = "btnAddProduct"
        Me.btnAddProduct.Size = New System.Drawing.Size(106, 23)
        Me.btnAddProduct.TabIndex = 3
        Me.btnAddProduct.Text = "Add Product"
        Me.btnAddProduct.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.Color.Gray
        Me.btnCancel.Location = New System.Drawing.Point(280, 180)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(98, 23)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnPrintInstaQuote
        '
        Me.btnPrintInstaQuote.BackColor = System.Drawing.Color.Gray
        Me.btnPrintInstaQuote.Location = New System.Drawing.Point(12, 180)
        Me.btnPrintInstaQuote.Name = "btnPrintInstaQuote"
        Me.btnPrintInstaQuote.Size = New System.Drawing.Size(126, 23)
        Me.btnPrintInstaQuote.TabIndex = 0
        Me.btnPrintInstaQuote.Text = "Print"
        Me.btnPrintInstaQuote.UseVisualStyleBackColor = False
        '
        'btnCombo
        '
        Me.btnCombo.BackColor = System.Drawing.Color.Gray
        Me.btnCombo.Location = New System.Drawing.Point(152, 180)
        Me.btnCombo.Name = "btnCombo"
        Me.btnCombo.Size = New System.Drawing.Size(110, 23)
        Me.btnCombo.TabIndex = 4
        Me.btnCombo.Text = "Combo EBI"
        Me.btnCombo.UseVisualStyleBackColor = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(16, 24)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(246, 38)
        Me.PictureBox1.TabIndex = 41
        Me.PictureBox1.TabStop = False
        '
        'gbECSdd
        '
        Me.gbECSdd.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.gbECSdd.Controls.Add(Me.ComboBox1)
        Me.gbECSdd.Controls.Add(Me.TextBox5)
        Me.gbECSdd.Controls.Add(Me.TextBox4)
        Me.gbECSdd.Controls.Add(Me.TextBox3)
        Me.gbECSdd.Controls.Add(Me.TextBox2)
        Me.gbECSdd.Controls.Add(Me.gbCreditCard)
        Me.gbECSdd.Controls.Add(Me.TextBox1)
        Me.gbECSdd.Controls.Add(Me.Label6)
        Me.gbECSdd.Controls.Add(Me.Label5)
        Me.gbECSdd.Controls.Add(Me.Label4)
        Me.gbECSdd.Controls.Add(Me.Label3)
        Me.gbECSdd.Controls.Add(Me.Label2)
        Me.gbECSdd.Controls.Add(Me.Label1)
        Me.gbECSdd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.gbECSdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbECSdd.Location = New System.Drawing.Point(6, 501)
        Me.gbECSdd.Name = "gbECSdd"
        Me.gbECSdd.Size = New System.Drawing.Size(818, 136)
        Me.gbECSdd.TabIndex = 42
        Me.gbECSdd.TabStop = False
        Me.gbECSdd.Text = "Please Enter Additional Fields for ECS / Direct Debit"
        Me.gbECSdd.Visible = False
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.Items.AddRange(New Object() {"Saving A/c", "Current A/c", "Overdraft A/c"})
        Me.ComboBox1.Location = New System.Drawing.Point(578, 109)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(121, 21)
        Me.ComboBox1.TabIndex = 11
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(578, 56)
        Me.TextBox5.Multiline = True
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(172, 40)
        Me.TextBox5.TabIndex = 10
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(578, 24)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(172, 20)
        Me.TextBox4.TabIndex = 9
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(186, 105)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(144, 20)
        Me.TextBox3.TabIndex = 8
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(186, 66)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(144, 20)
        Me.TextBox2.TabIndex = 7
        '
        'gbCreditCard
        '
        Me.gbCreditCard.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.gbCreditCard.Controls.Add(Me.Label11)
        Me.gbCreditCard.Controls.Add(Me.TextBox12)
        Me.gbCreditCard.Controls.Add(Me.TextBox11)
        Me.gbCreditCard.Controls.Add(Me.TextBox10)
        Me.gbCreditCard.Controls.Add(Me.TextBox9)
        Me.gbCreditCard.Controls.Add(Me.TextBox8)
        Me.gbCreditCard.Controls.Add(Me.TextBox7)
        Me.gbCreditCard.Controls.Add(Me.TextBox6)
        Me.gbCreditCard.Controls.Add(Me.Label10)
        Me.gbCreditCard.Controls.Add(Me.Label9)
        Me.gbCreditCard.Controls.Add(Me.Label8)
        Me.gbCreditCard.Controls.Add(Me.Label7)
        Me.gbCreditCard.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbCreditCard.Location = New System.Drawing.Point(0, 82)
        Me.gbCreditCard.Name = "gbCreditCard"
        Me.gbCreditCard.Size = New System.Drawing.Size(818, 108)
        Me.gbCreditCard.TabIndex = 43
        Me.gbCreditCard.TabStop = False
        Me.gbCreditCard.Text = "Please Enter Additional Fields for Credit card"
        Me.gbCreditCard.Visible = False
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(574, 76)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(12, 26)
        Me.Label11.TabIndex = 11
        Me.Label11.Text = "-"
        '
        'TextBox12
        '
        Me.TextBox12.Location = New System.Drawing.Point(542, 74)
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Size = New System.Drawing.Size(26, 20)
        Me.TextBox12.TabIndex = 10
        '
        'TextBox11
        '
        Me.TextBox11.Location = New System.Drawing.Point(592, 74)
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New System.Drawing.Size(26, 20)
        Me.TextBox11.TabIndex = 9
        '
        'TextBox10
        '
        Me.TextBox10.Location = New System.Drawing.Point(624, 74)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New System.Drawing.Size(26, 20)
        Me.TextBox10.TabIndex = 8
        '
        'TextBox9
        '
        Me.TextBox9.Location = New System.Drawing.Point(508, 74)
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(26, 20)
        Me.TextBox9.TabIndex = 7
        '
        'TextBox8
        '
        Me.TextBox8.Location = New System.Drawing.Point(508, 30)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(166, 20)
        Me.TextBox8.TabIndex = 6
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(184, 74)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(142, 20)
        Me.TextBox7.TabIndex = 5
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(184, 26)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(142, 20)
        Me.TextBox6.TabIndex = 4
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(358, 74)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(100, 23)
        Me.Label10.TabIndex = 3
        Me.Label10.Text = "Card Expiry Date"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(358, 26)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(100, 23)
        Me.Label9.TabIndex = 2
        Me.Label9.Text = "Card Number"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(32, 74)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(100, 23)
        Me.Label8.TabIndex = 1
        Me.Label8.Text = "Card Issuing Bank"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(32, 26)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(120, 23)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Card Holders Name"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(184, 26)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(144, 20)
        Me.TextBox1.TabIndex = 6
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(378, 103)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(100, 23)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "Account Type"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(378, 66)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(162, 23)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Branch Name and Address"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(378, 24)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(100, 23)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Bank Name"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(32, 103)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(134, 23)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Re-enter Account No."
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(32, 66)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(108, 23)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Account No."
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(30, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(128, 23)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Account Holders Name"
        '
        'lblPaymentMode
        '
        Me.lblPaymentMode.Enabled = False
        Me.lblPaymentMode.Location = New System.Drawing.Point(256, 475)
        Me.lblPaymentMode.Name = "lblPaymentMode"
        Me.lblPaymentMode.Size = New System.Drawing.Size(100, 23)
        Me.lblPaymentMode.TabIndex = 44
        Me.lblPaymentMode.Visible = False
        '
        'gbIsIcareII
        '
        Me.gbIsIcareII.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbIsIcareII.Controls.Add(Me.btnGenerateEBI)
        Me.gbIsIcareII.Controls.Add(Me.btnTopUp)
        Me.gbIsIcareII.Controls.Add(Me.btnInstaquote)
        Me.gbIsIcareII.Controls.Add(Me.cmbIsIcareii)
        Me.gbIsIcareII.Controls.Add(Me.lblIsIcareII)
        Me.gbIsIcareII.Enabled = False
        Me.gbIsIcareII.Location = New System.Drawing.Point(-6, 223)
        Me.gbIsIcareII.Name = "gbIsIcareII"
        Me.gbIsIcareII.Size = New System.Drawing.Size(373, 73)
        Me.gbIsIcareII.TabIndex = 214
        Me.gbIsIcareII.TabStop = False
        Me.gbIsIcareII.Visible = False
        '
        'btnGenerateEBI
        '
        Me.btnGenerateEBI.BackColor = System.Drawing.Color.Gray
        Me.btnGenerateEBI.Location = New System.Drawing.Point(460, 9)
        Me.btnGenerateEBI.Name = "btnGenerateEBI"
        Me.btnGenerateEBI.Size = New System.Drawing.Size(147, 23)
        Me.btnGenerateEBI.TabIndex = 2
        Me.btnGenerateEBI.Text = "Generate EBI"
        Me.btnGenerateEBI.UseVisualStyleBackColor = False
        Me.btnGenerateEBI.Visible = False
        '
        'btnTopUp
        '
        Me.btnTopUp.BackColor = System.Drawing.Color.Gray
        Me.btnTopUp.Location = New System.Drawing.Point(170, 9)
        Me.btnTopUp.Name = "btnTopUp"
        Me.btnTopUp.Size = New System.Drawing.Size(75, 23)
        Me.btnTopUp.TabIndex = 2
        Me.btnTopUp.Text = "TopUp"
        Me.btnTopUp.UseVisualStyleBackColor = False
        Me.btnTopUp.Visible = False
        '
        'btnInstaquote
        '
        Me.btnInstaquote.BackColor = System.Drawing.Color.Gray
        Me.btnInstaquote.Location = New System.Drawing.Point(305, 9)
        Me.btnInstaquote.Name = "btnInstaquote"
        Me.btnInstaquote.Size = New System.Drawing.Size(140, 23)
        Me.btnInstaquote.TabIndex = 2
        Me.btnInstaquote.Text = "Generate Instaquote"
        Me.btnInstaquote.UseVisualStyleBackColor = False
        Me.btnInstaquote.Visible = False
        '
        'cmbIsIcareii
        '
        Me.cmbIsIcareii.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbIsIcareii.FormattingEnabled = True
        Me.cmbIsIcareii.Items.AddRange(New Object() {"No", "Yes"})
        Me.cmbIsIcareii.Location = New System.Drawing.Point(200, 43)
        Me.cmbIsIcareii.Name = "cmbIsIcareii"
        Me.cmbIsIcareii.Size = New System.Drawing.Size(65, 21)
        Me.cmbIsIcareii.TabIndex = 1
        '
        'lblIsIcareII
        '
        Me.lblIsIcareII.AutoSize = True
        Me.lblIsIcareII.Location = New System.Drawing.Point(24, 43)
        Me.lblIsIcareII.Name = "lblIsIcareII"
        Me.lblIsIcareII.Size = New System.Drawing.Size(161, 13)
        Me.lblIsIcareII.TabIndex = 0
        Me.lblIsIcareII.Text = "Do You Want To Attach iCareII?"
        '
        'lblUserControlName
        '
        Me.lblUserControlName.AutoSize = True
        Me.lblUserControlName.Location = New System.Drawing.Point(507, 482)
        Me.lblUserControlName.Name = "lblUserControlName"
        Me.lblUserControlName.Size = New System.Drawing.Size(0, 13)
        Me.lblUserControlName.TabIndex = 215
        Me.lblUserControlName.Visible = False
        '
        'frmProduct
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(834, 585)
        Me.Controls.Add(Me.lblUserControlName)
        Me.Controls.Add(Me.gbIsIcareII)
        Me.Controls.Add(Me.lblPaymentMode)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.GPBelow)
        Me.Controls.Add(Me.GPPersonalDetails)
        Me.Controls.Add(Me.picLogo)
        Me.Controls.Add(Me.gbECSdd)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmProduct"
        Me.Text = "Login Assistant "
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.picLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GPPersonalDetails.ResumeLayout(False)
        Me.GPPersonalDetails.PerformLayout()
        Me.GPBelow.ResumeLayout(False)
        Me.GPBelow.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbECSdd.ResumeLayout(False)
        Me.gbECSdd.PerformLayout()
        Me.gbCreditCard.ResumeLayout(False)
        Me.gbCreditCard.PerformLayout()
        Me.gbIsIcareII.ResumeLayout(False)
        Me.gbIsIcareII.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region

End Class
