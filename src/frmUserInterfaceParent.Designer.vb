<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUserInterfaceParent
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
        Me.components = New System.ComponentModel.Container
        Me.lblTime = New System.Windows.Forms.Label
        Me.btnClock = New System.Windows.Forms.Button
        Me.lblResult = New System.Windows.Forms.Label
        Me.btnEditTime = New System.Windows.Forms.Button
        Me.btnTransaction = New System.Windows.Forms.Button
        Me.btnAlarm = New System.Windows.Forms.Button
        Me.btnSerialConfig = New System.Windows.Forms.Button
        Me.btnSerialBoardSetup = New System.Windows.Forms.Button
        Me.tmrClock = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'lblTime
        '
        Me.lblTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 36.0!, System.Drawing.FontStyle.Bold)
        Me.lblTime.Location = New System.Drawing.Point(12, 9)
        Me.lblTime.Name = "lblTime"
        Me.lblTime.Size = New System.Drawing.Size(776, 70)
        Me.lblTime.TabIndex = 0
        Me.lblTime.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnClock
        '
        Me.btnClock.Font = New System.Drawing.Font("Microsoft Sans Serif", 36.0!, System.Drawing.FontStyle.Bold)
        Me.btnClock.Location = New System.Drawing.Point(200, 90)
        Me.btnClock.Name = "btnClock"
        Me.btnClock.Size = New System.Drawing.Size(400, 200)
        Me.btnClock.TabIndex = 1
        Me.btnClock.Text = "Clock"
        Me.btnClock.UseVisualStyleBackColor = True
        '
        'lblResult
        '
        Me.lblResult.Font = New System.Drawing.Font("Microsoft Sans Serif", 21.75!, System.Drawing.FontStyle.Bold)
        Me.lblResult.Location = New System.Drawing.Point(12, 300)
        Me.lblResult.Name = "lblResult"
        Me.lblResult.Size = New System.Drawing.Size(776, 110)
        Me.lblResult.TabIndex = 2
        Me.lblResult.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnEditTime
        '
        Me.btnEditTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.btnEditTime.Location = New System.Drawing.Point(12, 420)
        Me.btnEditTime.Name = "btnEditTime"
        Me.btnEditTime.Size = New System.Drawing.Size(148, 80)
        Me.btnEditTime.TabIndex = 3
        Me.btnEditTime.Text = "Edit Time"
        Me.btnEditTime.UseVisualStyleBackColor = True
        '
        'btnTransaction
        '
        Me.btnTransaction.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.btnTransaction.Location = New System.Drawing.Point(169, 420)
        Me.btnTransaction.Name = "btnTransaction"
        Me.btnTransaction.Size = New System.Drawing.Size(148, 80)
        Me.btnTransaction.TabIndex = 4
        Me.btnTransaction.Text = "Add Time"
        Me.btnTransaction.UseVisualStyleBackColor = True
        '
        'btnAlarm
        '
        Me.btnAlarm.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.btnAlarm.Location = New System.Drawing.Point(326, 420)
        Me.btnAlarm.Name = "btnAlarm"
        Me.btnAlarm.Size = New System.Drawing.Size(148, 80)
        Me.btnAlarm.TabIndex = 5
        Me.btnAlarm.Text = "Alarm"
        Me.btnAlarm.UseVisualStyleBackColor = True
        '
        'btnSerialConfig
        '
        Me.btnSerialConfig.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.btnSerialConfig.Location = New System.Drawing.Point(483, 420)
        Me.btnSerialConfig.Name = "btnSerialConfig"
        Me.btnSerialConfig.Size = New System.Drawing.Size(148, 80)
        Me.btnSerialConfig.TabIndex = 6
        Me.btnSerialConfig.Text = "Serial Config"
        Me.btnSerialConfig.UseVisualStyleBackColor = True
        '
        'btnSerialBoardSetup
        '
        Me.btnSerialBoardSetup.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.btnSerialBoardSetup.Location = New System.Drawing.Point(640, 420)
        Me.btnSerialBoardSetup.Name = "btnSerialBoardSetup"
        Me.btnSerialBoardSetup.Size = New System.Drawing.Size(148, 80)
        Me.btnSerialBoardSetup.TabIndex = 7
        Me.btnSerialBoardSetup.Text = "Serial Board Setup"
        Me.btnSerialBoardSetup.UseVisualStyleBackColor = True
        '
        'tmrClock
        '
        Me.tmrClock.Interval = 1000
        '
        'frmUserInterfaceParent
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 512)
        Me.Controls.Add(Me.lblTime)
        Me.Controls.Add(Me.btnClock)
        Me.Controls.Add(Me.lblResult)
        Me.Controls.Add(Me.btnEditTime)
        Me.Controls.Add(Me.btnTransaction)
        Me.Controls.Add(Me.btnAlarm)
        Me.Controls.Add(Me.btnSerialConfig)
        Me.Controls.Add(Me.btnSerialBoardSetup)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmUserInterfaceParent"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Time and Attendance"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblTime As System.Windows.Forms.Label
    Friend WithEvents btnClock As System.Windows.Forms.Button
    Friend WithEvents lblResult As System.Windows.Forms.Label
    Friend WithEvents btnEditTime As System.Windows.Forms.Button
    Friend WithEvents btnTransaction As System.Windows.Forms.Button
    Friend WithEvents btnAlarm As System.Windows.Forms.Button
    Friend WithEvents btnSerialConfig As System.Windows.Forms.Button
    Friend WithEvents btnSerialBoardSetup As System.Windows.Forms.Button
    Friend WithEvents tmrClock As System.Windows.Forms.Timer
End Class
