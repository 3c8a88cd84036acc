Partial Public Class HealthSaver
    Inherits LAProducts.Product


    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GPHS = New System.Windows.Forms.GroupBox
        Me.ChkPan = New System.Windows.Forms.CheckBox
        Me.chkFrm60 = New System.Windows.Forms.CheckBox
        Me.cmbSalesChannel = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.chkRGF = New System.Windows.Forms.CheckBox
        Me.txtPODTotalFirstPremium = New System.Windows.Forms.TextBox
        Me.lblPODTotalFirstPremium = New System.Windows.Forms.Label
        Me.txtPODModalPremium = New System.Windows.Forms.TextBox
        Me.lblPODModalPremium = New System.Windows.Forms.Label
        Me.txtPODTerm = New System.Windows.Forms.TextBox
        Me.txtPODAnnualPremium = New System.Windows.Forms.TextBox
        Me.cmbPODPortfolioStratergy = New System.Windows.Forms.ComboBox
        Me.lblPODPortfolioStratergy = New System.Windows.Forms.Label
        Me.pnlFundAllocation = New System.Windows.Forms.Panel
        Me.txtFRDPreserver = New System.Windows.Forms.TextBox
        Me.txtFRDProtecter = New System.Windows.Forms.TextBox
        Me.txtFRDBalance = New System.Windows.Forms.TextBox
        Me.txtFRDGrowth = New System.Windows.Forms.TextBox
        Me.lblFRDPreserver = New System.Windows.Forms.Label
        Me.lblFRDProtecter = New System.Windows.Forms.Label
        Me.lblFRDBalanced = New System.Windows.Forms.Label
        Me.lblFRDGrowth = New System.Windows.Forms.Label
        Me.lblFRDinfo1 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.lblChild3Month = New System.Windows.Forms.Label
        Me.lblChild2Month = New System.Windows.Forms.Label
        Me.lblChild1Month = New System.Windows.Forms.Label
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
        Me.lblPODCurrentAge = New System.Windows.Forms.Label
        Me.lblPODGender = New System.Windows.Forms.Label
        Me.cmbSpouseYear = New System.Windows.Forms.ComboBox
        Me.cmbSpouseMonth = New System.Windows.Forms.ComboBox
        Me.cmbSpouseDay = New System.Windows.Forms.ComboBox
        Me.txtSpouseCurrentAge = New System.Windows.Forms.TextBox
        Me.lblPODDOB = New System.Windows.Forms.Label
        Me.cmbSpouseGender = New System.Windows.Forms.ComboBox
        Me.lblPODName = New System.Windows.Forms.Label
        Me.lblSpouse = New System.Windows.Forms.Label
        Me.chkSpouse = New System.Windows.Forms.CheckBox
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
        Me.lblPODAnnualLimit = New System.Windows.Forms.Label
        Me.cmbPODAnnualLimit = New System.Windows.Forms.ComboBox
        Me.cmbPODPaymentMode = New System.Windows.Forms.ComboBox
        Me.lblPODTermofIllustration = New System.Windows.Forms.Label
        Me.lblPODPaymentMode = New System.Windows.Forms.Label
        Me.lblPODInfoMain = New System.Windows.Forms.Label
        Me.lblInfo = New System.Windows.Forms.Label
        Me.ChkNRI = New System.Windows.Forms.CheckBox
        Me.GPHS.SuspendLayout()
        Me.pnlFundAllocation.SuspendLayout()
        Me.SuspendLayout()
        '
        'GPHS
        '
        Me.GPHS.BackColor = System.Drawing.Color.Transparent
        Me.GPHS.Controls.Add(Me.ChkNRI)
        Me.GPHS.Controls.Add(Me.ChkPan)
        Me.GPHS.Controls.Add(Me.chkFrm60)
        Me.GPHS.Controls.Add(Me.cmbSalesChannel)
        Me.GPHS.Controls.Add(Me.Label5)
        Me.GPHS.Controls.Add(Me.chkRGF)
        Me.GPHS.Controls.Add(Me.txtPODTotalFirstPremium)
        Me.GPHS.Controls.Add(Me.lblPODTotalFirstPremium)
        Me.GPHS.Controls.Add(Me.txtPODModalPremium)
        Me.GPHS.Controls.Add(Me.lblPODModalPremium)
        Me.GPHS.Controls.Add(Me.txtPODTerm)
        Me.GPHS.Controls.Add(Me.txtPODAnnualPremium)
        Me.GPHS.Controls.Add(Me.cmbPODPortfolioStratergy)
        Me.GPHS.Controls.Add(Me.lblPODPortfolioStratergy)
        Me.GPHS.Controls.Add(Me.pnlFundAllocation)
        Me.GPHS.Controls.Add(Me.Label4)
        Me.GPHS.Controls.Add(Me.lblChild3Month)
        Me.GPHS.Controls.Add(Me.lblChild2Month)
        Me.GPHS.Controls.Add(Me.lblChild1Month)
        Me.GPHS.Controls.Add(Me.txtSelfCurrentAge)
        Me.GPHS.Controls.Add(Me.cmbSelfYear)
        Me.GPHS.Controls.Add(Me.cmbSelfMonth)
        Me.GPHS.Controls.Add(Me.cmbSelfDay)
        Me.GPHS.Controls.Add(Me.cmbSelfGender)
        Me.GPHS.Controls.Add(Me.txtSelf)
        Me.GPHS.Controls.Add(Me.txtChild3)
        Me.GPHS.Controls.Add(Me.txtChild2)
        Me.GPHS.Controls.Add(Me.txtChild1)
        Me.GPHS.Controls.Add(Me.txtSpouse)
        Me.GPHS.Controls.Add(Me.Label1)
        Me.GPHS.Controls.Add(Me.lblSelf)
        Me.GPHS.Controls.Add(Me.cmbChild3Year)
        Me.GPHS.Controls.Add(Me.cmbChild3Month)
        Me.GPHS.Controls.Add(Me.cmbChild3Day)
        Me.GPHS.Controls.Add(Me.txtChild3CurrentAge)
        Me.GPHS.Controls.Add(Me.cmbChild3Gender)
        Me.GPHS.Controls.Add(Me.Label3)
        Me.GPHS.Controls.Add(Me.chkChild3)
        Me.GPHS.Controls.Add(Me.cmbChild2Year)
        Me.GPHS.Controls.Add(Me.cmbChild2Month)
        Me.GPHS.Controls.Add(Me.cmbChild2Day)
        Me.GPHS.Controls.Add(Me.txtChild2CurrentAge)
        Me.GPHS.Controls.Add(Me.cmbChild2Gender)
        Me.GPHS.Controls.Add(Me.Label2)
        Me.GPHS.Controls.Add(Me.chkChild2)
        Me.GPHS.Controls.Add(Me.cmbChild1Year)
        Me.GPHS.Controls.Add(Me.cmbChild1Month)
        Me.GPHS.Controls.Add(Me.cmbChild1Day)
        Me.GPHS.Controls.Add(Me.txtChild1CurrentAge)
        Me.GPHS.Controls.Add(Me.cmbChild1Gender)
        Me.GPHS.Controls.Add(Me.lblChild1)
        Me.GPHS.Controls.Add(Me.chkChild1)
        Me.GPHS.Controls.Add(Me.lblPODCurrentAge)
        Me.GPHS.Controls.Add(Me.lblPODGender)
        Me.GPHS.Controls.Add(Me.cmbSpouseYear)
        Me.GPHS.Controls.Add(Me.cmbSpouseMonth)
        Me.GPHS.Controls.Add(Me.cmbSpouseDay)
        Me.GPHS.Controls.Add(Me.txtSpouseCurrentAge)
        Me.GPHS.Controls.Add(Me.lblPODDOB)
        Me.GPHS.Controls.Add(Me.cmbSpouseGender)
        Me.GPHS.Controls.Add(Me.lblPODName)
        Me.GPHS.Controls.Add(Me.lblSpouse)
        Me.GPHS.Controls.Add(Me.chkSpouse)
        Me.GPHS.Controls.Add(Me.cmbLAPayModeFPD)
        Me.GPHS.Controls.Add(Me.lblPayModefpd)
        Me.GPHS.Controls.Add(Me.lblPODECSCity)
        Me.GPHS.Controls.Add(Me.cmbPODECSCity)
        Me.GPHS.Controls.Add(Me.txtLACollectedFirstPremium)
        Me.GPHS.Controls.Add(Me.lblLACollectedFirstPremium)
        Me.GPHS.Controls.Add(Me.chkLAEBIProofProvided)
        Me.GPHS.Controls.Add(Me.btnDelete)
        Me.GPHS.Controls.Add(Me.cmbLAIncomeProof)
        Me.GPHS.Controls.Add(Me.lblLAIncomeProof)
        Me.GPHS.Controls.Add(Me.txtLAMICRCode)
        Me.GPHS.Controls.Add(Me.txtLAPinCode)
        Me.GPHS.Controls.Add(Me.cmbLAIdentityProof)
        Me.GPHS.Controls.Add(Me.cmbLAAddressProof)
        Me.GPHS.Controls.Add(Me.txtLAApplicationNo)
        Me.GPHS.Controls.Add(Me.chkLANomProposerAppointee)
        Me.GPHS.Controls.Add(Me.chkLAHtWt)
        Me.GPHS.Controls.Add(Me.lblLAMICRCode)
        Me.GPHS.Controls.Add(Me.lblLAPinCode)
        Me.GPHS.Controls.Add(Me.lblLAIdentityProof)
        Me.GPHS.Controls.Add(Me.lblLAAddressProof)
        Me.GPHS.Controls.Add(Me.lblLAApplicationNo)
        Me.GPHS.Controls.Add(Me.lblLAMain)
        Me.GPHS.Controls.Add(Me.btnGenerateEBI)
        Me.GPHS.Controls.Add(Me.btnGenerateQPE)
        Me.GPHS.Controls.Add(Me.lblPODAnnualLimit)
        Me.GPHS.Controls.Add(Me.cmbPODAnnualLimit)
        Me.GPHS.Controls.Add(Me.cmbPODPaymentMode)
        Me.GPHS.Controls.Add(Me.lblPODTermofIllustration)
        Me.GPHS.Controls.Add(Me.lblPODPaymentMode)
        Me.GPHS.Controls.Add(Me.lblPODInfoMain)
        Me.GPHS.Controls.Add(Me.lblInfo)
        Me.GPHS.ForeColor = System.Drawing.Color.Black
        Me.GPHS.Location = New System.Drawing.Point(0, 0)
        Me.GPHS.Name = "GPHS"
        Me.GPHS.Size = New System.Drawing.Size(764, 512)
        Me.GPHS.TabIndex = 0
        Me.GPHS.TabStop = False
        '
        'ChkPan
        '
        Me.ChkPan.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.ChkPan.Enabled = False
        Me.ChkPan.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkPan.Location = New System.Drawing.Point(430, 488)
        Me.ChkPan.Name = "ChkPan"
        Me.ChkPan.Size = New System.Drawing.Size(52, 15)
        Me.ChkPan.TabIndex = 84
        Me.ChkPan.Text = "PAN"
        '
        'chkFrm60
        '
        Me.chkFrm60.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkFrm60.Enabled = False
        Me.chkFrm60.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFrm60.Location = New System.Drawing.Point(498, 488)
        Me.chkFrm60.Name = "chkFrm60"
        Me.chkFrm60.Size = New System.Drawing.Size(88, 15)
        Me.chkFrm60.TabIndex = 85
        Me.chkFrm60.Text = "FORM60/61"
        '
        'cmbSalesChannel
        '
        Me.cmbSalesChannel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSalesChannel.Items.AddRange(New Object() {"Proprietary", "Agency", "CA, Brokers & Others"})
        Me.cmbSalesChannel.Location = New System.Drawing.Point(447, 173)
        Me.cmbSalesChannel.Name = "cmbSalesChannel"
        Me.cmbSalesChannel.Size = New System.Drawing.Size(161, 21)
        Me.cmbSalesChannel.TabIndex = 45
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.White
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(358, 178)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(80, 20)
        Me.Label5.TabIndex = 120
        Me.Label5.Text = "Sales Channel"
        '
        'chkRGF
        '
        Me.chkRGF.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkRGF.Location = New System.Drawing.Point(451, 218)
        Me.chkRGF.Name = "chkRGF"
        Me.chkRGF.Size = New System.Drawing.Size(304, 18)
        Me.chkRGF.TabIndex = 90
        Me.chkRGF.Text = "Return Guarantee Fund*"
        '
        'txtPODTotalFirstPremium
        '
        Me.txtPODTotalFirstPremium.Enabled = False
        Me.txtPODTotalFirstPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPODTotalFirstPremium.Location = New System.Drawing.Point(124, 324)
        Me.txtPODTotalFirstPremium.Name = "txtPODTotalFirstPremium"
        Me.txtPODTotalFirstPremium.ReadOnly = True
        Me.txtPODTotalFirstPremium.Size = New System.Drawing.Size(162, 20)
        Me.txtPODTotalFirstPremium.TabIndex = 89
        Me.txtPODTotalFirstPremium.TabStop = False
        Me.txtPODTotalFirstPremium.Text = "0"
        '
        'lblPODTotalFirstPremium
        '
        Me.lblPODTotalFirstPremium.BackColor = System.Drawing.Color.White
        Me.lblPODTotalFirstPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODTotalFirstPremium.Location = New System.Drawing.Point(15, 326)
        Me.lblPODTotalFirstPremium.Name = "lblPODTotalFirstPremium"
        Me.lblPODTotalFirstPremium.Size = New System.Drawing.Size(105, 16)
        Me.lblPODTotalFirstPremium.TabIndex = 88
        Me.lblPODTotalFirstPremium.Text = "Total First Premium"
        '
        'txtPODModalPremium
        '
        Me.txtPODModalPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPODModalPremium.Location = New System.Drawing.Point(124, 275)
        Me.txtPODModalPremium.MaxLength = 8
        Me.txtPODModalPremium.Name = "txtPODModalPremium"
        Me.txtPODModalPremium.Size = New System.Drawing.Size(162, 20)
        Me.txtPODModalPremium.TabIndex = 87
        Me.txtPODModalPremium.Text = "0"
        '
        'lblPODModalPremium
        '
        Me.lblPODModalPremium.BackColor = System.Drawing.Color.White
        Me.lblPODModalPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODModalPremium.Location = New System.Drawing.Point(15, 277)
        Me.lblPODModalPremium.Name = "lblPODModalPremium"
        Me.lblPODModalPremium.Size = New System.Drawing.Size(88, 16)
        Me.lblPODModalPremium.TabIndex = 86
        Me.lblPODModalPremium.Text = "Modal Premium"
        '
        'txtPODTerm
        '
        Me.txtPODTerm.Location = New System.Drawing.Point(124, 222)
        Me.txtPODTerm.Name = "txtPODTerm"
        Me.txtPODTerm.ReadOnly = True
        Me.txtPODTerm.Size = New System.Drawing.Size(162, 20)
        Me.txtPODTerm.TabIndex = 85
        Me.txtPODTerm.TabStop = False
        Me.txtPODTerm.Text = ""
        '
        'txtPODAnnualPremium
        '
        Me.txtPODAnnualPremium.Location = New System.Drawing.Point(124, 300)
        Me.txtPODAnnualPremium.Name = "txtPODAnnualPremium"
        Me.txtPODAnnualPremium.ReadOnly = True
        Me.txtPODAnnualPremium.Size = New System.Drawing.Size(162, 20)
        Me.txtPODAnnualPremium.TabIndex = 56
        Me.txtPODAnnualPremium.Text = "0"
        '
        'cmbPODPortfolioStratergy
        '
        Me.cmbPODPortfolioStratergy.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODPortfolioStratergy.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPODPortfolioStratergy.ItemHeight = 13
        Me.cmbPODPortfolioStratergy.Items.AddRange(New Object() {"Lifecycle Based", "Fixed Based"})
        Me.cmbPODPortfolioStratergy.Location = New System.Drawing.Point(599, 197)
        Me.cmbPODPortfolioStratergy.Name = "cmbPODPortfolioStratergy"
        Me.cmbPODPortfolioStratergy.Size = New System.Drawing.Size(159, 21)
        Me.cmbPODPortfolioStratergy.TabIndex = 60
        '
        'lblPODPortfolioStratergy
        '
        Me.lblPODPortfolioStratergy.BackColor = System.Drawing.Color.White
        Me.lblPODPortfolioStratergy.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODPortfolioStratergy.Location = New System.Drawing.Point(451, 199)
        Me.lblPODPortfolioStratergy.Name = "lblPODPortfolioStratergy"
        Me.lblPODPortfolioStratergy.Size = New System.Drawing.Size(147, 16)
        Me.lblPODPortfolioStratergy.TabIndex = 59
        Me.lblPODPortfolioStratergy.Text = "Choice of Portfolio Stratergy"
        '
        'pnlFundAllocation
        '
        Me.pnlFundAllocation.Controls.Add(Me.txtFRDPreserver)
        Me.pnlFundAllocation.Controls.Add(Me.txtFRDProtecter)
        Me.pnlFundAllocation.Controls.Add(Me.txtFRDBalance)
        Me.pnlFundAllocation.Controls.Add(Me.txtFRDGrowth)
        Me.pnlFundAllocation.Controls.Add(Me.lblFRDPreserver)
        Me.pnlFundAllocation.Controls.Add(Me.lblFRDProtecter)
        Me.pnlFundAllocation.Controls.Add(Me.lblFRDBalanced)
        Me.pnlFundAllocation.Controls.Add(Me.lblFRDGrowth)
        Me.pnlFundAllocation.Controls.Add(Me.lblFRDinfo1)
        Me.pnlFundAllocation.Location = New System.Drawing.Point(449, 237)
        Me.pnlFundAllocation.Name = "pnlFundAllocation"
        Me.pnlFundAllocation.Size = New System.Drawing.Size(308, 114)
        Me.pnlFundAllocation.TabIndex = 61
        '
        'txtFRDPreserver
        '
        Me.txtFRDPreserver.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDPreserver.Location = New System.Drawing.Point(248, 88)
        Me.txtFRDPreserver.MaxLength = 3
        Me.txtFRDPreserver.Name = "txtFRDPreserver"
        Me.txtFRDPreserver.Size = New System.Drawing.Size(58, 20)
        Me.txtFRDPreserver.TabIndex = 37
        Me.txtFRDPreserver.Text = "0"
        '
        'txtFRDProtecter
        '
        Me.txtFRDProtecter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDProtecter.Location = New System.Drawing.Point(248, 66)
        Me.txtFRDProtecter.MaxLength = 3
        Me.txtFRDProtecter.Name = "txtFRDProtecter"
        Me.txtFRDProtecter.Size = New System.Drawing.Size(58, 20)
        Me.txtFRDProtecter.TabIndex = 35
        Me.txtFRDProtecter.Text = "0"
        '
        'txtFRDBalance
        '
        Me.txtFRDBalance.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDBalance.Location = New System.Drawing.Point(248, 44)
        Me.txtFRDBalance.MaxLength = 3
        Me.txtFRDBalance.Name = "txtFRDBalance"
        Me.txtFRDBalance.Size = New System.Drawing.Size(58, 20)
        Me.txtFRDBalance.TabIndex = 33
        Me.txtFRDBalance.Text = "0"
        '
        'txtFRDGrowth
        '
        Me.txtFRDGrowth.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDGrowth.Location = New System.Drawing.Point(248, 22)
        Me.txtFRDGrowth.MaxLength = 3
        Me.txtFRDGrowth.Name = "txtFRDGrowth"
        Me.txtFRDGrowth.Size = New System.Drawing.Size(58, 20)
        Me.txtFRDGrowth.TabIndex = 31
        Me.txtFRDGrowth.Text = "100"
        '
        'lblFRDPreserver
        '
        Me.lblFRDPreserver.BackColor = System.Drawing.Color.White
        Me.lblFRDPreserver.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDPreserver.Location = New System.Drawing.Point(8, 90)
        Me.lblFRDPreserver.Name = "lblFRDPreserver"
        Me.lblFRDPreserver.Size = New System.Drawing.Size(238, 16)
        Me.lblFRDPreserver.TabIndex = 36
        Me.lblFRDPreserver.Text = "d) Health Preserver"
        '
        'lblFRDProtecter
        '
        Me.lblFRDProtecter.BackColor = System.Drawing.Color.White
        Me.lblFRDProtecter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDProtecter.Location = New System.Drawing.Point(8, 68)
        Me.lblFRDProtecter.Name = "lblFRDProtecter"
        Me.lblFRDProtecter.Size = New System.Drawing.Size(238, 16)
        Me.lblFRDProtecter.TabIndex = 34
        Me.lblFRDProtecter.Text = "c) Health Protector"
        '
        'lblFRDBalanced
        '
        Me.lblFRDBalanced.BackColor = System.Drawing.Color.White
        Me.lblFRDBalanced.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDBalanced.Location = New System.Drawing.Point(8, 46)
        Me.lblFRDBalanced.Name = "lblFRDBalanced"
        Me.lblFRDBalanced.Size = New System.Drawing.Size(238, 16)
        Me.lblFRDBalanced.TabIndex = 32
        Me.lblFRDBalanced.Text = "b) Health Flexi Balanced / Health Balancer"
        '
        'lblFRDGrowth
        '
        Me.lblFRDGrowth.BackColor = System.Drawing.Color.White
        Me.lblFRDGrowth.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDGrowth.Location = New System.Drawing.Point(8, 24)
        Me.lblFRDGrowth.Name = "lblFRDGrowth"
        Me.lblFRDGrowth.Size = New System.Drawing.Size(238, 16)
        Me.lblFRDGrowth.TabIndex = 30
        Me.lblFRDGrowth.Text = "a) Health Flexi Growth / Health Multiplier"
        '
        'lblFRDinfo1
        '
        Me.lblFRDinfo1.BackColor = System.Drawing.Color.White
        Me.lblFRDinfo1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDinfo1.Location = New System.Drawing.Point(8, 4)
        Me.lblFRDinfo1.Name = "lblFRDinfo1"
        Me.lblFRDinfo1.Size = New System.Drawing.Size(198, 16)
        Me.lblFRDinfo1.TabIndex = 29
        Me.lblFRDinfo1.Text = "Fund Allocation"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(15, 302)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(88, 16)
        Me.Label4.TabIndex = 55
        Me.Label4.Text = "Annual Premium"
        '
        'lblChild3Month
        '
        Me.lblChild3Month.AutoSize = True
        Me.lblChild3Month.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblChild3Month.Location = New System.Drawing.Point(700, 155)
        Me.lblChild3Month.Name = "lblChild3Month"
        Me.lblChild3Month.Size = New System.Drawing.Size(41, 16)
        Me.lblChild3Month.TabIndex = 47
        Me.lblChild3Month.Text = "Months"
        '
        'lblChild2Month
        '
        Me.lblChild2Month.AutoSize = True
        Me.lblChild2Month.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblChild2Month.Location = New System.Drawing.Point(700, 134)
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
        Me.lblChild1Month.Location = New System.Drawing.Point(700, 113)
        Me.lblChild1Month.Name = "lblChild1Month"
        Me.lblChild1Month.Size = New System.Drawing.Size(41, 16)
        Me.lblChild1Month.TabIndex = 29
        Me.lblChild1Month.Text = "Months"
        Me.lblChild1Month.Visible = False
        '
        'txtSelfCurrentAge
        '
        Me.txtSelfCurrentAge.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSelfCurrentAge.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSelfCurrentAge.Location = New System.Drawing.Point(652, 69)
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
        Me.cmbSelfYear.Location = New System.Drawing.Point(552, 69)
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
        Me.cmbSelfMonth.Location = New System.Drawing.Point(488, 69)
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
        Me.cmbSelfDay.Location = New System.Drawing.Point(446, 69)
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
        Me.cmbSelfGender.Location = New System.Drawing.Point(358, 69)
        Me.cmbSelfGender.Name = "cmbSelfGender"
        Me.cmbSelfGender.Size = New System.Drawing.Size(63, 21)
        Me.cmbSelfGender.TabIndex = 8
        '
        'txtSelf
        '
        Me.txtSelf.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSelf.Enabled = False
        Me.txtSelf.Location = New System.Drawing.Point(122, 69)
        Me.txtSelf.MaxLength = 30
        Me.txtSelf.Name = "txtSelf"
        Me.txtSelf.Size = New System.Drawing.Size(198, 20)
        Me.txtSelf.TabIndex = 7
        Me.txtSelf.Text = ""
        '
        'txtChild3
        '
        Me.txtChild3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtChild3.Location = New System.Drawing.Point(122, 153)
        Me.txtChild3.MaxLength = 30
        Me.txtChild3.Name = "txtChild3"
        Me.txtChild3.Size = New System.Drawing.Size(198, 20)
        Me.txtChild3.TabIndex = 41
        Me.txtChild3.Text = ""
        '
        'txtChild2
        '
        Me.txtChild2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtChild2.Location = New System.Drawing.Point(122, 132)
        Me.txtChild2.MaxLength = 30
        Me.txtChild2.Name = "txtChild2"
        Me.txtChild2.Size = New System.Drawing.Size(198, 20)
        Me.txtChild2.TabIndex = 32
        Me.txtChild2.Text = ""
        '
        'txtChild1
        '
        Me.txtChild1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtChild1.Location = New System.Drawing.Point(122, 111)
        Me.txtChild1.MaxLength = 30
        Me.txtChild1.Name = "txtChild1"
        Me.txtChild1.Size = New System.Drawing.Size(198, 20)
        Me.txtChild1.TabIndex = 23
        Me.txtChild1.Text = ""
        '
        'txtSpouse
        '
        Me.txtSpouse.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSpouse.Location = New System.Drawing.Point(122, 90)
        Me.txtSpouse.MaxLength = 30
        Me.txtSpouse.Name = "txtSpouse"
        Me.txtSpouse.Size = New System.Drawing.Size(198, 20)
        Me.txtSpouse.TabIndex = 15
        Me.txtSpouse.Text = ""
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(6, 176)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(168, 17)
        Me.Label1.TabIndex = 48
        Me.Label1.Text = "Please enter product details "
        '
        'lblSelf
        '
        Me.lblSelf.AutoSize = True
        Me.lblSelf.Location = New System.Drawing.Point(15, 71)
        Me.lblSelf.Name = "lblSelf"
        Me.lblSelf.Size = New System.Drawing.Size(24, 16)
        Me.lblSelf.TabIndex = 6
        Me.lblSelf.Text = "Self"
        '
        'cmbChild3Year
        '
        Me.cmbChild3Year.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbChild3Year.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cmbChild3Year.Location = New System.Drawing.Point(552, 153)
        Me.cmbChild3Year.Name = "cmbChild3Year"
        Me.cmbChild3Year.Size = New System.Drawing.Size(56, 21)
        Me.cmbChild3Year.TabIndex = 45
        '
        'cmbChild3Month
        '
        Me.cmbChild3Month.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbChild3Month.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cmbChild3Month.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12"})
        Me.cmbChild3Month.Location = New System.Drawing.Point(488, 153)
        Me.cmbChild3Month.Name = "cmbChild3Month"
        Me.cmbChild3Month.Size = New System.Drawing.Size(62, 21)
        Me.cmbChild3Month.TabIndex = 44
        '
        'cmbChild3Day
        '
        Me.cmbChild3Day.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbChild3Day.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cmbChild3Day.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30", "31"})
        Me.cmbChild3Day.Location = New System.Drawing.Point(446, 153)
        Me.cmbChild3Day.Name = "cmbChild3Day"
        Me.cmbChild3Day.Size = New System.Drawing.Size(38, 21)
        Me.cmbChild3Day.TabIndex = 43
        '
        'txtChild3CurrentAge
        '
        Me.txtChild3CurrentAge.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtChild3CurrentAge.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtChild3CurrentAge.Location = New System.Drawing.Point(652, 153)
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
        Me.cmbChild3Gender.Location = New System.Drawing.Point(358, 153)
        Me.cmbChild3Gender.Name = "cmbChild3Gender"
        Me.cmbChild3Gender.Size = New System.Drawing.Size(63, 21)
        Me.cmbChild3Gender.TabIndex = 42
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(15, 155)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(36, 16)
        Me.Label3.TabIndex = 39
        Me.Label3.Text = "Child3"
        '
        'chkChild3
        '
        Me.chkChild3.BackColor = System.Drawing.Color.White
        Me.chkChild3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkChild3.Location = New System.Drawing.Point(84, 155)
        Me.chkChild3.Name = "chkChild3"
        Me.chkChild3.Size = New System.Drawing.Size(16, 16)
        Me.chkChild3.TabIndex = 40
        '
        'cmbChild2Year
        '
        Me.cmbChild2Year.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbChild2Year.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cmbChild2Year.Location = New System.Drawing.Point(552, 132)
        Me.cmbChild2Year.Name = "cmbChild2Year"
        Me.cmbChild2Year.Size = New System.Drawing.Size(56, 21)
        Me.cmbChild2Year.TabIndex = 36
        '
        'cmbChild2Month
        '
        Me.cmbChild2Month.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbChild2Month.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cmbChild2Month.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12"})
        Me.cmbChild2Month.Location = New System.Drawing.Point(488, 132)
        Me.cmbChild2Month.Name = "cmbChild2Month"
        Me.cmbChild2Month.Size = New System.Drawing.Size(62, 21)
        Me.cmbChild2Month.TabIndex = 35
        '
        'cmbChild2Day
        '
        Me.cmbChild2Day.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbChild2Day.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cmbChild2Day.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30", "31"})
        Me.cmbChild2Day.Location = New System.Drawing.Point(446, 132)
        Me.cmbChild2Day.Name = "cmbChild2Day"
        Me.cmbChild2Day.Size = New System.Drawing.Size(38, 21)
        Me.cmbChild2Day.TabIndex = 34
        '
        'txtChild2CurrentAge
        '
        Me.txtChild2CurrentAge.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtChild2CurrentAge.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtChild2CurrentAge.Location = New System.Drawing.Point(652, 132)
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
        Me.cmbChild2Gender.Location = New System.Drawing.Point(358, 132)
        Me.cmbChild2Gender.Name = "cmbChild2Gender"
        Me.cmbChild2Gender.Size = New System.Drawing.Size(63, 21)
        Me.cmbChild2Gender.TabIndex = 33
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(15, 134)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(36, 16)
        Me.Label2.TabIndex = 30
        Me.Label2.Text = "Child2"
        '
        'chkChild2
        '
        Me.chkChild2.BackColor = System.Drawing.Color.White
        Me.chkChild2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkChild2.Location = New System.Drawing.Point(84, 134)
        Me.chkChild2.Name = "chkChild2"
        Me.chkChild2.Size = New System.Drawing.Size(16, 16)
        Me.chkChild2.TabIndex = 31
        '
        'cmbChild1Year
        '
        Me.cmbChild1Year.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbChild1Year.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cmbChild1Year.Location = New System.Drawing.Point(552, 111)
        Me.cmbChild1Year.Name = "cmbChild1Year"
        Me.cmbChild1Year.Size = New System.Drawing.Size(56, 21)
        Me.cmbChild1Year.TabIndex = 27
        '
        'cmbChild1Month
        '
        Me.cmbChild1Month.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbChild1Month.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cmbChild1Month.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12"})
        Me.cmbChild1Month.Location = New System.Drawing.Point(488, 111)
        Me.cmbChild1Month.Name = "cmbChild1Month"
        Me.cmbChild1Month.Size = New System.Drawing.Size(62, 21)
        Me.cmbChild1Month.TabIndex = 26
        '
        'cmbChild1Day
        '
        Me.cmbChild1Day.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbChild1Day.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cmbChild1Day.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30", "31"})
        Me.cmbChild1Day.Location = New System.Drawing.Point(446, 111)
        Me.cmbChild1Day.Name = "cmbChild1Day"
        Me.cmbChild1Day.Size = New System.Drawing.Size(38, 21)
        Me.cmbChild1Day.TabIndex = 25
        '
        'txtChild1CurrentAge
        '
        Me.txtChild1CurrentAge.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtChild1CurrentAge.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtChild1CurrentAge.Location = New System.Drawing.Point(652, 111)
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
        Me.cmbChild1Gender.Location = New System.Drawing.Point(358, 111)
        Me.cmbChild1Gender.Name = "cmbChild1Gender"
        Me.cmbChild1Gender.Size = New System.Drawing.Size(63, 21)
        Me.cmbChild1Gender.TabIndex = 24
        '
        'lblChild1
        '
        Me.lblChild1.AutoSize = True
        Me.lblChild1.Location = New System.Drawing.Point(15, 113)
        Me.lblChild1.Name = "lblChild1"
        Me.lblChild1.Size = New System.Drawing.Size(36, 16)
        Me.lblChild1.TabIndex = 21
        Me.lblChild1.Text = "Child1"
        '
        'chkChild1
        '
        Me.chkChild1.BackColor = System.Drawing.Color.White
        Me.chkChild1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkChild1.Location = New System.Drawing.Point(84, 113)
        Me.chkChild1.Name = "chkChild1"
        Me.chkChild1.Size = New System.Drawing.Size(16, 16)
        Me.chkChild1.TabIndex = 22
        '
        'lblPODCurrentAge
        '
        Me.lblPODCurrentAge.AutoSize = True
        Me.lblPODCurrentAge.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODCurrentAge.Location = New System.Drawing.Point(658, 51)
        Me.lblPODCurrentAge.Name = "lblPODCurrentAge"
        Me.lblPODCurrentAge.Size = New System.Drawing.Size(24, 16)
        Me.lblPODCurrentAge.TabIndex = 5
        Me.lblPODCurrentAge.Text = "Age"
        '
        'lblPODGender
        '
        Me.lblPODGender.AutoSize = True
        Me.lblPODGender.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODGender.Location = New System.Drawing.Point(360, 51)
        Me.lblPODGender.Name = "lblPODGender"
        Me.lblPODGender.Size = New System.Drawing.Size(42, 16)
        Me.lblPODGender.TabIndex = 3
        Me.lblPODGender.Text = "Gender"
        '
        'cmbSpouseYear
        '
        Me.cmbSpouseYear.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSpouseYear.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cmbSpouseYear.Location = New System.Drawing.Point(552, 90)
        Me.cmbSpouseYear.Name = "cmbSpouseYear"
        Me.cmbSpouseYear.Size = New System.Drawing.Size(56, 21)
        Me.cmbSpouseYear.TabIndex = 19
        '
        'cmbSpouseMonth
        '
        Me.cmbSpouseMonth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSpouseMonth.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cmbSpouseMonth.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12"})
        Me.cmbSpouseMonth.Location = New System.Drawing.Point(488, 90)
        Me.cmbSpouseMonth.Name = "cmbSpouseMonth"
        Me.cmbSpouseMonth.Size = New System.Drawing.Size(62, 21)
        Me.cmbSpouseMonth.TabIndex = 18
        '
        'cmbSpouseDay
        '
        Me.cmbSpouseDay.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSpouseDay.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cmbSpouseDay.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30", "31"})
        Me.cmbSpouseDay.Location = New System.Drawing.Point(446, 90)
        Me.cmbSpouseDay.Name = "cmbSpouseDay"
        Me.cmbSpouseDay.Size = New System.Drawing.Size(38, 21)
        Me.cmbSpouseDay.TabIndex = 17
        '
        'txtSpouseCurrentAge
        '
        Me.txtSpouseCurrentAge.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSpouseCurrentAge.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSpouseCurrentAge.Location = New System.Drawing.Point(652, 90)
        Me.txtSpouseCurrentAge.Name = "txtSpouseCurrentAge"
        Me.txtSpouseCurrentAge.ReadOnly = True
        Me.txtSpouseCurrentAge.Size = New System.Drawing.Size(36, 20)
        Me.txtSpouseCurrentAge.TabIndex = 20
        Me.txtSpouseCurrentAge.TabStop = False
        Me.txtSpouseCurrentAge.Text = ""
        '
        'lblPODDOB
        '
        Me.lblPODDOB.AutoSize = True
        Me.lblPODDOB.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODDOB.Location = New System.Drawing.Point(488, 51)
        Me.lblPODDOB.Name = "lblPODDOB"
        Me.lblPODDOB.Size = New System.Drawing.Size(67, 16)
        Me.lblPODDOB.TabIndex = 4
        Me.lblPODDOB.Text = "Date of Birth"
        '
        'cmbSpouseGender
        '
        Me.cmbSpouseGender.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSpouseGender.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbSpouseGender.Items.AddRange(New Object() {"Male", "Female"})
        Me.cmbSpouseGender.Location = New System.Drawing.Point(358, 90)
        Me.cmbSpouseGender.Name = "cmbSpouseGender"
        Me.cmbSpouseGender.Size = New System.Drawing.Size(63, 21)
        Me.cmbSpouseGender.TabIndex = 16
        '
        'lblPODName
        '
        Me.lblPODName.AutoSize = True
        Me.lblPODName.Location = New System.Drawing.Point(200, 51)
        Me.lblPODName.Name = "lblPODName"
        Me.lblPODName.Size = New System.Drawing.Size(34, 16)
        Me.lblPODName.TabIndex = 2
        Me.lblPODName.Text = "Name"
        '
        'lblSpouse
        '
        Me.lblSpouse.AutoSize = True
        Me.lblSpouse.Location = New System.Drawing.Point(15, 92)
        Me.lblSpouse.Name = "lblSpouse"
        Me.lblSpouse.Size = New System.Drawing.Size(43, 16)
        Me.lblSpouse.TabIndex = 13
        Me.lblSpouse.Text = "Spouse"
        '
        'chkSpouse
        '
        Me.chkSpouse.BackColor = System.Drawing.Color.White
        Me.chkSpouse.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSpouse.Location = New System.Drawing.Point(84, 92)
        Me.chkSpouse.Name = "chkSpouse"
        Me.chkSpouse.Size = New System.Drawing.Size(16, 16)
        Me.chkSpouse.TabIndex = 14
        '
        'cmbLAPayModeFPD
        '
        Me.cmbLAPayModeFPD.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAPayModeFPD.Location = New System.Drawing.Point(474, 454)
        Me.cmbLAPayModeFPD.Name = "cmbLAPayModeFPD"
        Me.cmbLAPayModeFPD.Size = New System.Drawing.Size(114, 21)
        Me.cmbLAPayModeFPD.TabIndex = 81
        '
        'lblPayModefpd
        '
        Me.lblPayModefpd.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblPayModefpd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPayModefpd.Location = New System.Drawing.Point(314, 458)
        Me.lblPayModefpd.Name = "lblPayModefpd"
        Me.lblPayModefpd.Size = New System.Drawing.Size(168, 16)
        Me.lblPayModefpd.TabIndex = 80
        Me.lblPayModefpd.Text = "Mode of First Premium Payment"
        '
        'lblPODECSCity
        '
        Me.lblPODECSCity.AutoSize = True
        Me.lblPODECSCity.BackColor = System.Drawing.Color.White
        Me.lblPODECSCity.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODECSCity.Location = New System.Drawing.Point(292, 204)
        Me.lblPODECSCity.Name = "lblPODECSCity"
        Me.lblPODECSCity.Size = New System.Drawing.Size(50, 16)
        Me.lblPODECSCity.TabIndex = 51
        Me.lblPODECSCity.Text = "ECS City"
        Me.lblPODECSCity.Visible = False
        '
        'cmbPODECSCity
        '
        Me.cmbPODECSCity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODECSCity.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPODECSCity.ItemHeight = 13
        Me.cmbPODECSCity.Location = New System.Drawing.Point(344, 202)
        Me.cmbPODECSCity.Name = "cmbPODECSCity"
        Me.cmbPODECSCity.Size = New System.Drawing.Size(106, 21)
        Me.cmbPODECSCity.TabIndex = 52
        Me.cmbPODECSCity.Visible = False
        '
        'txtLACollectedFirstPremium
        '
        Me.txtLACollectedFirstPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtLACollectedFirstPremium.Location = New System.Drawing.Point(208, 454)
        Me.txtLACollectedFirstPremium.MaxLength = 10
        Me.txtLACollectedFirstPremium.Name = "txtLACollectedFirstPremium"
        Me.txtLACollectedFirstPremium.Size = New System.Drawing.Size(98, 20)
        Me.txtLACollectedFirstPremium.TabIndex = 79
        Me.TotalFPD = ""
        '
        'lblLACollectedFirstPremium
        '
        Me.lblLACollectedFirstPremium.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLACollectedFirstPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLACollectedFirstPremium.Location = New System.Drawing.Point(84, 448)
        Me.lblLACollectedFirstPremium.Name = "lblLACollectedFirstPremium"
        Me.lblLACollectedFirstPremium.Size = New System.Drawing.Size(136, 28)
        Me.lblLACollectedFirstPremium.TabIndex = 78
        Me.lblLACollectedFirstPremium.Text = "Collected Product First Premium Deposit"
        '
        'chkLAEBIProofProvided
        '
        Me.chkLAEBIProofProvided.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkLAEBIProofProvided.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLAEBIProofProvided.Location = New System.Drawing.Point(594, 426)
        Me.chkLAEBIProofProvided.Name = "chkLAEBIProofProvided"
        Me.chkLAEBIProofProvided.Size = New System.Drawing.Size(164, 12)
        Me.chkLAEBIProofProvided.TabIndex = 77
        Me.chkLAEBIProofProvided.Text = "Signed BI Provided"
        '
        'btnDelete
        '
        Me.btnDelete.BackColor = System.Drawing.Color.Gray
        Me.btnDelete.Location = New System.Drawing.Point(6, 458)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(70, 22)
        Me.btnDelete.TabIndex = 84
        Me.btnDelete.Text = "Delete"
        '
        'cmbLAIncomeProof
        '
        Me.cmbLAIncomeProof.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAIncomeProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLAIncomeProof.ItemHeight = 13
        Me.cmbLAIncomeProof.Items.AddRange(New Object() {"Yes", "No"})
        Me.cmbLAIncomeProof.Location = New System.Drawing.Point(82, 424)
        Me.cmbLAIncomeProof.Name = "cmbLAIncomeProof"
        Me.cmbLAIncomeProof.Size = New System.Drawing.Size(174, 21)
        Me.cmbLAIncomeProof.TabIndex = 72
        '
        'lblLAIncomeProof
        '
        Me.lblLAIncomeProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAIncomeProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAIncomeProof.Location = New System.Drawing.Point(10, 426)
        Me.lblLAIncomeProof.Name = "lblLAIncomeProof"
        Me.lblLAIncomeProof.Size = New System.Drawing.Size(72, 14)
        Me.lblLAIncomeProof.TabIndex = 71
        Me.lblLAIncomeProof.Text = "Income Proof"
        '
        'txtLAMICRCode
        '
        Me.txtLAMICRCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLAMICRCode.Location = New System.Drawing.Point(416, 424)
        Me.txtLAMICRCode.MaxLength = 9
        Me.txtLAMICRCode.Name = "txtLAMICRCode"
        Me.txtLAMICRCode.Size = New System.Drawing.Size(70, 20)
        Me.txtLAMICRCode.TabIndex = 74
        Me.MicrCode = ""
        '
        'txtLAPinCode
        '
        Me.txtLAPinCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLAPinCode.Location = New System.Drawing.Point(544, 426)
        Me.txtLAPinCode.MaxLength = 6
        Me.txtLAPinCode.Name = "txtLAPinCode"
        Me.txtLAPinCode.Size = New System.Drawing.Size(46, 20)
        Me.txtLAPinCode.TabIndex = 76
        Me.PinCode = ""
        '
        'cmbLAIdentityProof
        '
        Me.cmbLAIdentityProof.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAIdentityProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLAIdentityProof.ItemHeight = 13
        Me.cmbLAIdentityProof.Items.AddRange(New Object() {"Yes", "No"})
        Me.cmbLAIdentityProof.Location = New System.Drawing.Point(536, 400)
        Me.cmbLAIdentityProof.Name = "cmbLAIdentityProof"
        Me.cmbLAIdentityProof.Size = New System.Drawing.Size(214, 21)
        Me.cmbLAIdentityProof.TabIndex = 70
        '
        'cmbLAAddressProof
        '
        Me.cmbLAAddressProof.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAAddressProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLAAddressProof.ItemHeight = 13
        Me.cmbLAAddressProof.Items.AddRange(New Object() {"Yes", "No"})
        Me.cmbLAAddressProof.Location = New System.Drawing.Point(284, 400)
        Me.cmbLAAddressProof.Name = "cmbLAAddressProof"
        Me.cmbLAAddressProof.Size = New System.Drawing.Size(176, 21)
        Me.cmbLAAddressProof.TabIndex = 68
        '
        'txtLAApplicationNo
        '
        Me.txtLAApplicationNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLAApplicationNo.Location = New System.Drawing.Point(112, 400)
        Me.txtLAApplicationNo.MaxLength = 15
        Me.txtLAApplicationNo.Name = "txtLAApplicationNo"
        Me.txtLAApplicationNo.Size = New System.Drawing.Size(62, 20)
        Me.txtLAApplicationNo.TabIndex = 66
        Me.AppNo = ""
        '
        'chkLANomProposerAppointee
        '
        Me.chkLANomProposerAppointee.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkLANomProposerAppointee.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLANomProposerAppointee.Location = New System.Drawing.Point(594, 464)
        Me.chkLANomProposerAppointee.Name = "chkLANomProposerAppointee"
        Me.chkLANomProposerAppointee.Size = New System.Drawing.Size(164, 14)
        Me.chkLANomProposerAppointee.TabIndex = 83
        Me.chkLANomProposerAppointee.Text = "Nom / Proposer / Appointee"
        '
        'chkLAHtWt
        '
        Me.chkLAHtWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkLAHtWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLAHtWt.Location = New System.Drawing.Point(594, 444)
        Me.chkLAHtWt.Name = "chkLAHtWt"
        Me.chkLAHtWt.Size = New System.Drawing.Size(164, 14)
        Me.chkLAHtWt.TabIndex = 82
        Me.chkLAHtWt.Text = "Ht / Wt & Med Qs Answered"
        '
        'lblLAMICRCode
        '
        Me.lblLAMICRCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAMICRCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAMICRCode.Location = New System.Drawing.Point(260, 426)
        Me.lblLAMICRCode.Name = "lblLAMICRCode"
        Me.lblLAMICRCode.Size = New System.Drawing.Size(162, 16)
        Me.lblLAMICRCode.TabIndex = 73
        Me.lblLAMICRCode.Text = "MICR Code from ECS Mandate"
        '
        'lblLAPinCode
        '
        Me.lblLAPinCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAPinCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAPinCode.Location = New System.Drawing.Point(492, 428)
        Me.lblLAPinCode.Name = "lblLAPinCode"
        Me.lblLAPinCode.Size = New System.Drawing.Size(52, 14)
        Me.lblLAPinCode.TabIndex = 75
        Me.lblLAPinCode.Text = "Pin Code"
        '
        'lblLAIdentityProof
        '
        Me.lblLAIdentityProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAIdentityProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAIdentityProof.Location = New System.Drawing.Point(466, 404)
        Me.lblLAIdentityProof.Name = "lblLAIdentityProof"
        Me.lblLAIdentityProof.Size = New System.Drawing.Size(74, 14)
        Me.lblLAIdentityProof.TabIndex = 69
        Me.lblLAIdentityProof.Text = "Identity Proof"
        '
        'lblLAAddressProof
        '
        Me.lblLAAddressProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAAddressProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAAddressProof.Location = New System.Drawing.Point(176, 404)
        Me.lblLAAddressProof.Name = "lblLAAddressProof"
        Me.lblLAAddressProof.Size = New System.Drawing.Size(110, 14)
        Me.lblLAAddressProof.TabIndex = 67
        Me.lblLAAddressProof.Text = "Address/Photo Proof"
        '
        'lblLAApplicationNo
        '
        Me.lblLAApplicationNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAApplicationNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAApplicationNo.Location = New System.Drawing.Point(6, 402)
        Me.lblLAApplicationNo.Name = "lblLAApplicationNo"
        Me.lblLAApplicationNo.Size = New System.Drawing.Size(112, 14)
        Me.lblLAApplicationNo.TabIndex = 65
        Me.lblLAApplicationNo.Text = "Application Form No."
        '
        'lblLAMain
        '
        Me.lblLAMain.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAMain.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAMain.Location = New System.Drawing.Point(6, 384)
        Me.lblLAMain.Name = "lblLAMain"
        Me.lblLAMain.Size = New System.Drawing.Size(754, 126)
        Me.lblLAMain.TabIndex = 64
        Me.lblLAMain.Text = "Please Enter Additional Fields for Login Assistant (To be filled up by Advisors/F" & _
            "SCs/Ums)"
        '
        'btnGenerateEBI
        '
        Me.btnGenerateEBI.BackColor = System.Drawing.Color.Gray
        Me.btnGenerateEBI.Location = New System.Drawing.Point(340, 356)
        Me.btnGenerateEBI.Name = "btnGenerateEBI"
        Me.btnGenerateEBI.Size = New System.Drawing.Size(180, 23)
        Me.btnGenerateEBI.TabIndex = 63
        Me.btnGenerateEBI.Text = "Generate EBI"
        '
        'btnGenerateQPE
        '
        Me.btnGenerateQPE.BackColor = System.Drawing.Color.Gray
        Me.btnGenerateQPE.Location = New System.Drawing.Point(182, 356)
        Me.btnGenerateQPE.Name = "btnGenerateQPE"
        Me.btnGenerateQPE.Size = New System.Drawing.Size(152, 23)
        Me.btnGenerateQPE.TabIndex = 62
        Me.btnGenerateQPE.Text = "Generate InstaQuote"
        '
        'lblPODAnnualLimit
        '
        Me.lblPODAnnualLimit.AutoSize = True
        Me.lblPODAnnualLimit.Location = New System.Drawing.Point(15, 250)
        Me.lblPODAnnualLimit.Name = "lblPODAnnualLimit"
        Me.lblPODAnnualLimit.Size = New System.Drawing.Size(67, 16)
        Me.lblPODAnnualLimit.TabIndex = 57
        Me.lblPODAnnualLimit.Text = "Annual Limit"
        '
        'cmbPODAnnualLimit
        '
        Me.cmbPODAnnualLimit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODAnnualLimit.Items.AddRange(New Object() {"200000", "300000", "500000", "700000", "1000000"})
        Me.cmbPODAnnualLimit.Location = New System.Drawing.Point(124, 248)
        Me.cmbPODAnnualLimit.Name = "cmbPODAnnualLimit"
        Me.cmbPODAnnualLimit.Size = New System.Drawing.Size(162, 21)
        Me.cmbPODAnnualLimit.TabIndex = 58
        '
        'cmbPODPaymentMode
        '
        Me.cmbPODPaymentMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODPaymentMode.Items.AddRange(New Object() {"Yearly"})
        Me.cmbPODPaymentMode.Location = New System.Drawing.Point(124, 197)
        Me.cmbPODPaymentMode.Name = "cmbPODPaymentMode"
        Me.cmbPODPaymentMode.Size = New System.Drawing.Size(162, 21)
        Me.cmbPODPaymentMode.TabIndex = 50
        '
        'lblPODTermofIllustration
        '
        Me.lblPODTermofIllustration.AutoSize = True
        Me.lblPODTermofIllustration.Location = New System.Drawing.Point(15, 224)
        Me.lblPODTermofIllustration.Name = "lblPODTermofIllustration"
        Me.lblPODTermofIllustration.Size = New System.Drawing.Size(98, 16)
        Me.lblPODTermofIllustration.TabIndex = 53
        Me.lblPODTermofIllustration.Text = "Term of Illustration"
        '
        'lblPODPaymentMode
        '
        Me.lblPODPaymentMode.AutoSize = True
        Me.lblPODPaymentMode.Location = New System.Drawing.Point(15, 199)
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
        Me.lblInfo.Text = "Northwind Health Saver (U56)"
        Me.lblInfo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ChkNRI
        '
        Me.ChkNRI.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.ChkNRI.Enabled = False
        Me.ChkNRI.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkNRI.Location = New System.Drawing.Point(592, 488)
        Me.ChkNRI.Name = "ChkNRI"
        Me.ChkNRI.Size = New System.Drawing.Size(162, 15)
        Me.ChkNRI.TabIndex = 121
        Me.ChkNRI.Text = "PAN Declaration (for NRI’s)"
        '
        'HealthSaver
        '
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.GPHS)
        Me.Name = "HealthSaver"
        Me.Size = New System.Drawing.Size(764, 516)
        Me.GPHS.ResumeLayout(False)
        Me.pnlFundAllocation.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
