Imports Microsoft.Win32

Partial Public Class CrisisCover
    Inherits Product

#Region " Designer Code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.GPCriC = New System.Windows.Forms.GroupBox
        Me.ChkPan = New System.Windows.Forms.CheckBox
        Me.chkFrm60 = New System.Windows.Forms.CheckBox
        Me.txtNSAP3 = New System.Windows.Forms.TextBox
        Me.txtNSAP2 = New System.Windows.Forms.TextBox
        Me.txtNSAP1 = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.txtTotalFirstPrem = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtTotal3 = New System.Windows.Forms.TextBox
        Me.txtTotal2 = New System.Windows.Forms.TextBox
        Me.txtTotal1 = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtEduCess3 = New System.Windows.Forms.TextBox
        Me.txtServiceTax3 = New System.Windows.Forms.TextBox
        Me.txtPremium3 = New System.Windows.Forms.TextBox
        Me.txtEduCess2 = New System.Windows.Forms.TextBox
        Me.txtServiceTax2 = New System.Windows.Forms.TextBox
        Me.txtPremium2 = New System.Windows.Forms.TextBox
        Me.txtIntrestAmount = New System.Windows.Forms.TextBox
        Me.txtSTEduCessArear = New System.Windows.Forms.TextBox
        Me.txtPremArear = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.txtEduCess1 = New System.Windows.Forms.TextBox
        Me.txtServiceTax1 = New System.Windows.Forms.TextBox
        Me.txtPremium1 = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmbLAPayModeFPD = New System.Windows.Forms.ComboBox
        Me.lblPayModefpd = New System.Windows.Forms.Label
        Me.lblPODECSCity = New System.Windows.Forms.Label
        Me.cmbPODECSCity = New System.Windows.Forms.ComboBox
        Me.cmbPODPCYear = New System.Windows.Forms.ComboBox
        Me.cmbPODPCMonth = New System.Windows.Forms.ComboBox
        Me.cmbPODPCDay = New System.Windows.Forms.ComboBox
        Me.lblPODPolicyDate = New System.Windows.Forms.Label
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
        Me.txtPODSumAssured = New System.Windows.Forms.TextBox
        Me.btnGenerateEBI = New System.Windows.Forms.Button
        Me.btnGenerateQPE = New System.Windows.Forms.Button
        Me.lblPODSumAssured = New System.Windows.Forms.Label
        Me.cmbPODTermofIllustration = New System.Windows.Forms.ComboBox
        Me.cmbPODPaymentMode = New System.Windows.Forms.ComboBox
        Me.lblPODTermofIllustration = New System.Windows.Forms.Label
        Me.lblPODPaymentMode = New System.Windows.Forms.Label
        Me.lblPODInfoMain = New System.Windows.Forms.Label
        Me.lblInfo = New System.Windows.Forms.Label
        Me.ChkNRI = New System.Windows.Forms.CheckBox
        Me.GPCriC.SuspendLayout()
        Me.SuspendLayout()
        '
        'GPCriC
        '
        Me.GPCriC.Controls.Add(Me.ChkNRI)
        Me.GPCriC.Controls.Add(Me.ChkPan)
        Me.GPCriC.Controls.Add(Me.chkFrm60)
        Me.GPCriC.Controls.Add(Me.txtNSAP3)
        Me.GPCriC.Controls.Add(Me.txtNSAP2)
        Me.GPCriC.Controls.Add(Me.txtNSAP1)
        Me.GPCriC.Controls.Add(Me.Label13)
        Me.GPCriC.Controls.Add(Me.txtTotalFirstPrem)
        Me.GPCriC.Controls.Add(Me.Label12)
        Me.GPCriC.Controls.Add(Me.Label11)
        Me.GPCriC.Controls.Add(Me.Label8)
        Me.GPCriC.Controls.Add(Me.Label3)
        Me.GPCriC.Controls.Add(Me.txtTotal3)
        Me.GPCriC.Controls.Add(Me.txtTotal2)
        Me.GPCriC.Controls.Add(Me.txtTotal1)
        Me.GPCriC.Controls.Add(Me.Label2)
        Me.GPCriC.Controls.Add(Me.txtEduCess3)
        Me.GPCriC.Controls.Add(Me.txtServiceTax3)
        Me.GPCriC.Controls.Add(Me.txtPremium3)
        Me.GPCriC.Controls.Add(Me.txtEduCess2)
        Me.GPCriC.Controls.Add(Me.txtServiceTax2)
        Me.GPCriC.Controls.Add(Me.txtPremium2)
        Me.GPCriC.Controls.Add(Me.txtIntrestAmount)
        Me.GPCriC.Controls.Add(Me.txtSTEduCessArear)
        Me.GPCriC.Controls.Add(Me.txtPremArear)
        Me.GPCriC.Controls.Add(Me.Label5)
        Me.GPCriC.Controls.Add(Me.Label9)
        Me.GPCriC.Controls.Add(Me.Label10)
        Me.GPCriC.Controls.Add(Me.txtEduCess1)
        Me.GPCriC.Controls.Add(Me.txtServiceTax1)
        Me.GPCriC.Controls.Add(Me.txtPremium1)
        Me.GPCriC.Controls.Add(Me.Label7)
        Me.GPCriC.Controls.Add(Me.Label6)
        Me.GPCriC.Controls.Add(Me.Label4)
        Me.GPCriC.Controls.Add(Me.Label1)
        Me.GPCriC.Controls.Add(Me.cmbLAPayModeFPD)
        Me.GPCriC.Controls.Add(Me.lblPayModefpd)
        Me.GPCriC.Controls.Add(Me.lblPODECSCity)
        Me.GPCriC.Controls.Add(Me.cmbPODECSCity)
        Me.GPCriC.Controls.Add(Me.cmbPODPCYear)
        Me.GPCriC.Controls.Add(Me.cmbPODPCMonth)
        Me.GPCriC.Controls.Add(Me.cmbPODPCDay)
        Me.GPCriC.Controls.Add(Me.lblPODPolicyDate)
        Me.GPCriC.Controls.Add(Me.txtLACollectedFirstPremium)
        Me.GPCriC.Controls.Add(Me.lblLACollectedFirstPremium)
        Me.GPCriC.Controls.Add(Me.chkLAEBIProofProvided)
        Me.GPCriC.Controls.Add(Me.btnDelete)
        Me.GPCriC.Controls.Add(Me.cmbLAIncomeProof)
        Me.GPCriC.Controls.Add(Me.lblLAIncomeProof)
        Me.GPCriC.Controls.Add(Me.txtLAMICRCode)
        Me.GPCriC.Controls.Add(Me.txtLAPinCode)
        Me.GPCriC.Controls.Add(Me.cmbLAIdentityProof)
        Me.GPCriC.Controls.Add(Me.cmbLAAddressProof)
        Me.GPCriC.Controls.Add(Me.txtLAApplicationNo)
        Me.GPCriC.Controls.Add(Me.chkLANomProposerAppointee)
        Me.GPCriC.Controls.Add(Me.chkLAHtWt)
        Me.GPCriC.Controls.Add(Me.lblLAMICRCode)
        Me.GPCriC.Controls.Add(Me.lblLAPinCode)
        Me.GPCriC.Controls.Add(Me.lblLAIdentityProof)
        Me.GPCriC.Controls.Add(Me.lblLAAddressProof)
        Me.GPCriC.Controls.Add(Me.lblLAApplicationNo)
        Me.GPCriC.Controls.Add(Me.lblLAMain)
        Me.GPCriC.Controls.Add(Me.txtPODSumAssured)
        Me.GPCriC.Controls.Add(Me.btnGenerateEBI)
        Me.GPCriC.Controls.Add(Me.btnGenerateQPE)
        Me.GPCriC.Controls.Add(Me.lblPODSumAssured)
        Me.GPCriC.Controls.Add(Me.cmbPODTermofIllustration)
        Me.GPCriC.Controls.Add(Me.cmbPODPaymentMode)
        Me.GPCriC.Controls.Add(Me.lblPODTermofIllustration)
        Me.GPCriC.Controls.Add(Me.lblPODPaymentMode)
        Me.GPCriC.Controls.Add(Me.lblPODInfoMain)
        Me.GPCriC.Controls.Add(Me.lblInfo)
        Me.GPCriC.Location = New System.Drawing.Point(0, -5)
        Me.GPCriC.Name = "GPCriC"
        Me.GPCriC.Size = New System.Drawing.Size(764, 419)
        Me.GPCriC.TabIndex = 0
        Me.GPCriC.TabStop = False
        '
        'ChkPan
        '
        Me.ChkPan.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.ChkPan.Enabled = False
        Me.ChkPan.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkPan.Location = New System.Drawing.Point(392, 392)
        Me.ChkPan.Name = "ChkPan"
        Me.ChkPan.Size = New System.Drawing.Size(96, 15)
        Me.ChkPan.TabIndex = 36
        Me.ChkPan.Text = "PAN"
        '
        'chkFrm60
        '
        Me.chkFrm60.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkFrm60.Enabled = False
        Me.chkFrm60.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFrm60.Location = New System.Drawing.Point(500, 392)
        Me.chkFrm60.Name = "chkFrm60"
        Me.chkFrm60.Size = New System.Drawing.Size(88, 15)
        Me.chkFrm60.TabIndex = 37
        Me.chkFrm60.Text = "FORM60/61"
        '
        'txtNSAP3
        '
        Me.txtNSAP3.BackColor = System.Drawing.Color.LightGray
        Me.txtNSAP3.Enabled = False
        Me.txtNSAP3.Location = New System.Drawing.Point(344, 216)
        Me.txtNSAP3.Name = "txtNSAP3"
        Me.txtNSAP3.TabIndex = 97
        Me.txtNSAP3.Text = ""
        Me.txtNSAP3.Visible = False
        '
        'txtNSAP2
        '
        Me.txtNSAP2.BackColor = System.Drawing.Color.LightGray
        Me.txtNSAP2.Enabled = False
        Me.txtNSAP2.Location = New System.Drawing.Point(240, 216)
        Me.txtNSAP2.Name = "txtNSAP2"
        Me.txtNSAP2.TabIndex = 96
        Me.txtNSAP2.Text = ""
        Me.txtNSAP2.Visible = False
        '
        'txtNSAP1
        '
        Me.txtNSAP1.BackColor = System.Drawing.Color.LightGray
        Me.txtNSAP1.Enabled = False
        Me.txtNSAP1.Location = New System.Drawing.Point(134, 216)
        Me.txtNSAP1.Name = "txtNSAP1"
        Me.txtNSAP1.TabIndex = 95
        Me.txtNSAP1.Text = ""
        Me.txtNSAP1.Visible = False
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(44, 216)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(90, 20)
        Me.Label13.TabIndex = 94
        Me.Label13.Text = "NSAP Charges"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label13.Visible = False
        '
        'txtTotalFirstPrem
        '
        Me.txtTotalFirstPrem.BackColor = System.Drawing.Color.LightGray
        Me.txtTotalFirstPrem.Enabled = False
        Me.txtTotalFirstPrem.Location = New System.Drawing.Point(588, 216)
        Me.txtTotalFirstPrem.Name = "txtTotalFirstPrem"
        Me.txtTotalFirstPrem.TabIndex = 93
        Me.txtTotalFirstPrem.Text = ""
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(470, 218)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(116, 20)
        Me.Label12.TabIndex = 92
        Me.Label12.Text = "Total First Premium"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(346, 130)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(52, 20)
        Me.Label11.TabIndex = 91
        Me.Label11.Text = "Total"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(242, 130)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(96, 20)
        Me.Label8.TabIndex = 90
        Me.Label8.Text = "Under Sec 80 D"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(136, 130)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(98, 20)
        Me.Label3.TabIndex = 89
        Me.Label3.Text = "Under Sec. 80 C"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTotal3
        '
        Me.txtTotal3.BackColor = System.Drawing.Color.LightGray
        Me.txtTotal3.Enabled = False
        Me.txtTotal3.Location = New System.Drawing.Point(344, 237)
        Me.txtTotal3.Name = "txtTotal3"
        Me.txtTotal3.TabIndex = 88
        Me.txtTotal3.Text = ""
        '
        'txtTotal2
        '
        Me.txtTotal2.BackColor = System.Drawing.Color.LightGray
        Me.txtTotal2.Enabled = False
        Me.txtTotal2.Location = New System.Drawing.Point(240, 237)
        Me.txtTotal2.Name = "txtTotal2"
        Me.txtTotal2.TabIndex = 87
        Me.txtTotal2.Text = ""
        '
        'txtTotal1
        '
        Me.txtTotal1.BackColor = System.Drawing.Color.LightGray
        Me.txtTotal1.Enabled = False
        Me.txtTotal1.Location = New System.Drawing.Point(134, 237)
        Me.txtTotal1.Name = "txtTotal1"
        Me.txtTotal1.TabIndex = 86
        Me.txtTotal1.Text = ""
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(96, 237)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(38, 20)
        Me.Label2.TabIndex = 85
        Me.Label2.Text = " Total"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtEduCess3
        '
        Me.txtEduCess3.BackColor = System.Drawing.Color.LightGray
        Me.txtEduCess3.Enabled = False
        Me.txtEduCess3.Location = New System.Drawing.Point(344, 196)
        Me.txtEduCess3.Name = "txtEduCess3"
        Me.txtEduCess3.TabIndex = 84
        Me.txtEduCess3.Text = ""
        '
        'txtServiceTax3
        '
        Me.txtServiceTax3.BackColor = System.Drawing.Color.LightGray
        Me.txtServiceTax3.Enabled = False
        Me.txtServiceTax3.Location = New System.Drawing.Point(344, 174)
        Me.txtServiceTax3.Name = "txtServiceTax3"
        Me.txtServiceTax3.TabIndex = 83
        Me.txtServiceTax3.Text = ""
        '
        'txtPremium3
        '
        Me.txtPremium3.BackColor = System.Drawing.Color.LightGray
        Me.txtPremium3.Enabled = False
        Me.txtPremium3.Location = New System.Drawing.Point(344, 152)
        Me.txtPremium3.Name = "txtPremium3"
        Me.txtPremium3.TabIndex = 82
        Me.txtPremium3.Text = ""
        '
        'txtEduCess2
        '
        Me.txtEduCess2.BackColor = System.Drawing.Color.LightGray
        Me.txtEduCess2.Enabled = False
        Me.txtEduCess2.Location = New System.Drawing.Point(240, 196)
        Me.txtEduCess2.Name = "txtEduCess2"
        Me.txtEduCess2.TabIndex = 81
        Me.txtEduCess2.Text = ""
        '
        'txtServiceTax2
        '
        Me.txtServiceTax2.BackColor = System.Drawing.Color.LightGray
        Me.txtServiceTax2.Enabled = False
        Me.txtServiceTax2.Location = New System.Drawing.Point(240, 174)
        Me.txtServiceTax2.Name = "txtServiceTax2"
        Me.txtServiceTax2.TabIndex = 80
        Me.txtServiceTax2.Text = ""
        '
        'txtPremium2
        '
        Me.txtPremium2.BackColor = System.Drawing.Color.LightGray
        Me.txtPremium2.Enabled = False
        Me.txtPremium2.Location = New System.Drawing.Point(240, 152)
        Me.txtPremium2.Name = "txtPremium2"
        Me.txtPremium2.TabIndex = 79
        Me.txtPremium2.Text = ""
        '
        'txtIntrestAmount
        '
        Me.txtIntrestAmount.BackColor = System.Drawing.Color.LightGray
        Me.txtIntrestAmount.Enabled = False
        Me.txtIntrestAmount.Location = New System.Drawing.Point(588, 194)
        Me.txtIntrestAmount.Name = "txtIntrestAmount"
        Me.txtIntrestAmount.TabIndex = 78
        Me.txtIntrestAmount.Text = ""
        '
        'txtSTEduCessArear
        '
        Me.txtSTEduCessArear.BackColor = System.Drawing.Color.LightGray
        Me.txtSTEduCessArear.Enabled = False
        Me.txtSTEduCessArear.Location = New System.Drawing.Point(588, 172)
        Me.txtSTEduCessArear.Name = "txtSTEduCessArear"
        Me.txtSTEduCessArear.TabIndex = 77
        Me.txtSTEduCessArear.Text = ""
        '
        'txtPremArear
        '
        Me.txtPremArear.BackColor = System.Drawing.Color.LightGray
        Me.txtPremArear.Enabled = False
        Me.txtPremArear.Location = New System.Drawing.Point(588, 150)
        Me.txtPremArear.Name = "txtPremArear"
        Me.txtPremArear.TabIndex = 76
        Me.txtPremArear.Text = ""
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(500, 196)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(86, 20)
        Me.Label5.TabIndex = 75
        Me.Label5.Text = "Interest Amount"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(468, 174)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(118, 20)
        Me.Label9.TabIndex = 74
        Me.Label9.Text = "ST &  " & Product.labelCess & " Areear"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(482, 152)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(104, 20)
        Me.Label10.TabIndex = 73
        Me.Label10.Text = "Premium Arrear"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtEduCess1
        '
        Me.txtEduCess1.BackColor = System.Drawing.Color.LightGray
        Me.txtEduCess1.Enabled = False
        Me.txtEduCess1.Location = New System.Drawing.Point(134, 196)
        Me.txtEduCess1.Name = "txtEduCess1"
        Me.txtEduCess1.TabIndex = 68
        Me.txtEduCess1.Text = ""
        '
        'txtServiceTax1
        '
        Me.txtServiceTax1.BackColor = System.Drawing.Color.LightGray
        Me.txtServiceTax1.Enabled = False
        Me.txtServiceTax1.Location = New System.Drawing.Point(134, 174)
        Me.txtServiceTax1.Name = "txtServiceTax1"
        Me.txtServiceTax1.TabIndex = 67
        Me.txtServiceTax1.Text = ""
        '
        'txtPremium1
        '
        Me.txtPremium1.BackColor = System.Drawing.Color.LightGray
        Me.txtPremium1.Enabled = False
        Me.txtPremium1.Location = New System.Drawing.Point(134, 152)
        Me.txtPremium1.Name = "txtPremium1"
        Me.txtPremium1.TabIndex = 66
        Me.txtPremium1.Text = ""
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(14, 196)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(120, 20)
        Me.Label7.TabIndex = 65
        Me.Label7.Text = " swachh bharat cess (if applicable) @3%"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(30, 174)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(106, 20)
        Me.Label6.TabIndex = 64
        Me.Label6.Text = "Service tax @12% "
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(54, 152)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(80, 20)
        Me.Label4.TabIndex = 63
        Me.Label4.Text = " Premium"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Silver
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(6, 110)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(752, 16)
        Me.Label1.TabIndex = 55
        Me.Label1.Text = "Premium  Payable"
        '
        'cmbLAPayModeFPD
        '
        Me.cmbLAPayModeFPD.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAPayModeFPD.Location = New System.Drawing.Point(494, 368)
        Me.cmbLAPayModeFPD.Name = "cmbLAPayModeFPD"
        Me.cmbLAPayModeFPD.Size = New System.Drawing.Size(100, 21)
        Me.cmbLAPayModeFPD.TabIndex = 32
        '
        'lblPayModefpd
        '
        Me.lblPayModefpd.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblPayModefpd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPayModefpd.Location = New System.Drawing.Point(322, 372)
        Me.lblPayModefpd.Name = "lblPayModefpd"
        Me.lblPayModefpd.Size = New System.Drawing.Size(167, 14)
        Me.lblPayModefpd.TabIndex = 31
        Me.lblPayModefpd.Text = "Mode of First Premium Payment"
        '
        'lblPODECSCity
        '
        Me.lblPODECSCity.BackColor = System.Drawing.Color.White
        Me.lblPODECSCity.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODECSCity.Location = New System.Drawing.Point(246, 56)
        Me.lblPODECSCity.Name = "lblPODECSCity"
        Me.lblPODECSCity.Size = New System.Drawing.Size(50, 20)
        Me.lblPODECSCity.TabIndex = 4
        Me.lblPODECSCity.Text = "ECS City"
        Me.lblPODECSCity.Visible = False
        '
        'cmbPODECSCity
        '
        Me.cmbPODECSCity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODECSCity.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPODECSCity.ItemHeight = 13
        Me.cmbPODECSCity.Location = New System.Drawing.Point(300, 54)
        Me.cmbPODECSCity.Name = "cmbPODECSCity"
        Me.cmbPODECSCity.Size = New System.Drawing.Size(159, 21)
        Me.cmbPODECSCity.TabIndex = 5
        Me.cmbPODECSCity.Visible = False
        '
        'cmbPODPCYear
        '
        Me.cmbPODPCYear.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODPCYear.Location = New System.Drawing.Point(524, 80)
        Me.cmbPODPCYear.Name = "cmbPODPCYear"
        Me.cmbPODPCYear.Size = New System.Drawing.Size(54, 21)
        Me.cmbPODPCYear.TabIndex = 13
        '
        'cmbPODPCMonth
        '
        Me.cmbPODPCMonth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODPCMonth.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12"})
        Me.cmbPODPCMonth.Location = New System.Drawing.Point(466, 80)
        Me.cmbPODPCMonth.Name = "cmbPODPCMonth"
        Me.cmbPODPCMonth.Size = New System.Drawing.Size(54, 21)
        Me.cmbPODPCMonth.TabIndex = 12
        '
        'cmbPODPCDay
        '
        Me.cmbPODPCDay.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODPCDay.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30", "31"})
        Me.cmbPODPCDay.Location = New System.Drawing.Point(406, 80)
        Me.cmbPODPCDay.Name = "cmbPODPCDay"
        Me.cmbPODPCDay.Size = New System.Drawing.Size(56, 21)
        Me.cmbPODPCDay.TabIndex = 11
        '
        'lblPODPolicyDate
        '
        Me.lblPODPolicyDate.Location = New System.Drawing.Point(248, 80)
        Me.lblPODPolicyDate.Name = "lblPODPolicyDate"
        Me.lblPODPolicyDate.Size = New System.Drawing.Size(152, 20)
        Me.lblPODPolicyDate.TabIndex = 10
        Me.lblPODPolicyDate.Text = "Policy Commencement Date"
        '
        'txtLACollectedFirstPremium
        '
        Me.txtLACollectedFirstPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtLACollectedFirstPremium.Location = New System.Drawing.Point(222, 366)
        Me.txtLACollectedFirstPremium.MaxLength = 10
        Me.txtLACollectedFirstPremium.Name = "txtLACollectedFirstPremium"
        Me.txtLACollectedFirstPremium.Size = New System.Drawing.Size(98, 20)
        Me.txtLACollectedFirstPremium.TabIndex = 30
        Me.TotalFPD = ""
        '
        'lblLACollectedFirstPremium
        '
        Me.lblLACollectedFirstPremium.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLACollectedFirstPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLACollectedFirstPremium.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblLACollectedFirstPremium.Location = New System.Drawing.Point(90, 364)
        Me.lblLACollectedFirstPremium.Name = "lblLACollectedFirstPremium"
        Me.lblLACollectedFirstPremium.Size = New System.Drawing.Size(126, 26)
        Me.lblLACollectedFirstPremium.TabIndex = 29
        Me.lblLACollectedFirstPremium.Text = "Collected Product First Premium Deposit"
        '
        'chkLAEBIProofProvided
        '
        Me.chkLAEBIProofProvided.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkLAEBIProofProvided.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLAEBIProofProvided.Location = New System.Drawing.Point(596, 337)
        Me.chkLAEBIProofProvided.Name = "chkLAEBIProofProvided"
        Me.chkLAEBIProofProvided.Size = New System.Drawing.Size(164, 16)
        Me.chkLAEBIProofProvided.TabIndex = 33
        Me.chkLAEBIProofProvided.Text = "Signed BI Provided"
        '
        'btnDelete
        '
        Me.btnDelete.BackColor = System.Drawing.Color.Gray
        Me.btnDelete.Location = New System.Drawing.Point(6, 370)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(74, 22)
        Me.btnDelete.TabIndex = 36
        Me.btnDelete.Text = "Delete"
        '
        'cmbLAIncomeProof
        '
        Me.cmbLAIncomeProof.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAIncomeProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLAIncomeProof.ItemHeight = 13
        Me.cmbLAIncomeProof.Items.AddRange(New Object() {"Yes", "No"})
        Me.cmbLAIncomeProof.Location = New System.Drawing.Point(80, 340)
        Me.cmbLAIncomeProof.Name = "cmbLAIncomeProof"
        Me.cmbLAIncomeProof.Size = New System.Drawing.Size(172, 21)
        Me.cmbLAIncomeProof.TabIndex = 24
        '
        'lblLAIncomeProof
        '
        Me.lblLAIncomeProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAIncomeProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAIncomeProof.Location = New System.Drawing.Point(8, 342)
        Me.lblLAIncomeProof.Name = "lblLAIncomeProof"
        Me.lblLAIncomeProof.Size = New System.Drawing.Size(72, 21)
        Me.lblLAIncomeProof.TabIndex = 23
        Me.lblLAIncomeProof.Text = "Income Proof"
        '
        'txtLAMICRCode
        '
        Me.txtLAMICRCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLAMICRCode.Location = New System.Drawing.Point(416, 342)
        Me.txtLAMICRCode.MaxLength = 9
        Me.txtLAMICRCode.Name = "txtLAMICRCode"
        Me.txtLAMICRCode.Size = New System.Drawing.Size(77, 20)
        Me.txtLAMICRCode.TabIndex = 26
        Me.MicrCode = ""
        '
        'txtLAPinCode
        '
        Me.txtLAPinCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLAPinCode.Location = New System.Drawing.Point(548, 344)
        Me.txtLAPinCode.MaxLength = 6
        Me.txtLAPinCode.Name = "txtLAPinCode"
        Me.txtLAPinCode.Size = New System.Drawing.Size(46, 20)
        Me.txtLAPinCode.TabIndex = 28
        Me.PinCode = ""
        '
        'cmbLAIdentityProof
        '
        Me.cmbLAIdentityProof.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAIdentityProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLAIdentityProof.ItemHeight = 13
        Me.cmbLAIdentityProof.Items.AddRange(New Object() {"Yes", "No"})
        Me.cmbLAIdentityProof.Location = New System.Drawing.Point(560, 314)
        Me.cmbLAIdentityProof.Name = "cmbLAIdentityProof"
        Me.cmbLAIdentityProof.Size = New System.Drawing.Size(198, 21)
        Me.cmbLAIdentityProof.TabIndex = 22
        '
        'cmbLAAddressProof
        '
        Me.cmbLAAddressProof.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAAddressProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLAAddressProof.ItemHeight = 13
        Me.cmbLAAddressProof.Items.AddRange(New Object() {"Yes", "No"})
        Me.cmbLAAddressProof.Location = New System.Drawing.Point(294, 316)
        Me.cmbLAAddressProof.Name = "cmbLAAddressProof"
        Me.cmbLAAddressProof.Size = New System.Drawing.Size(190, 21)
        Me.cmbLAAddressProof.TabIndex = 20
        '
        'txtLAApplicationNo
        '
        Me.txtLAApplicationNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLAApplicationNo.Location = New System.Drawing.Point(110, 316)
        Me.txtLAApplicationNo.MaxLength = 15
        Me.txtLAApplicationNo.Name = "txtLAApplicationNo"
        Me.txtLAApplicationNo.Size = New System.Drawing.Size(68, 20)
        Me.txtLAApplicationNo.TabIndex = 18
        Me.AppNo = ""
        '
        'chkLANomProposerAppointee
        '
        Me.chkLANomProposerAppointee.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkLANomProposerAppointee.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLANomProposerAppointee.Location = New System.Drawing.Point(596, 370)
        Me.chkLANomProposerAppointee.Name = "chkLANomProposerAppointee"
        Me.chkLANomProposerAppointee.Size = New System.Drawing.Size(164, 16)
        Me.chkLANomProposerAppointee.TabIndex = 35
        Me.chkLANomProposerAppointee.Text = "Nom / Proposer / Appointee"
        '
        'chkLAHtWt
        '
        Me.chkLAHtWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkLAHtWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLAHtWt.Location = New System.Drawing.Point(596, 355)
        Me.chkLAHtWt.Name = "chkLAHtWt"
        Me.chkLAHtWt.Size = New System.Drawing.Size(164, 12)
        Me.chkLAHtWt.TabIndex = 34
        Me.chkLAHtWt.Text = "Ht / Wt & Med Qs Answered"
        '
        'lblLAMICRCode
        '
        Me.lblLAMICRCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAMICRCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAMICRCode.Location = New System.Drawing.Point(252, 342)
        Me.lblLAMICRCode.Name = "lblLAMICRCode"
        Me.lblLAMICRCode.Size = New System.Drawing.Size(162, 20)
        Me.lblLAMICRCode.TabIndex = 25
        Me.lblLAMICRCode.Text = "MICR Code from ECS Mandate"
        '
        'lblLAPinCode
        '
        Me.lblLAPinCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAPinCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAPinCode.Location = New System.Drawing.Point(494, 344)
        Me.lblLAPinCode.Name = "lblLAPinCode"
        Me.lblLAPinCode.Size = New System.Drawing.Size(52, 20)
        Me.lblLAPinCode.TabIndex = 27
        Me.lblLAPinCode.Text = "Pin Code"
        '
        'lblLAIdentityProof
        '
        Me.lblLAIdentityProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAIdentityProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAIdentityProof.Location = New System.Drawing.Point(490, 318)
        Me.lblLAIdentityProof.Name = "lblLAIdentityProof"
        Me.lblLAIdentityProof.Size = New System.Drawing.Size(72, 14)
        Me.lblLAIdentityProof.TabIndex = 21
        Me.lblLAIdentityProof.Text = "Identity Proof"
        '
        'lblLAAddressProof
        '
        Me.lblLAAddressProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAAddressProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAAddressProof.Location = New System.Drawing.Point(180, 320)
        Me.lblLAAddressProof.Name = "lblLAAddressProof"
        Me.lblLAAddressProof.Size = New System.Drawing.Size(110, 14)
        Me.lblLAAddressProof.TabIndex = 19
        Me.lblLAAddressProof.Text = "Address/Photo Proof"
        '
        'lblLAApplicationNo
        '
        Me.lblLAApplicationNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAApplicationNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAApplicationNo.Location = New System.Drawing.Point(6, 318)
        Me.lblLAApplicationNo.Name = "lblLAApplicationNo"
        Me.lblLAApplicationNo.Size = New System.Drawing.Size(110, 18)
        Me.lblLAApplicationNo.TabIndex = 17
        Me.lblLAApplicationNo.Text = "Application Form No."
        '
        'lblLAMain
        '
        Me.lblLAMain.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAMain.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAMain.Location = New System.Drawing.Point(6, 296)
        Me.lblLAMain.Name = "lblLAMain"
        Me.lblLAMain.Size = New System.Drawing.Size(754, 118)
        Me.lblLAMain.TabIndex = 16
        Me.lblLAMain.Text = "Please Enter Additional Fields for Login Assistant (To be filled up by Advisors/F" & _
            "SCs/UMs)"
        '
        'txtPODSumAssured
        '
        Me.txtPODSumAssured.Location = New System.Drawing.Point(118, 80)
        Me.txtPODSumAssured.MaxLength = 7
        Me.txtPODSumAssured.Name = "txtPODSumAssured"
        Me.txtPODSumAssured.Size = New System.Drawing.Size(124, 20)
        Me.txtPODSumAssured.TabIndex = 9
        Me.txtPODSumAssured.Text = "0"
        '
        'btnGenerateEBI
        '
        Me.btnGenerateEBI.BackColor = System.Drawing.Color.Gray
        Me.btnGenerateEBI.Location = New System.Drawing.Point(350, 270)
        Me.btnGenerateEBI.Name = "btnGenerateEBI"
        Me.btnGenerateEBI.Size = New System.Drawing.Size(180, 23)
        Me.btnGenerateEBI.TabIndex = 15
        Me.btnGenerateEBI.Text = "Generate EBI"
        '
        'btnGenerateQPE
        '
        Me.btnGenerateQPE.BackColor = System.Drawing.Color.Gray
        Me.btnGenerateQPE.Location = New System.Drawing.Point(190, 270)
        Me.btnGenerateQPE.Name = "btnGenerateQPE"
        Me.btnGenerateQPE.Size = New System.Drawing.Size(152, 23)
        Me.btnGenerateQPE.TabIndex = 14
        Me.btnGenerateQPE.Text = "Generate InstaQuote"
        '
        'lblPODSumAssured
        '
        Me.lblPODSumAssured.Location = New System.Drawing.Point(6, 80)
        Me.lblPODSumAssured.Name = "lblPODSumAssured"
        Me.lblPODSumAssured.Size = New System.Drawing.Size(106, 20)
        Me.lblPODSumAssured.TabIndex = 8
        Me.lblPODSumAssured.Text = "Sum Assured"
        '
        'cmbPODTermofIllustration
        '
        Me.cmbPODTermofIllustration.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODTermofIllustration.Location = New System.Drawing.Point(568, 56)
        Me.cmbPODTermofIllustration.Name = "cmbPODTermofIllustration"
        Me.cmbPODTermofIllustration.Size = New System.Drawing.Size(58, 21)
        Me.cmbPODTermofIllustration.TabIndex = 7
        '
        'cmbPODPaymentMode
        '
        Me.cmbPODPaymentMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODPaymentMode.Items.AddRange(New Object() {"Yearly", "Half-Yearly", "Monthly-ECS", "Monthly-Cash/Cheque", "Monthly-CC / PDC / DD"})
        Me.cmbPODPaymentMode.Location = New System.Drawing.Point(116, 54)
        Me.cmbPODPaymentMode.Name = "cmbPODPaymentMode"
        Me.cmbPODPaymentMode.Size = New System.Drawing.Size(126, 21)
        Me.cmbPODPaymentMode.TabIndex = 3
        '
        'lblPODTermofIllustration
        '
        Me.lblPODTermofIllustration.Location = New System.Drawing.Point(464, 56)
        Me.lblPODTermofIllustration.Name = "lblPODTermofIllustration"
        Me.lblPODTermofIllustration.Size = New System.Drawing.Size(98, 20)
        Me.lblPODTermofIllustration.TabIndex = 6
        Me.lblPODTermofIllustration.Text = "Term of Illustration"
        '
        'lblPODPaymentMode
        '
        Me.lblPODPaymentMode.Location = New System.Drawing.Point(6, 54)
        Me.lblPODPaymentMode.Name = "lblPODPaymentMode"
        Me.lblPODPaymentMode.Size = New System.Drawing.Size(106, 22)
        Me.lblPODPaymentMode.TabIndex = 2
        Me.lblPODPaymentMode.Text = "Premium Frequency"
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
        Me.lblInfo.Text = "OBTERO Talnerix Crisis Cover (T16)"
        Me.lblInfo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ChkNRI
        '
        Me.ChkNRI.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.ChkNRI.Enabled = False
        Me.ChkNRI.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkNRI.Location = New System.Drawing.Point(598, 392)
        Me.ChkNRI.Name = "ChkNRI"
        Me.ChkNRI.Size = New System.Drawing.Size(170, 15)
        Me.ChkNRI.TabIndex = 98
        Me.ChkNRI.Text = "PAN Declaration (for NRI’s)"
        '
        'CrisisCover
        '
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.GPCriC)
        Me.Name = "CrisisCover"
        Me.Size = New System.Drawing.Size(764, 412)
        Me.GPCriC.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
