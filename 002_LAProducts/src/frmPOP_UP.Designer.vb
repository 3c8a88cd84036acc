<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPOP_UP
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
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
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents rbYes As System.Windows.Forms.RadioButton
    Friend WithEvents rbNo As System.Windows.Forms.RadioButton
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents lblUlip2 As System.Windows.Forms.Label
    Friend WithEvents lblULIP1 As System.Windows.Forms.Label
    Friend WithEvents lblHealth2 As System.Windows.Forms.Label
    Friend WithEvents lblHealth1 As System.Windows.Forms.Label
    Friend WithEvents lblmsg As System.Windows.Forms.Label
    Friend WithEvents lblmsg2 As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmPOP_UP))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.lblHealth2 = New System.Windows.Forms.Label
        Me.lblHealth1 = New System.Windows.Forms.Label
        Me.lblmsg2 = New System.Windows.Forms.Label
        Me.lblUlip2 = New System.Windows.Forms.Label
        Me.btnOk = New System.Windows.Forms.Button
        Me.lblmsg = New System.Windows.Forms.Label
        Me.lblULIP1 = New System.Windows.Forms.Label
        Me.rbNo = New System.Windows.Forms.RadioButton
        Me.rbYes = New System.Windows.Forms.RadioButton
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.lblHealth2)
        Me.Panel1.Controls.Add(Me.lblHealth1)
        Me.Panel1.Controls.Add(Me.lblmsg2)
        Me.Panel1.Controls.Add(Me.lblUlip2)
        Me.Panel1.Controls.Add(Me.btnOk)
        Me.Panel1.Controls.Add(Me.lblmsg)
        Me.Panel1.Controls.Add(Me.lblULIP1)
        Me.Panel1.Controls.Add(Me.rbNo)
        Me.Panel1.Controls.Add(Me.rbYes)
        Me.Panel1.Controls.Add(Me.PictureBox2)
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Location = New System.Drawing.Point(2, 2)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(460, 240)
        Me.Panel1.TabIndex = 0
        '
        'lblHealth2
        '
        Me.lblHealth2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHealth2.Location = New System.Drawing.Point(240, 96)
        Me.lblHealth2.Name = "lblHealth2"
        Me.lblHealth2.Size = New System.Drawing.Size(88, 18)
        Me.lblHealth2.TabIndex = 8
        Me.lblHealth2.Text = "HEALTH PLAN"
        Me.lblHealth2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblHealth1
        '
        Me.lblHealth1.Location = New System.Drawing.Point(112, 96)
        Me.lblHealth1.Name = "lblHealth1"
        Me.lblHealth1.Size = New System.Drawing.Size(222, 18)
        Me.lblHealth1.TabIndex = 7
        Me.lblHealth1.Text = "Do you want an additional"
        Me.lblHealth1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblmsg2
        '
        Me.lblmsg2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblmsg2.Location = New System.Drawing.Point(18, 104)
        Me.lblmsg2.Name = "lblmsg2"
        Me.lblmsg2.Size = New System.Drawing.Size(88, 16)
        Me.lblmsg2.TabIndex = 6
        Me.lblmsg2.Text = "Northwind Life"
        Me.lblmsg2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblmsg2.Visible = False
        '
        'lblUlip2
        '
        Me.lblUlip2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUlip2.Location = New System.Drawing.Point(248, 72)
        Me.lblUlip2.Name = "lblUlip2"
        Me.lblUlip2.Size = New System.Drawing.Size(88, 18)
        Me.lblUlip2.TabIndex = 5
        Me.lblUlip2.Text = "HEALTH PLAN"
        Me.lblUlip2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnOk
        '
        Me.btnOk.BackColor = System.Drawing.Color.Gray
        Me.btnOk.Location = New System.Drawing.Point(176, 202)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(100, 28)
        Me.btnOk.TabIndex = 0
        Me.btnOk.Text = "OK"
        '
        'lblmsg
        '
        Me.lblmsg.Location = New System.Drawing.Point(18, 92)
        Me.lblmsg.Name = "lblmsg"
        Me.lblmsg.Size = New System.Drawing.Size(418, 52)
        Me.lblmsg.TabIndex = 2
        Me.lblmsg.Text = "A health plan ensures that you stay protected at the most critical junctures in li" & _
            "fe. Northwind Life    provides you with a wide array of products to cover you" & _
            "r different health needs. Choose a health policy that suits your requirements an" & _
            "d complete your financial planning now."
        Me.lblmsg.Visible = False
        '
        'lblULIP1
        '
        Me.lblULIP1.Location = New System.Drawing.Point(20, 72)
        Me.lblULIP1.Name = "lblULIP1"
        Me.lblULIP1.Size = New System.Drawing.Size(402, 18)
        Me.lblULIP1.TabIndex = 1
        Me.lblULIP1.Text = "Are you aware of the additional benefits that a HEALTH PLAN    brings?"
        Me.lblULIP1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'rbNo
        '
        Me.rbNo.Location = New System.Drawing.Point(40, 174)
        Me.rbNo.Name = "rbNo"
        Me.rbNo.Size = New System.Drawing.Size(384, 22)
        Me.rbNo.TabIndex = 4
        Me.rbNo.Text = "No"
        '
        'rbYes
        '
        Me.rbYes.Checked = True
        Me.rbYes.Location = New System.Drawing.Point(40, 150)
        Me.rbYes.Name = "rbYes"
        Me.rbYes.Size = New System.Drawing.Size(384, 20)
        Me.rbYes.TabIndex = 3
        Me.rbYes.TabStop = True
        Me.rbYes.Text = "Yes"
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(10, 10)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(196, 52)
        Me.PictureBox2.TabIndex = 2
        Me.PictureBox2.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(284, 6)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(166, 58)
        Me.PictureBox1.TabIndex = 1
        Me.PictureBox1.TabStop = False
        '
        'frmPOP_UP
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(462, 246)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "frmPOP_UP"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
