Partial Class frmMail
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents lblFrom As System.Windows.Forms.Label
    Friend WithEvents txtFrom As System.Windows.Forms.TextBox
    Friend WithEvents lblTo As System.Windows.Forms.Label
    Friend WithEvents txtTo As System.Windows.Forms.TextBox
    Friend WithEvents lblCC As System.Windows.Forms.Label
    Friend WithEvents txtCC As System.Windows.Forms.TextBox
    Friend WithEvents lblBody As System.Windows.Forms.Label
    Friend WithEvents txtBody As System.Windows.Forms.TextBox
    Friend WithEvents txtAttach As System.Windows.Forms.TextBox
    Friend WithEvents lblAttach As System.Windows.Forms.Label
    Friend WithEvents btnSend As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents lblSub As System.Windows.Forms.Label
    Friend WithEvents txtSub As System.Windows.Forms.TextBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmMail))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.txtSub = New System.Windows.Forms.TextBox()
        Me.lblSub = New System.Windows.Forms.Label()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.txtBody = New System.Windows.Forms.TextBox()
        Me.txtAttach = New System.Windows.Forms.TextBox()
        Me.txtCC = New System.Windows.Forms.TextBox()
        Me.txtTo = New System.Windows.Forms.TextBox()
        Me.txtFrom = New System.Windows.Forms.TextBox()
        Me.lblBody = New System.Windows.Forms.Label()
        Me.lblAttach = New System.Windows.Forms.Label()
        Me.lblCC = New System.Windows.Forms.Label()
        Me.lblTo = New System.Windows.Forms.Label()
        Me.lblFrom = New System.Windows.Forms.Label()
        Me.btnSend = New System.Windows.Forms.Button()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.txtSub)
        Me.Panel1.Controls.Add(Me.lblSub)
        Me.Panel1.Controls.Add(Me.btnClose)
        Me.Panel1.Controls.Add(Me.txtBody)
        Me.Panel1.Controls.Add(Me.txtAttach)
        Me.Panel1.Controls.Add(Me.txtCC)
        Me.Panel1.Controls.Add(Me.txtTo)
        Me.Panel1.Controls.Add(Me.txtFrom)
        Me.Panel1.Controls.Add(Me.lblBody)
        Me.Panel1.Controls.Add(Me.lblAttach)
        Me.Panel1.Controls.Add(Me.lblCC)
        Me.Panel1.Controls.Add(Me.lblTo)
        Me.Panel1.Controls.Add(Me.lblFrom)
        Me.Panel1.Controls.Add(Me.btnSend)
        Me.Panel1.Controls.Add(Me.PictureBox2)
        Me.Panel1.Location = New System.Drawing.Point(2, 2)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(458, 394)
        Me.Panel1.TabIndex = 0
        '
        'txtSub
        '
        Me.txtSub.Location = New System.Drawing.Point(122, 164)
        Me.txtSub.Name = "txtSub"
        Me.txtSub.Size = New System.Drawing.Size(314, 20)
        Me.txtSub.TabIndex = 2
        Me.txtSub.Text = ""
        '
        'lblSub
        '
        Me.lblSub.Location = New System.Drawing.Point(16, 164)
        Me.lblSub.Name = "lblSub"
        Me.lblSub.Size = New System.Drawing.Size(88, 22)
        Me.lblSub.TabIndex = 14
        Me.lblSub.Text = "Subject"
        '
        'btnClose
        '
        Me.btnClose.BackColor = System.Drawing.Color.Gray
        Me.btnClose.Location = New System.Drawing.Point(236, 332)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(100, 28)
        Me.btnClose.TabIndex = 5
        Me.btnClose.Text = "Close"
        '
        'txtBody
        '
        Me.txtBody.Location = New System.Drawing.Point(122, 198)
        Me.txtBody.Multiline = True
        Me.txtBody.Name = "txtBody"
        Me.txtBody.Size = New System.Drawing.Size(314, 112)
        Me.txtBody.TabIndex = 3
        Me.txtBody.Text = ""
        '
        'txtAttach
        '
        Me.txtAttach.Location = New System.Drawing.Point(124, 50)
        Me.txtAttach.Name = "txtAttach"
        Me.txtAttach.Size = New System.Drawing.Size(314, 20)
        Me.txtAttach.TabIndex = 11
        Me.txtAttach.Text = ""
        Me.txtAttach.Visible = False
        '
        'txtCC
        '
        Me.txtCC.Location = New System.Drawing.Point(122, 128)
        Me.txtCC.Name = "txtCC"
        Me.txtCC.Size = New System.Drawing.Size(314, 20)
        Me.txtCC.TabIndex = 1
        Me.txtCC.Text = ""
        '
        'txtTo
        '
        Me.txtTo.Location = New System.Drawing.Point(122, 98)
        Me.txtTo.Name = "txtTo"
        Me.txtTo.Size = New System.Drawing.Size(314, 20)
        Me.txtTo.TabIndex = 0
        Me.txtTo.Text = ""
        '
        'txtFrom
        '
        Me.txtFrom.Location = New System.Drawing.Point(122, 68)
        Me.txtFrom.Name = "txtFrom"
        Me.txtFrom.Size = New System.Drawing.Size(314, 20)
        Me.txtFrom.TabIndex = 8
        Me.txtFrom.Text = ""
        Me.txtFrom.Visible = False
        '
        'lblBody
        '
        Me.lblBody.Location = New System.Drawing.Point(16, 202)
        Me.lblBody.Name = "lblBody"
        Me.lblBody.Size = New System.Drawing.Size(88, 22)
        Me.lblBody.TabIndex = 7
        Me.lblBody.Text = "Body"
        '
        'lblAttach
        '
        Me.lblAttach.Location = New System.Drawing.Point(18, 50)
        Me.lblAttach.Name = "lblAttach"
        Me.lblAttach.Size = New System.Drawing.Size(88, 22)
        Me.lblAttach.TabIndex = 6
        Me.lblAttach.Text = "Attachment"
        Me.lblAttach.Visible = False
        '
        'lblCC
        '
        Me.lblCC.Location = New System.Drawing.Point(16, 126)
        Me.lblCC.Name = "lblCC"
        Me.lblCC.Size = New System.Drawing.Size(88, 22)
        Me.lblCC.TabIndex = 5
        Me.lblCC.Text = "Cc"
        '
        'lblTo
        '
        Me.lblTo.Location = New System.Drawing.Point(16, 98)
        Me.lblTo.Name = "lblTo"
        Me.lblTo.Size = New System.Drawing.Size(88, 22)
        Me.lblTo.TabIndex = 4
        Me.lblTo.Text = "To"
        '
        'lblFrom
        '
        Me.lblFrom.Location = New System.Drawing.Point(16, 68)
        Me.lblFrom.Name = "lblFrom"
        Me.lblFrom.Size = New System.Drawing.Size(88, 22)
        Me.lblFrom.TabIndex = 3
        Me.lblFrom.Text = "From"
        Me.lblFrom.Visible = False
        '
        'btnSend
        '
        Me.btnSend.BackColor = System.Drawing.Color.Gray
        Me.btnSend.Location = New System.Drawing.Point(98, 332)
        Me.btnSend.Name = "btnSend"
        Me.btnSend.Size = New System.Drawing.Size(100, 28)
        Me.btnSend.TabIndex = 4
        Me.btnSend.Text = "SEND"
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(10, 6)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(196, 50)
        Me.PictureBox2.TabIndex = 2
        Me.PictureBox2.TabStop = False
        '
        'frmMail
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(462, 400)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "frmMail"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
