<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAPC
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents chkFRDRider4 As System.Windows.Forms.CheckBox
    Friend WithEvents chkFRDRider3 As System.Windows.Forms.CheckBox
    Friend WithEvents chkFRDRider2 As System.Windows.Forms.CheckBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents btnGenerateEBI As System.Windows.Forms.Button
    Friend WithEvents cmbPDYear As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPDMonth As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPDDay As System.Windows.Forms.ComboBox
    Friend WithEvents txtTodayDate As System.Windows.Forms.TextBox
    Friend WithEvents txtPolicyPrem As System.Windows.Forms.TextBox
    Friend WithEvents txtPolicyIntallment As System.Windows.Forms.TextBox
    Friend WithEvents txtXRT As System.Windows.Forms.TextBox
    Friend WithEvents txtTotalAmount As System.Windows.Forms.TextBox
    Friend WithEvents txtDiscountPer As System.Windows.Forms.TextBox
    Friend WithEvents txtPolicynumber As System.Windows.Forms.TextBox
    Friend WithEvents txtAppnumber As System.Windows.Forms.TextBox
    Friend WithEvents txtNumberIntallment_ADBR As System.Windows.Forms.TextBox
    Friend WithEvents txtNumberIntallment_IBR As System.Windows.Forms.TextBox
    Friend WithEvents txtNumberIntallment_CIr As System.Windows.Forms.TextBox
    Friend WithEvents txtPolicyIntallment_CIR As System.Windows.Forms.TextBox
    Friend WithEvents txtPolicyIntallment_IBR As System.Windows.Forms.TextBox
    Friend WithEvents txtPolicyIntallment_ADBR As System.Windows.Forms.TextBox
    Friend WithEvents BtnCancle As System.Windows.Forms.Button
    Friend WithEvents cmbProduct As System.Windows.Forms.ComboBox
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents picLogo As System.Windows.Forms.PictureBox
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents txtPolicyIntallment_ABR As System.Windows.Forms.TextBox
    Friend WithEvents txtNumberIntallment_ABR As System.Windows.Forms.TextBox
    Friend WithEvents chkFRDRider5 As System.Windows.Forms.CheckBox
    Friend WithEvents cmbSalesChannel As System.Windows.Forms.ComboBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents CMBOption As System.Windows.Forms.ComboBox
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmAPC))
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.cmbSalesChannel = New System.Windows.Forms.ComboBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.txtName = New System.Windows.Forms.TextBox
        Me.txtTodayDate = New System.Windows.Forms.TextBox
        Me.cmbProduct = New System.Windows.Forms.ComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.CMBOption = New System.Windows.Forms.ComboBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.cmbPDYear = New System.Windows.Forms.ComboBox
        Me.cmbPDMonth = New System.Windows.Forms.ComboBox
        Me.cmbPDDay = New System.Windows.Forms.ComboBox
        Me.txtDiscountPer = New System.Windows.Forms.TextBox
        Me.txtTotalAmount = New System.Windows.Forms.TextBox
        Me.txtXRT = New System.Windows.Forms.TextBox
        Me.txtPolicyIntallment = New System.Windows.Forms.TextBox
        Me.txtPolicyPrem = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.txtPolicyIntallment_ABR = New System.Windows.Forms.TextBox
        Me.txtNumberIntallment_ABR = New System.Windows.Forms.TextBox
        Me.chkFRDRider5 = New System.Windows.Forms.CheckBox
        Me.txtPolicyIntallment_ADBR = New System.Windows.Forms.TextBox
        Me.txtPolicyIntallment_IBR = New System.Windows.Forms.TextBox
        Me.txtPolicyIntallment_CIR = New System.Windows.Forms.TextBox
        Me.txtNumberIntallment_CIr = New System.Windows.Forms.TextBox
        Me.txtNumberIntallment_IBR = New System.Windows.Forms.TextBox
        Me.txtNumberIntallment_ADBR = New System.Windows.Forms.TextBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.chkFRDRider4 = New System.Windows.Forms.CheckBox
        Me.chkFRDRider3 = New System.Windows.Forms.CheckBox
        Me.chkFRDRider2 = New System.Windows.Forms.CheckBox
        Me.txtPolicynumber = New System.Windows.Forms.TextBox
        Me.txtAppnumber = New System.Windows.Forms.TextBox
        Me.btnGenerateEBI = New System.Windows.Forms.Button
        Me.BtnCancle = New System.Windows.Forms.Button
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.picLogo = New System.Windows.Forms.PictureBox
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(8, 40)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(136, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Base Policy number"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(8, 64)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(24, 14)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "OR"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(8, 88)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(168, 16)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Application form number"
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.cmbSalesChannel)
        Me.Panel1.Controls.Add(Me.Label18)
        Me.Panel1.Controls.Add(Me.txtName)
        Me.Panel1.Controls.Add(Me.txtTodayDate)
        Me.Panel1.Controls.Add(Me.cmbProduct)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Location = New System.Drawing.Point(8, 128)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(560, 112)
        Me.Panel1.TabIndex = 3
        '
        'cmbSalesChannel
        '
        Me.cmbSalesChannel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSalesChannel.Items.AddRange(New Object() {"Agency", "CA Broker & Others"})
        Me.cmbSalesChannel.Location = New System.Drawing.Point(160, 33)
        Me.cmbSalesChannel.Name = "cmbSalesChannel"
        Me.cmbSalesChannel.Size = New System.Drawing.Size(320, 21)
        Me.cmbSalesChannel.TabIndex = 11
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(15, 33)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(112, 23)
        Me.Label18.TabIndex = 10
        Me.Label18.Text = "Sales Channel"
        '
        'txtName
        '
        Me.txtName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtName.Location = New System.Drawing.Point(160, 87)
        Me.txtName.MaxLength = 100
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(312, 20)
        Me.txtName.TabIndex = 9
        Me.txtName.Text = "John Doe"
        '
        'txtTodayDate
        '
        Me.txtTodayDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtTodayDate.Enabled = False
        Me.txtTodayDate.Location = New System.Drawing.Point(160, 58)
        Me.txtTodayDate.MaxLength = 8
        Me.txtTodayDate.Name = "txtTodayDate"
        Me.txtTodayDate.Size = New System.Drawing.Size(144, 20)
        Me.txtTodayDate.TabIndex = 8
        Me.txtTodayDate.Text = ""
        '
        'cmbProduct
        '
        Me.cmbProduct.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbProduct.Location = New System.Drawing.Point(160, 4)
        Me.cmbProduct.Name = "cmbProduct"
        Me.cmbProduct.Size = New System.Drawing.Size(320, 21)
        Me.cmbProduct.TabIndex = 4
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(15, 4)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(112, 23)
        Me.Label6.TabIndex = 3
        Me.Label6.Text = "Product name"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(15, 58)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(112, 23)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "Todays date"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(15, 87)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(112, 23)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "Name "
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.CMBOption)
        Me.Panel2.Controls.Add(Me.Label19)
        Me.Panel2.Controls.Add(Me.Label16)
        Me.Panel2.Controls.Add(Me.Label17)
        Me.Panel2.Controls.Add(Me.cmbPDYear)
        Me.Panel2.Controls.Add(Me.cmbPDMonth)
        Me.Panel2.Controls.Add(Me.cmbPDDay)
        Me.Panel2.Controls.Add(Me.txtDiscountPer)
        Me.Panel2.Controls.Add(Me.txtTotalAmount)
        Me.Panel2.Controls.Add(Me.txtXRT)
        Me.Panel2.Controls.Add(Me.txtPolicyIntallment)
        Me.Panel2.Controls.Add(Me.txtPolicyPrem)
        Me.Panel2.Controls.Add(Me.Label13)
        Me.Panel2.Controls.Add(Me.Label12)
        Me.Panel2.Controls.Add(Me.Label11)
        Me.Panel2.Controls.Add(Me.Label10)
        Me.Panel2.Controls.Add(Me.Label9)
        Me.Panel2.Controls.Add(Me.Label8)
        Me.Panel2.Controls.Add(Me.Label7)
        Me.Panel2.Location = New System.Drawing.Point(8, 248)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(560, 216)
        Me.Panel2.TabIndex = 4
        '
        'CMBOption
        '
        Me.CMBOption.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMBOption.Items.AddRange(New Object() {" 7   Pay", "10  Pay"})
        Me.CMBOption.Location = New System.Drawing.Point(272, 58)
        Me.CMBOption.Name = "CMBOption"
        Me.CMBOption.Size = New System.Drawing.Size(264, 21)
        Me.CMBOption.TabIndex = 21
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(8, 64)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(256, 16)
        Me.Label19.TabIndex = 20
        Me.Label19.Text = "Payment Option"
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(8, 191)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(112, 16)
        Me.Label16.TabIndex = 19
        Me.Label16.Text = "Discount rate"
        Me.Label16.Visible = False
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(8, 167)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(112, 16)
        Me.Label17.TabIndex = 18
        Me.Label17.Text = "Total amount"
        '
        'cmbPDYear
        '
        Me.cmbPDYear.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPDYear.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cmbPDYear.Location = New System.Drawing.Point(432, 32)
        Me.cmbPDYear.Name = "cmbPDYear"
        Me.cmbPDYear.Size = New System.Drawing.Size(104, 21)
        Me.cmbPDYear.TabIndex = 4
        '
        'cmbPDMonth
        '
        Me.cmbPDMonth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPDMonth.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cmbPDMonth.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12"})
        Me.cmbPDMonth.Location = New System.Drawing.Point(352, 32)
        Me.cmbPDMonth.Name = "cmbPDMonth"
        Me.cmbPDMonth.Size = New System.Drawing.Size(72, 21)
        Me.cmbPDMonth.TabIndex = 3
        '
        'cmbPDDay
        '
        Me.cmbPDDay.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPDDay.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cmbPDDay.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30", "31"})
        Me.cmbPDDay.Location = New System.Drawing.Point(272, 32)
        Me.cmbPDDay.Name = "cmbPDDay"
        Me.cmbPDDay.Size = New System.Drawing.Size(72, 21)
        Me.cmbPDDay.TabIndex = 2
        '
        'txtDiscountPer
        '
        Me.txtDiscountPer.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDiscountPer.Enabled = False
        Me.txtDiscountPer.Location = New System.Drawing.Point(272, 187)
        Me.txtDiscountPer.MaxLength = 8
        Me.txtDiscountPer.Name = "txtDiscountPer"
        Me.txtDiscountPer.Size = New System.Drawing.Size(264, 20)
        Me.txtDiscountPer.TabIndex = 9
        Me.txtDiscountPer.Text = "8%"
        Me.txtDiscountPer.Visible = False
        '
        'txtTotalAmount
        '
        Me.txtTotalAmount.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtTotalAmount.Enabled = False
        Me.txtTotalAmount.Location = New System.Drawing.Point(272, 163)
        Me.txtTotalAmount.MaxLength = 8
        Me.txtTotalAmount.Name = "txtTotalAmount"
        Me.txtTotalAmount.Size = New System.Drawing.Size(264, 20)
        Me.txtTotalAmount.TabIndex = 8
        Me.txtTotalAmount.Text = ""
        '
        'txtXRT
        '
        Me.txtXRT.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtXRT.Location = New System.Drawing.Point(272, 139)
        Me.txtXRT.MaxLength = 8
        Me.txtXRT.Name = "txtXRT"
        Me.txtXRT.Size = New System.Drawing.Size(264, 20)
        Me.txtXRT.TabIndex = 7
        Me.txtXRT.Text = ""
        '
        'txtPolicyIntallment
        '
        Me.txtPolicyIntallment.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPolicyIntallment.Location = New System.Drawing.Point(272, 115)
        Me.txtPolicyIntallment.MaxLength = 8
        Me.txtPolicyIntallment.Name = "txtPolicyIntallment"
        Me.txtPolicyIntallment.Size = New System.Drawing.Size(264, 20)
        Me.txtPolicyIntallment.TabIndex = 6
        Me.txtPolicyIntallment.Text = ""
        '
        'txtPolicyPrem
        '
        Me.txtPolicyPrem.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPolicyPrem.Location = New System.Drawing.Point(272, 91)
        Me.txtPolicyPrem.MaxLength = 2
        Me.txtPolicyPrem.Name = "txtPolicyPrem"
        Me.txtPolicyPrem.ReadOnly = True
        Me.txtPolicyPrem.Size = New System.Drawing.Size(264, 20)
        Me.txtPolicyPrem.TabIndex = 5
        Me.txtPolicyPrem.Text = ""
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(-96, 179)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(112, 16)
        Me.Label13.TabIndex = 7
        Me.Label13.Text = "Discount rate"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(8, 147)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(176, 16)
        Me.Label12.TabIndex = 6
        Me.Label12.Text = "XRT premium installment amount"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(-96, 155)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(112, 16)
        Me.Label11.TabIndex = 5
        Me.Label11.Text = "Total amount"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(8, 115)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(152, 16)
        Me.Label10.TabIndex = 4
        Me.Label10.Text = "Premium installment amount"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(8, 91)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(256, 16)
        Me.Label9.TabIndex = 3
        Me.Label9.Text = "Number of future premium installments to be paid"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(8, 40)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(208, 16)
        Me.Label8.TabIndex = 2
        Me.Label8.Text = "Due date of next premium installment"
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(24, 11)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(496, 16)
        Me.Label7.TabIndex = 1
        Me.Label7.Text = "Base policy premium including XRT charges"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.txtPolicyIntallment_ABR)
        Me.Panel3.Controls.Add(Me.txtNumberIntallment_ABR)
        Me.Panel3.Controls.Add(Me.chkFRDRider5)
        Me.Panel3.Controls.Add(Me.txtPolicyIntallment_ADBR)
        Me.Panel3.Controls.Add(Me.txtPolicyIntallment_IBR)
        Me.Panel3.Controls.Add(Me.txtPolicyIntallment_CIR)
        Me.Panel3.Controls.Add(Me.txtNumberIntallment_CIr)
        Me.Panel3.Controls.Add(Me.txtNumberIntallment_IBR)
        Me.Panel3.Controls.Add(Me.txtNumberIntallment_ADBR)
        Me.Panel3.Controls.Add(Me.Label15)
        Me.Panel3.Controls.Add(Me.Label14)
        Me.Panel3.Controls.Add(Me.chkFRDRider4)
        Me.Panel3.Controls.Add(Me.chkFRDRider3)
        Me.Panel3.Controls.Add(Me.chkFRDRider2)
        Me.Panel3.Location = New System.Drawing.Point(8, 504)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(560, 143)
        Me.Panel3.TabIndex = 5
        Me.Panel3.Visible = False
        '
        'txtPolicyIntallment_ABR
        '
        Me.txtPolicyIntallment_ABR.Location = New System.Drawing.Point(376, 64)
        Me.txtPolicyIntallment_ABR.MaxLength = 8
        Me.txtPolicyIntallment_ABR.Name = "txtPolicyIntallment_ABR"
        Me.txtPolicyIntallment_ABR.Size = New System.Drawing.Size(144, 20)
        Me.txtPolicyIntallment_ABR.TabIndex = 135
        Me.txtPolicyIntallment_ABR.Text = ""
        '
        'txtNumberIntallment_ABR
        '
        Me.txtNumberIntallment_ABR.Location = New System.Drawing.Point(224, 64)
        Me.txtNumberIntallment_ABR.MaxLength = 2
        Me.txtNumberIntallment_ABR.Name = "txtNumberIntallment_ABR"
        Me.txtNumberIntallment_ABR.Size = New System.Drawing.Size(144, 20)
        Me.txtNumberIntallment_ABR.TabIndex = 134
        Me.txtNumberIntallment_ABR.Text = ""
        '
        'chkFRDRider5
        '
        Me.chkFRDRider5.Location = New System.Drawing.Point(8, 64)
        Me.chkFRDRider5.Name = "chkFRDRider5"
        Me.chkFRDRider5.Size = New System.Drawing.Size(144, 20)
        Me.chkFRDRider5.TabIndex = 133
        Me.chkFRDRider5.Text = " Accident Benefit Ride"
        '
        'txtPolicyIntallment_ADBR
        '
        Me.txtPolicyIntallment_ADBR.Location = New System.Drawing.Point(376, 40)
        Me.txtPolicyIntallment_ADBR.MaxLength = 8
        Me.txtPolicyIntallment_ADBR.Name = "txtPolicyIntallment_ADBR"
        Me.txtPolicyIntallment_ADBR.Size = New System.Drawing.Size(144, 20)
        Me.txtPolicyIntallment_ADBR.TabIndex = 12
        Me.txtPolicyIntallment_ADBR.Text = ""
        '
        'txtPolicyIntallment_IBR
        '
        Me.txtPolicyIntallment_IBR.Location = New System.Drawing.Point(376, 91)
        Me.txtPolicyIntallment_IBR.MaxLength = 8
        Me.txtPolicyIntallment_IBR.Name = "txtPolicyIntallment_IBR"
        Me.txtPolicyIntallment_IBR.Size = New System.Drawing.Size(144, 20)
        Me.txtPolicyIntallment_IBR.TabIndex = 15
        Me.txtPolicyIntallment_IBR.Text = ""
        '
        'txtPolicyIntallment_CIR
        '
        Me.txtPolicyIntallment_CIR.Location = New System.Drawing.Point(376, 116)
        Me.txtPolicyIntallment_CIR.MaxLength = 8
        Me.txtPolicyIntallment_CIR.Name = "txtPolicyIntallment_CIR"
        Me.txtPolicyIntallment_CIR.Size = New System.Drawing.Size(144, 20)
        Me.txtPolicyIntallment_CIR.TabIndex = 18
        Me.txtPolicyIntallment_CIR.Text = ""
        '
        'txtNumberIntallment_CIr
        '
        Me.txtNumberIntallment_CIr.Location = New System.Drawing.Point(224, 116)
        Me.txtNumberIntallment_CIr.MaxLength = 2
        Me.txtNumberIntallment_CIr.Name = "txtNumberIntallment_CIr"
        Me.txtNumberIntallment_CIr.Size = New System.Drawing.Size(144, 20)
        Me.txtNumberIntallment_CIr.TabIndex = 17
        Me.txtNumberIntallment_CIr.Text = ""
        '
        'txtNumberIntallment_IBR
        '
        Me.txtNumberIntallment_IBR.Location = New System.Drawing.Point(224, 91)
        Me.txtNumberIntallment_IBR.MaxLength = 2
        Me.txtNumberIntallment_IBR.Name = "txtNumberIntallment_IBR"
        Me.txtNumberIntallment_IBR.Size = New System.Drawing.Size(144, 20)
        Me.txtNumberIntallment_IBR.TabIndex = 14
        Me.txtNumberIntallment_IBR.Text = ""
        '
        'txtNumberIntallment_ADBR
        '
        Me.txtNumberIntallment_ADBR.Location = New System.Drawing.Point(224, 40)
        Me.txtNumberIntallment_ADBR.MaxLength = 2
        Me.txtNumberIntallment_ADBR.Name = "txtNumberIntallment_ADBR"
        Me.txtNumberIntallment_ADBR.Size = New System.Drawing.Size(144, 20)
        Me.txtNumberIntallment_ADBR.TabIndex = 11
        Me.txtNumberIntallment_ADBR.Text = ""
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(376, 8)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(152, 16)
        Me.Label15.TabIndex = 132
        Me.Label15.Text = "Premium instalment amount"
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(224, 8)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(144, 24)
        Me.Label14.TabIndex = 131
        Me.Label14.Text = "Number of future premium installments to be paid"
        '
        'chkFRDRider4
        '
        Me.chkFRDRider4.Location = New System.Drawing.Point(8, 116)
        Me.chkFRDRider4.Name = "chkFRDRider4"
        Me.chkFRDRider4.Size = New System.Drawing.Size(144, 20)
        Me.chkFRDRider4.TabIndex = 16
        Me.chkFRDRider4.Text = "Critical Illness Rider"
        '
        'chkFRDRider3
        '
        Me.chkFRDRider3.Location = New System.Drawing.Point(8, 91)
        Me.chkFRDRider3.Name = "chkFRDRider3"
        Me.chkFRDRider3.Size = New System.Drawing.Size(136, 20)
        Me.chkFRDRider3.TabIndex = 13
        Me.chkFRDRider3.Text = "Income Benefit Rider"
        '
        'chkFRDRider2
        '
        Me.chkFRDRider2.Location = New System.Drawing.Point(8, 40)
        Me.chkFRDRider2.Name = "chkFRDRider2"
        Me.chkFRDRider2.Size = New System.Drawing.Size(206, 20)
        Me.chkFRDRider2.TabIndex = 10
        Me.chkFRDRider2.Text = "Accident and Disability Benefit Rider"
        '
        'txtPolicynumber
        '
        Me.txtPolicynumber.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPolicynumber.Location = New System.Drawing.Point(174, 40)
        Me.txtPolicynumber.MaxLength = 8
        Me.txtPolicynumber.Name = "txtPolicynumber"
        Me.txtPolicynumber.Size = New System.Drawing.Size(144, 20)
        Me.txtPolicynumber.TabIndex = 0
        Me.txtPolicynumber.Text = ""
        '
        'txtAppnumber
        '
        Me.txtAppnumber.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtAppnumber.Location = New System.Drawing.Point(174, 88)
        Me.txtAppnumber.MaxLength = 14
        Me.txtAppnumber.Name = "txtAppnumber"
        Me.txtAppnumber.Size = New System.Drawing.Size(144, 20)
        Me.txtAppnumber.TabIndex = 1
        Me.txtAppnumber.Text = ""
        '
        'btnGenerateEBI
        '
        Me.btnGenerateEBI.BackColor = System.Drawing.Color.Gray
        Me.btnGenerateEBI.Location = New System.Drawing.Point(80, 468)
        Me.btnGenerateEBI.Name = "btnGenerateEBI"
        Me.btnGenerateEBI.Size = New System.Drawing.Size(180, 23)
        Me.btnGenerateEBI.TabIndex = 19
        Me.btnGenerateEBI.Text = "Generate EBI"
        '
        'BtnCancle
        '
        Me.BtnCancle.BackColor = System.Drawing.Color.Gray
        Me.BtnCancle.Location = New System.Drawing.Point(264, 468)
        Me.BtnCancle.Name = "BtnCancle"
        Me.BtnCancle.Size = New System.Drawing.Size(180, 23)
        Me.BtnCancle.TabIndex = 20
        Me.BtnCancle.Text = "Cancel"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(7, 7)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(246, 32)
        Me.PictureBox1.TabIndex = 43
        Me.PictureBox1.TabStop = False
        '
        'picLogo
        '
        Me.picLogo.Image = CType(resources.GetObject("picLogo.Image"), System.Drawing.Image)
        Me.picLogo.Location = New System.Drawing.Point(360, 0)
        Me.picLogo.Name = "picLogo"
        Me.picLogo.Size = New System.Drawing.Size(194, 32)
        Me.picLogo.TabIndex = 42
        Me.picLogo.TabStop = False
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'Panel4
        '
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.picLogo)
        Me.Panel4.Controls.Add(Me.PictureBox1)
        Me.Panel4.Controls.Add(Me.txtAppnumber)
        Me.Panel4.Controls.Add(Me.Label3)
        Me.Panel4.Controls.Add(Me.Label2)
        Me.Panel4.Controls.Add(Me.Label1)
        Me.Panel4.Controls.Add(Me.txtPolicynumber)
        Me.Panel4.Location = New System.Drawing.Point(8, 8)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(560, 112)
        Me.Panel4.TabIndex = 44
        '
        'frmAPC
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(576, 502)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.BtnCancle)
        Me.Controls.Add(Me.btnGenerateEBI)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.MaximizeBox = False
        Me.Name = "frmAPC"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Adavance Premium Payment"
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
