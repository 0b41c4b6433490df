<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAlarm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAlarm))
        Me.btnAlarm1 = New System.Windows.Forms.Button()
        Me.btnAlarm2 = New System.Windows.Forms.Button()
        Me.btnAlarm3 = New System.Windows.Forms.Button()
        Me.btnAlarm4 = New System.Windows.Forms.Button()
        Me.btnExit = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'btnAlarm1
        '
        Me.btnAlarm1.Location = New System.Drawing.Point(12, 12)
        Me.btnAlarm1.Name = "btnAlarm1"
        Me.btnAlarm1.Size = New System.Drawing.Size(159, 83)
        Me.btnAlarm1.TabIndex = 0
        Me.btnAlarm1.Text = "Button1"
        Me.btnAlarm1.UseVisualStyleBackColor = True
        '
        'btnAlarm2
        '
        Me.btnAlarm2.location = New System.Drawing.Point(177, 12)
        Me.btnAlarm2.Name = "btnAlarm2"
        Me.btnAlarm2.Size = New System.Drawing.Size(159, 83)
        Me.btnAlarm2.TabIndex = 1
        Me.btnAlarm2.Text = "Button2"
        Me.btnAlarm2.UseVisualStyleBackColor = True
        '
        'btnAlarm3
        '
        Me.btnAlarm3.Location = New System.Drawing.Point(12, 101)
        Me.btnAlarm3.Name = "btnAlarm3"
        Me.btnAlarm3.Size = New System.Drawing.Size(159, 83)
        Me.btnAlarm3.TabIndex = 2
        Me.btnAlarm3.Text = "Button3"
        Me.btnAlarm3.UseVisualStyleBackColor = True
        '
        'btnAlarm4
        '
        Me.btnAlarm4.Location = New System.Drawing.Point(177, 101)
        Me.btnAlarm4.Name = "btnAlarm4"
        Me.btnAlarm4.Size = New System.Drawing.Size(159, 83)
        Me.btnAlarm4.TabIndex = 3
        Me.btnAlarm4.Text = "Button4"
        Me.btnAlarm4.UseVisualStyleBackColor = True
        '
        'btnExit
        '
        Me.btnExit.Location = New System.Drawing.Point(12, 190)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(324, 83)
        Me.btnExit.TabIndex = 4
        Me.btnExit.Text = "Exit"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'frmAlarm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(350, 285)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.btnAlarm4)
        Me.Controls.Add(Me.btnAlarm3)
        Me.Controls.Add(Me.btnAlarm2)
        Me.Controls.Add(Me.btnAlarm1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmAlarm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Alarm"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnAlarm1 As System.Windows.Forms.Button
    Friend WithEvents btnAlarm2 As System.Windows.Forms.Button
    Friend WithEvents btnAlarm3 As System.Windows.Forms.Button
    Friend WithEvents btnAlarm4 As System.Windows.Forms.Button
    Friend WithEvents btnExit As System.Windows.Forms.Button
End Class
