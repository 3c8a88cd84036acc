Imports CrystalDecisions
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.Shared
Imports System.Data.SqlClient
Partial Public Class MediAssure
    Inherits LAProducts.Product
#Region " Windows Form Designer generated code "

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.GPMA = New System.Windows.Forms.GroupBox
        Me.ChkPan = New System.Windows.Forms.CheckBox
        Me.chkFrm60 = New System.Windows.Forms.CheckBox
        Me.cmbDOIPCYear = New System.Windows.Forms.ComboBox
        Me.cmbDOIMonth = New System.Windows.Forms.ComboBox
        Me.cmbDOIDay = New System.Windows.Forms.ComboBox
        Me.lblDOIP = New System.Windows.Forms.Label
        Me.chkMAServicing = New System.Windows.Forms.CheckBox
        Me.txtTotalYearly = New System.Windows.Forms.TextBox
        Me.lblTotalYealrlyPrem = New System.Windows.Forms.Label
        Me.lblChild3Month = New System.Windows.Forms.Label
        Me.lblChild2Month = New System.Windows.Forms.Label
        Me.lblChild1Month = New System.Windows.Forms.Label
        Me.txtEduCess = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtSelfCurrentAge = New System.Windows.Forms.TextBox
        Me.cmbSelfYear = New System.Windows.Forms.ComboBox
        Me.cmbSelfMonth = New System.Windows.Forms.ComboBox
        Me.cmbSelfDay = New System.Windows.Forms.ComboBox
        Me.cmbSelfGender = New System.Windows.Forms.ComboBox
        Me.txtSelf = New System.Windows.Forms.TextBox
        Me.txtChild3 = New System.Windows.Forms.TextBox
        Me.txtChild2 = New System.Windows.Forms.TextBox
        Me.txtChild1 = New System.Windows.Forms.TextBox
        Me.txtSpouse = New System.Windows.Forms.TextBox
        Me.lblPremiumCAlculation = New System.Windows.Forms.Label
        Me.txtTotalFirstPre = New System.Windows.Forms.TextBox
        Me.txtTotalModalPre = New System.Windows.Forms.TextBox
        Me.txtST = New System.Windows.Forms.TextBox
        Me.txtFinalPremium = New System.Windows.Forms.TextBox
        Me.lblTotalFirstPre = New System.Windows.Forms.Label
        Me.lblTotalModalPre = New System.Windows.Forms.Label
        Me.lblFinalPremium = New System.Windows.Forms.Label
        Me.lblTaxEduCess = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblSelf = New System.Windows.Forms.Label
        Me.cmbChild3Year = New System.Windows.Forms.ComboBox
        Me.cmbChild3Month = New System.Windows.Forms.ComboBox
        Me.cmbChild3Day = New System.Windows.Forms.ComboBox
        Me.txtChild3CurrentAge = New System.Windows.Forms.TextBox
        Me.cmbChild3Gender = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.chkChild3 = New System.Windows.Forms.CheckBox
        Me.cmbChild2Year = New System.Windows.Forms.ComboBox
        Me.cmbChild2Month = New System.Windows.Forms.ComboBox
        Me.cmbChild2Day = New System.Windows.Forms.ComboBox
        Me.txtChild2CurrentAge = New System.Windows.Forms.TextBox
        Me.cmbChild2Gender = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.chkChild2 = New System.Windows.Forms.CheckBox
        Me.cmbChild1Year = New System.Windows.Forms.ComboBox
        Me.cmbChild1Month = New System.Windows.Forms.ComboBox
        Me.cmbChild1Day = New System.Windows.Forms.ComboBox
        Me.txtChild1CurrentAge = New System.Windows.Forms.TextBox
        Me.cmbChild1Gender = New System.Windows.Forms.ComboBox
        Me.lblChild1 = New System.Windows.Forms.Label
        Me.chkChild1 = New System.Windows.Forms.CheckBox
        Me.lblPDCurrentAge = New System.Windows.Forms.Label
        Me.lblPDGender = New System.Windows.Forms.Label
        Me.cmbSpouseYear = New System.Windows.Forms.ComboBox
        Me.cmbSpouseMonth = New System.Windows.Forms.ComboBox
        Me.cmbSpouseDay = New System.Windows.Forms.ComboBox
        Me.txtSpouseCurrentAge = New System.Windows.Forms.TextBox
        Me.lblPDDOB = New System.Windows.Forms.Label
        Me.cmbSpouseGender = New System.Windows.Forms.ComboBox
        Me.lblName = New System.Windows.Forms.Label
        Me.lblSpouse = New System.Windows.Forms.Label
        Me.chkSpouse = New System.Windows.Forms.CheckBox
        Me.lblSelectedZone = New System.Windows.Forms.Label
        Me.cboZone = New System.Windows.Forms.ComboBox
        Me.lblSelectedOption = New System.Windows.Forms.Label
        Me.cboSilverGold = New System.Windows.Forms.ComboBox
        Me.cmbLAPayModeFPD = New System.Windows.Forms.ComboBox
        Me.lblPayModefpd = New System.Windows.Forms.Label
        Me.lblPODECSCity = New System.Windows.Forms.Label
        Me.cmbPODECSCity = New System.Windows.Forms.ComboBox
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
        Me.lblSumAssured = New System.Windows.Forms.Label
        Me.cmbPODNoOfUnits = New System.Windows.Forms.ComboBox
        Me.cmbPODTermofIllustration = New System.Windows.Forms.ComboBox
        Me.cmbPODPaymentMode = New System.Windows.Forms.ComboBox
        Me.lblPODTermofIllustration = New System.Windows.Forms.Label
        Me.lblPODPaymentMode = New System.Windows.Forms.Label
        Me.lblPODInfoMain = New System.Windows.Forms.Label
        Me.lblInfo = New System.Windows.Forms.Label
        Me.ChkNRI = New System.Windows.Forms.CheckBox
        Me.GPMA.SuspendLayout()
        Me.SuspendLayout()
        '
        'GPMA
        '
        Me.GPMA.BackColor = System.Drawing.Color.Transparent
        Me.GPMA.Controls.Add(Me.ChkNRI)
        Me.GPMA.Controls.Add(Me.ChkPan)
        Me.GPMA.Controls.Add(Me.chkFrm60)
        Me.GPMA.Controls.Add(Me.cmbDOIPCYear)
        Me.GPMA.Controls.Add(Me.cmbDOIMonth)
        Me.GPMA.Controls.Add(Me.cmbDOIDay)
        Me.GPMA.Controls.Add(Me.lblDOIP)
        Me.GPMA.Controls.Add(Me.chkMAServicing)
        Me.GPMA.Controls.Add(Me.txtTotalYearly)
        Me.GPMA.Controls.Add(Me.lblTotalYealrlyPrem)
        Me.GPMA.Controls.Add(Me.lblChild3Month)
        Me.GPMA.Controls.Add(Me.lblChild2Month)
        Me.GPMA.Controls.Add(Me.lblChild1Month)
        Me.GPMA.Controls.Add(Me.txtEduCess)
        Me.GPMA.Controls.Add(Me.Label4)
        Me.GPMA.Controls.Add(Me.txtSelfCurrentAge)
        Me.GPMA.Controls.Add(Me.cmbSelfYear)
        Me.GPMA.Controls.Add(Me.cmbSelfMonth)
        Me.GPMA.Controls.Add(Me.cmbSelfDay)
        Me.GPMA.Controls.Add(Me.cmbSelfGender)
        Me.GPMA.Controls.Add(Me.txtSelf)
        Me.GPMA.Controls.Add(Me.txtChild3)
        Me.GPMA.Controls.Add(Me.txtChild2)
        Me.GPMA.Controls.Add(Me.txtChild1)
        Me.GPMA.Controls.Add(Me.txtSpouse)
        Me.GPMA.Controls.Add(Me.lblPremiumCAlculation)
        Me.GPMA.Controls.Add(Me.txtTotalFirstPre)
        Me.GPMA.Controls.Add(Me.txtTotalModalPre)
        Me.GPMA.Controls.Add(Me.txtST)
        Me.GPMA.Controls.Add(Me.txtFinalPremium)
        Me.GPMA.Controls.Add(Me.lblTotalFirstPre)
        Me.GPMA.Controls.Add(Me.lblTotalModalPre)
        Me.GPMA.Controls.Add(Me.lblFinalPremium)
        Me.GPMA.Controls.Add(Me.lblTaxEduCess)
        Me.GPMA.Controls.Add(Me.Label1)
        Me.GPMA.Controls.Add(Me.lblSelf)
        Me.GPMA.Controls.Add(Me.cmbChild3Year)
        Me.GPMA.Controls.Add(Me.cmbChild3Month)
        Me.GPMA.Controls.Add(Me.cmbChild3Day)
        Me.GPMA.Controls.Add(Me.txtChild3CurrentAge)
        Me.GPMA.Controls.Add(Me.cmbChild3Gender)
        Me.GPMA.Controls.Add(Me.Label3)
        Me.GPMA.Controls.Add(Me.chkChild3)
        Me.GPMA.Controls.Add(Me.cmbChild2Year)
        Me.GPMA.Controls.Add(Me.cmbChild2Month)
        Me.GPMA.Controls.Add(Me.cmbChild2Day)
        Me.GPMA.Controls.Add(Me.txtChild2CurrentAge)
        Me.GPMA.Controls.Add(Me.cmbChild2Gender)
        Me.GPMA.Controls.Add(Me.Label2)
        Me.GPMA.Controls.Add(Me.chkChild2)
        Me.GPMA.Controls.Add(Me.cmbChild1Year)
        Me.GPMA.Controls.Add(Me.cmbChild1Month)
        Me.GPMA.Controls.Add(Me.cmbChild1Day)
        Me.GPMA.Controls.Add(Me.txtChild1CurrentAge)
        Me.GPMA.Controls.Add(Me.cmbChild1Gender)
        Me.GPMA.Controls.Add(Me.lblChild1)
        Me.GPMA.Controls.Add(Me.chkChild1)
        Me.GPMA.Controls.Add(Me.lblPDCurrentAge)
        Me.GPMA.Controls.Add(Me.lblPDGender)
        Me.GPMA.Controls.Add(Me.cmbSpouseYear)
        Me.GPMA.Controls.Add(Me.cmbSpouseMonth)
        Me.GPMA.Controls.Add(Me.cmbSpouseDay)
        Me.GPMA.Controls.Add(Me.txtSpouseCurrentAge)
        Me.GPMA.Controls.Add(Me.lblPDDOB)
        Me.GPMA.Controls.Add(Me.cmbSpouseGender)
        Me.GPMA.Controls.Add(Me.lblName)
        Me.GPMA.Controls.Add(Me.lblSpouse)
        Me.GPMA.Controls.Add(Me.chkSpouse)
        Me.GPMA.Controls.Add(Me.lblSelectedZone)
        Me.GPMA.Controls.Add(Me.cboZone)
        Me.GPMA.Controls.Add(Me.lblSelectedOption)
        Me.GPMA.Controls.Add(Me.cboSilverGold)
        Me.GPMA.Controls.Add(Me.cmbLAPayModeFPD)
        Me.GPMA.Controls.Add(Me.lblPayModefpd)
        Me.GPMA.Controls.Add(Me.lblPODECSCity)
        Me.GPMA.Controls.Add(Me.cmbPODECSCity)
        Me.GPMA.Controls.Add(Me.txtLACollectedFirstPremium)
        Me.GPMA.Controls.Add(Me.lblLACollectedFirstPremium)
        Me.GPMA.Controls.Add(Me.chkLAEBIProofProvided)
        Me.GPMA.Controls.Add(Me.btnDelete)
        Me.GPMA.Controls.Add(Me.cmbLAIncomeProof)
        Me.GPMA.Controls.Add(Me.lblLAIncomeProof)
        Me.GPMA.Controls.Add(Me.txtLAMICRCode)
        Me.GPMA.Controls.Add(Me.txtLAPinCode)
        Me.GPMA.Controls.Add(Me.cmbLAIdentityProof)
        Me.GPMA.Controls.Add(Me.cmbLAAddressProof)
        Me.GPMA.Controls.Add(Me.txtLAApplicationNo)
        Me.GPMA.Controls.Add(Me.chkLANomProposerAppointee)
        Me.GPMA.Controls.Add(Me.chkLAHtWt)
        Me.GPMA.Controls.Add(Me.lblLAMICRCode)
        Me.GPMA.Controls.Add(Me.lblLAPinCode)
        Me.GPMA.Controls.Add(Me.lblLAIdentityProof)
        Me.GPMA.Controls.Add(Me.lblLAAddressProof)
        Me.GPMA.Controls.Add(Me.lblLAApplicationNo)
        Me.GPMA.Controls.Add(Me.lblLAMain)
        Me.GPMA.Controls.Add(Me.btnGenerateEBI)
        Me.GPMA.Controls.Add(Me.btnGenerateQPE)
        Me.GPMA.Controls.Add(Me.lblSumAssured)
        Me.GPMA.Controls.Add(Me.cmbPODNoOfUnits)
        Me.GPMA.Controls.Add(Me.cmbPODTermofIllustration)
        Me.GPMA.Controls.Add(Me.cmbPODPaymentMode)
        Me.GPMA.Controls.Add(Me.lblPODTermofIllustration)
        Me.GPMA.Controls.Add(Me.lblPODPaymentMode)
        Me.GPMA.Controls.Add(Me.lblPODInfoMain)
        Me.GPMA.Controls.Add(Me.lblInfo)
        Me.GPMA.ForeColor = System.Drawing.Color.Black
        Me.GPMA.Location = New System.Drawing.Point(0, 0)
        Me.GPMA.Name = "GPMA"
        Me.GPMA.Size = New System.Drawing.Size(764, 664)
        Me.GPMA.TabIndex = 0
        Me.GPMA.TabStop = False
        '
        'ChkPan
        '
        Me.ChkPan.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.ChkPan.Enabled = False
        Me.ChkPan.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkPan.Location = New System.Drawing.Point(422, 638)
        Me.ChkPan.Name = "ChkPan"
        Me.ChkPan.Size = New System.Drawing.Size(60, 15)
        Me.ChkPan.TabIndex = 104
        Me.ChkPan.Text = "PAN"
        '
        'chkFrm60
        '
        Me.chkFrm60.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkFrm60.Enabled = False
        Me.chkFrm60.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFrm60.Location = New System.Drawing.Point(490, 638)
        Me.chkFrm60.Name = "chkFrm60"
        Me.chkFrm60.Size = New System.Drawing.Size(88, 15)
        Me.chkFrm60.TabIndex = 105
        Me.chkFrm60.Text = "FORM60/61"
        '
        'cmbDOIPCYear
        '
        Me.cmbDOIPCYear.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDOIPCYear.Location = New System.Drawing.Point(640, 292)
        Me.cmbDOIPCYear.Name = "cmbDOIPCYear"
        Me.cmbDOIPCYear.Size = New System.Drawing.Size(66, 21)
        Me.cmbDOIPCYear.TabIndex = 101
        '
        'cmbDOIMonth
        '
        Me.cmbDOIMonth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDOIMonth.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12"})
        Me.cmbDOIMonth.Location = New System.Drawing.Point(586, 292)
        Me.cmbDOIMonth.Name = "cmbDOIMonth"
        Me.cmbDOIMonth.Size = New System.Drawing.Size(54, 21)
        Me.cmbDOIMonth.TabIndex = 100
        '
        'cmbDOIDay
        '
        Me.cmbDOIDay.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDOIDay.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30", "31"})
        Me.cmbDOIDay.Location = New System.Drawing.Point(528, 292)
        Me.cmbDOIDay.Name = "cmbDOIDay"
        Me.cmbDOIDay.Size = New System.Drawing.Size(58, 21)
        Me.cmbDOIDay.TabIndex = 99
        '
        'lblDOIP
        '
        Me.lblDOIP.Location = New System.Drawing.Point(360, 294)
        Me.lblDOIP.Name = "lblDOIP"
        Me.lblDOIP.Size = New System.Drawing.Size(148, 16)
        Me.lblDOIP.TabIndex = 98
        Me.lblDOIP.Text = "Date of Inception of Policy "
        '
        'chkMAServicing
        '
        Me.chkMAServicing.Location = New System.Drawing.Point(12, 296)
        Me.chkMAServicing.Name = "chkMAServicing"
        Me.chkMAServicing.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkMAServicing.Size = New System.Drawing.Size(138, 18)
        Me.chkMAServicing.TabIndex = 97
        Me.chkMAServicing.Text = "MediAssure Servicing        "
        Me.chkMAServicing.Visible = False
        '
        'txtTotalYearly
        '
        Me.txtTotalYearly.Enabled = False
        Me.txtTotalYearly.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotalYearly.Location = New System.Drawing.Point(598, 426)
        Me.txtTotalYearly.MaxLength = 9
        Me.txtTotalYearly.Name = "txtTotalYearly"
        Me.txtTotalYearly.Size = New System.Drawing.Size(106, 20)
        Me.txtTotalYearly.TabIndex = 96
        Me.txtTotalYearly.Text = ""
        '
        'lblTotalYealrlyPrem
        '
        Me.lblTotalYealrlyPrem.AutoSize = True
        Me.lblTotalYealrlyPrem.Location = New System.Drawing.Point(362, 428)
        Me.lblTotalYealrlyPrem.Name = "lblTotalYealrlyPrem"
        Me.lblTotalYealrlyPrem.Size = New System.Drawing.Size(113, 16)
        Me.lblTotalYealrlyPrem.TabIndex = 95
        Me.lblTotalYealrlyPrem.Text = "Total Yearly Premium"
        '
        'lblChild3Month
        '
        Me.lblChild3Month.AutoSize = True
        Me.lblChild3Month.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblChild3Month.Location = New System.Drawing.Point(700, 178)
        Me.lblChild3Month.Name = "lblChild3Month"
        Me.lblChild3Month.Size = New System.Drawing.Size(41, 16)
        Me.lblChild3Month.TabIndex = 47
        Me.lblChild3Month.Text = "Months"
        '
        'lblChild2Month
        '
        Me.lblChild2Month.AutoSize = True
        Me.lblChild2Month.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblChild2Month.Location = New System.Drawing.Point(700, 156)
        Me.lblChild2Month.Name = "lblChild2Month"
        Me.lblChild2Month.Size = New System.Drawing.Size(41, 16)
        Me.lblChild2Month.TabIndex = 38
        Me.lblChild2Month.Text = "Months"
        Me.lblChild2Month.Visible = False
        '
        'lblChild1Month
        '
        Me.lblChild1Month.AutoSize = True
        Me.lblChild1Month.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblChild1Month.Location = New System.Drawing.Point(700, 126)
        Me.lblChild1Month.Name = "lblChild1Month"
        Me.lblChild1Month.Size = New System.Drawing.Size(41, 16)
        Me.lblChild1Month.TabIndex = 29
        Me.lblChild1Month.Text = "Months"
        Me.lblChild1Month.Visible = False
        '
        'txtEduCess
        '
        Me.txtEduCess.Enabled = False
        Me.txtEduCess.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEduCess.Location = New System.Drawing.Point(598, 382)
        Me.txtEduCess.MaxLength = 9
        Me.txtEduCess.Name = "txtEduCess"
        Me.txtEduCess.Size = New System.Drawing.Size(106, 20)
        Me.txtEduCess.TabIndex = 67
        Me.txtEduCess.Text = ""
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(362, 384)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(114, 16)
        Me.Label4.TabIndex = 66
        Me.Label4.Text = "swachh bharat cess (if applicable) @3%"
        '
        'txtSelfCurrentAge
        '
        Me.txtSelfCurrentAge.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSelfCurrentAge.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSelfCurrentAge.Location = New System.Drawing.Point(652, 76)
        Me.txtSelfCurrentAge.Name = "txtSelfCurrentAge"
        Me.txtSelfCurrentAge.ReadOnly = True
        Me.txtSelfCurrentAge.Size = New System.Drawing.Size(36, 20)
        Me.txtSelfCurrentAge.TabIndex = 12
        Me.txtSelfCurrentAge.TabStop = False
        Me.txtSelfCurrentAge.Text = ""
        '
        'cmbSelfYear
        '
        Me.cmbSelfYear.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSelfYear.Enabled = False
        Me.cmbSelfYear.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cmbSelfYear.Location = New System.Drawing.Point(552, 76)
        Me.cmbSelfYear.Name = "cmbSelfYear"
        Me.cmbSelfYear.Size = New System.Drawing.Size(56, 21)
        Me.cmbSelfYear.TabIndex = 11
        '
        'cmbSelfMonth
        '
        Me.cmbSelfMonth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSelfMonth.Enabled = False
        Me.cmbSelfMonth.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cmbSelfMonth.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12"})
        Me.cmbSelfMonth.Location = New System.Drawing.Point(488, 76)
        Me.cmbSelfMonth.Name = "cmbSelfMonth"
        Me.cmbSelfMonth.Size = New System.Drawing.Size(62, 21)
        Me.cmbSelfMonth.TabIndex = 10
        '
        'cmbSelfDay
        '
        Me.cmbSelfDay.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSelfDay.Enabled = False
        Me.cmbSelfDay.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cmbSelfDay.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30", "31"})
        Me.cmbSelfDay.Location = New System.Drawing.Point(446, 76)
        Me.cmbSelfDay.Name = "cmbSelfDay"
        Me.cmbSelfDay.Size = New System.Drawing.Size(38, 21)
        Me.cmbSelfDay.TabIndex = 9
        '
        'cmbSelfGender
        '
        Me.cmbSelfGender.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSelfGender.Enabled = False
        Me.cmbSelfGender.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbSelfGender.Items.AddRange(New Object() {"Male", "Female"})
        Me.cmbSelfGender.Location = New System.Drawing.Point(358, 76)
        Me.cmbSelfGender.Name = "cmbSelfGender"
        Me.cmbSelfGender.Size = New System.Drawing.Size(63, 21)
        Me.cmbSelfGender.TabIndex = 8
        '
        'txtSelf
        '
        Me.txtSelf.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSelf.Enabled = False
        Me.txtSelf.Location = New System.Drawing.Point(122, 76)
        Me.txtSelf.MaxLength = 30
        Me.txtSelf.Name = "txtSelf"
        Me.txtSelf.Size = New System.Drawing.Size(198, 20)
        Me.txtSelf.TabIndex = 7
        Me.txtSelf.Text = ""
        '
        'txtChild3
        '
        Me.txtChild3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtChild3.Location = New System.Drawing.Point(122, 172)
        Me.txtChild3.MaxLength = 30
        Me.txtChild3.Name = "txtChild3"
        Me.txtChild3.Size = New System.Drawing.Size(198, 20)
        Me.txtChild3.TabIndex = 41
        Me.txtChild3.Text = ""
        '
        'txtChild2
        '
        Me.txtChild2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtChild2.Location = New System.Drawing.Point(122, 148)
        Me.txtChild2.MaxLength = 30
        Me.txtChild2.Name = "txtChild2"
        Me.txtChild2.Size = New System.Drawing.Size(198, 20)
        Me.txtChild2.TabIndex = 32
        Me.txtChild2.Text = ""
        '
        'txtChild1
        '
        Me.txtChild1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtChild1.Location = New System.Drawing.Point(122, 124)
        Me.txtChild1.MaxLength = 30
        Me.txtChild1.Name = "txtChild1"
        Me.txtChild1.Size = New System.Drawing.Size(198, 20)
        Me.txtChild1.TabIndex = 23
        Me.txtChild1.Text = ""
        '
        'txtSpouse
        '
        Me.txtSpouse.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSpouse.Location = New System.Drawing.Point(122, 100)
        Me.txtSpouse.MaxLength = 30
        Me.txtSpouse.Name = "txtSpouse"
        Me.txtSpouse.Size = New System.Drawing.Size(198, 20)
        Me.txtSpouse.TabIndex = 15
        Me.txtSpouse.Text = ""
        '
        'lblPremiumCAlculation
        '
        Me.lblPremiumCAlculation.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPremiumCAlculation.Location = New System.Drawing.Point(14, 318)
        Me.lblPremiumCAlculation.Name = "lblPremiumCAlculation"
        Me.lblPremiumCAlculation.Size = New System.Drawing.Size(690, 17)
        Me.lblPremiumCAlculation.TabIndex = 61
        Me.lblPremiumCAlculation.Text = "Premium Calculation"
        '
        'txtTotalFirstPre
        '
        Me.txtTotalFirstPre.Enabled = False
        Me.txtTotalFirstPre.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotalFirstPre.Location = New System.Drawing.Point(598, 448)
        Me.txtTotalFirstPre.MaxLength = 9
        Me.txtTotalFirstPre.Name = "txtTotalFirstPre"
        Me.txtTotalFirstPre.Size = New System.Drawing.Size(106, 20)
        Me.txtTotalFirstPre.TabIndex = 71
        Me.txtTotalFirstPre.Text = ""
        '
        'txtTotalModalPre
        '
        Me.txtTotalModalPre.Enabled = False
        Me.txtTotalModalPre.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotalModalPre.Location = New System.Drawing.Point(598, 404)
        Me.txtTotalModalPre.MaxLength = 9
        Me.txtTotalModalPre.Name = "txtTotalModalPre"
        Me.txtTotalModalPre.Size = New System.Drawing.Size(106, 20)
        Me.txtTotalModalPre.TabIndex = 69
        Me.txtTotalModalPre.Text = ""
        '
        'txtST
        '
        Me.txtST.Enabled = False
        Me.txtST.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtST.Location = New System.Drawing.Point(598, 360)
        Me.txtST.MaxLength = 9
        Me.txtST.Name = "txtST"
        Me.txtST.Size = New System.Drawing.Size(106, 20)
        Me.txtST.TabIndex = 65
        Me.txtST.Text = ""
        '
        'txtFinalPremium
        '
        Me.txtFinalPremium.Enabled = False
        Me.txtFinalPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFinalPremium.Location = New System.Drawing.Point(598, 338)
        Me.txtFinalPremium.MaxLength = 9
        Me.txtFinalPremium.Name = "txtFinalPremium"
        Me.txtFinalPremium.Size = New System.Drawing.Size(106, 20)
        Me.txtFinalPremium.TabIndex = 63
        Me.txtFinalPremium.Text = ""
        '
        'lblTotalFirstPre
        '
        Me.lblTotalFirstPre.AutoSize = True
        Me.lblTotalFirstPre.Location = New System.Drawing.Point(362, 450)
        Me.lblTotalFirstPre.Name = "lblTotalFirstPre"
        Me.lblTotalFirstPre.Size = New System.Drawing.Size(103, 16)
        Me.lblTotalFirstPre.TabIndex = 70
        Me.lblTotalFirstPre.Text = "Total First Premium"
        '
        'lblTotalModalPre
        '
        Me.lblTotalModalPre.AutoSize = True
        Me.lblTotalModalPre.Location = New System.Drawing.Point(362, 406)
        Me.lblTotalModalPre.Name = "lblTotalModalPre"
        Me.lblTotalModalPre.Size = New System.Drawing.Size(112, 16)
        Me.lblTotalModalPre.TabIndex = 68
        Me.lblTotalModalPre.Text = "Total Modal Premium"
        '
        'lblFinalPremium
        '
        Me.lblFinalPremium.AutoSize = True
        Me.lblFinalPremium.Location = New System.Drawing.Point(362, 336)
        Me.lblFinalPremium.Name = "lblFinalPremium"
        Me.lblFinalPremium.Size = New System.Drawing.Size(77, 16)
        Me.lblFinalPremium.TabIndex = 62
        Me.lblFinalPremium.Text = "Final Premium"
        '
        'lblTaxEduCess
        '
        Me.lblTaxEduCess.AutoSize = True
        Me.lblTaxEduCess.Location = New System.Drawing.Point(362, 360)
        Me.lblTaxEduCess.Name = "lblTaxEduCess"
        Me.lblTaxEduCess.TabIndex = 64
        Me.lblTaxEduCess.Text = "Service tax @12% "
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 196)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(168, 17)
        Me.Label1.TabIndex = 48
        Me.Label1.Text = "Please enter product details "
        '
        'lblSelf
        '
        Me.lblSelf.AutoSize = True
        Me.lblSelf.Location = New System.Drawing.Point(24, 78)
        Me.lblSelf.Name = "lblSelf"
        Me.lblSelf.Size = New System.Drawing.Size(24, 16)
        Me.lblSelf.TabIndex = 6
        Me.lblSelf.Text = "Self"
        '
        'cmbChild3Year
        '
        Me.cmbChild3Year.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbChild3Year.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cmbChild3Year.Location = New System.Drawing.Point(552, 174)
        Me.cmbChild3Year.Name = "cmbChild3Year"
        Me.cmbChild3Year.Size = New System.Drawing.Size(56, 21)
        Me.cmbChild3Year.TabIndex = 45
        '
        'cmbChild3Month
        '
        Me.cmbChild3Month.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbChild3Month.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cmbChild3Month.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12"})
        Me.cmbChild3Month.Location = New System.Drawing.Point(488, 174)
        Me.cmbChild3Month.Name = "cmbChild3Month"
        Me.cmbChild3Month.Size = New System.Drawing.Size(62, 21)
        Me.cmbChild3Month.TabIndex = 44
        '
        'cmbChild3Day
        '
        Me.cmbChild3Day.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbChild3Day.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cmbChild3Day.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30", "31"})
        Me.cmbChild3Day.Location = New System.Drawing.Point(446, 174)
        Me.cmbChild3Day.Name = "cmbChild3Day"
        Me.cmbChild3Day.Size = New System.Drawing.Size(38, 21)
        Me.cmbChild3Day.TabIndex = 43
        '
        'txtChild3CurrentAge
        '
        Me.txtChild3CurrentAge.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtChild3CurrentAge.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtChild3CurrentAge.Location = New System.Drawing.Point(652, 176)
        Me.txtChild3CurrentAge.Name = "txtChild3CurrentAge"
        Me.txtChild3CurrentAge.ReadOnly = True
        Me.txtChild3CurrentAge.Size = New System.Drawing.Size(36, 20)
        Me.txtChild3CurrentAge.TabIndex = 46
        Me.txtChild3CurrentAge.TabStop = False
        Me.txtChild3CurrentAge.Text = ""
        '
        'cmbChild3Gender
        '
        Me.cmbChild3Gender.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbChild3Gender.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbChild3Gender.Items.AddRange(New Object() {"Male", "Female"})
        Me.cmbChild3Gender.Location = New System.Drawing.Point(358, 174)
        Me.cmbChild3Gender.Name = "cmbChild3Gender"
        Me.cmbChild3Gender.Size = New System.Drawing.Size(63, 21)
        Me.cmbChild3Gender.TabIndex = 42
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(24, 174)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(36, 16)
        Me.Label3.TabIndex = 39
        Me.Label3.Text = "Child3"
        '
        'chkChild3
        '
        Me.chkChild3.BackColor = System.Drawing.Color.White
        Me.chkChild3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkChild3.Location = New System.Drawing.Point(84, 174)
        Me.chkChild3.Name = "chkChild3"
        Me.chkChild3.Size = New System.Drawing.Size(16, 16)
        Me.chkChild3.TabIndex = 40
        '
        'cmbChild2Year
        '
        Me.cmbChild2Year.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbChild2Year.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cmbChild2Year.Location = New System.Drawing.Point(552, 148)
        Me.cmbChild2Year.Name = "cmbChild2Year"
        Me.cmbChild2Year.Size = New System.Drawing.Size(56, 21)
        Me.cmbChild2Year.TabIndex = 36
        '
        'cmbChild2Month
        '
        Me.cmbChild2Month.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbChild2Month.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cmbChild2Month.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12"})
        Me.cmbChild2Month.Location = New System.Drawing.Point(488, 148)
        Me.cmbChild2Month.Name = "cmbChild2Month"
        Me.cmbChild2Month.Size = New System.Drawing.Size(62, 21)
        Me.cmbChild2Month.TabIndex = 35
        '
        'cmbChild2Day
        '
        Me.cmbChild2Day.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbChild2Day.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cmbChild2Day.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30", "31"})
        Me.cmbChild2Day.Location = New System.Drawing.Point(446, 148)
        Me.cmbChild2Day.Name = "cmbChild2Day"
        Me.cmbChild2Day.Size = New System.Drawing.Size(38, 21)
        Me.cmbChild2Day.TabIndex = 34
        '
        'txtChild2CurrentAge
        '
        Me.txtChild2CurrentAge.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtChild2CurrentAge.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtChild2CurrentAge.Location = New System.Drawing.Point(652, 148)
        Me.txtChild2CurrentAge.Name = "txtChild2CurrentAge"
        Me.txtChild2CurrentAge.ReadOnly = True
        Me.txtChild2CurrentAge.Size = New System.Drawing.Size(36, 20)
        Me.txtChild2CurrentAge.TabIndex = 37
        Me.txtChild2CurrentAge.TabStop = False
        Me.txtChild2CurrentAge.Text = ""
        '
        'cmbChild2Gender
        '
        Me.cmbChild2Gender.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbChild2Gender.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbChild2Gender.Items.AddRange(New Object() {"Male", "Female"})
        Me.cmbChild2Gender.Location = New System.Drawing.Point(358, 148)
        Me.cmbChild2Gender.Name = "cmbChild2Gender"
        Me.cmbChild2Gender.Size = New System.Drawing.Size(63, 21)
        Me.cmbChild2Gender.TabIndex = 33
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(24, 148)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(36, 16)
        Me.Label2.TabIndex = 30
        Me.Label2.Text = "Child2"
        '
        'chkChild2
        '
        Me.chkChild2.BackColor = System.Drawing.Color.White
        Me.chkChild2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkChild2.Location = New System.Drawing.Point(84, 148)
        Me.chkChild2.Name = "chkChild2"
        Me.chkChild2.Size = New System.Drawing.Size(16, 16)
        Me.chkChild2.TabIndex = 31
        '
        'cmbChild1Year
        '
        Me.cmbChild1Year.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbChild1Year.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cmbChild1Year.Location = New System.Drawing.Point(552, 124)
        Me.cmbChild1Year.Name = "cmbChild1Year"
        Me.cmbChild1Year.Size = New System.Drawing.Size(56, 21)
        Me.cmbChild1Year.TabIndex = 27
        '
        'cmbChild1Month
        '
        Me.cmbChild1Month.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbChild1Month.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cmbChild1Month.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12"})
        Me.cmbChild1Month.Location = New System.Drawing.Point(488, 124)
        Me.cmbChild1Month.Name = "cmbChild1Month"
        Me.cmbChild1Month.Size = New System.Drawing.Size(62, 21)
        Me.cmbChild1Month.TabIndex = 26
        '
        'cmbChild1Day
        '
        Me.cmbChild1Day.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbChild1Day.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cmbChild1Day.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30", "31"})
        Me.cmbChild1Day.Location = New System.Drawing.Point(446, 124)
        Me.cmbChild1Day.Name = "cmbChild1Day"
        Me.cmbChild1Day.Size = New System.Drawing.Size(38, 21)
        Me.cmbChild1Day.TabIndex = 25
        '
        'txtChild1CurrentAge
        '
        Me.txtChild1CurrentAge.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtChild1CurrentAge.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtChild1CurrentAge.Location = New System.Drawing.Point(652, 124)
        Me.txtChild1CurrentAge.Name = "txtChild1CurrentAge"
        Me.txtChild1CurrentAge.ReadOnly = True
        Me.txtChild1CurrentAge.Size = New System.Drawing.Size(36, 20)
        Me.txtChild1CurrentAge.TabIndex = 28
        Me.txtChild1CurrentAge.TabStop = False
        Me.txtChild1CurrentAge.Text = ""
        '
        'cmbChild1Gender
        '
        Me.cmbChild1Gender.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbChild1Gender.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbChild1Gender.Items.AddRange(New Object() {"Male", "Female"})
        Me.cmbChild1Gender.Location = New System.Drawing.Point(358, 124)
        Me.cmbChild1Gender.Name = "cmbChild1Gender"
        Me.cmbChild1Gender.Size = New System.Drawing.Size(63, 21)
        Me.cmbChild1Gender.TabIndex = 24
        '
        'lblChild1
        '
        Me.lblChild1.AutoSize = True
        Me.lblChild1.Location = New System.Drawing.Point(24, 126)
        Me.lblChild1.Name = "lblChild1"
        Me.lblChild1.Size = New System.Drawing.Size(36, 16)
        Me.lblChild1.TabIndex = 21
        Me.lblChild1.Text = "Child1"
        '
        'chkChild1
        '
        Me.chkChild1.BackColor = System.Drawing.Color.White
        Me.chkChild1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkChild1.Location = New System.Drawing.Point(84, 126)
        Me.chkChild1.Name = "chkChild1"
        Me.chkChild1.Size = New System.Drawing.Size(16, 16)
        Me.chkChild1.TabIndex = 22
        '
        'lblPDCurrentAge
        '
        Me.lblPDCurrentAge.AutoSize = True
        Me.lblPDCurrentAge.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPDCurrentAge.Location = New System.Drawing.Point(658, 56)
        Me.lblPDCurrentAge.Name = "lblPDCurrentAge"
        Me.lblPDCurrentAge.Size = New System.Drawing.Size(24, 16)
        Me.lblPDCurrentAge.TabIndex = 5
        Me.lblPDCurrentAge.Text = "Age"
        '
        'lblPDGender
        '
        Me.lblPDGender.AutoSize = True
        Me.lblPDGender.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPDGender.Location = New System.Drawing.Point(360, 56)
        Me.lblPDGender.Name = "lblPDGender"
        Me.lblPDGender.Size = New System.Drawing.Size(42, 16)
        Me.lblPDGender.TabIndex = 3
        Me.lblPDGender.Text = "Gender"
        '
        'cmbSpouseYear
        '
        Me.cmbSpouseYear.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSpouseYear.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cmbSpouseYear.Location = New System.Drawing.Point(552, 100)
        Me.cmbSpouseYear.Name = "cmbSpouseYear"
        Me.cmbSpouseYear.Size = New System.Drawing.Size(56, 21)
        Me.cmbSpouseYear.TabIndex = 19
        '
        'cmbSpouseMonth
        '
        Me.cmbSpouseMonth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSpouseMonth.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cmbSpouseMonth.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12"})
        Me.cmbSpouseMonth.Location = New System.Drawing.Point(488, 100)
        Me.cmbSpouseMonth.Name = "cmbSpouseMonth"
        Me.cmbSpouseMonth.Size = New System.Drawing.Size(62, 21)
        Me.cmbSpouseMonth.TabIndex = 18
        '
        'cmbSpouseDay
        '
        Me.cmbSpouseDay.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSpouseDay.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cmbSpouseDay.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30", "31"})
        Me.cmbSpouseDay.Location = New System.Drawing.Point(446, 100)
        Me.cmbSpouseDay.Name = "cmbSpouseDay"
        Me.cmbSpouseDay.Size = New System.Drawing.Size(38, 21)
        Me.cmbSpouseDay.TabIndex = 17
        '
        'txtSpouseCurrentAge
        '
        Me.txtSpouseCurrentAge.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSpouseCurrentAge.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSpouseCurrentAge.Location = New System.Drawing.Point(652, 100)
        Me.txtSpouseCurrentAge.Name = "txtSpouseCurrentAge"
        Me.txtSpouseCurrentAge.ReadOnly = True
        Me.txtSpouseCurrentAge.Size = New System.Drawing.Size(36, 20)
        Me.txtSpouseCurrentAge.TabIndex = 20
        Me.txtSpouseCurrentAge.TabStop = False
        Me.txtSpouseCurrentAge.Text = ""
        '
        'lblPDDOB
        '
        Me.lblPDDOB.AutoSize = True
        Me.lblPDDOB.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPDDOB.Location = New System.Drawing.Point(488, 56)
        Me.lblPDDOB.Name = "lblPDDOB"
        Me.lblPDDOB.Size = New System.Drawing.Size(67, 16)
        Me.lblPDDOB.TabIndex = 4
        Me.lblPDDOB.Text = "Date of Birth"
        '
        'cmbSpouseGender
        '
        Me.cmbSpouseGender.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSpouseGender.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbSpouseGender.Items.AddRange(New Object() {"Male", "Female"})
        Me.cmbSpouseGender.Location = New System.Drawing.Point(358, 100)
        Me.cmbSpouseGender.Name = "cmbSpouseGender"
        Me.cmbSpouseGender.Size = New System.Drawing.Size(63, 21)
        Me.cmbSpouseGender.TabIndex = 16
        '
        'lblName
        '
        Me.lblName.AutoSize = True
        Me.lblName.Location = New System.Drawing.Point(200, 56)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(34, 16)
        Me.lblName.TabIndex = 2
        Me.lblName.Text = "Name"
        '
        'lblSpouse
        '
        Me.lblSpouse.AutoSize = True
        Me.lblSpouse.Location = New System.Drawing.Point(24, 102)
        Me.lblSpouse.Name = "lblSpouse"
        Me.lblSpouse.Size = New System.Drawing.Size(43, 16)
        Me.lblSpouse.TabIndex = 13
        Me.lblSpouse.Text = "Spouse"
        '
        'chkSpouse
        '
        Me.chkSpouse.BackColor = System.Drawing.Color.White
        Me.chkSpouse.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSpouse.Location = New System.Drawing.Point(84, 102)
        Me.chkSpouse.Name = "chkSpouse"
        Me.chkSpouse.Size = New System.Drawing.Size(16, 16)
        Me.chkSpouse.TabIndex = 14
        '
        'lblSelectedZone
        '
        Me.lblSelectedZone.AutoSize = True
        Me.lblSelectedZone.BackColor = System.Drawing.Color.White
        Me.lblSelectedZone.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSelectedZone.Location = New System.Drawing.Point(362, 268)
        Me.lblSelectedZone.Name = "lblSelectedZone"
        Me.lblSelectedZone.Size = New System.Drawing.Size(77, 16)
        Me.lblSelectedZone.TabIndex = 59
        Me.lblSelectedZone.Text = "Selected Zone"
        Me.lblSelectedZone.Visible = False
        '
        'cboZone
        '
        Me.cboZone.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboZone.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboZone.ItemHeight = 13
        Me.cboZone.Items.AddRange(New Object() {"MUMBAI", "NON MUMBAI"})
        Me.cboZone.Location = New System.Drawing.Point(602, 268)
        Me.cboZone.Name = "cboZone"
        Me.cboZone.Size = New System.Drawing.Size(106, 21)
        Me.cboZone.TabIndex = 60
        Me.cboZone.Visible = False
        '
        'lblSelectedOption
        '
        Me.lblSelectedOption.AutoSize = True
        Me.lblSelectedOption.Location = New System.Drawing.Point(28, 272)
        Me.lblSelectedOption.Name = "lblSelectedOption"
        Me.lblSelectedOption.Size = New System.Drawing.Size(85, 16)
        Me.lblSelectedOption.TabIndex = 57
        Me.lblSelectedOption.Text = "Selected Option"
        '
        'cboSilverGold
        '
        Me.cboSilverGold.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSilverGold.Items.AddRange(New Object() {"Premium", "Classic"})
        Me.cboSilverGold.Location = New System.Drawing.Point(160, 272)
        Me.cboSilverGold.Name = "cboSilverGold"
        Me.cboSilverGold.Size = New System.Drawing.Size(164, 21)
        Me.cboSilverGold.TabIndex = 58
        '
        'cmbLAPayModeFPD
        '
        Me.cmbLAPayModeFPD.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAPayModeFPD.Location = New System.Drawing.Point(476, 600)
        Me.cmbLAPayModeFPD.Name = "cmbLAPayModeFPD"
        Me.cmbLAPayModeFPD.Size = New System.Drawing.Size(114, 21)
        Me.cmbLAPayModeFPD.TabIndex = 90
        '
        'lblPayModefpd
        '
        Me.lblPayModefpd.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblPayModefpd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPayModefpd.Location = New System.Drawing.Point(316, 604)
        Me.lblPayModefpd.Name = "lblPayModefpd"
        Me.lblPayModefpd.Size = New System.Drawing.Size(168, 16)
        Me.lblPayModefpd.TabIndex = 89
        Me.lblPayModefpd.Text = "Mode of First Premium Payment"
        '
        'lblPODECSCity
        '
        Me.lblPODECSCity.AutoSize = True
        Me.lblPODECSCity.BackColor = System.Drawing.Color.White
        Me.lblPODECSCity.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODECSCity.Location = New System.Drawing.Point(362, 220)
        Me.lblPODECSCity.Name = "lblPODECSCity"
        Me.lblPODECSCity.Size = New System.Drawing.Size(50, 16)
        Me.lblPODECSCity.TabIndex = 51
        Me.lblPODECSCity.Text = "ECS City"
        '
        'cmbPODECSCity
        '
        Me.cmbPODECSCity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODECSCity.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPODECSCity.ItemHeight = 13
        Me.cmbPODECSCity.Location = New System.Drawing.Point(602, 220)
        Me.cmbPODECSCity.Name = "cmbPODECSCity"
        Me.cmbPODECSCity.Size = New System.Drawing.Size(106, 21)
        Me.cmbPODECSCity.TabIndex = 52
        '
        'txtLACollectedFirstPremium
        '
        Me.txtLACollectedFirstPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtLACollectedFirstPremium.Location = New System.Drawing.Point(210, 600)
        Me.txtLACollectedFirstPremium.MaxLength = 10
        Me.txtLACollectedFirstPremium.Name = "txtLACollectedFirstPremium"
        Me.txtLACollectedFirstPremium.Size = New System.Drawing.Size(98, 20)
        Me.txtLACollectedFirstPremium.TabIndex = 88
        Me.TotalFPD = ""
        '
        'lblLACollectedFirstPremium
        '
        Me.lblLACollectedFirstPremium.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLACollectedFirstPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLACollectedFirstPremium.Location = New System.Drawing.Point(86, 594)
        Me.lblLACollectedFirstPremium.Name = "lblLACollectedFirstPremium"
        Me.lblLACollectedFirstPremium.Size = New System.Drawing.Size(136, 28)
        Me.lblLACollectedFirstPremium.TabIndex = 87
        Me.lblLACollectedFirstPremium.Text = "Collected Product First Premium Deposit"
        '
        'chkLAEBIProofProvided
        '
        Me.chkLAEBIProofProvided.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkLAEBIProofProvided.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLAEBIProofProvided.Location = New System.Drawing.Point(596, 574)
        Me.chkLAEBIProofProvided.Name = "chkLAEBIProofProvided"
        Me.chkLAEBIProofProvided.Size = New System.Drawing.Size(164, 12)
        Me.chkLAEBIProofProvided.TabIndex = 91
        Me.chkLAEBIProofProvided.Text = "Signed BI Provided"
        '
        'btnDelete
        '
        Me.btnDelete.BackColor = System.Drawing.Color.Gray
        Me.btnDelete.Location = New System.Drawing.Point(8, 604)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(70, 22)
        Me.btnDelete.TabIndex = 94
        Me.btnDelete.Text = "Delete"
        '
        'cmbLAIncomeProof
        '
        Me.cmbLAIncomeProof.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAIncomeProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLAIncomeProof.ItemHeight = 13
        Me.cmbLAIncomeProof.Items.AddRange(New Object() {"Yes", "No"})
        Me.cmbLAIncomeProof.Location = New System.Drawing.Point(84, 570)
        Me.cmbLAIncomeProof.Name = "cmbLAIncomeProof"
        Me.cmbLAIncomeProof.Size = New System.Drawing.Size(174, 21)
        Me.cmbLAIncomeProof.TabIndex = 82
        '
        'lblLAIncomeProof
        '
        Me.lblLAIncomeProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAIncomeProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAIncomeProof.Location = New System.Drawing.Point(12, 572)
        Me.lblLAIncomeProof.Name = "lblLAIncomeProof"
        Me.lblLAIncomeProof.Size = New System.Drawing.Size(72, 14)
        Me.lblLAIncomeProof.TabIndex = 81
        Me.lblLAIncomeProof.Text = "Income Proof"
        '
        'txtLAMICRCode
        '
        Me.txtLAMICRCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLAMICRCode.Location = New System.Drawing.Point(418, 570)
        Me.txtLAMICRCode.MaxLength = 9
        Me.txtLAMICRCode.Name = "txtLAMICRCode"
        Me.txtLAMICRCode.Size = New System.Drawing.Size(70, 20)
        Me.txtLAMICRCode.TabIndex = 84
        Me.MicrCode = ""
        '
        'txtLAPinCode
        '
        Me.txtLAPinCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLAPinCode.Location = New System.Drawing.Point(546, 572)
        Me.txtLAPinCode.MaxLength = 6
        Me.txtLAPinCode.Name = "txtLAPinCode"
        Me.txtLAPinCode.Size = New System.Drawing.Size(46, 20)
        Me.txtLAPinCode.TabIndex = 86
        Me.PinCode = ""
        '
        'cmbLAIdentityProof
        '
        Me.cmbLAIdentityProof.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAIdentityProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLAIdentityProof.ItemHeight = 13
        Me.cmbLAIdentityProof.Items.AddRange(New Object() {"Yes", "No"})
        Me.cmbLAIdentityProof.Location = New System.Drawing.Point(538, 548)
        Me.cmbLAIdentityProof.Name = "cmbLAIdentityProof"
        Me.cmbLAIdentityProof.Size = New System.Drawing.Size(214, 21)
        Me.cmbLAIdentityProof.TabIndex = 80
        '
        'cmbLAAddressProof
        '
        Me.cmbLAAddressProof.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAAddressProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLAAddressProof.ItemHeight = 13
        Me.cmbLAAddressProof.Items.AddRange(New Object() {"Yes", "No"})
        Me.cmbLAAddressProof.Location = New System.Drawing.Point(286, 546)
        Me.cmbLAAddressProof.Name = "cmbLAAddressProof"
        Me.cmbLAAddressProof.Size = New System.Drawing.Size(176, 21)
        Me.cmbLAAddressProof.TabIndex = 78
        '
        'txtLAApplicationNo
        '
        Me.txtLAApplicationNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLAApplicationNo.Location = New System.Drawing.Point(114, 546)
        Me.txtLAApplicationNo.MaxLength = 15
        Me.txtLAApplicationNo.Name = "txtLAApplicationNo"
        Me.txtLAApplicationNo.Size = New System.Drawing.Size(62, 20)
        Me.txtLAApplicationNo.TabIndex = 76
        Me.AppNo = ""
        '
        'chkLANomProposerAppointee
        '
        Me.chkLANomProposerAppointee.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkLANomProposerAppointee.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLANomProposerAppointee.Location = New System.Drawing.Point(596, 612)
        Me.chkLANomProposerAppointee.Name = "chkLANomProposerAppointee"
        Me.chkLANomProposerAppointee.Size = New System.Drawing.Size(164, 14)
        Me.chkLANomProposerAppointee.TabIndex = 93
        Me.chkLANomProposerAppointee.Text = "Nom / Proposer / Appointee"
        '
        'chkLAHtWt
        '
        Me.chkLAHtWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkLAHtWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLAHtWt.Location = New System.Drawing.Point(596, 592)
        Me.chkLAHtWt.Name = "chkLAHtWt"
        Me.chkLAHtWt.Size = New System.Drawing.Size(164, 14)
        Me.chkLAHtWt.TabIndex = 92
        Me.chkLAHtWt.Text = "Ht / Wt & Med Qs Answered"
        '
        'lblLAMICRCode
        '
        Me.lblLAMICRCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAMICRCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAMICRCode.Location = New System.Drawing.Point(262, 572)
        Me.lblLAMICRCode.Name = "lblLAMICRCode"
        Me.lblLAMICRCode.Size = New System.Drawing.Size(162, 16)
        Me.lblLAMICRCode.TabIndex = 83
        Me.lblLAMICRCode.Text = "MICR Code from ECS Mandate"
        '
        'lblLAPinCode
        '
        Me.lblLAPinCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAPinCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAPinCode.Location = New System.Drawing.Point(494, 574)
        Me.lblLAPinCode.Name = "lblLAPinCode"
        Me.lblLAPinCode.Size = New System.Drawing.Size(52, 14)
        Me.lblLAPinCode.TabIndex = 85
        Me.lblLAPinCode.Text = "Pin Code"
        '
        'lblLAIdentityProof
        '
        Me.lblLAIdentityProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAIdentityProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAIdentityProof.Location = New System.Drawing.Point(468, 550)
        Me.lblLAIdentityProof.Name = "lblLAIdentityProof"
        Me.lblLAIdentityProof.Size = New System.Drawing.Size(74, 14)
        Me.lblLAIdentityProof.TabIndex = 79
        Me.lblLAIdentityProof.Text = "Identity Proof"
        '
        'lblLAAddressProof
        '
        Me.lblLAAddressProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAAddressProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAAddressProof.Location = New System.Drawing.Point(178, 550)
        Me.lblLAAddressProof.Name = "lblLAAddressProof"
        Me.lblLAAddressProof.Size = New System.Drawing.Size(110, 14)
        Me.lblLAAddressProof.TabIndex = 77
        Me.lblLAAddressProof.Text = "Address/Photo Proof"
        '
        'lblLAApplicationNo
        '
        Me.lblLAApplicationNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAApplicationNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAApplicationNo.Location = New System.Drawing.Point(8, 548)
        Me.lblLAApplicationNo.Name = "lblLAApplicationNo"
        Me.lblLAApplicationNo.Size = New System.Drawing.Size(112, 14)
        Me.lblLAApplicationNo.TabIndex = 75
        Me.lblLAApplicationNo.Text = "Application Form No."
        '
        'lblLAMain
        '
        Me.lblLAMain.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAMain.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAMain.Location = New System.Drawing.Point(8, 530)
        Me.lblLAMain.Name = "lblLAMain"
        Me.lblLAMain.Size = New System.Drawing.Size(754, 128)
        Me.lblLAMain.TabIndex = 74
        Me.lblLAMain.Text = "Please Enter Additional Fields for Login Assistant (To be filled up by Advisors/F" & _
        "SCs/Ums)"
        '
        'btnGenerateEBI
        '
        Me.btnGenerateEBI.BackColor = System.Drawing.Color.Gray
        Me.btnGenerateEBI.Location = New System.Drawing.Point(342, 490)
        Me.btnGenerateEBI.Name = "btnGenerateEBI"
        Me.btnGenerateEBI.Size = New System.Drawing.Size(180, 23)
        Me.btnGenerateEBI.TabIndex = 73
        Me.btnGenerateEBI.Text = "Generate EBI"
        '
        'btnGenerateQPE
        '
        Me.btnGenerateQPE.BackColor = System.Drawing.Color.Gray
        Me.btnGenerateQPE.Location = New System.Drawing.Point(184, 490)
        Me.btnGenerateQPE.Name = "btnGenerateQPE"
        Me.btnGenerateQPE.Size = New System.Drawing.Size(152, 23)
        Me.btnGenerateQPE.TabIndex = 72
        Me.btnGenerateQPE.Text = "Generate InstaQuote"
        '
        'lblSumAssured
        '
        Me.lblSumAssured.AutoSize = True
        Me.lblSumAssured.Location = New System.Drawing.Point(28, 242)
        Me.lblSumAssured.Name = "lblSumAssured"
        Me.lblSumAssured.Size = New System.Drawing.Size(72, 16)
        Me.lblSumAssured.TabIndex = 53
        Me.lblSumAssured.Text = "Sum Assured"
        '
        'cmbPODNoOfUnits
        '
        Me.cmbPODNoOfUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODNoOfUnits.Items.AddRange(New Object() {"200000", "300000", "500000", "700000", "1000000"})
        Me.cmbPODNoOfUnits.Location = New System.Drawing.Point(160, 242)
        Me.cmbPODNoOfUnits.Name = "cmbPODNoOfUnits"
        Me.cmbPODNoOfUnits.Size = New System.Drawing.Size(164, 21)
        Me.cmbPODNoOfUnits.TabIndex = 54
        '
        'cmbPODTermofIllustration
        '
        Me.cmbPODTermofIllustration.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODTermofIllustration.Items.AddRange(New Object() {"3"})
        Me.cmbPODTermofIllustration.Location = New System.Drawing.Point(602, 244)
        Me.cmbPODTermofIllustration.Name = "cmbPODTermofIllustration"
        Me.cmbPODTermofIllustration.Size = New System.Drawing.Size(106, 21)
        Me.cmbPODTermofIllustration.TabIndex = 56
        '
        'cmbPODPaymentMode
        '
        Me.cmbPODPaymentMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODPaymentMode.Items.AddRange(New Object() {"Yearly", "Half-Yearly", "Monthly-ECS", "Monthly-Cash/Cheque", "Monthly-CC / PDC / DD"})
        Me.cmbPODPaymentMode.Location = New System.Drawing.Point(160, 218)
        Me.cmbPODPaymentMode.Name = "cmbPODPaymentMode"
        Me.cmbPODPaymentMode.Size = New System.Drawing.Size(164, 21)
        Me.cmbPODPaymentMode.TabIndex = 50
        '
        'lblPODTermofIllustration
        '
        Me.lblPODTermofIllustration.AutoSize = True
        Me.lblPODTermofIllustration.Location = New System.Drawing.Point(362, 244)
        Me.lblPODTermofIllustration.Name = "lblPODTermofIllustration"
        Me.lblPODTermofIllustration.Size = New System.Drawing.Size(98, 16)
        Me.lblPODTermofIllustration.TabIndex = 55
        Me.lblPODTermofIllustration.Text = "Term of Illustration"
        '
        'lblPODPaymentMode
        '
        Me.lblPODPaymentMode.AutoSize = True
        Me.lblPODPaymentMode.Location = New System.Drawing.Point(28, 220)
        Me.lblPODPaymentMode.Name = "lblPODPaymentMode"
        Me.lblPODPaymentMode.Size = New System.Drawing.Size(106, 16)
        Me.lblPODPaymentMode.TabIndex = 49
        Me.lblPODPaymentMode.Text = "Premium Frequency"
        '
        'lblPODInfoMain
        '
        Me.lblPODInfoMain.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODInfoMain.Location = New System.Drawing.Point(6, 31)
        Me.lblPODInfoMain.Name = "lblPODInfoMain"
        Me.lblPODInfoMain.Size = New System.Drawing.Size(752, 16)
        Me.lblPODInfoMain.TabIndex = 1
        Me.lblPODInfoMain.Text = "Please enter family details (Please enter in descending order of age)"
        '
        'lblInfo
        '
        Me.lblInfo.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfo.Location = New System.Drawing.Point(6, 10)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(752, 22)
        Me.lblInfo.TabIndex = 0
        Me.lblInfo.Text = "OBTERO Talnerix MediAssure (T19)"
        Me.lblInfo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ChkNRI
        '
        Me.ChkNRI.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.ChkNRI.Enabled = False
        Me.ChkNRI.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkNRI.Location = New System.Drawing.Point(588, 638)
        Me.ChkNRI.Name = "ChkNRI"
        Me.ChkNRI.Size = New System.Drawing.Size(170, 15)
        Me.ChkNRI.TabIndex = 106
        Me.ChkNRI.Text = "PAN Declaration (for NRI’s)"
        '
        'MediAssure
        '
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.GPMA)
        Me.Name = "MediAssure"
        Me.Size = New System.Drawing.Size(764, 664)
        Me.GPMA.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
