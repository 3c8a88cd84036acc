Option Strict Off
Option Explicit On

Imports iTextSharp
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html

Partial Public Class SmartKidRegularPremium
    Inherits LAProducts.Product

#Region " Windows Form Designer generated code "

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.GPSKRP = New System.Windows.Forms.GroupBox
        Me.ChkNRI = New System.Windows.Forms.CheckBox
        Me.ChkPan = New System.Windows.Forms.CheckBox
        Me.chkFrm60 = New System.Windows.Forms.CheckBox
        Me.cmbSalesChannel = New System.Windows.Forms.ComboBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.txtTotFirstPrem = New System.Windows.Forms.TextBox
        Me.txtInterestAmt = New System.Windows.Forms.TextBox
        Me.txtStdEduCessArrears = New System.Windows.Forms.TextBox
        Me.txtPremArrear = New System.Windows.Forms.TextBox
        Me.txtServiceTax = New System.Windows.Forms.TextBox
        Me.txtEduCess = New System.Windows.Forms.TextBox
        Me.txtPremInst = New System.Windows.Forms.TextBox
        Me.txtNSAPExtra = New System.Windows.Forms.TextBox
        Me.txtIBR = New System.Windows.Forms.TextBox
        Me.txtABR = New System.Windows.Forms.TextBox
        Me.txtADBR = New System.Windows.Forms.TextBox
        Me.txtSmartKidPremInst = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblPODECSCity = New System.Windows.Forms.Label
        Me.cmbPODECSCity = New System.Windows.Forms.ComboBox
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
        Me.cmbPODPCYear = New System.Windows.Forms.ComboBox
        Me.cmbPODPCMonth = New System.Windows.Forms.ComboBox
        Me.cmbPODPCDay = New System.Windows.Forms.ComboBox
        Me.lblTerm = New System.Windows.Forms.Label
        Me.txtPODTermofIllustration = New System.Windows.Forms.TextBox
        Me.cmbPODAgeofChildatMaturity = New System.Windows.Forms.ComboBox
        Me.lblPODAgeofChildatMaturity = New System.Windows.Forms.Label
        Me.cmbPODAgeofChildAtEntry = New System.Windows.Forms.ComboBox
        Me.lblPODAgeofChildAtEntry = New System.Windows.Forms.Label
        Me.cmbPODParentsGender = New System.Windows.Forms.ComboBox
        Me.lblPODParentsGender = New System.Windows.Forms.Label
        Me.txtPODSumAssured = New System.Windows.Forms.TextBox
        Me.lblPODPolicyDate = New System.Windows.Forms.Label
        Me.lblPODSumAssured = New System.Windows.Forms.Label
        Me.cmbPODBenefitofIllustration = New System.Windows.Forms.ComboBox
        Me.cmbPODPaymentMode = New System.Windows.Forms.ComboBox
        Me.lblPODBenefitofIllustration = New System.Windows.Forms.Label
        Me.lblPODPaymentMode = New System.Windows.Forms.Label
        Me.lblFRDinfo4 = New System.Windows.Forms.Label
        Me.txtFRDRiderCoverageAge4 = New System.Windows.Forms.TextBox
        Me.txtFRDRiderCoverageAge3 = New System.Windows.Forms.TextBox
        Me.txtFRDRiderCoverageAge2 = New System.Windows.Forms.TextBox
        Me.txtFRDRiderCoverageAge1 = New System.Windows.Forms.TextBox
        Me.chkFRDRider4 = New System.Windows.Forms.CheckBox
        Me.chkFRDRider3 = New System.Windows.Forms.CheckBox
        Me.chkFRDRider2 = New System.Windows.Forms.CheckBox
        Me.chkFRDRider1 = New System.Windows.Forms.CheckBox
        Me.lblFRDinfo3 = New System.Windows.Forms.Label
        Me.txtFRDRiderCoverageTerm4 = New System.Windows.Forms.TextBox
        Me.txtFRDRiderCoverageTerm3 = New System.Windows.Forms.TextBox
        Me.txtFRDRiderCoverageTerm2 = New System.Windows.Forms.TextBox
        Me.txtFRDRiderCoverageTerm1 = New System.Windows.Forms.TextBox
        Me.lblFRDinfo2 = New System.Windows.Forms.Label
        Me.txtFRDRiderSumAssured4 = New System.Windows.Forms.TextBox
        Me.txtFRDRiderSumAssured3 = New System.Windows.Forms.TextBox
        Me.txtFRDRiderSumAssured2 = New System.Windows.Forms.TextBox
        Me.txtFRDRiderSumAssured1 = New System.Windows.Forms.TextBox
        Me.lblFRDinfo1 = New System.Windows.Forms.Label
        Me.btnGenerateEBI = New System.Windows.Forms.Button
        Me.btnGenerateQPE = New System.Windows.Forms.Button
        Me.lblPODInfoMain = New System.Windows.Forms.Label
        Me.lblInfo = New System.Windows.Forms.Label
        Me.GPSKRP.SuspendLayout()
        Me.SuspendLayout()
        '
        'GPSKRP
        '
        Me.GPSKRP.BackColor = System.Drawing.Color.White
        Me.GPSKRP.Controls.Add(Me.ChkNRI)
        Me.GPSKRP.Controls.Add(Me.ChkPan)
        Me.GPSKRP.Controls.Add(Me.chkFrm60)
        Me.GPSKRP.Controls.Add(Me.cmbSalesChannel)
        Me.GPSKRP.Controls.Add(Me.Label10)
        Me.GPSKRP.Controls.Add(Me.txtTotFirstPrem)
        Me.GPSKRP.Controls.Add(Me.txtInterestAmt)
        Me.GPSKRP.Controls.Add(Me.txtStdEduCessArrears)
        Me.GPSKRP.Controls.Add(Me.txtPremArrear)
        Me.GPSKRP.Controls.Add(Me.txtServiceTax)
        Me.GPSKRP.Controls.Add(Me.txtEduCess)
        Me.GPSKRP.Controls.Add(Me.txtPremInst)
        Me.GPSKRP.Controls.Add(Me.txtNSAPExtra)
        Me.GPSKRP.Controls.Add(Me.txtIBR)
        Me.GPSKRP.Controls.Add(Me.txtABR)
        Me.GPSKRP.Controls.Add(Me.txtADBR)
        Me.GPSKRP.Controls.Add(Me.txtSmartKidPremInst)
        Me.GPSKRP.Controls.Add(Me.Label1)
        Me.GPSKRP.Controls.Add(Me.Label9)
        Me.GPSKRP.Controls.Add(Me.Label8)
        Me.GPSKRP.Controls.Add(Me.Label7)
        Me.GPSKRP.Controls.Add(Me.Label6)
        Me.GPSKRP.Controls.Add(Me.Label5)
        Me.GPSKRP.Controls.Add(Me.Label4)
        Me.GPSKRP.Controls.Add(Me.Label3)
        Me.GPSKRP.Controls.Add(Me.Label2)
        Me.GPSKRP.Controls.Add(Me.lblPODECSCity)
        Me.GPSKRP.Controls.Add(Me.cmbPODECSCity)
        Me.GPSKRP.Controls.Add(Me.cmbLAPayModeFPD)
        Me.GPSKRP.Controls.Add(Me.lblPayModefpd)
        Me.GPSKRP.Controls.Add(Me.txtLACollectedFirstPremium)
        Me.GPSKRP.Controls.Add(Me.lblLACollectedFirstPremium)
        Me.GPSKRP.Controls.Add(Me.chkLAEBIProofProvided)
        Me.GPSKRP.Controls.Add(Me.btnDelete)
        Me.GPSKRP.Controls.Add(Me.cmbLAIncomeProof)
        Me.GPSKRP.Controls.Add(Me.lblLAIncomeProof)
        Me.GPSKRP.Controls.Add(Me.txtLAMICRCode)
        Me.GPSKRP.Controls.Add(Me.txtLAPinCode)
        Me.GPSKRP.Controls.Add(Me.cmbLAIdentityProof)
        Me.GPSKRP.Controls.Add(Me.cmbLAAddressProof)
        Me.GPSKRP.Controls.Add(Me.txtLAApplicationNo)
        Me.GPSKRP.Controls.Add(Me.chkLANomProposerAppointee)
        Me.GPSKRP.Controls.Add(Me.chkLAHtWt)
        Me.GPSKRP.Controls.Add(Me.lblLAMICRCode)
        Me.GPSKRP.Controls.Add(Me.lblLAPinCode)
        Me.GPSKRP.Controls.Add(Me.lblLAIdentityProof)
        Me.GPSKRP.Controls.Add(Me.lblLAAddressProof)
        Me.GPSKRP.Controls.Add(Me.lblLAApplicationNo)
        Me.GPSKRP.Controls.Add(Me.lblLAMain)
        Me.GPSKRP.Controls.Add(Me.cmbPODPCYear)
        Me.GPSKRP.Controls.Add(Me.cmbPODPCMonth)
        Me.GPSKRP.Controls.Add(Me.cmbPODPCDay)
        Me.GPSKRP.Controls.Add(Me.lblTerm)
        Me.GPSKRP.Controls.Add(Me.txtPODTermofIllustration)
        Me.GPSKRP.Controls.Add(Me.cmbPODAgeofChildatMaturity)
        Me.GPSKRP.Controls.Add(Me.lblPODAgeofChildatMaturity)
        Me.GPSKRP.Controls.Add(Me.cmbPODAgeofChildAtEntry)
        Me.GPSKRP.Controls.Add(Me.lblPODAgeofChildAtEntry)
        Me.GPSKRP.Controls.Add(Me.cmbPODParentsGender)
        Me.GPSKRP.Controls.Add(Me.lblPODParentsGender)
        Me.GPSKRP.Controls.Add(Me.txtPODSumAssured)
        Me.GPSKRP.Controls.Add(Me.lblPODPolicyDate)
        Me.GPSKRP.Controls.Add(Me.lblPODSumAssured)
        Me.GPSKRP.Controls.Add(Me.cmbPODBenefitofIllustration)
        Me.GPSKRP.Controls.Add(Me.cmbPODPaymentMode)
        Me.GPSKRP.Controls.Add(Me.lblPODBenefitofIllustration)
        Me.GPSKRP.Controls.Add(Me.lblPODPaymentMode)
        Me.GPSKRP.Controls.Add(Me.lblFRDinfo4)
        Me.GPSKRP.Controls.Add(Me.txtFRDRiderCoverageAge4)
        Me.GPSKRP.Controls.Add(Me.txtFRDRiderCoverageAge3)
        Me.GPSKRP.Controls.Add(Me.txtFRDRiderCoverageAge2)
        Me.GPSKRP.Controls.Add(Me.txtFRDRiderCoverageAge1)
        Me.GPSKRP.Controls.Add(Me.chkFRDRider4)
        Me.GPSKRP.Controls.Add(Me.chkFRDRider3)
        Me.GPSKRP.Controls.Add(Me.chkFRDRider2)
        Me.GPSKRP.Controls.Add(Me.chkFRDRider1)
        Me.GPSKRP.Controls.Add(Me.lblFRDinfo3)
        Me.GPSKRP.Controls.Add(Me.txtFRDRiderCoverageTerm4)
        Me.GPSKRP.Controls.Add(Me.txtFRDRiderCoverageTerm3)
        Me.GPSKRP.Controls.Add(Me.txtFRDRiderCoverageTerm2)
        Me.GPSKRP.Controls.Add(Me.txtFRDRiderCoverageTerm1)
        Me.GPSKRP.Controls.Add(Me.lblFRDinfo2)
        Me.GPSKRP.Controls.Add(Me.txtFRDRiderSumAssured4)
        Me.GPSKRP.Controls.Add(Me.txtFRDRiderSumAssured3)
        Me.GPSKRP.Controls.Add(Me.txtFRDRiderSumAssured2)
        Me.GPSKRP.Controls.Add(Me.txtFRDRiderSumAssured1)
        Me.GPSKRP.Controls.Add(Me.lblFRDinfo1)
        Me.GPSKRP.Controls.Add(Me.btnGenerateEBI)
        Me.GPSKRP.Controls.Add(Me.btnGenerateQPE)
        Me.GPSKRP.Controls.Add(Me.lblPODInfoMain)
        Me.GPSKRP.Controls.Add(Me.lblInfo)
        Me.GPSKRP.Location = New System.Drawing.Point(0, -5)
        Me.GPSKRP.Name = "GPSKRP"
        Me.GPSKRP.Size = New System.Drawing.Size(764, 687)
        Me.GPSKRP.TabIndex = 0
        Me.GPSKRP.TabStop = False
        '
        'ChkNRI
        '
        Me.ChkNRI.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.ChkNRI.Enabled = False
        Me.ChkNRI.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkNRI.Location = New System.Drawing.Point(598, 662)
        Me.ChkNRI.Name = "ChkNRI"
        Me.ChkNRI.Size = New System.Drawing.Size(162, 15)
        Me.ChkNRI.TabIndex = 124
        Me.ChkNRI.Text = "PAN Declaration (for NRI’s)"
        '
        'ChkPan
        '
        Me.ChkPan.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.ChkPan.Enabled = False
        Me.ChkPan.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkPan.Location = New System.Drawing.Point(436, 662)
        Me.ChkPan.Name = "ChkPan"
        Me.ChkPan.Size = New System.Drawing.Size(52, 15)
        Me.ChkPan.TabIndex = 64
        Me.ChkPan.Text = "PAN"
        '
        'chkFrm60
        '
        Me.chkFrm60.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkFrm60.Enabled = False
        Me.chkFrm60.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFrm60.Location = New System.Drawing.Point(500, 662)
        Me.chkFrm60.Name = "chkFrm60"
        Me.chkFrm60.Size = New System.Drawing.Size(88, 15)
        Me.chkFrm60.TabIndex = 65
        Me.chkFrm60.Text = "FORM60/61"
        '
        'cmbSalesChannel
        '
        Me.cmbSalesChannel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSalesChannel.Items.AddRange(New Object() {"Proprietary", "Agency", "CA, Brokers & Others"})
        Me.cmbSalesChannel.Location = New System.Drawing.Point(156, 76)
        Me.cmbSalesChannel.Name = "cmbSalesChannel"
        Me.cmbSalesChannel.Size = New System.Drawing.Size(148, 21)
        Me.cmbSalesChannel.TabIndex = 123
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(8, 76)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(146, 20)
        Me.Label10.TabIndex = 122
        Me.Label10.Text = "Sales Channel"
        '
        'txtTotFirstPrem
        '
        Me.txtTotFirstPrem.BackColor = System.Drawing.SystemColors.Window
        Me.txtTotFirstPrem.Enabled = False
        Me.txtTotFirstPrem.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotFirstPrem.Location = New System.Drawing.Point(440, 508)
        Me.txtTotFirstPrem.MaxLength = 2
        Me.txtTotFirstPrem.Name = "txtTotFirstPrem"
        Me.txtTotFirstPrem.ReadOnly = True
        Me.txtTotFirstPrem.Size = New System.Drawing.Size(70, 20)
        Me.txtTotFirstPrem.TabIndex = 111
        Me.txtTotFirstPrem.Text = "0"
        '
        'txtInterestAmt
        '
        Me.txtInterestAmt.BackColor = System.Drawing.SystemColors.Window
        Me.txtInterestAmt.Enabled = False
        Me.txtInterestAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInterestAmt.Location = New System.Drawing.Point(440, 486)
        Me.txtInterestAmt.MaxLength = 2
        Me.txtInterestAmt.Name = "txtInterestAmt"
        Me.txtInterestAmt.ReadOnly = True
        Me.txtInterestAmt.Size = New System.Drawing.Size(70, 20)
        Me.txtInterestAmt.TabIndex = 110
        Me.txtInterestAmt.Text = "0"
        '
        'txtStdEduCessArrears
        '
        Me.txtStdEduCessArrears.BackColor = System.Drawing.SystemColors.Window
        Me.txtStdEduCessArrears.Enabled = False
        Me.txtStdEduCessArrears.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtStdEduCessArrears.Location = New System.Drawing.Point(440, 464)
        Me.txtStdEduCessArrears.MaxLength = 2
        Me.txtStdEduCessArrears.Name = "txtStdEduCessArrears"
        Me.txtStdEduCessArrears.ReadOnly = True
        Me.txtStdEduCessArrears.Size = New System.Drawing.Size(70, 20)
        Me.txtStdEduCessArrears.TabIndex = 109
        Me.txtStdEduCessArrears.Text = "0"
        '
        'txtPremArrear
        '
        Me.txtPremArrear.BackColor = System.Drawing.SystemColors.Window
        Me.txtPremArrear.Enabled = False
        Me.txtPremArrear.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPremArrear.Location = New System.Drawing.Point(440, 442)
        Me.txtPremArrear.MaxLength = 2
        Me.txtPremArrear.Name = "txtPremArrear"
        Me.txtPremArrear.ReadOnly = True
        Me.txtPremArrear.Size = New System.Drawing.Size(70, 20)
        Me.txtPremArrear.TabIndex = 108
        Me.txtPremArrear.Text = "0"
        '
        'txtServiceTax
        '
        Me.txtServiceTax.BackColor = System.Drawing.SystemColors.Window
        Me.txtServiceTax.Enabled = False
        Me.txtServiceTax.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtServiceTax.Location = New System.Drawing.Point(440, 398)
        Me.txtServiceTax.MaxLength = 2
        Me.txtServiceTax.Name = "txtServiceTax"
        Me.txtServiceTax.ReadOnly = True
        Me.txtServiceTax.Size = New System.Drawing.Size(70, 20)
        Me.txtServiceTax.TabIndex = 107
        Me.txtServiceTax.Text = "0"
        '
        'txtEduCess
        '
        Me.txtEduCess.BackColor = System.Drawing.SystemColors.Window
        Me.txtEduCess.Enabled = False
        Me.txtEduCess.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEduCess.Location = New System.Drawing.Point(440, 420)
        Me.txtEduCess.MaxLength = 2
        Me.txtEduCess.Name = "txtEduCess"
        Me.txtEduCess.ReadOnly = True
        Me.txtEduCess.Size = New System.Drawing.Size(70, 20)
        Me.txtEduCess.TabIndex = 106
        Me.txtEduCess.Text = "0"
        '
        'txtPremInst
        '
        Me.txtPremInst.BackColor = System.Drawing.SystemColors.Window
        Me.txtPremInst.Enabled = False
        Me.txtPremInst.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPremInst.Location = New System.Drawing.Point(440, 376)
        Me.txtPremInst.MaxLength = 2
        Me.txtPremInst.Name = "txtPremInst"
        Me.txtPremInst.ReadOnly = True
        Me.txtPremInst.Size = New System.Drawing.Size(70, 20)
        Me.txtPremInst.TabIndex = 105
        Me.txtPremInst.Text = "0"
        '
        'txtNSAPExtra
        '
        Me.txtNSAPExtra.BackColor = System.Drawing.SystemColors.Window
        Me.txtNSAPExtra.Enabled = False
        Me.txtNSAPExtra.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNSAPExtra.Location = New System.Drawing.Point(440, 354)
        Me.txtNSAPExtra.MaxLength = 2
        Me.txtNSAPExtra.Name = "txtNSAPExtra"
        Me.txtNSAPExtra.ReadOnly = True
        Me.txtNSAPExtra.Size = New System.Drawing.Size(70, 20)
        Me.txtNSAPExtra.TabIndex = 104
        Me.txtNSAPExtra.Text = "0"
        '
        'txtIBR
        '
        Me.txtIBR.BackColor = System.Drawing.SystemColors.Window
        Me.txtIBR.Enabled = False
        Me.txtIBR.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIBR.Location = New System.Drawing.Point(440, 330)
        Me.txtIBR.MaxLength = 2
        Me.txtIBR.Name = "txtIBR"
        Me.txtIBR.ReadOnly = True
        Me.txtIBR.Size = New System.Drawing.Size(70, 20)
        Me.txtIBR.TabIndex = 103
        Me.txtIBR.Text = "0"
        '
        'txtABR
        '
        Me.txtABR.BackColor = System.Drawing.SystemColors.Window
        Me.txtABR.Enabled = False
        Me.txtABR.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtABR.Location = New System.Drawing.Point(440, 308)
        Me.txtABR.MaxLength = 2
        Me.txtABR.Name = "txtABR"
        Me.txtABR.ReadOnly = True
        Me.txtABR.Size = New System.Drawing.Size(70, 20)
        Me.txtABR.TabIndex = 102
        Me.txtABR.Text = "0"
        '
        'txtADBR
        '
        Me.txtADBR.BackColor = System.Drawing.SystemColors.Window
        Me.txtADBR.Enabled = False
        Me.txtADBR.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtADBR.Location = New System.Drawing.Point(440, 286)
        Me.txtADBR.MaxLength = 2
        Me.txtADBR.Name = "txtADBR"
        Me.txtADBR.ReadOnly = True
        Me.txtADBR.Size = New System.Drawing.Size(70, 20)
        Me.txtADBR.TabIndex = 101
        Me.txtADBR.Text = "0"
        '
        'txtSmartKidPremInst
        '
        Me.txtSmartKidPremInst.BackColor = System.Drawing.SystemColors.Window
        Me.txtSmartKidPremInst.Enabled = False
        Me.txtSmartKidPremInst.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSmartKidPremInst.Location = New System.Drawing.Point(440, 264)
        Me.txtSmartKidPremInst.MaxLength = 2
        Me.txtSmartKidPremInst.Name = "txtSmartKidPremInst"
        Me.txtSmartKidPremInst.ReadOnly = True
        Me.txtSmartKidPremInst.Size = New System.Drawing.Size(70, 20)
        Me.txtSmartKidPremInst.TabIndex = 100
        Me.txtSmartKidPremInst.Text = "0"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.White
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(440, 226)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(68, 30)
        Me.Label1.TabIndex = 99
        Me.Label1.Text = "Premium Installment"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(298, 442)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(140, 20)
        Me.Label9.TabIndex = 98
        Me.Label9.Text = "Premium Arrear"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(298, 508)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(140, 20)
        Me.Label8.TabIndex = 97
        Me.Label8.Text = "Total First Premium"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(298, 486)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(140, 20)
        Me.Label7.TabIndex = 96
        Me.Label7.Text = "Interest Amt."
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(298, 464)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(140, 20)
        Me.Label6.TabIndex = 95
        Me.Label6.Text = "ST and  " & Product.labelCess & " Arrears"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(298, 420)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(140, 20)
        Me.Label5.TabIndex = 94
        Me.Label5.Text = Product.labelCess
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(298, 398)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(140, 20)
        Me.Label4.TabIndex = 93
        Me.Label4.Text = "Service Tax"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(298, 376)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(140, 20)
        Me.Label3.TabIndex = 92
        Me.Label3.Text = "Premium Installment"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(298, 354)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(140, 20)
        Me.Label2.TabIndex = 91
        Me.Label2.Text = "Non-Std. Age Proof  Extra"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblPODECSCity
        '
        Me.lblPODECSCity.BackColor = System.Drawing.Color.White
        Me.lblPODECSCity.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODECSCity.Location = New System.Drawing.Point(310, 104)
        Me.lblPODECSCity.Name = "lblPODECSCity"
        Me.lblPODECSCity.Size = New System.Drawing.Size(146, 20)
        Me.lblPODECSCity.TabIndex = 4
        Me.lblPODECSCity.Text = "ECS City"
        Me.lblPODECSCity.Visible = False
        '
        'cmbPODECSCity
        '
        Me.cmbPODECSCity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODECSCity.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPODECSCity.ItemHeight = 13
        Me.cmbPODECSCity.Location = New System.Drawing.Point(460, 104)
        Me.cmbPODECSCity.Name = "cmbPODECSCity"
        Me.cmbPODECSCity.Size = New System.Drawing.Size(148, 21)
        Me.cmbPODECSCity.TabIndex = 5
        Me.cmbPODECSCity.Visible = False
        '
        'cmbLAPayModeFPD
        '
        Me.cmbLAPayModeFPD.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAPayModeFPD.Location = New System.Drawing.Point(494, 632)
        Me.cmbLAPayModeFPD.Name = "cmbLAPayModeFPD"
        Me.cmbLAPayModeFPD.Size = New System.Drawing.Size(100, 21)
        Me.cmbLAPayModeFPD.TabIndex = 60
        '
        'lblPayModefpd
        '
        Me.lblPayModefpd.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblPayModefpd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPayModefpd.Location = New System.Drawing.Point(324, 636)
        Me.lblPayModefpd.Name = "lblPayModefpd"
        Me.lblPayModefpd.Size = New System.Drawing.Size(166, 14)
        Me.lblPayModefpd.TabIndex = 59
        Me.lblPayModefpd.Text = "Mode of First Premium Payment"
        '
        'txtLACollectedFirstPremium
        '
        Me.txtLACollectedFirstPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtLACollectedFirstPremium.Location = New System.Drawing.Point(218, 634)
        Me.txtLACollectedFirstPremium.MaxLength = 10
        Me.txtLACollectedFirstPremium.Name = "txtLACollectedFirstPremium"
        Me.txtLACollectedFirstPremium.Size = New System.Drawing.Size(98, 20)
        Me.txtLACollectedFirstPremium.TabIndex = 58
        Me.TotalFPD = ""
        '
        'lblLACollectedFirstPremium
        '
        Me.lblLACollectedFirstPremium.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLACollectedFirstPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLACollectedFirstPremium.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblLACollectedFirstPremium.Location = New System.Drawing.Point(86, 630)
        Me.lblLACollectedFirstPremium.Name = "lblLACollectedFirstPremium"
        Me.lblLACollectedFirstPremium.Size = New System.Drawing.Size(126, 26)
        Me.lblLACollectedFirstPremium.TabIndex = 57
        Me.lblLACollectedFirstPremium.Text = "Collected Product First Premium Deposit"
        '
        'chkLAEBIProofProvided
        '
        Me.chkLAEBIProofProvided.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkLAEBIProofProvided.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLAEBIProofProvided.Location = New System.Drawing.Point(596, 605)
        Me.chkLAEBIProofProvided.Name = "chkLAEBIProofProvided"
        Me.chkLAEBIProofProvided.Size = New System.Drawing.Size(164, 16)
        Me.chkLAEBIProofProvided.TabIndex = 61
        Me.chkLAEBIProofProvided.Text = "Signed BI Provided"
        '
        'btnDelete
        '
        Me.btnDelete.BackColor = System.Drawing.Color.Gray
        Me.btnDelete.Location = New System.Drawing.Point(6, 634)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(70, 22)
        Me.btnDelete.TabIndex = 64
        Me.btnDelete.Text = "Delete"
        '
        'cmbLAIncomeProof
        '
        Me.cmbLAIncomeProof.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAIncomeProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLAIncomeProof.ItemHeight = 13
        Me.cmbLAIncomeProof.Items.AddRange(New Object() {"Yes", "No"})
        Me.cmbLAIncomeProof.Location = New System.Drawing.Point(80, 606)
        Me.cmbLAIncomeProof.Name = "cmbLAIncomeProof"
        Me.cmbLAIncomeProof.Size = New System.Drawing.Size(162, 21)
        Me.cmbLAIncomeProof.TabIndex = 52
        '
        'lblLAIncomeProof
        '
        Me.lblLAIncomeProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAIncomeProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAIncomeProof.Location = New System.Drawing.Point(8, 608)
        Me.lblLAIncomeProof.Name = "lblLAIncomeProof"
        Me.lblLAIncomeProof.Size = New System.Drawing.Size(72, 16)
        Me.lblLAIncomeProof.TabIndex = 51
        Me.lblLAIncomeProof.Text = "Income Proof"
        '
        'txtLAMICRCode
        '
        Me.txtLAMICRCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLAMICRCode.Location = New System.Drawing.Point(406, 608)
        Me.txtLAMICRCode.MaxLength = 9
        Me.txtLAMICRCode.Name = "txtLAMICRCode"
        Me.txtLAMICRCode.Size = New System.Drawing.Size(77, 20)
        Me.txtLAMICRCode.TabIndex = 54
        Me.MicrCode = ""
        '
        'txtLAPinCode
        '
        Me.txtLAPinCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLAPinCode.Location = New System.Drawing.Point(546, 608)
        Me.txtLAPinCode.MaxLength = 6
        Me.txtLAPinCode.Name = "txtLAPinCode"
        Me.txtLAPinCode.Size = New System.Drawing.Size(46, 20)
        Me.txtLAPinCode.TabIndex = 56
        Me.PinCode = ""
        '
        'cmbLAIdentityProof
        '
        Me.cmbLAIdentityProof.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAIdentityProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLAIdentityProof.ItemHeight = 13
        Me.cmbLAIdentityProof.Items.AddRange(New Object() {"Yes", "No"})
        Me.cmbLAIdentityProof.Location = New System.Drawing.Point(528, 582)
        Me.cmbLAIdentityProof.Name = "cmbLAIdentityProof"
        Me.cmbLAIdentityProof.Size = New System.Drawing.Size(226, 21)
        Me.cmbLAIdentityProof.TabIndex = 50
        '
        'cmbLAAddressProof
        '
        Me.cmbLAAddressProof.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAAddressProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLAAddressProof.ItemHeight = 13
        Me.cmbLAAddressProof.Items.AddRange(New Object() {"Yes", "No"})
        Me.cmbLAAddressProof.Location = New System.Drawing.Point(286, 580)
        Me.cmbLAAddressProof.Name = "cmbLAAddressProof"
        Me.cmbLAAddressProof.Size = New System.Drawing.Size(172, 21)
        Me.cmbLAAddressProof.TabIndex = 48
        '
        'txtLAApplicationNo
        '
        Me.txtLAApplicationNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLAApplicationNo.Location = New System.Drawing.Point(120, 582)
        Me.txtLAApplicationNo.MaxLength = 15
        Me.txtLAApplicationNo.Name = "txtLAApplicationNo"
        Me.txtLAApplicationNo.Size = New System.Drawing.Size(56, 20)
        Me.txtLAApplicationNo.TabIndex = 46
        Me.AppNo = ""
        '
        'chkLANomProposerAppointee
        '
        Me.chkLANomProposerAppointee.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkLANomProposerAppointee.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLANomProposerAppointee.Location = New System.Drawing.Point(596, 637)
        Me.chkLANomProposerAppointee.Name = "chkLANomProposerAppointee"
        Me.chkLANomProposerAppointee.Size = New System.Drawing.Size(164, 14)
        Me.chkLANomProposerAppointee.TabIndex = 63
        Me.chkLANomProposerAppointee.Text = "Nom / Proposer / Appointee"
        '
        'chkLAHtWt
        '
        Me.chkLAHtWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkLAHtWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLAHtWt.Location = New System.Drawing.Point(596, 623)
        Me.chkLAHtWt.Name = "chkLAHtWt"
        Me.chkLAHtWt.Size = New System.Drawing.Size(164, 12)
        Me.chkLAHtWt.TabIndex = 62
        Me.chkLAHtWt.Text = "Ht / Wt & Med Qs Answered"
        '
        'lblLAMICRCode
        '
        Me.lblLAMICRCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAMICRCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAMICRCode.Location = New System.Drawing.Point(242, 610)
        Me.lblLAMICRCode.Name = "lblLAMICRCode"
        Me.lblLAMICRCode.Size = New System.Drawing.Size(162, 16)
        Me.lblLAMICRCode.TabIndex = 53
        Me.lblLAMICRCode.Text = "MICR Code from ECS Mandate"
        '
        'lblLAPinCode
        '
        Me.lblLAPinCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAPinCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAPinCode.Location = New System.Drawing.Point(492, 608)
        Me.lblLAPinCode.Name = "lblLAPinCode"
        Me.lblLAPinCode.Size = New System.Drawing.Size(52, 20)
        Me.lblLAPinCode.TabIndex = 55
        Me.lblLAPinCode.Text = "Pin Code"
        '
        'lblLAIdentityProof
        '
        Me.lblLAIdentityProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAIdentityProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAIdentityProof.Location = New System.Drawing.Point(458, 584)
        Me.lblLAIdentityProof.Name = "lblLAIdentityProof"
        Me.lblLAIdentityProof.Size = New System.Drawing.Size(72, 16)
        Me.lblLAIdentityProof.TabIndex = 49
        Me.lblLAIdentityProof.Text = "Identity Proof"
        '
        'lblLAAddressProof
        '
        Me.lblLAAddressProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAAddressProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAAddressProof.Location = New System.Drawing.Point(178, 584)
        Me.lblLAAddressProof.Name = "lblLAAddressProof"
        Me.lblLAAddressProof.Size = New System.Drawing.Size(110, 16)
        Me.lblLAAddressProof.TabIndex = 47
        Me.lblLAAddressProof.Text = "Address/Photo Proof"
        '
        'lblLAApplicationNo
        '
        Me.lblLAApplicationNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAApplicationNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAApplicationNo.Location = New System.Drawing.Point(6, 582)
        Me.lblLAApplicationNo.Name = "lblLAApplicationNo"
        Me.lblLAApplicationNo.Size = New System.Drawing.Size(112, 18)
        Me.lblLAApplicationNo.TabIndex = 45
        Me.lblLAApplicationNo.Text = "Application Form No."
        '
        'lblLAMain
        '
        Me.lblLAMain.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAMain.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAMain.Location = New System.Drawing.Point(6, 562)
        Me.lblLAMain.Name = "lblLAMain"
        Me.lblLAMain.Size = New System.Drawing.Size(754, 118)
        Me.lblLAMain.TabIndex = 44
        Me.lblLAMain.Text = "Please Enter Additional Fields for Login Assistant (To be filled up by Advisors/F" & _
        "SCs/UMs)"
        '
        'cmbPODPCYear
        '
        Me.cmbPODPCYear.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODPCYear.Location = New System.Drawing.Point(250, 124)
        Me.cmbPODPCYear.Name = "cmbPODPCYear"
        Me.cmbPODPCYear.Size = New System.Drawing.Size(56, 21)
        Me.cmbPODPCYear.TabIndex = 11
        '
        'cmbPODPCMonth
        '
        Me.cmbPODPCMonth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODPCMonth.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12"})
        Me.cmbPODPCMonth.Location = New System.Drawing.Point(206, 124)
        Me.cmbPODPCMonth.Name = "cmbPODPCMonth"
        Me.cmbPODPCMonth.Size = New System.Drawing.Size(44, 21)
        Me.cmbPODPCMonth.TabIndex = 10
        '
        'cmbPODPCDay
        '
        Me.cmbPODPCDay.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODPCDay.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30", "31"})
        Me.cmbPODPCDay.Location = New System.Drawing.Point(158, 124)
        Me.cmbPODPCDay.Name = "cmbPODPCDay"
        Me.cmbPODPCDay.Size = New System.Drawing.Size(48, 21)
        Me.cmbPODPCDay.TabIndex = 9
        '
        'lblTerm
        '
        Me.lblTerm.Location = New System.Drawing.Point(310, 150)
        Me.lblTerm.Name = "lblTerm"
        Me.lblTerm.Size = New System.Drawing.Size(148, 20)
        Me.lblTerm.TabIndex = 40
        Me.lblTerm.Text = "Term"
        '
        'txtPODTermofIllustration
        '
        Me.txtPODTermofIllustration.Location = New System.Drawing.Point(460, 150)
        Me.txtPODTermofIllustration.MaxLength = 2
        Me.txtPODTermofIllustration.Name = "txtPODTermofIllustration"
        Me.txtPODTermofIllustration.ReadOnly = True
        Me.txtPODTermofIllustration.Size = New System.Drawing.Size(126, 20)
        Me.txtPODTermofIllustration.TabIndex = 41
        Me.txtPODTermofIllustration.TabStop = False
        Me.txtPODTermofIllustration.Text = ""
        '
        'cmbPODAgeofChildatMaturity
        '
        Me.cmbPODAgeofChildatMaturity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODAgeofChildatMaturity.Items.AddRange(New Object() {"Male", "Female"})
        Me.cmbPODAgeofChildatMaturity.Location = New System.Drawing.Point(158, 200)
        Me.cmbPODAgeofChildatMaturity.Name = "cmbPODAgeofChildatMaturity"
        Me.cmbPODAgeofChildatMaturity.Size = New System.Drawing.Size(146, 21)
        Me.cmbPODAgeofChildatMaturity.TabIndex = 17
        '
        'lblPODAgeofChildatMaturity
        '
        Me.lblPODAgeofChildatMaturity.Location = New System.Drawing.Point(8, 200)
        Me.lblPODAgeofChildatMaturity.Name = "lblPODAgeofChildatMaturity"
        Me.lblPODAgeofChildatMaturity.Size = New System.Drawing.Size(148, 20)
        Me.lblPODAgeofChildatMaturity.TabIndex = 16
        Me.lblPODAgeofChildatMaturity.Text = "Agen of Child at Maturity"
        '
        'cmbPODAgeofChildAtEntry
        '
        Me.cmbPODAgeofChildAtEntry.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODAgeofChildAtEntry.Items.AddRange(New Object() {"Male", "Female"})
        Me.cmbPODAgeofChildAtEntry.Location = New System.Drawing.Point(158, 174)
        Me.cmbPODAgeofChildAtEntry.Name = "cmbPODAgeofChildAtEntry"
        Me.cmbPODAgeofChildAtEntry.Size = New System.Drawing.Size(146, 21)
        Me.cmbPODAgeofChildAtEntry.TabIndex = 15
        '
        'lblPODAgeofChildAtEntry
        '
        Me.lblPODAgeofChildAtEntry.Location = New System.Drawing.Point(8, 174)
        Me.lblPODAgeofChildAtEntry.Name = "lblPODAgeofChildAtEntry"
        Me.lblPODAgeofChildAtEntry.Size = New System.Drawing.Size(148, 20)
        Me.lblPODAgeofChildAtEntry.TabIndex = 14
        Me.lblPODAgeofChildAtEntry.Text = "Age of Child at Entry"
        '
        'cmbPODParentsGender
        '
        Me.cmbPODParentsGender.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODParentsGender.Items.AddRange(New Object() {"Male", "Female"})
        Me.cmbPODParentsGender.Location = New System.Drawing.Point(158, 150)
        Me.cmbPODParentsGender.Name = "cmbPODParentsGender"
        Me.cmbPODParentsGender.Size = New System.Drawing.Size(146, 21)
        Me.cmbPODParentsGender.TabIndex = 13
        '
        'lblPODParentsGender
        '
        Me.lblPODParentsGender.Location = New System.Drawing.Point(8, 150)
        Me.lblPODParentsGender.Name = "lblPODParentsGender"
        Me.lblPODParentsGender.Size = New System.Drawing.Size(148, 20)
        Me.lblPODParentsGender.TabIndex = 12
        Me.lblPODParentsGender.Text = "Parents Gender"
        '
        'txtPODSumAssured
        '
        Me.txtPODSumAssured.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtPODSumAssured.Location = New System.Drawing.Point(156, 102)
        Me.txtPODSumAssured.MaxLength = 8
        Me.txtPODSumAssured.Name = "txtPODSumAssured"
        Me.txtPODSumAssured.Size = New System.Drawing.Size(146, 20)
        Me.txtPODSumAssured.TabIndex = 7
        Me.txtPODSumAssured.Text = ""
        '
        'lblPODPolicyDate
        '
        Me.lblPODPolicyDate.Location = New System.Drawing.Point(8, 126)
        Me.lblPODPolicyDate.Name = "lblPODPolicyDate"
        Me.lblPODPolicyDate.Size = New System.Drawing.Size(148, 20)
        Me.lblPODPolicyDate.TabIndex = 8
        Me.lblPODPolicyDate.Text = "Policy Commencement Date"
        '
        'lblPODSumAssured
        '
        Me.lblPODSumAssured.Location = New System.Drawing.Point(8, 102)
        Me.lblPODSumAssured.Name = "lblPODSumAssured"
        Me.lblPODSumAssured.Size = New System.Drawing.Size(148, 20)
        Me.lblPODSumAssured.TabIndex = 6
        Me.lblPODSumAssured.Text = "Sum Assured"
        '
        'cmbPODBenefitofIllustration
        '
        Me.cmbPODBenefitofIllustration.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODBenefitofIllustration.Items.AddRange(New Object() {"Option 1", "Option 2"})
        Me.cmbPODBenefitofIllustration.Location = New System.Drawing.Point(460, 126)
        Me.cmbPODBenefitofIllustration.Name = "cmbPODBenefitofIllustration"
        Me.cmbPODBenefitofIllustration.Size = New System.Drawing.Size(124, 21)
        Me.cmbPODBenefitofIllustration.TabIndex = 39
        '
        'cmbPODPaymentMode
        '
        Me.cmbPODPaymentMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODPaymentMode.Items.AddRange(New Object() {"Yearly", "Half-Yearly", "Monthly-ECS", "Monthly-Cash/Cheque", "Monthly-CC / PDC / DD"})
        Me.cmbPODPaymentMode.Location = New System.Drawing.Point(460, 78)
        Me.cmbPODPaymentMode.Name = "cmbPODPaymentMode"
        Me.cmbPODPaymentMode.Size = New System.Drawing.Size(146, 21)
        Me.cmbPODPaymentMode.TabIndex = 3
        '
        'lblPODBenefitofIllustration
        '
        Me.lblPODBenefitofIllustration.Location = New System.Drawing.Point(310, 128)
        Me.lblPODBenefitofIllustration.Name = "lblPODBenefitofIllustration"
        Me.lblPODBenefitofIllustration.Size = New System.Drawing.Size(148, 20)
        Me.lblPODBenefitofIllustration.TabIndex = 38
        Me.lblPODBenefitofIllustration.Text = "Benefit of Illustration"
        '
        'lblPODPaymentMode
        '
        Me.lblPODPaymentMode.Location = New System.Drawing.Point(310, 80)
        Me.lblPODPaymentMode.Name = "lblPODPaymentMode"
        Me.lblPODPaymentMode.Size = New System.Drawing.Size(148, 20)
        Me.lblPODPaymentMode.TabIndex = 2
        Me.lblPODPaymentMode.Text = "Premium Frequency"
        '
        'lblFRDinfo4
        '
        Me.lblFRDinfo4.BackColor = System.Drawing.Color.White
        Me.lblFRDinfo4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDinfo4.Location = New System.Drawing.Point(372, 226)
        Me.lblFRDinfo4.Name = "lblFRDinfo4"
        Me.lblFRDinfo4.Size = New System.Drawing.Size(64, 30)
        Me.lblFRDinfo4.TabIndex = 21
        Me.lblFRDinfo4.Text = "Coverage Till Age"
        Me.lblFRDinfo4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtFRDRiderCoverageAge4
        '
        Me.txtFRDRiderCoverageAge4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRiderCoverageAge4.Location = New System.Drawing.Point(372, 330)
        Me.txtFRDRiderCoverageAge4.MaxLength = 2
        Me.txtFRDRiderCoverageAge4.Name = "txtFRDRiderCoverageAge4"
        Me.txtFRDRiderCoverageAge4.ReadOnly = True
        Me.txtFRDRiderCoverageAge4.Size = New System.Drawing.Size(64, 20)
        Me.txtFRDRiderCoverageAge4.TabIndex = 37
        Me.txtFRDRiderCoverageAge4.TabStop = False
        Me.txtFRDRiderCoverageAge4.Text = "0"
        '
        'txtFRDRiderCoverageAge3
        '
        Me.txtFRDRiderCoverageAge3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRiderCoverageAge3.Location = New System.Drawing.Point(372, 308)
        Me.txtFRDRiderCoverageAge3.MaxLength = 2
        Me.txtFRDRiderCoverageAge3.Name = "txtFRDRiderCoverageAge3"
        Me.txtFRDRiderCoverageAge3.ReadOnly = True
        Me.txtFRDRiderCoverageAge3.Size = New System.Drawing.Size(64, 20)
        Me.txtFRDRiderCoverageAge3.TabIndex = 33
        Me.txtFRDRiderCoverageAge3.TabStop = False
        Me.txtFRDRiderCoverageAge3.Text = "0"
        '
        'txtFRDRiderCoverageAge2
        '
        Me.txtFRDRiderCoverageAge2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRiderCoverageAge2.Location = New System.Drawing.Point(372, 286)
        Me.txtFRDRiderCoverageAge2.MaxLength = 2
        Me.txtFRDRiderCoverageAge2.Name = "txtFRDRiderCoverageAge2"
        Me.txtFRDRiderCoverageAge2.ReadOnly = True
        Me.txtFRDRiderCoverageAge2.Size = New System.Drawing.Size(64, 20)
        Me.txtFRDRiderCoverageAge2.TabIndex = 29
        Me.txtFRDRiderCoverageAge2.TabStop = False
        Me.txtFRDRiderCoverageAge2.Text = "0"
        '
        'txtFRDRiderCoverageAge1
        '
        Me.txtFRDRiderCoverageAge1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRiderCoverageAge1.Location = New System.Drawing.Point(372, 264)
        Me.txtFRDRiderCoverageAge1.MaxLength = 2
        Me.txtFRDRiderCoverageAge1.Name = "txtFRDRiderCoverageAge1"
        Me.txtFRDRiderCoverageAge1.ReadOnly = True
        Me.txtFRDRiderCoverageAge1.Size = New System.Drawing.Size(64, 20)
        Me.txtFRDRiderCoverageAge1.TabIndex = 25
        Me.txtFRDRiderCoverageAge1.TabStop = False
        Me.txtFRDRiderCoverageAge1.Text = "0"
        '
        'chkFRDRider4
        '
        Me.chkFRDRider4.Location = New System.Drawing.Point(6, 330)
        Me.chkFRDRider4.Name = "chkFRDRider4"
        Me.chkFRDRider4.Size = New System.Drawing.Size(206, 20)
        Me.chkFRDRider4.TabIndex = 34
        Me.chkFRDRider4.Text = "Income Benefit Rider"
        '
        'chkFRDRider3
        '
        Me.chkFRDRider3.Location = New System.Drawing.Point(6, 308)
        Me.chkFRDRider3.Name = "chkFRDRider3"
        Me.chkFRDRider3.Size = New System.Drawing.Size(206, 20)
        Me.chkFRDRider3.TabIndex = 30
        Me.chkFRDRider3.Text = "Accident Benefit Rider"
        '
        'chkFRDRider2
        '
        Me.chkFRDRider2.Location = New System.Drawing.Point(6, 286)
        Me.chkFRDRider2.Name = "chkFRDRider2"
        Me.chkFRDRider2.Size = New System.Drawing.Size(206, 20)
        Me.chkFRDRider2.TabIndex = 26
        Me.chkFRDRider2.Text = "Accident and Disability Benefit Rider"
        '
        'chkFRDRider1
        '
        Me.chkFRDRider1.Checked = True
        Me.chkFRDRider1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkFRDRider1.Enabled = False
        Me.chkFRDRider1.Location = New System.Drawing.Point(6, 264)
        Me.chkFRDRider1.Name = "chkFRDRider1"
        Me.chkFRDRider1.Size = New System.Drawing.Size(206, 20)
        Me.chkFRDRider1.TabIndex = 22
        Me.chkFRDRider1.Text = "Smart Kid"
        '
        'lblFRDinfo3
        '
        Me.lblFRDinfo3.BackColor = System.Drawing.Color.White
        Me.lblFRDinfo3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDinfo3.Location = New System.Drawing.Point(308, 226)
        Me.lblFRDinfo3.Name = "lblFRDinfo3"
        Me.lblFRDinfo3.Size = New System.Drawing.Size(62, 30)
        Me.lblFRDinfo3.TabIndex = 20
        Me.lblFRDinfo3.Text = "Coverage Term"
        Me.lblFRDinfo3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtFRDRiderCoverageTerm4
        '
        Me.txtFRDRiderCoverageTerm4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRiderCoverageTerm4.Location = New System.Drawing.Point(308, 330)
        Me.txtFRDRiderCoverageTerm4.MaxLength = 2
        Me.txtFRDRiderCoverageTerm4.Name = "txtFRDRiderCoverageTerm4"
        Me.txtFRDRiderCoverageTerm4.ReadOnly = True
        Me.txtFRDRiderCoverageTerm4.Size = New System.Drawing.Size(62, 20)
        Me.txtFRDRiderCoverageTerm4.TabIndex = 36
        Me.txtFRDRiderCoverageTerm4.TabStop = False
        Me.txtFRDRiderCoverageTerm4.Text = "0"
        '
        'txtFRDRiderCoverageTerm3
        '
        Me.txtFRDRiderCoverageTerm3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRiderCoverageTerm3.Location = New System.Drawing.Point(308, 308)
        Me.txtFRDRiderCoverageTerm3.MaxLength = 2
        Me.txtFRDRiderCoverageTerm3.Name = "txtFRDRiderCoverageTerm3"
        Me.txtFRDRiderCoverageTerm3.ReadOnly = True
        Me.txtFRDRiderCoverageTerm3.Size = New System.Drawing.Size(62, 20)
        Me.txtFRDRiderCoverageTerm3.TabIndex = 32
        Me.txtFRDRiderCoverageTerm3.TabStop = False
        Me.txtFRDRiderCoverageTerm3.Text = "0"
        '
        'txtFRDRiderCoverageTerm2
        '
        Me.txtFRDRiderCoverageTerm2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRiderCoverageTerm2.Location = New System.Drawing.Point(308, 286)
        Me.txtFRDRiderCoverageTerm2.MaxLength = 2
        Me.txtFRDRiderCoverageTerm2.Name = "txtFRDRiderCoverageTerm2"
        Me.txtFRDRiderCoverageTerm2.ReadOnly = True
        Me.txtFRDRiderCoverageTerm2.Size = New System.Drawing.Size(62, 20)
        Me.txtFRDRiderCoverageTerm2.TabIndex = 28
        Me.txtFRDRiderCoverageTerm2.TabStop = False
        Me.txtFRDRiderCoverageTerm2.Text = "0"
        '
        'txtFRDRiderCoverageTerm1
        '
        Me.txtFRDRiderCoverageTerm1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRiderCoverageTerm1.Location = New System.Drawing.Point(308, 264)
        Me.txtFRDRiderCoverageTerm1.MaxLength = 2
        Me.txtFRDRiderCoverageTerm1.Name = "txtFRDRiderCoverageTerm1"
        Me.txtFRDRiderCoverageTerm1.ReadOnly = True
        Me.txtFRDRiderCoverageTerm1.Size = New System.Drawing.Size(62, 20)
        Me.txtFRDRiderCoverageTerm1.TabIndex = 24
        Me.txtFRDRiderCoverageTerm1.TabStop = False
        Me.txtFRDRiderCoverageTerm1.Text = "0"
        '
        'lblFRDinfo2
        '
        Me.lblFRDinfo2.BackColor = System.Drawing.Color.White
        Me.lblFRDinfo2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDinfo2.Location = New System.Drawing.Point(214, 226)
        Me.lblFRDinfo2.Name = "lblFRDinfo2"
        Me.lblFRDinfo2.Size = New System.Drawing.Size(90, 30)
        Me.lblFRDinfo2.TabIndex = 19
        Me.lblFRDinfo2.Text = "Sum Assured"
        Me.lblFRDinfo2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtFRDRiderSumAssured4
        '
        Me.txtFRDRiderSumAssured4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRiderSumAssured4.Location = New System.Drawing.Point(214, 330)
        Me.txtFRDRiderSumAssured4.MaxLength = 7
        Me.txtFRDRiderSumAssured4.Name = "txtFRDRiderSumAssured4"
        Me.txtFRDRiderSumAssured4.Size = New System.Drawing.Size(92, 20)
        Me.txtFRDRiderSumAssured4.TabIndex = 35
        Me.txtFRDRiderSumAssured4.TabStop = False
        Me.txtFRDRiderSumAssured4.Text = "0"
        '
        'txtFRDRiderSumAssured3
        '
        Me.txtFRDRiderSumAssured3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRiderSumAssured3.Location = New System.Drawing.Point(214, 308)
        Me.txtFRDRiderSumAssured3.MaxLength = 7
        Me.txtFRDRiderSumAssured3.Name = "txtFRDRiderSumAssured3"
        Me.txtFRDRiderSumAssured3.Size = New System.Drawing.Size(92, 20)
        Me.txtFRDRiderSumAssured3.TabIndex = 31
        Me.txtFRDRiderSumAssured3.TabStop = False
        Me.txtFRDRiderSumAssured3.Text = "0"
        '
        'txtFRDRiderSumAssured2
        '
        Me.txtFRDRiderSumAssured2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRiderSumAssured2.Location = New System.Drawing.Point(214, 286)
        Me.txtFRDRiderSumAssured2.MaxLength = 7
        Me.txtFRDRiderSumAssured2.Name = "txtFRDRiderSumAssured2"
        Me.txtFRDRiderSumAssured2.Size = New System.Drawing.Size(92, 20)
        Me.txtFRDRiderSumAssured2.TabIndex = 27
        Me.txtFRDRiderSumAssured2.TabStop = False
        Me.txtFRDRiderSumAssured2.Text = "0"
        '
        'txtFRDRiderSumAssured1
        '
        Me.txtFRDRiderSumAssured1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRiderSumAssured1.Location = New System.Drawing.Point(214, 264)
        Me.txtFRDRiderSumAssured1.MaxLength = 7
        Me.txtFRDRiderSumAssured1.Name = "txtFRDRiderSumAssured1"
        Me.txtFRDRiderSumAssured1.ReadOnly = True
        Me.txtFRDRiderSumAssured1.Size = New System.Drawing.Size(92, 20)
        Me.txtFRDRiderSumAssured1.TabIndex = 23
        Me.txtFRDRiderSumAssured1.TabStop = False
        Me.txtFRDRiderSumAssured1.Text = "0"
        '
        'lblFRDinfo1
        '
        Me.lblFRDinfo1.BackColor = System.Drawing.Color.White
        Me.lblFRDinfo1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDinfo1.Location = New System.Drawing.Point(6, 226)
        Me.lblFRDinfo1.Name = "lblFRDinfo1"
        Me.lblFRDinfo1.Size = New System.Drawing.Size(206, 30)
        Me.lblFRDinfo1.TabIndex = 18
        Me.lblFRDinfo1.Text = "Fund Allocation"
        Me.lblFRDinfo1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnGenerateEBI
        '
        Me.btnGenerateEBI.BackColor = System.Drawing.Color.Gray
        Me.btnGenerateEBI.Location = New System.Drawing.Point(352, 534)
        Me.btnGenerateEBI.Name = "btnGenerateEBI"
        Me.btnGenerateEBI.Size = New System.Drawing.Size(180, 23)
        Me.btnGenerateEBI.TabIndex = 43
        Me.btnGenerateEBI.Text = "Generate EBI"
        '
        'btnGenerateQPE
        '
        Me.btnGenerateQPE.BackColor = System.Drawing.Color.Gray
        Me.btnGenerateQPE.Location = New System.Drawing.Point(194, 534)
        Me.btnGenerateQPE.Name = "btnGenerateQPE"
        Me.btnGenerateQPE.Size = New System.Drawing.Size(152, 23)
        Me.btnGenerateQPE.TabIndex = 42
        Me.btnGenerateQPE.Text = "Generate InstaQuote"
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
        Me.lblInfo.Text = "OBTERO Talnerix Smart Kid Regular Premium (A03)"
        Me.lblInfo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SmartKidRegularPremium
        '
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.GPSKRP)
        Me.Name = "SmartKidRegularPremium"
        Me.Size = New System.Drawing.Size(764, 680)
        Me.GPSKRP.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
