<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDigitalOutPutTimerAddEdit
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
        Dim UltraExplorerBarGroup1 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup
        Dim UltraExplorerBarItem1 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
        Dim UltraExplorerBarItem2 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel
        Me.dtOnTime = New System.Windows.Forms.DateTimePicker
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel
        Me.txtDuration = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.chkIsActive = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel
        Me.chkMon = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkTues = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkWed = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkThurs = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkFri = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkSat = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkSun = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.UltraExplorerBar1 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.txtDuration, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIsActive, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTues, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkWed, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkThurs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkFri, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSun, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.SplitContainer1.Panel1.Controls.Add(Me.dtOnTime)
        Me.SplitContainer1.Panel1.Controls.Add(Me.UltraLabel2)
        Me.SplitContainer1.Panel1.Controls.Add(Me.txtDuration)
        Me.SplitContainer1.Panel1.Controls.Add(Me.chkIsActive)
        Me.SplitContainer1.Panel1.Controls.Add(Me.UltraLabel3)
        Me.SplitContainer1.Panel1.Controls.Add(Me.chkMon)
        Me.SplitContainer1.Panel1.Controls.Add(Me.chkTues)
        Me.SplitContainer1.Panel1.Controls.Add(Me.chkWed)
        Me.SplitContainer1.Panel1.Controls.Add(Me.chkThurs)
        Me.SplitContainer1.Panel1.Controls.Add(Me.chkFri)
        Me.SplitContainer1.Panel1.Controls.Add(Me.chkSat)
        Me.SplitContainer1.Panel1.Controls.Add(Me.chkSun)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.UltraExplorerBar1)
        Me.SplitContainer1.Size = New System.Drawing.Size(576, 174)
        Me.SplitContainer1.SplitterDistance = 406
        Me.SplitContainer1.TabIndex = 0
        '
        'UltraLabel1
        '
        Me.UltraLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.UltraLabel1.Location = New System.Drawing.Point(12, 12)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(110, 21)
        Me.UltraLabel1.TabIndex = 1
        Me.UltraLabel1.Text = "On Time :"
        '
        'dtOnTime
        '
        Me.dtOnTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.dtOnTime.CustomFormat = "HH:mm"
        Me.dtOnTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtOnTime.ShowUpDown = True
        Me.dtOnTime.Location = New System.Drawing.Point(128, 12)
        Me.dtOnTime.Name = "dtOnTime"
        Me.dtOnTime.Size = New System.Drawing.Size(100, 21)
        Me.dtOnTime.TabIndex = 2
        '
        'UltraLabel2
        '
        Me.UltraLabel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.UltraLabel2.Location = New System.Drawing.Point(12, 42)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(110, 21)
        Me.UltraLabel2.TabIndex = 3
        Me.UltraLabel2.Text = "Duration (sec) :"
        '
        'txtDuration
        '
        Me.txtDuration.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.txtDuration.Location = New System.Drawing.Point(128, 42)
        Me.txtDuration.Name = "txtDuration"
        Me.txtDuration.Size = New System.Drawing.Size(100, 21)
        Me.txtDuration.TabIndex = 4
        '
        'chkIsActive
        '
        Me.chkIsActive.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.chkIsActive.Location = New System.Drawing.Point(128, 72)
        Me.chkIsActive.Name = "chkIsActive"
        Me.chkIsActive.Size = New System.Drawing.Size(100, 21)
        Me.chkIsActive.TabIndex = 5
        Me.chkIsActive.Text = "Is Active"
        '
        'UltraLabel3
        '
        Me.UltraLabel3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.UltraLabel3.Location = New System.Drawing.Point(12, 102)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(110, 21)
        Me.UltraLabel3.TabIndex = 6
        Me.UltraLabel3.Text = "Days :"
        '
        'chkMon
        '
        Me.chkMon.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.chkMon.Location = New System.Drawing.Point(128, 102)
        Me.chkMon.Name = "chkMon"
        Me.chkMon.Size = New System.Drawing.Size(62, 21)
        Me.chkMon.TabIndex = 7
        Me.chkMon.Text = "Mon"
        '
        'chkTues
        '
        Me.chkTues.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.chkTues.Location = New System.Drawing.Point(196, 102)
        Me.chkTues.Name = "chkTues"
        Me.chkTues.Size = New System.Drawing.Size(62, 21)
        Me.chkTues.TabIndex = 8
        Me.chkTues.Text = "Tues"
        '
        'chkWed
        '
        Me.chkWed.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.chkWed.Location = New System.Drawing.Point(264, 102)
        Me.chkWed.Name = "chkWed"
        Me.chkWed.Size = New System.Drawing.Size(62, 21)
        Me.chkWed.TabIndex = 9
        Me.chkWed.Text = "Wed"
        '
        'chkThurs
        '
        Me.chkThurs.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.chkThurs.Location = New System.Drawing.Point(332, 102)
        Me.chkThurs.Name = "chkThurs"
        Me.chkThurs.Size = New System.Drawing.Size(62, 21)
        Me.chkThurs.TabIndex = 10
        Me.chkThurs.Text = "Thurs"
        '
        'chkFri
        '
        Me.chkFri.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.chkFri.Location = New System.Drawing.Point(128, 132)
        Me.chkFri.Name = "chkFri"
        Me.chkFri.Size = New System.Drawing.Size(62, 21)
        Me.chkFri.TabIndex = 11
        Me.chkFri.Text = "Fri"
        '
        'chkSat
        '
        Me.chkSat.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.chkSat.Location = New System.Drawing.Point(196, 132)
        Me.chkSat.Name = "chkSat"
        Me.chkSat.Size = New System.Drawing.Size(62, 21)
        Me.chkSat.TabIndex = 12
        Me.chkSat.Text = "Sat"
        '
        'chkSun
        '
        Me.chkSun.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.chkSun.Location = New System.Drawing.Point(264, 132)
        Me.chkSun.Name = "chkSun"
        Me.chkSun.Size = New System.Drawing.Size(62, 21)
        Me.chkSun.TabIndex = 13
        Me.chkSun.Text = "Sun"
        '
        'UltraExplorerBar1
        '
        Me.UltraExplorerBar1.Dock = System.Windows.Forms.DockStyle.Fill
        UltraExplorerBarItem1.Key = "Save"
        UltraExplorerBarItem1.Text = "Save"
        UltraExplorerBarItem2.Key = "Cancel"
        UltraExplorerBarItem2.Text = "Cancel"
        UltraExplorerBarGroup1.Items.AddRange(New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem() {UltraExplorerBarItem1, UltraExplorerBarItem2})
        UltraExplorerBarGroup1.Key = "Timer"
        UltraExplorerBarGroup1.Text = "Timer"
        Me.UltraExplorerBar1.Groups.AddRange(New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup() {UltraExplorerBarGroup1})
        Me.UltraExplorerBar1.GroupSettings.Style = Infragistics.Win.UltraWinExplorerBar.GroupStyle.LargeImagesWithText
        Me.UltraExplorerBar1.Location = New System.Drawing.Point(0, 0)
        Me.UltraExplorerBar1.Name = "UltraExplorerBar1"
        Me.UltraExplorerBar1.Size = New System.Drawing.Size(166, 174)
        Me.UltraExplorerBar1.Style = Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarStyle.ExplorerBar
        Me.UltraExplorerBar1.TabIndex = 0
        '
        'frmDigitalOutPutTimerAddEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(576, 174)
        Me.Controls.Add(Me.SplitContainer1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDigitalOutPutTimerAddEdit"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Timer Add / Edit"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.txtDuration, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIsActive, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTues, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkWed, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkThurs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkFri, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSun, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraExplorerBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents dtOnTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtDuration As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents chkIsActive As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents chkMon As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkTues As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkWed As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkThurs As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkFri As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkSat As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkSun As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents UltraExplorerBar1 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar
End Class
