Partial Class frmContactAddEdit
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance52 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance53 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance54 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance55 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance56 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance57 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance58 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance59 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance60 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance61 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance62 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance63 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance64 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance65 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance66 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraExplorerBarGroup1 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup
        Dim UltraExplorerBarItem1 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
        Dim Appearance67 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmContactAddEdit))
        Dim UltraExplorerBarItem2 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
        Dim Appearance68 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.chkSun = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkSat = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkFri = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkThurs = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkWed = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkTues = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkMon = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.dtSunEnd = New System.Windows.Forms.DateTimePicker
        Me.dtSunStart = New System.Windows.Forms.DateTimePicker
        Me.UltraLabel21 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel24 = New Infragistics.Win.Misc.UltraLabel
        Me.dtSatEnd = New System.Windows.Forms.DateTimePicker
        Me.dtSatStart = New System.Windows.Forms.DateTimePicker
        Me.UltraLabel25 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel26 = New Infragistics.Win.Misc.UltraLabel
        Me.dtFriEnd = New System.Windows.Forms.DateTimePicker
        Me.dtFriStart = New System.Windows.Forms.DateTimePicker
        Me.UltraLabel27 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel28 = New Infragistics.Win.Misc.UltraLabel
        Me.dtThuEnd = New System.Windows.Forms.DateTimePicker
        Me.dtThuStart = New System.Windows.Forms.DateTimePicker
        Me.UltraLabel17 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel18 = New Infragistics.Win.Misc.UltraLabel
        Me.dtWedEnd = New System.Windows.Forms.DateTimePicker
        Me.dtWedStart = New System.Windows.Forms.DateTimePicker
        Me.UltraLabel19 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel20 = New Infragistics.Win.Misc.UltraLabel
        Me.dtTueEnd = New System.Windows.Forms.DateTimePicker
        Me.dtTueStart = New System.Windows.Forms.DateTimePicker
        Me.UltraLabel14 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel16 = New Infragistics.Win.Misc.UltraLabel
        Me.dtMonEnd = New System.Windows.Forms.DateTimePicker
        Me.dtMonStart = New System.Windows.Forms.DateTimePicker
        Me.UltraLabel23 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel22 = New Infragistics.Win.Misc.UltraLabel
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.cmbSalute = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.chkAllowAutoBreak = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.UltraLabel15 = New Infragistics.Win.Misc.UltraLabel
        Me.chkIsActive = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel
        Me.cmbDefaultJob = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.txtFirstName = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtEmpNumber = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel12 = New Infragistics.Win.Misc.UltraLabel
        Me.cmbDepartment = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.txtEmpCode = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.UltraLabel5 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel13 = New Infragistics.Win.Misc.UltraLabel
        Me.txtLastName = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.UltraLabel6 = New Infragistics.Win.Misc.UltraLabel
        Me.cmbPaymentType = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.txtPhone = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.UltraLabel11 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel7 = New Infragistics.Win.Misc.UltraLabel
        Me.txtCode = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtFax = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.UltraLabel10 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel8 = New Infragistics.Win.Misc.UltraLabel
        Me.txtMobile = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.UltraLabel4 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel9 = New Infragistics.Win.Misc.UltraLabel
        Me.txtNote = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtEmail = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraExplorerBar1 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar
        Me.chkShowTimeSheet = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.chkSun, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkFri, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkThurs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkWed, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTues, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.cmbSalute, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAllowAutoBreak, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIsActive, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbDefaultJob, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFirstName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEmpNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbDepartment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEmpCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLastName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbPaymentType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPhone, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFax, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMobile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNote, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEmail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraExplorerBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowTimeSheet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.GroupBox3)
        Me.SplitContainer1.Panel1.Controls.Add(Me.GroupBox1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.UltraExplorerBar1)
        Me.SplitContainer1.Size = New System.Drawing.Size(867, 549)
        Me.SplitContainer1.SplitterDistance = 704
        Me.SplitContainer1.TabIndex = 0
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.chkShowTimeSheet)
        Me.GroupBox3.Controls.Add(Me.chkSun)
        Me.GroupBox3.Controls.Add(Me.chkSat)
        Me.GroupBox3.Controls.Add(Me.chkFri)
        Me.GroupBox3.Controls.Add(Me.chkThurs)
        Me.GroupBox3.Controls.Add(Me.chkWed)
        Me.GroupBox3.Controls.Add(Me.chkTues)
        Me.GroupBox3.Controls.Add(Me.chkMon)
        Me.GroupBox3.Controls.Add(Me.dtSunEnd)
        Me.GroupBox3.Controls.Add(Me.dtSunStart)
        Me.GroupBox3.Controls.Add(Me.UltraLabel21)
        Me.GroupBox3.Controls.Add(Me.UltraLabel24)
        Me.GroupBox3.Controls.Add(Me.dtSatEnd)
        Me.GroupBox3.Controls.Add(Me.dtSatStart)
        Me.GroupBox3.Controls.Add(Me.UltraLabel25)
        Me.GroupBox3.Controls.Add(Me.UltraLabel26)
        Me.GroupBox3.Controls.Add(Me.dtFriEnd)
        Me.GroupBox3.Controls.Add(Me.dtFriStart)
        Me.GroupBox3.Controls.Add(Me.UltraLabel27)
        Me.GroupBox3.Controls.Add(Me.UltraLabel28)
        Me.GroupBox3.Controls.Add(Me.dtThuEnd)
        Me.GroupBox3.Controls.Add(Me.dtThuStart)
        Me.GroupBox3.Controls.Add(Me.UltraLabel17)
        Me.GroupBox3.Controls.Add(Me.UltraLabel18)
        Me.GroupBox3.Controls.Add(Me.dtWedEnd)
        Me.GroupBox3.Controls.Add(Me.dtWedStart)
        Me.GroupBox3.Controls.Add(Me.UltraLabel19)
        Me.GroupBox3.Controls.Add(Me.UltraLabel20)
        Me.GroupBox3.Controls.Add(Me.dtTueEnd)
        Me.GroupBox3.Controls.Add(Me.dtTueStart)
        Me.GroupBox3.Controls.Add(Me.UltraLabel14)
        Me.GroupBox3.Controls.Add(Me.UltraLabel16)
        Me.GroupBox3.Controls.Add(Me.dtMonEnd)
        Me.GroupBox3.Controls.Add(Me.dtMonStart)
        Me.GroupBox3.Controls.Add(Me.UltraLabel23)
        Me.GroupBox3.Controls.Add(Me.UltraLabel22)
        Me.GroupBox3.Location = New System.Drawing.Point(379, 10)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(310, 515)
        Me.GroupBox3.TabIndex = 1
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Entrance Time"
        '
        'chkSun
        '
        Me.chkSun.Location = New System.Drawing.Point(246, 403)
        Me.chkSun.Name = "chkSun"
        Me.chkSun.Size = New System.Drawing.Size(58, 20)
        Me.chkSun.TabIndex = 104
        Me.chkSun.Text = "Active"
        '
        'chkSat
        '
        Me.chkSat.Location = New System.Drawing.Point(246, 348)
        Me.chkSat.Name = "chkSat"
        Me.chkSat.Size = New System.Drawing.Size(58, 20)
        Me.chkSat.TabIndex = 103
        Me.chkSat.Text = "Active"
        '
        'chkFri
        '
        Me.chkFri.Location = New System.Drawing.Point(246, 293)
        Me.chkFri.Name = "chkFri"
        Me.chkFri.Size = New System.Drawing.Size(58, 20)
        Me.chkFri.TabIndex = 102
        Me.chkFri.Text = "Active"
        '
        'chkThurs
        '
        Me.chkThurs.Location = New System.Drawing.Point(246, 241)
        Me.chkThurs.Name = "chkThurs"
        Me.chkThurs.Size = New System.Drawing.Size(58, 20)
        Me.chkThurs.TabIndex = 101
        Me.chkThurs.Text = "Active"
        '
        'chkWed
        '
        Me.chkWed.Location = New System.Drawing.Point(246, 183)
        Me.chkWed.Name = "chkWed"
        Me.chkWed.Size = New System.Drawing.Size(58, 20)
        Me.chkWed.TabIndex = 100
        Me.chkWed.Text = "Active"
        '
        'chkTues
        '
        Me.chkTues.Location = New System.Drawing.Point(246, 128)
        Me.chkTues.Name = "chkTues"
        Me.chkTues.Size = New System.Drawing.Size(58, 20)
        Me.chkTues.TabIndex = 99
        Me.chkTues.Text = "Active"
        '
        'chkMon
        '
        Me.chkMon.Location = New System.Drawing.Point(246, 73)
        Me.chkMon.Name = "chkMon"
        Me.chkMon.Size = New System.Drawing.Size(58, 20)
        Me.chkMon.TabIndex = 36
        Me.chkMon.Text = "Active"
        '
        'dtSunEnd
        '
        Me.dtSunEnd.Enabled = False
        Me.dtSunEnd.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtSunEnd.Location = New System.Drawing.Point(137, 403)
        Me.dtSunEnd.Name = "dtSunEnd"
        Me.dtSunEnd.Size = New System.Drawing.Size(103, 20)
        Me.dtSunEnd.TabIndex = 13
        '
        'dtSunStart
        '
        Me.dtSunStart.Enabled = False
        Me.dtSunStart.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtSunStart.Location = New System.Drawing.Point(137, 377)
        Me.dtSunStart.Name = "dtSunStart"
        Me.dtSunStart.Size = New System.Drawing.Size(103, 20)
        Me.dtSunStart.TabIndex = 12
        '
        'UltraLabel21
        '
        Appearance1.TextHAlignAsString = "Right"
        Me.UltraLabel21.Appearance = Appearance1
        Me.UltraLabel21.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel21.Location = New System.Drawing.Point(49, 404)
        Me.UltraLabel21.Name = "UltraLabel21"
        Me.UltraLabel21.Size = New System.Drawing.Size(82, 19)
        Me.UltraLabel21.TabIndex = 98
        Me.UltraLabel21.Text = "End :"
        '
        'UltraLabel24
        '
        Appearance2.TextHAlignAsString = "Right"
        Me.UltraLabel24.Appearance = Appearance2
        Me.UltraLabel24.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel24.Location = New System.Drawing.Point(24, 377)
        Me.UltraLabel24.Name = "UltraLabel24"
        Me.UltraLabel24.Size = New System.Drawing.Size(107, 19)
        Me.UltraLabel24.TabIndex = 97
        Me.UltraLabel24.Text = "Sunday Start :"
        '
        'dtSatEnd
        '
        Me.dtSatEnd.Enabled = False
        Me.dtSatEnd.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtSatEnd.Location = New System.Drawing.Point(137, 348)
        Me.dtSatEnd.Name = "dtSatEnd"
        Me.dtSatEnd.Size = New System.Drawing.Size(103, 20)
        Me.dtSatEnd.TabIndex = 11
        '
        'dtSatStart
        '
        Me.dtSatStart.Enabled = False
        Me.dtSatStart.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtSatStart.Location = New System.Drawing.Point(137, 322)
        Me.dtSatStart.Name = "dtSatStart"
        Me.dtSatStart.Size = New System.Drawing.Size(103, 20)
        Me.dtSatStart.TabIndex = 10
        '
        'UltraLabel25
        '
        Appearance3.TextHAlignAsString = "Right"
        Me.UltraLabel25.Appearance = Appearance3
        Me.UltraLabel25.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel25.Location = New System.Drawing.Point(49, 349)
        Me.UltraLabel25.Name = "UltraLabel25"
        Me.UltraLabel25.Size = New System.Drawing.Size(82, 19)
        Me.UltraLabel25.TabIndex = 94
        Me.UltraLabel25.Text = "End :"
        '
        'UltraLabel26
        '
        Appearance4.TextHAlignAsString = "Right"
        Me.UltraLabel26.Appearance = Appearance4
        Me.UltraLabel26.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel26.Location = New System.Drawing.Point(-1, 322)
        Me.UltraLabel26.Name = "UltraLabel26"
        Me.UltraLabel26.Size = New System.Drawing.Size(132, 19)
        Me.UltraLabel26.TabIndex = 93
        Me.UltraLabel26.Text = "Saturday Start :"
        '
        'dtFriEnd
        '
        Me.dtFriEnd.Enabled = False
        Me.dtFriEnd.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtFriEnd.Location = New System.Drawing.Point(137, 293)
        Me.dtFriEnd.Name = "dtFriEnd"
        Me.dtFriEnd.Size = New System.Drawing.Size(103, 20)
        Me.dtFriEnd.TabIndex = 9
        '
        'dtFriStart
        '
        Me.dtFriStart.Enabled = False
        Me.dtFriStart.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtFriStart.Location = New System.Drawing.Point(137, 267)
        Me.dtFriStart.Name = "dtFriStart"
        Me.dtFriStart.Size = New System.Drawing.Size(103, 20)
        Me.dtFriStart.TabIndex = 8
        '
        'UltraLabel27
        '
        Appearance5.TextHAlignAsString = "Right"
        Me.UltraLabel27.Appearance = Appearance5
        Me.UltraLabel27.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel27.Location = New System.Drawing.Point(49, 294)
        Me.UltraLabel27.Name = "UltraLabel27"
        Me.UltraLabel27.Size = New System.Drawing.Size(82, 19)
        Me.UltraLabel27.TabIndex = 90
        Me.UltraLabel27.Text = "End :"
        '
        'UltraLabel28
        '
        Appearance6.TextHAlignAsString = "Right"
        Me.UltraLabel28.Appearance = Appearance6
        Me.UltraLabel28.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel28.Location = New System.Drawing.Point(24, 267)
        Me.UltraLabel28.Name = "UltraLabel28"
        Me.UltraLabel28.Size = New System.Drawing.Size(107, 19)
        Me.UltraLabel28.TabIndex = 89
        Me.UltraLabel28.Text = "Friday Start :"
        '
        'dtThuEnd
        '
        Me.dtThuEnd.Enabled = False
        Me.dtThuEnd.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtThuEnd.Location = New System.Drawing.Point(137, 238)
        Me.dtThuEnd.Name = "dtThuEnd"
        Me.dtThuEnd.Size = New System.Drawing.Size(103, 20)
        Me.dtThuEnd.TabIndex = 7
        '
        'dtThuStart
        '
        Me.dtThuStart.Enabled = False
        Me.dtThuStart.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtThuStart.Location = New System.Drawing.Point(137, 212)
        Me.dtThuStart.Name = "dtThuStart"
        Me.dtThuStart.Size = New System.Drawing.Size(103, 20)
        Me.dtThuStart.TabIndex = 6
        '
        'UltraLabel17
        '
        Appearance7.TextHAlignAsString = "Right"
        Me.UltraLabel17.Appearance = Appearance7
        Me.UltraLabel17.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel17.Location = New System.Drawing.Point(49, 239)
        Me.UltraLabel17.Name = "UltraLabel17"
        Me.UltraLabel17.Size = New System.Drawing.Size(82, 19)
        Me.UltraLabel17.TabIndex = 86
        Me.UltraLabel17.Text = "End :"
        '
        'UltraLabel18
        '
        Appearance8.TextHAlignAsString = "Right"
        Me.UltraLabel18.Appearance = Appearance8
        Me.UltraLabel18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel18.Location = New System.Drawing.Point(24, 212)
        Me.UltraLabel18.Name = "UltraLabel18"
        Me.UltraLabel18.Size = New System.Drawing.Size(107, 19)
        Me.UltraLabel18.TabIndex = 85
        Me.UltraLabel18.Text = "Thursday Start :"
        '
        'dtWedEnd
        '
        Me.dtWedEnd.Enabled = False
        Me.dtWedEnd.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtWedEnd.Location = New System.Drawing.Point(137, 183)
        Me.dtWedEnd.Name = "dtWedEnd"
        Me.dtWedEnd.Size = New System.Drawing.Size(103, 20)
        Me.dtWedEnd.TabIndex = 5
        '
        'dtWedStart
        '
        Me.dtWedStart.Enabled = False
        Me.dtWedStart.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtWedStart.Location = New System.Drawing.Point(137, 157)
        Me.dtWedStart.Name = "dtWedStart"
        Me.dtWedStart.Size = New System.Drawing.Size(103, 20)
        Me.dtWedStart.TabIndex = 4
        '
        'UltraLabel19
        '
        Appearance9.TextHAlignAsString = "Right"
        Me.UltraLabel19.Appearance = Appearance9
        Me.UltraLabel19.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel19.Location = New System.Drawing.Point(49, 184)
        Me.UltraLabel19.Name = "UltraLabel19"
        Me.UltraLabel19.Size = New System.Drawing.Size(82, 19)
        Me.UltraLabel19.TabIndex = 82
        Me.UltraLabel19.Text = "End :"
        '
        'UltraLabel20
        '
        Appearance10.TextHAlignAsString = "Right"
        Me.UltraLabel20.Appearance = Appearance10
        Me.UltraLabel20.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel20.Location = New System.Drawing.Point(-1, 157)
        Me.UltraLabel20.Name = "UltraLabel20"
        Me.UltraLabel20.Size = New System.Drawing.Size(132, 19)
        Me.UltraLabel20.TabIndex = 81
        Me.UltraLabel20.Text = "Wednesday Start :"
        '
        'dtTueEnd
        '
        Me.dtTueEnd.Enabled = False
        Me.dtTueEnd.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtTueEnd.Location = New System.Drawing.Point(137, 128)
        Me.dtTueEnd.Name = "dtTueEnd"
        Me.dtTueEnd.Size = New System.Drawing.Size(103, 20)
        Me.dtTueEnd.TabIndex = 3
        '
        'dtTueStart
        '
        Me.dtTueStart.Enabled = False
        Me.dtTueStart.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtTueStart.Location = New System.Drawing.Point(137, 102)
        Me.dtTueStart.Name = "dtTueStart"
        Me.dtTueStart.Size = New System.Drawing.Size(103, 20)
        Me.dtTueStart.TabIndex = 2
        '
        'UltraLabel14
        '
        Appearance11.TextHAlignAsString = "Right"
        Me.UltraLabel14.Appearance = Appearance11
        Me.UltraLabel14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel14.Location = New System.Drawing.Point(49, 129)
        Me.UltraLabel14.Name = "UltraLabel14"
        Me.UltraLabel14.Size = New System.Drawing.Size(82, 19)
        Me.UltraLabel14.TabIndex = 78
        Me.UltraLabel14.Text = "End :"
        '
        'UltraLabel16
        '
        Appearance12.TextHAlignAsString = "Right"
        Me.UltraLabel16.Appearance = Appearance12
        Me.UltraLabel16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel16.Location = New System.Drawing.Point(24, 102)
        Me.UltraLabel16.Name = "UltraLabel16"
        Me.UltraLabel16.Size = New System.Drawing.Size(107, 19)
        Me.UltraLabel16.TabIndex = 77
        Me.UltraLabel16.Text = "Tuesday Start :"
        '
        'dtMonEnd
        '
        Me.dtMonEnd.Enabled = False
        Me.dtMonEnd.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtMonEnd.Location = New System.Drawing.Point(137, 73)
        Me.dtMonEnd.Name = "dtMonEnd"
        Me.dtMonEnd.Size = New System.Drawing.Size(103, 20)
        Me.dtMonEnd.TabIndex = 1
        '
        'dtMonStart
        '
        Me.dtMonStart.Enabled = False
        Me.dtMonStart.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtMonStart.Location = New System.Drawing.Point(137, 47)
        Me.dtMonStart.Name = "dtMonStart"
        Me.dtMonStart.Size = New System.Drawing.Size(103, 20)
        Me.dtMonStart.TabIndex = 0
        '
        'UltraLabel23
        '
        Appearance13.TextHAlignAsString = "Right"
        Me.UltraLabel23.Appearance = Appearance13
        Me.UltraLabel23.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel23.Location = New System.Drawing.Point(49, 74)
        Me.UltraLabel23.Name = "UltraLabel23"
        Me.UltraLabel23.Size = New System.Drawing.Size(82, 19)
        Me.UltraLabel23.TabIndex = 60
        Me.UltraLabel23.Text = "End :"
        '
        'UltraLabel22
        '
        Appearance14.TextHAlignAsString = "Right"
        Me.UltraLabel22.Appearance = Appearance14
        Me.UltraLabel22.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel22.Location = New System.Drawing.Point(24, 47)
        Me.UltraLabel22.Name = "UltraLabel22"
        Me.UltraLabel22.Size = New System.Drawing.Size(107, 19)
        Me.UltraLabel22.TabIndex = 59
        Me.UltraLabel22.Text = "Monday Start :"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cmbSalute)
        Me.GroupBox1.Controls.Add(Me.chkAllowAutoBreak)
        Me.GroupBox1.Controls.Add(Me.UltraLabel15)
        Me.GroupBox1.Controls.Add(Me.chkIsActive)
        Me.GroupBox1.Controls.Add(Me.UltraLabel1)
        Me.GroupBox1.Controls.Add(Me.cmbDefaultJob)
        Me.GroupBox1.Controls.Add(Me.txtFirstName)
        Me.GroupBox1.Controls.Add(Me.txtEmpNumber)
        Me.GroupBox1.Controls.Add(Me.UltraLabel3)
        Me.GroupBox1.Controls.Add(Me.UltraLabel12)
        Me.GroupBox1.Controls.Add(Me.cmbDepartment)
        Me.GroupBox1.Controls.Add(Me.txtEmpCode)
        Me.GroupBox1.Controls.Add(Me.UltraLabel5)
        Me.GroupBox1.Controls.Add(Me.UltraLabel13)
        Me.GroupBox1.Controls.Add(Me.txtLastName)
        Me.GroupBox1.Controls.Add(Me.UltraLabel6)
        Me.GroupBox1.Controls.Add(Me.cmbPaymentType)
        Me.GroupBox1.Controls.Add(Me.txtPhone)
        Me.GroupBox1.Controls.Add(Me.UltraLabel11)
        Me.GroupBox1.Controls.Add(Me.UltraLabel7)
        Me.GroupBox1.Controls.Add(Me.txtCode)
        Me.GroupBox1.Controls.Add(Me.txtFax)
        Me.GroupBox1.Controls.Add(Me.UltraLabel10)
        Me.GroupBox1.Controls.Add(Me.UltraLabel8)
        Me.GroupBox1.Controls.Add(Me.txtMobile)
        Me.GroupBox1.Controls.Add(Me.UltraLabel4)
        Me.GroupBox1.Controls.Add(Me.UltraLabel9)
        Me.GroupBox1.Controls.Add(Me.txtNote)
        Me.GroupBox1.Controls.Add(Me.txtEmail)
        Me.GroupBox1.Controls.Add(Me.UltraLabel2)
        Me.GroupBox1.Location = New System.Drawing.Point(10, 10)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(363, 515)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Details"
        '
        'cmbSalute
        '
        Me.cmbSalute.CheckedListSettings.CheckStateMember = ""
        Appearance15.BackColor = System.Drawing.SystemColors.Window
        Appearance15.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cmbSalute.DisplayLayout.Appearance = Appearance15
        Me.cmbSalute.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cmbSalute.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance16.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance16.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance16.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance16.BorderColor = System.Drawing.SystemColors.Window
        Me.cmbSalute.DisplayLayout.GroupByBox.Appearance = Appearance16
        Appearance17.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cmbSalute.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance17
        Me.cmbSalute.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance18.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance18.BackColor2 = System.Drawing.SystemColors.Control
        Appearance18.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance18.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cmbSalute.DisplayLayout.GroupByBox.PromptAppearance = Appearance18
        Me.cmbSalute.DisplayLayout.MaxColScrollRegions = 1
        Me.cmbSalute.DisplayLayout.MaxRowScrollRegions = 1
        Appearance19.BackColor = System.Drawing.SystemColors.Window
        Appearance19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmbSalute.DisplayLayout.Override.ActiveCellAppearance = Appearance19
        Appearance20.BackColor = System.Drawing.SystemColors.Highlight
        Appearance20.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cmbSalute.DisplayLayout.Override.ActiveRowAppearance = Appearance20
        Me.cmbSalute.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cmbSalute.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance21.BackColor = System.Drawing.SystemColors.Window
        Me.cmbSalute.DisplayLayout.Override.CardAreaAppearance = Appearance21
        Appearance22.BorderColor = System.Drawing.Color.Silver
        Appearance22.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cmbSalute.DisplayLayout.Override.CellAppearance = Appearance22
        Me.cmbSalute.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cmbSalute.DisplayLayout.Override.CellPadding = 0
        Appearance23.BackColor = System.Drawing.SystemColors.Control
        Appearance23.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance23.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance23.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance23.BorderColor = System.Drawing.SystemColors.Window
        Me.cmbSalute.DisplayLayout.Override.GroupByRowAppearance = Appearance23
        Appearance24.TextHAlignAsString = "Left"
        Me.cmbSalute.DisplayLayout.Override.HeaderAppearance = Appearance24
        Me.cmbSalute.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cmbSalute.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance25.BackColor = System.Drawing.SystemColors.Window
        Appearance25.BorderColor = System.Drawing.Color.Silver
        Me.cmbSalute.DisplayLayout.Override.RowAppearance = Appearance25
        Me.cmbSalute.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance26.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cmbSalute.DisplayLayout.Override.TemplateAddRowAppearance = Appearance26
        Me.cmbSalute.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cmbSalute.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cmbSalute.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cmbSalute.Location = New System.Drawing.Point(122, 31)
        Me.cmbSalute.Name = "cmbSalute"
        Me.cmbSalute.Size = New System.Drawing.Size(108, 22)
        Me.cmbSalute.TabIndex = 0
        '
        'chkAllowAutoBreak
        '
        Me.chkAllowAutoBreak.Location = New System.Drawing.Point(122, 468)
        Me.chkAllowAutoBreak.Name = "chkAllowAutoBreak"
        Me.chkAllowAutoBreak.Size = New System.Drawing.Size(108, 20)
        Me.chkAllowAutoBreak.TabIndex = 14
        Me.chkAllowAutoBreak.Text = "Allow Auto Break"
        '
        'UltraLabel15
        '
        Me.UltraLabel15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel15.Location = New System.Drawing.Point(16, 318)
        Me.UltraLabel15.Name = "UltraLabel15"
        Me.UltraLabel15.Size = New System.Drawing.Size(100, 19)
        Me.UltraLabel15.TabIndex = 35
        Me.UltraLabel15.Text = "Default Job :"
        '
        'chkIsActive
        '
        Me.chkIsActive.Checked = True
        Me.chkIsActive.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkIsActive.Location = New System.Drawing.Point(270, 468)
        Me.chkIsActive.Name = "chkIsActive"
        Me.chkIsActive.Size = New System.Drawing.Size(71, 20)
        Me.chkIsActive.TabIndex = 15
        Me.chkIsActive.Text = "Is Active"
        '
        'UltraLabel1
        '
        Appearance27.ForeColor = System.Drawing.Color.Red
        Me.UltraLabel1.Appearance = Appearance27
        Me.UltraLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel1.Location = New System.Drawing.Point(16, 86)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(82, 19)
        Me.UltraLabel1.TabIndex = 2
        Me.UltraLabel1.Text = "First Name :"
        '
        'cmbDefaultJob
        '
        Me.cmbDefaultJob.CheckedListSettings.CheckStateMember = ""
        Appearance28.BackColor = System.Drawing.SystemColors.Window
        Appearance28.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cmbDefaultJob.DisplayLayout.Appearance = Appearance28
        Me.cmbDefaultJob.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cmbDefaultJob.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance29.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance29.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance29.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance29.BorderColor = System.Drawing.SystemColors.Window
        Me.cmbDefaultJob.DisplayLayout.GroupByBox.Appearance = Appearance29
        Appearance30.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cmbDefaultJob.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance30
        Me.cmbDefaultJob.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance31.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance31.BackColor2 = System.Drawing.SystemColors.Control
        Appearance31.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance31.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cmbDefaultJob.DisplayLayout.GroupByBox.PromptAppearance = Appearance31
        Me.cmbDefaultJob.DisplayLayout.MaxColScrollRegions = 1
        Me.cmbDefaultJob.DisplayLayout.MaxRowScrollRegions = 1
        Appearance32.BackColor = System.Drawing.SystemColors.Window
        Appearance32.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmbDefaultJob.DisplayLayout.Override.ActiveCellAppearance = Appearance32
        Appearance33.BackColor = System.Drawing.SystemColors.Highlight
        Appearance33.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cmbDefaultJob.DisplayLayout.Override.ActiveRowAppearance = Appearance33
        Me.cmbDefaultJob.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cmbDefaultJob.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance34.BackColor = System.Drawing.SystemColors.Window
        Me.cmbDefaultJob.DisplayLayout.Override.CardAreaAppearance = Appearance34
        Appearance35.BorderColor = System.Drawing.Color.Silver
        Appearance35.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cmbDefaultJob.DisplayLayout.Override.CellAppearance = Appearance35
        Me.cmbDefaultJob.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cmbDefaultJob.DisplayLayout.Override.CellPadding = 0
        Appearance36.BackColor = System.Drawing.SystemColors.Control
        Appearance36.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance36.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance36.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance36.BorderColor = System.Drawing.SystemColors.Window
        Me.cmbDefaultJob.DisplayLayout.Override.GroupByRowAppearance = Appearance36
        Appearance37.TextHAlignAsString = "Left"
        Me.cmbDefaultJob.DisplayLayout.Override.HeaderAppearance = Appearance37
        Me.cmbDefaultJob.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cmbDefaultJob.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance38.BackColor = System.Drawing.SystemColors.Window
        Appearance38.BorderColor = System.Drawing.Color.Silver
        Me.cmbDefaultJob.DisplayLayout.Override.RowAppearance = Appearance38
        Me.cmbDefaultJob.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance39.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cmbDefaultJob.DisplayLayout.Override.TemplateAddRowAppearance = Appearance39
        Me.cmbDefaultJob.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cmbDefaultJob.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cmbDefaultJob.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cmbDefaultJob.Location = New System.Drawing.Point(122, 318)
        Me.cmbDefaultJob.Name = "cmbDefaultJob"
        Me.cmbDefaultJob.Size = New System.Drawing.Size(219, 22)
        Me.cmbDefaultJob.TabIndex = 11
        '
        'txtFirstName
        '
        Me.txtFirstName.Location = New System.Drawing.Point(122, 84)
        Me.txtFirstName.Name = "txtFirstName"
        Me.txtFirstName.Size = New System.Drawing.Size(219, 21)
        Me.txtFirstName.TabIndex = 2
        '
        'txtEmpNumber
        '
        Me.txtEmpNumber.Location = New System.Drawing.Point(122, 161)
        Me.txtEmpNumber.Name = "txtEmpNumber"
        Me.txtEmpNumber.Size = New System.Drawing.Size(219, 21)
        Me.txtEmpNumber.TabIndex = 5
        '
        'UltraLabel3
        '
        Appearance40.ForeColor = System.Drawing.Color.Red
        Me.UltraLabel3.Appearance = Appearance40
        Me.UltraLabel3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel3.Location = New System.Drawing.Point(16, 292)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(82, 19)
        Me.UltraLabel3.TabIndex = 7
        Me.UltraLabel3.Text = "Department :"
        '
        'UltraLabel12
        '
        Me.UltraLabel12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel12.Location = New System.Drawing.Point(16, 163)
        Me.UltraLabel12.Name = "UltraLabel12"
        Me.UltraLabel12.Size = New System.Drawing.Size(82, 19)
        Me.UltraLabel12.TabIndex = 32
        Me.UltraLabel12.Text = "Emp No. :"
        '
        'cmbDepartment
        '
        Me.cmbDepartment.CheckedListSettings.CheckStateMember = ""
        Appearance41.BackColor = System.Drawing.SystemColors.Window
        Appearance41.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cmbDepartment.DisplayLayout.Appearance = Appearance41
        Me.cmbDepartment.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cmbDepartment.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance42.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance42.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance42.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance42.BorderColor = System.Drawing.SystemColors.Window
        Me.cmbDepartment.DisplayLayout.GroupByBox.Appearance = Appearance42
        Appearance43.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cmbDepartment.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance43
        Me.cmbDepartment.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance44.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance44.BackColor2 = System.Drawing.SystemColors.Control
        Appearance44.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance44.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cmbDepartment.DisplayLayout.GroupByBox.PromptAppearance = Appearance44
        Me.cmbDepartment.DisplayLayout.MaxColScrollRegions = 1
        Me.cmbDepartment.DisplayLayout.MaxRowScrollRegions = 1
        Appearance45.BackColor = System.Drawing.SystemColors.Window
        Appearance45.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmbDepartment.DisplayLayout.Override.ActiveCellAppearance = Appearance45
        Appearance46.BackColor = System.Drawing.SystemColors.Highlight
        Appearance46.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cmbDepartment.DisplayLayout.Override.ActiveRowAppearance = Appearance46
        Me.cmbDepartment.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cmbDepartment.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance47.BackColor = System.Drawing.SystemColors.Window
        Me.cmbDepartment.DisplayLayout.Override.CardAreaAppearance = Appearance47
        Appearance48.BorderColor = System.Drawing.Color.Silver
        Appearance48.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cmbDepartment.DisplayLayout.Override.CellAppearance = Appearance48
        Me.cmbDepartment.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cmbDepartment.DisplayLayout.Override.CellPadding = 0
        Appearance49.BackColor = System.Drawing.SystemColors.Control
        Appearance49.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance49.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance49.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance49.BorderColor = System.Drawing.SystemColors.Window
        Me.cmbDepartment.DisplayLayout.Override.GroupByRowAppearance = Appearance49
        Appearance50.TextHAlignAsString = "Left"
        Me.cmbDepartment.DisplayLayout.Override.HeaderAppearance = Appearance50
        Me.cmbDepartment.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cmbDepartment.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance51.BackColor = System.Drawing.SystemColors.Window
        Appearance51.BorderColor = System.Drawing.Color.Silver
        Me.cmbDepartment.DisplayLayout.Override.RowAppearance = Appearance51
        Me.cmbDepartment.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance52.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cmbDepartment.DisplayLayout.Override.TemplateAddRowAppearance = Appearance52
        Me.cmbDepartment.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cmbDepartment.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cmbDepartment.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cmbDepartment.Location = New System.Drawing.Point(122, 290)
        Me.cmbDepartment.Name = "cmbDepartment"
        Me.cmbDepartment.Size = New System.Drawing.Size(219, 22)
        Me.cmbDepartment.TabIndex = 10
        '
        'txtEmpCode
        '
        Me.txtEmpCode.Location = New System.Drawing.Point(122, 136)
        Me.txtEmpCode.Name = "txtEmpCode"
        Me.txtEmpCode.Size = New System.Drawing.Size(219, 21)
        Me.txtEmpCode.TabIndex = 4
        '
        'UltraLabel5
        '
        Appearance53.ForeColor = System.Drawing.Color.Red
        Me.UltraLabel5.Appearance = Appearance53
        Me.UltraLabel5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel5.Location = New System.Drawing.Point(16, 111)
        Me.UltraLabel5.Name = "UltraLabel5"
        Me.UltraLabel5.Size = New System.Drawing.Size(82, 19)
        Me.UltraLabel5.TabIndex = 11
        Me.UltraLabel5.Text = "Last Name :"
        '
        'UltraLabel13
        '
        Me.UltraLabel13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel13.Location = New System.Drawing.Point(16, 136)
        Me.UltraLabel13.Name = "UltraLabel13"
        Me.UltraLabel13.Size = New System.Drawing.Size(84, 19)
        Me.UltraLabel13.TabIndex = 31
        Me.UltraLabel13.Text = "Emp Code :"
        '
        'txtLastName
        '
        Me.txtLastName.Location = New System.Drawing.Point(122, 109)
        Me.txtLastName.Name = "txtLastName"
        Me.txtLastName.Size = New System.Drawing.Size(219, 21)
        Me.txtLastName.TabIndex = 3
        '
        'UltraLabel6
        '
        Me.UltraLabel6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel6.Location = New System.Drawing.Point(16, 190)
        Me.UltraLabel6.Name = "UltraLabel6"
        Me.UltraLabel6.Size = New System.Drawing.Size(82, 19)
        Me.UltraLabel6.TabIndex = 13
        Me.UltraLabel6.Text = "Phone :"
        '
        'cmbPaymentType
        '
        Me.cmbPaymentType.CheckedListSettings.CheckStateMember = ""
        Appearance54.BackColor = System.Drawing.SystemColors.Window
        Appearance54.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cmbPaymentType.DisplayLayout.Appearance = Appearance54
        Me.cmbPaymentType.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cmbPaymentType.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance55.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance55.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance55.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance55.BorderColor = System.Drawing.SystemColors.Window
        Me.cmbPaymentType.DisplayLayout.GroupByBox.Appearance = Appearance55
        Appearance56.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cmbPaymentType.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance56
        Me.cmbPaymentType.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance57.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance57.BackColor2 = System.Drawing.SystemColors.Control
        Appearance57.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance57.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cmbPaymentType.DisplayLayout.GroupByBox.PromptAppearance = Appearance57
        Me.cmbPaymentType.DisplayLayout.MaxColScrollRegions = 1
        Me.cmbPaymentType.DisplayLayout.MaxRowScrollRegions = 1
        Appearance58.BackColor = System.Drawing.SystemColors.Window
        Appearance58.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmbPaymentType.DisplayLayout.Override.ActiveCellAppearance = Appearance58
        Appearance59.BackColor = System.Drawing.SystemColors.Highlight
        Appearance59.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cmbPaymentType.DisplayLayout.Override.ActiveRowAppearance = Appearance59
        Me.cmbPaymentType.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cmbPaymentType.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance60.BackColor = System.Drawing.SystemColors.Window
        Me.cmbPaymentType.DisplayLayout.Override.CardAreaAppearance = Appearance60
        Appearance61.BorderColor = System.Drawing.Color.Silver
        Appearance61.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cmbPaymentType.DisplayLayout.Override.CellAppearance = Appearance61
        Me.cmbPaymentType.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cmbPaymentType.DisplayLayout.Override.CellPadding = 0
        Appearance62.BackColor = System.Drawing.SystemColors.Control
        Appearance62.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance62.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance62.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance62.BorderColor = System.Drawing.SystemColors.Window
        Me.cmbPaymentType.DisplayLayout.Override.GroupByRowAppearance = Appearance62
        Appearance63.TextHAlignAsString = "Left"
        Me.cmbPaymentType.DisplayLayout.Override.HeaderAppearance = Appearance63
        Me.cmbPaymentType.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cmbPaymentType.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance64.BackColor = System.Drawing.SystemColors.Window
        Appearance64.BorderColor = System.Drawing.Color.Silver
        Me.cmbPaymentType.DisplayLayout.Override.RowAppearance = Appearance64
        Me.cmbPaymentType.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance65.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cmbPaymentType.DisplayLayout.Override.TemplateAddRowAppearance = Appearance65
        Me.cmbPaymentType.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cmbPaymentType.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cmbPaymentType.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cmbPaymentType.Location = New System.Drawing.Point(122, 346)
        Me.cmbPaymentType.Name = "cmbPaymentType"
        Me.cmbPaymentType.Size = New System.Drawing.Size(219, 22)
        Me.cmbPaymentType.TabIndex = 12
        '
        'txtPhone
        '
        Me.txtPhone.Location = New System.Drawing.Point(122, 188)
        Me.txtPhone.Name = "txtPhone"
        Me.txtPhone.Size = New System.Drawing.Size(219, 21)
        Me.txtPhone.TabIndex = 6
        '
        'UltraLabel11
        '
        Me.UltraLabel11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel11.Location = New System.Drawing.Point(16, 348)
        Me.UltraLabel11.Name = "UltraLabel11"
        Me.UltraLabel11.Size = New System.Drawing.Size(100, 19)
        Me.UltraLabel11.TabIndex = 26
        Me.UltraLabel11.Text = "Payment Type :"
        '
        'UltraLabel7
        '
        Me.UltraLabel7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel7.Location = New System.Drawing.Point(16, 215)
        Me.UltraLabel7.Name = "UltraLabel7"
        Me.UltraLabel7.Size = New System.Drawing.Size(82, 19)
        Me.UltraLabel7.TabIndex = 15
        Me.UltraLabel7.Text = "Fax :"
        '
        'txtCode
        '
        Me.txtCode.Location = New System.Drawing.Point(122, 57)
        Me.txtCode.Name = "txtCode"
        Me.txtCode.Size = New System.Drawing.Size(219, 21)
        Me.txtCode.TabIndex = 1
        '
        'txtFax
        '
        Me.txtFax.Location = New System.Drawing.Point(122, 213)
        Me.txtFax.Name = "txtFax"
        Me.txtFax.Size = New System.Drawing.Size(219, 21)
        Me.txtFax.TabIndex = 7
        '
        'UltraLabel10
        '
        Appearance66.ForeColor = System.Drawing.Color.Red
        Me.UltraLabel10.Appearance = Appearance66
        Me.UltraLabel10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel10.Location = New System.Drawing.Point(16, 59)
        Me.UltraLabel10.Name = "UltraLabel10"
        Me.UltraLabel10.Size = New System.Drawing.Size(82, 19)
        Me.UltraLabel10.TabIndex = 25
        Me.UltraLabel10.Text = "Code :"
        '
        'UltraLabel8
        '
        Me.UltraLabel8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel8.Location = New System.Drawing.Point(16, 240)
        Me.UltraLabel8.Name = "UltraLabel8"
        Me.UltraLabel8.Size = New System.Drawing.Size(82, 19)
        Me.UltraLabel8.TabIndex = 17
        Me.UltraLabel8.Text = "Mobile :"
        '
        'txtMobile
        '
        Me.txtMobile.Location = New System.Drawing.Point(122, 238)
        Me.txtMobile.Name = "txtMobile"
        Me.txtMobile.Size = New System.Drawing.Size(219, 21)
        Me.txtMobile.TabIndex = 8
        '
        'UltraLabel4
        '
        Me.UltraLabel4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel4.Location = New System.Drawing.Point(16, 33)
        Me.UltraLabel4.Name = "UltraLabel4"
        Me.UltraLabel4.Size = New System.Drawing.Size(82, 19)
        Me.UltraLabel4.TabIndex = 23
        Me.UltraLabel4.Text = "Salutation :"
        '
        'UltraLabel9
        '
        Me.UltraLabel9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel9.Location = New System.Drawing.Point(16, 265)
        Me.UltraLabel9.Name = "UltraLabel9"
        Me.UltraLabel9.Size = New System.Drawing.Size(82, 19)
        Me.UltraLabel9.TabIndex = 19
        Me.UltraLabel9.Text = "Email :"
        '
        'txtNote
        '
        Me.txtNote.Location = New System.Drawing.Point(122, 374)
        Me.txtNote.Multiline = True
        Me.txtNote.Name = "txtNote"
        Me.txtNote.Size = New System.Drawing.Size(219, 88)
        Me.txtNote.TabIndex = 13
        '
        'txtEmail
        '
        Me.txtEmail.Location = New System.Drawing.Point(122, 263)
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(219, 21)
        Me.txtEmail.TabIndex = 9
        '
        'UltraLabel2
        '
        Me.UltraLabel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel2.Location = New System.Drawing.Point(16, 376)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(82, 19)
        Me.UltraLabel2.TabIndex = 21
        Me.UltraLabel2.Text = "Note :"
        '
        'UltraExplorerBar1
        '
        Me.UltraExplorerBar1.Dock = System.Windows.Forms.DockStyle.Fill
        UltraExplorerBarItem1.Key = "Save"
        Appearance67.Image = CType(resources.GetObject("Appearance77.Image"), Object)
        UltraExplorerBarItem1.Settings.AppearancesLarge.Appearance = Appearance67
        UltraExplorerBarItem1.Text = "Save"
        UltraExplorerBarItem2.Key = "Close"
        Appearance68.Image = CType(resources.GetObject("Appearance78.Image"), Object)
        UltraExplorerBarItem2.Settings.AppearancesLarge.Appearance = Appearance68
        UltraExplorerBarItem2.Text = "Close"
        UltraExplorerBarGroup1.Items.AddRange(New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem() {UltraExplorerBarItem1, UltraExplorerBarItem2})
        UltraExplorerBarGroup1.Key = "User"
        UltraExplorerBarGroup1.Text = "User"
        Me.UltraExplorerBar1.Groups.AddRange(New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup() {UltraExplorerBarGroup1})
        Me.UltraExplorerBar1.GroupSettings.Style = Infragistics.Win.UltraWinExplorerBar.GroupStyle.SmallImagesWithText
        Me.UltraExplorerBar1.ImageSizeLarge = New System.Drawing.Size(64, 64)
        Me.UltraExplorerBar1.Location = New System.Drawing.Point(0, 0)
        Me.UltraExplorerBar1.Name = "UltraExplorerBar1"
        Me.UltraExplorerBar1.Size = New System.Drawing.Size(155, 545)
        Me.UltraExplorerBar1.Style = Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarStyle.Listbar
        Me.UltraExplorerBar1.TabIndex = 0
        '
        'chkShowTimeSheet
        '
        Me.chkShowTimeSheet.Checked = True
        Me.chkShowTimeSheet.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkShowTimeSheet.Location = New System.Drawing.Point(137, 442)
        Me.chkShowTimeSheet.Name = "chkShowTimeSheet"
        Me.chkShowTimeSheet.Size = New System.Drawing.Size(167, 20)
        Me.chkShowTimeSheet.TabIndex = 105
        Me.chkShowTimeSheet.Text = "Show Time Sheet"
        '
        'frmContactAddEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(867, 549)
        Me.Controls.Add(Me.SplitContainer1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmContactAddEdit"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Contact Add / Edit"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        CType(Me.chkSun, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkFri, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkThurs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkWed, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTues, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.cmbSalute, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAllowAutoBreak, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIsActive, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbDefaultJob, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFirstName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEmpNumber, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbDepartment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEmpCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLastName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbPaymentType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPhone, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFax, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMobile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNote, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEmail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraExplorerBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowTimeSheet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
