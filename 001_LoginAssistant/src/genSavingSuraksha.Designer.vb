<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class genSavingSuraksha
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
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.btnGenerateSSNGSV = New System.Windows.Forms.Button
        Me.lblStatusBar = New System.Windows.Forms.Label
        Me.lblErrorBar = New System.Windows.Forms.Label
        Me.btnStop = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'btnGenerateSSNGSV
        '
        Me.btnGenerateSSNGSV.Location = New System.Drawing.Point(54, 89)
        Me.btnGenerateSSNGSV.Name = "btnGenerateSSNGSV"
        Me.btnGenerateSSNGSV.Size = New System.Drawing.Size(132, 58)
        Me.btnGenerateSSNGSV.TabIndex = 0
        Me.btnGenerateSSNGSV.Text = "Generate Savings Suraksha NGSV"
        Me.btnGenerateSSNGSV.UseVisualStyleBackColor = True
        '
        'lblStatusBar
        '
        Me.lblStatusBar.AutoSize = True
        Me.lblStatusBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 26.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatusBar.Location = New System.Drawing.Point(128, 193)
        Me.lblStatusBar.Name = "lblStatusBar"
        Me.lblStatusBar.Size = New System.Drawing.Size(0, 39)
        Me.lblStatusBar.TabIndex = 1
        '
        'lblErrorBar
        '
        Me.lblErrorBar.AutoSize = True
        Me.lblErrorBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 26.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblErrorBar.Location = New System.Drawing.Point(233, 193)
        Me.lblErrorBar.Name = "lblErrorBar"
        Me.lblErrorBar.Size = New System.Drawing.Size(0, 39)
        Me.lblErrorBar.TabIndex = 1
        '
        'btnStop
        '
        Me.btnStop.Location = New System.Drawing.Point(240, 102)
        Me.btnStop.Name = "btnStop"
        Me.btnStop.Size = New System.Drawing.Size(75, 23)
        Me.btnStop.TabIndex = 2
        Me.btnStop.Text = "Stop"
        Me.btnStop.UseVisualStyleBackColor = True
        '
        'genSavingSuraksha
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(370, 326)
        Me.Controls.Add(Me.btnStop)
        Me.Controls.Add(Me.lblErrorBar)
        Me.Controls.Add(Me.lblStatusBar)
        Me.Controls.Add(Me.btnGenerateSSNGSV)
        Me.Name = "genSavingSuraksha"
        Me.Text = "genSavingSuraksha"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnGenerateSSNGSV As System.Windows.Forms.Button
    Friend WithEvents lblStatusBar As System.Windows.Forms.Label
    Friend WithEvents lblErrorBar As System.Windows.Forms.Label
    Friend WithEvents btnStop As System.Windows.Forms.Button

End Class
