<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTimeSheetEnter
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
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraExplorerBarGroup1 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup
        Dim UltraExplorerBarItem1 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
        Dim UltraExplorerBarItem2 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel
        Me.cmbEmployee = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel
        Me.dtDate = New System.Windows.Forms.DateTimePicker
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel
        Me.dtStart = New System.Windows.Forms.DateTimePicker
        Me.dtEnd = New System.Windows.Forms.DateTimePicker
        Me.UltraLabel4 = New Infragistics.Win.Misc.UltraLabel
        Me.chkBreak = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.dtBreakStart = New System.Windows.Forms.DateTimePicker
        Me.dtBreakEnd = New System.Windows.Forms.DateTimePicker
        Me.UltraLabel5 = New Infragistics.Win.Misc.UltraLabel
        Me.cmbJob = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.UltraLabel6 = New Infragistics.Win.Misc.UltraLabel
        Me.cmbAbsentType = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.UltraExplorerBar1 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.cmbEmployee, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBreak, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbJob, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbAbsentType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraExplorerBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.UltraLabel1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.cmbEmployee)
        Me.SplitContainer1.Panel1.Controls.Add(Me.UltraLabel2)
        Me.SplitContainer1.Panel1.Controls.Add(Me.dtDate)
        Me.SplitContainer1.Panel1.Controls.Add(Me.UltraLabel3)
        Me.SplitContainer1.Panel1.Controls.Add(Me.dtStart)
        Me.SplitContainer1.Panel1.Controls.Add(Me.dtEnd)
        Me.SplitContainer1.Panel1.Controls.Add(Me.UltraLabel4)
        Me.SplitContainer1.Panel1.Controls.Add(Me.chkBreak)
        Me.SplitContainer1.Panel1.Controls.Add(Me.dtBreakStart)
        Me.SplitContainer1.Panel1.Controls.Add(Me.dtBreakEnd)
        Me.SplitContainer1.Panel1.Controls.Add(Me.UltraLabel5)
        Me.SplitContainer1.Panel1.Controls.Add(Me.cmbJob)
        Me.SplitContainer1.Panel1.Controls.Add(Me.UltraLabel6)
        Me.SplitContainer1.Panel1.Controls.Add(Me.cmbAbsentType)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.UltraExplorerBar1)
        Me.SplitContainer1.Size = New System.Drawing.Size(770, 354)
        Me.SplitContainer1.SplitterDistance = 600
        Me.SplitContainer1.TabIndex = 0
        '
        'UltraLabel1
        '
        Me.UltraLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!)
        Me.UltraLabel1.Location = New System.Drawing.Point(12, 12)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(170, 45)
        Me.UltraLabel1.TabIndex = 1
        Me.UltraLabel1.Text = "Employee :"
        '
        'cmbEmployee
        '
        Appearance1.FontData.SizeInPoints = 20.25!
        Me.cmbEmployee.Appearance = Appearance1
        Me.cmbEmployee.CheckedListSettings.CheckStateMember = ""
        Me.cmbEmployee.Location = New System.Drawing.Point(188, 12)
        Me.cmbEmployee.Name = "cmbEmployee"
        Me.cmbEmployee.Size = New System.Drawing.Size(400, 45)
        Me.cmbEmployee.TabIndex = 2
        '
        'UltraLabel2
        '
        Me.UltraLabel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!)
        Me.UltraLabel2.Location = New System.Drawing.Point(12, 67)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(170, 45)
        Me.UltraLabel2.TabIndex = 3
        Me.UltraLabel2.Text = "Date :"
        '
        'dtDate
        '
        Me.dtDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!)
        Me.dtDate.CustomFormat = "dd/MM/yyyy"
        Me.dtDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtDate.Location = New System.Drawing.Point(188, 67)
        Me.dtDate.Name = "dtDate"
        Me.dtDate.Size = New System.Drawing.Size(240, 45)
        Me.dtDate.TabIndex = 4
        '
        'UltraLabel3
        '
        Me.UltraLabel3.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!)
        Me.UltraLabel3.Location = New System.Drawing.Point(12, 122)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(170, 45)
        Me.UltraLabel3.TabIndex = 5
        Me.UltraLabel3.Text = "Shift :"
        '
        'dtStart
        '
        Me.dtStart.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!)
        Me.dtStart.CustomFormat = "HH:mm"
        Me.dtStart.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtStart.ShowUpDown = True
        Me.dtStart.Location = New System.Drawing.Point(188, 122)
        Me.dtStart.Name = "dtStart"
        Me.dtStart.Size = New System.Drawing.Size(140, 45)
        Me.dtStart.TabIndex = 6
        '
        'dtEnd
        '
        Me.dtEnd.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!)
        Me.dtEnd.CustomFormat = "HH:mm"
        Me.dtEnd.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtEnd.ShowUpDown = True
        Me.dtEnd.Location = New System.Drawing.Point(334, 122)
        Me.dtEnd.Name = "dtEnd"
        Me.dtEnd.Size = New System.Drawing.Size(140, 45)
        Me.dtEnd.TabIndex = 7
        '
        'UltraLabel4
        '
        Me.UltraLabel4.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!)
        Me.UltraLabel4.Location = New System.Drawing.Point(12, 177)
        Me.UltraLabel4.Name = "UltraLabel4"
        Me.UltraLabel4.Size = New System.Drawing.Size(170, 45)
        Me.UltraLabel4.TabIndex = 8
        Me.UltraLabel4.Text = "Break :"
        '
        'chkBreak
        '
        Me.chkBreak.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!)
        Me.chkBreak.Location = New System.Drawing.Point(188, 177)
        Me.chkBreak.Name = "chkBreak"
        Me.chkBreak.Size = New System.Drawing.Size(30, 45)
        Me.chkBreak.TabIndex = 9
        '
        'dtBreakStart
        '
        Me.dtBreakStart.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!)
        Me.dtBreakStart.CustomFormat = "HH:mm"
        Me.dtBreakStart.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtBreakStart.ShowUpDown = True
        Me.dtBreakStart.Location = New System.Drawing.Point(224, 177)
        Me.dtBreakStart.Name = "dtBreakStart"
        Me.dtBreakStart.Size = New System.Drawing.Size(140, 45)
        Me.dtBreakStart.TabIndex = 10
        '
        'dtBreakEnd
        '
        Me.dtBreakEnd.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!)
        Me.dtBreakEnd.CustomFormat = "HH:mm"
        Me.dtBreakEnd.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtBreakEnd.ShowUpDown = True
        Me.dtBreakEnd.Location = New System.Drawing.Point(370, 177)
        Me.dtBreakEnd.Name = "dtBreakEnd"
        Me.dtBreakEnd.Size = New System.Drawing.Size(140, 45)
        Me.dtBreakEnd.TabIndex = 11
        '
        'UltraLabel5
        '
        Me.UltraLabel5.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!)
        Me.UltraLabel5.Location = New System.Drawing.Point(12, 232)
        Me.UltraLabel5.Name = "UltraLabel5"
        Me.UltraLabel5.Size = New System.Drawing.Size(170, 45)
        Me.UltraLabel5.TabIndex = 12
        Me.UltraLabel5.Text = "Job :"
        '
        'cmbJob
        '
        Appearance2.FontData.SizeInPoints = 20.25!
        Me.cmbJob.Appearance = Appearance2
        Me.cmbJob.CheckedListSettings.CheckStateMember = ""
        Me.cmbJob.Location = New System.Drawing.Point(188, 232)
        Me.cmbJob.Name = "cmbJob"
        Me.cmbJob.Size = New System.Drawing.Size(400, 45)
        Me.cmbJob.TabIndex = 13
        '
        'UltraLabel6
        '
        Me.UltraLabel6.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!)
        Me.UltraLabel6.Location = New System.Drawing.Point(12, 287)
        Me.UltraLabel6.Name = "UltraLabel6"
        Me.UltraLabel6.Size = New System.Drawing.Size(170, 45)
        Me.UltraLabel6.TabIndex = 14
        Me.UltraLabel6.Text = "Left Early :"
        '
        'cmbAbsentType
        '
        Appearance3.FontData.SizeInPoints = 20.25!
        Me.cmbAbsentType.Appearance = Appearance3
        Me.cmbAbsentType.CheckedListSettings.CheckStateMember = ""
        Me.cmbAbsentType.Location = New System.Drawing.Point(188, 287)
        Me.cmbAbsentType.Name = "cmbAbsentType"
        Me.cmbAbsentType.Size = New System.Drawing.Size(400, 45)
        Me.cmbAbsentType.TabIndex = 15
        '
        'UltraExplorerBar1
        '
        Me.UltraExplorerBar1.Dock = System.Windows.Forms.DockStyle.Fill
        UltraExplorerBarItem1.Key = "Save"
        UltraExplorerBarItem1.Text = "Save"
        UltraExplorerBarItem2.Key = "Cancel"
        UltraExplorerBarItem2.Text = "Cancel"
        UltraExplorerBarGroup1.Items.AddRange(New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem() {UltraExplorerBarItem1, UltraExplorerBarItem2})
        UltraExplorerBarGroup1.Key = "Time Sheet"
        UltraExplorerBarGroup1.Text = "Time Sheet"
        Me.UltraExplorerBar1.Groups.AddRange(New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup() {UltraExplorerBarGroup1})
        Me.UltraExplorerBar1.GroupSettings.Style = Infragistics.Win.UltraWinExplorerBar.GroupStyle.LargeImagesWithText
        Me.UltraExplorerBar1.Location = New System.Drawing.Point(0, 0)
        Me.UltraExplorerBar1.Name = "UltraExplorerBar1"
        Me.UltraExplorerBar1.Size = New System.Drawing.Size(166, 354)
        Me.UltraExplorerBar1.Style = Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarStyle.ExplorerBar
        Me.UltraExplorerBar1.TabIndex = 0
        '
        'frmTimeSheetEnter
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(770, 354)
        Me.Controls.Add(Me.SplitContainer1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTimeSheetEnter"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Time Sheet"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.cmbEmployee, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBreak, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbJob, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbAbsentType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraExplorerBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmbEmployee As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents dtDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents dtStart As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtEnd As System.Windows.Forms.DateTimePicker
    Friend WithEvents UltraLabel4 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents chkBreak As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents dtBreakStart As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtBreakEnd As System.Windows.Forms.DateTimePicker
    Friend WithEvents UltraLabel5 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmbJob As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents UltraLabel6 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmbAbsentType As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents UltraExplorerBar1 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar
End Class
