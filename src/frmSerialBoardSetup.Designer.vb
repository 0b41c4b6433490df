<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSerialBoardSetup
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.btn6 = New System.Windows.Forms.Button
        Me.btn12 = New System.Windows.Forms.Button
        Me.btn10 = New System.Windows.Forms.Button
        Me.btn11 = New System.Windows.Forms.Button
        Me.btn9 = New System.Windows.Forms.Button
        Me.btn8 = New System.Windows.Forms.Button
        Me.btn7 = New System.Windows.Forms.Button
        Me.btn5 = New System.Windows.Forms.Button
        Me.btn4 = New System.Windows.Forms.Button
        Me.btn3 = New System.Windows.Forms.Button
        Me.btn2 = New System.Windows.Forms.Button
        Me.btn1 = New System.Windows.Forms.Button
        Me.btnAutoConfig = New System.Windows.Forms.Button
        Me.btnExit = New System.Windows.Forms.Button
        Me.chkSetMaster = New System.Windows.Forms.CheckBox
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btn6)
        Me.GroupBox1.Controls.Add(Me.btn12)
        Me.GroupBox1.Controls.Add(Me.btn10)
        Me.GroupBox1.Controls.Add(Me.btn11)
        Me.GroupBox1.Controls.Add(Me.btn9)
        Me.GroupBox1.Controls.Add(Me.btn8)
        Me.GroupBox1.Controls.Add(Me.btn7)
        Me.GroupBox1.Controls.Add(Me.btn5)
        Me.GroupBox1.Controls.Add(Me.btn4)
        Me.GroupBox1.Controls.Add(Me.btn3)
        Me.GroupBox1.Controls.Add(Me.btn2)
        Me.GroupBox1.Controls.Add(Me.btn1)
        Me.GroupBox1.Location = New System.Drawing.Point(192, 2)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(137, 29)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Serial Port"
        Me.GroupBox1.Visible = False
        '
        'btn6
        '
        Me.btn6.Enabled = False
        Me.btn6.Location = New System.Drawing.Point(181, 96)
        Me.btn6.Name = "btn6"
        Me.btn6.Size = New System.Drawing.Size(150, 70)
        Me.btn6.TabIndex = 5
        Me.btn6.Text = "N/A"
        Me.btn6.UseVisualStyleBackColor = True
        '
        'btn12
        '
        Me.btn12.Enabled = False
        Me.btn12.Location = New System.Drawing.Point(337, 248)
        Me.btn12.Name = "btn12"
        Me.btn12.Size = New System.Drawing.Size(150, 70)
        Me.btn12.TabIndex = 10
        Me.btn12.Text = "N/A"
        Me.btn12.UseVisualStyleBackColor = True
        '
        'btn10
        '
        Me.btn10.Enabled = False
        Me.btn10.Location = New System.Drawing.Point(337, 96)
        Me.btn10.Name = "btn10"
        Me.btn10.Size = New System.Drawing.Size(150, 70)
        Me.btn10.TabIndex = 9
        Me.btn10.Text = "N/A"
        Me.btn10.UseVisualStyleBackColor = True
        '
        'btn11
        '
        Me.btn11.Enabled = False
        Me.btn11.Location = New System.Drawing.Point(337, 172)
        Me.btn11.Name = "btn11"
        Me.btn11.Size = New System.Drawing.Size(150, 70)
        Me.btn11.TabIndex = 8
        Me.btn11.Text = "N/A"
        Me.btn11.UseVisualStyleBackColor = True
        '
        'btn9
        '
        Me.btn9.Enabled = False
        Me.btn9.Location = New System.Drawing.Point(337, 20)
        Me.btn9.Name = "btn9"
        Me.btn9.Size = New System.Drawing.Size(150, 70)
        Me.btn9.TabIndex = 7
        Me.btn9.Text = "N/A"
        Me.btn9.UseVisualStyleBackColor = True
        '
        'btn8
        '
        Me.btn8.Enabled = False
        Me.btn8.Location = New System.Drawing.Point(181, 248)
        Me.btn8.Name = "btn8"
        Me.btn8.Size = New System.Drawing.Size(150, 70)
        Me.btn8.TabIndex = 6
        Me.btn8.Text = "N/A"
        Me.btn8.UseVisualStyleBackColor = True
        '
        'btn7
        '
        Me.btn7.Enabled = False
        Me.btn7.Location = New System.Drawing.Point(181, 172)
        Me.btn7.Name = "btn7"
        Me.btn7.Size = New System.Drawing.Size(150, 70)
        Me.btn7.TabIndex = 5
        Me.btn7.Text = "N/A"
        Me.btn7.UseVisualStyleBackColor = True
        '
        'btn5
        '
        Me.btn5.Enabled = False
        Me.btn5.Location = New System.Drawing.Point(181, 20)
        Me.btn5.Name = "btn5"
        Me.btn5.Size = New System.Drawing.Size(150, 70)
        Me.btn5.TabIndex = 4
        Me.btn5.Text = "N/A"
        Me.btn5.UseVisualStyleBackColor = True
        '
        'btn4
        '
        Me.btn4.Enabled = False
        Me.btn4.Location = New System.Drawing.Point(25, 248)
        Me.btn4.Name = "btn4"
        Me.btn4.Size = New System.Drawing.Size(150, 70)
        Me.btn4.TabIndex = 3
        Me.btn4.Text = "N/A"
        Me.btn4.UseVisualStyleBackColor = True
        '
        'btn3
        '
        Me.btn3.Enabled = False
        Me.btn3.Location = New System.Drawing.Point(25, 172)
        Me.btn3.Name = "btn3"
        Me.btn3.Size = New System.Drawing.Size(150, 70)
        Me.btn3.TabIndex = 2
        Me.btn3.Text = "N/A"
        Me.btn3.UseVisualStyleBackColor = True
        '
        'btn2
        '
        Me.btn2.Enabled = False
        Me.btn2.Location = New System.Drawing.Point(25, 96)
        Me.btn2.Name = "btn2"
        Me.btn2.Size = New System.Drawing.Size(150, 70)
        Me.btn2.TabIndex = 1
        Me.btn2.Text = "N/A"
        Me.btn2.UseVisualStyleBackColor = True
        '
        'btn1
        '
        Me.btn1.Enabled = False
        Me.btn1.Location = New System.Drawing.Point(15, 0)
        Me.btn1.Name = "btn1"
        Me.btn1.Size = New System.Drawing.Size(150, 70)
        Me.btn1.TabIndex = 0
        Me.btn1.Text = "N/A"
        Me.btn1.UseVisualStyleBackColor = True
        '
        'btnAutoConfig
        '
        Me.btnAutoConfig.Location = New System.Drawing.Point(12, 37)
        Me.btnAutoConfig.Name = "btnAutoConfig"
        Me.btnAutoConfig.Size = New System.Drawing.Size(150, 70)
        Me.btnAutoConfig.TabIndex = 11
        Me.btnAutoConfig.Text = "Auto Config"
        Me.btnAutoConfig.UseVisualStyleBackColor = True
        '
        'btnExit
        '
        Me.btnExit.Location = New System.Drawing.Point(168, 38)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(150, 70)
        Me.btnExit.TabIndex = 12
        Me.btnExit.Text = "Close"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'chkSetMaster
        '
        Me.chkSetMaster.AutoSize = True
        Me.chkSetMaster.Checked = True
        Me.chkSetMaster.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSetMaster.Location = New System.Drawing.Point(14, 14)
        Me.chkSetMaster.Name = "chkSetMaster"
        Me.chkSetMaster.Size = New System.Drawing.Size(77, 17)
        Me.chkSetMaster.TabIndex = 13
        Me.chkSetMaster.Text = "Set Master"
        Me.chkSetMaster.UseVisualStyleBackColor = True
        '
        'frmSerialBoardSetup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(332, 119)
        Me.ControlBox = False
        Me.Controls.Add(Me.chkSetMaster)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.btnAutoConfig)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "frmSerialBoardSetup"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Serial Board Setup"
        Me.TopMost = True
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btn5 As System.Windows.Forms.Button
    Friend WithEvents btn4 As System.Windows.Forms.Button
    Friend WithEvents btn3 As System.Windows.Forms.Button
    Friend WithEvents btn2 As System.Windows.Forms.Button
    Friend WithEvents btn1 As System.Windows.Forms.Button
    Friend WithEvents btn6 As System.Windows.Forms.Button
    Friend WithEvents btn12 As System.Windows.Forms.Button
    Friend WithEvents btn10 As System.Windows.Forms.Button
    Friend WithEvents btn11 As System.Windows.Forms.Button
    Friend WithEvents btn9 As System.Windows.Forms.Button
    Friend WithEvents btn8 As System.Windows.Forms.Button
    Friend WithEvents btn7 As System.Windows.Forms.Button
    Friend WithEvents btnAutoConfig As System.Windows.Forms.Button
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents chkSetMaster As System.Windows.Forms.CheckBox
End Class
