Partial Class FrmMain
    Inherits System.Windows.Forms.Form

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents btnUpdatePatch As System.Windows.Forms.Button
    Friend WithEvents cmbProduct As System.Windows.Forms.ComboBox
    Friend WithEvents lblInfo1 As System.Windows.Forms.Label
    Friend WithEvents btnRetrieve As System.Windows.Forms.Button
    Friend WithEvents txtApplicationNumber As System.Windows.Forms.TextBox
    Friend WithEvents picLA As System.Windows.Forms.PictureBox
    Friend WithEvents lblExpiry As System.Windows.Forms.Label
    Friend WithEvents lblMSG1 As System.Windows.Forms.Label
    Friend WithEvents lblEBI As System.Windows.Forms.Label
    Friend WithEvents lblInsta As System.Windows.Forms.Label
    Friend WithEvents lblLA As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel3 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel4 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel5 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel6 As System.Windows.Forms.LinkLabel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents picLogo As System.Windows.Forms.PictureBox
    Friend WithEvents LinkLabel7 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel8 As System.Windows.Forms.LinkLabel
    Friend WithEvents btnAPC As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cmbCombo As System.Windows.Forms.ComboBox
    Friend WithEvents LinkLabel9 As System.Windows.Forms.LinkLabel
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmMain))
        Me.cmbProduct = New System.Windows.Forms.ComboBox
        Me.lblInfo1 = New System.Windows.Forms.Label
        Me.txtApplicationNumber = New System.Windows.Forms.TextBox
        Me.btnRetrieve = New System.Windows.Forms.Button
        Me.picLA = New System.Windows.Forms.PictureBox
        Me.lblExpiry = New System.Windows.Forms.Label
        Me.lblMSG1 = New System.Windows.Forms.Label
        Me.lblEBI = New System.Windows.Forms.Label
        Me.lblInsta = New System.Windows.Forms.Label
        Me.lblLA = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel
        Me.LinkLabel3 = New System.Windows.Forms.LinkLabel
        Me.LinkLabel4 = New System.Windows.Forms.LinkLabel
        Me.LinkLabel5 = New System.Windows.Forms.LinkLabel
        Me.LinkLabel6 = New System.Windows.Forms.LinkLabel
        Me.Label6 = New System.Windows.Forms.Label
        Me.picLogo = New System.Windows.Forms.PictureBox
        Me.LinkLabel7 = New System.Windows.Forms.LinkLabel
        Me.LinkLabel8 = New System.Windows.Forms.LinkLabel
        Me.btnAPC = New System.Windows.Forms.Button
        Me.cmbCombo = New System.Windows.Forms.ComboBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.LinkLabel9 = New System.Windows.Forms.LinkLabel
        Me.btnUpdatePatch = New System.Windows.Forms.Button
        CType(Me.picLA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmbProduct
        '
        Me.cmbProduct.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbProduct.Location = New System.Drawing.Point(10, 128)
        Me.cmbProduct.Name = "cmbProduct"
        Me.cmbProduct.Size = New System.Drawing.Size(256, 21)
        Me.cmbProduct.TabIndex = 0
        '
        'lblInfo1
        '
        Me.lblInfo1.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(23, Byte), Integer))
        Me.lblInfo1.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfo1.ForeColor = System.Drawing.Color.White
        Me.lblInfo1.Location = New System.Drawing.Point(8, 88)
        Me.lblInfo1.Name = "lblInfo1"
        Me.lblInfo1.Size = New System.Drawing.Size(784, 24)
        Me.lblInfo1.TabIndex = 3
        Me.lblInfo1.Text = "Electronic Benefit Illustration / InstaQuote / Login Assistant"
        Me.lblInfo1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtApplicationNumber
        '
        Me.txtApplicationNumber.Location = New System.Drawing.Point(294, 128)
        Me.txtApplicationNumber.MaxLength = 15
        Me.txtApplicationNumber.Name = "txtApplicationNumber"
        Me.txtApplicationNumber.Size = New System.Drawing.Size(168, 20)
        Me.txtApplicationNumber.TabIndex = 11
        '
        'btnRetrieve
        '
        Me.btnRetrieve.BackColor = System.Drawing.Color.DarkGray
        Me.btnRetrieve.Location = New System.Drawing.Point(474, 128)
        Me.btnRetrieve.Name = "btnRetrieve"
        Me.btnRetrieve.Size = New System.Drawing.Size(318, 22)
        Me.btnRetrieve.TabIndex = 12
        Me.btnRetrieve.Text = "Retrieve Data By Application Form Number"
        Me.btnRetrieve.UseVisualStyleBackColor = False
        '
        'picLA
        '
        Me.picLA.Image = CType(resources.GetObject("picLA.Image"), System.Drawing.Image)
        Me.picLA.Location = New System.Drawing.Point(20, 28)
        Me.picLA.Name = "picLA"
        Me.picLA.Size = New System.Drawing.Size(256, 32)
        Me.picLA.TabIndex = 13
        Me.picLA.TabStop = False
        '
        'lblExpiry
        '
        Me.lblExpiry.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExpiry.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblExpiry.Location = New System.Drawing.Point(8, 462)
        Me.lblExpiry.Name = "lblExpiry"
        Me.lblExpiry.Size = New System.Drawing.Size(780, 38)
        Me.lblExpiry.TabIndex = 14
        '
        'lblMSG1
        '
        Me.lblMSG1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMSG1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMSG1.Location = New System.Drawing.Point(8, 422)
        Me.lblMSG1.Name = "lblMSG1"
        Me.lblMSG1.Size = New System.Drawing.Size(780, 34)
        Me.lblMSG1.TabIndex = 15
        '
        'lblEBI
        '
        Me.lblEBI.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEBI.ForeColor = System.Drawing.Color.Navy
        Me.lblEBI.Location = New System.Drawing.Point(8, 202)
        Me.lblEBI.Name = "lblEBI"
        Me.lblEBI.Size = New System.Drawing.Size(782, 18)
        Me.lblEBI.TabIndex = 17
        Me.lblEBI.Text = """Electronic Benefit Illustrations"", which is meant for Customers to see how thei" & _
            "r investment moves over a period of time."
        '
        'lblInsta
        '
        Me.lblInsta.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInsta.ForeColor = System.Drawing.Color.Navy
        Me.lblInsta.Location = New System.Drawing.Point(8, 272)
        Me.lblInsta.Name = "lblInsta"
        Me.lblInsta.Size = New System.Drawing.Size(782, 18)
        Me.lblInsta.TabIndex = 18
        Me.lblInsta.Text = "To be used to generate premium quotation for sales purpose."
        '
        'lblLA
        '
        Me.lblLA.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLA.ForeColor = System.Drawing.Color.Navy
        Me.lblLA.Location = New System.Drawing.Point(8, 322)
        Me.lblLA.Name = "lblLA"
        Me.lblLA.Size = New System.Drawing.Size(354, 18)
        Me.lblLA.TabIndex = 19
        Me.lblLA.Text = "To be used to generate Login Assistant decision sheet."
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Navy
        Me.Label1.Location = New System.Drawing.Point(8, 182)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(60, 18)
        Me.Label1.TabIndex = 20
        Me.Label1.Text = "E B I "
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Navy
        Me.Label2.Location = New System.Drawing.Point(8, 246)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(118, 18)
        Me.Label2.TabIndex = 21
        Me.Label2.Text = "Instaquote"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Navy
        Me.Label3.Location = New System.Drawing.Point(8, 322)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(146, 22)
        Me.Label3.TabIndex = 22
        Me.Label3.Text = "Login Assistant"
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Navy
        Me.Label4.Location = New System.Drawing.Point(8, 366)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(428, 20)
        Me.Label4.TabIndex = 23
        Me.Label4.Text = "Only Accepted cases from Login Assistant are eligible for logins. "
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Navy
        Me.Label5.Location = New System.Drawing.Point(8, 222)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(782, 20)
        Me.Label5.TabIndex = 24
        Me.Label5.Text = "Customer Signed BI is mandatory for login of ULIP applications."
        '
        'LinkLabel1
        '
        Me.LinkLabel1.Location = New System.Drawing.Point(8, 504)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(366, 16)
        Me.LinkLabel1.TabIndex = 25
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Tag = "1"
        Me.LinkLabel1.Text = "Intranet-->Bottom Link Bar-->Patch for Login Assistant"
        '
        'LinkLabel2
        '
        Me.LinkLabel2.Location = New System.Drawing.Point(384, 504)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.Size = New System.Drawing.Size(402, 16)
        Me.LinkLabel2.TabIndex = 26
        Me.LinkLabel2.TabStop = True
        Me.LinkLabel2.Tag = "2"
        Me.LinkLabel2.Text = "www.universe.iciciprulife.com --> Bottom Link Bar --> Patch for Login Assistant"
        '
        'LinkLabel3
        '
        Me.LinkLabel3.Location = New System.Drawing.Point(384, 524)
        Me.LinkLabel3.Name = "LinkLabel3"
        Me.LinkLabel3.Size = New System.Drawing.Size(402, 16)
        Me.LinkLabel3.TabIndex = 28
        Me.LinkLabel3.TabStop = True
        Me.LinkLabel3.Tag = "4"
        Me.LinkLabel3.Text = "www.iciciprupartner.com --> Bottom link on sign-up page"
        '
        'LinkLabel4
        '
        Me.LinkLabel4.Location = New System.Drawing.Point(8, 524)
        Me.LinkLabel4.Name = "LinkLabel4"
        Me.LinkLabel4.Size = New System.Drawing.Size(366, 16)
        Me.LinkLabel4.TabIndex = 27
        Me.LinkLabel4.TabStop = True
        Me.LinkLabel4.Tag = "3"
        Me.LinkLabel4.Text = "www.icicipruspoke.com --> Bottom link on sign-up page"
        '
        'LinkLabel5
        '
        Me.LinkLabel5.Location = New System.Drawing.Point(384, 544)
        Me.LinkLabel5.Name = "LinkLabel5"
        Me.LinkLabel5.Size = New System.Drawing.Size(402, 16)
        Me.LinkLabel5.TabIndex = 30
        Me.LinkLabel5.TabStop = True
        Me.LinkLabel5.Tag = "6"
        Me.LinkLabel5.Text = "www.icicireferral.com --> Bottom link on sign-up page"
        '
        'LinkLabel6
        '
        Me.LinkLabel6.Location = New System.Drawing.Point(8, 544)
        Me.LinkLabel6.Name = "LinkLabel6"
        Me.LinkLabel6.Size = New System.Drawing.Size(366, 16)
        Me.LinkLabel6.TabIndex = 29
        Me.LinkLabel6.TabStop = True
        Me.LinkLabel6.Tag = "5"
        Me.LinkLabel6.Text = "www.iciciprulife.com --> Partner Login --> Tools --> Download EBI"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.White
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(10, 442)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(364, 18)
        Me.Label6.TabIndex = 31
        Me.Label6.Text = "Patch can be downloaded from the following locations"
        '
        'picLogo
        '
        Me.picLogo.BackColor = System.Drawing.Color.White
        Me.picLogo.Image = CType(resources.GetObject("picLogo.Image"), System.Drawing.Image)
        Me.picLogo.Location = New System.Drawing.Point(582, 18)
        Me.picLogo.Name = "picLogo"
        Me.picLogo.Size = New System.Drawing.Size(194, 48)
        Me.picLogo.TabIndex = 2
        Me.picLogo.TabStop = False
        '
        'LinkLabel7
        '
        Me.LinkLabel7.Location = New System.Drawing.Point(8, 564)
        Me.LinkLabel7.Name = "LinkLabel7"
        Me.LinkLabel7.Size = New System.Drawing.Size(366, 16)
        Me.LinkLabel7.TabIndex = 32
        Me.LinkLabel7.TabStop = True
        Me.LinkLabel7.Tag = "7"
        Me.LinkLabel7.Text = "Click Here To Access Online Login Assistant through INTRANET"
        '
        'LinkLabel8
        '
        Me.LinkLabel8.Location = New System.Drawing.Point(384, 564)
        Me.LinkLabel8.Name = "LinkLabel8"
        Me.LinkLabel8.Size = New System.Drawing.Size(402, 16)
        Me.LinkLabel8.TabIndex = 33
        Me.LinkLabel8.TabStop = True
        Me.LinkLabel8.Tag = "8"
        Me.LinkLabel8.Text = "Click Here To Access Online Login Assistant through INTERNET"
        '
        'btnAPC
        '
        Me.btnAPC.BackColor = System.Drawing.Color.DarkGray
        Me.btnAPC.Enabled = False
        Me.btnAPC.Location = New System.Drawing.Point(86, 178)
        Me.btnAPC.Name = "btnAPC"
        Me.btnAPC.Size = New System.Drawing.Size(196, 22)
        Me.btnAPC.TabIndex = 34
        Me.btnAPC.Text = "Adavance Premium Payment"
        Me.btnAPC.UseVisualStyleBackColor = False
        Me.btnAPC.Visible = False
        '
        'cmbCombo
        '
        Me.cmbCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCombo.Items.AddRange(New Object() {"----- Select iSolutions ----------", "OBTERO Prudential Retirement Income Solution", "OBTERO Prudential Retirement Benefit Solution", "OBTERO Prudential Crorepati Solution", "OBTERO Prudential Retirement Income Solution II", "OBTERO Prudential Elite Retirement Solution", "OBTERO Prudential Systematic Retirement Solution", "OBTERO Prudential Systematic Income Solution", "OBTERO Prudential Lakhpati Solution", "OBTERO Prudential Shubh Vivah Solution"})
        Me.cmbCombo.Location = New System.Drawing.Point(98, 386)
        Me.cmbCombo.Name = "cmbCombo"
        Me.cmbCombo.Size = New System.Drawing.Size(316, 21)
        Me.cmbCombo.TabIndex = 35
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Navy
        Me.Label7.Location = New System.Drawing.Point(12, 386)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(72, 18)
        Me.Label7.TabIndex = 36
        Me.Label7.Text = "iSolutions"
        '
        'LinkLabel9
        '
        Me.LinkLabel9.Location = New System.Drawing.Point(12, 160)
        Me.LinkLabel9.Name = "LinkLabel9"
        Me.LinkLabel9.Size = New System.Drawing.Size(366, 16)
        Me.LinkLabel9.TabIndex = 37
        Me.LinkLabel9.TabStop = True
        Me.LinkLabel9.Tag = "9"
        Me.LinkLabel9.Text = "Need Analysis"
        Me.LinkLabel9.Visible = False
        '
        'btnUpdatePatch
        '
        Me.btnUpdatePatch.Location = New System.Drawing.Point(505, 395)
        Me.btnUpdatePatch.Name = "btnUpdatePatch"
        Me.btnUpdatePatch.Size = New System.Drawing.Size(281, 70)
        Me.btnUpdatePatch.TabIndex = 38
        Me.btnUpdatePatch.Text = "Update Patch"
        Me.btnUpdatePatch.UseVisualStyleBackColor = True
        Me.btnUpdatePatch.Visible = False
        '
        'FrmMain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(802, 615)
        Me.Controls.Add(Me.btnUpdatePatch)
        Me.Controls.Add(Me.LinkLabel9)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.cmbCombo)
        Me.Controls.Add(Me.btnAPC)
        Me.Controls.Add(Me.LinkLabel8)
        Me.Controls.Add(Me.LinkLabel7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.LinkLabel5)
        Me.Controls.Add(Me.LinkLabel6)
        Me.Controls.Add(Me.LinkLabel3)
        Me.Controls.Add(Me.LinkLabel4)
        Me.Controls.Add(Me.LinkLabel2)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblLA)
        Me.Controls.Add(Me.lblInsta)
        Me.Controls.Add(Me.lblEBI)
        Me.Controls.Add(Me.lblMSG1)
        Me.Controls.Add(Me.lblExpiry)
        Me.Controls.Add(Me.picLA)
        Me.Controls.Add(Me.btnRetrieve)
        Me.Controls.Add(Me.txtApplicationNumber)
        Me.Controls.Add(Me.lblInfo1)
        Me.Controls.Add(Me.picLogo)
        Me.Controls.Add(Me.cmbProduct)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmMain"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.picLA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
